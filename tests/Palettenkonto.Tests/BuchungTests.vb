Imports System.IO

''' <summary>
''' Bookings through frmBuchung's and mdlMobile's own save paths and the balances they leave.
''' </summary>
Public Class BuchungTests

    Private Shared Function NewPartner(ByVal Kurzbez As String) As Integer
        Dim tp As New clsTauschpartner With {.kurzbez = Kurzbez, .bez1 = Kurzbez}
        tp.Update()
        Return tp.key
    End Function

    ''' <summary>
    ''' The stock of the main account against a partner for one carrier, as the sum grid shows it.
    ''' </summary>
    Private Shared Function Bestand(ByVal Main As Integer, ByVal Partner As Integer, ByVal Lt As Integer, Optional ByVal Column As String = "Bestand") As Integer
        Dim dt As DataTable = Database.DBSpecial.GetDataset(mdlSQL.GetKontoSaldoSQL(Main, Partner, Lt, "", "", True), False).Tables("table")
        Return dt.Rows(0)(Column)
    End Function

    Private Shared Function CountKoepfe() As Integer
        Return Database.DBSpecial.GetDataset("SELECT COUNT(*) FROM bewegungen_kopf", False).Tables("table").Rows(0)(0)
    End Function

    ''' <summary>
    ''' frmBuchung as the main window opens it, saved with its OK button.
    ''' </summary>
    Private Shared Function Book(ByVal b0 As clsBuchung, Optional ByVal b1 As clsBuchung = Nothing) As Boolean
        Dim f As frmBuchung = Palettenkonto_v3.My.MyProject.Forms.frmBuchung
        f.buchung(0) = b0
        f.buchung(1) = b1
        f.Show()
        Application.DoEvents()
        If Not IsNothing(b1) Then f.btnchainforward.PerformClick()
        f.btnok2.PerformClick()
        Dim done As Boolean = f.BuchungDone
        f.Close()
        Return done
    End Function

    <Fact>
    Public Sub Booking_Chain_Edit_Validate_Unlock()
        Dim main As frmMain = OpenMain()
        Dim a As Integer = NewPartner("A"), b As Integer = NewPartner("B"), c As Integer = NewPartner("C")
        Dim lt As New clsLadungstraeger With {.kurzbez = "EUR", .bez1 = "Europalette"}
        lt.Update()
        Database.AnfangsbestandSet(a, lt.key, 100)
        Database.mainkey = New List(Of Integer) From {a}

        ' A booking with no quantity is not saved.
        Assert.False(Book(New clsBuchung(a, b, Now, False)))
        Assert.Equal(0, CountKoepfe())

        Dim first As New clsBuchung(a, b, Now, False)
        first.AddBewegung(0, lt.key, 10, 1, 4, 1, "")
        Assert.True(Book(first))
        Assert.Equal(106, Bestand(a, b, lt.key))

        ' The chained booking goes back with the quantities swapped.
        Dim chained As New clsBuchung(a, b, Now, False)
        chained.AddBewegung(0, lt.key, 5, 1, 0, 1, "")
        Assert.True(Book(chained, New clsBuchung(a, c, Now, False)))
        Assert.Equal(3, CountKoepfe())
        Assert.Equal(111, Bestand(a, b, lt.key))
        Assert.Equal(95, Bestand(a, c, lt.key))

        ' Edit the first booking from the account grid.
        main.RefreshAll(b, lt.key)
        Assert.Equal(2, main.grdKonto.Rows.Count)
        main.RefreshAll(b, lt.key, Nothing, first.bewegungen(0).bewegung_key)
        Using New DialogAnswerer(Function(d)
                                     Dim fb As frmBuchung = TryCast(d, frmBuchung)
                                     If IsNothing(fb) Then Return False
                                     fb.buchung(0).bewegungen(0).tp2_lt = 9
                                     fb.btnok2.PerformClick()
                                     Return True
                                 End Function)
            main.mnubewedit.PerformClick()
        End Using
        Assert.Equal(106, Bestand(a, b, lt.key))

        ' Validate and un-validate the selected rows.
        Dim keys As List(Of Integer) = GetAllKeys(main.grdKonto, "key")
        main.RefreshAll(b, lt.key, keys)
        Using New DialogAnswerer(Function(d)
                                     Dim fv As frmValidate = TryCast(d, frmValidate)
                                     If IsNothing(fv) Then Return False
                                     fv.tbbemerkung.Text = "geprüft"
                                     fv.btnok.PerformClick()
                                     Return True
                                 End Function)
            main.mnubewvalidateadd.PerformClick()
        End Using
        Dim valid As String = "SELECT COUNT(*) FROM bewegungen WHERE valid_key > 0"
        Assert.Equal(2, Database.DBSpecial.GetDataset(valid, False).Tables("table").Rows(0)(0))
        main.grdKonto.SelectAll()
        main.mnubewvalidateremove.PerformClick()
        Assert.Equal(0, Database.DBSpecial.GetDataset(valid, False).Tables("table").Rows(0)(0))

        ' Unlock a booking left locked.
        Database.LockRecord("bewegungen_kopf", New List(Of Integer) From {first.kopf_key}, True)
        main.RefreshAll(b, lt.key, keys)
        main.cmnu_grid2.Tag = main.grdKonto
        main.mnuunlock.PerformClick()
        Dim check As New clsBuchung
        check.Load(first.kopf_key)
        Assert.False(check.lock)
    End Sub

    <Fact>
    Public Sub MobileBookings_AreImportedWithPhotos()
        Dim main As frmMain = OpenMain()
        Dim a As Integer = NewPartner("A"), b As Integer = NewPartner("B")
        Dim lt As New clsLadungstraeger With {.kurzbez = "EUR", .bez1 = "Europalette"}
        lt.Update()
        Dim docs As String = Path.Combine(Folder, "docs" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(docs)
        Database.SystemSet("DocPath", docs)

        ' The mobile server writes its bookings into the mobil_* tables.
        Dim photo As String
        Using bmp As New Bitmap(40, 30), ms As New MemoryStream
            bmp.Save(ms, Imaging.ImageFormat.Jpeg)
            photo = Convert.ToBase64String(ms.ToArray)
        End Using
        For k As Integer = 1 To 2
            Dim p As New Dictionary(Of String, Object) From {{"@k", k}, {"@tp1", a}, {"@tp2", b}, {"@lt", lt.key}, {"@photo", photo}}
            Database.DBSpecial.ExecuteNonQuery("INSERT INTO mobil_bewegungen_kopf (key, session_id, belegnr, text, zeit, tp1_key, tp2_key, create_user, create_time, userfield1, userfield2, userfield3, signatur, signaturname) " &
                                               "VALUES (@k, 'S1', 'M' || @k, 'mobil', '2026-12-01 10:00:00', @tp1, @tp2, 'fahrer', '2026-12-01 10:05:00', '', '', '', '', '')", -1, False, False, p)
            Database.DBSpecial.ExecuteNonQuery("INSERT INTO mobil_bewegungen (bewegungen_kopf_key, session_id, lt_key, tp1_lt, tp2_lt, bemerkung) VALUES (@k, 'S1', @lt, 0, 7, '')", -1, False, False, p)
            Database.DBSpecial.ExecuteNonQuery("INSERT INTO mobil_photos (bewegungen_kopf_key, session_id, photo) VALUES (@k, 'S1', @photo)", -1, False, False, p)
        Next
        Database.RefreshCountMobileBuchungen()
        Assert.Equal(2, Database.CountMobileBuchungen)

        Using New DialogAnswerer(Function(d)
                                     d.Close()
                                     Return True
                                 End Function)
            main.MnumobileimportToolStripMenuItem.PerformClick()
        End Using
        Assert.Equal(0, Database.CountMobileBuchungen)
        Dim koepfe As DataTable = Database.DBSpecial.GetDataset("SELECT key, create_user FROM bewegungen_kopf ORDER BY key", False).Tables("table")
        Assert.Equal(2, koepfe.Rows.Count)
        Assert.Equal("fahrer (Mobil)", koepfe.Rows(0)("create_user"))
        Assert.Equal(-14, Bestand(a, b, lt.key, "Saldo"))
        For Each r As DataRow In koepfe.Rows
            Assert.True(File.Exists(Path.Combine(docs, "transaction", r("key").ToString, "photo_" & r("key").ToString & "_01.jpg")))
        Next
    End Sub
End Class
