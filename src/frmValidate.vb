' Edits the remark of a validation record before a set of movements is validated. The caller must
' assign valid and bewegung_keys before the form loads. The text box writes straight into
' valid.bemerkung through data binding. OK saves the record before marking the movements, so a
' failed save leaves them untouched.
Option Strict On
Option Explicit On
Option Infer On

Public Class frmValidate

    Public bewegung_keys As List(Of Integer)

    Public valid As clsValidate

    Private Sub btnexit_Click(sender As Object, e As EventArgs) Handles btnexit.Click
        Me.Close()
    End Sub

    Private Sub frmValidate_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub frmValidate_Load(sender As Object, e As EventArgs) Handles Me.Load
        ml.Language_Set(Me)

        If valid.key = 0 Then
            'Nüscht
        Else

        End If

        tbbemerkung.DataBindings.Add("Text", valid, "bemerkung", True, DataSourceUpdateMode.OnPropertyChanged)

    End Sub

    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click

        If valid.Update(False) Then
            valid.ValidateBewegungen(bewegung_keys, False)
            Me.Close()
        Else
            MessageBox.Show(ml.getML("message002"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub
End Class
