' Base for collections of named group elements, holding the list itself, the keys of removed
' stored elements and a change flag. Add and RemoveData both set DataChanged, whose setter raises
' DataHasChanged. Derived classes fill Groupelements and read iErasedKeys when writing back.
Option Strict On

Public MustInherit Class clsCOLGruppenelemete

    Public Event DataHasChanged()
    Public Groupelements As New List(Of clsGruppenelement)
    ''' <summary>
    ''' Only RemoveData adds here, and only nonzero keys; a VB Collection keeps duplicates, so the
    ''' same key removed twice is listed twice.
    ''' </summary>
    Protected iErasedKeys As New Collection
    Private bDataChanged As Boolean = False
    ''' <summary>
    ''' Stays null unless the constructor is given another type.
    ''' </summary>
    Private eType As Elementtypes = Elementtypes.null

    Public ReadOnly Property Type As Elementtypes
        Get
            Return Me.eType
        End Get
    End Property
    Public Property DataChanged As Boolean
        Get
            Return bDataChanged
        End Get
        Set(ByVal value As Boolean)
            bDataChanged = value
            ' Raised on every assignment, even when the value does not change.
            RaiseEvent DataHasChanged()
        End Set
    End Property

    Public Sub New(Type As Elementtypes)
        MyBase.New
        Me.eType = Type
    End Sub
    ''' <summary>
    ''' Key 0 means the element is not yet stored; WithChanged True marks it for writing, while
    ''' loaders pass False.
    ''' </summary>
    Friend Sub Add(Name As String, Optional Key As Long = 0, Optional WithChanged As Boolean = False, Optional Parent As clsParent = Nothing)
        Dim Gel As New clsGruppenelement

        Gel.Key = Key
        Gel.name = Name
        Gel.changed = WithChanged
        Gel.Parent = Parent
        Me.Groupelements.Add(Gel)
        Gel = Nothing
        ' Set even for elements loaded from the database.
        Me.DataChanged = True
    End Sub

    Friend Sub RemoveData(Item As clsGruppenelement)
        ' An element with Key 0 was never stored, so it is only dropped from the list.
        If Item.Key <> 0 Then Me.iErasedKeys.Add(Item.Key)
        Me.Groupelements.Remove(Item)
        Me.DataChanged = True
    End Sub
    ''' <summary>
    ''' Linear scan with exact string comparison.
    ''' </summary>
    Public Function ContainsName(Name As String) As Boolean
        For Each Item In Me.Groupelements
            If Item.name = Name Then Return True
        Next
        Return False
    End Function
    Public Function GetElementByName(name As String) As clsGruppenelement
        For Each gruppenelement In Me.Groupelements
            If gruppenelement.name = name Then
                Return gruppenelement
            End If
        Next
        ' Nothing when no element has that name.
        Return Nothing
    End Function

End Class


''' <summary>
''' One group entry: Key 0 means not stored, changed marks it for UPDATE or INSERT, Parent
''' optionally carries its relation keys.
''' </summary>
Public Class clsGruppenelement
    Public Property name As String
    Public Key As Long
    Public changed As Boolean
    Public Parent As clsParent
End Class
