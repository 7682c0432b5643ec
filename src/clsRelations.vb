''' <summary>
''' Keeps an in-memory many-to-many map between group keys and element keys of one relation type,
''' loaded from the grouprelations table and written back by Update. Two dictionaries mirror each
''' other, one mapping groups to types and one mapping types to groups, and each add or remove
''' updates both so that either side can act as the parent. RelationMode picks the parent side:
''' GroupIsParent treats group keys as parents and names elements from _AllTypes, and TypeIsParent
''' does the reverse. Load must run before the query methods, because it also fills the name
''' dictionaries they read.
''' </summary>
Public Class clsRelations
    ''' <summary>
    ''' Maps each group key to its list of type keys, and _TypeGroupRel holds the same pairs
    ''' inverted; for example, rows (5, 7) and (5, 9) give {5: [7, 9]} here and {7: [5], 9: [5]}
    ''' there.
    ''' </summary>
    Private _GroupTypeRel As New Dictionary(Of Long, List(Of Long))
    Private _TypeGroupRel As New Dictionary(Of Long, List(Of Long))
    Private _RelationType As RelationTypes = Palettenkonto_v3.RelationTypes.null
    Private _RelationMode As RelationModes = Palettenkonto_v3.RelationModes.GroupIsParent
    Private _AllGroups As New Dictionary(Of Long, String)
    Private _AllTypes As New Dictionary(Of Long, String)
    Private _Changes As Boolean = False
    Public ReadOnly Property Changes() As Boolean
        Get
            Return _Changes
        End Get
    End Property
    Public Property RelationMode() As RelationModes
        Get
            Return _RelationMode
        End Get
        Set(value As RelationModes)
            _RelationMode = value
        End Set
    End Property
    Public ReadOnly Property RelationType() As RelationTypes
        Get
            Return _RelationType
        End Get
    End Property
    Public Sub New(RelationType As RelationTypes)
        _RelationType = RelationType
    End Sub
    ''' <summary>
    ''' Fills _AllGroups with the groups whose type column equals the relation type name; a
    ''' duplicate key in the result would throw from Dictionary.Add.
    ''' </summary>
    Private Sub LoadAllGroups()
        _AllGroups.Clear()
        Dim sql As String = ""
        sql = "SELECT key, name FROM groups WHERE type = '" & RelationType.ToString & "'"
        Dim DT As DataTable = Database.DBSpecial.GetDataset(sql, False).Tables("table")
        If DT.Rows.Count > 0 Then
            For i = 0 To DT.Rows.Count - 1
                _AllGroups.Add(DT.Rows(i).Item("key"), DT.Rows(i).Item("name").ToString)
            Next
        End If
        DT = Nothing
    End Sub
    Private Sub LoadAllTypes()
        _AllTypes.Clear()
        Dim sql As String = ""
        ' Only tp, lt and ug have a source table; for any other type _AllTypes stays empty after
        ' the Clear above, so no element or type parent gets a name.
        Select Case RelationType
            Case Palettenkonto_v3.RelationTypes.tp
                ' Rows with a nonzero killed value are left out, so relations that point at them
                ' have no name and are skipped by GetElementsInParent.
                sql = "SELECT key, kurzbez AS name FROM tauschpartner WHERE killed = 0 ORDER BY name"
            Case Palettenkonto_v3.RelationTypes.lt
                sql = "SELECT key, kurzbez AS name FROM ladungstraeger WHERE killed = 0 ORDER BY name"
            Case Palettenkonto_v3.RelationTypes.ug
                sql = "SELECT key, benutzername AS name FROM benutzer ORDER BY name"
            Case Else
                Exit Sub
        End Select
        Dim DT As DataTable = Database.DBSpecial.GetDataset(sql, False).Tables("table")
        If DT.Rows.Count > 0 Then
            For i = 0 To DT.Rows.Count - 1
                _AllTypes.Add(DT.Rows(i).Item("key"), DT.Rows(i).Item("name").ToString)
            Next
        End If
        DT = Nothing
    End Sub
    Public Sub Load()
        Dim sql As String = ""
        sql = "SELECT group_key, type_key FROM grouprelations WHERE type = '" & RelationType.ToString & "'"
        Dim DT As DataTable = Database.DBSpecial.GetDataset(sql, False).Tables("table")
        If DT.Rows.Count > 0 Then
            For i = 0 To DT.Rows.Count - 1
                ' Each row is added to both maps without a duplicate check, so a pair stored twice
                ' appears twice in the lists.
                Dim group_key As Long = CInt(DT.Rows(i).Item("group_key"))
                Dim type_key As Long = CInt(DT.Rows(i).Item("type_key"))
                If Not _GroupTypeRel.ContainsKey(group_key) Then
                    Dim LI As New List(Of Long)
                    LI.Add(type_key)
                    _GroupTypeRel.Add(group_key, LI)
                Else
                    _GroupTypeRel(group_key).Add(type_key)
                End If
                If Not _TypeGroupRel.ContainsKey(type_key) Then
                    Dim LI As New List(Of Long)
                    LI.Add(group_key)
                    _TypeGroupRel.Add(type_key, LI)
                Else
                    _TypeGroupRel(type_key).Add(group_key)
                End If
            Next
        End If
        DT = Nothing
        ' The name dictionaries depend on RelationType and not on RelationMode, so changing the
        ' mode later needs no reload.
        LoadAllGroups()
        LoadAllTypes()
    End Sub
    ''' <summary>
    ''' Replaces all stored rows of this relation type with the pairs now in _GroupTypeRel;
    ''' _TypeGroupRel holds the same pairs, so it is not written. When InTransaction is False the
    ''' work is bracketed by Database.Transaction calls, and a caller passing True is expected to
    ''' supply its own. Any exception yields False instead of propagating.
    ''' </summary>
    Public Function Update(Optional ByVal InTransaction As Boolean = False) As Boolean
        Try
            Dim sql As String = ""
            If Not InTransaction Then Database.Transaction(True, False)
            sql = "DELETE FROM grouprelations WHERE type = '" & RelationType.ToString & "'"
            Database.DBSpecial.ExecuteNonQuery(sql, -1, True, True)
            For Each gk As KeyValuePair(Of Long, List(Of Long)) In _GroupTypeRel
                Dim group_key As Long = gk.Key
                For Each tk As Long In gk.Value
                    Dim type_key As Long = tk
                    sql = "INSERT INTO grouprelations (type, group_key, type_key) VALUES ('" & RelationType.ToString & "', " & group_key & ", " & type_key & ")"
                    Database.DBSpecial.ExecuteNonQuery(sql, -1, True, True)
                Next
            Next
            If Not InTransaction Then Database.Transaction(False, False)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function getParentName(Parent_key As Long) As String
        ' Looks the parent key up in the name dictionary that matches the mode and returns an
        ' empty string for an unknown key.
        Dim lstWork As Dictionary(Of Long, String) = IIf(RelationMode = Palettenkonto_v3.RelationModes.GroupIsParent, _AllGroups, _AllTypes)
        If lstWork.ContainsKey(Parent_key) Then
            Return lstWork(Parent_key)
        Else
            Return ""
        End If
    End Function
    Public Function GetElementsInParent(Parent_key As Long) As List(Of clsElement)
        Dim lstWork As Dictionary(Of Long, List(Of Long)) = IIf(RelationMode = Palettenkonto_v3.RelationModes.GroupIsParent, _GroupTypeRel, _TypeGroupRel)
        Dim lstAF As Dictionary(Of Long, String) = IIf(RelationMode = Palettenkonto_v3.RelationModes.GroupIsParent, _AllTypes, _AllGroups)
        Dim out As New List(Of clsElement)
        If lstWork.ContainsKey(Parent_key) Then
            For Each E As Long In lstWork(Parent_key)
                ' Elements without a name entry are dropped, so the result can be shorter than the
                ' stored relation list.
                If lstAF.ContainsKey(E) Then
                    Dim Element As New clsElement(E, lstAF(E))
                    out.Add(Element)
                End If
            Next
        Else

        End If
        Return out
    End Function
    ''' <summary>
    ''' Returns every named element that is not linked to the parent, and every named element when
    ''' the parent has no entry. Example: under GroupIsParent, with _GroupTypeRel {5: [7, 9]} and
    ''' _AllTypes keys 7, 9 and 11, parent 5 yields only 11.
    ''' </summary>
    Public Function GetElementsNotInParent(Parent_key As Long) As List(Of clsElement)
        Dim lstWork As Dictionary(Of Long, List(Of Long)) = IIf(RelationMode = Palettenkonto_v3.RelationModes.GroupIsParent, _GroupTypeRel, _TypeGroupRel)
        Dim lstAF As Dictionary(Of Long, String) = IIf(RelationMode = Palettenkonto_v3.RelationModes.GroupIsParent, _AllTypes, _AllGroups)
        Dim out As New List(Of clsElement)
        For Each E As Long In lstAF.Keys
            Dim Element As clsElement = Nothing
            If lstWork.ContainsKey(Parent_key) Then
                If Not lstWork(Parent_key).Contains(E) Then
                    Element = New clsElement(E, lstAF(E))
                End If
            Else
                Element = New clsElement(E, lstAF(E))
            End If
            If Not IsNothing(Element) Then out.Add(Element)
        Next
        Return out
    End Function
    ''' <summary>
    ''' Expects both keys to have entries in their maps, as they do for any pair listed by
    ''' GetElementsInParent; a key with no entry throws KeyNotFoundException. An emptied list stays
    ''' in its map.
    ''' </summary>
    Public Sub KillElementFromParent(Parent_key As Long, Element_key As Long)
        Dim lstWork As Dictionary(Of Long, List(Of Long)) = IIf(RelationMode = Palettenkonto_v3.RelationModes.GroupIsParent, _GroupTypeRel, _TypeGroupRel)
        If lstWork(Parent_key).Contains(Element_key) Then lstWork(Parent_key).Remove(Element_key)
        Dim lstOther As Dictionary(Of Long, List(Of Long)) = IIf(RelationMode = Palettenkonto_v3.RelationModes.GroupIsParent, _TypeGroupRel, _GroupTypeRel)
        If lstOther(Element_key).Contains(Parent_key) Then lstOther(Element_key).Remove(Parent_key)
        _Changes = True
    End Sub
    ''' <summary>
    ''' Adds the pair to both maps, creating a list on first use and skipping a pair that is already
    ''' present, so repeated calls leave a single entry.
    ''' </summary>
    Public Sub AddElementToParent(Parent_key As Long, Element_key As Long)
        Dim lstWork As Dictionary(Of Long, List(Of Long)) = IIf(RelationMode = Palettenkonto_v3.RelationModes.GroupIsParent, _GroupTypeRel, _TypeGroupRel)
        If lstWork.ContainsKey(Parent_key) Then
            If Not lstWork(Parent_key).Contains(Element_key) Then lstWork(Parent_key).Add(Element_key)
        Else
            Dim LI As New List(Of Long)
            LI.Add(Element_key)
            lstWork.Add(Parent_key, LI)
        End If
        Dim lstOther As Dictionary(Of Long, List(Of Long)) = IIf(RelationMode = Palettenkonto_v3.RelationModes.GroupIsParent, _TypeGroupRel, _GroupTypeRel)
        If lstOther.ContainsKey(Element_key) Then
            If Not lstOther(Element_key).Contains(Parent_key) Then lstOther(Element_key).Add(Parent_key)
        Else
            Dim LI As New List(Of Long)
            LI.Add(Parent_key)
            lstOther.Add(Element_key, LI)
        End If
        _Changes = True
    End Sub
End Class
