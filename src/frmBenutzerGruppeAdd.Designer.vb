<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmBenutzerGruppeAdd
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBenutzerGruppeAdd))
        Me.lbl_usergroupname = New System.Windows.Forms.Label()
        Me.tbusergroupname = New System.Windows.Forms.TextBox()
        Me.btnok = New System.Windows.Forms.Button()
        Me.btnexit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_usergroupname
        '
        Me.lbl_usergroupname.Location = New System.Drawing.Point(12, 9)
        Me.lbl_usergroupname.Name = "lbl_usergroupname"
        Me.lbl_usergroupname.Size = New System.Drawing.Size(104, 13)
        Me.lbl_usergroupname.TabIndex = 27
        Me.lbl_usergroupname.Tag = ""
        Me.lbl_usergroupname.Text = "lbl_usergroupname"
        '
        'tbusergroupname
        '
        Me.tbusergroupname.BackColor = System.Drawing.Color.LightYellow
        Me.tbusergroupname.Location = New System.Drawing.Point(123, 9)
        Me.tbusergroupname.Name = "tbusergroupname"
        Me.tbusergroupname.Size = New System.Drawing.Size(286, 20)
        Me.tbusergroupname.TabIndex = 0
        '
        'btnok
        '
        Me.btnok.Image = CType(resources.GetObject("btnok.Image"), System.Drawing.Image)
        Me.btnok.Location = New System.Drawing.Point(225, 35)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(89, 46)
        Me.btnok.TabIndex = 1
        Me.btnok.UseVisualStyleBackColor = True
        '
        'btnexit
        '
        Me.btnexit.Image = CType(resources.GetObject("btnexit.Image"), System.Drawing.Image)
        Me.btnexit.Location = New System.Drawing.Point(320, 35)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.Size = New System.Drawing.Size(89, 46)
        Me.btnexit.TabIndex = 2
        Me.btnexit.UseVisualStyleBackColor = True
        '
        'frmBenutzerGruppeAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 90)
        Me.Controls.Add(Me.lbl_usergroupname)
        Me.Controls.Add(Me.tbusergroupname)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.btnexit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBenutzerGruppeAdd"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmBenutzerGruppeAdd"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbl_usergroupname As Label
    Friend WithEvents tbusergroupname As TextBox
    Friend WithEvents btnok As Button
    Friend WithEvents btnexit As Button
End Class
