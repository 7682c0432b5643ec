<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEinstellungenClient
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEinstellungenClient))
        Me.tabSetup = New System.Windows.Forms.TabControl()
        Me._setupClient = New System.Windows.Forms.TabPage()
        Me.cb_doubleclickselectsmainkey = New System.Windows.Forms.CheckBox()
        Me.gb_dbtype = New System.Windows.Forms.GroupBox()
        Me.rb_PostgreSQL = New System.Windows.Forms.RadioButton()
        Me.rb_SQLite = New System.Windows.Forms.RadioButton()
        Me.cb_dbautoconnect = New System.Windows.Forms.CheckBox()
        Me.lbl_setupClient = New System.Windows.Forms.Label()
        Me.lbl_selectlanguage = New System.Windows.Forms.Label()
        Me.cbLanguages = New System.Windows.Forms.ComboBox()
        Me._setupClientPath = New System.Windows.Forms.TabPage()
        Me.tb_qrcodebeleg = New System.Windows.Forms.TextBox()
        Me.lbl_qrcodebeleg = New System.Windows.Forms.Label()
        Me.btnselectqrbeleg = New System.Windows.Forms.Button()
        Me.tb_gsexe = New System.Windows.Forms.TextBox()
        Me.lbl_gsexe = New System.Windows.Forms.Label()
        Me.btnselectgsexe = New System.Windows.Forms.Button()
        Me.tb_analyspath = New System.Windows.Forms.TextBox()
        Me.lbl_analyspath = New System.Windows.Forms.Label()
        Me.btnselectanalyspath = New System.Windows.Forms.Button()
        Me.lbl_setupClientPath = New System.Windows.Forms.Label()
        Me.tb_standardtbeleg = New System.Windows.Forms.TextBox()
        Me.lbl_standardtbeleg = New System.Windows.Forms.Label()
        Me.btnselecttbeleg = New System.Windows.Forms.Button()
        Me._setupLicense = New System.Windows.Forms.TabPage()
        Me.btnsavelicencekey = New System.Windows.Forms.Button()
        Me.btncleanlicence = New System.Windows.Forms.Button()
        Me.btnselectlicencekey = New System.Windows.Forms.Button()
        Me.lbllicensekey = New System.Windows.Forms.Label()
        Me.lbl_setupLicense = New System.Windows.Forms.Label()
        Me._setupVersion = New System.Windows.Forms.TabPage()
        Me.btnrefreshversionhistory = New System.Windows.Forms.Button()
        Me.rtbversionhistory = New System.Windows.Forms.RichTextBox()
        Me.lbl_setupVersion = New System.Windows.Forms.Label()
        Me.btnexit = New System.Windows.Forms.Button()
        Me.btnok = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SetupListFromTabControl1 = New Palettenkonto_v3.SetupListFromTabControl()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tabSetup.SuspendLayout()
        Me._setupClient.SuspendLayout()
        Me.gb_dbtype.SuspendLayout()
        Me._setupClientPath.SuspendLayout()
        Me._setupLicense.SuspendLayout()
        Me._setupVersion.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabSetup
        '
        Me.tabSetup.Controls.Add(Me._setupClient)
        Me.tabSetup.Controls.Add(Me._setupClientPath)
        Me.tabSetup.Controls.Add(Me._setupLicense)
        Me.tabSetup.Controls.Add(Me._setupVersion)
        Me.tabSetup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabSetup.Location = New System.Drawing.Point(0, 0)
        Me.tabSetup.Name = "tabSetup"
        Me.tabSetup.SelectedIndex = 0
        Me.tabSetup.Size = New System.Drawing.Size(511, 303)
        Me.tabSetup.TabIndex = 2
        '
        '_setupClient
        '
        Me._setupClient.BackgroundImage = My.Resources.Resources.computer_pencil
        Me._setupClient.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me._setupClient.Controls.Add(Me.cb_doubleclickselectsmainkey)
        Me._setupClient.Controls.Add(Me.gb_dbtype)
        Me._setupClient.Controls.Add(Me.cb_dbautoconnect)
        Me._setupClient.Controls.Add(Me.lbl_setupClient)
        Me._setupClient.Controls.Add(Me.lbl_selectlanguage)
        Me._setupClient.Controls.Add(Me.cbLanguages)
        Me._setupClient.Location = New System.Drawing.Point(4, 22)
        Me._setupClient.Name = "_setupClient"
        Me._setupClient.Size = New System.Drawing.Size(503, 277)
        Me._setupClient.TabIndex = 4
        Me._setupClient.Text = "_setupClient"
        Me._setupClient.UseVisualStyleBackColor = True
        '
        'cb_doubleclickselectsmainkey
        '
        Me.cb_doubleclickselectsmainkey.Location = New System.Drawing.Point(13, 126)
        Me.cb_doubleclickselectsmainkey.Name = "cb_doubleclickselectsmainkey"
        Me.cb_doubleclickselectsmainkey.Size = New System.Drawing.Size(462, 17)
        Me.cb_doubleclickselectsmainkey.TabIndex = 31
        Me.cb_doubleclickselectsmainkey.Text = "cb_doubleclickselectsmainkey"
        Me.cb_doubleclickselectsmainkey.UseVisualStyleBackColor = True
        '
        'gb_dbtype
        '
        Me.gb_dbtype.Controls.Add(Me.rb_PostgreSQL)
        Me.gb_dbtype.Controls.Add(Me.rb_SQLite)
        Me.gb_dbtype.Location = New System.Drawing.Point(13, 70)
        Me.gb_dbtype.Name = "gb_dbtype"
        Me.gb_dbtype.Size = New System.Drawing.Size(462, 50)
        Me.gb_dbtype.TabIndex = 30
        Me.gb_dbtype.TabStop = False
        Me.gb_dbtype.Tag = "DBon0"
        Me.gb_dbtype.Text = "gb_dbtype"
        '
        'rb_PostgreSQL
        '
        Me.rb_PostgreSQL.Location = New System.Drawing.Point(246, 19)
        Me.rb_PostgreSQL.Name = "rb_PostgreSQL"
        Me.rb_PostgreSQL.Size = New System.Drawing.Size(210, 24)
        Me.rb_PostgreSQL.TabIndex = 1
        Me.rb_PostgreSQL.TabStop = True
        Me.rb_PostgreSQL.Text = "rb_PostgreSQL"
        Me.rb_PostgreSQL.UseVisualStyleBackColor = True
        '
        'rb_SQLite
        '
        Me.rb_SQLite.Location = New System.Drawing.Point(13, 19)
        Me.rb_SQLite.Name = "rb_SQLite"
        Me.rb_SQLite.Size = New System.Drawing.Size(210, 24)
        Me.rb_SQLite.TabIndex = 0
        Me.rb_SQLite.TabStop = True
        Me.rb_SQLite.Text = "rb_SQLite"
        Me.rb_SQLite.UseVisualStyleBackColor = True
        '
        'cb_dbautoconnect
        '
        Me.cb_dbautoconnect.Location = New System.Drawing.Point(13, 47)
        Me.cb_dbautoconnect.Name = "cb_dbautoconnect"
        Me.cb_dbautoconnect.Size = New System.Drawing.Size(462, 17)
        Me.cb_dbautoconnect.TabIndex = 29
        Me.cb_dbautoconnect.Text = "cb_dbautoconnect"
        Me.cb_dbautoconnect.UseVisualStyleBackColor = True
        '
        'lbl_setupClient
        '
        Me.lbl_setupClient.AutoSize = True
        Me.lbl_setupClient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_setupClient.Location = New System.Drawing.Point(23, 2)
        Me.lbl_setupClient.Name = "lbl_setupClient"
        Me.lbl_setupClient.Size = New System.Drawing.Size(90, 13)
        Me.lbl_setupClient.TabIndex = 28
        Me.lbl_setupClient.Text = "lbl_setupClient"
        '
        'lbl_selectlanguage
        '
        Me.lbl_selectlanguage.Location = New System.Drawing.Point(10, 23)
        Me.lbl_selectlanguage.Name = "lbl_selectlanguage"
        Me.lbl_selectlanguage.Size = New System.Drawing.Size(165, 17)
        Me.lbl_selectlanguage.TabIndex = 1
        Me.lbl_selectlanguage.Text = "lbl_selectlanguage"
        '
        'cbLanguages
        '
        Me.cbLanguages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLanguages.FormattingEnabled = True
        Me.cbLanguages.Location = New System.Drawing.Point(181, 20)
        Me.cbLanguages.Name = "cbLanguages"
        Me.cbLanguages.Size = New System.Drawing.Size(208, 21)
        Me.cbLanguages.TabIndex = 0
        '
        '_setupClientPath
        '
        Me._setupClientPath.BackgroundImage = My.Resources.Resources.folder_smiley
        Me._setupClientPath.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me._setupClientPath.Controls.Add(Me.tb_qrcodebeleg)
        Me._setupClientPath.Controls.Add(Me.lbl_qrcodebeleg)
        Me._setupClientPath.Controls.Add(Me.btnselectqrbeleg)
        Me._setupClientPath.Controls.Add(Me.tb_gsexe)
        Me._setupClientPath.Controls.Add(Me.lbl_gsexe)
        Me._setupClientPath.Controls.Add(Me.btnselectgsexe)
        Me._setupClientPath.Controls.Add(Me.tb_analyspath)
        Me._setupClientPath.Controls.Add(Me.lbl_analyspath)
        Me._setupClientPath.Controls.Add(Me.btnselectanalyspath)
        Me._setupClientPath.Controls.Add(Me.lbl_setupClientPath)
        Me._setupClientPath.Controls.Add(Me.tb_standardtbeleg)
        Me._setupClientPath.Controls.Add(Me.lbl_standardtbeleg)
        Me._setupClientPath.Controls.Add(Me.btnselecttbeleg)
        Me._setupClientPath.Location = New System.Drawing.Point(4, 22)
        Me._setupClientPath.Name = "_setupClientPath"
        Me._setupClientPath.Size = New System.Drawing.Size(503, 277)
        Me._setupClientPath.TabIndex = 6
        Me._setupClientPath.Text = "_setupClientPath"
        Me._setupClientPath.UseVisualStyleBackColor = True
        '
        'tb_qrcodebeleg
        '
        Me.tb_qrcodebeleg.Location = New System.Drawing.Point(13, 164)
        Me.tb_qrcodebeleg.Name = "tb_qrcodebeleg"
        Me.tb_qrcodebeleg.Size = New System.Drawing.Size(388, 20)
        Me.tb_qrcodebeleg.TabIndex = 15
        Me.tb_qrcodebeleg.Text = "tb_qrcodebeleg"
        '
        'lbl_qrcodebeleg
        '
        Me.lbl_qrcodebeleg.Location = New System.Drawing.Point(10, 149)
        Me.lbl_qrcodebeleg.Name = "lbl_qrcodebeleg"
        Me.lbl_qrcodebeleg.Size = New System.Drawing.Size(391, 17)
        Me.lbl_qrcodebeleg.TabIndex = 14
        Me.lbl_qrcodebeleg.Text = "lbl_qrcodebeleg"
        '
        'btnselectqrbeleg
        '
        Me.btnselectqrbeleg.Image = My.Resources.Resources.folder_open_document
        Me.btnselectqrbeleg.Location = New System.Drawing.Point(407, 159)
        Me.btnselectqrbeleg.Name = "btnselectqrbeleg"
        Me.btnselectqrbeleg.Size = New System.Drawing.Size(70, 29)
        Me.btnselectqrbeleg.TabIndex = 13
        Me.btnselectqrbeleg.UseVisualStyleBackColor = True
        '
        'tb_gsexe
        '
        Me.tb_gsexe.Location = New System.Drawing.Point(13, 122)
        Me.tb_gsexe.Name = "tb_gsexe"
        Me.tb_gsexe.Size = New System.Drawing.Size(388, 20)
        Me.tb_gsexe.TabIndex = 12
        Me.tb_gsexe.Text = "tb_gsexe"
        '
        'lbl_gsexe
        '
        Me.lbl_gsexe.Location = New System.Drawing.Point(10, 107)
        Me.lbl_gsexe.Name = "lbl_gsexe"
        Me.lbl_gsexe.Size = New System.Drawing.Size(391, 17)
        Me.lbl_gsexe.TabIndex = 11
        Me.lbl_gsexe.Text = "lbl_gsexe"
        '
        'btnselectgsexe
        '
        Me.btnselectgsexe.Image = My.Resources.Resources.folder_open_document
        Me.btnselectgsexe.Location = New System.Drawing.Point(407, 117)
        Me.btnselectgsexe.Name = "btnselectgsexe"
        Me.btnselectgsexe.Size = New System.Drawing.Size(70, 29)
        Me.btnselectgsexe.TabIndex = 7
        Me.btnselectgsexe.UseVisualStyleBackColor = True
        '
        'tb_analyspath
        '
        Me.tb_analyspath.Location = New System.Drawing.Point(13, 80)
        Me.tb_analyspath.Name = "tb_analyspath"
        Me.tb_analyspath.Size = New System.Drawing.Size(388, 20)
        Me.tb_analyspath.TabIndex = 6
        Me.tb_analyspath.Text = "tb_analyspath"
        '
        'lbl_analyspath
        '
        Me.lbl_analyspath.Location = New System.Drawing.Point(10, 65)
        Me.lbl_analyspath.Name = "lbl_analyspath"
        Me.lbl_analyspath.Size = New System.Drawing.Size(391, 17)
        Me.lbl_analyspath.TabIndex = 5
        Me.lbl_analyspath.Text = "lbl_analyspath"
        '
        'btnselectanalyspath
        '
        Me.btnselectanalyspath.Image = My.Resources.Resources.folder_open
        Me.btnselectanalyspath.Location = New System.Drawing.Point(407, 75)
        Me.btnselectanalyspath.Name = "btnselectanalyspath"
        Me.btnselectanalyspath.Size = New System.Drawing.Size(70, 29)
        Me.btnselectanalyspath.TabIndex = 4
        Me.btnselectanalyspath.UseVisualStyleBackColor = True
        '
        'lbl_setupClientPath
        '
        Me.lbl_setupClientPath.AutoSize = True
        Me.lbl_setupClientPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_setupClientPath.Location = New System.Drawing.Point(23, 2)
        Me.lbl_setupClientPath.Name = "lbl_setupClientPath"
        Me.lbl_setupClientPath.Size = New System.Drawing.Size(116, 13)
        Me.lbl_setupClientPath.TabIndex = 3
        Me.lbl_setupClientPath.Text = "lbl_setupClientPath"
        '
        'tb_standardtbeleg
        '
        Me.tb_standardtbeleg.Location = New System.Drawing.Point(13, 38)
        Me.tb_standardtbeleg.Name = "tb_standardtbeleg"
        Me.tb_standardtbeleg.Size = New System.Drawing.Size(388, 20)
        Me.tb_standardtbeleg.TabIndex = 2
        Me.tb_standardtbeleg.Text = "tb_standardtbeleg"
        '
        'lbl_standardtbeleg
        '
        Me.lbl_standardtbeleg.Location = New System.Drawing.Point(10, 23)
        Me.lbl_standardtbeleg.Name = "lbl_standardtbeleg"
        Me.lbl_standardtbeleg.Size = New System.Drawing.Size(391, 17)
        Me.lbl_standardtbeleg.TabIndex = 1
        Me.lbl_standardtbeleg.Text = "lbl_standardtbeleg"
        '
        'btnselecttbeleg
        '
        Me.btnselecttbeleg.Image = My.Resources.Resources.folder_open_document
        Me.btnselecttbeleg.Location = New System.Drawing.Point(407, 33)
        Me.btnselecttbeleg.Name = "btnselecttbeleg"
        Me.btnselecttbeleg.Size = New System.Drawing.Size(70, 29)
        Me.btnselecttbeleg.TabIndex = 0
        Me.btnselecttbeleg.UseVisualStyleBackColor = True
        '
        '_setupLicense
        '
        Me._setupLicense.BackgroundImage = My.Resources.Resources.license_key
        Me._setupLicense.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me._setupLicense.Controls.Add(Me.btnsavelicencekey)
        Me._setupLicense.Controls.Add(Me.btncleanlicence)
        Me._setupLicense.Controls.Add(Me.btnselectlicencekey)
        Me._setupLicense.Controls.Add(Me.lbllicensekey)
        Me._setupLicense.Controls.Add(Me.lbl_setupLicense)
        Me._setupLicense.Location = New System.Drawing.Point(4, 22)
        Me._setupLicense.Name = "_setupLicense"
        Me._setupLicense.Size = New System.Drawing.Size(503, 277)
        Me._setupLicense.TabIndex = 3
        Me._setupLicense.Text = "_setupLicense"
        Me._setupLicense.UseVisualStyleBackColor = True
        '
        'btnsavelicencekey
        '
        Me.btnsavelicencekey.Image = My.Resources.Resources.licence_save
        Me.btnsavelicencekey.Location = New System.Drawing.Point(408, 58)
        Me.btnsavelicencekey.Name = "btnsavelicencekey"
        Me.btnsavelicencekey.Size = New System.Drawing.Size(70, 29)
        Me.btnsavelicencekey.TabIndex = 33
        Me.btnsavelicencekey.UseVisualStyleBackColor = True
        '
        'btncleanlicence
        '
        Me.btncleanlicence.Image = My.Resources.Resources.eraser
        Me.btncleanlicence.Location = New System.Drawing.Point(409, 93)
        Me.btncleanlicence.Name = "btncleanlicence"
        Me.btncleanlicence.Size = New System.Drawing.Size(70, 29)
        Me.btncleanlicence.TabIndex = 32
        Me.btncleanlicence.UseVisualStyleBackColor = True
        '
        'btnselectlicencekey
        '
        Me.btnselectlicencekey.Image = My.Resources.Resources.folder_open_document
        Me.btnselectlicencekey.Location = New System.Drawing.Point(408, 23)
        Me.btnselectlicencekey.Name = "btnselectlicencekey"
        Me.btnselectlicencekey.Size = New System.Drawing.Size(70, 29)
        Me.btnselectlicencekey.TabIndex = 31
        Me.btnselectlicencekey.UseVisualStyleBackColor = True
        '
        'lbllicensekey
        '
        Me.lbllicensekey.AllowDrop = True
        Me.lbllicensekey.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbllicensekey.Image = My.Resources.Resources.drag_licence
        Me.lbllicensekey.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.lbllicensekey.Location = New System.Drawing.Point(10, 23)
        Me.lbllicensekey.Name = "lbllicensekey"
        Me.lbllicensekey.Size = New System.Drawing.Size(381, 172)
        Me.lbllicensekey.TabIndex = 30
        Me.lbllicensekey.UseMnemonic = False
        '
        'lbl_setupLicense
        '
        Me.lbl_setupLicense.AutoSize = True
        Me.lbl_setupLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_setupLicense.Location = New System.Drawing.Point(23, 2)
        Me.lbl_setupLicense.Name = "lbl_setupLicense"
        Me.lbl_setupLicense.Size = New System.Drawing.Size(102, 13)
        Me.lbl_setupLicense.TabIndex = 29
        Me.lbl_setupLicense.Text = "lbl_setupLicense"
        '
        '_setupVersion
        '
        Me._setupVersion.BackgroundImage = My.Resources.Resources.globe_network
        Me._setupVersion.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me._setupVersion.Controls.Add(Me.btnrefreshversionhistory)
        Me._setupVersion.Controls.Add(Me.rtbversionhistory)
        Me._setupVersion.Controls.Add(Me.lbl_setupVersion)
        Me._setupVersion.Location = New System.Drawing.Point(4, 22)
        Me._setupVersion.Name = "_setupVersion"
        Me._setupVersion.Size = New System.Drawing.Size(503, 277)
        Me._setupVersion.TabIndex = 7
        Me._setupVersion.Text = "_setupVersion"
        Me._setupVersion.UseVisualStyleBackColor = True
        '
        'btnrefreshversionhistory
        '
        Me.btnrefreshversionhistory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnrefreshversionhistory.Image = My.Resources.Resources.arrow_circle
        Me.btnrefreshversionhistory.Location = New System.Drawing.Point(474, 3)
        Me.btnrefreshversionhistory.Name = "btnrefreshversionhistory"
        Me.btnrefreshversionhistory.Size = New System.Drawing.Size(26, 23)
        Me.btnrefreshversionhistory.TabIndex = 31
        Me.btnrefreshversionhistory.UseVisualStyleBackColor = True
        '
        'rtbversionhistory
        '
        Me.rtbversionhistory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbversionhistory.Location = New System.Drawing.Point(10, 29)
        Me.rtbversionhistory.Name = "rtbversionhistory"
        Me.rtbversionhistory.ReadOnly = True
        Me.rtbversionhistory.Size = New System.Drawing.Size(490, 245)
        Me.rtbversionhistory.TabIndex = 0
        Me.rtbversionhistory.Text = ""
        '
        'lbl_setupVersion
        '
        Me.lbl_setupVersion.AutoSize = True
        Me.lbl_setupVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_setupVersion.Location = New System.Drawing.Point(23, 2)
        Me.lbl_setupVersion.Name = "lbl_setupVersion"
        Me.lbl_setupVersion.Size = New System.Drawing.Size(100, 13)
        Me.lbl_setupVersion.TabIndex = 30
        Me.lbl_setupVersion.Text = "lbl_setupVersion"
        '
        'btnexit
        '
        Me.btnexit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnexit.Image = CType(resources.GetObject("btnexit.Image"), System.Drawing.Image)
        Me.btnexit.Location = New System.Drawing.Point(627, 5)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.Size = New System.Drawing.Size(89, 46)
        Me.btnexit.TabIndex = 21
        Me.btnexit.UseVisualStyleBackColor = True
        '
        'btnok
        '
        Me.btnok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnok.Image = CType(resources.GetObject("btnok.Image"), System.Drawing.Image)
        Me.btnok.Location = New System.Drawing.Point(532, 5)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(89, 46)
        Me.btnok.TabIndex = 20
        Me.btnok.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(5)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnok)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnexit)
        Me.SplitContainer1.Size = New System.Drawing.Size(724, 378)
        Me.SplitContainer1.SplitterDistance = 315
        Me.SplitContainer1.TabIndex = 23
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(5, 5)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SetupListFromTabControl1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer2.Size = New System.Drawing.Size(714, 305)
        Me.SplitContainer2.SplitterDistance = 197
        Me.SplitContainer2.TabIndex = 0
        '
        'SetupListFromTabControl1
        '
        Me.SetupListFromTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SetupListFromTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.SetupListFromTabControl1.Name = "SetupListFromTabControl1"
        Me.SetupListFromTabControl1.Size = New System.Drawing.Size(197, 305)
        Me.SetupListFromTabControl1.TabIndex = 22
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.tabSetup)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(513, 305)
        Me.Panel1.TabIndex = 3
        '
        'frmEinstellungenClient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(724, 378)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(740, 417)
        Me.Name = "frmEinstellungenClient"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "_frmEinstellungenClient"
        Me.tabSetup.ResumeLayout(False)
        Me._setupClient.ResumeLayout(False)
        Me._setupClient.PerformLayout()
        Me.gb_dbtype.ResumeLayout(False)
        Me._setupClientPath.ResumeLayout(False)
        Me._setupClientPath.PerformLayout()
        Me._setupLicense.ResumeLayout(False)
        Me._setupLicense.PerformLayout()
        Me._setupVersion.ResumeLayout(False)
        Me._setupVersion.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabSetup As System.Windows.Forms.TabControl
    Friend WithEvents btnexit As System.Windows.Forms.Button
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents _setupLicense As System.Windows.Forms.TabPage
    Friend WithEvents _setupClient As System.Windows.Forms.TabPage
    Friend WithEvents lbl_selectlanguage As System.Windows.Forms.Label
    Friend WithEvents cbLanguages As System.Windows.Forms.ComboBox
    Friend WithEvents _setupClientPath As System.Windows.Forms.TabPage
    Friend WithEvents tb_standardtbeleg As System.Windows.Forms.TextBox
    Friend WithEvents lbl_standardtbeleg As System.Windows.Forms.Label
    Friend WithEvents btnselecttbeleg As System.Windows.Forms.Button
    Friend WithEvents lbl_setupClient As System.Windows.Forms.Label
    Friend WithEvents lbl_setupClientPath As System.Windows.Forms.Label
    Friend WithEvents cb_dbautoconnect As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_setupLicense As System.Windows.Forms.Label
    Friend WithEvents lbllicensekey As System.Windows.Forms.Label
    Friend WithEvents btnselectlicencekey As System.Windows.Forms.Button
    Friend WithEvents btncleanlicence As System.Windows.Forms.Button
    Friend WithEvents tb_analyspath As System.Windows.Forms.TextBox
    Friend WithEvents lbl_analyspath As System.Windows.Forms.Label
    Friend WithEvents btnselectanalyspath As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents gb_dbtype As System.Windows.Forms.GroupBox
    Friend WithEvents rb_PostgreSQL As System.Windows.Forms.RadioButton
    Friend WithEvents rb_SQLite As System.Windows.Forms.RadioButton
    Friend WithEvents SetupListFromTabControl1 As Palettenkonto_v3.SetupListFromTabControl
    Friend WithEvents tb_gsexe As System.Windows.Forms.TextBox
    Friend WithEvents lbl_gsexe As System.Windows.Forms.Label
    Friend WithEvents btnselectgsexe As System.Windows.Forms.Button
    Friend WithEvents tb_qrcodebeleg As System.Windows.Forms.TextBox
    Friend WithEvents lbl_qrcodebeleg As System.Windows.Forms.Label
    Friend WithEvents btnselectqrbeleg As System.Windows.Forms.Button
    Friend WithEvents cb_doubleclickselectsmainkey As System.Windows.Forms.CheckBox
    Friend WithEvents btnsavelicencekey As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents _setupVersion As System.Windows.Forms.TabPage
    Friend WithEvents lbl_setupVersion As System.Windows.Forms.Label
    Friend WithEvents rtbversionhistory As System.Windows.Forms.RichTextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnrefreshversionhistory As System.Windows.Forms.Button
End Class
