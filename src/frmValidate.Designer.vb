<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmValidate
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmValidate))
        Me.btnexit = New System.Windows.Forms.Button()
        Me.btnok = New System.Windows.Forms.Button()
        Me.lbl_validatebemerkung = New System.Windows.Forms.Label()
        Me.tbbemerkung = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btnexit
        '
        Me.btnexit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnexit.Image = CType(resources.GetObject("btnexit.Image"), System.Drawing.Image)
        Me.btnexit.Location = New System.Drawing.Point(360, 154)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.Size = New System.Drawing.Size(89, 46)
        Me.btnexit.TabIndex = 2
        Me.btnexit.UseVisualStyleBackColor = True
        '
        'btnok
        '
        Me.btnok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnok.Image = CType(resources.GetObject("btnok.Image"), System.Drawing.Image)
        Me.btnok.Location = New System.Drawing.Point(265, 154)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(89, 46)
        Me.btnok.TabIndex = 1
        Me.btnok.UseVisualStyleBackColor = True
        '
        'lbl_validatebemerkung
        '
        Me.lbl_validatebemerkung.Location = New System.Drawing.Point(12, 9)
        Me.lbl_validatebemerkung.Name = "lbl_validatebemerkung"
        Me.lbl_validatebemerkung.Size = New System.Drawing.Size(234, 20)
        Me.lbl_validatebemerkung.TabIndex = 40
        Me.lbl_validatebemerkung.Text = "lbl_validatebemerkung"
        '
        'tbbemerkung
        '
        Me.tbbemerkung.Location = New System.Drawing.Point(12, 32)
        Me.tbbemerkung.Multiline = True
        Me.tbbemerkung.Name = "tbbemerkung"
        Me.tbbemerkung.Size = New System.Drawing.Size(437, 116)
        Me.tbbemerkung.TabIndex = 0
        '
        'frmValidate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(461, 209)
        Me.Controls.Add(Me.tbbemerkung)
        Me.Controls.Add(Me.lbl_validatebemerkung)
        Me.Controls.Add(Me.btnexit)
        Me.Controls.Add(Me.btnok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmValidate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmValidate"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnexit As Button
    Friend WithEvents btnok As Button
    Friend WithEvents lbl_validatebemerkung As Label
    Friend WithEvents tbbemerkung As TextBox
End Class
