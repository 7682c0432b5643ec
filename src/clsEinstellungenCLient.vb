''' <summary>
''' Holds the client settings in memory and tracks whether they were edited. Load fills the fields
''' straight from My.Settings, the licence and the language module, so it never sets the change
''' flag. The property setters set Changed when a value differs from the stored one. UpdateAll
''' writes every field back, passes the language to the language module and saves My.Settings. Only
''' the constructor and the Changed setter clear the flag, so it stays set after UpdateAll until a
''' caller clears it.
''' </summary>
Public Class clsEinstellungenCLient
    Private _bChanged As Boolean
    Private _bdbautoconnect As Boolean
    Private _bDoubleClickSelectsMainkey As Boolean
    Private _eDBType As clsDatenbank.DBTypes
    ''' <summary>
    ''' Public, and replaced as a whole by Load with the languages listed in the language file.
    ''' </summary>
    Public colLanguages As New Collections.Generic.List(Of String)
    Private _sLanguage As String
    Private _sStandardTBeleg As String
    Private _sStandardQRCodeBeleg As String
    Private _sReportPath As String
    Private _sGSexe As String
    Private _oLicence As clsLicence

    Public Property DoubleClickSelectsMainkey As Boolean
        Get
            Return _bDoubleClickSelectsMainkey
        End Get
        Set(value As Boolean)
            If _bDoubleClickSelectsMainkey <> value Then _bChanged = True
            _bDoubleClickSelectsMainkey = value
        End Set
    End Property

    ''' <summary>
    ''' Works like a radio group: the getter tells whether the current type equals the given one,
    ''' and setting True switches to that type and marks a change. Setting False does nothing, so
    ''' IsDBTypeSQLite = False leaves SQLite selected.
    ''' </summary>
    Default Public Property IsDBType(ByVal DBType As clsDatenbank.DBTypes) As Boolean
        Get
            If _eDBType = DBType Then Return True Else Return False
        End Get
        Set(value As Boolean)
            If value = True And _eDBType <> DBType Then
                _eDBType = DBType
                _bChanged = True
            End If
        End Set
    End Property
    Public Property IsDBTypeSQLite As Boolean
        Get
            Return IsDBType(clsDatenbank.DBTypes.SQLite)
        End Get
        Set(value As Boolean)
            IsDBType(clsDatenbank.DBTypes.SQLite) = value
        End Set
    End Property
    Public Property IsDBTypePostgreSQL As Boolean
        Get
            Return IsDBType(clsDatenbank.DBTypes.PostgreSQL)
        End Get
        Set(value As Boolean)
            IsDBType(clsDatenbank.DBTypes.PostgreSQL) = value
        End Set
    End Property

    Public Property DBType As clsDatenbank.DBTypes
        Get
            Return _eDBType
        End Get
        Set(value As clsDatenbank.DBTypes)
            ' Unlike the other setters, this one marks a change even when the value is the same.
            _eDBType = value
            _bChanged = True
        End Set
    End Property
    Public Property Licence As clsLicence
        Get
            Return _oLicence
        End Get
        Set(value As clsLicence)
            ' Replacing the licence does not mark a change, though UpdateAll still saves it.
            _oLicence = value
        End Set
    End Property
    Public Property analyspath As String
        Get
            Return _sReportPath
        End Get
        Set(value As String)
            If _sReportPath <> value Then _bChanged = True
            _sReportPath = value
        End Set
    End Property
    Public Property standardTBeleg As String
        Get
            Return _sStandardTBeleg
        End Get
        Set(value As String)
            If _sStandardTBeleg <> value Then _bChanged = True
            _sStandardTBeleg = value
        End Set
    End Property
    Public Property standardQRCodeBeleg As String
        Get
            Return _sStandardQRCodeBeleg
        End Get
        Set(value As String)
            If _sStandardQRCodeBeleg <> value Then _bChanged = True
            _sStandardQRCodeBeleg = value
        End Set
    End Property
    Public Property GSexe As String
        Get
            Return _sGSexe
        End Get
        Set(value As String)
            If _sGSexe <> value Then _bChanged = True
            _sGSexe = value
        End Set
    End Property
    Public Property Language As String
        Get
            Return _sLanguage
        End Get
        Set(value As String)
            If _sLanguage <> value Then
                _sLanguage = value
                _bChanged = True
            End If
        End Set
    End Property
    Public Property DBautoconnect As Boolean
        Get
            Return _bdbautoconnect
        End Get
        Set(value As Boolean)
            If _bdbautoconnect <> value Then _bChanged = True
            _bdbautoconnect = value
        End Set
    End Property
    Public Property Changed As Boolean
        Get
            Return _bChanged
        End Get
        Set(value As Boolean)
            _bChanged = value
        End Set
    End Property
    ''' <summary>
    ''' Starts with SQLite and auto-connect off until Load runs.
    ''' </summary>
    Public Sub New()
        _bChanged = False
        _bdbautoconnect = False
        _sStandardTBeleg = ""
        _sReportPath = ""
        _oLicence = New clsLicence
        _eDBType = clsDatenbank.DBTypes.SQLite
    End Sub
    Public Sub UpdateAll()
        My.Settings.DBAutoconnect = _bdbautoconnect
        ' CStr of an enum gives its numeric value as text, not the member name; Load reads it back
        ' through GetDBType.
        My.Settings.DBType = CStr(_eDBType)
        My.Settings.DoubleClickSelectsMainkey = _bDoubleClickSelectsMainkey
        My.Settings.Licence = CStr(_oLicence.CodedString)
        ' The language is stored in the language file and the global language setting, not in
        ' My.Settings.
        ml.SetLanguageinLangFile(_sLanguage)
        ml.gLang = _sLanguage
        My.Settings.standardtbeleg = _sStandardTBeleg
        My.Settings.analyspath = _sReportPath
        My.Settings.GSexe = _sGSexe
        My.Settings.qrcodebeleg = _sStandardQRCodeBeleg

        My.Settings.Save()
    End Sub
    Public Sub Load()
        _bdbautoconnect = My.Settings.DBAutoconnect
        _eDBType = GetDBType()
        _bDoubleClickSelectsMainkey = My.Settings.DoubleClickSelectsMainkey
        ' Loads into the existing licence object, so a licence assigned earlier through Licence is
        ' the one that gets reloaded.
        _oLicence.load()
        colLanguages = ml.getLangs(ml.gLangFile)
        _sLanguage = ml.gLang
        _sStandardTBeleg = My.Settings.standardtbeleg
        _sReportPath = My.Settings.analyspath
        _sGSexe = My.Settings.GSexe
        _sStandardQRCodeBeleg = My.Settings.qrcodebeleg
    End Sub
End Class
