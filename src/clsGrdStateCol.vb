''' <summary>
''' Holds saved column layouts for data grids, with one clsGrdState per lower-cased grid name. Init
''' clears the collection, loads the built-in defaults from a resource, and then loads the current
''' user's stored settings. Because AddColStates replaces an existing entry, a stored setting
''' overrides the default for the same grid. Each setting string lists columns as
''' "name,displayIndex,width,visible" separated by ";", optionally followed by "|" and
''' "sortColumn,order".
''' </summary>
Public Class clsGrdStateCol
    Private _GridStateList As Dictionary(Of String, clsGrdState)
    Default Public ReadOnly Property Item(ByVal GridName As String) As Object
        Get
            ' Lookup lower-cases the name and returns Nothing for an unknown grid.
            GridName = GridName.ToLower
            If _GridStateList.ContainsKey(GridName) Then
                Return _GridStateList(GridName)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Sub New()
        _GridStateList = New Dictionary(Of String, clsGrdState)
    End Sub

    Public Sub Init()
        'defaults einlesen
        _GridStateList.Clear()
        GetDefaultSettings()
        GetDBSettings()

    End Sub

    Public Sub GetDBSettings()
        For Each keyValPair As KeyValuePair(Of String, String) In Database.SystemSettings
            ' Reads only keys that begin with "grd" and end with the current user's key suffix.
            ' The grid name is the part before the first "|".
            If keyValPair.Key.ToLower.StartsWith("grd") And keyValPair.Key.ToLower.EndsWith("|benutzerkey_" & Database.DBBenutzer.key) Then
                Dim fullName As String = Split(keyValPair.Key, "|")(0).ToLower
                AddColStates(fullName, keyValPair.Value)
            End If
        Next

    End Sub
    Public Sub GetDefaultSettings()
        ' Each resource line has the form "gridname~settings", and lines are split on CRLF.
        Dim lines() As String = Split(My.Resources.grd_default_values, vbCrLf)
        For i = 0 To lines.Length - 1
            Dim settingParts() As String = Split(lines(i), "~")
            Dim fullname As String = settingParts(0).ToLower
            AddColStates(fullname, settingParts(1))
        Next
    End Sub
    Public Sub AddColStates(ByVal GridName As String, SettingString As String)
        GridName = GridName.ToLower
        Dim FixedSettings() As String = Split(SettingString, "|")
        Dim newGrdState As New clsGrdState(GridName)
        'coldata
        If FixedSettings.Length > 0 Then
            'einzelschleife columns
            Dim ColStates() As String = Split(FixedSettings(0), ";")
            For iCols = 0 To ColStates.Length - 1
                Dim ColState As New clsColState
                ColState.ColName = ColStates(iCols).Split(",")(0)
                ' Fields are read by position: 0 is the name, 1 the display index, 2 the width and
                ' 3 the visibility. Val turns non-numeric text into 0.
                ColState.ColWidth = Val(ColStates(iCols).Split(",")(2))
                ColState.ColVisible = ColStates(iCols).Split(",")(3)
                ColState.ColDisplayIndex = Val(ColStates(iCols).Split(",")(1))
                newGrdState.ColStateList.Add(ColState.ColName, ColState)

            Next
        End If

        If FixedSettings.Length > 1 Then
            'Sortierung
            Dim SortState() As String = Split(FixedSettings(1), ",")
            newGrdState.ColSortColName = SortState(0)
            ' A sort order of "2" means descending, and any other value means ascending.
            newGrdState.ColSortColOrder = IIf(SortState(1) = "2", System.ComponentModel.ListSortDirection.Descending, System.ComponentModel.ListSortDirection.Ascending)
        End If
        ' Replacing rather than adding lets a later call for the same grid override an earlier
        ' one.
        RemoveColStates(GridName)
        _GridStateList.Add(GridName, newGrdState)
    End Sub
    Public Sub RemoveColStates(ByVal GridName As String)
        GridName = GridName.ToLower
        If _GridStateList.ContainsKey(GridName) Then
            _GridStateList.Remove(GridName)
        End If
    End Sub

    Public Function Contains(ByVal GridName) As Boolean
        GridName = GridName.ToLower
        If _GridStateList.ContainsKey(GridName) Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
