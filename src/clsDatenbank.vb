''' <summary>
''' Wraps one SQLite or PostgreSQL database for the application. The constructor picks an IDBSpecial
''' backend from DBType, and from then on every query and command goes through _DBSpecial as SQL
''' text built by string concatenation. InitDB must run after construction and before most other
''' members: it primes the change counters and loads the system table into the _SystemSettings
''' cache, which the Settings getters, mainkey, DBcheckIntervall and LoadfrmMainStatus read. It also
''' fills the counts, groups and account filter. Setting writes go through SystemSet, which updates
''' the table and then the cache. Client presence is tracked in a connections table through
''' heartbeat ticks that ConnectionsGetDead compares from one call to the next.
''' </summary>
Public Class clsDatenbank


    ''' <summary>
    ''' Current user. mainkey, ConnectionAdd and the frmMain layout methods read its key, name or
    ''' LockedTPKey. SavefrmMainStatus returns early when it is Nothing, but the others use it
    ''' directly, so it must be set before they run.
    ''' </summary>
    Public DBBenutzer As clsBenutzer
    ''' <summary>
    ''' Chooses the backend in the constructor: SQLite gets clsDBSQLite and any other value,
    ''' including undefinded, gets clsDBPostgreSQL. DBNameShort, LongDBInfoString and RecentDBString
    ''' fall through to an empty result for undefinded.
    ''' </summary>
    Public Enum DBTypes
        undefinded = 0
        SQLite = 1
        PostgreSQL = 2
    End Enum
