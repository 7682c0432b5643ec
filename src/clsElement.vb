''' <summary>
''' Holds one key and display name pair; clsRelations creates these when it lists the elements
''' inside or outside a parent, taking each name from its lookup dictionaries.
''' </summary>
Public Class clsElement
    Private _Name As String
    Private _Key As Long
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property
    Public Property Key() As Long
        Get
            Return _Key
        End Get
        Set(value As Long)
            _Key = value
        End Set
    End Property
    Public Sub New(Key As Long, Name As String)
        _Key = Key
        _Name = Name
    End Sub
End Class
