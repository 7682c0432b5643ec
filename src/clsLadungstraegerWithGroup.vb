''' <summary>
''' Extends clsLadungstraeger with a clsParent of ParentType type and ElementType lt holding the
''' group keys related to this record; Load refills it after a successful base load, Update writes
''' it after a successful base update.
''' </summary>
Public Class clsLadungstraegerWithGroup
    Inherits clsLadungstraeger

    ''' <summary>
    ''' Built with whatever key the record has at construction; Load replaces it once a record is
    ''' loaded.
    ''' </summary>
    Friend Groups As New clsParent(Me.key, ParentTypes.type, Elementtypes.lt)

    Public Overloads Function Load(key As Integer) As Boolean
        If MyBase.Load(key) = True Then
            ' A fresh instance discards any key edits made before the load.
            Me.Groups = New clsParent(Me.key, ParentTypes.type, Elementtypes.lt)
            Groups.LoadElements()
        Else
            Return False
        End If
        Return True
    End Function
    Public Overloads Function Update()
        If MyBase.Update(False) Then
            If Not IsNothing(Groups) Then
                ' The key is copied just before writing, so relations are stored under the
                ' record's key as it is after the base update.
                Groups.ParentKey = Me.key
                Groups.WriteToDB(False)
            End If
            Return True
        Else
            Return False
        End If
    End Function

End Class