#Region "props"

    ''' <summary>
    ''' Filter für Konten-Setzung
    ''' </summary>
    Public WithEvents KontoFilter As clsFilter


    ''' <summary>
    ''' Backend that runs every SQL statement of this class. The parameterless constructor leaves it
    ''' Nothing, so DBSpecial must be assigned before any query or command.
    ''' </summary>
    Private _DBSpecial As IDBSpecial
#End Region


#Region "Change-Events"

    ''' <summary>
    ''' Raised only by CheckDBchangeState, and only when its WithEvent argument is True and the
    ''' summed counter difference is non-zero.
    ''' </summary>
    Public Event DBContentChange()
    ''' <summary>
    ''' Compared by YoungestClient against the keys in the connections table. No shown code assigns
    ''' it.
    ''' </summary>
    Public ClientID As Long

    ''' <summary>
    ''' Holds saved grid layouts. InitDB calls its Init; the GridStates setter can replace the whole
    ''' collection.
    ''' </summary>
    Private _GridStates As New clsGrdStateCol


    ''' <summary>
    ''' In-memory copy of the system table, with keys stored lowercased by SettingsUpdatevalue.
    ''' LoadSystemSettings replaces the whole dictionary only when the table returns rows.
    ''' </summary>
    Private _SystemSettings As New Dictionary(Of String, String)

    Private _DBType As DBTypes
    ''' <summary>
    ''' Last counter value seen per table in tablechanges. They start at 0, so the first check after
    ''' construction counts every stored value as a change; InitDB primes them with a check that
    ''' raises no event.
    ''' </summary>
    Private _lt_change_count As Long = 0
    Private _tp_change_count As Long = 0
    Private _bewegungen_change_count As Long = 0
    Private _bewegungen_kopf_change_count As Long = 0
    ''' <summary>
    ''' Prüft, ob sich der Inhalt der DB geändert hat. Setzt ein Change Event ab, wenn es wirklich was zu melden gibt
    ''' </summary>
    Public Sub CheckDBchangeState(Optional WithEvent As Boolean = True)
        Try

            ' Reads the whole tablechanges table. For each known table name it adds the difference
            ' between the row's value and the stored counter, then stores the new value. The
            ' counters are updated even when no event is raised, and any error is swallowed,
            ' leaving counters updated only up to the failing row.
            Dim abfrage As String = "SELECT * FROM tablechanges"
            Dim subtbl As DataTable = _DBSpecial.GetDataset(abfrage, False).Tables("table")

            Dim anzahl_aenderungen As Integer = 0

            If subtbl.Rows.Count > 0 Then
                For i As Integer = 0 To subtbl.Rows.Count - 1
                    Select Case subtbl.Rows(i)("tablename").ToString
                        Case "tauschpartner"
                            ' Example: if _tp_change_count is 10 and the tauschpartner row holds
                            ' 13, this adds 3 and stores 13. An unchanged ladungstraeger row adds
                            ' 0, so the total is 3 and the event fires.
                            anzahl_aenderungen += CLng(subtbl.Rows(i)("value")) - _tp_change_count
                            _tp_change_count = CLng(subtbl.Rows(i)("value"))


                        Case "ladungstraeger"
                            anzahl_aenderungen += CLng(subtbl.Rows(i)("value")) - _lt_change_count
                            _lt_change_count = CLng(subtbl.Rows(i)("value"))


                        Case "bewegungen"
                            anzahl_aenderungen += CLng(subtbl.Rows(i)("value")) - _bewegungen_change_count
                            _bewegungen_change_count = CLng(subtbl.Rows(i)("value"))

                        Case "bewegungen_kopf"
                            anzahl_aenderungen += CLng(subtbl.Rows(i)("value")) - _bewegungen_kopf_change_count
                            _bewegungen_kopf_change_count = CLng(subtbl.Rows(i)("value"))


                    End Select
                Next

            End If
            ' With WithEvent False the counters still advance, so a later call reports only
            ' changes made after this one.
            If WithEvent Then
                If anzahl_aenderungen <> 0 Then
                    RaiseEvent DBContentChange()
                End If
            End If

        Catch

        End Try
    End Sub
#End Region


#Region "DB Anschlußwerte"
    ''' <summary>
    ''' Name der Datenbank
    ''' </summary>
    Private _DBName As String = ""
    Public ReadOnly Property DBpassword As String
        Get
            Return _DBpassword
        End Get
    End Property


    ''' <summary>
    ''' Server, port, user and password are set only by the parameterised constructor. For SQLite
    ''' they keep that constructor's empty-string defaults.
    ''' </summary>
    Private _DBserver As String

    Private _DBport As String

    Private _DBusername As String


    Private _DBpassword As String
    Public ReadOnly Property DBusername As String
        Get
            Return _DBusername
        End Get
    End Property


    Public ReadOnly Property DBport As String
        Get
            Return _DBport
        End Get
    End Property

    Public ReadOnly Property DBServer As String
        Get
            Return _DBserver
        End Get
    End Property

    Public ReadOnly Property DBType As DBTypes
        Get
            Return _DBType
        End Get
    End Property

    ''' <summary>
    ''' Kurzer Name der Datenbank
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property DBNameShort As String
        Get
            ' For SQLite, returns the file name without folder or extension, e.g.
            ' "C:\data\lager.db" gives "lager". For PostgreSQL it returns DBName unchanged, and
            ' for any other type it returns "".
            Select Case DBType
                Case DBTypes.SQLite
                    Return IO.Path.GetFileNameWithoutExtension(DBName)
                Case DBTypes.PostgreSQL

                    Return DBName
            End Select

            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Vollständiger Name der Datenbank 
    ''' Bei SQLite: Pfad und Dateiname
    ''' Bei PostgreSQL: Servername\Datenbankname
    ''' </summary>
    Public ReadOnly Property DBName As String
        Get
            Return _DBName
        End Get
    End Property

    ''' <summary>
    ''' Builds the type name from the enum, then a separator (CRLF or a space, chosen by WithCRLF),
    ''' then the name. For undefinded no branch returns, so the getter yields Nothing.
    ''' </summary>
    Public ReadOnly Property LongDBInfoString(Optional WithCRLF As Boolean = True) As Object
        Get
            If _DBType = DBTypes.SQLite Then
                Return [Enum].GetName(_DBType.GetType, _DBType) & IIf(WithCRLF, vbCrLf, " ") & _DBName

            ElseIf _DBType = DBTypes.PostgreSQL Then
                ' Example with WithCRLF False: "PostgreSQL lager@srv:5432 user: admin" for name
                ' lager, server srv, port 5432 and user admin. The password is not included.
                Return [Enum].GetName(_DBType.GetType, _DBType) & IIf(WithCRLF, vbCrLf, " ") & _DBName & "@" & _DBserver & ":" & _DBport & IIf(WithCRLF, vbCrLf, " ") & "user: " & _DBusername

            End If

        End Get
    End Property

    ''' <summary>
    ''' Zeitintervall in Sekunden, indem der Client den Datenbanktick ändert,
    ''' also sagt: Ich bin noch am Leben
    ''' </summary>
    ''' <returns></returns>
    Public Property DBcheckIntervall As Integer
        Get
            ' Reads the cached setting. A missing or non-numeric value gives 0 from
            ' SettingsGetInt, which is out of range. Any value outside 5 to 60 becomes 20, so 3
            ' gives 20 and 45 stays 45. ConnectionsGetDead adds this value to skippedseconds for
            ' each poll.
            Dim tmp As Integer
            tmp = SettingsGetInt("dbcheckintervall")
            If tmp < 5 Or tmp > 60 Then
                tmp = 20
            End If
            Return tmp
        End Get
        Set(value As Integer)
            If value < 5 Then
                value = 5
            End If
        End Set
    End Property


    ''' <summary>
    ''' Mainkey der benutzerdefiniert ist
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property mainkey As List(Of Integer)
        Get
            ' A user with a non-zero LockedTPKey always gets a one-element list holding that key.
            ' Otherwise the first element is the per-user stored key (0 when missing), followed by
            ' the in-memory ExtraMainkeys. For user key 7 the setting looked up is
            ' "mainkey|benutzerkey_7".
            If DBBenutzer.LockedTPKey = 0 Then
                Dim ret As New List(Of Integer) From {SettingsGetInt("mainkey|benutzerkey_" & DBBenutzer.key)}
                ret.AddRange(ExtraMainkeys)

                Return ret
            Else
                Dim ret As New List(Of Integer) From {DBBenutzer.LockedTPKey}
                Return ret
            End If

        End Get
        Set(value As List(Of Integer))
            ' ChainKey is reset to 0 when more than one key is given, when the list contains the
            ' current ChainKey, or when the first key is 0. The list must hold at least one
            ' element, because value(0) is read unconditionally.
            If value.Count > 1 Then
                _ChainKey = 0
            End If
            If value.Contains(_ChainKey) Then
                _ChainKey = 0
            End If
            If value(0) = 0 Then
                _ChainKey = 0
            End If
            ' Only the first key is persisted through SystemSet. The remaining keys go into
            ' ExtraMainkeys, which lives only in this instance's memory.
            SystemSet("mainkey|benutzerkey_" & DBBenutzer.key, value(0))
            ExtraMainkeys.Clear()
            If value.Count > 1 Then
                For i As Long = 1 To value.Count - 1
                    ExtraMainkeys.Add(value(i))
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cleared by the mainkey setter under the conditions listed there; otherwise it is set only
    ''' through ChainKey.
    ''' </summary>
    Private _ChainKey As Integer
    Public Property ChainKey As Integer
        Get
            Return _ChainKey
        End Get
        Set(value As Integer)
            _ChainKey = value
        End Set
    End Property
    ''' <summary>
    ''' Mainkey der benutzerübergreifend als standard gilt
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property standardmainkey As Integer
        Get
            ' One shared key named "mainkey" with no user suffix. A missing setting reads as 0
            ' from the cache; writes go through SystemSet, so both the table and the cache change.
            Dim tmp As Integer = SettingsGetInt("mainkey")

            Return tmp
        End Get
        Set(value As Integer)
            SystemSet("mainkey", value)

        End Set
    End Property

    ''' <summary>
    ''' Anmzahl der Connections zum Server
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property CountConnections As Integer
        Get
            Return _CountConnections
        End Get
    End Property

    ''' <summary>
    ''' Anzahl ausstehender Buchungen
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property CountMobileBuchungen As Integer
        Get
            Return _CountMobileBuchungen
        End Get
    End Property
    ''' <summary>
    ''' Anzahl der Mobile Connections
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property CountMobileConnections As Integer
        Get
            Return _CountMobileConnections
        End Get
    End Property
    Public ReadOnly Property CountWiedervorlage As Integer
        Get
            Return _CountWV
        End Get
    End Property


    ''' <summary>
    ''' For PostgreSQL, joins name, server, port, user and the CodeString result for the password
    ''' with "&amp;". For SQLite it is just DBName, and for any other type it is "".
    ''' </summary>
    Public ReadOnly Property RecentDBString As String

        Get
            Select Case DBType
                Case DBTypes.PostgreSQL
                    Return _DBName & "&" & _DBserver & "&" & _DBport & "&" & _DBusername & "&" & CodeString(_DBpassword, True, False, True)
                Case DBTypes.SQLite
                    Return _DBName
            End Select
            Return ""
        End Get
    End Property


    ''' <summary>
    ''' Cached counts behind the Count properties. Each changes only when its method runs:
    ''' ConnectionsGet, RefreshCountMobileBuchungen, RefreshCountMobileConnections or
    ''' RefreshCountWV.
    ''' </summary>
    Private _CountConnections As Integer
    Private _CountMobileBuchungen As Integer
    Private _CountMobileConnections As Integer
    Private _CountWV As Integer

    ''' <summary>
    ''' Default property, so an instance can be indexed directly, e.g. db(3) reads the setting
    ''' "userfield3_FillType" from the cache.
    ''' </summary>
    Default Public ReadOnly Property Userfield_FillType(UserfieldNo As Integer) As clsEinstellungenDB.UserfieldFillTypes
        Get
            Dim tmp As String
            tmp = SettingsGetString("userfield" & UserfieldNo & "_FillType")
            ' The string passes only if it is exactly a member name of the enum; an empty or
            ' unknown value falls back to NoAutoFill.
            If [Enum].IsDefined(GetType(clsEinstellungenDB.UserfieldFillTypes), tmp) Then
                Return [Enum].Parse(GetType(clsEinstellungenDB.UserfieldFillTypes), tmp)
            Else
                Return clsEinstellungenDB.UserfieldFillTypes.NoAutoFill
            End If

        End Get
    End Property
    ''' <summary>
    ''' Same lookup pattern with the "_AutofillType" suffix. Anything that is not an exact member
    ''' name gives FillFromTP.
    ''' </summary>
    Public ReadOnly Property Userfield_AutofillType(UserfieldNo As Integer) As clsEinstellungenDB.UserfieldAutoFillTypes
        Get
            Dim tmp As String
            tmp = SettingsGetString("userfield" & UserfieldNo & "_AutofillType")
            If [Enum].IsDefined(GetType(clsEinstellungenDB.UserfieldAutoFillTypes), tmp) Then
                Return [Enum].Parse(GetType(clsEinstellungenDB.UserfieldAutoFillTypes), tmp)
            Else
                Return clsEinstellungenDB.UserfieldAutoFillTypes.FillFromTP
            End If

        End Get
    End Property
    ''' <summary>
    ''' Returns the live dictionary, not a copy, so callers see later SettingsUpdatevalue changes.
    ''' After LoadSystemSettings swaps in a new dictionary, a reference obtained earlier no longer
    ''' follows the cache.
    ''' </summary>
    Public ReadOnly Property SystemSettings As Dictionary(Of String, String)
        Get
            Return _SystemSettings
        End Get
    End Property

    Public Property GridStates As clsGrdStateCol
        Get
            Return _GridStates
        End Get
        Set(value As clsGrdStateCol)
            _GridStates = value
        End Set
    End Property

    Public Property AutoRefresh As Boolean = True

    ''' <summary>
    ''' Backing field _IsDBLocal is set only at the end of InitDB. Before that it reads False.
    ''' </summary>
    Public ReadOnly Property IsDBLocal As Boolean

    ''' <summary>
    ''' Lets callers supply or replace the backend. This is the only way to get one after using the
    ''' parameterless constructor.
    ''' </summary>
    Public Property DBSpecial As IDBSpecial
        Get
            Return _DBSpecial
        End Get
        Set(value As IDBSpecial)
            _DBSpecial = value
        End Set
    End Property


#End Region


#Region "init"

    ''' <summary>
    ''' Leaves DBType at undefinded and _DBSpecial at Nothing. DBSpecial must be set before any
    ''' database call.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Creates the backend but opens, loads and checks nothing. InitDB must follow before settings,
    ''' counts or groups are usable.
    ''' </summary>
    Public Sub New(DBType As DBTypes, DBName As String, Optional DBServer As String = "", Optional DBport As String = "", Optional DBusername As String = "", Optional DBpassword As String = "")
        _DBType = DBType
        _DBName = DBName

        If _DBType = DBTypes.SQLite Then
            _DBSpecial = New clsDBSQLite(_DBName)
        Else
            _DBSpecial = New clsDBPostgreSQL(DBName, DBServer, DBport, DBusername, DBpassword)
        End If
        _DBserver = DBServer
        _DBport = DBport
        _DBusername = DBusername
        _DBpassword = DBpassword

    End Sub


    ''' <summary>
    ''' Initiert das Class-Objekt und lädt z.B. die Systemeinstellungen
    ''' Geht mittlerweile nur nach der Initiierung beim Server-Programm (frmServerlogin)
    ''' </summary>
    Public Sub InitDB()
        ' Hier das Datenbankobjekt initiieren.

        CheckDBchangeState(False)
        ' The change check just before this primes the counters without an event. Settings are
        ' loaded next, ahead of every step that may read them.
        LoadSystemSettings()

        GridStates.Init()
        LoadGroups()
        ' Called only for its side effect of setting _CountConnections; the returned list is
        ' discarded.
        ConnectionsGet()
        RefreshCountMobileBuchungen()
        RefreshCountMobileConnections()
        RefreshCountWV()


        ' A new filter replaces any previous one on each InitDB. Because the field is WithEvents,
        ' handlers move to the new instance.
        KontoFilter = New clsFilter


        KontoFilter.LoadFilterstate()

        ' Runs last. It depends on _DBType and _DBName from the constructor.
        _IsDBLocal = IsPathLocal()

    End Sub

    ''' <summary>
    ''' PostgreSQL counts as not local. For SQLite the root of the database path decides.
    ''' </summary>
    Private Function IsPathLocal() As Boolean
        If _DBType = DBTypes.PostgreSQL Then
            Return False
        Else
            Dim path As String = IO.Path.GetPathRoot(_DBName)
            ' A root starting with two separators, such as "\\server\share\", is a UNC network
            ' path.
            If path.StartsWith(IO.Path.DirectorySeparatorChar & IO.Path.DirectorySeparatorChar) Then
                Return False
            End If
            ' A mapped drive letter is still checked through DriveInfo, so a network-type drive
            ' also gives False.
            Dim info As New IO.DriveInfo(path)
            If info.DriveType = IO.DriveType.Network Then
                Return False
            End If
            Return True

        End If
    End Function
#End Region


    ''' <summary>
    ''' Startet, bestätigt oder verwirft eine Transaktion
    ''' </summary>
    ''' <param name="Begin"></param>
    ''' <param name="rollback"></param>
    Public Sub Transaction(Begin As Boolean, Optional rollback As Boolean = False)
        Static t As Date

        If Begin = True Then
            t = Now
        End If
        ' rollback matters only when Begin is False. Begin always issues BEGIN TRANSACTION.
        Dim command As String
        If Begin Then
            command = "BEGIN TRANSACTION"
        Else
            If Not rollback Then
                command = "COMMIT TRANSACTION"
            Else
                command = "ROLLBACK TRANSACTION"
            End If
        End If
        ' Passes Begin and its negation as the last two flags, so begin and end calls differ
        ' there. Every other call in this class passes two equal values.
        _DBSpecial.ExecuteNonQuery(command, -1, Begin, Not Begin)
    End Sub

