''' <summary>
''' Builds a fixed-size information dialog entirely in code: a one-column auto-sizing table stacks
''' the title, the text, an optional PostgreSQL note and a button row, and the form sizes itself
''' around that table. All texts come from ml.getML. The OK button closes the dialog, and the other
''' button opens a help page and reports any failure in a message box.
''' </summary>
Public Class frmWebbestInfo
    Private ReadOnly tlpInhalt As New TableLayoutPanel()
    Private ReadOnly lblTitel As New Label()
    Private ReadOnly lblText As New Label()
    Private ReadOnly lblPostgres As New Label()
    Private ReadOnly flpKnoepfe As New FlowLayoutPanel()
    Private WithEvents btnMehr As New Button()
    Private WithEvents btnOk As New Button()

    Public Sub New(mitPostgresHinweis As Boolean)
        SuspendLayout()
        AutoScaleDimensions = New SizeF(6.0F, 13.0F)
        AutoScaleMode = AutoScaleMode.Font

        Const maximale_Breite = 440
        ' A MaximumSize height of 0 leaves the height unbounded, so texts wrap at 440 pixels and
        ' grow downward.
        For Each oneLabel In {lblTitel, lblText, lblPostgres}
            oneLabel.AutoSize = True
            oneLabel.MaximumSize = New Size(maximale_Breite, 0)
            oneLabel.Margin = New Padding(0, 0, 0, 12)
        Next

        lblTitel.Font = New Font(Font, FontStyle.Bold)
        lblTitel.Text = ml.getML("webbest_info_titel")

        lblText.Text = ml.getML("webbest_info_text")

        btnMehr.Text = ml.getML("webbest_info_mehr")
        btnOk.Text = ml.getML("ok")
        btnOk.DialogResult = DialogResult.OK
        For Each oneButton In {btnOk, btnMehr}
            oneButton.AutoSize = True
            oneButton.MinimumSize = New Size(90, 28)
            oneButton.UseVisualStyleBackColor = True
        Next

        ' Right-to-left flow places btnOk, which is added first, at the right edge with btnMehr to
        ' its left.
        flpKnoepfe.FlowDirection = FlowDirection.RightToLeft
        flpKnoepfe.AutoSize = True
        flpKnoepfe.AutoSizeMode = AutoSizeMode.GrowAndShrink
        flpKnoepfe.Anchor = AnchorStyles.Right
        flpKnoepfe.Margin = New Padding(0)
        flpKnoepfe.Controls.Add(btnOk)
        flpKnoepfe.Controls.Add(btnMehr)

        tlpInhalt.ColumnCount = 1
        tlpInhalt.AutoSize = True
        tlpInhalt.AutoSizeMode = AutoSizeMode.GrowAndShrink
        tlpInhalt.Location = New Point(12, 12)
        tlpInhalt.Margin = New Padding(0)
        tlpInhalt.GrowStyle = TableLayoutPanelGrowStyle.AddRows
        tlpInhalt.Controls.Add(lblTitel)
        tlpInhalt.Controls.Add(lblText)
        ' Without the flag lblPostgres is never added, and the table holds three rows instead of
        ' four.
        If mitPostgresHinweis Then
            lblPostgres.Text = ml.getML("webbest_info_pg")
            tlpInhalt.Controls.Add(lblPostgres)
        End If
        tlpInhalt.Controls.Add(flpKnoepfe)

        Controls.Add(tlpInhalt)
        Text = ml.getML("webbest_info_titel")
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink
        ' The right and bottom padding match the table's 12-pixel offset, so the auto-sized form
        ' keeps equal margins on all sides.
        Padding = New Padding(0, 0, 12, 12)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowIcon = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent

        ' Enter and Escape both trigger btnOk, so the dialog always closes with DialogResult.OK.
        AcceptButton = btnOk
        CancelButton = btnOk
        ActiveControl = btnOk
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Private Sub btnMehr_Click(sender As Object, e As EventArgs) Handles btnMehr.Click
        Const url = "https://produkt-hilfe.example/web-bestaetigungen/"
        ' A failure to launch is shown in an information box that includes the address, instead of
        ' being thrown.
        Try
            Process.Start(url)
        Catch ex As Exception
            MessageBox.Show(Me, ml.getML("webbest_info_linkfehler", url), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
End Class
