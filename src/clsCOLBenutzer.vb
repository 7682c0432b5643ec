Imports System.Data.SQLite

''' <summary>
''' Plain holder of public fields with no behaviour of its own here; every member starts at its
''' type's default until a caller assigns it.
''' </summary>
Public Class clsDBConnections
    Public id As String
    Public tick As Integer
    Public benutzername As String
    Public round As Integer
    Public skippedseconds As Long
    Public logon_time As Long

End Class

''' <summary>
''' SQLite implementation of IDBSpecial that opens the shared connection around each call and closes
''' it again, unless a caller asks ExecuteNonQuery to leave it open for a run of statements.
''' </summary>
Public Class clsDBSQLite : Implements IDBSpecial

    ''' <summary>
    ''' Built once in the constructor from the connection string as it was then; each method opens
    ''' and closes it, and ExecuteNonQuery can leave it open across calls.
    ''' </summary>
    Private DBConnection As SQLite.SQLiteConnection
    Private sDBName As String
    Private _sErrorText As String
    ''' <summary>
    ''' Set only by TestConnection, when the system table holds a 'readonly' key; from then on
    ''' constring appends Read Only and ExecuteNonQuery refuses to run.
    ''' </summary>
    Private _IsDBReadOnly As Boolean = False

    Public ReadOnly Property ISDBReadOnly As Boolean Implements IDBSpecial.ISDBReadOnly
        Get
            Return _IsDBReadOnly
        End Get
    End Property

    ''' <summary>
    ''' Built fresh on every call, so data adapters created later pick up the read-only flag and
    ''' start parameters as they stand at that moment.
    ''' </summary>
    Public Function constring() As String Implements IDBSpecial.constring
        Dim ServerPrefix As String = ""
        ' A path starting with two backslashes gets two more in front, e.g. \\srv\share\x.db
        ' becomes Data Source=\\\\srv\share\x.db.
        If sDBName.StartsWith("\\") Then
            ServerPrefix = "\\"
        End If
        Dim DBConstring As String = "Data Source=" & ServerPrefix & sDBName
        If frmMain.StartParams.ContainsKey("SQLiteSyncOff") Then
            DBConstring = DBConstring & ";Synchronous=OFF"
        End If
        ' The start-parameter key is matched exactly as spelled here.
        If frmMain.StartParams.ContainsKey("SQLiteJournalPresist") Then
            DBConstring = DBConstring & ";Journal Mode=Persist"
        End If
        If _IsDBReadOnly Then
            DBConstring = DBConstring & ";Read Only=True"
        End If
        Return DBConstring
    End Function

    Public Sub New(ByVal DBname As String)
        sDBName = DBname
        ' If building the connection throws, the error text is kept and the name cleared, so
        ' TestConnection reports the failure instead of other calls hitting a missing connection.
        Try
            DBConnection = New SQLiteConnection(constring())
        Catch
            _sErrorText = Err.Description
            sDBName = ""
            DBConnection = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Any CreateScript passed here is ignored; it always runs the built-in resource script through
    ''' DBCreate.
    ''' </summary>
    Public Function DBRefresh(ByRef LogText As String, Optional CreateScript As String = "") As Boolean Implements IDBSpecial.DBRefresh
        Return DBCreate(LogText, "")
    End Function

    ''' <summary>
    ''' Runs the script in one transaction and returns True even when statements fail; each
    ''' failure's message is appended to LogText and the loop moves on, so the remaining statements
    ''' still run and are committed.
    ''' </summary>
    Public Function DBCreate(ByRef LogText As String, Optional ByVal CreateScript As String = "") As Boolean Implements IDBSpecial.DBCreate
        Dim createSql As String
        If CreateScript = "" Then createSql = My.Resources.create_SQLiteDB Else createSql = CreateScript

        Dim ExecArray() As String
        ' Statements are separated by GO!; the loop stops at Length - 2, so text after the last
        ' marker never runs, e.g. "A GO!B GO!" splits into A, B and an empty last part, and only A
        ' and B are executed. A script without any marker runs nothing.
        ExecArray = Split(createSql, "GO!")
        Dim sUpdateString As String = ML.getML("databaseupdate")
        Dim cCommand As New SQLiteCommand
        cCommand.Connection = DBConnection
        cCommand.Connection.Open()

        cCommand.CommandText = "BEGIN TRANSACTION"
        cCommand.ExecuteNonQuery()
        For i = 0 To ExecArray.Length - 2
            If ExecArray(i) <> "" Then
                ' Lets the script write the running application's version into the database.
                ExecArray(i) = ExecArray(i).Replace("%%VERSION%%", Application.ProductVersion)
                Try
                    cCommand.CommandText = ExecArray(i)
                    cCommand.ExecuteNonQuery()
                Catch
                    LogText = LogText & Err.Description & vbNewLine
                    Err.Clear()
                End Try
            End If
            ' Progress is reported per segment, skipped empty ones included, against the same
            ' upper bound the loop uses.
            frmProgressbar.FillProgress(i, ExecArray.Length - 2, sUpdateString, frmMain, False)
        Next
        cCommand.CommandText = "COMMIT TRANSACTION"
        cCommand.ExecuteNonQuery()
        cCommand.Connection.Close()
        cCommand.Dispose()
        cCommand = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Returns an empty string on success, "IsArchive" when the database is marked read-only, or
    ''' the error text; callers tell the cases apart by this string.
    ''' </summary>
    Public Function TestConnection() As String Implements IDBSpecial.TestConnection
        TestConnection = ""
        ' The constructor left an error behind, so that text is reported without trying to open
        ' anything.
        If IsNothing(DBConnection) And _sErrorText <> "" Then Return _sErrorText
        If sDBName = "" Then Return "Connection to Database failed"

        Try
            DBConnection.Open()
            DBConnection.Close()
            TestConnection = ""
            ' If GetDataset fails it returns Nothing, and reading Tables then throws into the
            ' Catch below, so the error path returns the description instead of "IsArchive".
            Dim ArchiveKeyDataset As DataTable = GetDataset("SELECT * FROM system WHERE key = 'readonly'").Tables("table")
            If ArchiveKeyDataset.Rows.Count > 0 Then
                TestConnection = "IsArchive"
                _IsDBReadOnly = True
            End If
        Catch
            Dim sErr As String = Err.Description
            Err.Clear()
            Return sErr
        End Try
    End Function

    ''' <summary>
    ''' An empty statement gives an empty DataSet; on any error the failure goes to HandleDBError
    ''' and the result is Nothing, so callers reading .Tables("table") must be prepared for that.
    ''' </summary>
    Public Function GetDataset(ByVal stm As String, Optional SubpressPostgreNestedLoops As Boolean = False, Optional Params As Dictionary(Of String, Object) = Nothing) As Data.DataSet Implements IDBSpecial.GetDataset
        Dim ds As New DataSet
        If stm = "" Then Return ds
        Dim bOpened As Boolean = False
        Try
            ds = New DataSet
            DBConnection.Open()
            bOpened = True

            ' The adapter uses its own connection built from constring; the shared connection is
            ' opened and closed around it without being used by the fill.
            Using da As New SQLiteDataAdapter(stm, constring)
                AddParameters(da.SelectCommand, Params)
                ' Callers find the rows under the table name "table".
                da.Fill(ds, "table")
            End Using
            DBConnection.Close()
            Return ds
        Catch
            HandleDBError(System.Reflection.MethodBase.GetCurrentMethod().Name, Err.Number, Err.Description, stm, sDBName, "SQLite")
            If bOpened Then DBConnection.Close()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Adds rows to the caller's DataSet under the given table name; with no Catch, errors reach
    ''' the caller, and Finally closes the connection first.
    ''' </summary>
    Public Sub FillDatasetWithDataAdapter(ByVal stm As String, ByRef ds As Data.DataSet, ByVal tablename As String, Optional SubpressPostgreNestedLoops As Boolean = False) Implements IDBSpecial.FillDatasetWithDataAdapter
        DBConnection.Open()
        Try
            Dim daMenge As New SQLiteDataAdapter(stm, constring)
            daMenge.Fill(ds, tablename)
            daMenge = Nothing
        Finally
            DBConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Last_insert_key = 0 asks for the new rowid after the statement, and the default -1 skips
    ''' that. isopen means the caller already opened the connection; stayopen leaves it open for the
    ''' caller. Returns True only when at least one row was affected.
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal stm As String, Optional ByRef Last_insert_key As Integer = -1, Optional stayopen As Boolean = False, Optional isopen As Boolean = False, Optional Params As Dictionary(Of String, Object) = Nothing) As Boolean Implements IDBSpecial.ExecuteNonQuery
        ' On a read-only database nothing runs and the result is False, with no error reported.
        If _IsDBReadOnly Then Return False
        Dim bOpened As Boolean = False
        Dim cm As Object = Nothing
        Try
            Dim returnvalue As Long

            With DBConnection
                If Not isopen Then .Open() : bOpened = True
                cm = New SQLiteCommand(stm, DBConnection)
                AddParameters(cm, Params)
                returnvalue = cm.ExecuteNonQuery()

                ' Asks SQLite for the rowid of the last insert on this same connection, so it must
                ' run before the connection is closed.
                If Last_insert_key = 0 Then
                    stm = "SELECT last_insert_rowid()"
                    cm.CommandText = stm
                    Last_insert_key = cm.ExecuteScalar()
                End If
                If Not stayopen Then
                    cm.Dispose()
                    cm = Nothing
                    .Close()
                End If
            End With
            If returnvalue > 0 Then Return True
            Return False
        Catch
            HandleDBError(System.Reflection.MethodBase.GetCurrentMethod().Name, Err.Number, Err.Description, stm, sDBName, "SQLite")
            If cm IsNot Nothing Then cm.Dispose()
            ' Closes only a connection this call opened itself, and never when the caller asked
            ' for it to stay open.
            If bOpened And Not stayopen Then DBConnection.Close()
            Return False
        End Try
    End Function
End Class
''' <summary>
''' One user record, read from and written to the benutzer table; the password is held decoded in
''' memory and encoded by CodeString only when written.
''' </summary>
Public Class clsBenutzer

    Private _key As Integer
    Public Property key() As Integer
        Get
            Return _key
        End Get
        Set(ByVal Value As Integer)
            _key = Value
        End Set
    End Property

    Private _benutzername As String
    Public Property benutzername() As String
        Get
            Return _benutzername
        End Get
        Set(ByVal Value As String)
            _benutzername = Value
        End Set
    End Property

    Private _kennwort As String
    Public Property kennwort() As String
        Get
            Return _kennwort
        End Get
        Set(ByVal Value As String)
            _kennwort = Value
        End Set
    End Property

    Private _Rechtgruppe As clsRechtgruppe
    Public Property Rechtgruppe() As clsRechtgruppe
        Get
            Return _Rechtgruppe
        End Get
        Set(ByVal Value As clsRechtgruppe)
            _Rechtgruppe = Value
        End Set
    End Property

    Private _vorname As String
    Public Property Vorname() As String
        Get
            Return _vorname
        End Get
        Set(ByVal Value As String)
            _vorname = Value
        End Set
    End Property

    Private _nachname As String
    Public Property Nachname() As String
        Get
            Return _nachname
        End Get
        Set(ByVal Value As String)
            _nachname = Value
        End Set
    End Property

    Private _tel As String
    Public Property Tel() As String
        Get
            Return _tel
        End Get
        Set(ByVal Value As String)
            _tel = Value
        End Set
    End Property

    Private _fax As String
    Public Property Fax() As String
        Get
            Return _fax
        End Get
        Set(ByVal Value As String)
            _fax = Value
        End Set
    End Property

    Private _email As String
    Public Property Email() As String
        Get
            Return _email
        End Get
        Set(ByVal Value As String)
            _email = Value
        End Set
    End Property

    Private _lockedTPKey As Integer
    Public Property LockedTPKey() As Integer
        Get
            Return _lockedTPKey
        End Get
        Set(ByVal value As Integer)
            _lockedTPKey = value
        End Set
    End Property


    ''' <summary>
    ''' Key 0 counts as admin, and it is also the default key of a user not yet stored, since Update
    ''' inserts whenever the key is 0.
    ''' </summary>
    Public ReadOnly Property IsAdmin() As Boolean
        Get
            If key = 0 Then Return True
            Return False
        End Get
    End Property

    Public Sub New(Optional ByVal key As Integer = 0, Optional ByVal Benutzername As String = "", Optional ByVal Kennwort As String = "", Optional ByVal Rechtgruppe As clsRechtgruppe = Nothing, Optional ByVal Vorname As String = "", Optional ByVal Nachname As String = "", Optional ByVal Telefon As String = "", Optional ByVal Fax As String = "", Optional ByVal Email As String = "", Optional ByVal lockedTPKey As Integer = 0)
        ' The rights group is never Nothing after construction; a missing one is replaced by a new
        ' clsRechtgruppe.
        If IsNothing(Rechtgruppe) Then Rechtgruppe = New clsRechtgruppe
        _key = key
        _benutzername = Benutzername
        _kennwort = Kennwort
        _Rechtgruppe = Rechtgruppe
        _vorname = Vorname
        _nachname = Nachname
        _tel = Telefon
        _fax = Fax
        _email = Email
        _lockedTPKey = lockedTPKey
    End Sub

    ''' <summary>
    ''' Deletes the user row, the matching system keys and the mobile connections in that order.
    ''' InTransaction is passed as both isopen and stayopen, so inside a transaction the caller must
    ''' have opened the connection and it stays open. ExecuteNonQuery reports failures as False
    ''' without throwing and those results are not checked, so True comes back unless something here
    ''' throws.
    ''' </summary>
    Public Function Kill(Optional ByVal InTransaction As Boolean = False) As Boolean
        Try
            Dim SQL As String = "DELETE FROM benutzer WHERE key = " & _key
            Dim lastkey As Integer = -1
            Database.DBSpecial.ExecuteNonQuery(SQL, lastkey, InTransaction, InTransaction)
            ' Matches keys ending in |benutzerkey_ plus the key, e.g. key 7 gives LIKE
            ' '%|benutzerkey_7'.
            SQL = "DELETE FROM system WHERE key LIKE '%|benutzerkey_" & _key & "'"
            lastkey = -1
            Database.DBSpecial.ExecuteNonQuery(SQL, lastkey, InTransaction, InTransaction)
            SQL = "DELETE FROM mobil_connections WHERE benutzer_key = " & _key
            lastkey = -1
            Database.DBSpecial.ExecuteNonQuery(SQL, lastkey, InTransaction, InTransaction)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Key 0 is refused; any other key is stored before the query, so a failed or empty load still
    ''' leaves this object holding that key.
    ''' </summary>
    Public Function Load(ByVal key As Integer) As Boolean
        If key = 0 Then Return False
        Try
            _key = key
            Dim SQL As String = "SELECT * FROM benutzer WHERE key = " & _key
            Dim Datatable As DataTable = Database.DBSpecial.GetDataset(SQL).Tables("table")
            If Datatable.Rows.Count > 0 Then
                For i = 0 To Datatable.Rows.Count - 1
                    _benutzername = Datatable.Rows(i).Item("benutzername").ToString
                    ' The False flag decodes the stored password, the counterpart to the True flag
                    ' Update uses when encoding.
                    _kennwort = CodeString(Datatable.Rows(i).Item("kennwort").ToString, False, False, True)
                    _Rechtgruppe = GetRightsFromString(Datatable.Rows(i).Item("rechte").ToString)
                    _vorname = Datatable.Rows(i).Item("vorname").ToString
                    _nachname = Datatable.Rows(i).Item("nachname").ToString
                    _tel = Datatable.Rows(i).Item("tel").ToString
                    _fax = Datatable.Rows(i).Item("fax").ToString
                    _email = Datatable.Rows(i).Item("email").ToString
                    ' A non-numeric or empty lockedtp keeps the value the object already had.
                    If IsNumeric(Datatable.Rows(i).Item("lockedtp")) Then
                        Dim x As Integer = CInt(Datatable.Rows(i).Item("lockedtp"))
                        _lockedTPKey = x
                    End If
                Next
                Return True
            Else
                Return False
            End If
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Key 0 means insert, otherwise update. Passing _key as Last_insert_key makes an insert (key
    ''' 0) fetch the new rowid into _key, e.g. a fresh user becomes key 12 after saving. An update
    ''' has a non-zero key, so no lookup is made. The result is True unless an exception is thrown
    ''' here.
    ''' </summary>
    Public Function Update(Optional ByVal InTransaction As Boolean = False) As Boolean
        Try
            Dim SQL As String
            If _key <> 0 Then
                ' Text fields go through SQLConform before being joined into the statement; the
                ' password goes through CodeString and the rights through GenerateRightString.
                SQL = "UPDATE benutzer  " & _
                      "SET benutzername='" & SQLConform(_benutzername) & "', " & _
                      "kennwort='" & CodeString(_kennwort, True, False, True) & "', " & _
                      "rechte='" & GenerateRightString(_Rechtgruppe) & "', " & _
                      "vorname='" & SQLConform(_vorname) & "', " & _
                      "nachname='" & SQLConform(_nachname) & "', " & _
                      "tel='" & SQLConform(_tel) & "', " & _
                      "fax='" & SQLConform(_fax) & "', " & _
                      "email='" & SQLConform(_email) & "', " & _
                      "lockedtp = " & LockedTPKey & " " & _
                      "WHERE key = " & _key
            Else
                SQL = "INSERT INTO benutzer (benutzername, kennwort, rechte, vorname, nachname, tel, fax, email, lockedtp) " & _
                                    "VALUES (" & _
                                    "'" & SQLConform(_benutzername) & "', " & _
                                    "'" & CodeString(_kennwort, True, False, True) & "', " & _
                                    "'" & GenerateRightString(_Rechtgruppe) & "', " & _
                                    "'" & SQLConform(_vorname) & "', " & _
                                    "'" & SQLConform(_nachname) & "', " & _
                                    "'" & SQLConform(_tel) & "', " & _
                                    "'" & SQLConform(_fax) & "', " & _
                                    "'" & SQLConform(_email) & "', " & _
                                    LockedTPKey & ")"
            End If
            Database.DBSpecial.ExecuteNonQuery(SQL, _key, InTransaction, InTransaction)
            Return True
        Catch
            Return False
        End Try
    End Function
End Class

''' <summary>
''' In-memory list of users with a Change flag; add and Remove set it, Load clears it, and Update
''' and Delete leave it unchanged.
''' </summary>
Public Class clsCOLBenutzer
    Private _List As List(Of clsBenutzer)
    Public Property List() As List(Of clsBenutzer)
        Get
            Return _List
        End Get
        Set(ByVal Value As List(Of clsBenutzer))
            _List = Value
        End Set
    End Property

    Private _Change As Boolean
    Public ReadOnly Property Change() As Boolean
        Get
            Return _Change
        End Get
    End Property

    Public Sub New()
        _List = New List(Of clsBenutzer)
        _Change = False
    End Sub

    Public Sub add(ByVal Benutzer As clsBenutzer)
        _List.Add(Benutzer)
        _Change = True
    End Sub

    Public Sub Remove(ByVal Benutzer As clsBenutzer)
        _List.Remove(Benutzer)
        _Change = True
    End Sub

    Public Sub Load()
        _List = BenutzerLoadAll()
        _Change = False
    End Sub

    ''' <summary>
    ''' Saves each user in list order; keys of newly inserted users are filled in on the objects
    ''' themselves.
    ''' </summary>
    Public Sub Update(Optional ByVal InTransaction As Boolean = False)
        For Each Benutzer As clsBenutzer In _List
            Benutzer.Update(InTransaction)
        Next
    End Sub

    Public Sub Delete(Optional ByVal InTransaction As Boolean = False)
        For Each Benutzer As clsBenutzer In _List
            Benutzer.Kill(InTransaction)
        Next
    End Sub

    ''' <summary>
    ''' Linear search that returns the first user with this key, or Nothing.
    ''' </summary>
    Public Function GetBenutzer(ByVal key As Long) As clsBenutzer
        For Each Benutzer As clsBenutzer In _List
            If Benutzer.key = key Then Return Benutzer
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The user name is compared case-insensitively and the password exactly, against the decoded
    ''' password kept in memory.
    ''' </summary>
    Public Function GetBenutzer(ByVal Benutzername As String, ByVal Kennwort As String) As clsBenutzer
        For Each Benutzer As clsBenutzer In _List
            If Benutzer.benutzername.ToLower = Benutzername.ToLower And Benutzer.kennwort = Kennwort Then Return Benutzer
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Errors are swallowed, so a failure returns the users read up to that point, which may be an
    ''' empty list.
    ''' </summary>
    Public Shared Function BenutzerLoadAll() As List(Of clsBenutzer)
        Dim benutzerList As New List(Of clsBenutzer)
        Try
            Dim SQL As String = "SELECT * FROM benutzer"
            Dim Datatable As DataTable
            Datatable = Database.DBSpecial.GetDataset(SQL).Tables("table")
            If Datatable.Rows.Count > 0 Then
                For i = 0 To Datatable.Rows.Count - 1
                    Dim key As Integer = Datatable.Rows(i).Item("key").ToString
                    Dim benutzername As String = Datatable.Rows(i).Item("benutzername").ToString
                    Dim kennwort As String = Datatable.Rows(i).Item("kennwort").ToString
                    ' lockedtp is converted with CInt without the IsNumeric check that Load uses,
                    ' so an empty value throws and ends the load at this row.
                    Dim Benutzer As New clsBenutzer(key, benutzername, CodeString(kennwort, False, False, True), GetRightsFromString(Datatable.Rows(i).Item("rechte")), Datatable.Rows(i).Item("Vorname").ToString, Datatable.Rows(i).Item("Nachname").ToString, Datatable.Rows(i).Item("tel").ToString, Datatable.Rows(i).Item("fax").ToString, Datatable.Rows(i).Item("email").ToString, CInt(Datatable.Rows(i).Item("lockedtp").ToString))
                    benutzerList.Add(Benutzer)
                Next
            End If
        Catch
        End Try
        Return benutzerList
    End Function
End Class
