<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExpiredLicence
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExpiredLicence))
        Me.lblExpiredLicenceInfo = New System.Windows.Forms.Label()
        Me.btnexit = New System.Windows.Forms.Button()
        Me.tmrCheckDB = New System.Windows.Forms.Timer(Me.components)
        Me.lblUnlockInfo = New System.Windows.Forms.Label()
        Me.pbUnlockProgress = New System.Windows.Forms.ProgressBar()
        Me.tbUsedLicence = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblExpiredLicenceInfo
        '
        Me.lblExpiredLicenceInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpiredLicenceInfo.Location = New System.Drawing.Point(12, 9)
        Me.lblExpiredLicenceInfo.Name = "lblExpiredLicenceInfo"
        Me.lblExpiredLicenceInfo.Size = New System.Drawing.Size(347, 185)
        Me.lblExpiredLicenceInfo.TabIndex = 0
        Me.lblExpiredLicenceInfo.Text = "lblExpiredLicenceInfo"
        '
        'btnexit
        '
        Me.btnexit.Image = CType(resources.GetObject("btnexit.Image"), System.Drawing.Image)
        Me.btnexit.Location = New System.Drawing.Point(267, 359)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.Size = New System.Drawing.Size(89, 46)
        Me.btnexit.TabIndex = 30
        Me.btnexit.UseVisualStyleBackColor = True
        '
        'tmrCheckDB
        '
        Me.tmrCheckDB.Interval = 1000
        '
        'lblUnlockInfo
        '
        Me.lblUnlockInfo.Location = New System.Drawing.Point(9, 359)
        Me.lblUnlockInfo.Name = "lblUnlockInfo"
        Me.lblUnlockInfo.Size = New System.Drawing.Size(252, 46)
        Me.lblUnlockInfo.TabIndex = 31
        Me.lblUnlockInfo.Text = "lblUnlockInfo"
        '
        'pbUnlockProgress
        '
        Me.pbUnlockProgress.Location = New System.Drawing.Point(12, 328)
        Me.pbUnlockProgress.Name = "pbUnlockProgress"
        Me.pbUnlockProgress.Size = New System.Drawing.Size(344, 25)
        Me.pbUnlockProgress.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.pbUnlockProgress.TabIndex = 32
        '
        'tbUsedLicence
        '
        Me.tbUsedLicence.BackColor = System.Drawing.SystemColors.Control
        Me.tbUsedLicence.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbUsedLicence.Location = New System.Drawing.Point(12, 197)
        Me.tbUsedLicence.Multiline = True
        Me.tbUsedLicence.Name = "tbUsedLicence"
        Me.tbUsedLicence.ReadOnly = True
        Me.tbUsedLicence.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tbUsedLicence.Size = New System.Drawing.Size(344, 125)
        Me.tbUsedLicence.TabIndex = 33
        '
        'frmExpiredLicence
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(371, 417)
        Me.Controls.Add(Me.tbUsedLicence)
        Me.Controls.Add(Me.pbUnlockProgress)
        Me.Controls.Add(Me.lblUnlockInfo)
        Me.Controls.Add(Me.btnexit)
        Me.Controls.Add(Me.lblExpiredLicenceInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExpiredLicence"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "_frmExpiredLicence"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblExpiredLicenceInfo As Label
    Friend WithEvents btnexit As Button
    Friend WithEvents tmrCheckDB As Timer
    Friend WithEvents lblUnlockInfo As Label
    Friend WithEvents pbUnlockProgress As ProgressBar
    Friend WithEvents tbUsedLicence As TextBox
End Class