#Region "Allgemeine Tabellenfunktionen"
    ''' <summary>
    ''' Setzt die Sperre für eine Liste an Records
    ''' </summary>
    ''' <param name="Tablename"></param>
    ''' <param name="Key"></param>
    ''' <param name="Locked"></param>
    ''' <returns></returns>
    Public Function LockRecord(ByVal Tablename As String, ByVal Key As List(Of Integer), ByVal Locked As Boolean) As Boolean

        Try
            ' Builds a comma list of the keys, adding a leading comma to every key after the
            ' first: [3,8,12] gives "3,8,12".
            Dim kstring As String = ""
            For Each k In Key
                kstring &= IIf(kstring <> "", "," & k, k)

            Next

            ' Tablename is inserted verbatim. The method returns ExecuteNonQuery's result, and an
            ' exception gives False.
            Dim command As String = "UPDATE " & Tablename & " SET lock=" & IIf(Locked, 1, 0) & " WHERE key IN (" & kstring & ")"

            Return _DBSpecial.ExecuteNonQuery(command, -1, False, False)

        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same list building and call pattern as LockRecord, but sets the killed column to 1 or 0
    ''' instead of deleting rows.
    ''' </summary>
    Public Function killRecord(ByVal Tablename As String, ByVal Key As List(Of Integer), ByVal killed As Boolean) As Boolean

        Try
            Dim kstring As String = ""
            For Each k In Key
                kstring &= IIf(kstring <> "", "," & k, k)

            Next

            Dim command As String = "UPDATE " & Tablename & " SET killed = " & IIf(killed, 1, 0) & " WHERE key IN (" & kstring & ")"

            Return _DBSpecial.ExecuteNonQuery(command, -1, False, False)

        Catch
            Return False
        End Try
    End Function
#End Region


#Region "MobileBuchungen"
    ''' <summary>
    ''' Count of all rows in mobil_bewegungen_kopf, taken by fetching them. There is no Try, so a
    ''' query error reaches the caller, e.g. InitDB.
    ''' </summary>
    Public Sub RefreshCountMobileBuchungen()
        If IsNothing(Me) Then
            _CountMobileBuchungen = 0
        End If
        Dim sql As String = "SELECT key, session_id FROM mobil_bewegungen_kopf"
        Dim dbres As DataTable = _DBSpecial.GetDataset(sql, False).Tables("table")
        _CountMobileBuchungen = dbres.Rows.Count
        dbres = Nothing
    End Sub

#End Region


#Region "Wiedervorlagen"


    Public Sub RefreshCountWV()
        If IsNothing(Me) Then
            _CountWV = 0
        End If


        ' Counts reminders whose wvdatum is at or before the timestamp of the start of today
        ' (Now.Date), compared as an unquoted number.
        Dim sql As String = "SELECT key FROM wiedervorlage WHERE wvdatum <= " & GetTimestamp(Now.Date)


        Dim dbres As DataTable = _DBSpecial.GetDataset(sql, False).Tables("table")

        _CountWV = dbres.Rows.Count

        dbres = Nothing
    End Sub
#End Region

#Region "Lizenz"
    ''' <summary>
    ''' Prüft, ob noch ein Lizenzplatz frei ist
    ''' </summary>
    ''' <returns></returns>
    Public Function LicenceSlotFree() As Boolean
        ' Counts desktop connections (0 if ConnectionsGet fails) and refreshes the mobile count
        ' before comparing both against the licence number.
        Dim cons As List(Of clsDBConnections) = ConnectionsGet()
        Dim countCons As Integer = 0
        If Not IsNothing(cons) Then
            countCons = cons.Count
        End If
        RefreshCountMobileConnections()
        Dim countMobile As Integer = CountMobileConnections
        Dim ret As Boolean = False
        ' Example with licence 5: 2 desktop plus 2 mobile is 4 < 5, so True. 3 plus 2 is 5, which
        ' is not less, so the next test decides.
        If countMobile + countCons < Allgemein.Licence.LicenceNo Then
            ret = True
        ElseIf countMobile >= Allgemein.Licence.LicenceNo And countCons = 0 Then
            ret = True
        Else
            ret = False
        End If
        Return ret
    End Function
#End Region

#Region "Alleykeys, für Tauschpartner und Ladungsträger"
    ''' <summary>
    ''' Returns the key column sorted ascending. WhereClause is appended verbatim, so it must
    ''' include the WHERE keyword itself.
    ''' </summary>
    Public Function GetAllKeys(tablename As String, keyname As String, Optional WhereClause As String = "") As List(Of Long)

        Dim dbres As DataTable = _DBSpecial.GetDataset("SELECT " & keyname & " FROM " & tablename & " " & WhereClause & " ORDER BY " & keyname, False).Tables("table")

        Dim ret As New List(Of Long)

        For Each r As DataRow In dbres.Rows
            ' The first column is converted implicitly to Long, so a NULL key would raise an error
            ' here.
            ret.Add(r(0))
        Next

        dbres = Nothing

        Return ret

    End Function
#End Region

#Region "Löschen"
    ''' <summary>
    ''' Löscht eine Liste an TP-Keys
    ''' </summary>
    ''' <param name="Key"></param>
    ''' <returns></returns>
    Public Function killTauschpartner(ByVal Key As List(Of Integer)) As Boolean

        Try
            Dim kstring As String = ""
            For Each k In Key
                kstring &= IIf(kstring <> "", "," & k, k)
            Next

            ' The deletes and the cleanup run inside one transaction opened through Database and
            ' committed at the end.
            Database.Transaction(True)

            Dim command As String

            command = "DELETE FROM tauschpartner WHERE key IN (" & kstring & ")"
            _DBSpecial.ExecuteNonQuery(command, -1, True, True)

            ' Removes every movement header that names a deleted partner as either party.
            command = "DELETE FROM bewegungen_kopf WHERE tp1_key IN (" & kstring & ") OR tp2_key IN (" & kstring & ")"
            _DBSpecial.ExecuteNonQuery(command, -1, True, True)

            ' Runs the cleanup with InTransaction True so it joins the open transaction. Lines of
            ' the removed headers are deleted by its CleanVerwaisteBewegungen step.
            CleanVerwaisteDaten(True)

            Database.Transaction(False)

            Return True
        Catch
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Löscht eine Liste an LT-Keys
    ''' </summary>
    ''' <param name="Key"></param>
    ''' <returns></returns>
    Public Function killLadungstraeger(ByVal Key As List(Of Integer)) As Boolean

        Try
            Dim kstring As String = ""
            For Each k In Key
                kstring &= IIf(kstring <> "", "," & k, k)
            Next


            Database.Transaction(True)
            Dim command As String = "DELETE FROM ladungstraeger WHERE key IN (" & kstring & ")"
            _DBSpecial.ExecuteNonQuery(command, -1, True, True)

            ' Deletes movement lines using the removed carriers. Headers left without lines are
            ' then removed by CleanVerwaisteKoepfe inside CleanVerwaisteDaten.
            command = "DELETE FROM bewegungen WHERE lt_key IN (" & kstring & ")"
            _DBSpecial.ExecuteNonQuery(command, -1, True, True)
            CleanVerwaisteDaten(True)

            Database.Transaction(False)

            Return True
        Catch
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Löscht alle Buchungsatzpaare die älter als das Datum sind
    ''' </summary>
    ''' <param name="UntilDate"></param>
    ''' <returns></returns>
    Public Function KillBuchungen(ByVal UntilDate As Date, Optional InTransaction As Boolean = False) As Boolean

        Try

            Dim command As String


            ' On PostgreSQL all triggers of bewegungen_kopf are disabled for the delete and
            ' enabled again afterwards; SQLite runs the delete alone.
            If DBType = DBTypes.PostgreSQL Then
                _DBSpecial.ExecuteNonQuery("ALTER TABLE bewegungen_kopf DISABLE TRIGGER ALL", -1, InTransaction, InTransaction)
            End If

            '###########################################
            '#################Postgresql################
            '###########################################

            Dim untildatestring As String = Allgemein.GetTimestamp(DateValue(UntilDate.AddDays(1)))

            ' The cutoff is the start of the day after UntilDate, with the time stripped by
            ' DateValue. An UntilDate of day D at 15:00 deletes every header up to the end of day
            ' D. Lines are left for CleanVerwaisteBewegungen.
            command = "DELETE FROM bewegungen_kopf WHERE zeit < '" & untildatestring & "'"

            _DBSpecial.ExecuteNonQuery(command, -1, InTransaction, InTransaction)

            '############################################
            '###############END Postgresql###############
            '############################################

            If DBType = DBTypes.PostgreSQL Then
                _DBSpecial.ExecuteNonQuery("ALTER TABLE bewegungen_kopf ENABLE TRIGGER ALL", -1, InTransaction, InTransaction)
            End If
        Catch ex As Exception
            Return False
        End Try

        Return True


    End Function

