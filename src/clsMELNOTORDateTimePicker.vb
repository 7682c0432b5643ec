' Extends DateTimePicker so that, while it has focus, each value change sends a Right arrow and
' moves to the next date part, letting a whole date be typed in one go.
Imports System
Imports System.Windows.Forms

Public Class clsMELNOTORDateTimePicker
    Inherits DateTimePicker

    Private _AutoSkip As Boolean = True

    Private Sub MyBase_CloseUp(ByVal sender As Object, ByVal e As EventArgs) Handles Me.CloseUp
        _AutoSkip = True
    End Sub

    Private Sub MyBase_DropDown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.DropDown
        _AutoSkip = False
    End Sub

    Private Sub MyBase_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ValueChanged
        If Not (Me.Focused = True) Then
            Exit Sub
        End If

        If _AutoSkip = True Then
            SendKeys.Send("{Right}")
        End If
    End Sub

    Private Sub MyBase_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' Stepping with Up or Down, or picking from the open calendar, turns skipping off so
            ' the cursor stays on the same part.
            Case Keys.Up, Keys.Down
                _AutoSkip = False
            Case Else
                _AutoSkip = True
        End Select
    End Sub

End Class
