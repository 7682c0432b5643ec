Imports System.IO

''' <summary>
''' Create, connect, log in, back up, restore, vacuum and refresh on SQLite and PostgreSQL; the
''' version 2 import, example data, the journal option and the blinking licence text.
''' </summary>
Public Class DatenbankTests

    Private Shared Function AddPartner(ByVal Kurzbez As String) As Integer
        ' Saves a partner with only its short name and asserts the save succeeded, returning the
        ' new key.
        Dim tp As New clsTauschpartner With {.kurzbez = Kurzbez}
        Assert.True(tp.Update())
        Return tp.key
    End Function

    Private Shared Function PartnerCount() As Integer
        Return Database.DBSpecial.GetDataset("SELECT COUNT(*) FROM tauschpartner", False).Tables("table").Rows(0)(0)
    End Function

    <Fact>
    Public Sub SQLite_Login_RefusedAndAccepted()
        Dim file As String = ConnectNewSQLite()
        ' Before user control is switched on, the connection runs as the user with key 0.
        Assert.Equal(0, Database.DBBenutzer.key)
        Database.SystemSet("benutzersteuerung", "1")
        ' Stores the admin password in the form CodeString gives it, which is how the setting is
        ' kept.
        Database.SystemSet("adminkennwort", CodeString("chef123", True, False, True))
        Dim user As New clsBenutzer(0, "Lager", "lager1")
        Assert.True(user.Update())

        ' A wrong password is refused with a message; cancelling the second try ends the login.
        Dim tries As Integer = 0
        ' The first login prompt gets a wrong password and the second is closed. Any other form,
        ' such as the refusal message, is closed too. A tries count of 2 proves the prompt came
        ' back once.
        Using New DialogAnswerer(Function(f)
                                     If f.Controls.ContainsKey("tbKennwort") Then
                                         tries += 1
                                         If tries = 1 Then DialogAnswerer.Login(f, "lager", "falsch") Else f.Close()
                                     Else
                                         f.Close()
                                     End If
                                     Return True
                                 End Function)
            Assert.False(ConnectToDatabase(clsDatenbank.DBTypes.SQLite, file, "", "", "", "", True))
        End Using
        Assert.Equal(2, tries)
        ' A failed login leaves no database connected.
        Assert.Null(Database)

        Dim labels As String = ""
        Using New DialogAnswerer(Function(f)
                                     labels = String.Join("|", f.Controls.OfType(Of Label).Select(Function(l) l.Text))
                                     ' LAGER in capitals logs in the user saved as Lager.
                                     DialogAnswerer.Login(f, "LAGER", "lager1")
                                     Return True
                                 End Function)
            Assert.True(ConnectToDatabase(clsDatenbank.DBTypes.SQLite, file, "", "", "", "", True))
        End Using
        Assert.Equal("Benutzername|Kennwort", labels)
        Assert.Equal(user.key, Database.DBBenutzer.key)

        Using New DialogAnswerer(Function(f)
                                     ' An empty user name with the admin password logs in as
                                     ' administrator.
                                     DialogAnswerer.Login(f, "", "chef123")
                                     Return True
                                 End Function)
            Assert.True(ConnectToDatabase(clsDatenbank.DBTypes.SQLite, file, "", "", "", "", True))
        End Using
        Assert.True(Database.DBBenutzer.IsAdmin)
    End Sub

    <Fact>
    Public Sub SQLite_SeatTaken_IsRefused()
        Dim file As String = ConnectNewSQLite()
        ' This client takes the one desktop seat before the second connect is tried.
        Database.ClientID = Database.ConnectionAdd()
        ' The light licence has one desktop seat: a second client waits in frmExpiredLicence.
        Using New DialogAnswerer(Function(f)
                                     If TypeOf f Is frmExpiredLicence Then f.Close()
                                     Return True
                                 End Function)
            Assert.False(ConnectToDatabase(clsDatenbank.DBTypes.SQLite, file, "", "", "", "", True))
        End Using
    End Sub

    <Fact>
    Public Sub SQLite_Backup_Restore_Vacuum_Refresh()
        Dim file As String = ConnectNewSQLite()
        Database.ClientID = Database.ConnectionAdd()
        AddPartner("A")
        Dim backup As String = file & ".backup"
        ' The backup holds only partner A; B is added after it.
        Assert.True(BackupDatabase(backup))
        AddPartner("B")
        Assert.Equal(2, PartnerCount())

        Dim entry As String = CurrentDBEntry()
        ' The restore runs with no database connected.
        Database = Nothing
        Assert.True(RestoreDatabase(entry, backup))
        ' The seat taken at the backup is not brought back.
        Assert.Empty(ParseDBEntry(entry).ConnectionsGet())
        Assert.True(ConnectToRecentDB(entry, True))
        Assert.Equal(1, PartnerCount())

        ' Vacuum removes orphans, refresh keeps the data of an existing schema.
        Database.DBSpecial.ExecuteNonQuery("INSERT INTO bewegungen (bewegungen_kopf_key, lt_key, tp1_lt, tp2_lt) VALUES (999, 1, 1, 0)")
        Database.ServiceRun()
        Assert.Equal(0, Database.DBSpecial.GetDataset("SELECT COUNT(*) FROM bewegungen", False).Tables("table").Rows(0)(0))
        Dim log As String = ""
        ' A refresh over the current schema returns True with an empty log.
        Assert.True(Database.DBSpecial.DBRefresh(log))
        Assert.Equal("", log)
        Assert.Equal(1, PartnerCount())
    End Sub

    <Fact>
    Public Sub SQLite_RecentDatabases_AndAutoconnect()
        Dim file As String = ConnectNewSQLite()
        SaveAutoconnect()
        AddRecentDB()
        Assert.Equal(CurrentDBEntry(), GetRecentDBs()(0))
        Database = Nothing
        ' Autoconnect reopens the file saved by SaveAutoconnect.
        Assert.True(Autoconnect())
        Assert.Equal(file, Database.DBName)
    End Sub

    <Fact>
    Public Sub PostgreSQL_Create_Connect_Backup_Restore_Vacuum_Refresh()
        Dim name As String = ConnectNewPostgreSQL()
        ' An empty string from TestConnection means the connection worked.
        Assert.Equal("", Database.DBSpecial.TestConnection())
        Database.ClientID = Database.ConnectionAdd()
        AddPartner("A")

        Dim backup As String = Path.Combine(Folder, name & ".backup")
        Directory.CreateDirectory(Folder)
        Assert.True(BackupDatabase(backup))
        AddPartner("B")
        Dim entry As String = CurrentDBEntry()
        Assert.True(RestoreDatabase(entry, backup))
        Assert.Equal(1, PartnerCount())
        Assert.Empty(Database.ConnectionsGet())

        Database.ServiceRun()
        Dim log As String = ""
        Assert.True(Database.DBSpecial.DBRefresh(log))
        Assert.Equal(1, PartnerCount())
        DropPostgreSQL(name)
    End Sub

    ''' <summary>
    ''' A failed query or statement is reported and closes the connection again, so the next one runs.
    ''' </summary>
    Private Shared Sub FailuresLeaveTheDatabaseUsable()
        Dim messages As Integer = 0
        Using New DialogAnswerer(Function(f)
                                     messages += 1
                                     f.Close()
                                     Return True
                                 End Function)
            ' The three failing calls fail in different ways: GetDataset returns Nothing,
            ' ExecuteNonQuery returns False and the data-adapter fill throws.
            Assert.Null(Database.DBSpecial.GetDataset("SELECT nofield FROM tauschpartner", False))
            Assert.False(Database.DBSpecial.ExecuteNonQuery("INSERT INTO tauschpartner (nofield) VALUES (1)"))
            Assert.ThrowsAny(Of Exception)(Sub() Database.DBSpecial.FillDatasetWithDataAdapter("SELECT nofield FROM tauschpartner", New DataSet, "t"))
            AddPartner("A")
            Assert.Equal(1, PartnerCount())
        End Using
        ' Only two messages are counted for the three failures.
        Assert.Equal(2, messages)
    End Sub

    <Fact>
    Public Sub FailedStatements_LeaveTheConnectionClosed()
        ConnectNewSQLite()
        FailuresLeaveTheDatabaseUsable()
        Dim name As String = ConnectNewPostgreSQL()
        ' The same checks run on SQLite and PostgreSQL. The PostgreSQL database is dropped even
        ' when they fail.
        Try
            FailuresLeaveTheDatabaseUsable()
        Finally
            DropPostgreSQL(name)
        End Try
    End Sub

    <Fact>
    Public Sub ImportV2_WithoutOleDb_Fails()
        ConnectNewSQLite()
        Dim mdb As String = Path.Combine(Folder, "v2.mdb")
        File.WriteAllText(mdb, "")
        ' Mono has no OleDb: the import ends in False (message040) instead of an exception.
        Assert.False(ImportV2Database(mdb))
    End Sub

    <Fact>
    Public Sub DummyData_StopsAtLightPartnerLimit()
        Dim main As frmMain = OpenMain()
        ' A recursive query inserts partners P1 to P48 in one statement.
        Database.DBSpecial.ExecuteNonQuery("INSERT INTO tauschpartner (kurzbez) WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 48) SELECT 'P' || i FROM n")
        Dim messages As Integer = 0
        Using New DialogAnswerer(Function(f)
                                     messages += 1
                                     f.Close()
                                     Return True
                                 End Function)
            main.MnuCreateDummyDataToolStripMenuItem.PerformClick()
        End Using
        Assert.Equal(1, messages)
        ' The dummy-data run raises one message and leaves exactly 50 partners.
        Assert.Equal(50, PartnerCount())
    End Sub

    <Fact>
    Public Sub SQLite_JournalPersistOption()
        Dim params As Dictionary(Of String, String) = Palettenkonto_v3.My.MyProject.Forms.frmMain.StartParams
        params("SQLiteJournalPresist") = "True"
        Try
            ConnectNewSQLite()
            Assert.Equal("persist", Database.DBSpecial.GetDataset("PRAGMA journal_mode", False).Tables("table").Rows(0)(0))
        Finally
            ' Removes the start parameter again, so later connections in the same process use the
            ' default journal mode.
            params.Remove("SQLiteJournalPresist")
        End Try
    End Sub

    <Fact>
    Public Sub Main_LightBlinks()
        Dim main As frmMain = OpenMain()
        ' The blink state is a private field, read through reflection.
        Dim visible As Reflection.FieldInfo = GetType(frmMain).GetField("LicenceTextVisible", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim seen As New HashSet(Of Boolean)
        ' Takes 25 samples with messages pumped between them. Seeing both True and False means the
        ' text toggled.
        For i As Integer = 1 To 25
            Pump(20)
            seen.Add(visible.GetValue(main))
        Next
        Assert.Equal(2, seen.Count)
    End Sub
End Class