#End Region


#Region "Gruppen"


    ''' <summary>
    ''' Group collections rebuilt by LoadGroups. Being WithEvents, any handlers follow each new
    ''' instance.
    ''' </summary>
    Friend WithEvents LTGruppen As clsCOLGruppenAlsElemente
    Friend WithEvents TPGruppen As clsCOLGruppenAlsElemente

    ''' <summary>
    ''' Type lt rebuilds only the LT groups and tp only the TP groups. The default null, or any
    ''' other value, rebuilds both.
    ''' </summary>
    Public Sub LoadGroups(Optional Type As Allgemein.Elementtypes = Allgemein.Elementtypes.null)
        Select Case Type
            Case Allgemein.Elementtypes.lt
                LTGruppen = New clsCOLGruppenAlsElemente(Allgemein.Elementtypes.lt)
            Case Allgemein.Elementtypes.tp
                TPGruppen = New clsCOLGruppenAlsElemente(Allgemein.Elementtypes.tp)
            Case Else
                TPGruppen = New clsCOLGruppenAlsElemente(Allgemein.Elementtypes.tp)
                LTGruppen = New clsCOLGruppenAlsElemente(Allgemein.Elementtypes.lt)
        End Select


    End Sub
#End Region


#Region "Konten"
    ''' <summary>
    ''' Keys after the first from the last mainkey assignment. They are never written to the system
    ''' table.
    ''' </summary>
    Dim ExtraMainkeys As New List(Of Integer)

    ''' <summary>
    ''' Reads only the cache, never the database. The key is lowercased to match stored keys, and a
    ''' missing key or a Nothing key (caught) gives "".
    ''' </summary>
    Public Function SettingsGetString(ByVal key As String) As String

        Dim ret As String = ""
        Try
            If _SystemSettings.ContainsKey(key.ToLower) Then
                ret = _SystemSettings(key.ToLower)
            Else
                Return ""
            End If


        Catch ex As Exception
            Return ""
        End Try

        Return ret

    End Function
    ''' <summary>
    ''' Non-numeric or missing values give Nothing, which is 0 as Integer. Numeric text is converted
    ''' with CInt, so "12.7" gives 13.
    ''' </summary>
    Public Function SettingsGetInt(ByVal key As String) As Integer
        Dim res As String = SettingsGetString(key)
        If IsNumeric(res) Then
            Return CInt(res)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' LÄDT ALLE Einstellungen
    ''' </summary>
    Public Sub LoadSystemSettings()
        Dim dbres As DataTable

        Try
            ' Reads the whole system table. An empty result or a failed query leaves the previous
            ' cache in place, and errors are swallowed.
            dbres = _DBSpecial.GetDataset("SELECT * FROM system", False).Tables("table")
            If dbres.Rows.Count > 0 Then
                _SystemSettings = New Dictionary(Of String, String)
                For i As Integer = 0 To dbres.Rows.Count - 1
                    SettingsUpdatevalue(dbres.Rows(i)("key").ToString, dbres.Rows(i)("value").ToString)
                Next
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Stores every key lowercased, so SettingsGetString, which lowercases too, finds it whatever
    ''' case the caller used.
    ''' </summary>
    Public Sub SettingsUpdatevalue(ByVal key As String, ByVal Value As String)

        If _SystemSettings.ContainsKey(key) Then
            _SystemSettings(key.ToLower) = Value
        Else
            _SystemSettings.Add(key.ToLower, Value)
        End If


    End Sub

    ''' <summary>
    ''' LiesT den aktuellen Wert der Systemtabelle
    ''' </summary>
    ''' <param name="key"></param>
    ''' <returns></returns>
    Public Function SystemGetString(ByVal key As String) As String
        Try
            ' Unlike SettingsGetString, this reads the table directly, so it sees values changed
            ' by other clients since LoadSystemSettings. A missing row or an error gives "".
            key = key.ToLower
            Dim dbres As DataTable

            dbres = _DBSpecial.GetDataset("SELECT * FROM system WHERE key = '" & SQLConform(key) & "'", False).Tables("table")


            If dbres.Rows.Count > 0 Then
                Return dbres.Rows(0)("value").ToString
            Else
                Return ""
            End If

        Catch
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Uncached counterpart of SettingsGetInt, with the same rules: non-numeric text gives 0 and
    ''' numeric text goes through CInt.
    ''' </summary>
    Public Function SystemGetInt(ByVal key As String) As Integer
        Dim res As String
        res = SystemGetString(key)
        If IsNumeric(res) Then
            Return CInt(res)

        End If
        Return Nothing
    End Function


