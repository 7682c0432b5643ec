''' <summary>
''' Die geöffnete Datenbank und das Anlegen, Verbinden und Anmelden
''' </summary>
Public Module mdlDatenbank

    ''' <summary>
    ''' Nothing, solange keine Datenbank geöffnet ist
    ''' </summary>
    Public Database As clsDatenbank

    ''' <summary>
    ''' Verdoppelt Hochkommas für SQL-Texte; Nothing wird "".
    ''' </summary>
    Public Function SQLConform(ByVal Text As String) As String
        ' Nothing becomes "", so callers can embed the result without a null check.
        If IsNothing(Text) Then Return ""
        ' Each single quote is doubled, e.g. "O'Neil" becomes "O''Neil".
        Return Text.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Übergibt die Werte einer SQL-Anweisung als Parameter (@name) an den Befehl.
    ''' </summary>
    Public Sub AddParameters(ByVal Command As Object, ByVal Params As Dictionary(Of String, Object))
        ' Without a dictionary the command keeps only the parameters it already has.
        If IsNothing(Params) Then Exit Sub
        For Each p In Params
            ' Command is late bound, so any command object whose Parameters has AddWithValue
            ' works; the keys must match the @names in the statement text.
            Command.Parameters.AddWithValue(p.Key, p.Value)
        Next
    End Sub

    ''' <summary>
    ''' Schreibt den Fehler in das Fehlerprotokoll und zeigt ihn an.
    ''' </summary>
    Public Sub HandleDBError(ByVal Method As String, ByVal ErrNo As Integer, ByVal ErrDesc As String, ByVal Stmt As String, ByVal DBName As String, ByVal DBKind As String, Optional ByVal ServerVersion As String = "")
        ' One entry holds time, database kind, server version, name, method and error number with
        ' description on its first line, then the statement on its own line.
        Dim entry As String = PreLogTxt() & DBKind & " " & ServerVersion & " " & DBName & " " & Method & " (" & ErrNo & "): " & ErrDesc & vbNewLine & Stmt & vbNewLine
        ' A failing log write is swallowed, so the message box below is still shown.
        Try
            Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Palettenkonto_v3", "Logfiles")
            IO.Directory.CreateDirectory(folder)
            IO.File.AppendAllText(IO.Path.Combine(folder, "Palettenkonto_DBError.log"), entry)
        Catch
        End Try
        ' The user sees both the error text and the statement that failed.
        MessageBox.Show(ml.getML("message004", ErrDesc, Stmt), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Datenbanktyp aus den Einstellungen; die Light-Version kennt nur SQLite.
    ''' </summary>
    Public Function GetDBType() As clsDatenbank.DBTypes
        ' The light version always uses SQLite, whatever the settings say.
        If Licence.IsVersionLight Then Return clsDatenbank.DBTypes.SQLite
        ' The setting holds the enum value as numeric text; any other value falls back to SQLite.
        If My.Settings.DBType = CStr(clsDatenbank.DBTypes.PostgreSQL) Then Return clsDatenbank.DBTypes.PostgreSQL
        Return clsDatenbank.DBTypes.SQLite
    End Function

    ''' <summary>
    ''' Fragt nach der neuen Datenbank und legt sie mit dem Erstellungsskript an.
    ''' </summary>
    Public Function CreateDatabase(ByVal Owner As Form, ByRef DBType As clsDatenbank.DBTypes, ByRef DBFile As String, ByRef DBServer As String, ByRef DBUser As String, ByRef DBPassword As String, ByRef DBPort As String, ByVal CreateScript As String) As Boolean
        ' The parameters are ByRef, so the caller gets back the file or server data that was
        ' entered.
        Select Case DBType
            Case clsDatenbank.DBTypes.SQLite
                Using dlg As New SaveFileDialog With {.Filter = "SQLite (*.db)|*.db|*.*|*.*", .DefaultExt = "db"}
                    ' Cancelling the dialog creates nothing and returns False.
                    If dlg.ShowDialog(Owner) <> DialogResult.OK Then Return False
                    DBFile = dlg.FileName
                End Using
                ' The dialog has asked before overwriting, so a new file is made.
                If IO.File.Exists(DBFile) Then IO.File.Delete(DBFile)
            Case clsDatenbank.DBTypes.PostgreSQL
                ' For PostgreSQL DBFile carries the database name.
                If Not AskServerData(DBFile, DBServer, DBPort, DBUser, DBPassword) Then Return False
            Case Else
                ' Other database types cannot be created here.
                Return False
        End Select

        Dim log As String = ""
        ' The clsDatenbank is built only to run DBCreate; the global Database is not touched.
        Dim ok As Boolean = New clsDatenbank(DBType, DBFile, DBServer, DBPort, DBUser, DBPassword).DBSpecial.DBCreate(log, CreateScript)
        ' Log text is shown as a warning even when creation succeeded.
        If log <> "" Then MessageBox.Show(ml.getML("message012", log), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return ok
    End Function

    ''' <summary>
    ''' Fragt Datenbankname, Server, Port, Benutzer und Kennwort eines PostgreSQL-Servers ab.
    ''' </summary>
    Public Function AskServerData(ByRef DBName As String, ByRef DBServer As String, ByRef DBPort As String, ByRef DBUser As String, ByRef DBPassword As String) As Boolean
        ' Each prompt is prefilled with the current value; an empty answer, which InputBox also
        ' returns on Cancel, stops the questions with False.
        DBName = InputBox(ml.getML("dbname"), My.Application.Info.Title, DBName)
        If DBName = "" Then Return False
        ' An empty server or port is offered as localhost or 5432.
        DBServer = InputBox(ml.getML("dbserver"), My.Application.Info.Title, IIf(DBServer = "", "localhost", DBServer))
        If DBServer = "" Then Return False
        DBPort = InputBox(ml.getML("dbport"), My.Application.Info.Title, IIf(DBPort = "", "5432", DBPort))
        If DBPort = "" Then Return False
        DBUser = InputBox(ml.getML("dbuser"), My.Application.Info.Title, DBUser)
        If DBUser = "" Then Return False
        ' The password comes from AskLogin with the name field disabled, so the user name is only
        ' shown.
        Return AskLogin(ml.getML("dbpassword"), DBUser, DBPassword, False)
    End Function

    ''' <summary>
    ''' Verbindet mit der Datenbank, meldet den Benutzer an und belegt einen Lizenzplatz. Bei
    ''' Erfolg ist Database gesetzt und initialisiert.
    ''' </summary>
    Public Function ConnectToDatabase(ByVal DBType As clsDatenbank.DBTypes, ByVal DBName As String, ByVal DBServer As String, ByVal DBUser As String, ByVal DBPassword As String, ByVal DBPort As String, ByVal Silent As Boolean) As Boolean
        ' Database is cleared first, so every failed path below leaves no database open.
        Database = Nothing
        ' PostgreSQL is refused in the light version before any connection is tried.
        If DBType = clsDatenbank.DBTypes.PostgreSQL And Licence.IsVersionLight Then Return False

        Dim newDB As New clsDatenbank(DBType, DBName, DBServer, DBPort, DBUser, DBPassword)
        Dim result As String = newDB.DBSpecial.TestConnection()
        ' "IsArchive" counts as success, so archive databases can be opened too.
        If result <> "" And result <> "IsArchive" Then
            If Not Silent Then MessageBox.Show(ml.getML("message013", result), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Database is set before loading settings and logging in, because Login and CheckLogin
        ' read the settings through the global Database.
        Database = newDB
        Database.LoadSystemSettings()
        Database.DBBenutzer = Login()
        ' A cancelled login closes the database again.
        If IsNothing(Database.DBBenutzer) Then
            Database = Nothing
            Return False
        End If

        ' The licence seat is checked only after a user has logged in.
        If Not Database.LicenceSlotFree Then
            frmExpiredLicence.ShowDialog()
            ' GateOpen is read before the default form instance is set to Nothing, so the next
            ' call gets a fresh form.
            Dim gateOpen As Boolean = frmExpiredLicence.GateOpen
            frmExpiredLicence = Nothing
            If Not gateOpen Then
                Database = Nothing
                Return False
            End If
        End If

        ' InitDB runs only after connection, login and seat check have all passed.
        Database.InitDB()
        Return True
    End Function

    ''' <summary>
    ''' Ohne Benutzersteuerung arbeitet der Admin (Key 0). Sonst meldet sich der Admin mit dem
    ''' Adminkennwort oder ein Benutzer mit Name und Kennwort an. Nothing bei Abbruch.
    ''' </summary>
    Public Function Login() As clsBenutzer
        ' With user control off, every session runs as the admin with key 0 and no password
        ' prompt.
        If Database.SettingsGetString("benutzersteuerung") <> "1" Then Return New clsBenutzer(0, "Admin")

        Dim name As String = ""
        Dim kennwort As String = ""
        ' The user list is loaded once, before the first prompt, and reused for each attempt.
        Dim users As New clsCOLBenutzer
        users.Load()
        ' The loop asks until a login matches or the user cancels; the name is kept between
        ' attempts because it is passed ByRef and prefills the dialog.
        Do While AskLogin(ml.getML("login"), name, kennwort, True)
            Dim user As clsBenutzer = CheckLogin(users, name, kennwort)
            If Not IsNothing(user) Then Return user
            ' A wrong login shows a message and asks again.
            MessageBox.Show(ml.getML("message027"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Loop
        Return Nothing
    End Function

    ''' <summary>
    ''' Der Admin hat keinen Benutzernamen oder "Admin"; sonst vergleicht clsCOLBenutzer.
    ''' </summary>
    Public Function CheckLogin(ByVal Users As clsCOLBenutzer, ByVal Name As String, ByVal Kennwort As String) As clsBenutzer
        ' The admin password is stored encoded with WithKey and is decoded here for a plain
        ' comparison.
        Dim adminKennwort As String = CodeString(Database.SettingsGetString("adminkennwort"), False, False, True)
        ' The name must be empty or "admin" in any case; an empty stored admin password never
        ' matches, so only the user list can log in then.
        If (Name = "" Or Name.ToLower = "admin") And adminKennwort <> "" And Kennwort = adminKennwort Then Return New clsBenutzer(0, "Admin")
        ' Otherwise the user list decides and returns Nothing when nothing matches.
        Return Users.GetBenutzer(Name, Kennwort)
    End Function

    ''' <summary>
    ''' Ein kleiner Anmeldedialog mit Benutzername und Kennwort.
    ''' </summary>
    Private Function AskLogin(ByVal Title As String, ByRef Name As String, ByRef Kennwort As String, ByVal WithName As Boolean) As Boolean
        ' The dialog is built in code on each call and disposed by Using.
        Using frm As New Form With {.Text = Title, .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterScreen,
                                    .MinimizeBox = False, .MaximizeBox = False, .ClientSize = New Size(300, 110)}
            Dim lblName As New Label With {.Text = ml.getML("addusername"), .Location = New Point(10, 13), .Width = 100}
            ' With WithName False the name field is shown but cannot be edited.
            Dim tbName As New TextBox With {.Name = "tbName", .Text = Name, .Location = New Point(115, 10), .Width = 175, .Enabled = WithName}
            Dim lblKennwort As New Label With {.Text = ml.getML("adduserpassword"), .Location = New Point(10, 43), .Width = 100}
            Dim tbKennwort As New TextBox With {.Name = "tbKennwort", .UseSystemPasswordChar = True, .Location = New Point(115, 40), .Width = 175}
            Dim btnOK As New Button With {.Name = "btnOK", .Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(130, 75)}
            Dim btnCancel As New Button With {.Name = "btnCancel", .Text = ml.getML("cancel"), .DialogResult = DialogResult.Cancel, .Location = New Point(215, 75)}
            frm.Controls.AddRange({lblName, tbName, lblKennwort, tbKennwort, btnOK, btnCancel})
            ' Enter confirms and Escape cancels.
            frm.AcceptButton = btnOK
            frm.CancelButton = btnCancel
            ' Only OK copies the entries back; on Cancel the ByRef values stay as they were.
            If frm.ShowDialog() <> DialogResult.OK Then Return False
            Name = tbName.Text
            Kennwort = tbKennwort.Text
            Return True
        End Using
    End Function

#Region "Autoconnect und zuletzt geöffnete Datenbanken"
    ''' <summary>
    ''' Eine gemerkte Datenbank ist "Typ|RecentDBString".
    ''' </summary>
    Public Function ConnectToRecentDB(ByVal Entry As String, Optional ByVal Silent As Boolean = False) As Boolean
        ' An unreadable entry returns False without a message, even when Silent is False.
        Dim db As clsDatenbank = ParseDBEntry(Entry)
        If IsNothing(db) Then Return False
        Return ConnectToDatabase(db.DBType, db.DBName, db.DBServer, db.DBusername, db.DBpassword, db.DBport, Silent)
    End Function

    ''' <summary>
    ''' Die Datenbank einer gemerkten Zeile, noch nicht verbunden; Nothing für eine unlesbare Zeile.
    ''' </summary>
    Public Function ParseDBEntry(ByVal Entry As String) As clsDatenbank
        ' The split stops at the first "|", so the rest may itself contain "|".
        Dim parts() As String = Entry.Split({"|"c}, 2)
        If parts.Length <> 2 OrElse Not IsNumeric(parts(0)) Then Return Nothing
        Dim dbType As clsDatenbank.DBTypes = CInt(parts(0))
        ' Every type other than PostgreSQL gets the whole rest as its only argument, e.g. a file
        ' path.
        If dbType <> clsDatenbank.DBTypes.PostgreSQL Then Return New clsDatenbank(dbType, parts(1))
        ' PostgreSQL entries hold five "&"-separated fields: name, server, port, user and the
        ' encoded password; a field that contains "&" changes the count and makes the entry
        ' unreadable.
        Dim p() As String = parts(1).Split("&"c)
        If p.Length <> 5 Then Return Nothing
        Return New clsDatenbank(dbType, p(0), p(1), p(2), p(3), CodeString(p(4), False, False, True))
    End Function

    Public Function CurrentDBEntry() As String
        ' Needs an open Database; the type is written as its number so ParseDBEntry can read it
        ' back.
        Return CInt(Database.DBType) & "|" & Database.RecentDBString
    End Function

    Public Function Autoconnect() As Boolean
        ' An empty setting means no automatic connection.
        If My.Settings.AutoconnectDB = "" Then Return False
        ' Not silent, so connection errors are shown to the user.
        Return ConnectToRecentDB(My.Settings.AutoconnectDB)
    End Function

    Public Sub SaveAutoconnect()
        If IsNothing(Database) Then Exit Sub
        My.Settings.AutoconnectDB = CurrentDBEntry()
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Die zuletzt geöffnete Datenbank steht vorne, höchstens 10 werden gemerkt.
    ''' </summary>
    Public Sub AddRecentDB()
        If IsNothing(Database) Then Exit Sub
        Dim list As List(Of String) = GetRecentDBs()
        ' An existing equal entry is removed before the insert, so reopening moves it to the
        ' front: [B, A, C] with A open becomes [A, B, C].
        list.Remove(CurrentDBEntry())
        list.Insert(0, CurrentDBEntry())
        ' Entries beyond the tenth are dropped.
        If list.Count > 10 Then list.RemoveRange(10, list.Count - 10)
        ' Joined with LF, which GetRecentDBs splits again, dropping empty entries.
        My.Settings.RecentDBs = String.Join(vbLf, list)
        My.Settings.Save()
    End Sub

    Public Function GetRecentDBs() As List(Of String)
        ' A Nothing setting gives an empty list.
        Return New List(Of String)(If(My.Settings.RecentDBs, "").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries))
    End Function
#End Region

#Region "Archivieren und Ausbuchen"
    ''' <summary>
    ''' Schreibt die Buchungen bis UntilDate mit den Stammdaten (Tabellen aus der Ressource
    ''' db_archive_tables: "Tabelle[;WHERE ... @until]") in eine neue SQLite-Datenbank im Ordner
    ''' ArchivePath. Die Zeile readonly in system lässt sie nur lesend öffnen.
    ''' </summary>
    Public Function ArchivateDatabase(ByVal ArchivePath As String, ByVal UntilDate As Date, ByVal Owner As Form) As Boolean
        Try
            ' The name is the short database name plus the cutoff date, e.g.
            ' "_Archiv_20241231.db"; an older archive with the same name is deleted.
            Dim file As String = IO.Path.Combine(ArchivePath, Database.DBNameShort & "_Archiv_" & Format(UntilDate, "yyyyMMdd") & ".db")
            If IO.File.Exists(file) Then IO.File.Delete(file)
            ' The archive is created through DBCreate before any table is filled.
            Dim archive As New clsDBSQLite(file)
            archive.DBCreate("")

            ' The cutoff is midnight after UntilDate, so with filters written as "<" every row of
            ' UntilDate itself is included: 31 Dec gives 1 Jan 00:00.
            Dim params As New Dictionary(Of String, Object) From {{"@until", GetTimestamp(DateValue(UntilDate.AddDays(1)))}}
            ' Splitting on CR and LF separately with empty entries removed handles both
            ' line-ending styles.
            Dim tables() As String = My.Resources.db_archive_tables.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Using con As New SQLite.SQLiteConnection(archive.constring)
                con.Open()
                Using tr As SQLite.SQLiteTransaction = con.BeginTransaction()
                    For t As Integer = 0 To tables.Length - 1
                        ' Only the first ";" separates the table name from its filter; a line
                        ' without one copies the whole table.
                        Dim parts() As String = tables(t).Split({";"c}, 2)
                        Dim table As String = parts(0).Trim
                        ' Rows are read from the open database with the same @until parameter for
                        ' every table.
                        Dim dt As DataTable = Database.DBSpecial.GetDataset("SELECT * FROM " & table & " " & If(parts.Length > 1, parts(1), ""), False, params).Tables("table")
                        ' Whatever the archive table already holds is cleared first, so copied
                        ' rows do not clash with it.
                        Call New SQLite.SQLiteCommand("DELETE FROM " & table, con, tr).ExecuteNonQuery()
                        Dim cols As List(Of String) = dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToList
                        ' Positional names avoid problems with column names, e.g. columns key,
                        ' name give "INSERT INTO t (key, name) VALUES (@c0, @c1)".
                        Dim insert As String = "INSERT INTO " & table & " (" & String.Join(", ", cols) & ") VALUES (" & String.Join(", ", cols.Select(Function(c, i) "@c" & i)) & ")"
                        For Each r As DataRow In dt.Rows
                            Using cmd As New SQLite.SQLiteCommand(insert, con, tr)
                                For i As Integer = 0 To cols.Count - 1
                                    ' r(i) by index matches cols because both come from the same
                                    ' dt.Columns order.
                                    cmd.Parameters.AddWithValue("@c" & i, r(i))
                                Next
                                cmd.ExecuteNonQuery()
                            End Using
                        Next
                        ' Progress moves on once per finished table.
                        frmProgressbar.FillProgress(t + 1, tables.Length, ml.getML("archive"), Owner, False)
                    Next
                    ' Documents copied along lie beside the archive (relative DocPath).
                    Call New SQLite.SQLiteCommand("DELETE FROM system WHERE key IN ('readonly', 'docpath')", con, tr).ExecuteNonQuery()
                    ' The archive opens read-only and its documents are looked for next to the
                    ' file.
                    Call New SQLite.SQLiteCommand("INSERT INTO system (key, value) VALUES ('readonly', '1'), ('docpath', '')", con, tr).ExecuteNonQuery()
                    ' One commit for everything: a failure before it leaves the transaction
                    ' uncommitted, so Using rolls it back and the Catch returns False.
                    tr.Commit()
                End Using
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Kopiert die Dokumentordner der Buchungen bis UntilDate nach ArchivePath/transaction.
    ''' </summary>
    Public Function CopyTransactionDocuments(ByVal ArchivePath As String, ByVal UntilDate As Date, ByVal Owner As Form) As Boolean
        Try
            ' Each booking's documents are in a subfolder named after its key.
            Dim source As String = IO.Path.Combine(Database.GetDocumentPath, "transaction")
            ' Same cutoff as ArchivateDatabase, so the copied folders match the archived bookings.
            Dim dt As DataTable = Database.DBSpecial.GetDataset("SELECT key FROM bewegungen_kopf WHERE zeit < @until", False,
                                                               New Dictionary(Of String, Object) From {{"@until", GetTimestamp(DateValue(UntilDate.AddDays(1)))}}).Tables("table")
            For i As Integer = 0 To dt.Rows.Count - 1
                Dim folder As String = IO.Path.Combine(source, dt.Rows(i)("key").ToString)
                ' Bookings without a folder are skipped; existing target files are overwritten.
                If IO.Directory.Exists(folder) Then My.Computer.FileSystem.CopyDirectory(folder, IO.Path.Combine(ArchivePath, "transaction", dt.Rows(i)("key").ToString), True)
                frmProgressbar.FillProgress(i + 1, dt.Rows.Count, ml.getML("archive"), Owner, False)
            Next
            Return True
        Catch
            ' Any error stops the copy and returns False; folders already copied remain.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Löscht die Buchungen bis UntilDate. Mit Consolidate wird vorher je Tauschpartnerpaar eine
    ''' Buchung mit den Salden je Ladungsträger (mdlSQL.GetGroupedSaldo) zum Ende des Tages
    ''' vorgetragen, mit InfoText als Text.
    ''' </summary>
    Public Function CompressTransactions(ByVal UntilDate As Date, ByVal Consolidate As Boolean, ByVal InfoText As String, ByVal Owner As Form) As Boolean
        ' Tracks whether a transaction is open, so the Catch rolls back only when one was started.
        Dim inTransaction As Boolean = False
        Try
            Dim vortraege As New Dictionary(Of String, clsBuchung)
            If Consolidate Then
                ' Read before the transaction: no GetDataset may run inside it.
                Dim saldo As DataTable = Database.DBSpecial.GetDataset(mdlSQL.GetGroupedSaldo(UntilDate), False).Tables("table")
                For Each r As DataRow In saldo.Rows
                    ' The key is "tp1|tp2" in this order, so all saldo rows of one pair collect
                    ' into one booking, while (1,2) and (2,1) stay separate.
                    Dim pair As String = r("tp1_key") & "|" & r("tp2_key")
                    If Not vortraege.ContainsKey(pair) Then
                        ' The carried-forward booking is dated to the last second of UntilDate,
                        ' e.g. 31.12. 23:59:59; it is saved only after KillBuchungen below, so the
                        ' deletion does not remove it.
                        vortraege(pair) = New clsBuchung(CInt(r("tp1_key")), CInt(r("tp2_key")), UntilDate.Date.AddDays(1).AddSeconds(-1), False)
                        vortraege(pair).text = InfoText
                    End If
                    ' Each saldo row adds one movement for its load carrier with the balances of
                    ' both partners.
                    vortraege(pair).AddBewegung(0, CInt(r("lt_key")), CInt(r("tp1_lt")), CInt(r("tp1_mf")), CInt(r("tp2_lt")), CInt(r("tp2_mf")), InfoText)
                Next
            End If

            ' Deleting, cleaning up and writing the new bookings all happen inside one
            ' transaction.
            Database.Transaction(True)
            inTransaction = True
            Database.KillBuchungen(UntilDate, True)
            Database.CleanVerwaisteDaten(True)
            For Each b As clsBuchung In vortraege.Values
                ' Pairs without any movement get no booking.
                If b.IsThereAnyBewegung Then
                    ' The head is saved before its movements.
                    b.UpdateKopf(True)
                    b.UpdateBewegungen(True)
                End If
            Next
            Database.Transaction(False)
            Return True
        Catch
            ' On error the open transaction is rolled back, leaving all bookings as they were.
            If inTransaction Then Database.Transaction(False, True)
            Return False
        End Try
    End Function
#End Region

#Region "Werkzeuge"
    ''' <summary>
    ''' Die Light-Version erlaubt höchstens 50 Tauschpartner; ist die Grenze erreicht, kommt
    ''' message026.
    ''' </summary>
    Public Function PartnerLimitReached() As Boolean
        ' Only the light version has a limit; full licences always return False.
        If Licence.IsVersionLight() Then
            Dim q As String = "SELECT COUNT(*) FROM tauschpartner"
            ' COUNT(*) has no WHERE clause, so killed partners count toward the 50 as well.
            If Database.DBSpecial.GetDataset(q, False).Tables("table").Rows(0)(0) >= 50 Then
                ' The limit is passed as text into the message.
                MessageBox.Show(ml.getML("message026", CStr(50)), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' SQLite: Kopie der Datei (zwischen den Anweisungen ist sie geschlossen); PostgreSQL: pg_dump.
    ''' </summary>
    Public Function BackupDatabase(ByVal BackupFile As String) As Boolean
        Try
            ' For SQLite the database file itself is copied, replacing any existing backup file.
            If Database.DBType = clsDatenbank.DBTypes.SQLite Then
                IO.File.Copy(Database.DBName, BackupFile, True)
                Return True
            End If
            ' pg_dump writes the custom archive format (-Fc), which pg_restore reads in
            ' RestoreDatabase.
            Return RunPgTool("pg_dump", "-Fc -f """ & BackupFile & """ """ & Database.DBName & """", Database.DBServer, Database.DBport, Database.DBusername, Database.DBpassword)
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Spielt eine Sicherung in die Datenbank Entry (CurrentDBEntry) ein; die Verbindung ist
    ''' dabei getrennt.
    ''' </summary>
    Public Function RestoreDatabase(ByVal Entry As String, ByVal BackupFile As String) As Boolean
        Try
            Dim db As clsDatenbank = ParseDBEntry(Entry)
            ' An unreadable entry gives Nothing, so db.DBType throws and the Catch returns False.
            If db.DBType = clsDatenbank.DBTypes.SQLite Then
                IO.File.Copy(BackupFile, db.DBName, True)
            ElseIf Not RunPgTool("pg_restore", "--clean --if-exists -d """ & db.DBName & """ """ & BackupFile & """", db.DBServer, db.DBport, db.DBusername, db.DBpassword) Then
                Return False
            End If
            ' The backup's connections are seats of its time: the restored database starts without them.
            db.DBSpecial.ExecuteNonQuery("DELETE FROM connections")
            Return True
        Catch
            Return False
        End Try
    End Function

    Private Function RunPgTool(ByVal Tool As String, ByVal Arguments As String, ByVal Server As String, ByVal Port As String, ByVal User As String, ByVal Password As String) As Boolean
        ' Server, port and user go in front of the tool's own arguments; without a path the tool
        ' is looked for on the PATH.
        Dim psi As New ProcessStartInfo(Tool, "-h """ & Server & """ -p " & Port & " -U """ & User & """ " & Arguments) With {.UseShellExecute = False, .CreateNoWindow = True}
        ' The password reaches the child process only through PGPASSWORD, not on the command line;
        ' setting environment variables needs UseShellExecute False.
        psi.EnvironmentVariables("PGPASSWORD") = Password
        Using p As Process = Process.Start(psi)
            ' Blocks until the tool exits; only exit code 0 counts as success.
            p.WaitForExit()
            Return p.ExitCode = 0
        End Using
    End Function

    ''' <summary>
    ''' Übernimmt eine Datenbank der Version 2 (Access). OpenAccessDB liefert ihre Tabellen unter den
    ''' Namen der Version 3; jede Spalte wird in die gleichnamige Spalte der offenen Datenbank
    ''' geschrieben.
    ''' </summary>
    Public Function ImportV2Database(ByVal SourceDB As String) As Boolean
        Dim ds As DataSet = OpenAccessDB(SourceDB, csAcess(SourceDB, 1))
        ' A second connection variant is tried when the first opens nothing.
        If IsNothing(ds) Then ds = OpenAccessDB(SourceDB, csAcess(SourceDB, 2))
        If IsNothing(ds) Then Return False

        ' Version 2 has no booking heads: each movement gets its own, made from the same row's values
        ' and with the movement's key.
        Dim kopf As DataTable = Database.DBSpecial.GetDataset("SELECT * FROM bewegungen_kopf WHERE 1 = 0", False).Tables("table")
        Dim statements As New List(Of KeyValuePair(Of String, Dictionary(Of String, Object)))
        For Each source As DataTable In ds.Tables
            ' The target schema is read with an always-false WHERE, which returns columns but no
            ' rows.
            Dim target As DataTable = Database.DBSpecial.GetDataset("SELECT * FROM " & source.TableName & " WHERE 1 = 0", False).Tables("table")
            ' Only columns that also exist, lowercased, in the target table are copied; others are
            ' dropped.
            Dim cols As List(Of String) = source.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName.ToLower).Where(Function(c) target.Columns.Contains(c)).ToList
            ' Tables that share no column with the target are skipped.
            If cols.Count = 0 Then Continue For
            ' Only bewegungen gets heads, built from those of its columns that also exist in
            ' bewegungen_kopf.
            Dim heads As List(Of String) = If(source.TableName = "bewegungen", source.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName.ToLower).Where(Function(c) kopf.Columns.Contains(c)).ToList, New List(Of String))
            ' The movement points at its own head through bewegungen_kopf_key.
            If heads.Count > 0 Then cols.Add("bewegungen_kopf_key")
            Dim insert As String = "INSERT INTO " & source.TableName & " (" & String.Join(", ", cols) & ") VALUES (" & String.Join(", ", cols.Select(Function(c) "@" & c)) & ")"
            For Each r As DataRow In source.Rows
                Dim params As New Dictionary(Of String, Object)
                For Each c As String In cols
                    ' bewegungen_kopf_key is filled from the row's key, matching the head that
                    ' takes the same key.
                    params.Add("@" & c, r(If(c = "bewegungen_kopf_key", "key", c)))
                Next
                ' Settings of the old database replace the same keys of the open one.
                If source.TableName = "system" And params.ContainsKey("@key") Then statements.Add(New KeyValuePair(Of String, Dictionary(Of String, Object))("DELETE FROM system WHERE key = @key", params))
                ' The head insert is queued before the movement insert, so the head exists when
                ' its movement is written.
                If heads.Count > 0 Then statements.Add(New KeyValuePair(Of String, Dictionary(Of String, Object))("INSERT INTO bewegungen_kopf (" & String.Join(", ", heads) & ") VALUES (" & String.Join(", ", heads.Select(Function(c) "@" & c)) & ")", heads.ToDictionary(Function(c) "@" & c, Function(c) r(c))))
                statements.Add(New KeyValuePair(Of String, Dictionary(Of String, Object))(insert, params))
            Next
        Next

        ' All statements are gathered before the transaction starts, so reading the source never
        ' runs inside it.
        Database.Transaction(True)
        For Each s In statements
            ' A failed insert undoes the whole import.
            If Not Database.DBSpecial.ExecuteNonQuery(s.Key, -1, True, True, s.Value) And s.Key.StartsWith("INSERT") Then
                Database.Transaction(False, True)
                Return False
            End If
        Next
        ' Commit only after every statement has run; failing DELETE statements do not stop it.
        Database.Transaction(False)
        Return True
    End Function

    ''' <summary>
    ''' Beispieldaten: Tauschpartner (Ressource dummy_TP: Kurzbez;Bezeichnung;Straße;PLZ;Ort),
    ''' Ladungsträger (dummy_LT: Kurzbez;Bezeichnung;Preis;Gewicht) und je Partner einige
    ''' unterschriebene Buchungen mit dem ersten Partner.
    ''' </summary>
    Public Sub CreateDummyData()
        ' One Random instance serves all bookings, so their values differ from each other.
        Dim rnd As New Random
        Dim tps As New List(Of clsTauschpartner)
        For Each line As String In My.Resources.dummy_TP.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            ' Import stops as soon as the partner limit is reached.
            If PartnerLimitReached() Then Exit For
            Dim f() As String = line.Split(";"c)
            ' Fields are taken by position; a line with fewer than five fields throws.
            Dim tp As New clsTauschpartner With {.kurzbez = f(0), .bez1 = f(1), .strasse = f(2), .plz = f(3), .ort = f(4)}
            ' Only partners that were saved are kept for the bookings.
            If tp.Update() Then tps.Add(tp)
        Next
        Dim lts As New List(Of clsLadungstraeger)
        For Each line As String In My.Resources.dummy_LT.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim f() As String = line.Split(";"c)
            ' Val reads a leading number with a dot as separator, whatever the culture is.
            Dim lt As New clsLadungstraeger With {.kurzbez = f(0), .bez1 = f(1), .Price = Val(f(2)), .Weight = Val(f(3))}
            If lt.Update() Then lts.Add(lt)
        Next
        ' Bookings need at least two partners and one load carrier.
        If tps.Count < 2 Or lts.Count = 0 Then Exit Sub

        For i As Integer = 1 To tps.Count - 1
            For n As Integer = 1 To 3
                ' Each booking falls 0 to 59 days back, at an hour from 7 to 17.
                Dim b As New clsBuchung(tps(0), tps(i), Now.Date.AddDays(-rnd.Next(60)).AddHours(rnd.Next(7, 18)), False)
                ' The document number encodes partner and run: partner index 2, third booking
                ' gives "2003".
                b.belegnr = CStr(1000 * i + n)
                ' The first one up to all load carriers are taken, so each booking has at least
                ' one movement.
                For Each lt As clsLadungstraeger In lts.Take(rnd.Next(1, lts.Count + 1))
                    ' Random quantities from 0 to 29 on both sides.
                    b.AddBewegung(0, lt.key, rnd.Next(0, 30), 1, rnd.Next(0, 30), 1, "")
                Next
                ' Every booking gets the same signature image from the resources.
                b.Signatur.SignaturImg = My.Resources.dummySignature.Trim
                b.Signatur.Signaturname = tps(i).bez1
                ' UpdateComplete saves the booking with its movements and signature.
                b.UpdateComplete()
            Next
        Next
    End Sub
#End Region

End Module
