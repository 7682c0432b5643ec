''' <summary>
''' Presents one parent key's view of a shared clsRelations by setting the relation mode there at
''' construction and then forwarding every list, add and remove call with its stored parent key.
''' InElements and OutElements rebuild fresh lists on each read, so changes made through AddElement
''' or KillElement appear on the next read. All relation state lives in clsRelations, and this class
''' keeps only the parent key and the reference.
''' </summary>
Public Class clsParent2
    Private _allRelations As clsRelations
    Private _ParentKey As Long
    Public Property ParentKey() As Long
        Get
            Return _ParentKey
        End Get
        Set(value As Long)
            _ParentKey = value
        End Set
    End Property
    ''' <summary>
    ''' Returns a localised caption only for the ug relation type; any other type or mode returns an
    ''' empty string without a lookup.
    ''' </summary>
    Public Function ParentBezeichnung() As String
        Dim ml As String = ""
        Select Case _allRelations.RelationMode
            Case Palettenkonto_v3.RelationModes.GroupIsParent
                Select Case _allRelations.RelationType
                    Case Palettenkonto_v3.RelationTypes.ug
                        ml = "groupInfoGUG"
                    Case Else
                        Return ""
                End Select
            Case Palettenkonto_v3.RelationModes.TypeIsParent
                Select Case _allRelations.RelationType
                    Case Palettenkonto_v3.RelationTypes.ug
                        ml = "groupInfoUG"
                    Case Else
                        Return ""
                End Select
            Case Else
                Return ""
        End Select
        Return Init.ml.getML(ml)
    End Function
    Public ReadOnly Property ParentName() As String
        Get
            Return _allRelations.getParentName(_ParentKey)
        End Get
    End Property
    Public ReadOnly Property InElements() As List(Of clsElement)
        Get
            Return GetElementsIn()
        End Get
    End Property
    Public ReadOnly Property OutElements() As List(Of clsElement)
        Get
            Return GetElementsNotIn()
        End Get
    End Property
    Public Sub New(ParentKey As Long, RelationMode As RelationModes, AllRelations As clsRelations)
        _allRelations = AllRelations
        ' The mode is written into the shared clsRelations, so the most recently constructed
        ' clsParent2 decides the mode for every holder of that instance.
        _allRelations.RelationMode = RelationMode
        _ParentKey = ParentKey
    End Sub
    Public Function GetElementsIn() As List(Of clsElement)
        Return _allRelations.GetElementsInParent(_ParentKey)
    End Function
    Public Function GetElementsNotIn() As List(Of clsElement)
        Return _allRelations.GetElementsNotInParent(_ParentKey)
    End Function
    Public Sub KillElement(Element_key As Long)
        _allRelations.KillElementFromParent(_ParentKey, Element_key)
    End Sub
    Public Sub AddElement(Element_key As Long)
        _allRelations.AddElementToParent(_ParentKey, Element_key)
    End Sub
End Class
