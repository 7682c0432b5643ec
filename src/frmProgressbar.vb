Public Class frmProgressbar

    Private auto_close As Boolean
    Private ParentProgressForm As Form

    ''' <summary>
    ''' Setzt den Balken des Forms
    ''' </summary>
    ''' <param name="Value">Wert der die Länge des Gefüllten Balkens bestimmt</param>
    ''' <param name="MaxValue">Maximaler Wert</param>
    ''' <param name="Text">Infotext</param>
    ''' <param name="ParentFrm">Parent Form, wird deaktiviert</param>
    ''' <param name="WithExitButton">Fenster mit Close Button</param>
    ''' <returns>Richtiger Weiterlauf oder Abbruch vom User</returns>
    Public Function FillProgress(ByVal Value As Decimal, ByVal MaxValue As Decimal,
                                 ByVal Text As String, ByVal ParentFrm As Form,
                                 ByVal WithExitButton As Boolean) As Boolean

        ParentProgressForm = ParentFrm

        ' Only the first call shows the window and disables the parent; later calls just redraw.
        If Not Me.Visible Then

            Me.ControlBox = WithExitButton

            If WithExitButton = False Then
                Me.Cursor = Cursors.WaitCursor
            Else
                Me.Cursor = Cursors.Arrow
            End If
            ParentFrm.Enabled = False
            Me.Show(ParentFrm)


        End If

        Me.Text = Text
        ' Cleared before DoEvents, so only a close during this call reports a cancel.
        auto_close = False

        Dim gr As Graphics = pic_Progress.CreateGraphics()

        ' MaxValue must not be zero. Value 25 of 100 on a 280 pixel wide box fills 70 pixels.
        gr.FillRectangle(Brushes.Blue, 0, 0, Value * (pic_Progress.Width / MaxValue), pic_Progress.Height)
        gr.Dispose()

        ' übergebe Windows die Steuerung, damit sie ihre eigenen internen Angelegenheiten (z.B. interne Meldung "Ich male mich neu") erledigen können. 
        Application.DoEvents()

        If Value = MaxValue Then auto_close = True : Me.Close() : Return True
        ' auto_close is True here only if the user closed the window during DoEvents; then False
        ' is returned.
        If auto_close Then ParentFrm.Enabled = True : ParentFrm.Activate()
        Return Not auto_close
    End Function

    Private Sub frmProgressbar_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ParentProgressForm.Enabled = True
        ParentProgressForm.Activate()
        auto_close = True
    End Sub

    Public Sub Test(ByVal ParentFrm As Form)

        Const max As Long = 100000

        For i As Long = 1 To max

            Dim CanContinue As Boolean

            CanContinue = FillProgress(i, max, "test", ParentFrm, True)

            If CanContinue = False Then MessageBox.Show("User break") : Exit For

            If i = max Then MessageBox.Show("Complete")
        Next
    End Sub


End Class
