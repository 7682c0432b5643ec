''' <summary>
''' Extends clsTauschpartner with a group list held in a clsParent, which Load refreshes after the
''' base record loads and Update writes after the base record is saved.
''' </summary>
Public Class clsTauschpartnerWithGroup
    Inherits clsTauschpartner
    Friend Groups As New clsParent(key, ParentTypes.type, Elementtypes.tp)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Function Load(key As Integer) As Boolean
        If MyBase.Load(key) Then
            ' Rebuilt with the loaded key, since the field initializer used the key present at
            ' construction.
            Groups = New clsParent(Me.key, ParentTypes.type, Elementtypes.tp)
            Groups.LoadElements()
        Else
            Return False
        End If
        Return True
    End Function

    Public Overloads Function Update()

        If Update(False) Then
            If Not IsNothing(Groups) Then
                Groups.ParentKey = key
                Groups.WriteToDB(False)
            End If
            Return True
        Else
            Return False
        End If
    End Function

End Class
