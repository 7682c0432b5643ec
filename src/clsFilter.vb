''' <summary>
''' Keeps the filter settings for a list of booking records and turns them into SQL condition
''' fragments. clsFilter stores one value per filter field plus an integer bitmask of the fields
''' that are switched on. Each property setter raises Filter when its value changes, and
''' GetFilterfelderSQL and the date methods append " AND ..." clauses only for active fields.
''' LoadFilterstate and SaveFilterstate read and write the date bounds and their check states as
''' per-user settings. clsTransactionInfo wraps one enum member with a localized display name and a
''' checked flag restored from a settings string.
''' </summary>
Public Class clsTransactionInfo

    Public Event CheckChange()
    Private sName As String
    Private sENUMName As String
    Public eName As Object
    Private bChecked As Boolean = False

    ''' <summary>
    ''' The display name comes from ml.getML of the enum member name. For members whose name starts
    ''' with "userfield", a non-empty "&lt;name&gt;_name" setting wins. If CheckStateString is
    ''' given, it is a settings key, and the member starts checked when that setting's text contains
    ''' the member name as a substring.
    ''' </summary>
    Public Sub New(ENUMField As System.Enum, Optional ByVal CheckStateString As String = "")
        eName = ENUMField
        sENUMName = ENUMField.ToString
        If sENUMName.ToString.StartsWith("userfield") Then
            Dim UserfieldName As String = Database.SettingsGetString(sENUMName & "_name")
            sName = IIf(UserfieldName = "", ml.getML(sENUMName), UserfieldName)
        Else
            sName = ml.getML(sENUMName)
        End If

        If Not CheckStateString = "" Then
            Dim CheckedENUMNames As String = Database.SettingsGetString(CheckStateString)
            If CheckedENUMNames.Contains(sENUMName) Then
                bChecked = True
            End If
        End If

    End Sub

    Public Property Checked() As Boolean
        Get
            Return bChecked
        End Get
        Set(ByVal value As Boolean)
            ' Raises CheckChange on every assignment, even when the value does not change.
            bChecked = value
            RaiseEvent CheckChange()
        End Set
    End Property
    Public ReadOnly Property Name() As String
        Get
            Return sName
        End Get
    End Property
    Public ReadOnly Property ENUMName As String
        Get
            Return sENUMName
        End Get
    End Property
    ''' <summary>
    ''' Returns the display name, not the enum member name kept in ENUMName.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return sName
    End Function
End Class
Public Class clsFilter

    Public Event Filter(ByVal Filterype As Elementtypes)

    ''' <summary>
    ''' Bitmask of active filter fields. EnableFilterField adds each FilterFelder value at most
    ''' once, so the mask is the sum of the active members' values, and IsFilterFieldActive reads it
    ''' bit by bit.
    ''' </summary>
    Private _activeFields As Integer
    Private _abdatum As Date
    Private _bisdatum As Date
    Private _buchungnr As String
    Private _belegnr As String
    Private _comment As String
    Private _text As String
    Private _userfield1 As String
    Private _userfield2 As String
    Private _userfield3 As String
    Private _create_user As String
    Private _edit_user As String


    Public Property Abdatum As Date
        Get
            ' Getter and setter both strip the time part with DateValue, so comparisons and SQL
            ' bounds work on whole days.
            Return DateValue(_abdatum)
        End Get
        Set(ByVal value As Date)
            value = DateValue(value)
            ' Keeps the range ordered. If the to-date filter is on and the new from-date lies
            ' after the to-date, the to-date moves up to the same day: a from-date of day 10 with
            ' a to-date of day 5 gives both day 10. This runs before the equality check and raises
            ' no event for the to-date.
            If IsFilterFieldActive(FilterFelder.bisdatum) And value > _bisdatum Then _bisdatum = value
            If _abdatum = value Then Exit Property
            _abdatum = value
            RaiseEvent Filter(Elementtypes.null)
        End Set
    End Property
    Public Property Bisdatum As Date
        Get
            Return DateValue(_bisdatum)
        End Get
        Set(ByVal value As Date)
            value = DateValue(value)
            ' Mirror of Abdatum: an earlier to-date pulls an active from-date back to the same
            ' day.
            If IsFilterFieldActive(FilterFelder.abdatum) And value < _abdatum Then _abdatum = value
            If _bisdatum = value Then Exit Property

            _bisdatum = value
            RaiseEvent Filter(Elementtypes.null)
        End Set
    End Property
    Public Property Buchungnr As String
        Get
            Return _buchungnr
        End Get
        Set(ByVal value As String)
            ' The string setters skip the event when the value is unchanged, so listeners
            ' re-filter only on real changes.
            If _buchungnr = value Then Exit Property
            _buchungnr = value
            RaiseEvent Filter(Elementtypes.null)
        End Set
    End Property
    Public Property Belegnr As String
        Get
            Return _belegnr
        End Get
        Set(ByVal value As String)
            If _belegnr = value Then Exit Property
            _belegnr = value
            RaiseEvent Filter(Elementtypes.null)
        End Set
    End Property
    Public Property Comment As String
        Get
            Return _comment
        End Get
        Set(ByVal value As String)
            If _comment = value Then Exit Property
            _comment = value
            RaiseEvent Filter(Elementtypes.null)
        End Set
    End Property
    Public Property Text As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            If _text = value Then Exit Property
            _text = value
            RaiseEvent Filter(Elementtypes.null)
        End Set
    End Property
    Public Property Userfield1 As String
        Get
            Return _userfield1
        End Get
        Set(ByVal value As String)
            If _userfield1 = value Then Exit Property
            _userfield1 = value
            RaiseEvent Filter(Elementtypes.null)
        End Set
    End Property
    Public Property Userfield2 As String
        Get
            Return _userfield2
        End Get
        Set(ByVal value As String)
            If _userfield2 = value Then Exit Property
            _userfield2 = value
            RaiseEvent Filter(Elementtypes.null)
        End Set
    End Property
    Public Property Userfield3 As String
        Get
            Return _userfield3
        End Get
        Set(ByVal value As String)
            If _userfield3 = value Then Exit Property
            _userfield3 = value
            RaiseEvent Filter(Elementtypes.null)
        End Set
    End Property
    Public Property Create_user As String
        Get
            Return _create_user
        End Get
        Set(ByVal value As String)
            If _create_user = value Then Exit Property
            _create_user = value
            RaiseEvent Filter(Elementtypes.null)
        End Set
    End Property
    Public Property Edit_user As String
        Get
            Return _edit_user
        End Get
        Set(ByVal value As String)
            If _edit_user = value Then Exit Property
            _edit_user = value
            RaiseEvent Filter(Elementtypes.null)
        End Set
    End Property
    Public Sub New()
        ' Starts with no active fields and empty values. The dates stay at the default Date value
        ' until LoadFilterstate or a setter assigns them.
        ResetAll()
    End Sub
    Public Sub LoadFilterstate()
        ' The settings keys carry the current user's key, so each user has separate date bounds. A
        ' check state enables its field only when it is stored as "1".
        If Database.SettingsGetString("abdatum_checkstate|benutzerkey_" & Database.DBBenutzer.key) = "1" Then EnableFilterField(FilterFelder.abdatum)
        If Database.SettingsGetString("bisdatum_checkstate|benutzerkey_" & Database.DBBenutzer.key) = "1" Then EnableFilterField(FilterFelder.bisdatum)

        Dim timestamp As String = Database.SettingsGetString("abdatum_value|benutzerkey_" & Database.DBBenutzer.key)
        ' Dates are stored as timestamps. A missing from-date falls back to a fixed early date,
        ' and a missing to-date falls back to today. The fields are assigned directly, so no
        ' Filter event is raised and no range clamping happens here.
        _abdatum = GetDateFromTimestamp(IIf(timestamp = "", GetTimestamp(DateSerial(2000, 1, 1)), timestamp))

        timestamp = Database.SettingsGetString("bisdatum_value|benutzerkey_" & Database.DBBenutzer.key)
        _bisdatum = GetDateFromTimestamp(IIf(timestamp = "", GetTimestamp(Now.Date), timestamp))
    End Sub
    Public Sub SaveFilterstate()
        ' Does nothing when no database object exists.
        If IsNothing(Database) Then Exit Sub
        ' The four writes sit between Transaction(True, ...) and Transaction(False, ...), and
        ' their key names match those read by LoadFilterstate. The date values are taken from
        ' Database.KontoFilter, and the check states from this instance.
        Database.Transaction(True, False)
        Database.SystemSet("abdatum_value|benutzerkey_" & Database.DBBenutzer.key, GetTimestamp(Database.KontoFilter.Abdatum), True)
        Database.SystemSet("bisdatum_value|benutzerkey_" & Database.DBBenutzer.key, GetTimestamp(Database.KontoFilter.Bisdatum), True)
        Database.SystemSet("abdatum_checkstate|benutzerkey_" & Database.DBBenutzer.key, IIf(IsFilterFieldActive(FilterFelder.abdatum), "1", "0"), True)
        Database.SystemSet("bisdatum_checkstate|benutzerkey_" & Database.DBBenutzer.key, IIf(IsFilterFieldActive(FilterFelder.bisdatum), "1", "0"), True)
        Database.Transaction(False, False)
    End Sub

    Public Sub ResetAll()
        ' Assigns the fields directly, so no Filter event is raised. All active flags are cleared
        ' too.
        _activeFields = 0
        _abdatum = Nothing
        _bisdatum = Nothing
        ' Implicit conversion stores the booking number as the text "0", which GetFilterfelderSQL
        ' parses back to 0.
        _buchungnr = 0
        _belegnr = ""
        _comment = ""
        _text = ""
        _userfield1 = ""
        _userfield2 = ""
        _userfield3 = ""
        _create_user = ""
        _edit_user = ""
    End Sub

    Public Function GetFieldValue(ByVal FilterField As FilterFelder)
        ' Late-bound access uses the enum member's name as the property name, so each FilterFelder
        ' member needs a property of that name, matched case-insensitively. For example,
        ' FilterFelder.userfield1 reads Userfield1.
        Return CallByName(Me, CStr(FilterField.ToString), CallType.Get)
    End Function
    Public Sub SetFieldValue(ByVal FilterField As FilterFelder, ByVal Value As Object)
        Dim Par(0) As Object
        Par(0) = Value
        ' Goes through the property setter, so date clamping and the Filter event apply just as
        ' with direct assignment.
        CallByName(Me, CStr(FilterField.ToString), CallType.Set, Par)
    End Sub

    Public Shared Function GetFieldName(FilterField As FilterFelder) As String
        Dim FieldName As String = ""
        ' A userfield gets a name only when its "_active" setting is "1", and then a custom
        ' "_name" setting is preferred over the localized default. An inactive userfield yields an
        ' empty string. All other fields use the localized text for the enum member name.
        Select Case FilterField
            Case FilterFelder.userfield1
                If IIf(Database.SettingsGetString("userfield1_active") = "1", True, False) Then
                    FieldName = Database.SettingsGetString("userfield1_name")
                    If FieldName = "" Then
                        FieldName = ml.getML("userfield1")
                    End If
                End If
            Case FilterFelder.userfield2
                If IIf(Database.SettingsGetString("userfield2_active") = "1", True, False) Then
                    FieldName = Database.SettingsGetString("userfield2_name")
                    If FieldName = "" Then
                        FieldName = ml.getML("userfield2")
                    End If
                End If
            Case FilterFelder.userfield3
                If IIf(Database.SettingsGetString("userfield3_active") = "1", True, False) Then
                    FieldName = Database.SettingsGetString("userfield3_name")
                    If FieldName = "" Then
                        FieldName = ml.getML("userfield3")
                    End If
                End If
            Case Else
                FieldName = ml.getML(FilterField.ToString)
        End Select

        Return FieldName
    End Function
    ''' <summary>
    ''' Maps the three userfield members to 1, 2 and 3; every other field gives 0.
    ''' </summary>
    Public Function GetUserfieldNumber(FilterField As FilterFelder) As Integer
        Select Case FilterField
            Case FilterFelder.userfield1
                Return 1
            Case FilterFelder.userfield2
                Return 2
            Case FilterFelder.userfield3
                Return 3
        End Select
        Return 0
    End Function
    Public Function IsFilterFieldActive(ByVal FilterField As FilterFelder) As Boolean
        Dim checkInt As Integer = _activeFields
        Dim BaseCounter As Object = 1
        ' Walks _activeFields bit by bit while BaseCounter runs through 1, 2, 4 and so on. It
        ' returns True when the low bit is set at the moment BaseCounter equals FilterField. With
        ' mask 5 and field 4: step one sees bit 1 but no match, step two sees 0, and step three
        ' sees 1 with BaseCounter 4 and returns True. A field value that is not a power of two
        ' never matches.
        While checkInt > 0 Or BaseCounter <= FilterField
            If checkInt Mod 2 = 1 Then
                If BaseCounter = FilterField Then
                    Return True
                End If
            End If
            'schiftebenfalls um 1 holen (wenn zu 1 baseCounter verdoppeln)
            checkInt = Int(checkInt / 2)
            BaseCounter *= 2
        End While
        Return False
    End Function
    Public Sub EnableFilterField(ByVal FilterField As FilterFelder)
        ' The check stops a value from being added twice, which would carry into another field's
        ' bit.
        If IsFilterFieldActive(FilterField) Then Exit Sub
        _activeFields += FilterField
    End Sub
    Public Sub DisableFilterField(ByVal FilterField As FilterFelder)
        If Not IsFilterFieldActive(FilterField) Then Exit Sub
        ' Subtracting clears exactly that bit because the field was checked as active. The stored
        ' text value is cleared too, but the dates keep their values. No Filter event is raised.
        _activeFields -= FilterField

        Select Case FilterField
            Case FilterFelder.abdatum
                'erledigt in Sub Property Abdatum/Bisdatum
            Case FilterFelder.bisdatum
                'erledigt in Sub Property Abdatum/Bisdatum
            Case FilterFelder.belegnr
                _belegnr = ""
            Case FilterFelder.buchungnr
                _buchungnr = ""
            Case FilterFelder.comment
                _comment = ""
            Case FilterFelder.text
                _text = ""
            Case FilterFelder.userfield1
                _userfield1 = ""
            Case FilterFelder.userfield2
                _userfield2 = ""
            Case FilterFelder.userfield3
                _userfield3 = ""
            Case FilterFelder.create_user
                _create_user = ""
            Case FilterFelder.edit_user
                _edit_user = ""
        End Select
    End Sub
    Public Function AllFilterFieldsActive() As Boolean
        ' Returns True only if every member of FilterFelder is active, and stops at the first
        ' inactive one.
        For Each intValue As Integer In [Enum].GetValues(GetType(FilterFelder))
            If Not IsFilterFieldActive(intValue) Then Return False
        Next
        Return True
    End Function
    Public Function AnyFilterFieldsActive() As Boolean
        If _activeFields = 0 Then Return False
        Return True
    End Function
    Public Function GetFilterDatumAb() As String
        If IsFilterFieldActive(FilterFelder.abdatum) Then
            Return " And bewegungen_kopf.zeit >= '" & GetTimestamp(Abdatum) & "'"
        Else
            Return ""
        End If
    End Function
    Public Function GetFilterDatumBis() As String
        If IsFilterFieldActive(FilterFelder.bisdatum) Then
            ' Adds one day and compares with <, so records anywhere on the to-day are included. A
            ' to-date of day 5 gives zeit < start of day 6.
            Return " AND bewegungen_kopf.zeit < '" & GetTimestamp(Bisdatum.AddDays(1)) & "'"
        Else
            Return ""
        End If
    End Function
    Public Function GetFilterDatumBefore() As String
        ' Complement of GetFilterDatumAb: matches records strictly before the from-date, and
        ' returns empty when the from-date filter is off.
        If IsFilterFieldActive(FilterFelder.abdatum) Then
            Return " AND bewegungen_kopf.zeit < '" & GetTimestamp(Abdatum) & "'"
        Else
            Return ""
        End If
    End Function

    Public Function GetFilterfelderSQL() As String
        Dim strLike As String = ""
        ' PostgreSQL gets the case-insensitive ILIKE and SQLite gets LIKE. Any other DBType leaves
        ' strLike empty.
        Select Case Database.DBType
            Case clsDatenbank.DBTypes.PostgreSQL
                strLike = "ILIKE"
            Case clsDatenbank.DBTypes.SQLite
                strLike = "LIKE"
        End Select
        Dim sqlFilterfields As String = ""

        Dim BuchungKey As Long = 0
        ' A booking number that does not parse as an integer leaves BuchungKey at 0, so the clause
        ' compares the key with 0.
        Long.TryParse(Buchungnr, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, BuchungKey)
        ' Each active field appends one AND clause. IIf evaluates both branches, so every fragment
        ' is built even for inactive fields. The text values are used as patterns after
        ' SQLConform, and this method adds no wildcards itself.
        sqlFilterfields &= IIf(IsFilterFieldActive(FilterFelder.buchungnr), " AND bewegungen_kopf.key = " & BuchungKey, "")
        sqlFilterfields &= IIf(IsFilterFieldActive(FilterFelder.belegnr), " AND bewegungen_kopf.belegnr " & strLike & " '" & SQLConform(Belegnr) & "'", "")
        sqlFilterfields &= IIf(IsFilterFieldActive(FilterFelder.comment), " AND bewegungen.bemerkung " & strLike & " '" & SQLConform(Comment) & "'", "")
        sqlFilterfields &= IIf(IsFilterFieldActive(FilterFelder.text), " AND bewegungen_kopf.text " & strLike & " '" & SQLConform(Text) & "'", "")
        sqlFilterfields &= IIf(IsFilterFieldActive(FilterFelder.userfield1), " AND bewegungen_kopf.userfield1 " & strLike & " '" & SQLConform(Userfield1) & "'", "")
        sqlFilterfields &= IIf(IsFilterFieldActive(FilterFelder.userfield2), " AND bewegungen_kopf.userfield2 " & strLike & " '" & SQLConform(Userfield2) & "'", "")
        sqlFilterfields &= IIf(IsFilterFieldActive(FilterFelder.userfield3), " AND bewegungen_kopf.userfield3 " & strLike & " '" & SQLConform(Userfield3) & "'", "")
        sqlFilterfields &= IIf(IsFilterFieldActive(FilterFelder.create_user), " AND bewegungen_kopf.create_user " & strLike & " '" & SQLConform(Create_user) & "'", "")
        sqlFilterfields &= IIf(IsFilterFieldActive(FilterFelder.edit_user), " AND bewegungen_kopf.edit_user " & strLike & " '" & SQLConform(Edit_user) & "'", "")
        Return sqlFilterfields
    End Function

End Class
