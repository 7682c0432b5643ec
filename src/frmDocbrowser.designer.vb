<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocBrowser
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocBrowser))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.tb_DocPath = New System.Windows.Forms.TextBox()
        Me.btnexplore = New System.Windows.Forms.Button()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.lst_docs = New System.Windows.Forms.ListBox()
        Me.cbkillonadd = New System.Windows.Forms.CheckBox()
        Me.btnadddoc = New System.Windows.Forms.Button()
        Me.btnqr2clpbrg = New System.Windows.Forms.Button()
        Me.cbpreviewqrreport = New System.Windows.Forms.CheckBox()
        Me.btntagqr2doc = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer1.Size = New System.Drawing.Size(656, 337)
        Me.SplitContainer1.SplitterDistance = 34
        Me.SplitContainer1.TabIndex = 1
        Me.SplitContainer1.TabStop = False
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.tb_DocPath)
        Me.SplitContainer2.Panel1.Padding = New System.Windows.Forms.Padding(5)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.btnexplore)
        Me.SplitContainer2.Panel2.Padding = New System.Windows.Forms.Padding(3)
        Me.SplitContainer2.Size = New System.Drawing.Size(656, 34)
        Me.SplitContainer2.SplitterDistance = 575
        Me.SplitContainer2.TabIndex = 0
        Me.SplitContainer2.TabStop = False
        '
        'tb_DocPath
        '
        Me.tb_DocPath.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tb_DocPath.Location = New System.Drawing.Point(5, 9)
        Me.tb_DocPath.Name = "tb_DocPath"
        Me.tb_DocPath.ReadOnly = True
        Me.tb_DocPath.Size = New System.Drawing.Size(565, 20)
        Me.tb_DocPath.TabIndex = 0
        '
        'btnexplore
        '
        Me.btnexplore.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnexplore.Image = My.Resources.Resources.folder_open
        Me.btnexplore.Location = New System.Drawing.Point(0, 4)
        Me.btnexplore.Name = "btnexplore"
        Me.btnexplore.Size = New System.Drawing.Size(70, 29)
        Me.btnexplore.TabIndex = 1
        Me.btnexplore.UseVisualStyleBackColor = True
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.WebBrowser1)
        Me.SplitContainer3.Panel1.Controls.Add(Me.lst_docs)
        Me.SplitContainer3.Panel1.Padding = New System.Windows.Forms.Padding(5)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.cbkillonadd)
        Me.SplitContainer3.Panel2.Controls.Add(Me.btnadddoc)
        Me.SplitContainer3.Panel2.Controls.Add(Me.btnqr2clpbrg)
        Me.SplitContainer3.Panel2.Controls.Add(Me.cbpreviewqrreport)
        Me.SplitContainer3.Panel2.Controls.Add(Me.btntagqr2doc)
        Me.SplitContainer3.Panel2.Padding = New System.Windows.Forms.Padding(3)
        Me.SplitContainer3.Size = New System.Drawing.Size(656, 299)
        Me.SplitContainer3.SplitterDistance = 575
        Me.SplitContainer3.TabIndex = 2
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(5, 5)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(565, 289)
        Me.WebBrowser1.TabIndex = 1
        Me.WebBrowser1.Url = New System.Uri("", System.UriKind.Relative)
        '
        'lst_docs
        '
        Me.lst_docs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst_docs.IntegralHeight = False
        Me.lst_docs.Location = New System.Drawing.Point(5, 5)
        Me.lst_docs.Name = "lst_docs"
        Me.lst_docs.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_docs.Size = New System.Drawing.Size(565, 289)
        Me.lst_docs.TabIndex = 7
        Me.lst_docs.Visible = False
        '
        'cbkillonadd
        '
        Me.cbkillonadd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbkillonadd.Image = My.Resources.Resources.document_shred
        Me.cbkillonadd.Location = New System.Drawing.Point(13, 31)
        Me.cbkillonadd.Name = "cbkillonadd"
        Me.cbkillonadd.Size = New System.Drawing.Size(50, 30)
        Me.cbkillonadd.TabIndex = 6
        Me.cbkillonadd.UseVisualStyleBackColor = True
        '
        'btnadddoc
        '
        Me.btnadddoc.Image = My.Resources.Resources.folder_import
        Me.btnadddoc.Location = New System.Drawing.Point(0, 0)
        Me.btnadddoc.Name = "btnadddoc"
        Me.btnadddoc.Size = New System.Drawing.Size(70, 29)
        Me.btnadddoc.TabIndex = 5
        Me.btnadddoc.UseVisualStyleBackColor = True
        '
        'btnqr2clpbrg
        '
        Me.btnqr2clpbrg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnqr2clpbrg.Image = My.Resources.Resources.qr_code_bitmap
        Me.btnqr2clpbrg.Location = New System.Drawing.Point(0, 197)
        Me.btnqr2clpbrg.Name = "btnqr2clpbrg"
        Me.btnqr2clpbrg.Size = New System.Drawing.Size(70, 29)
        Me.btnqr2clpbrg.TabIndex = 4
        Me.btnqr2clpbrg.UseVisualStyleBackColor = True
        '
        'cbpreviewqrreport
        '
        Me.cbpreviewqrreport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbpreviewqrreport.Image = My.Resources.Resources.document_search_result
        Me.cbpreviewqrreport.Location = New System.Drawing.Point(15, 263)
        Me.cbpreviewqrreport.Name = "cbpreviewqrreport"
        Me.cbpreviewqrreport.Size = New System.Drawing.Size(50, 30)
        Me.cbpreviewqrreport.TabIndex = 3
        Me.cbpreviewqrreport.UseVisualStyleBackColor = True
        '
        'btntagqr2doc
        '
        Me.btntagqr2doc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btntagqr2doc.Image = My.Resources.Resources.qr_code_document
        Me.btntagqr2doc.Location = New System.Drawing.Point(0, 232)
        Me.btntagqr2doc.Name = "btntagqr2doc"
        Me.btntagqr2doc.Size = New System.Drawing.Size(70, 29)
        Me.btntagqr2doc.TabIndex = 2
        Me.btntagqr2doc.UseVisualStyleBackColor = True
        '
        'frmDocBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(656, 337)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDocBrowser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmDocBrowser"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents btnexplore As Button
    Friend WithEvents tb_DocPath As TextBox
    Friend WithEvents WebBrowser1 As WebBrowser
    Friend WithEvents lst_docs As ListBox
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents SplitContainer3 As SplitContainer
    Friend WithEvents btntagqr2doc As Button
    Friend WithEvents cbpreviewqrreport As CheckBox
    Friend WithEvents btnqr2clpbrg As Button
    Friend WithEvents btnadddoc As Button
    Friend WithEvents cbkillonadd As CheckBox
End Class
