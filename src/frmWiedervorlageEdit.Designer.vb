<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWiedervorlageEdit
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
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWiedervorlageEdit))
        Me.dtp_wvdatum = New Palettenkonto_v3.clsMELNOTORDateTimePicker()
        Me.tbwvtext = New System.Windows.Forms.TextBox()
        Me.lbl_wvabdatum = New System.Windows.Forms.Label()
        Me.btnexit = New System.Windows.Forms.Button()
        Me.btnok = New System.Windows.Forms.Button()
        Me.lbl_wvtext = New System.Windows.Forms.Label()
        Me.lbl_editorinfo = New System.Windows.Forms.Label()
        Me.lbl_creatorinfo = New System.Windows.Forms.Label()
        Me.lbl_editor = New System.Windows.Forms.Label()
        Me.lbl_creator = New System.Windows.Forms.Label()
        Me.btnkill = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'dtp_wvdatum
        '
        Me.dtp_wvdatum.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp_wvdatum.Location = New System.Drawing.Point(13, 329)
        Me.dtp_wvdatum.Name = "dtp_wvdatum"
        Me.dtp_wvdatum.Size = New System.Drawing.Size(93, 20)
        Me.dtp_wvdatum.TabIndex = 0
        '
        'tbwvtext
        '
        Me.tbwvtext.Location = New System.Drawing.Point(13, 112)
        Me.tbwvtext.Multiline = True
        Me.tbwvtext.Name = "tbwvtext"
        Me.tbwvtext.Size = New System.Drawing.Size(453, 188)
        Me.tbwvtext.TabIndex = 1
        '
        'lbl_wvabdatum
        '
        Me.lbl_wvabdatum.Location = New System.Drawing.Point(12, 306)
        Me.lbl_wvabdatum.Name = "lbl_wvabdatum"
        Me.lbl_wvabdatum.Size = New System.Drawing.Size(125, 20)
        Me.lbl_wvabdatum.TabIndex = 2
        Me.lbl_wvabdatum.Text = "lbl_wvabdatum"
        '
        'btnexit
        '
        Me.btnexit.Image = CType(resources.GetObject("btnexit.Image"), System.Drawing.Image)
        Me.btnexit.Location = New System.Drawing.Point(377, 306)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.Size = New System.Drawing.Size(89, 46)
        Me.btnexit.TabIndex = 31
        Me.btnexit.UseVisualStyleBackColor = True
        '
        'btnok
        '
        Me.btnok.Image = CType(resources.GetObject("btnok.Image"), System.Drawing.Image)
        Me.btnok.Location = New System.Drawing.Point(282, 306)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(89, 46)
        Me.btnok.TabIndex = 30
        Me.btnok.UseVisualStyleBackColor = True
        '
        'lbl_wvtext
        '
        Me.lbl_wvtext.Location = New System.Drawing.Point(12, 89)
        Me.lbl_wvtext.Name = "lbl_wvtext"
        Me.lbl_wvtext.Size = New System.Drawing.Size(224, 20)
        Me.lbl_wvtext.TabIndex = 41
        Me.lbl_wvtext.Text = "lbl_wvtext"
        '
        'lbl_editorinfo
        '
        Me.lbl_editorinfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_editorinfo.Location = New System.Drawing.Point(205, 35)
        Me.lbl_editorinfo.Name = "lbl_editorinfo"
        Me.lbl_editorinfo.Size = New System.Drawing.Size(261, 17)
        Me.lbl_editorinfo.TabIndex = 45
        Me.lbl_editorinfo.Text = "lbl_editorinfo"
        '
        'lbl_creatorinfo
        '
        Me.lbl_creatorinfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_creatorinfo.Location = New System.Drawing.Point(205, 9)
        Me.lbl_creatorinfo.Name = "lbl_creatorinfo"
        Me.lbl_creatorinfo.Size = New System.Drawing.Size(261, 17)
        Me.lbl_creatorinfo.TabIndex = 44
        Me.lbl_creatorinfo.Text = "lbl_creatorinfo"
        '
        'lbl_editor
        '
        Me.lbl_editor.Location = New System.Drawing.Point(12, 35)
        Me.lbl_editor.Name = "lbl_editor"
        Me.lbl_editor.Size = New System.Drawing.Size(184, 16)
        Me.lbl_editor.TabIndex = 43
        Me.lbl_editor.Text = "lbl_editor"
        '
        'lbl_creator
        '
        Me.lbl_creator.Location = New System.Drawing.Point(12, 9)
        Me.lbl_creator.Name = "lbl_creator"
        Me.lbl_creator.Size = New System.Drawing.Size(184, 20)
        Me.lbl_creator.TabIndex = 42
        Me.lbl_creator.Text = "lbl_creator"
        '
        'btnkill
        '
        Me.btnkill.Image = My.Resources.Resources.sticky_note_shred
        Me.btnkill.Location = New System.Drawing.Point(206, 323)
        Me.btnkill.Name = "btnkill"
        Me.btnkill.Size = New System.Drawing.Size(70, 29)
        Me.btnkill.TabIndex = 46
        Me.btnkill.UseVisualStyleBackColor = True
        '
        'frmWiedervorlageEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(477, 364)
        Me.Controls.Add(Me.btnkill)
        Me.Controls.Add(Me.lbl_editorinfo)
        Me.Controls.Add(Me.lbl_creatorinfo)
        Me.Controls.Add(Me.lbl_editor)
        Me.Controls.Add(Me.lbl_creator)
        Me.Controls.Add(Me.lbl_wvtext)
        Me.Controls.Add(Me.btnexit)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.lbl_wvabdatum)
        Me.Controls.Add(Me.tbwvtext)
        Me.Controls.Add(Me.dtp_wvdatum)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWiedervorlageEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmWiedervorlageEdit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dtp_wvdatum As clsMELNOTORDateTimePicker
    Friend WithEvents tbwvtext As TextBox
    Friend WithEvents lbl_wvabdatum As Label
    Friend WithEvents btnexit As Button
    Friend WithEvents btnok As Button
    Friend WithEvents lbl_wvtext As Label
    Friend WithEvents lbl_editorinfo As Label
    Friend WithEvents lbl_creatorinfo As Label
    Friend WithEvents lbl_editor As Label
    Friend WithEvents lbl_creator As Label
    Friend WithEvents btnkill As Button
End Class
