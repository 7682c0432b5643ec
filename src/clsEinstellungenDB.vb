''' <summary>
''' Holds the program's database-wide settings in memory, loads them from the database's system
''' settings, writes them back, and tracks whether anything was edited since the last load. Load
''' must run before UpdateAll, because Load creates the group collections, the user-group relations
''' and the three check-box lists that UpdateAll writes. Each property setter stores its value and
''' calls ChangeSetup, which sets Changed and raises DataHasChanged. Load assigns the fields
''' directly and clears Changed once at its end. Booleans are stored as "1"/"0" and enum values by
''' member name, so Load parses back what UpdateAll writes.
''' </summary>
Public Class clsEinstellungenDB
    ''' <summary>
    ''' Dirty flag behind Changed: ChangeSetup sets it True on each edit, and the end of Load sets
    ''' it False.
    ''' </summary>
    Private _bChanged As Boolean
    ''' <summary>
    ''' Holds one entry per AutonumFields value, added by the constructor in value order, so an
    ''' entry's list index equals its enum value; Load takes AutonumberField from this list.
    ''' </summary>
    Public colAutonumfields As New List(Of clsTransactionInfo)
    Public MyBenutzer As New colBenutzer
    Public MyBenutzergruppe As New colBenutzerGruppe
    ''' <summary>
    ''' Load fills these three lists once with one check-box entry per enum member, and UpdateAll
    ''' saves the names of the checked entries under one key per list.
    ''' </summary>
    Public colTransactionInfosForDoublecheck As New List(Of clsTransactionInfo)
    Public colTransactionInfosForMandatory As New List(Of clsTransactionInfo)
    Public colTransactionInfosForChainTransaction As New List(Of clsTransactionInfo)
    Private _DoubleCheckNotGlobal As Boolean
    Private bBenutzersteuerung As Boolean
    Private sAdminKennwort As String
    ''' <summary>
    ''' Each userfield array has indexes 0 to 3, but only 1 to 3 are initialized, loaded and saved;
    ''' index n stands for user field n.
    ''' </summary>
    Private suserfield_name(3) As String
    Private buserfield_active(3) As Boolean
    Private eUserfield_FillType(3) As UserfieldFillTypes
    Private bUserfield_FillFromSelection(3) As Boolean
    Private eUserfield_AutofillType(3) As UserfieldAutoFillTypes
    Private _Userfield_BoundedUserlist(3) As Boolean
    Private bBuchungOhneZeit As Boolean
    Private bBuchungAllowMultiLT As Boolean
    Private sEmailSubject As String
    Private sEmailBody As String
    Private bSaldoCalc As Boolean
    Private iDBcheckIntervall As Integer

    Private bAutonumEditable As Boolean
    ''' <summary>
    ''' Guards the stored counter: UpdateAll writes AutonumNextNum only after
    ''' UnlockAutonumberNextNum was called on this instance, so setting AutonumberNextNum alone
    ''' changes nothing in the database.
    ''' </summary>
    Private bAutonumNextNumUnlocked As Boolean = False
    ''' <summary>
    ''' After Load this refers to the matching entry of colAutonumfields itself; the constructor's
    ''' value is a separate placeholder object.
    ''' </summary>
    Private cAutonumField As clsTransactionInfo
    Private sAutonumMask As String
    Private iAutonumNextNum As Integer

    Private sDocPath As String

    Private sDBIP As String
    Private sDBIP2 As String

    Private sDBPort As Integer

    ''' <summary>
    ''' Declared WithEvents, so ChangeSetup's Handles clause follows whichever instance Load
    ''' assigns, and edits inside either group collection mark the settings as changed.
    ''' </summary>
    Friend WithEvents LTGruppen As clsCOLGruppenAlsElemente
    Friend WithEvents TPGruppen As clsCOLGruppenAlsElemente
    Friend RelUserGruppen As clsRelations

    ''' <summary>
    ''' Raised on every set of Changed, including a set to False, so listeners also hear when Load
    ''' finishes.
    ''' </summary>
    Event DataHasChanged()

    Property DocPath As String
        Get
            Return sDocPath
        End Get
        Set(value As String)
            sDocPath = value
            Me.ChangeSetup()
        End Set
    End Property

    ''' <summary>
    ''' Default indexed property, so settings(2) returns the fill type of user field 2; an index
    ''' above 3 throws, because the arrays end at 3.
    ''' </summary>
    Default Property Userfield_FillType(ByVal UserfieldNo As Integer) As UserfieldFillTypes
        Get
            Userfield_FillType = eUserfield_FillType(UserfieldNo)
        End Get
        Set(value As UserfieldFillTypes)
            eUserfield_FillType(UserfieldNo) = value
            ChangeSetup()
        End Set
    End Property
    Property Userfield_FillFromSelection(ByVal UserfieldNo As Integer) As Boolean
        Get
            Userfield_FillFromSelection = bUserfield_FillFromSelection(UserfieldNo)
        End Get
        Set(value As Boolean)
            bUserfield_FillFromSelection(UserfieldNo) = value
            ChangeSetup()
        End Set
    End Property
    Property Userfield_AutofillType(ByVal UserfieldNo As Integer) As UserfieldAutoFillTypes
        Get
            Userfield_AutofillType = eUserfield_AutofillType(UserfieldNo)
        End Get
        Set(value As UserfieldAutoFillTypes)
            eUserfield_AutofillType(UserfieldNo) = value
            ChangeSetup()
        End Set
    End Property

    Property Userfield_Bounded(ByVal UserfieldNo As Integer) As Boolean
        Get
            Userfield_Bounded = _Userfield_BoundedUserlist(UserfieldNo)
        End Get
        Set(value As Boolean)
            _Userfield_BoundedUserlist(UserfieldNo) = value
            Me.ChangeSetup()
        End Set
    End Property

    ''' <summary>
    ''' Setting the same value again still raises DataHasChanged.
    ''' </summary>
    Property Changed() As Boolean
        Get
            Return _bChanged
        End Get
        Set(ByVal value As Boolean)
            _bChanged = value
            RaiseEvent DataHasChanged()
        End Set
    End Property
    ''' <summary>
    ''' A new value lives only in memory until UnlockAutonumberNextNum has been called; only then
    ''' does UpdateAll persist it.
    ''' </summary>
    Property AutonumberNextNum() As Integer
        Get
            Return iAutonumNextNum
        End Get
        Set(value As Integer)
            iAutonumNextNum = value
            ChangeSetup()
        End Set
    End Property
    Property AutonumberField() As clsTransactionInfo
        Get
            Return cAutonumField
        End Get
        Set(value As clsTransactionInfo)
            cAutonumField = value
            ChangeSetup()
        End Set
    End Property
    Property AutonumberMask() As String
        Get
            Return sAutonumMask
        End Get
        Set(ByVal value As String)
            sAutonumMask = value
            ChangeSetup()
        End Set
    End Property
    Property AutonumberEditable() As Boolean
        Get
            Return bAutonumEditable
        End Get
        Set(value As Boolean)
            bAutonumEditable = value
            ChangeSetup()
        End Set
    End Property

    ''' <summary>
    ''' Tells the bindings of the dialog that DBcheckIntervall changed, so its label follows the
    ''' track bar.
    ''' </summary>
    Event DBcheckIntervallChanged As EventHandler

    Property DBcheckIntervall As Integer
        Get
            Return iDBcheckIntervall
        End Get
        Set(ByVal value As Integer)
            iDBcheckIntervall = value
            ChangeSetup()
            RaiseEvent DBcheckIntervallChanged(Me, EventArgs.Empty)
        End Set
    End Property
    Property BuchungOhneZeit() As Boolean
        Get
            Return bBuchungOhneZeit
        End Get
        Set(ByVal value As Boolean)
            bBuchungOhneZeit = value
            ChangeSetup()
        End Set
    End Property
    Property BuchungAllowMultiLT() As Boolean
        Get
            Return bBuchungAllowMultiLT
        End Get
        Set(ByVal value As Boolean)
            bBuchungAllowMultiLT = value
            ChangeSetup()
        End Set
    End Property

    Property SaldoCalc() As Boolean
        Get
            Return bSaldoCalc
        End Get
        Set(ByVal value As Boolean)
            bSaldoCalc = value
            ChangeSetup()
        End Set
    End Property

    Property userfield_active(ByVal UserfieldNo As Integer) As Boolean
        Get
            userfield_active = buserfield_active(UserfieldNo)
        End Get
        Set(value As Boolean)
            buserfield_active(UserfieldNo) = value
            ChangeSetup()
        End Set
    End Property

    Property userfield_name(ByVal UserfieldNo As Integer) As String
        Get
            userfield_name = suserfield_name(UserfieldNo)
        End Get
        Set(value As String)
            suserfield_name(UserfieldNo) = value
            ChangeSetup()
        End Set
    End Property

    Property Adminkennwort() As String
        Get
            Return sAdminKennwort
        End Get
        Set(ByVal value As String)
            sAdminKennwort = value
            ChangeSetup()
        End Set
    End Property

    Property Benutzersteuerung() As Boolean
        Get
            Return bBenutzersteuerung
        End Get
        Set(ByVal value As Boolean)
            bBenutzersteuerung = value
            ChangeSetup()
        End Set
    End Property

    Property DBIP As String
        Get
            Return sDBIP
        End Get
        Set(ByVal value As String)
            sDBIP = value
            ChangeSetup()
        End Set
    End Property

    Property DBIP2 As String
        Get
            Return sDBIP2
        End Get
        Set(ByVal value As String)
            sDBIP2 = value
            ChangeSetup()
        End Set
    End Property

    Property DBPort As Integer
        Get
            Return sDBPort
        End Get
        Set(ByVal value As Integer)
            sDBPort = value
            ChangeSetup()
        End Set
    End Property

    Property EmailSubject As String
        Get
            Return sEmailSubject
        End Get
        Set(ByVal value As String)
            sEmailSubject = value
            ChangeSetup()
        End Set
    End Property
    Property EmailBody As String
        Get
            Return sEmailBody
        End Get
        Set(ByVal value As String)
            sEmailBody = value
            ChangeSetup()
        End Set
    End Property


    Property DoubleCheckNotGlobal As Boolean
        Get
            Return _DoubleCheckNotGlobal
        End Get
        Set(ByVal value As Boolean)
            _DoubleCheckNotGlobal = value
            ChangeSetup()
        End Set
    End Property

    ''' <summary>
    ''' Only a new instance clears the flag again, so every later UpdateAll on this instance writes
    ''' the counter.
    ''' </summary>
    Public Sub UnlockAutonumberNextNum()
        bAutonumNextNumUnlocked = True
    End Sub


    ''' <summary>
    ''' Sets defaults that match Load's fallbacks for missing or unknown values, and builds
    ''' colAutonumfields; the check-box lists stay empty and the group collections stay Nothing
    ''' until Load.
    ''' </summary>
    Public Sub new()
        _bChanged = False
        sAdminKennwort = ""
        bBenutzersteuerung = False
        For i As Integer = 1 To 3
            suserfield_name(i) = ""
            buserfield_active(i) = False
            eUserfield_FillType(i) = UserfieldFillTypes.NoAutoFill
            ' UserfieldAutoFillTypes starts at 1, so the array's default 0 is not a defined
            ' member; this line gives each field a valid value.
            eUserfield_AutofillType(i) = UserfieldAutoFillTypes.FillFromTP
            bUserfield_FillFromSelection(i) = False
            _Userfield_BoundedUserlist(i) = False
        Next
        _DoubleCheckNotGlobal = False

        bBuchungOhneZeit = False
        bBuchungAllowMultiLT = False
        sEmailBody = ""
        sEmailSubject = ""

        bSaldoCalc = False

        iDBcheckIntervall = 0

        bAutonumEditable = False
        bAutonumNextNumUnlocked = False


        ' Placeholder only; Load replaces it with the matching entry of colAutonumfields.
        cAutonumField = New clsTransactionInfo(AutonumFields.inactive, "")
        sAutonumMask = "#"
        iAutonumNextNum = 1
        bAutonumNextNumUnlocked = False

        sDocPath = ""

        ' Enum.GetValues returns the values sorted, here 0 to 5 in declaration order, so
        ' colAutonumfields(AutonumFields.inactive) is index 0.
        For Each enumelement As Object In System.Enum.GetValues(GetType(AutonumFields))
            colAutonumfields.Add(New clsTransactionInfo(enumelement, ""))
        Next

    End Sub


    ''' <summary>
    ''' Writes the settings, users, user groups, group collections and user-group relations, with
    ''' Database.Transaction(True, False) before the writes and Database.Transaction(False, False)
    ''' after them. It needs a prior Load, which creates LTGruppen, TPGruppen and RelUserGruppen. It
    ''' leaves Changed as it is.
    ''' </summary>
    Sub UpdateAll()
        Database.Transaction(True, False)
        ' Saves the live user list, then deletes the users collected in KilledBenutzer; user
        ' groups follow the same pattern.
        MyBenutzer.Benutzer.Update(True)
        MyBenutzer.KilledBenutzer.Delete(True)
        MyBenutzergruppe.BenutzerGruppe.Update(True)
        MyBenutzergruppe.KilledBenutzerGruppe.Delete(True)
        ' Booleans are written as "1" or "0". Load treats only "1" as True, so any other stored
        ' text reads back as False.
        Database.SystemSet("benutzersteuerung", IIf(bBenutzersteuerung, "1", "0"), True)
        ' The password passes through CodeString before storing; Load passes the stored text
        ' through CodeString again, with False as the first argument.
        Database.SystemSet("adminkennwort", CodeString(sAdminKennwort, True, False, True), True)
        Database.SystemSet("BuchungOhneZeit", IIf(bBuchungOhneZeit, "1", "0"), True)
        Database.SystemSet("BuchungAllowMultiLT", IIf(bBuchungAllowMultiLT, "1", "0"), True)
        Database.SystemSet("SaldoCalc", IIf(bSaldoCalc, "1", "0"), True)
        Database.SystemSet("dbcheckintervall", iDBcheckIntervall.ToString, True)

        Database.SystemSet("DBIP", sDBIP.ToString, True)
        Database.SystemSet("DBIP2", sDBIP2.ToString, True)

        Database.SystemSet("DBPort", sDBPort.ToString, True)

        Database.SystemSet("DoubleCheckNotGlobal", IIf(_DoubleCheckNotGlobal, "1", "0"), True)

        ' Keys are built from the field number, so i = 2 gives "userfield2_name". Enum values are
        ' written by name through ToString, which Load checks with Enum.IsDefined.
        For i As Integer = 1 To 3
            Database.SystemSet("userfield" & i & "_name", suserfield_name(i), True)
            Database.SystemSet("userfield" & i & "_active", IIf(buserfield_active(i), "1", "0"), True)
            Database.SystemSet("userfield" & i & "_FillType", eUserfield_FillType(i).ToString, True)
            Database.SystemSet("userfield" & i & "_AutofillType", eUserfield_AutofillType(i).ToString, True)
            Database.SystemSet("userfield" & i & "_FillFromSelection", IIf(bUserfield_FillFromSelection(i), "1", "0"), True)
            Database.SystemSet("userfield" & i & "_BoundedUserlist", IIf(_Userfield_BoundedUserlist(i), "1", "0"), True)
        Next

        Database.SystemSet("AutonumMask", sAutonumMask.ToString, True)


        ' While locked, this is skipped and the stored counter keeps its database value, even if
        ' AutonumberNextNum was edited.
        If bAutonumNextNumUnlocked Then
            Database.SystemSet("AutonumNextNum", iAutonumNextNum.ToString, True)
        End If

        ' Stored by name; Load matches this name against the entries of colAutonumfields.
        Database.SystemSet("AutonumField", cAutonumField.ENUMName, True)
        Database.SystemSet("AutonumEditable", IIf(bAutonumEditable, "1", "0"), True)

        ' Each of the three loops appends the name of every checked entry followed by "|". Checked
        ' entries belegnr and text give "belegnr|text|", and with nothing checked an empty string
        ' is stored.
        Dim sDoubleCheckFields As String = ""
        For Each TransInfo As clsTransactionInfo In colTransactionInfosForDoublecheck
            If TransInfo.Checked Then
                sDoubleCheckFields &= TransInfo.ENUMName & "|"
            End If
        Next
        Database.SystemSet("DoubleCheckFields", sDoubleCheckFields, True)

        Dim sMandatoryFields As String = ""
        For Each TransInfo As clsTransactionInfo In colTransactionInfosForMandatory
            If TransInfo.Checked Then
                sMandatoryFields &= TransInfo.ENUMName & "|"
            End If
        Next
        Database.SystemSet("MandatoryFields", sMandatoryFields, True)

        Dim sDiscreteTransactionFields As String = ""
        For Each TransInfo As clsTransactionInfo In colTransactionInfosForChainTransaction
            If TransInfo.Checked Then
                sDiscreteTransactionFields &= TransInfo.ENUMName & "|"
            End If
        Next
        Database.SystemSet("DiscreteTransactionFields", sDiscreteTransactionFields, True)

        Database.SystemSet("DocPath", sDocPath, True)

        Database.SystemSet("EmailBody", sEmailBody, True)
        Database.SystemSet("EmailSubject", sEmailSubject, True)

        ' The group collections and relations are written inside the same transaction as the
        ' settings above.
        LTGruppen.WriteToDB(True)
        TPGruppen.WriteToDB(True)
        RelUserGruppen.Update(True)
        ' Closes the transaction opened at the start of the method.
        Database.Transaction(False, False)

    End Sub

    ''' <summary>
    ''' Refreshes every field from the system settings and rebuilds the group collections. It falls
    ''' back to defaults for unknown enum names, an empty mask or a counter below 1. Fields are
    ''' assigned directly rather than through the properties, so no setter calls ChangeSetup while
    ''' loading.
    ''' </summary>
    Sub Load()
        Dim dStartTime As Date = Now
        Dim sTemp As String = ""

        ' Runs first so that each SettingsGetString and SettingsGetInt call below reads freshly
        ' loaded values.
        Database.LoadSystemSettings()
        MyBenutzer.Benutzer.Load()
        MyBenutzergruppe.BenutzerGruppe.Load()

        bBenutzersteuerung = IIf(Database.SettingsGetString("benutzersteuerung") = "1", True, False)
        sAdminKennwort = CodeString(Database.SettingsGetString("adminkennwort"), False, False, True)
        ' Read from Database.DBcheckIntervall rather than from a settings key, while UpdateAll
        ' writes it under "dbcheckintervall".
        iDBcheckIntervall = Database.DBcheckIntervall
        sDBIP = Database.SettingsGetString("DBIP")

        sDBIP2 = Database.SettingsGetString("DBIP2")

        sDBPort = Database.SettingsGetInt("DBPort")

        _DoubleCheckNotGlobal = IIf(Database.SettingsGetString("DoubleCheckNotGlobal") = "1", True, False)

        For i As Integer = 1 To 3
            suserfield_name(i) = Database.SettingsGetString("userfield" & i & "_name")
            buserfield_active(i) = IIf(Database.SettingsGetString("userfield" & i & "_active") = "1", True, False)
            sTemp = Database.SettingsGetString("userfield" & i & "_FillType")
            ' Enum.IsDefined with a string compares member names case-sensitively: a stored
            ' "AutoFill" parses, while empty or unknown text falls back to NoAutoFill, the
            ' constructor's default.
            If System.Enum.IsDefined(GetType(UserfieldFillTypes), sTemp) Then
                eUserfield_FillType(i) = System.Enum.Parse(GetType(UserfieldFillTypes), sTemp)
            Else
                eUserfield_FillType(i) = UserfieldFillTypes.NoAutoFill
            End If
            sTemp = Database.SettingsGetString("userfield" & i & "_AutofillType")
            ' Same check as above; unknown or empty text falls back to FillFromTP.
            If System.Enum.IsDefined(GetType(UserfieldAutoFillTypes), sTemp) Then
                eUserfield_AutofillType(i) = System.Enum.Parse(GetType(UserfieldAutoFillTypes), sTemp)
            Else
                eUserfield_AutofillType(i) = UserfieldAutoFillTypes.FillFromTP
            End If
            bUserfield_FillFromSelection(i) = IIf(Database.SettingsGetString("userfield" & i & "_FillFromSelection") = "1", True, False)
            _Userfield_BoundedUserlist(i) = IIf(Database.SettingsGetString("userfield" & i & "_BoundedUserlist") = "1", True, False)
        Next

        bBuchungOhneZeit = IIf(Database.SettingsGetString("BuchungOhneZeit") = "1", True, False)
        bBuchungAllowMultiLT = IIf(Database.SettingsGetString("BuchungAllowMultiLT") = "1", True, False)

        bSaldoCalc = IIf(Database.SettingsGetString("SaldoCalc") = "1", True, False)

        bAutonumEditable = IIf(Database.SettingsGetString("AutonumEditable") = "1", True, False)


        sTemp = Database.SettingsGetString("AutonumField")
        If System.Enum.IsDefined(GetType(AutonumFields), sTemp) Then
            ' The entry of colAutonumfields itself, so the dialog's combo box shows it.
            cAutonumField = colAutonumfields.Find(Function(f) f.ENUMName = sTemp)
        Else
            ' This works because index 0 of colAutonumfields holds inactive, given the
            ' constructor's ordering.
            cAutonumField = colAutonumfields(AutonumFields.inactive)
        End If

        sAutonumMask = Database.SettingsGetString("AutonumMask")
        If sAutonumMask = "" Then
            sAutonumMask = "#"
        End If

        ' A stored value of 0 or below becomes 1, so -5 loads as 1.
        iAutonumNextNum = Database.SettingsGetInt("AutonumNextNum")
        If iAutonumNextNum < 1 Then
            iAutonumNextNum = 1
        End If

        Dim TempTrans As clsTransactionInfo

        ' Filled on the first Load only: the dialog's list boxes keep these entries, and a reload
        ' after UpdateAll finds them as saved.
        If colTransactionInfosForDoublecheck.Count = 0 Then
        For Each CheckEnum As Object In System.Enum.GetValues(GetType(TransactionInfoFields))
            TempTrans = New clsTransactionInfo(CheckEnum, "DoublecheckFields")
            ' Ticking or unticking an entry marks the settings as changed through ChangeSetup.
            ' Each entry gets its handler once, because the lists are filled only while empty.
            AddHandler TempTrans.CheckChange, Sub() ChangeSetup()
            colTransactionInfosForDoublecheck.Add(TempTrans)

        Next

        For Each CheckEnum As Object In System.Enum.GetValues(GetType(TransactionInfoFields))
            TempTrans = New clsTransactionInfo(CheckEnum, "MandatoryFields")
            AddHandler TempTrans.CheckChange, Sub() ChangeSetup()
            colTransactionInfosForMandatory.Add(TempTrans)
        Next

        For Each CheckEnum As Object In System.Enum.GetValues(GetType(TransactionDiscreteInfoFields))
            TempTrans = New clsTransactionInfo(CheckEnum, "DiscreteTransactionFields")
            AddHandler TempTrans.CheckChange, Sub() ChangeSetup()

            colTransactionInfosForChainTransaction.Add(TempTrans)

        Next
        End If

        ' Each Load creates new instances, and WithEvents moves the DataHasChanged handling to
        ' them. Of these three objects, only RelUserGruppen gets an explicit Load call here.
        TPGruppen = New clsCOLGruppenAlsElemente(Elementtypes.tp)

        LTGruppen = New clsCOLGruppenAlsElemente(Elementtypes.lt)

        RelUserGruppen = New clsRelations(RelationTypes.ug)
        RelUserGruppen.Load()


        sDocPath = Database.SettingsGetString("DocPath")


        sEmailSubject = Database.SettingsGetString("EmailSubject")
        sEmailBody = Database.SettingsGetString("EmailBody")
        ' Placed last so the loaded state counts as unchanged; it also raises DataHasChanged for
        ' listeners.
        Me.Changed = False

    End Sub

    ''' <summary>
    ''' Handles DataHasChanged from both group collections and is called by every setter and
    ''' check-box handler. The optional argument lets a caller set Changed to False instead of True.
    ''' </summary>
    Sub ChangeSetup(Optional ByVal ChangeState As Boolean = True) Handles LTGruppen.DataHasChanged, TPGruppen.DataHasChanged
        Me.Changed = ChangeState
    End Sub

    ''' <summary>
    ''' Order matters: these values equal the list indexes in colAutonumfields, and Load indexes
    ''' that list with inactive.
    ''' </summary>
    Public Enum AutonumFields
        inactive
        belegnr 'fest
        text 'fest
        userfield1
        userfield2
        userfield3
    End Enum

    ''' <summary>
    ''' Values start at 1, unlike AutonumFields; each member becomes one entry in the double-check
    ''' list and one in the mandatory list.
    ''' </summary>
    Public Enum TransactionInfoFields
        belegnr = 1
        text
        userfield1
        userfield2
        userfield3
    End Enum

    ''' <summary>
    ''' Each member becomes an entry of colTransactionInfosForChainTransaction, which is saved under
    ''' the key DiscreteTransactionFields.
    ''' </summary>
    Public Enum TransactionDiscreteInfoFields
        tdate = 1
        ttime
        belegnr
        text
        userfield1
        userfield2
        userfield3
    End Enum


    ''' <summary>
    ''' Stored and loaded by member name, so renaming a member makes saved settings fall back to
    ''' NoAutoFill.
    ''' </summary>
    Public Enum UserfieldFillTypes
        NoAutoFill
        AutoFill
        Userlist
    End Enum

    ''' <summary>
    ''' Starts at 1, so 0 is not a member; the constructor and Load set FillFromTP explicitly.
    ''' </summary>
    Public Enum UserfieldAutoFillTypes
        FillFromTP = 1
        FillGlobal
    End Enum

    ''' <summary>
    ''' Pairs a live user list with a list of removed users: UpdateAll updates the first and deletes
    ''' the second. colBenutzerGruppe does the same for user groups.
    ''' </summary>
    Public Class colBenutzer
        Public Benutzer As New clsCOLBenutzer
        Public KilledBenutzer As New clsCOLBenutzer
    End Class
    Public Class colBenutzerGruppe
        Public BenutzerGruppe As New clsCOLBenutzergruppe
        Public KilledBenutzerGruppe As New clsCOLBenutzergruppe
    End Class

End Class