#Region "Konten"


    ''' <summary>
    ''' Writes by deleting any existing row and inserting a new one. Callers pass numbers, which are
    ''' converted implicitly to String.
    ''' </summary>
    Public Function SystemSet(ByVal key As String, ByVal value As String, Optional InTransaction As Boolean = False) As Boolean
        Try
            key = key.ToLower

            Dim command As String = "DELETE FROM system WHERE key = '" & SQLConform(key) & "'"
            _DBSpecial.ExecuteNonQuery(command, -1, InTransaction, InTransaction)

            command = "INSERT INTO system (key, value) VALUES ('" & SQLConform(key) & "','" & SQLConform(value) & "')"
            ' The cache changes only when the insert reports success, so a failed write leaves the
            ' old cached value.
            If _DBSpecial.ExecuteNonQuery(command, -1, InTransaction, InTransaction) = True Then

                SettingsUpdatevalue(key, value)
                Return True
            Else
                Return False

            End If
        Catch

            Return False
        End Try
    End Function
#End Region

#Region "Ihr nehmtet mir meinen Kummer mit || Bestände aufnehmen || ganz großes Tennis!!!!1 || in der Lobby sitzt ein Missverständnis"

    ''' <summary>
    ''' Setzt den Anfangsbestand
    ''' </summary>
    ''' <param name="tp_key"></param>
    ''' <param name="lt_key"></param>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AnfangsbestandSet(ByVal tp_key As Integer, ByVal lt_key As Integer, ByVal value As Integer) As Boolean
        Try
            Dim command As String
            Dim existing As Boolean
            ' Looks for an existing row for this partner and carrier pair to choose between UPDATE
            ' and INSERT.
            Dim dbres As DataTable = _DBSpecial.GetDataset("SELECT value FROM bestand WHERE tp_key = " & tp_key & " AND lt_key = " & lt_key, False).Tables("table")
            If dbres.Rows.Count > 0 Then
                existing = True
            Else
                existing = False
            End If

            If existing Then
                command = "UPDATE bestand  SET value = " & value & " WHERE tp_key = " & tp_key & " AND lt_key = " & lt_key
            Else
                ' A new row gets minvalue 0. An existing row keeps its minvalue and only value
                ' changes.
                command = "INSERT INTO bestand (tp_key, lt_key, value, minvalue) VALUES (" & tp_key & "," & lt_key & "," & value & ", 0)"

            End If
            Return _DBSpecial.ExecuteNonQuery(command, -1, False, False)

        Catch
            Return False
        End Try

    End Function

    ''' <summary>
    ''' löschtd en anfangsbestand
    ''' </summary>
    ''' <param name="tp_key"></param>
    ''' <param name="lt_key"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AnfangsbestandKill(ByVal tp_key As Integer, ByVal lt_key As Integer, Optional InTransaction As Boolean = False) As Boolean
        Try
            Dim command As String
            command = "DELETE FROM bestand WHERE tp_key = " & tp_key & " AND lt_key = " & lt_key

            _DBSpecial.ExecuteNonQuery(command, -1, InTransaction, InTransaction)

            ' Returns True whenever no exception occurs, even if no row matched. The whole row,
            ' including minvalue, is removed.
            Return True
        Catch
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Setzt den Meldebestand
    ''' </summary>
    ''' <param name="tp_key"></param>
    ''' <param name="lt_key"></param>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MeldebestandSet(ByVal tp_key As Integer, ByVal lt_key As Integer, ByVal value As Integer) As Boolean
        Try
            Dim command As String
            Dim existing As Boolean
            ' Same existence check as AnfangsbestandSet, but the update touches only minvalue.
            Dim dbres As DataTable = _DBSpecial.GetDataset("SELECT minvalue FROM bestand WHERE tp_key = " & tp_key & " AND lt_key = " & lt_key, False).Tables("table")
            If dbres.Rows.Count > 0 Then
                existing = True
            Else
                existing = False
            End If

            If existing Then
                command = "UPDATE bestand  SET minvalue = " & value & " WHERE tp_key = " & tp_key & " AND lt_key = " & lt_key
            Else
                ' A new row sets minvalue only; value is left to the column's default.
                command = "INSERT INTO bestand (tp_key, lt_key, minvalue) VALUES (" & tp_key & "," & lt_key & "," & value & ")"

            End If

            Return _DBSpecial.ExecuteNonQuery(command, -1, False, False)

        Catch
            Return False
        End Try

    End Function

#End Region
#End Region

#Region "Documents"


    ''' <summary>
    ''' DocPath is read fresh from the system table. A rooted path is returned as is, and a relative
    ''' path is returned as is for non-SQLite databases.
    ''' </summary>
    Public Function GetDocumentPath()
        Dim tmp As String = GetRawDocumentPath()
        If IO.Path.IsPathRooted(tmp) Then
            'Absoluter Pfad
            Return tmp
        Else
            'relativer Pfad
            If DBType <> DBTypes.SQLite Then Return tmp

            ' For a read-only SQLite database, a relative path is resolved against the database
            ' file's folder: "D:\db\lager.db" with "docs" gives "D:\db\docs".
            If _DBSpecial.ISDBReadOnly Then
                Return IO.Path.GetDirectoryName(DBName) & "\" & tmp
            End If
            Return tmp
        End If
    End Function
    Public Function GetRawDocumentPath()
        Return SystemGetString("DocPath")
    End Function


    ''' <summary>
    ''' Bereinigt alle Ordner
    ''' Abhängig von Bewegungen_kopf, TP und LT
    ''' </summary>
    Public Sub cleanDocuments()
        ' If the document folder does not exist, the user gets an error message and nothing is
        ' deleted.
        Dim path As String = GetDocumentPath()
        If IO.Directory.Exists(path) = False Then
            MessageBox.Show(ml.getML("message052"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Each subfolder is matched to its table: tp to tauschpartner, lt to ladungstraeger and
        ' transaction to bewegungen_kopf.
        KillDocumentsOfType(path & "\tp", "tauschpartner", "key")
        KillDocumentsOfType(path & "\lt", "ladungstraeger", "key")
        KillDocumentsOfType(path & "\transaction", "bewegungen_kopf", "key")

    End Sub

    ''' <summary>
    ''' Löscht alle Ordner, die im angegebenen Pfad auftauchen, aber im Tablename nicht existieren
    ''' </summary>
    ''' <param name="DocPath">Pfad zum Ordner, der bereinigt werden soll</param>
    ''' <param name="tablename">Tabelle, die für den Vergleich benutzt werden soll</param>
    ''' <param name="keyname">Schlüsselspalte der Tabelle</param>
    Public Sub KillDocumentsOfType(ByVal DocPath As String, ByVal tablename As String, ByVal keyname As String)


        ' Collects the numeric folder names, then removes every key that still exists in the
        ' table. What remains is deleted recursively.
        Dim pList As List(Of Long) = GetAllDocumtKeysFromPath(DocPath)

        Dim dbList As List(Of Long) = GetAllKeys(tablename, keyname)

        ' Example: folders 1, 2 and 5 with table keys 1 and 5 leave [2], so only "\2" is deleted.
        KillValuesInListAFromListB(pList, dbList)

        For Each p As Long In pList
            KillPath(DocPath & "\" & p.ToString)
        Next


    End Sub

    ''' <summary>
    ''' Recursive delete. A failure returns False, and KillDocumentsOfType ignores the result.
    ''' </summary>
    Private Function KillPath(path As String) As Boolean
        Try
            IO.Directory.Delete(path, True)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Removes from ListA each value found in ListB, changing the list in place. It stops as soon
    ''' as ListA is empty.
    ''' </summary>
    Private Sub KillValuesInListAFromListB(ByRef ListA As List(Of Long), ListB As List(Of Long))
        For Each item In ListB
            If ListA.Count = 0 Then
                Exit For
            End If
            If ListA.Contains(item) Then
                ListA.Remove(item)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Liefrt alle Keys aus einem Pfad, indem sich Ordner befinden, die mit einer Zahl benannt sind
    ''' </summary>
    ''' <param name="Path"></param>
    ''' <returns>Liste Long</returns>
    Public Function GetAllDocumtKeysFromPath(ByVal Path As String) As List(Of Long)
        ' Looks only at the immediate subfolders. A missing path gives an empty list, so nothing
        ' is deleted.
        Dim retlist As New List(Of Long)
        If IO.Directory.Exists(Path) Then
            Dim pathliste() As String = IO.Directory.GetDirectories(Path)
            For i As Integer = 0 To pathliste.Length - 1

                Dim tmp As String = IO.Path.GetFileName(pathliste(i))
                ' Only folder names that IsNumeric accepts are kept, e.g. "12" is kept and "scan"
                ' is skipped.
                If IsNumeric(tmp) Then
                    retlist.Add(CLng(tmp))
                End If

            Next
            pathliste = Nothing
        End If

        Return retlist

    End Function

#End Region

#Region "Löschen Verwaister Datensätze"
    ''' <summary>
    ''' Löscht alle verwaisten Daten
    ''' </summary>
    Public Sub CleanVerwaisteDaten(Optional InTransaction As Boolean = False)

        ' Order matters: headers without lines go before lines without headers. Reminders and
        ' signatures are cleaned after the headers, so they also catch headers removed earlier in
        ' this pass.
        CleanVerwaisteGruppenzuordnungen(InTransaction)
        CleanVerwaisteKoepfe(InTransaction)
        CleanVerwaisteBewegungen(InTransaction)
        CleanVerwaisteWV(InTransaction)
        CleanVerwaisteValidates(InTransaction)
        CleanVerwaisteSignaturen(InTransaction)
    End Sub
    ''' <summary>
    ''' Opens and commits its own transaction unless the caller already has one. Its statements
    ''' always pass True for both flags.
    ''' </summary>
    Public Sub CleanVerwaisteGruppenzuordnungen(Optional InTransaction As Boolean = False)
        Dim command As String = ""

        If Not InTransaction Then
            Transaction(True)
        End If


