''' <summary>
''' Copies three caller-set info strings into labels on Load and removes each keyboard tab whose
''' picture box has no image, so set the fields and images before the form is shown.
''' </summary>
Public Class frmBMP

    Public username As String

    Public InfoText1 As String = ""
    Public InfoText2 As String = ""
    Public Infotext3 As String = ""


    Private Sub frmBMP_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ml.Language_Set(Me)
        Me.Text = ml.getML("frmBMP", username)

        lblqrinfo.Text = Me.InfoText1
        lblkbrd1info.Text = Me.InfoText2
        lblkbrd2info.Text = Me.Infotext3

        ' Each tab is checked on its own, so either keyboard tab can be removed while the other
        ' stays.
        If IsNothing(pic_kb1.Image) = True Then
            tabActSelect.TabPages.Remove(tp_actkb1)
        End If

        If IsNothing(pic_kb2.Image) = True Then
            tabActSelect.TabPages.Remove(tp_actkb2)
        End If

    End Sub

End Class
