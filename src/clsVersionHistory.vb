''' <summary>
''' Keeps the release history and compares it with the running assembly version. LoadHistory reuses
''' the XML cached in the database when it parses into at least one entry and its stored date is not
''' earlier than today; otherwise it downloads the XML and caches it with today's date.
''' COLVersionHistory parses the XML into clsVersionHistoryItem entries sorted ascending by dotted
''' version. The list and lookup properties read History, so LoadHistory or DownloadHistory must run
''' before them.
''' </summary>
Public Class clsVersionHistory
    Private _HistoryXML As String
    Private _ErrText As String
    Public History As COLVersionHistory
    Public Myversion As String = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision
    Public Property ErrText As String
        Get
            Return _ErrText
        End Get
        Set(value As String)
            _ErrText = value
        End Set
    End Property

    ''' <summary>
    ''' Parses the stored XML again on every read; a missing node or unparsable XML ends in the
    ''' Catch and returns an empty string.
    ''' </summary>
    Public ReadOnly Property UpdateURL As String
        Get
            Dim XMLDoc As New Xml.XmlDocument
            ' With no resolver, external DTDs and entities are not fetched while loading.
            XMLDoc.XmlResolver = Nothing
            Try
                XMLDoc.LoadXml(_HistoryXML)
                Return XMLDoc.DocumentElement.SelectSingleNode("/Palettenkonto3/UpdateURL").InnerText
            Catch ex As Exception
                Return ""
            End Try

        End Get
    End Property

    ''' <summary>
    ''' The local _HistoryXML and History shadow the fields, so this check parses the cached XML
    ''' without changing the instance state.
    ''' </summary>
    Private Function IsVersionHistoryInDB()
        If IsNothing(Database) Then
            Return False
        End If
        Dim _HistoryXML As String = Database.SystemGetString("VersionHistoryXML")
        Dim History As New COLVersionHistory(_HistoryXML)
        If History.List.Count = 0 Then Return False
        Return True
    End Function

    Private Function IsVersionHistoryFromDBFresh()
        If IsNothing(Database) Then
            Return False
        End If
        Dim LastUpdate As String = Database.SystemGetString("VersionHistoryLastUpdate")
        ' Only an eight-character numeric stamp counts; anything else is treated as stale. A stamp
        ' from yesterday gives a DateDiff of 1 and forces a download, while today's gives 0.
        If IsNumeric(LastUpdate) And LastUpdate.Length = 8 Then
            If DateDiff(DateInterval.Day, GetDateFromString(LastUpdate), Now.Date) > 0 Then
                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' SkipDBHistory = True skips the cache checks and always downloads.
    ''' </summary>
    Public Sub LoadHistory(Optional ByVal SkipDBHistory As Boolean = False)
        If Not SkipDBHistory Then
            If IsVersionHistoryInDB() Then
                If IsVersionHistoryFromDBFresh() Then
                    _HistoryXML = Database.SystemGetString("VersionHistoryXML")
                    History = New COLVersionHistory(_HistoryXML)
                    _ErrText = ""
                    Exit Sub
                End If
            End If
        End If

        ' Only a successful download is written back, so a failed fetch leaves the cached XML and
        ' its timestamp untouched.
        If DownloadHistory() Then
            WriteVersionHistoryInDB()
        End If



    End Sub

    Public Function DownloadHistory() As Boolean
        Dim WebClient As New Net.WebClient
        Try
            _HistoryXML = WebClient.DownloadString("https://downloads.example/pkto3_version_history.xml")
            History = New COLVersionHistory(_HistoryXML)
            _ErrText = ""
            Return True
        Catch ex As Exception
            _HistoryXML = ""
            History = New COLVersionHistory
            ' ErrText carries the failure text for callers, and History becomes an empty list
            ' rather than Nothing so the list properties can still be read.
            _ErrText = Err.Description
            Err.Clear()
            Return False
        End Try
    End Function

    Public Sub WriteVersionHistoryInDB()
        If Not IsNothing(Database) Then
            Database.SystemSet("VersionHistoryXML", _HistoryXML, False)
            Database.SystemSet("VersionHistoryLastUpdate", GetDateStringFromDate(Now), False)
        End If
    End Sub

    Public ReadOnly Property IsVersionUpToDate As Boolean
        Get
            ' Up to date means no history entry is newer than Myversion.
            If ListSince.Count = 0 Then Return True
            Return False
        End Get
    End Property

    Public ReadOnly Property ListSince As List(Of clsVersionHistoryItem)
        Get
            Dim TmpList As New List(Of clsVersionHistoryItem)
            For I = 0 To History.List.Count - 1
                If History.IsVersionSmaller(Myversion, History.List.Item(I).Version) Then
                    TmpList.Add(History.List.Item(I))
                End If
            Next
            Return TmpList
        End Get
    End Property

    Public ReadOnly Property ListBefore As List(Of clsVersionHistoryItem)
        Get
            Dim TmpList As New List(Of clsVersionHistoryItem)
            For I = 0 To History.List.Count - 1
                If History.IsVersionBigger(Myversion, History.List.Item(I).Version) Then
                    TmpList.Add(History.List.Item(I))
                End If
            Next
            Return TmpList
        End Get
    End Property

    Public ReadOnly Property GetVersionAlert
        Get
            For Each Item In History.List
                ' An exact string match, so an entry written as 3.2.15 does not match a Myversion
                ' of 3.2.15.0.
                If Item.Version = Myversion Then Return Item.Alert
            Next
            Return ""
        End Get
    End Property

    Public ReadOnly Property GetVersionNote
        Get
            For Each Item In History.List
                If Item.Version = Myversion Then Return Item.Note
            Next
            Return ""
        End Get
    End Property

End Class

''' <summary>
''' Holds the parsed entries and keeps them in ascending version order after parsing and after each
''' Add.
''' </summary>
Public Class COLVersionHistory
    Private _history As List(Of clsVersionHistoryItem)

    Public ReadOnly Property List As List(Of clsVersionHistoryItem)
        Get
            Return _history
        End Get
    End Property

    Public Sub New()
        _history = New List(Of clsVersionHistoryItem)
    End Sub

    Public Sub New(ByVal HistoryAsXMLString As String)
        _history = New List(Of clsVersionHistoryItem)
        GenerateHistory(HistoryAsXMLString)
    End Sub

    ''' <summary>
    ''' Bubble sort with Count-1 passes over adjacent pairs; it swaps only when the left entry is
    ''' bigger, so equal versions keep their order. ANZ only counts comparisons.
    ''' </summary>
    Private Sub OrderHistoryList()
        Dim ANZ As Integer = 0
        Dim CurVersion As clsVersionHistoryItem
        For I = 0 To _history.Count - 2
            For J = 0 To _history.Count - 2
                ANZ += 1
                If IsVersionBigger(_history(J).Version, _history(J + 1).Version) Then
                    CurVersion = _history(J)
                    _history(J) = _history(J + 1)
                    _history(J + 1) = CurVersion
                End If
            Next
        Next
    End Sub

    Public Sub Add(VersionHistory As clsVersionHistoryItem)
        _history.Add(VersionHistory)
        OrderHistoryList()
    End Sub

    Private Sub GenerateHistory(HistroyAsXMLString As String)

        Dim XMLDoc As New Xml.XmlDocument
        XMLDoc.XmlResolver = Nothing
        Try
            XMLDoc.LoadXml(HistroyAsXMLString)
            ' Any exception while reading nodes, such as a Version node without VersionNo or an
            ' Alert without a text attribute, clears the whole list rather than keeping the
            ' entries read so far.
            Dim NodeList As Xml.XmlNodeList = XMLDoc.DocumentElement.SelectNodes("/Palettenkonto3/History/Version")
            _history.Clear()
            For Each Node As Xml.XmlNode In NodeList
                Dim NewVersionHistory As New clsVersionHistoryItem
                NewVersionHistory.Version = Node.Attributes("VersionNo").Value
                If Node.Attributes("ReleaseDate") IsNot Nothing Then
                    NewVersionHistory.Reldate = Node.Attributes("ReleaseDate").Value
                End If
                If CheckChild(Node, "Alert") Then
                    NewVersionHistory.Alert = Node.SelectSingleNode("Alert").Attributes("text").Value
                End If
                If CheckChild(Node, "Note") Then
                    NewVersionHistory.Note = Node.SelectSingleNode("Note").Attributes("text").Value
                End If
                If CheckChild(Node, "Features") Then
                    Dim FeatureList = Node.SelectNodes("Features/Feature")
                    For Each Feature As Xml.XmlNode In FeatureList
                        NewVersionHistory.Feature.Add(Feature.InnerText)
                    Next
                End If

                _history.Add(NewVersionHistory)
            Next

        Catch ex As Exception
            _history.Clear()
        End Try
        OrderHistoryList()
    End Sub

    Private Function CheckChild(ByVal node As Xml.XmlNode, name As String) As Boolean
        Dim checkNode As Xml.XmlNode = node.SelectSingleNode(name)
        If IsNothing(checkNode) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Compares part by part as integers, so 2.10 is bigger than 2.9; non-numeric parts count as 0.
    ''' When the left side has more parts and the shared parts are equal, it counts as bigger, so
    ''' 1.0.0 against 1.0 gives True. Equal versions give False.
    ''' </summary>
    Public Function IsVersionBigger(VersionToCheck As String, VersionToCheckAgainst As String) As Boolean
        Dim VCA() As String = VersionToCheck.Trim().Split(".")
        Dim VC() As String = VersionToCheckAgainst.Trim().Split(".")
        For I = 0 To VCA.Length - 1
            If VC.Length - 1 < I Then Return True
            Dim CurVersionVCA As Integer = 0
            Dim CurVersionVC As Integer = 0
            If IsNumeric(VCA(I)) Then CurVersionVCA = CInt(VCA(I))
            If IsNumeric(VC(I)) Then CurVersionVC = CInt(VC(I))
            If CurVersionVCA < CurVersionVC Then Return False
            If CurVersionVCA > CurVersionVC Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Only the left side's parts are walked, so a right side with extra parts is not looked at
    ''' beyond them: 1.0 against 1.0.5 gives False here and also from IsVersionBigger.
    ''' </summary>
    Public Function IsVersionSmaller(VersionToCheck As String, VersionToCheckAgainst As String) As Boolean
        Dim VCA() As String = VersionToCheck.Trim().Split(".")
        Dim VC() As String = VersionToCheckAgainst.Trim().Split(".")
        For I = 0 To VCA.Length - 1
            If VC.Length - 1 < I Then Return False
            Dim CurVersionVCA As Integer = 0
            Dim CurVersionVC As Integer = 0
            If IsNumeric(VCA(I)) Then CurVersionVCA = CInt(VCA(I))
            If IsNumeric(VC(I)) Then CurVersionVC = CInt(VC(I))
            If CurVersionVCA < CurVersionVC Then Return True
            If CurVersionVCA > CurVersionVC Then Return False
        Next
        Return False
    End Function

End Class

''' <summary>
''' One history entry. Strings default to empty and Feature to an empty list, so entries without
''' optional nodes read as empty, and Reldate stays as raw attribute text.
''' </summary>
Public Class clsVersionHistoryItem
    Private _version As String = ""
    Private _alert As String = ""
    Private _note As String = ""
    Private _reldate As String = ""
    Private _feature As New List(Of String)

    Public Property Version As String
        Get
            Return _version
        End Get
        Set(value As String)
            _version = value
        End Set
    End Property
    Public Property Alert As String
        Get
            Return _alert
        End Get
        Set(value As String)
            _alert = value
        End Set
    End Property
    Public Property Note As String
        Get
            Return _note
        End Get
        Set(value As String)
            _note = value
        End Set
    End Property
    Public Property Feature As List(Of String)
        Get
            Return _feature
        End Get
        Set(value As List(Of String))
            _feature = value
        End Set
    End Property
    Public Property Reldate As String
        Get
            Return _reldate
        End Get
        Set(value As String)
            _reldate = value
        End Set
    End Property
End Class
