<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWiedervorlage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWiedervorlage))
        Me.grdWiedervorlage = New System.Windows.Forms.DataGridView()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.btnopenbuchung = New System.Windows.Forms.Button()
        Me.btneditwv2 = New System.Windows.Forms.Button()
        Me.btnremovewv = New System.Windows.Forms.Button()
        CType(Me.grdWiedervorlage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdWiedervorlage
        '
        Me.grdWiedervorlage.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdWiedervorlage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdWiedervorlage.Location = New System.Drawing.Point(5, 5)
        Me.grdWiedervorlage.Name = "grdWiedervorlage"
        Me.grdWiedervorlage.Size = New System.Drawing.Size(820, 390)
        Me.grdWiedervorlage.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.grdWiedervorlage)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(5)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnopenbuchung)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btneditwv2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnremovewv)
        Me.SplitContainer1.Size = New System.Drawing.Size(830, 452)
        Me.SplitContainer1.SplitterDistance = 400
        Me.SplitContainer1.TabIndex = 1
        '
        'btnopenbuchung
        '
        Me.btnopenbuchung.Image = My.Resources.Resources.arrow_retweet
        Me.btnopenbuchung.Location = New System.Drawing.Point(164, 7)
        Me.btnopenbuchung.Name = "btnopenbuchung"
        Me.btnopenbuchung.Size = New System.Drawing.Size(70, 29)
        Me.btnopenbuchung.TabIndex = 35
        Me.btnopenbuchung.UseVisualStyleBackColor = True
        '
        'btneditwv2
        '
        Me.btneditwv2.Image = My.Resources.Resources.sticky_note__pencil
        Me.btneditwv2.Location = New System.Drawing.Point(88, 7)
        Me.btneditwv2.Name = "btneditwv2"
        Me.btneditwv2.Size = New System.Drawing.Size(70, 29)
        Me.btneditwv2.TabIndex = 34
        Me.btneditwv2.UseVisualStyleBackColor = True
        '
        'btnremovewv
        '
        Me.btnremovewv.Image = My.Resources.Resources.sticky_note_shred
        Me.btnremovewv.Location = New System.Drawing.Point(12, 7)
        Me.btnremovewv.Name = "btnremovewv"
        Me.btnremovewv.Size = New System.Drawing.Size(70, 29)
        Me.btnremovewv.TabIndex = 33
        Me.btnremovewv.UseVisualStyleBackColor = True
        '
        'frmWiedervorlage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(830, 452)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 250)
        Me.Name = "frmWiedervorlage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmWiedervorlage"
        CType(Me.grdWiedervorlage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grdWiedervorlage As DataGridView
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents btnremovewv As Button
    Friend WithEvents btnopenbuchung As Button
    Friend WithEvents btneditwv2 As Button
End Class