#Region "Löschen verwaister Grups"

        ' The first two deletes drop relations whose group no longer exists among groups of the
        ' same type.
        command = "DELETE FROM grouprelations WHERE type = 'lt' AND group_key NOT IN (SELECT key FROM groups WHERE type = 'lt')"


        _DBSpecial.ExecuteNonQuery(command, -1, True, True)

        command = "DELETE FROM grouprelations WHERE type = 'tp' AND group_key NOT IN (SELECT key FROM groups WHERE type = 'tp')"

        _DBSpecial.ExecuteNonQuery(command, -1, True, True)

        ' These two drop relations whose partner or carrier record no longer exists.
        command = "DELETE FROM grouprelations WHERE type = 'tp' AND type_key NOT IN (SELECT key FROM tauschpartner)"


        _DBSpecial.ExecuteNonQuery(command, -1, True, True)

        command = "DELETE FROM grouprelations WHERE type = 'lt' AND type_key NOT IN (SELECT key FROM ladungstraeger)"


        _DBSpecial.ExecuteNonQuery(command, -1, True, True)

        If Not InTransaction Then
            Transaction(False)
        End If
#End Region


    End Sub
    ''' <summary>
    ''' The left join finds header keys that lines reference but that have no header row, and
    ''' deletes those lines. On PostgreSQL the table's triggers are off during the delete. Returns
    ''' False on an exception.
    ''' </summary>
    Public Function CleanVerwaisteBewegungen(Optional InTransaction As Boolean = False) As Boolean
        Try

            Dim command As String
            If DBType = DBTypes.PostgreSQL Then
                _DBSpecial.ExecuteNonQuery("ALTER TABLE bewegungen DISABLE TRIGGER ALL", -1, InTransaction, InTransaction)
            End If

            '###########################################
            '#################Postgresql################
            '###########################################

            command = "DELETE FROM bewegungen WHERE bewegungen_kopf_key IN (SELECT DISTINCT bewegungen.bewegungen_kopf_key FROM bewegungen LEFT OUTER JOIN bewegungen_kopf ON bewegungen_kopf.key = bewegungen.bewegungen_kopf_key WHERE bewegungen_kopf.key IS NULL)"

            _DBSpecial.ExecuteNonQuery(command, -1, InTransaction, InTransaction)

            '############################################
            '###############END Postgresql###############
            '############################################

            If DBType = DBTypes.PostgreSQL Then
                _DBSpecial.ExecuteNonQuery("ALTER TABLE bewegungen ENABLE TRIGGER ALL", -1, InTransaction, InTransaction)
            End If

        Catch
            Return False
        End Try


        Return True

    End Function
    ''' <summary>
    ''' Deletes headers that have no line at all, found by a left join from bewegungen_kopf to
    ''' bewegungen.
    ''' </summary>
    Public Function CleanVerwaisteKoepfe(Optional InTransaction As Boolean = False) As Boolean
        Try
            Dim command As String
            If DBType = DBTypes.PostgreSQL Then
                _DBSpecial.ExecuteNonQuery("ALTER TABLE bewegungen_kopf DISABLE TRIGGER ALL", -1, InTransaction, InTransaction)
            End If

            '###########################################
            '#################Postgresql################
            '###########################################

            command = "DELETE FROM bewegungen_kopf WHERE key IN (SELECT DISTINCT bewegungen_kopf.key FROM bewegungen_kopf LEFT OUTER JOIN bewegungen ON bewegungen_kopf.key = bewegungen.bewegungen_kopf_key WHERE bewegungen.bewegungen_kopf_key IS NULL)"

            _DBSpecial.ExecuteNonQuery(command, -1, InTransaction, InTransaction)

            '############################################
            '###############END Postgresql###############
            '############################################

            If DBType = DBTypes.PostgreSQL Then
                _DBSpecial.ExecuteNonQuery("ALTER TABLE bewegungen_kopf ENABLE TRIGGER ALL", -1, InTransaction, InTransaction)
            End If

        Catch
            Return False
        End Try

        Return True
    End Function


    Public Function CleanVerwaisteWV(Optional InTransaction As Boolean = False) As Boolean
        Try
            Dim command As String


            ' Drops reminders whose movement header no longer exists and returns ExecuteNonQuery's
            ' result.
            command = "DELETE FROM wiedervorlage WHERE bewegung_kopf_key NOT IN (SELECT key FROM bewegungen_kopf)"


            Return _DBSpecial.ExecuteNonQuery(command, -1, InTransaction, InTransaction)

        Catch
            Return False
        End Try

    End Function

    Public Function CleanVerwaisteValidates(Optional InTransaction As Boolean = False) As Boolean
        Try
            Dim command As String


            ' Drops validated rows whose key is used as valid_key by no movement line.
            command = "DELETE FROM validated WHERE key NOT IN (SELECT DISTINCT valid_key FROM bewegungen)"


            Return _DBSpecial.ExecuteNonQuery(command, -1, InTransaction, InTransaction)

        Catch
            Return False
        End Try

    End Function

    Public Function CleanVerwaisteSignaturen(Optional InTransaction As Boolean = False) As Boolean
        Try
            Dim command As String

            ' Drops signatures whose movement header no longer exists.
            command = "DELETE FROM signaturen WHERE bewegungen_kopf_key NOT IN (SELECT DISTINCT key FROM bewegungen_kopf)"


            Return _DBSpecial.ExecuteNonQuery(command, -1, InTransaction, InTransaction)

        Catch
            Return False
        End Try

    End Function

#End Region

#Region "Connections & Check auf neuen Eintrag"
    ''' <summary>
    ''' Returns True when no connection row has a key larger than ClientID. A query error also
    ''' returns True.
    ''' </summary>
    Public Function YoungestClient() As Boolean

        Dim ret As Boolean = True
        Try

            Dim sql As String = "SELECT * FROM connections WHERE key > " & ClientID

            Dim dbres As DataTable = _DBSpecial.GetDataset(sql, False).Tables("table")

            If dbres.Rows.Count > 0 Then
                ret = False
            End If
            dbres = Nothing
        Catch
            Return ret
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Deletes each listed connection whose accumulated skippedseconds has reached the threshold.
    ''' </summary>
    Public Sub KillDeadCons(DeadCons As List(Of clsDBConnections), SkippedSeconds As Long)
        For Each con In DeadCons
            If con.skippedseconds >= SkippedSeconds Then
                ConnectionKill(con.id)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The static list keeps the previous poll between calls. A connection whose id and tick both
    ''' match the previous poll did not tick in between and is returned as dead.
    ''' </summary>
    Public Function ConnectionsGetDead() As List(Of clsDBConnections)

        Static oldconnections As New List(Of clsDBConnections)


        Dim results As New List(Of clsDBConnections)
        Dim currentcons As New List(Of clsDBConnections)
        currentcons = ConnectionsGet()
        For Each newcon In currentcons
            For Each oldcon In oldconnections
                ' Each dead match carries the old round plus 1 and the old skippedseconds plus
                ' DBcheckIntervall. With an interval of 20, every further poll without a tick adds
                ' 20. The count assumes one call per interval.
                If newcon.id = oldcon.id And newcon.tick = oldcon.tick Then

                    newcon.round = oldcon.round + 1
                    newcon.skippedseconds = oldcon.skippedseconds + DBcheckIntervall
                    results.Add(newcon)
                    Exit For
                End If


            Next

        Next
        oldconnections.Clear()
        ' The current objects, including the updated counters, become the baseline for the next
        ' call. The first call returns an empty list.
        oldconnections = New List(Of clsDBConnections)(currentcons)
        currentcons.Clear()


        Return results

    End Function

    ''' <summary>
    ''' Rebuilds the list and _CountConnections in key order. A NULL username gets the fallback name
    ''' and a NULL logon_time becomes 0. On an error the count is 0 and the result is Nothing, so
    ''' callers must check for Nothing.
    ''' </summary>
    Public Function ConnectionsGet() As List(Of clsDBConnections)
        _CountConnections = 0
        Dim retcon As New List(Of clsDBConnections)
        Try

            Dim sql As String = "SELECT * FROM connections ORDER BY key"

            Dim dbres As DataTable = _DBSpecial.GetDataset(sql, False).Tables("table")

            If dbres.Rows.Count > 0 Then
                _CountConnections = dbres.Rows.Count

                For i As Integer = 0 To dbres.Rows.Count - 1
                    Dim tmp As New clsDBConnections
                    tmp.id = dbres.Rows(i)("key").ToString
                    tmp.tick = dbres.Rows(i)("tick").ToString
                    If IsDBNull(dbres.Rows(i)("benutzername")) Then
                        tmp.benutzername = "John Doe"
                    Else
                        tmp.benutzername = dbres.Rows(i)("benutzername").ToString
                    End If

                    If IsDBNull(dbres.Rows(i)("logon_time")) Then
                        tmp.logon_time = 0
                    Else
                        tmp.logon_time = CLng(dbres.Rows(i)("logon_time"))
                    End If

                    retcon.Add(tmp)
                    tmp = Nothing

                Next
            End If
            Return retcon
        Catch
            _CountConnections = 0
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Meldet eine Verbindung an
    ''' </summary>
    ''' <returns></returns>
    Public Function ConnectionAdd() As Long
        ' A read-only database returns Nothing, which is 0 for Long, without inserting anything.
        If _DBSpecial.ISDBReadOnly Then
            Return Nothing
        End If
        Dim id As Long = 0
        Dim command As String = "INSERT INTO connections (tick, benutzername, logon_time) VALUES (0,'" & SQLConform(DBBenutzer.benutzername) & "', " & GetTimestamp(Now) & ")"
        ' id starts at 0 and is passed where other calls pass -1. Whatever it holds afterwards is
        ' returned after the connection list and count are refreshed.
        _DBSpecial.ExecuteNonQuery(command, id, False, False)

        ConnectionsGet()
        Return id


    End Function

    Public Function ConnectionTick(ByVal id As Long) As Boolean
        If _DBSpecial.ISDBReadOnly Then
            Return True
        End If

        Try
            ' Heartbeat: incrementing tick is what keeps ConnectionsGetDead from treating this
            ' connection as dead. A read-only database skips the write and reports True.
            Dim command As String = "UPDATE connections SET tick = tick+1 WHERE key = " & id
            Return _DBSpecial.ExecuteNonQuery(command, -1, False, False)

        Catch
            Return False
        End Try
    End Function
    Public Function ConnectionKill(ByVal id As Long) As Boolean
        If _DBSpecial.ISDBReadOnly Then
            Return True
        End If
        Try
            Dim command As String = "DELETE FROM connections WHERE key = " & id
            Return _DBSpecial.ExecuteNonQuery(command, -1, False, False)

        Catch
            Return False
        End Try
    End Function

    Public Sub RefreshCountMobileConnections()


        If IsNothing(Me) Then
            _CountMobileConnections = 0
        End If
        ' Counts only rows where both token and mobil_token are exactly 8 characters long. NULL or
        ' other lengths are not counted.
        Dim sql As String = "SELECT key FROM mobil_connections WHERE LENGTH(token) = 8 AND LENGTH(mobil_token) = 8 "
        Dim dbres As DataTable = _DBSpecial.GetDataset(sql, False).Tables("table")
        _CountMobileConnections = dbres.Rows.Count
        dbres = Nothing
    End Sub

    ''' <summary>
    ''' Loads the user collection and refreshes last-contact data before reading, outside the Try.
    ''' Any error while building the list returns Nothing.
    ''' </summary>
    Public Function MobilConLoadAll() As List(Of clsMobileconnection)

        Dim col As New clsCOLBenutzer
        col.Load()
        MobilConRefreshLastContact()
        Dim ret As New List(Of clsMobileconnection)
        Try


            Dim abfrage As String = "SELECT key, tag, mobilename, benutzer_key, enddate, startdate, token, mobil_token, lastcontact FROM mobil_connections "

            Dim dbres As DataTable = _DBSpecial.GetDataset(abfrage, False).Tables("table")

            If dbres.Rows.Count > 0 Then
                For i As Integer = 0 To dbres.Rows.Count - 1

                    Dim benutzer As clsBenutzer = col.GetBenutzer(dbres.Rows(i)("benutzer_key"))

                    Dim newCon As New clsMobileconnection(benutzer, dbres.Rows(i)("tag").ToString, GetDateFromTimestamp(CLng(dbres.Rows(i)("enddate"))))
                    newCon.Key = dbres.Rows(i)("key")
                    newCon.Mobilename = dbres.Rows(i)("mobilename").ToString

                    newCon.Mobil_token = dbres.Rows(i)("mobil_token").ToString
                    newCon.Startdate = GetDateFromTimestamp(CLng(dbres.Rows(i)("startdate")))
                    newCon.Token = dbres.Rows(i)("token").ToString
                    Try
                        ' A NULL lastcontact, or one that fails to parse, gets a fixed fallback
                        ' date instead of aborting the row.
                        newCon.Lastcontact = If(IsDBNull(dbres.Rows(i)("lastcontact")), DateSerial(2000, 1, 1), Allgemein.GetDateTimeFromString(dbres.Rows(i)("lastcontact")))


                    Catch ex As Exception
                        newCon.Lastcontact = DateSerial(2000, 1, 1)
                    End Try

                    ret.Add(newCon)

                Next
            End If


        Catch
            Return Nothing
        End Try
        Return ret
    End Function

#End Region

#Region "ServiceStart"

    ''' <summary>
    ''' Cleanup runs in one transaction that is committed before VACUUM, because both PostgreSQL and
    ''' SQLite refuse VACUUM inside a transaction.
    ''' </summary>
    Public Sub ServiceRun()
        Database.Transaction(True)
        CleanVerwaisteDaten(True)
        Database.Transaction(False)

        Dim command As String = ""
        ' PostgreSQL combines both steps in VACUUM ANALYZE. SQLite runs VACUUM and ANALYZE as
        ' separate statements.
        If _DBType = DBTypes.PostgreSQL Then
            command = "VACUUM ANALYZE"
            _DBSpecial.ExecuteNonQuery(command, -1, False, False)
        ElseIf _DBType = DBTypes.SQLite Then


            command = "VACUUM"
            _DBSpecial.ExecuteNonQuery(command, -1, False, False)


            command = "ANALYZE"
            _DBSpecial.ExecuteNonQuery(command, -1, False, False)
        End If
    End Sub

#End Region


#Region "Änderungen Gegen TP + LT"
    Public Sub SavefrmMainStatus()

        If IsNothing(DBBenutzer) Then Exit Sub
        Try
            Database.Transaction(True)

            ' Window state, position, size and three splitter distances are stored under per-user
            ' keys in one transaction. Errors are swallowed.
            SystemSet("frmMainState|benutzerkey_" & DBBenutzer.key, CInt(frmMain.WindowState), True)

            SystemSet("frmMainLeft|benutzerkey_" & DBBenutzer.key, frmMain.Left, True)
            SystemSet("frmMainTop|benutzerkey_" & DBBenutzer.key, frmMain.Top, True)
            SystemSet("frmMainWidth|benutzerkey_" & DBBenutzer.key, frmMain.Width, True)
            SystemSet("frmMainHeight|benutzerkey_" & DBBenutzer.key, frmMain.Height, True)


            SystemSet("SplitContainer1|benutzerkey_" & DBBenutzer.key, frmMain.SplitContainer1.SplitterDistance, True)
            SystemSet("SplitContainer2|benutzerkey_" & DBBenutzer.key, frmMain.SplitContainer2.SplitterDistance, True)
            SystemSet("SplitContainer7|benutzerkey_" & DBBenutzer.key, frmMain.SplitContainer7.SplitterDistance, True)

            Database.Transaction(False)
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Reads from the cache, which SystemSet keeps current, so values saved earlier in the session
    ''' apply too.
    ''' </summary>
    Public Sub LoadfrmMainStatus()
        Dim i As Double

        i = SettingsGetInt("frmMainState|benutzerkey_" & DBBenutzer.key)
        ' Only state 2 (Maximized) is restored; every other stored state, or a missing one, gives
        ' Normal.
        If i = 2 Then
            frmMain.WindowState = i
        Else
            frmMain.WindowState = FormWindowState.Normal
        End If

        i = SettingsGetInt("frmMainLeft|benutzerkey_" & DBBenutzer.key)
        ' Left and Top apply only when greater than 0. Size and splitter values apply when
        ' non-zero, so missing settings, which read as 0, leave the designer values.
        If i > 0 Then
            frmMain.Left = i
        End If

        i = SettingsGetInt("frmMainTop|benutzerkey_" & DBBenutzer.key)
        If i > 0 Then
            frmMain.Top = i
        End If

        i = SettingsGetInt("frmMainWidth|benutzerkey_" & DBBenutzer.key)
        If i <> 0 Then
            frmMain.Width = i
        End If

        i = SettingsGetInt("frmMainHeight|benutzerkey_" & DBBenutzer.key)
        If i <> 0 Then
            frmMain.Height = i
        End If


        i = SettingsGetInt("SplitContainer1|benutzerkey_" & DBBenutzer.key)
        If i <> 0 Then
            frmMain.SplitContainer1.SplitterDistance = i
        End If

        i = SettingsGetInt("SplitContainer2|benutzerkey_" & DBBenutzer.key)
        If i <> 0 Then
            frmMain.SplitContainer2.SplitterDistance = i
        End If

        i = SettingsGetInt("SplitContainer7|benutzerkey_" & DBBenutzer.key)
        If i <> 0 Then
            frmMain.SplitContainer7.SplitterDistance = i
        End If

    End Sub


#End Region

End Class
