''' <summary>
''' Holds a list of integer keys plus a flag that AddKey and RemoveKey set and nothing here clears,
''' which clsParent uses to decide whether relations need writing.
''' </summary>
Public MustInherit Class clsElementKeys
    Private eType As Elementtypes = Elementtypes.null
    Public colInKey As New List(Of Integer)
    Public colInKeyHasChanged As Boolean = False

    Public Property ElementType As Elementtypes
        Get
            Return eType
        End Get
        Set(value As Elementtypes)
            eType = value
        End Set
    End Property

    Public Sub AddKey(Key As Integer)
        ' Duplicates are kept.
        colInKey.Add(Key)
        colInKeyHasChanged = True
    End Sub
    Public Sub RemoveKey(Key As Integer)
        ' Remove returns True while a copy remains, so every occurrence goes, e.g. [3, 5, 3]
        ' without 3 becomes [5]; the flag is set even if the key was absent.
        While colInKey.Remove(Key)
        End While
        colInKeyHasChanged = True
    End Sub
    Public Sub RemoveAllKeys()
        ' Each pass removes all copies of the first key, so the loop ends; an empty list leaves
        ' the flag untouched.
        Do While (Me.colInKey.Count > 0)
            Me.RemoveKey(Me.colInKey.Item(0))
        Loop
    End Sub
End Class
