<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGruppen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGruppen))
        Me.lsbGroupOut = New System.Windows.Forms.ListBox()
        Me.lsbGroupIn = New System.Windows.Forms.ListBox()
        Me.btngroupin = New System.Windows.Forms.Button()
        Me.btngroupout = New System.Windows.Forms.Button()
        Me.btnexit = New System.Windows.Forms.Button()
        Me.btnok = New System.Windows.Forms.Button()
        Me.gb_groupleft = New System.Windows.Forms.GroupBox()
        Me.gb_groupright = New System.Windows.Forms.GroupBox()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.gbGroupInfo = New System.Windows.Forms.GroupBox()
        Me.gb_groupleft.SuspendLayout()
        Me.gb_groupright.SuspendLayout()
        Me.gbGroupInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'lsbGroupOut
        '
        Me.lsbGroupOut.AllowDrop = True
        Me.lsbGroupOut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsbGroupOut.FormattingEnabled = True
        Me.lsbGroupOut.Location = New System.Drawing.Point(6, 19)
        Me.lsbGroupOut.Name = "lsbGroupOut"
        Me.lsbGroupOut.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lsbGroupOut.Size = New System.Drawing.Size(255, 311)
        Me.lsbGroupOut.Sorted = True
        Me.lsbGroupOut.TabIndex = 0
        '
        'lsbGroupIn
        '
        Me.lsbGroupIn.AllowDrop = True
        Me.lsbGroupIn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsbGroupIn.FormattingEnabled = True
        Me.lsbGroupIn.Location = New System.Drawing.Point(6, 19)
        Me.lsbGroupIn.Name = "lsbGroupIn"
        Me.lsbGroupIn.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lsbGroupIn.Size = New System.Drawing.Size(255, 311)
        Me.lsbGroupIn.Sorted = True
        Me.lsbGroupIn.TabIndex = 1
        '
        'btngroupin
        '
        Me.btngroupin.Image = My.Resources.Resources.arrow
        Me.btngroupin.Location = New System.Drawing.Point(285, 193)
        Me.btngroupin.Name = "btngroupin"
        Me.btngroupin.Size = New System.Drawing.Size(70, 29)
        Me.btngroupin.TabIndex = 2
        Me.btngroupin.UseVisualStyleBackColor = True
        '
        'btngroupout
        '
        Me.btngroupout.Image = My.Resources.Resources.arrow_180
        Me.btngroupout.Location = New System.Drawing.Point(285, 251)
        Me.btngroupout.Name = "btngroupout"
        Me.btngroupout.Size = New System.Drawing.Size(70, 29)
        Me.btngroupout.TabIndex = 3
        Me.btngroupout.UseVisualStyleBackColor = True
        '
        'btnexit
        '
        Me.btnexit.Image = CType(resources.GetObject("btnexit.Image"), System.Drawing.Image)
        Me.btnexit.Location = New System.Drawing.Point(539, 443)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.Size = New System.Drawing.Size(89, 46)
        Me.btnexit.TabIndex = 21
        Me.btnexit.UseVisualStyleBackColor = True
        '
        'btnok
        '
        Me.btnok.Image = CType(resources.GetObject("btnok.Image"), System.Drawing.Image)
        Me.btnok.Location = New System.Drawing.Point(444, 443)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(89, 46)
        Me.btnok.TabIndex = 20
        Me.btnok.UseVisualStyleBackColor = True
        '
        'gb_groupleft
        '
        Me.gb_groupleft.Controls.Add(Me.lsbGroupOut)
        Me.gb_groupleft.Location = New System.Drawing.Point(12, 101)
        Me.gb_groupleft.Name = "gb_groupleft"
        Me.gb_groupleft.Padding = New System.Windows.Forms.Padding(6)
        Me.gb_groupleft.Size = New System.Drawing.Size(267, 336)
        Me.gb_groupleft.TabIndex = 22
        Me.gb_groupleft.TabStop = False
        Me.gb_groupleft.Text = "gb_groupleft"
        '
        'gb_groupright
        '
        Me.gb_groupright.Controls.Add(Me.lsbGroupIn)
        Me.gb_groupright.Location = New System.Drawing.Point(361, 101)
        Me.gb_groupright.Name = "gb_groupright"
        Me.gb_groupright.Padding = New System.Windows.Forms.Padding(6)
        Me.gb_groupright.Size = New System.Drawing.Size(267, 336)
        Me.gb_groupright.TabIndex = 23
        Me.gb_groupright.TabStop = False
        Me.gb_groupright.Text = "gb_groupright"
        '
        'lblInfo
        '
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(3, 16)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(610, 64)
        Me.lblInfo.TabIndex = 24
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbGroupInfo
        '
        Me.gbGroupInfo.Controls.Add(Me.lblInfo)
        Me.gbGroupInfo.Location = New System.Drawing.Point(12, 12)
        Me.gbGroupInfo.Name = "gbGroupInfo"
        Me.gbGroupInfo.Size = New System.Drawing.Size(616, 83)
        Me.gbGroupInfo.TabIndex = 25
        Me.gbGroupInfo.TabStop = False
        Me.gbGroupInfo.Text = "gbGroupInfo"
        '
        'frmGruppen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(641, 500)
        Me.Controls.Add(Me.gbGroupInfo)
        Me.Controls.Add(Me.gb_groupright)
        Me.Controls.Add(Me.gb_groupleft)
        Me.Controls.Add(Me.btnexit)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.btngroupout)
        Me.Controls.Add(Me.btngroupin)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGruppen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "_frmGruppen"
        Me.gb_groupleft.ResumeLayout(False)
        Me.gb_groupright.ResumeLayout(False)
        Me.gbGroupInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lsbGroupOut As System.Windows.Forms.ListBox
    Friend WithEvents lsbGroupIn As System.Windows.Forms.ListBox
    Friend WithEvents btngroupin As System.Windows.Forms.Button
    Friend WithEvents btngroupout As System.Windows.Forms.Button
    Friend WithEvents btnexit As System.Windows.Forms.Button
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents gb_groupleft As System.Windows.Forms.GroupBox
    Friend WithEvents gb_groupright As System.Windows.Forms.GroupBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents gbGroupInfo As System.Windows.Forms.GroupBox
End Class
