<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBMP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBMP))
        Me.pic_qr = New System.Windows.Forms.PictureBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lblqrinfo = New System.Windows.Forms.Label()
        Me.tabActSelect = New System.Windows.Forms.TabControl()
        Me.tp_actqr = New System.Windows.Forms.TabPage()
        Me.tp_actkb1 = New System.Windows.Forms.TabPage()
        Me.ilActSymbols = New System.Windows.Forms.ImageList(Me.components)
        Me.tp_actkb2 = New System.Windows.Forms.TabPage()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.lblkbrd1info = New System.Windows.Forms.Label()
        Me.pic_kb1 = New System.Windows.Forms.PictureBox()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.lblkbrd2info = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pic_kb2 = New System.Windows.Forms.PictureBox()
        CType(Me.pic_qr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.tabActSelect.SuspendLayout()
        Me.tp_actqr.SuspendLayout()
        Me.tp_actkb1.SuspendLayout()
        Me.tp_actkb2.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.pic_kb1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_kb2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pic_qr
        '
        Me.pic_qr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pic_qr.Location = New System.Drawing.Point(0, 0)
        Me.pic_qr.Name = "pic_qr"
        Me.pic_qr.Size = New System.Drawing.Size(570, 462)
        Me.pic_qr.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_qr.TabIndex = 0
        Me.pic_qr.TabStop = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblqrinfo)
        Me.SplitContainer1.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.pic_qr)
        Me.SplitContainer1.Size = New System.Drawing.Size(570, 541)
        Me.SplitContainer1.SplitterDistance = 75
        Me.SplitContainer1.TabIndex = 1
        '
        'lblqrinfo
        '
        Me.lblqrinfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblqrinfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblqrinfo.Location = New System.Drawing.Point(0, 0)
        Me.lblqrinfo.Name = "lblqrinfo"
        Me.lblqrinfo.Size = New System.Drawing.Size(570, 75)
        Me.lblqrinfo.TabIndex = 0
        Me.lblqrinfo.Text = "lblqrinfo"
        Me.lblqrinfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabActSelect
        '
        Me.tabActSelect.Controls.Add(Me.tp_actqr)
        Me.tabActSelect.Controls.Add(Me.tp_actkb1)
        Me.tabActSelect.Controls.Add(Me.tp_actkb2)
        Me.tabActSelect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabActSelect.ImageList = Me.ilActSymbols
        Me.tabActSelect.ItemSize = New System.Drawing.Size(250, 50)
        Me.tabActSelect.Location = New System.Drawing.Point(0, 0)
        Me.tabActSelect.Name = "tabActSelect"
        Me.tabActSelect.SelectedIndex = 0
        Me.tabActSelect.Size = New System.Drawing.Size(584, 605)
        Me.tabActSelect.TabIndex = 1
        '
        'tp_actqr
        '
        Me.tp_actqr.Controls.Add(Me.SplitContainer1)
        Me.tp_actqr.ImageIndex = 1
        Me.tp_actqr.Location = New System.Drawing.Point(4, 54)
        Me.tp_actqr.Name = "tp_actqr"
        Me.tp_actqr.Padding = New System.Windows.Forms.Padding(3)
        Me.tp_actqr.Size = New System.Drawing.Size(576, 547)
        Me.tp_actqr.TabIndex = 0
        Me.tp_actqr.UseVisualStyleBackColor = True
        '
        'tp_actkb1
        '
        Me.tp_actkb1.Controls.Add(Me.SplitContainer2)
        Me.tp_actkb1.ImageIndex = 0
        Me.tp_actkb1.Location = New System.Drawing.Point(4, 54)
        Me.tp_actkb1.Name = "tp_actkb1"
        Me.tp_actkb1.Padding = New System.Windows.Forms.Padding(3)
        Me.tp_actkb1.Size = New System.Drawing.Size(576, 547)
        Me.tp_actkb1.TabIndex = 1
        Me.tp_actkb1.UseVisualStyleBackColor = True
        '
        'ilActSymbols
        '
        Me.ilActSymbols.ImageStream = CType(resources.GetObject("ilActSymbols.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilActSymbols.TransparentColor = System.Drawing.Color.Transparent
        Me.ilActSymbols.Images.SetKeyName(0, "unlock_kbrd.png")
        Me.ilActSymbols.Images.SetKeyName(1, "unlock_qr.png")
        '
        'tp_actkb2
        '
        Me.tp_actkb2.Controls.Add(Me.SplitContainer3)
        Me.tp_actkb2.ImageIndex = 0
        Me.tp_actkb2.Location = New System.Drawing.Point(4, 54)
        Me.tp_actkb2.Name = "tp_actkb2"
        Me.tp_actkb2.Padding = New System.Windows.Forms.Padding(3)
        Me.tp_actkb2.Size = New System.Drawing.Size(576, 547)
        Me.tp_actkb2.TabIndex = 2
        Me.tp_actkb2.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.lblkbrd1info)
        Me.SplitContainer2.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.pic_kb1)
        Me.SplitContainer2.Size = New System.Drawing.Size(570, 541)
        Me.SplitContainer2.SplitterDistance = 75
        Me.SplitContainer2.TabIndex = 2
        '
        'lblkbrd1info
        '
        Me.lblkbrd1info.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblkbrd1info.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblkbrd1info.Location = New System.Drawing.Point(0, 0)
        Me.lblkbrd1info.Name = "lblkbrd1info"
        Me.lblkbrd1info.Size = New System.Drawing.Size(570, 75)
        Me.lblkbrd1info.TabIndex = 0
        Me.lblkbrd1info.Text = "lblkbrd1info"
        Me.lblkbrd1info.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pic_kb1
        '
        Me.pic_kb1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pic_kb1.Location = New System.Drawing.Point(0, 0)
        Me.pic_kb1.Name = "pic_kb1"
        Me.pic_kb1.Size = New System.Drawing.Size(570, 462)
        Me.pic_kb1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_kb1.TabIndex = 2
        Me.pic_kb1.TabStop = False
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.IsSplitterFixed = True
        Me.SplitContainer3.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.lblkbrd2info)
        Me.SplitContainer3.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.pic_kb2)
        Me.SplitContainer3.Panel2.Controls.Add(Me.PictureBox1)
        Me.SplitContainer3.Size = New System.Drawing.Size(570, 541)
        Me.SplitContainer3.SplitterDistance = 75
        Me.SplitContainer3.TabIndex = 3
        '
        'lblkbrd2info
        '
        Me.lblkbrd2info.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblkbrd2info.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblkbrd2info.Location = New System.Drawing.Point(0, 0)
        Me.lblkbrd2info.Name = "lblkbrd2info"
        Me.lblkbrd2info.Size = New System.Drawing.Size(570, 75)
        Me.lblkbrd2info.TabIndex = 0
        Me.lblkbrd2info.Text = "lblkbrd2info"
        Me.lblkbrd2info.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(570, 462)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'pic_kb2
        '
        Me.pic_kb2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pic_kb2.Location = New System.Drawing.Point(0, 0)
        Me.pic_kb2.Name = "pic_kb2"
        Me.pic_kb2.Size = New System.Drawing.Size(570, 462)
        Me.pic_kb2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_kb2.TabIndex = 3
        Me.pic_kb2.TabStop = False
        '
        'frmBMP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 605)
        Me.Controls.Add(Me.tabActSelect)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimizeBox = False
        Me.Name = "frmBMP"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmBMP"
        CType(Me.pic_qr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.tabActSelect.ResumeLayout(False)
        Me.tp_actqr.ResumeLayout(False)
        Me.tp_actkb1.ResumeLayout(False)
        Me.tp_actkb2.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.pic_kb1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_kb2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pic_qr As PictureBox
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents lblqrinfo As Label
    Friend WithEvents tabActSelect As TabControl
    Friend WithEvents tp_actqr As TabPage
    Friend WithEvents tp_actkb1 As TabPage
    Friend WithEvents tp_actkb2 As TabPage
    Friend WithEvents ilActSymbols As ImageList
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents lblkbrd1info As Label
    Friend WithEvents pic_kb1 As PictureBox
    Friend WithEvents SplitContainer3 As SplitContainer
    Friend WithEvents lblkbrd2info As Label
    Friend WithEvents pic_kb2 As PictureBox
    Friend WithEvents PictureBox1 As PictureBox
End Class
