<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplashScreen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    Friend WithEvents MainLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DetailsLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.DetailsLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.llblMail = New System.Windows.Forms.LinkLabel()
        Me.Version = New System.Windows.Forms.Label()
        Me.Copyright = New System.Windows.Forms.Label()
        Me.llblWeb = New System.Windows.Forms.LinkLabel()
        Me.lblInfo1 = New System.Windows.Forms.Label()
        Me.llblInfo2 = New System.Windows.Forms.LinkLabel()
        Me.lblAuthor = New System.Windows.Forms.Label()
        Me.lblInfo3 = New System.Windows.Forms.Label()
        Me.llblInfo4 = New System.Windows.Forms.LinkLabel()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.MainLayoutPanel.SuspendLayout()
        Me.DetailsLayoutPanel.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainLayoutPanel
        '
        Me.MainLayoutPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MainLayoutPanel.ColumnCount = 1
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 532.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MainLayoutPanel.Controls.Add(Me.DetailsLayoutPanel, 0, 1)
        Me.MainLayoutPanel.Controls.Add(Me.picLogo, 0, 0)
        Me.MainLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainLayoutPanel.Name = "MainLayoutPanel"
        Me.MainLayoutPanel.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 118.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 95.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MainLayoutPanel.Size = New System.Drawing.Size(452, 289)
        Me.MainLayoutPanel.TabIndex = 0
        '
        'DetailsLayoutPanel
        '
        Me.DetailsLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DetailsLayoutPanel.BackColor = System.Drawing.Color.Transparent
        Me.DetailsLayoutPanel.ColumnCount = 2
        Me.DetailsLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.DetailsLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.0!))
        Me.DetailsLayoutPanel.Controls.Add(Me.llblMail, 0, 8)
        Me.DetailsLayoutPanel.Controls.Add(Me.Version, 0, 0)
        Me.DetailsLayoutPanel.Controls.Add(Me.Copyright, 0, 1)
        Me.DetailsLayoutPanel.Controls.Add(Me.llblWeb, 0, 7)
        Me.DetailsLayoutPanel.Controls.Add(Me.lblInfo1, 1, 7)
        Me.DetailsLayoutPanel.Controls.Add(Me.llblInfo2, 1, 8)
        Me.DetailsLayoutPanel.Controls.Add(Me.lblAuthor, 0, 2)
        Me.DetailsLayoutPanel.Controls.Add(Me.lblInfo3, 1, 5)
        Me.DetailsLayoutPanel.Controls.Add(Me.llblInfo4, 1, 6)
        Me.DetailsLayoutPanel.Location = New System.Drawing.Point(13, 121)
        Me.DetailsLayoutPanel.Name = "DetailsLayoutPanel"
        Me.DetailsLayoutPanel.RowCount = 9
        Me.DetailsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.889242!))
        Me.DetailsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.46044!))
        Me.DetailsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.889242!))
        Me.DetailsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 18.31487!))
        Me.DetailsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.889242!))
        Me.DetailsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.889242!))
        Me.DetailsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.889242!))
        Me.DetailsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.889242!))
        Me.DetailsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.889242!))
        Me.DetailsLayoutPanel.Size = New System.Drawing.Size(425, 165)
        Me.DetailsLayoutPanel.TabIndex = 1
        '
        'llblMail
        '
        Me.llblMail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.llblMail.Location = New System.Drawing.Point(3, 146)
        Me.llblMail.Name = "llblMail"
        Me.llblMail.Size = New System.Drawing.Size(185, 19)
        Me.llblMail.TabIndex = 9
        Me.llblMail.TabStop = True
        Me.llblMail.Text = "llblMail"
        '
        'Version
        '
        Me.Version.BackColor = System.Drawing.Color.Transparent
        Me.DetailsLayoutPanel.SetColumnSpan(Me.Version, 2)
        Me.Version.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Version.Location = New System.Drawing.Point(3, 0)
        Me.Version.Name = "Version"
        Me.Version.Size = New System.Drawing.Size(419, 16)
        Me.Version.TabIndex = 1
        Me.Version.Text = "Version"
        '
        'Copyright
        '
        Me.Copyright.BackColor = System.Drawing.Color.Transparent
        Me.DetailsLayoutPanel.SetColumnSpan(Me.Copyright, 2)
        Me.Copyright.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Copyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Copyright.Location = New System.Drawing.Point(3, 16)
        Me.Copyright.Name = "Copyright"
        Me.Copyright.Size = New System.Drawing.Size(419, 20)
        Me.Copyright.TabIndex = 2
        Me.Copyright.Text = "Copyright"
        '
        'llblWeb
        '
        Me.llblWeb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.llblWeb.Location = New System.Drawing.Point(3, 130)
        Me.llblWeb.Name = "llblWeb"
        Me.llblWeb.Size = New System.Drawing.Size(185, 16)
        Me.llblWeb.TabIndex = 8
        Me.llblWeb.TabStop = True
        Me.llblWeb.Text = "llblWeb"
        '
        'lblInfo1
        '
        Me.lblInfo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfo1.Location = New System.Drawing.Point(194, 130)
        Me.lblInfo1.Name = "lblInfo1"
        Me.lblInfo1.Size = New System.Drawing.Size(228, 16)
        Me.lblInfo1.TabIndex = 12
        Me.lblInfo1.Text = "lblInfo1"
        Me.lblInfo1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'llblInfo2
        '
        Me.llblInfo2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.llblInfo2.Location = New System.Drawing.Point(194, 146)
        Me.llblInfo2.Name = "llblInfo2"
        Me.llblInfo2.Size = New System.Drawing.Size(228, 19)
        Me.llblInfo2.TabIndex = 11
        Me.llblInfo2.TabStop = True
        Me.llblInfo2.Text = "llblInfo2"
        Me.llblInfo2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAuthor
        '
        Me.lblAuthor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAuthor.Location = New System.Drawing.Point(3, 36)
        Me.lblAuthor.Name = "lblAuthor"
        Me.DetailsLayoutPanel.SetRowSpan(Me.lblAuthor, 5)
        Me.lblAuthor.Size = New System.Drawing.Size(185, 94)
        Me.lblAuthor.TabIndex = 3
        Me.lblAuthor.Text = "lblAuthor"
        Me.lblAuthor.UseMnemonic = False
        '
        'lblInfo3
        '
        Me.lblInfo3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfo3.Location = New System.Drawing.Point(194, 98)
        Me.lblInfo3.Name = "lblInfo3"
        Me.lblInfo3.Size = New System.Drawing.Size(228, 16)
        Me.lblInfo3.TabIndex = 13
        Me.lblInfo3.Text = "lblInfo3"
        Me.lblInfo3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'llblInfo4
        '
        Me.llblInfo4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.llblInfo4.Location = New System.Drawing.Point(194, 114)
        Me.llblInfo4.Name = "llblInfo4"
        Me.llblInfo4.Size = New System.Drawing.Size(228, 16)
        Me.llblInfo4.TabIndex = 14
        Me.llblInfo4.TabStop = True
        Me.llblInfo4.Text = "llblInfo4"
        Me.llblInfo4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'picLogo
        '
        Me.picLogo.Image = My.Resources.Resources.Palettenkonto_Logo_BlauGrau_RGB
        Me.picLogo.Location = New System.Drawing.Point(13, 15)
        Me.picLogo.Margin = New System.Windows.Forms.Padding(3, 15, 3, 3)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(425, 100)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picLogo.TabIndex = 2
        Me.picLogo.TabStop = False
        '
        'SplashScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(449, 285)
        Me.ControlBox = False
        Me.Controls.Add(Me.MainLayoutPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SplashScreen"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.MainLayoutPanel.ResumeLayout(False)
        Me.DetailsLayoutPanel.ResumeLayout(False)
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picLogo As PictureBox
    Friend WithEvents llblMail As LinkLabel
    Friend WithEvents llblWeb As LinkLabel
    Friend WithEvents lblInfo1 As Label
    Friend WithEvents Version As Label
    Friend WithEvents Copyright As Label
    Friend WithEvents lblAuthor As Label
    Friend WithEvents lblInfo3 As Label
    Friend WithEvents llblInfo4 As LinkLabel
    Friend WithEvents llblInfo2 As LinkLabel
End Class
