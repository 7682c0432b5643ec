<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTPchange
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
      Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTPchange))
      Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
      Me.lbl_groupTP = New System.Windows.Forms.Label()
      Me.cb_groupTP = New System.Windows.Forms.ComboBox()
      Me.cb_tpstatus = New System.Windows.Forms.CheckBox()
      Me.lbl_filterTP = New System.Windows.Forms.Label()
      Me.tbFilterTP = New System.Windows.Forms.TextBox()
      Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
      Me.grdBuchungTP = New System.Windows.Forms.DataGridView()
      Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
      Me.btnexit = New System.Windows.Forms.Button()
      Me.btnok = New System.Windows.Forms.Button()
      CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SplitContainer1.Panel1.SuspendLayout()
      Me.SplitContainer1.Panel2.SuspendLayout()
      Me.SplitContainer1.SuspendLayout()
      CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SplitContainer2.Panel1.SuspendLayout()
      Me.SplitContainer2.Panel2.SuspendLayout()
      Me.SplitContainer2.SuspendLayout()
      CType(Me.grdBuchungTP, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SplitContainer3.Panel2.SuspendLayout()
      Me.SplitContainer3.SuspendLayout()
      Me.SuspendLayout()
      '
      'SplitContainer1
      '
      Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
      Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
      Me.SplitContainer1.IsSplitterFixed = True
      Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
      Me.SplitContainer1.Name = "SplitContainer1"
      Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
      '
      'SplitContainer1.Panel1
      '
      Me.SplitContainer1.Panel1.Controls.Add(Me.lbl_groupTP)
      Me.SplitContainer1.Panel1.Controls.Add(Me.cb_groupTP)
      Me.SplitContainer1.Panel1.Controls.Add(Me.cb_tpstatus)
      Me.SplitContainer1.Panel1.Controls.Add(Me.lbl_filterTP)
      Me.SplitContainer1.Panel1.Controls.Add(Me.tbFilterTP)
      '
      'SplitContainer1.Panel2
      '
      Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
      Me.SplitContainer1.Size = New System.Drawing.Size(294, 432)
      Me.SplitContainer1.SplitterDistance = 90
      Me.SplitContainer1.TabIndex = 24
      '
      'lbl_groupTP
      '
      Me.lbl_groupTP.Location = New System.Drawing.Point(10, 69)
      Me.lbl_groupTP.Name = "lbl_groupTP"
      Me.lbl_groupTP.Size = New System.Drawing.Size(70, 17)
      Me.lbl_groupTP.TabIndex = 41
      Me.lbl_groupTP.Text = "lbl_groupTP"
      '
      'cb_groupTP
      '
      Me.cb_groupTP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cb_groupTP.FormattingEnabled = True
      Me.cb_groupTP.Location = New System.Drawing.Point(86, 66)
      Me.cb_groupTP.Name = "cb_groupTP"
      Me.cb_groupTP.Size = New System.Drawing.Size(190, 21)
      Me.cb_groupTP.TabIndex = 40
      '
      'cb_tpstatus
      '
      Me.cb_tpstatus.AutoSize = True
      Me.cb_tpstatus.Checked = True
      Me.cb_tpstatus.CheckState = System.Windows.Forms.CheckState.Checked
      Me.cb_tpstatus.Location = New System.Drawing.Point(12, 12)
      Me.cb_tpstatus.Name = "cb_tpstatus"
      Me.cb_tpstatus.Size = New System.Drawing.Size(81, 17)
      Me.cb_tpstatus.TabIndex = 38
      Me.cb_tpstatus.Text = "cb_tpstatus"
      Me.cb_tpstatus.ThreeState = True
      Me.cb_tpstatus.UseVisualStyleBackColor = True
      '
      'lbl_filterTP
      '
      Me.lbl_filterTP.Location = New System.Drawing.Point(9, 43)
      Me.lbl_filterTP.Name = "lbl_filterTP"
      Me.lbl_filterTP.Size = New System.Drawing.Size(70, 17)
      Me.lbl_filterTP.TabIndex = 37
      Me.lbl_filterTP.Text = "lbl_filterTP"
      '
      'tbFilterTP
      '
      Me.tbFilterTP.Location = New System.Drawing.Point(85, 40)
      Me.tbFilterTP.Name = "tbFilterTP"
      Me.tbFilterTP.Size = New System.Drawing.Size(190, 20)
      Me.tbFilterTP.TabIndex = 36
      '
      'SplitContainer2
      '
      Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
      Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
      Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
      Me.SplitContainer2.Name = "SplitContainer2"
      Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
      '
      'SplitContainer2.Panel1
      '
      Me.SplitContainer2.Panel1.Controls.Add(Me.grdBuchungTP)
      Me.SplitContainer2.Panel1.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
      '
      'SplitContainer2.Panel2
      '
      Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
      Me.SplitContainer2.Size = New System.Drawing.Size(294, 338)
      Me.SplitContainer2.SplitterDistance = 263
      Me.SplitContainer2.TabIndex = 0
      '
      'grdBuchungTP
      '
      Me.grdBuchungTP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
      DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
      DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
      DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
      DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
      DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
      DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
      Me.grdBuchungTP.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
      Me.grdBuchungTP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
      DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
      DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
      DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
      DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
      DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
      DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
      Me.grdBuchungTP.DefaultCellStyle = DataGridViewCellStyle2
      Me.grdBuchungTP.Dock = System.Windows.Forms.DockStyle.Fill
      Me.grdBuchungTP.Location = New System.Drawing.Point(10, 0)
      Me.grdBuchungTP.MultiSelect = False
      Me.grdBuchungTP.Name = "grdBuchungTP"
      Me.grdBuchungTP.ReadOnly = True
      DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
      DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
      DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
      DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
      DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
      DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
      Me.grdBuchungTP.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
      Me.grdBuchungTP.Size = New System.Drawing.Size(274, 263)
      Me.grdBuchungTP.TabIndex = 25
      '
      'SplitContainer3
      '
      Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
      Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
      Me.SplitContainer3.IsSplitterFixed = True
      Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
      Me.SplitContainer3.Name = "SplitContainer3"
      '
      'SplitContainer3.Panel2
      '
      Me.SplitContainer3.Panel2.Controls.Add(Me.btnexit)
      Me.SplitContainer3.Panel2.Controls.Add(Me.btnok)
      Me.SplitContainer3.Size = New System.Drawing.Size(294, 71)
      Me.SplitContainer3.SplitterDistance = 94
      Me.SplitContainer3.TabIndex = 0
      '
      'btnexit
      '
      Me.btnexit.Image = CType(resources.GetObject("btnexit.Image"), System.Drawing.Image)
      Me.btnexit.Location = New System.Drawing.Point(96, 12)
      Me.btnexit.Name = "btnexit"
      Me.btnexit.Size = New System.Drawing.Size(89, 46)
      Me.btnexit.TabIndex = 25
      Me.btnexit.UseVisualStyleBackColor = True
      '
      'btnok
      '
      Me.btnok.Image = CType(resources.GetObject("btnok.Image"), System.Drawing.Image)
      Me.btnok.Location = New System.Drawing.Point(1, 12)
      Me.btnok.Name = "btnok"
      Me.btnok.Size = New System.Drawing.Size(89, 46)
      Me.btnok.TabIndex = 24
      Me.btnok.UseVisualStyleBackColor = True
      '
      'frmBuchungTPchange
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(294, 432)
      Me.Controls.Add(Me.SplitContainer1)
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.MinimumSize = New System.Drawing.Size(302, 459)
      Me.Name = "frmBuchungTPchange"
      Me.ShowInTaskbar = False
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
      Me.Text = "_frmBuchungTPchange"
      Me.SplitContainer1.Panel1.ResumeLayout(False)
      Me.SplitContainer1.Panel1.PerformLayout()
      Me.SplitContainer1.Panel2.ResumeLayout(False)
      CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
      Me.SplitContainer1.ResumeLayout(False)
      Me.SplitContainer2.Panel1.ResumeLayout(False)
      Me.SplitContainer2.Panel2.ResumeLayout(False)
      CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
      Me.SplitContainer2.ResumeLayout(False)
      CType(Me.grdBuchungTP, System.ComponentModel.ISupportInitialize).EndInit()
      Me.SplitContainer3.Panel2.ResumeLayout(False)
      CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
      Me.SplitContainer3.ResumeLayout(False)
      Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents cb_tpstatus As CheckBox
    Friend WithEvents lbl_filterTP As Label
    Friend WithEvents tbFilterTP As TextBox
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents grdBuchungTP As DataGridView
    Friend WithEvents SplitContainer3 As SplitContainer
    Friend WithEvents btnexit As Button
    Friend WithEvents btnok As Button
    Friend WithEvents lbl_groupTP As Label
    Friend WithEvents cb_groupTP As ComboBox
End Class
