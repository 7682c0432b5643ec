' Wraps one PostgreSQL database behind the IDBSpecial interface, building an Npgsql connection
' string from the server details given to the constructor. The shared DBConnection is opened and
' closed around each call, so callers need no connection handling except when ExecuteNonQuery
' calls are chained with stayopen and isopen. DBCreate connects to the postgres maintenance
' database to create the target, then hands over to DBRefresh, which runs the schema script
' statement by statement. TestConnection records the server version, which is passed to
' HandleDBError with the server details when a query fails.
Imports Npgsql

Public Class clsDBPostgreSQL
    Implements IDBSpecial

    Public ReadOnly Property ISDBReadOnly As Boolean Implements IDBSpecial.ISDBReadOnly
        Get
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Created once in the constructor and shared by every method; it is Nothing if construction
    ''' failed.
    ''' </summary>
    Private DBConnection As NpgsqlConnection
    Private sDBName As String
    Private sDBserver As String
    Private sDBport As String
    Private sDBusername As String
    Private sDBpassword As String

    Private _sErrorText As String
    ''' <summary>
    ''' Empty until a successful TestConnection fills it from SELECT version().
    ''' </summary>
    Private _ServerVersion As String

    ''' <summary>
    ''' Joins the stored fields into semicolon-separated key=value pairs; CommandTimeout=120 gives
    ''' each command 120 seconds.
    ''' </summary>
    Public Function constring() As String Implements IDBSpecial.constring
        Dim sRes As String = ""

        sRes = "Host= " & sDBserver & ";"
        sRes &= "Port= " & sDBport & ";"
        sRes &= "Username= " & sDBusername & ";"
        sRes &= "Password= " & sDBpassword & ";"
        sRes &= "Database= " & sDBName & ";"
        sRes &= "CommandTimeout=120;"

        Return sRes
    End Function

    Public Sub New(DBname As String, DBServer As String, DBport As String, DBusername As String, DBpassword As String)
        sDBName = DBname
        sDBserver = DBServer
        sDBport = DBport
        sDBusername = DBusername
        sDBpassword = DBpassword
        ' If building the connection fails, every stored detail is blanked and the message is kept
        ' in _sErrorText, which TestConnection then returns instead of trying to open.
        Try
            DBConnection = New NpgsqlConnection(constring())
        Catch
            _sErrorText = Err.Description
            sDBName = ""
            sDBserver = ""
            sDBport = ""
            sDBusername = ""
            sDBpassword = ""
            DBConnection = Nothing
        End Try
    End Sub
    Public Function DBRefresh(ByRef LogText As String, Optional CreateScript As String = "") As Boolean Implements IDBSpecial.DBRefresh
        If CreateScript = "" Then CreateScript = My.Resources.create_PostgreSQLDB

        ' Statements are separated by the marker GO!. The loop stops at Length - 2, so text after
        ' the last marker never runs: "A GO! B GO!" splits into "A ", " B " and "", and only the
        ' first two run.
        Dim cqueries() As String = Split(CreateScript, "GO!")
        Dim sUpdateText As String = ml.getML("databaseupdate")

        Dim cmd As New NpgsqlCommand
        cmd.Connection = DBConnection
        cmd.Connection.Open()
        For i As Integer = 0 To cqueries.Length - 2
            If cqueries(i) <> "" Then
                ' %%VERSION%% is replaced with the application's product version before each
                ' statement runs.
                cqueries(i) = cqueries(i).Replace("%%VERSION%%", System.Windows.Forms.Application.ProductVersion)
                ' A failing statement only adds its message to LogText and the loop goes on, so
                ' the method returns True even when statements failed.
                Try
                    cmd.CommandText = cqueries(i)
                    cmd.ExecuteNonQuery()
                Catch
                    LogText &= Err.Description & vbCr & vbLf
                    Err.Clear()
                End Try
            End If
            frmProgressbar.FillProgress(i, cqueries.Length - 2, sUpdateText, frmMain, False)

        Next
        cmd.Connection.Close()
        cmd.Dispose()
        cmd = Nothing
        Return True
    End Function

    Public Function DBCreate(ByRef LogText As String, Optional CreateScript As String = "") As Boolean Implements IDBSpecial.DBCreate
        'try to create a new Database
        'by calling the masterdatabase
        Dim sConnString As String = ""
        ' The target database does not exist yet, so this connects to the maintenance database.
        sConnString = "Host= " & sDBserver & ";"
        sConnString &= "Port= " & sDBport & ";"
        sConnString &= "Username= " & sDBusername & ";"
        sConnString &= "Password= " & sDBpassword & ";"
        sConnString &= "Database= postgres;"
        Dim oConn As New NpgsqlConnection(sConnString)

        Dim cmd As New NpgsqlCommand
        Try
            cmd.Connection = oConn
            cmd.Connection.Open()
            ' The name is wrapped in double quotes with embedded quotes doubled, so PostgreSQL
            ' keeps its case and reads it as one identifier.
            cmd.CommandText = "CREATE DATABASE """ & sDBName.Replace("""", """""") & """"
            cmd.ExecuteNonQuery()
        Catch
            ' On failure LogText is replaced rather than appended, and no script runs.
            LogText = Err.Description & vbCr & vbLf
            Err.Clear()
            cmd.Dispose()
            oConn.Dispose()
            Return False
        End Try
        cmd.Connection.Close()
        cmd.Dispose()
        cmd = Nothing
        ' Once the database exists, the schema script runs on it, and its result becomes the
        ' result of DBCreate.
        Return DBRefresh(LogText, CreateScript)
    End Function
    ''' <summary>
    ''' Returns an empty string on success and an error text otherwise; a message stored by a failed
    ''' constructor takes precedence over any attempt to connect.
    ''' </summary>
    Public Function TestConnection() As String Implements IDBSpecial.TestConnection
        If IsNothing(DBConnection) And _sErrorText <> "" Then
            Return _sErrorText
        ElseIf sDBName = "" Then
            Return "Connection to Database failed"
        End If

        Try
            DBConnection.Open()
            DBConnection.Close()
            Dim sStm As String = "SELECT version()"
            Dim dt As DataTable = GetDataset(sStm).Tables("table")
            ' The version is cached only when the query returns exactly one row; otherwise the
            ' previous value stays.
            If dt.Rows.Count = 1 Then
                _ServerVersion = dt.Rows(0).Item("version").ToString()
            End If
            Return ""
        Catch
            Dim sERR As String = Err.Description
            Err.Clear()
            Return sERR
        End Try
    End Function
    ''' <summary>
    ''' Returns an empty DataSet for an empty statement and Nothing after an error. Results always
    ''' go into a table named "table".
    ''' </summary>
    Public Function GetDataset(stm As String, Optional SubpressPostgreNestedLoops As Boolean = False, Optional Params As Dictionary(Of String, Object) = Nothing) As DataSet Implements IDBSpecial.GetDataset
        If stm = "" Then Return New DataSet()
        Dim bOpened As Boolean = False
        Try
            Dim ds As New DataSet

            DBConnection.Open()
            bOpened = True
            If SubpressPostgreNestedLoops Then
                ' enable_nestloop is a planner setting; it is switched off before the query and
                ' back on afterwards.
                stm = "SET enable_nestloop = false; " & stm & "; SET enable_nestloop = true;"
            End If
            ' The adapter gets the connection string, not DBConnection, so it fills through a
            ' connection of its own; Params are bound to its select command.
            Using da As New NpgsqlDataAdapter(stm, constring)
                AddParameters(da.SelectCommand, Params)
                da.Fill(ds, "table")
            End Using
            ' PostgreSQL folds unquoted aliases to lower case; the columns keep the case the SQL
            ' writes (AS Eingang), which the grids look them up by.
            If ds.Tables.Contains("table") Then
                For Each c As DataColumn In ds.Tables("table").Columns
                    ' Example: for SELECT count(*) AS Eingang the server returns column eingang;
                    ' the case-insensitive match finds AS Eingang in the SQL and renames the
                    ' column Eingang. Columns without an AS alias keep the server's name.
                    Dim m = Regex.Match(stm, "\bAS\s+(" & Regex.Escape(c.ColumnName) & ")\b", RegexOptions.IgnoreCase)
                    If m.Success Then c.ColumnName = m.Groups(1).Value
                Next
            End If

            DBConnection.Close()
            Return ds
        Catch ex As Exception
            HandleDBError(System.Reflection.MethodBase.GetCurrentMethod().Name,
                Err.Number, Err.Description, stm, sDBName & "@" & sDBserver & ":" & sDBport, "PostgreSQL", _ServerVersion)
            If bOpened Then DBConnection.Close()
            Return Nothing
        End Try
    End Function
    Public Sub FillDatasetWithDataAdapter(stm As String, ByRef ds As DataSet, tablename As String, Optional SubpressPostgreNestedLoops As Boolean = False) Implements IDBSpecial.FillDatasetWithDataAdapter
        'SubpressPostgreNestedLoops: With large amount of data for thousends of rows in joins there may result a time out. This may prevented by disabling nested loops.
        If SubpressPostgreNestedLoops Then
            stm = "SET enable_nestloop = false; " & stm & "; SET enable_nestloop = true;"
        End If

        ' Exceptions from the fill are not caught here and reach the caller, after the Finally
        ' block has closed DBConnection.
        DBConnection.Open()
        Try
            Dim da As NpgsqlDataAdapter = New NpgsqlDataAdapter(stm, constring)
            da.Fill(ds, tablename)
            da = Nothing
        Finally
            DBConnection.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Returns True only when at least one row was affected, so an UPDATE that matches nothing
    ''' returns False just as an error does. isopen skips opening, for a connection left open by an
    ''' earlier call with stayopen.
    ''' </summary>
    Public Function ExecuteNonQuery(stm As String, Optional ByRef Last_insert_key As Integer = -1, Optional stayopen As Boolean = False, Optional isopen As Boolean = False, Optional Params As Dictionary(Of String, Object) = Nothing) As Boolean Implements IDBSpecial.ExecuteNonQuery
        Dim bOpened As Boolean = False
        Dim sqlcommand As Object = Nothing
        Try
            Dim idbc As NpgsqlConnection = DBConnection
            If isopen = True Then
            Else
                idbc.Open()
                bOpened = True
            End If
            sqlcommand = New NpgsqlCommand(stm, DBConnection)
            AddParameters(sqlcommand, Params)
            Dim iNumAffectedRows As Long = sqlcommand.ExecuteNonQuery()

            'Und nun Lastkey ermitteln - soweit gewünscht bzw möglich
            If Last_insert_key = 0 Then
                If InStr(stm, "INSERT INTO") > 0 Then
                    Dim sTabname As String = ""
                    ' InStr is 1-based, so adding 11 skips "INSERT INTO" and the following space:
                    ' for "INSERT INTO orders (a) VALUES (1)" InStr gives 1, Substring(12) gives
                    ' "orders (a) VALUES (1)", and cutting at the first space leaves "orders".
                    sTabname = stm.Substring(InStr(stm, "INSERT INTO") + 11)
                    sTabname = sTabname.Substring(0, sTabname.IndexOf(" "))
                    ' currval reads the value this session last drew from the sequence behind the
                    ' table's key column, so it has to run on the same connection as the INSERT.
                    stm = "SELECT currval(pg_get_serial_sequence('" & sTabname & "', 'key'))"
                    sqlcommand.CommandText = stm
                    Last_insert_key = sqlcommand.ExecuteScalar
                End If
            End If

            ' With stayopen the command is not disposed and the connection stays open for a
            ' following call that passes isopen.
            If stayopen = False Then
                sqlcommand.Dispose()
                sqlcommand = Nothing
                'Verbindung wieder trennen
                idbc.Close()
            End If
            idbc = Nothing
            If iNumAffectedRows > 0 Then Return True Else Return False
        Catch
            HandleDBError(System.Reflection.MethodBase.GetCurrentMethod().Name, Err.Number, Err.Description, stm, sDBName & "@" & sDBserver & ":" & sDBport, "PostgreSQL", _ServerVersion)
            If sqlcommand IsNot Nothing Then sqlcommand.Dispose()
            ' Closes the connection only if this call opened it and the caller did not ask to keep
            ' it open.
            If bOpened And Not stayopen Then DBConnection.Close()
            Return False
        End Try
    End Function

End Class
