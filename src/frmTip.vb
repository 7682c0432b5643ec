''' <summary>
''' Der Tipp des Tages: zeigt die Tippbilder tipNNN_Sprache aus den Ressourcen.
''' </summary>
Public Class frmTip

    ''' <summary>
    ''' Nummer des gezeigten Tipps; beim Start wird der in My.Settings.tipstart gemerkte gezeigt.
    ''' </summary>
    Public Property TipNumber As Integer = 1

    Private Tips As New List(Of Integer)

    Private Sub frmTip_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ml.Language_Set(Me)
        Me.Text = ml.getML("frmTip")
        For i As Integer = 1 To 999
            If Not IsNothing(GetTipImage(i)) Then Tips.Add(i)
        Next
        If Tips.Count = 0 Then Me.Close() : Exit Sub
        If Not Tips.Contains(TipNumber) Then TipNumber = Tips(0)
        cb_showtipatstart.Checked = My.Settings.tipstart > 0
        ShowTip()
    End Sub

    Private Function GetTipImage(ByVal Number As Integer) As Image
        Return My.Resources.ResourceManager.GetObject(String.Format("tip{0:000}_{1}", Number, ml.getSavedLang()))
    End Function

    Private Sub ShowTip()
        pb_tip.Image = GetTipImage(TipNumber)
    End Sub

    Private Sub btnnexttip_Click(sender As Object, e As EventArgs) Handles btnnexttip.Click
        TipNumber = Tips((Tips.IndexOf(TipNumber) + 1) Mod Tips.Count)
        ShowTip()
    End Sub

    Private Sub btnprevtip_Click(sender As Object, e As EventArgs) Handles btnprevtip.Click
        TipNumber = Tips((Tips.IndexOf(TipNumber) + Tips.Count - 1) Mod Tips.Count)
        ShowTip()
    End Sub

    Private Sub btnexit_Click(sender As Object, e As EventArgs) Handles btnexit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Mit "beim Start zeigen" beginnt der nächste Start beim folgenden Tipp.
    ''' </summary>
    Private Sub frmTip_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If Tips.Count = 0 Then Exit Sub
        My.Settings.tipstart = IIf(cb_showtipatstart.Checked, Tips((Tips.IndexOf(TipNumber) + 1) Mod Tips.Count), 0)
        My.Settings.Save()
    End Sub
End Class
