Imports System.IO
Imports Npgsql

''' <summary>
''' Web confirmations on PostgreSQL through clsWebbestKontext, the counter in the status strip and
''' the plug-in loader of the main window.
''' </summary>
Public Class WebbestTests

    ''' <summary>
    ''' Runs the whole life of a clsWebbestKontext on a fresh PostgreSQL database: connection,
    ''' import right, opening a booking, reloading the account, and closing the connection on
    ''' dispose.
    ''' </summary>
    <Fact>
    Public Sub PostgreSQL_Kontext_Verbindung_Importrecht_Beleg_KontoNeuLaden()
        ' The generated database name is checked against the open connection, and the Finally
        ' block drops that database even when an assertion fails.
        Dim name As String = ConnectNewPostgreSQL()
        Try
            Dim geoeffnet As New List(Of Long)
            Dim verbindung As NpgsqlConnection
            ' The callback only records each key it receives, so the test can see what
            ' BelegOeffnen passed on.
            Using kontext As New clsWebbestKontext(Sub(k) geoeffnet.Add(k))
                ' Kept outside the Using block so its state can still be checked after the context
                ' is disposed.
                verbindung = kontext.Verbindung
                Assert.Equal(ConnectionState.Open, verbindung.State)
                Assert.Equal(name, verbindung.Database)

                ' With user control on, the import right is rightGroupTransaction.rightCreate.
                Database.SystemSet("benutzersteuerung", "1")
                Dim user As New clsBenutzer(7, "Lager")
                Database.DBBenutzer = user
                ' A new user has rightCreate unset, so the right is refused until the flag is set
                ' below.
                Assert.False(kontext.HatImportRecht())
                user.Rechtgruppe.rightGroupTransaction.rightCreate = True
                Assert.True(kontext.HatImportRecht())

                kontext.BelegOeffnen(42)
                ' Assert.Single fails on zero or several entries, so BelegOeffnen must call the
                ' callback exactly once, with 42.
                Assert.Equal(42L, Assert.Single(geoeffnet))

                ' A change to the data makes the reload raise DBContentChange.
                Dim geaendert As Integer = 0
                AddHandler Database.DBContentChange, Sub() geaendert += 1
                ' Saving a new partner gives the reload a data change to detect.
                Assert.True(New clsTauschpartner With {.kurzbez = "Web"}.Update())
                Assert.True(kontext.KontoNeuLaden())
                Assert.Equal(1, geaendert)
            End Using
            ' Disposing the context must close the connection it handed out.
            Assert.Equal(ConnectionState.Closed, verbindung.State)
        Finally
            DropPostgreSQL(name)
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first search of the control tree: each control is tested before its children, and the
    ''' first Button with matching text wins; Nothing when none matches.
    ''' </summary>
    Private Shared Function Knopf(ByVal Parent As Control, ByVal Text As String) As Button
        For Each c As Control In Parent.Controls
            If TypeOf c Is Button AndAlso c.Text = Text Then Return c
            Dim b As Button = Knopf(c, Text)
            If Not IsNothing(b) Then Return b
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Der Wert, den die Vorschau neben einer Bezeichnung zeigt.
    ''' </summary>
    Private Shared Function Angabe(ByVal Parent As Control, ByVal Bezeichnung As String) As String
        For Each c As Control In Parent.Controls
            ' Takes the control that follows the label in its parent's Controls collection, so
            ' this depends on the preview adding each value right after its label.
            If c.Text = Bezeichnung Then Return Parent.Controls(Parent.Controls.IndexOf(c) + 1).Text
            Dim a As String = Angabe(c, Bezeichnung)
            If Not IsNothing(a) Then Return a
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Loads the booking by key into a new object and returns its lock flag, rather than reading
    ''' the test's own beleg instance.
    ''' </summary>
    Private Shared Function Gesperrt(ByVal KopfKey As Integer) As Boolean
        Dim b As New clsBuchung
        b.Load(KopfKey)
        Return b.lock
    End Function

    <Fact>
    Public Sub PostgreSQL_Zaehler_Menue_BelegOeffnen()
        Dim main As frmMain = OpenMain()
        ' On SQLite there are no web confirmations and the counter stays hidden.
        Assert.False(main.ss_webbest.Available)
        ' Resets the status strip before the PostgreSQL database is connected; the Finally block
        ' does the same before dropping it.
        main.SetDBStatus(False)
        Dim name As String = ConnectNewPostgreSQL()
        Try
            Dim a As New clsTauschpartner With {.kurzbez = "A"}, b As New clsTauschpartner With {.kurzbez = "B"}
            Dim lt As New clsLadungstraeger With {.kurzbez = "EUR"}
            ' And rather than AndAlso makes all three Update calls run even if one returns False.
            Assert.True(a.Update() And b.Update() And lt.Update())
            Dim beleg As New clsBuchung(a.key, b.key, Now, False)
            beleg.AddBewegung(0, lt.key, 10, 1, 0, 1, "")
            Assert.True(beleg.UpdateComplete())

            ' The stand-in creates its table on first use; two open and one done confirmation.
            Using kontext As New clsWebbestKontext(Sub(k) Return)
                ' Called before the INSERT so that the table exists, and it must report 0 on an
                ' empty table.
                Assert.Equal(0, PktoImport.PktoImport.OffeneBestaetigungen(kontext))
                ' Rows with erledigt 0, 0 and 1 give two open confirmations, so the counter must
                ' show "2".
                Using cmd As New NpgsqlCommand("INSERT INTO webbest_bestaetigungen (kopf_key, erledigt) VALUES (@k, 0), (@k, 0), (@k, 1)", kontext.Verbindung)
                    cmd.Parameters.AddWithValue("k", CLng(beleg.kopf_key))
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            ' Refreshing the status after the rows exist makes the counter visible with the new
            ' count.
            main.SetDBStatus(True)
            Assert.True(main.ss_webbest.Available)
            Assert.Equal("2", main.ss_webbest.Text)

            ' Extras > web confirmations: the preview opens the booking in frmBuchung, which keeps
            ' it locked while open as every other way into frmBuchung does.
            Dim stufe As Integer = 0, warten As Integer = 0
            Dim gesperrtOffen As Boolean = False
            Dim auswahl As String = Nothing
            ' stufe tracks the dialogs: 0 until the preview appears, 1 after its button is
            ' clicked, 2 once frmBuchung was seen and closed; warten lets the preview close after
            ' more than 20 extra calls so the test cannot hang.
            Using New DialogAnswerer(Function(f)
                                         If TypeOf f Is frmBuchung Then
                                             ' The lock is read while frmBuchung is still open,
                                             ' before it is closed.
                                             gesperrtOffen = Gesperrt(beleg.kopf_key)
                                             stufe = 2
                                             f.Close()
                                         ElseIf stufe = 0 Then
                                             stufe = 1
                                             auswahl = Angabe(f, "Auswahl (Tauschpartner):")
                                             Dim btn As Button = Knopf(f, "Beleg öffnen")
                                             ' BeginInvoke posts the click to the preview's
                                             ' message queue, so it runs after this answer
                                             ' returns.
                                             f.BeginInvoke(Sub() btn.PerformClick())
                                         ElseIf stufe = 2 OrElse warten > 20 Then
                                             f.Close()
                                         Else
                                             warten += 1
                                         End If
                                         Return True
                                     End Function)
                main.webbest_menu.PerformClick()
            End Using
            Assert.Equal(2, stufe)
            ' Ohne Hauptpartner (mainkey 0) bekommt die Vorschau keine Auswahl.
            Assert.Equal("(keine)", auswahl)
            Assert.True(gesperrtOffen)
            ' Once frmBuchung has closed, the booking must be unlocked again.
            Assert.False(Gesperrt(beleg.kopf_key))
        Finally
            main.SetDBStatus(False)
            DropPostgreSQL(name)
        End Try
    End Sub

    <Fact>
    Public Sub LoadPlugins_RefusesWrongAssemblies_AddsPktoImport()
        InitLanguage()
        Dim main As frmMain = Palettenkonto_v3.My.MyProject.Forms.frmMain
        ' The starting item count lets the Finally block remove only the items this test added.
        Dim items As Integer = main.MnuPluginToolStripMenuItem.DropDownItems.Count
        Try
            Dim keinAssembly As String = Path.Combine(Folder, "kein_plugin.dll")
            Directory.CreateDirectory(Folder)
            ' A text file with a .dll name is not an assembly, so loading it must yield 0 plugins.
            File.WriteAllText(keinAssembly, "kein Assembly")
            ' A real assembly that the loader must refuse: it returns 0 and adds no menu item.
            Assert.Equal(0, main.LoadPlugins(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "zxing.dll")))
            Assert.Equal(0, main.LoadPlugins(keinAssembly))
            Assert.Equal(items, main.MnuPluginToolStripMenuItem.DropDownItems.Count)

            ' The new item lands at index items, and its Tag holds the plugin's ImportVorschau
            ' instance.
            Assert.Equal(1, main.LoadPlugins(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PktoImport.dll")))
            Assert.Equal(items + 1, main.MnuPluginToolStripMenuItem.DropDownItems.Count)
            Dim item = main.MnuPluginToolStripMenuItem.DropDownItems(items)
            Assert.IsType(Of PktoImport.Vorschau.ImportVorschau)(item.Tag)
        Finally
            ' Removing at index items repeatedly deletes every added item and leaves the earlier
            ' ones alone.
            Do While main.MnuPluginToolStripMenuItem.DropDownItems.Count > items
                main.MnuPluginToolStripMenuItem.DropDownItems.RemoveAt(items)
            Loop
        End Try
    End Sub
End Class
