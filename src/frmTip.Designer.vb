<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTip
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pb_tip = New System.Windows.Forms.PictureBox()
        Me.btnprevtip = New System.Windows.Forms.Button()
        Me.btnnexttip = New System.Windows.Forms.Button()
        Me.btnexit = New System.Windows.Forms.Button()
        Me.cb_showtipatstart = New System.Windows.Forms.CheckBox()
        CType(Me.pb_tip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pb_tip
        '
        Me.pb_tip.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pb_tip.Location = New System.Drawing.Point(12, 12)
        Me.pb_tip.Name = "pb_tip"
        Me.pb_tip.Size = New System.Drawing.Size(560, 360)
        Me.pb_tip.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pb_tip.TabStop = False
        '
        'btnprevtip
        '
        Me.btnprevtip.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnprevtip.Image = Global.Palettenkonto_v3.My.Resources.Resources.arrow_180
        Me.btnprevtip.Location = New System.Drawing.Point(12, 382)
        Me.btnprevtip.Name = "btnprevtip"
        Me.btnprevtip.Size = New System.Drawing.Size(40, 30)
        Me.btnprevtip.TabIndex = 1
        '
        'btnnexttip
        '
        Me.btnnexttip.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnnexttip.Image = Global.Palettenkonto_v3.My.Resources.Resources.arrow
        Me.btnnexttip.Location = New System.Drawing.Point(58, 382)
        Me.btnnexttip.Name = "btnnexttip"
        Me.btnnexttip.Size = New System.Drawing.Size(40, 30)
        Me.btnnexttip.TabIndex = 0
        '
        'cb_showtipatstart
        '
        Me.cb_showtipatstart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cb_showtipatstart.AutoSize = True
        Me.cb_showtipatstart.Location = New System.Drawing.Point(110, 389)
        Me.cb_showtipatstart.Name = "cb_showtipatstart"
        Me.cb_showtipatstart.TabIndex = 2
        '
        'btnexit
        '
        Me.btnexit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnexit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnexit.Image = Global.Palettenkonto_v3.My.Resources.Resources.cross
        Me.btnexit.Location = New System.Drawing.Point(532, 382)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.Size = New System.Drawing.Size(40, 30)
        Me.btnexit.TabIndex = 3
        '
        'frmTip
        '
        Me.CancelButton = Me.btnexit
        Me.ClientSize = New System.Drawing.Size(584, 421)
        Me.Controls.Add(Me.pb_tip)
        Me.Controls.Add(Me.btnprevtip)
        Me.Controls.Add(Me.btnnexttip)
        Me.Controls.Add(Me.cb_showtipatstart)
        Me.Controls.Add(Me.btnexit)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTip"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.pb_tip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pb_tip As System.Windows.Forms.PictureBox
    Friend WithEvents btnprevtip As System.Windows.Forms.Button
    Friend WithEvents btnnexttip As System.Windows.Forms.Button
    Friend WithEvents btnexit As System.Windows.Forms.Button
    Friend WithEvents cb_showtipatstart As System.Windows.Forms.CheckBox
End Class
