Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuprogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnutipToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuhelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuinfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuexitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnudatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnudbconnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnudbconnectnewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnudbuserchangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnudbusereditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnudbdisconnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnudbcreateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnudbsetupToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnudbrefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnudbtoolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnudbtoolimportfromv2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnudbbackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnudbrestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnudbvacuumToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuCreateDummyDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TauschpartnerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnutpadd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnutpedit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnutpdocuments = New System.Windows.Forms.ToolStripMenuItem()
        Me.LadungstraegerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnultadd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnultedit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnultdocuments = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnubewegungenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnubewbuchung = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnubewedit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnubeweditwv = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnubewdocuments = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnubewvalidateadd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnubewvalidateremove = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuchainadd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuchainerase = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CallanalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditanalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateanalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TargetanalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionanalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeperatetpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefaultanalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuextras = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuautosortToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuopenwvToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnumobileimportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.webbest_menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuPluginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuloadpluginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ss_palkto = New System.Windows.Forms.StatusStrip()
        Me.ss_connectioninfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ss_dbuser = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ss_sbautorefresh = New System.Windows.Forms.ToolStripSplitButton()
        Me.mnu_autorefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.ss_mobilebuchungen = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ss_wv = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ss_webbest = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ss_register = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ss_LicenceNo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ss_countdown = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ss_capsLock = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ss_numLock = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer6 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer7 = New System.Windows.Forms.SplitContainer()
        Me.gb_tauschpartner = New System.Windows.Forms.GroupBox()
        Me.SplitContainer9 = New System.Windows.Forms.SplitContainer()
        Me.gb_maintp = New System.Windows.Forms.GroupBox()
        Me.btnmakemain = New System.Windows.Forms.Button()
        Me.btnerasemain = New System.Windows.Forms.Button()
        Me.btnmakestandardmain = New System.Windows.Forms.Button()
        Me.cb_tpstatus = New System.Windows.Forms.CheckBox()
        Me.cb_tpsaldofilter = New System.Windows.Forms.CheckBox()
        Me.btnTauschpartnerNew = New System.Windows.Forms.Button()
        Me.btnTauschpartnerEdit = New System.Windows.Forms.Button()
        Me.lbl_filterTP = New System.Windows.Forms.Label()
        Me.tbFilterTP = New System.Windows.Forms.TextBox()
        Me.btnerasetpfilter = New System.Windows.Forms.Button()
        Me.lbl_groupTP = New System.Windows.Forms.Label()
        Me.cb_groupTP = New System.Windows.Forms.ComboBox()
        Me.btnerasetpgroupfilter = New System.Windows.Forms.Button()
        Me.grdTauschpartner = New System.Windows.Forms.DataGridView()
        Me.gb_ladungstraeger = New System.Windows.Forms.GroupBox()
        Me.SplitContainer8 = New System.Windows.Forms.SplitContainer()
        Me.cb_ltstatus = New System.Windows.Forms.CheckBox()
        Me.btnLadungstraegerNew = New System.Windows.Forms.Button()
        Me.btnLadungstraegerEdit = New System.Windows.Forms.Button()
        Me.lbl_filterLT = New System.Windows.Forms.Label()
        Me.tbFilterLT = New System.Windows.Forms.TextBox()
        Me.btneraseltfilter = New System.Windows.Forms.Button()
        Me.lbl_groupLT = New System.Windows.Forms.Label()
        Me.cb_groupLT = New System.Windows.Forms.ComboBox()
        Me.btneraseltgroupfilter = New System.Windows.Forms.Button()
        Me.grdLadungstraeger = New System.Windows.Forms.DataGridView()
        Me.btntransact = New System.Windows.Forms.Button()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.gb_KontoFilter = New System.Windows.Forms.GroupBox()
        Me.flpKontoFIlter = New System.Windows.Forms.FlowLayoutPanel()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.gb_konto = New System.Windows.Forms.GroupBox()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.lblKontoInfo = New System.Windows.Forms.Label()
        Me.grdKonto = New System.Windows.Forms.DataGridView()
        Me.gb_kontosums = New System.Windows.Forms.GroupBox()
        Me.tabSumgrids = New System.Windows.Forms.TabControl()
        Me.Summe = New System.Windows.Forms.TabPage()
        Me.grdKontoSumme = New System.Windows.Forms.DataGridView()
        Me.Summebefore = New System.Windows.Forms.TabPage()
        Me.grdKontosummebefore = New System.Windows.Forms.DataGridView()
        Me.Summebetween = New System.Windows.Forms.TabPage()
        Me.grdKontosummebetween = New System.Windows.Forms.DataGridView()
        Me.cmnu_grid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnucolumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusavegridstate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuresetgridstate = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnu_grid2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuedit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnueditwv = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnudocuments = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuvalidateadd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuvalidateremove = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuunlock = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrDBcheck = New System.Windows.Forms.Timer(Me.components)
        Me.tmrDBstatusbar = New System.Windows.Forms.Timer(Me.components)
        Me.tmrLicenseText = New System.Windows.Forms.Timer(Me.components)
        Me.tmrHintDelay = New System.Windows.Forms.Timer(Me.components)
        Me.tmrDBrefresharrows = New System.Windows.Forms.Timer(Me.components)
        Me.tmrAnimateTransaction = New System.Windows.Forms.Timer(Me.components)
        Me.dlgDBopen = New System.Windows.Forms.OpenFileDialog()
        Me.dlgRPRTopen = New System.Windows.Forms.OpenFileDialog()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.mnuMain.SuspendLayout()
        Me.ss_palkto.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer6.Panel1.SuspendLayout()
        Me.SplitContainer6.Panel2.SuspendLayout()
        Me.SplitContainer6.SuspendLayout()
        CType(Me.SplitContainer7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer7.Panel1.SuspendLayout()
        Me.SplitContainer7.Panel2.SuspendLayout()
        Me.SplitContainer7.SuspendLayout()
        Me.gb_tauschpartner.SuspendLayout()
        CType(Me.SplitContainer9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer9.Panel1.SuspendLayout()
        Me.SplitContainer9.Panel2.SuspendLayout()
        Me.SplitContainer9.SuspendLayout()
        Me.gb_maintp.SuspendLayout()
        CType(Me.grdTauschpartner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_ladungstraeger.SuspendLayout()
        CType(Me.SplitContainer8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer8.Panel1.SuspendLayout()
        Me.SplitContainer8.Panel2.SuspendLayout()
        Me.SplitContainer8.SuspendLayout()
        CType(Me.grdLadungstraeger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.gb_KontoFilter.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.gb_konto.SuspendLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.grdKonto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_kontosums.SuspendLayout()
        Me.tabSumgrids.SuspendLayout()
        Me.Summe.SuspendLayout()
        CType(Me.grdKontoSumme, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Summebefore.SuspendLayout()
        CType(Me.grdKontosummebefore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Summebetween.SuspendLayout()
        CType(Me.grdKontosummebetween, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnu_grid.SuspendLayout()
        Me.cmnu_grid2.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuprogramToolStripMenuItem, Me.MnudatabaseToolStripMenuItem, Me.TauschpartnerToolStripMenuItem, Me.LadungstraegerToolStripMenuItem, Me.MnubewegungenToolStripMenuItem, Me.AnalysisToolStripMenuItem, Me.mnuextras, Me.MnuPluginToolStripMenuItem})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(1000, 24)
        Me.mnuMain.TabIndex = 0
        '
        'mnuprogramToolStripMenuItem
        '
        Me.mnuprogramToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSetupToolStripMenuItem, Me.MnutipToolStripMenuItem, Me.MnuhelpToolStripMenuItem, Me.MnuinfoToolStripMenuItem, Me.ToolStripMenuItem2, Me.MnuexitToolStripMenuItem})
        Me.mnuprogramToolStripMenuItem.Name = "mnuprogramToolStripMenuItem"
        Me.mnuprogramToolStripMenuItem.Text = "mnuprogram"
        '
        'mnuSetupToolStripMenuItem
        '
        Me.mnuSetupToolStripMenuItem.Name = "mnuSetupToolStripMenuItem"
        Me.mnuSetupToolStripMenuItem.Text = "mnuSetup"
        '
        'MnutipToolStripMenuItem
        '
        Me.MnutipToolStripMenuItem.Name = "MnutipToolStripMenuItem"
        Me.MnutipToolStripMenuItem.Text = "Mnutip"
        '
        'MnuhelpToolStripMenuItem
        '
        Me.MnuhelpToolStripMenuItem.Name = "MnuhelpToolStripMenuItem"
        Me.MnuhelpToolStripMenuItem.Text = "Mnuhelp"
        '
        'MnuinfoToolStripMenuItem
        '
        Me.MnuinfoToolStripMenuItem.Name = "MnuinfoToolStripMenuItem"
        Me.MnuinfoToolStripMenuItem.Text = "Mnuinfo"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        '
        'MnuexitToolStripMenuItem
        '
        Me.MnuexitToolStripMenuItem.Name = "MnuexitToolStripMenuItem"
        Me.MnuexitToolStripMenuItem.Text = "Mnuexit"
        '
        'MnudatabaseToolStripMenuItem
        '
        Me.MnudatabaseToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnudbconnectToolStripMenuItem, Me.MnudbuserchangeToolStripMenuItem, Me.MnudbusereditToolStripMenuItem, Me.MnudbdisconnectToolStripMenuItem, Me.MnudbcreateToolStripMenuItem, Me.MnudbsetupToolStripMenuItem1, Me.mnudbrefresh, Me.MnudbtoolsToolStripMenuItem})
        Me.MnudatabaseToolStripMenuItem.Name = "MnudatabaseToolStripMenuItem"
        Me.MnudatabaseToolStripMenuItem.Text = "Mnudatabase"
        '
        'MnudbconnectToolStripMenuItem
        '
        Me.MnudbconnectToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnudbconnectnewToolStripMenuItem})
        Me.MnudbconnectToolStripMenuItem.Name = "MnudbconnectToolStripMenuItem"
        Me.MnudbconnectToolStripMenuItem.Text = "Mnudbconnect"
        '
        'MnudbconnectnewToolStripMenuItem
        '
        Me.MnudbconnectnewToolStripMenuItem.Name = "MnudbconnectnewToolStripMenuItem"
        Me.MnudbconnectnewToolStripMenuItem.Text = "Mnudbconnectnew"
        '
        'MnudbuserchangeToolStripMenuItem
        '
        Me.MnudbuserchangeToolStripMenuItem.Name = "MnudbuserchangeToolStripMenuItem"
        Me.MnudbuserchangeToolStripMenuItem.Text = "Mnudbuserchange"
        '
        'MnudbusereditToolStripMenuItem
        '
        Me.MnudbusereditToolStripMenuItem.Name = "MnudbusereditToolStripMenuItem"
        Me.MnudbusereditToolStripMenuItem.Text = "Mnudbuseredit"
        '
        'MnudbdisconnectToolStripMenuItem
        '
        Me.MnudbdisconnectToolStripMenuItem.Name = "MnudbdisconnectToolStripMenuItem"
        Me.MnudbdisconnectToolStripMenuItem.Text = "Mnudbdisconnect"
        '
        'MnudbcreateToolStripMenuItem
        '
        Me.MnudbcreateToolStripMenuItem.Name = "MnudbcreateToolStripMenuItem"
        Me.MnudbcreateToolStripMenuItem.Text = "Mnudbcreate"
        '
        'MnudbsetupToolStripMenuItem1
        '
        Me.MnudbsetupToolStripMenuItem1.Name = "MnudbsetupToolStripMenuItem1"
        Me.MnudbsetupToolStripMenuItem1.Text = "Mnudbsetup"
        '
        'mnudbrefresh
        '
        Me.mnudbrefresh.Name = "mnudbrefresh"
        Me.mnudbrefresh.Text = "mnudbrefresh"
        '
        'MnudbtoolsToolStripMenuItem
        '
        Me.MnudbtoolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Mnudbtoolimportfromv2ToolStripMenuItem, Me.MnudbbackupToolStripMenuItem, Me.MnudbrestoreToolStripMenuItem, Me.MnudbvacuumToolStripMenuItem, Me.MnuCreateDummyDataToolStripMenuItem})
        Me.MnudbtoolsToolStripMenuItem.Name = "MnudbtoolsToolStripMenuItem"
        Me.MnudbtoolsToolStripMenuItem.Text = "Mnudbtools"
        '
        'Mnudbtoolimportfromv2ToolStripMenuItem
        '
        Me.Mnudbtoolimportfromv2ToolStripMenuItem.Name = "Mnudbtoolimportfromv2ToolStripMenuItem"
        Me.Mnudbtoolimportfromv2ToolStripMenuItem.Text = "Mnudbtoolimportfromv2"
        '
        'MnudbbackupToolStripMenuItem
        '
        Me.MnudbbackupToolStripMenuItem.Name = "MnudbbackupToolStripMenuItem"
        Me.MnudbbackupToolStripMenuItem.Text = "Mnudbbackup"
        '
        'MnudbrestoreToolStripMenuItem
        '
        Me.MnudbrestoreToolStripMenuItem.Name = "MnudbrestoreToolStripMenuItem"
        Me.MnudbrestoreToolStripMenuItem.Text = "Mnudbrestore"
        '
        'MnudbvacuumToolStripMenuItem
        '
        Me.MnudbvacuumToolStripMenuItem.Name = "MnudbvacuumToolStripMenuItem"
        Me.MnudbvacuumToolStripMenuItem.Text = "Mnudbvacuum"
        '
        'MnuCreateDummyDataToolStripMenuItem
        '
        Me.MnuCreateDummyDataToolStripMenuItem.Name = "MnuCreateDummyDataToolStripMenuItem"
        Me.MnuCreateDummyDataToolStripMenuItem.Text = "MnuCreateDummyData"
        '
        'TauschpartnerToolStripMenuItem
        '
        Me.TauschpartnerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnutpadd, Me.mnutpedit, Me.mnutpdocuments})
        Me.TauschpartnerToolStripMenuItem.Name = "TauschpartnerToolStripMenuItem"
        Me.TauschpartnerToolStripMenuItem.Text = "Tauschpartner"
        '
        'mnutpadd
        '
        Me.mnutpadd.Name = "mnutpadd"
        Me.mnutpadd.Text = "mnutpadd"
        '
        'mnutpedit
        '
        Me.mnutpedit.Name = "mnutpedit"
        Me.mnutpedit.Text = "mnutpedit"
        '
        'mnutpdocuments
        '
        Me.mnutpdocuments.Name = "mnutpdocuments"
        Me.mnutpdocuments.Text = "mnutpdocuments"
        '
        'LadungstraegerToolStripMenuItem
        '
        Me.LadungstraegerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnultadd, Me.mnultedit, Me.mnultdocuments})
        Me.LadungstraegerToolStripMenuItem.Name = "LadungstraegerToolStripMenuItem"
        Me.LadungstraegerToolStripMenuItem.Text = "Ladungstraeger"
        '
        'mnultadd
        '
        Me.mnultadd.Name = "mnultadd"
        Me.mnultadd.Text = "mnultadd"
        '
        'mnultedit
        '
        Me.mnultedit.Name = "mnultedit"
        Me.mnultedit.Text = "mnultedit"
        '
        'mnultdocuments
        '
        Me.mnultdocuments.Name = "mnultdocuments"
        Me.mnultdocuments.Text = "mnultdocuments"
        '
        'MnubewegungenToolStripMenuItem
        '
        Me.MnubewegungenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnubewbuchung, Me.mnubewedit, Me.mnubeweditwv, Me.mnubewdocuments, Me.mnubewvalidateadd, Me.mnubewvalidateremove, Me.mnuchainadd, Me.mnuchainerase})
        Me.MnubewegungenToolStripMenuItem.Name = "MnubewegungenToolStripMenuItem"
        Me.MnubewegungenToolStripMenuItem.Text = "Mnubewegungen"
        '
        'mnubewbuchung
        '
        Me.mnubewbuchung.Name = "mnubewbuchung"
        Me.mnubewbuchung.Text = "mnubewbuchung"
        '
        'mnubewedit
        '
        Me.mnubewedit.Name = "mnubewedit"
        Me.mnubewedit.Text = "mnubewedit"
        '
        'mnubeweditwv
        '
        Me.mnubeweditwv.Name = "mnubeweditwv"
        Me.mnubeweditwv.Text = "mnubeweditwv"
        '
        'mnubewdocuments
        '
        Me.mnubewdocuments.Name = "mnubewdocuments"
        Me.mnubewdocuments.Text = "mnubewdocuments"
        '
        'mnubewvalidateadd
        '
        Me.mnubewvalidateadd.Name = "mnubewvalidateadd"
        Me.mnubewvalidateadd.Text = "mnubewvalidateadd"
        '
        'mnubewvalidateremove
        '
        Me.mnubewvalidateremove.Name = "mnubewvalidateremove"
        Me.mnubewvalidateremove.Text = "mnubewvalidateremove"
        '
        'mnuchainadd
        '
        Me.mnuchainadd.Name = "mnuchainadd"
        Me.mnuchainadd.Text = "mnuchainadd"
        '
        'mnuchainerase
        '
        Me.mnuchainerase.Name = "mnuchainerase"
        Me.mnuchainerase.Text = "mnuchainerase"
        '
        'AnalysisToolStripMenuItem
        '
        Me.AnalysisToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CallanalysisToolStripMenuItem, Me.EditanalysisToolStripMenuItem, Me.CreateanalysisToolStripMenuItem, Me.TargetanalysisToolStripMenuItem, Me.OptionanalysisToolStripMenuItem})
        Me.AnalysisToolStripMenuItem.Name = "AnalysisToolStripMenuItem"
        Me.AnalysisToolStripMenuItem.Text = "Analysis"
        '
        'CallanalysisToolStripMenuItem
        '
        Me.CallanalysisToolStripMenuItem.Name = "CallanalysisToolStripMenuItem"
        Me.CallanalysisToolStripMenuItem.Text = "Callanalysis"
        '
        'EditanalysisToolStripMenuItem
        '
        Me.EditanalysisToolStripMenuItem.Name = "EditanalysisToolStripMenuItem"
        Me.EditanalysisToolStripMenuItem.Text = "Editanalysis"
        '
        'CreateanalysisToolStripMenuItem
        '
        Me.CreateanalysisToolStripMenuItem.Name = "CreateanalysisToolStripMenuItem"
        Me.CreateanalysisToolStripMenuItem.Text = "Createanalysis"
        '
        'TargetanalysisToolStripMenuItem
        '
        Me.TargetanalysisToolStripMenuItem.Name = "TargetanalysisToolStripMenuItem"
        Me.TargetanalysisToolStripMenuItem.Text = "Targetanalysis"
        '
        'OptionanalysisToolStripMenuItem
        '
        Me.OptionanalysisToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeperatetpToolStripMenuItem, Me.DefaultanalysisToolStripMenuItem})
        Me.OptionanalysisToolStripMenuItem.Name = "OptionanalysisToolStripMenuItem"
        Me.OptionanalysisToolStripMenuItem.Text = "Optionanalysis"
        '
        'SeperatetpToolStripMenuItem
        '
        Me.SeperatetpToolStripMenuItem.CheckOnClick = True
        Me.SeperatetpToolStripMenuItem.Name = "SeperatetpToolStripMenuItem"
        Me.SeperatetpToolStripMenuItem.Text = "Seperatetp"
        '
        'DefaultanalysisToolStripMenuItem
        '
        Me.DefaultanalysisToolStripMenuItem.CheckOnClick = True
        Me.DefaultanalysisToolStripMenuItem.Name = "DefaultanalysisToolStripMenuItem"
        Me.DefaultanalysisToolStripMenuItem.Text = "Defaultanalysis"
        '
        'mnuextras
        '
        Me.mnuextras.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuautosortToolStripMenuItem, Me.MnuopenwvToolStripMenuItem, Me.MnumobileimportToolStripMenuItem, Me.webbest_menu})
        Me.mnuextras.Name = "mnuextras"
        Me.mnuextras.Text = "mnuextras"
        '
        'MnuautosortToolStripMenuItem
        '
        Me.MnuautosortToolStripMenuItem.Name = "MnuautosortToolStripMenuItem"
        Me.MnuautosortToolStripMenuItem.Text = "Mnuautosort"
        '
        'MnuopenwvToolStripMenuItem
        '
        Me.MnuopenwvToolStripMenuItem.Name = "MnuopenwvToolStripMenuItem"
        Me.MnuopenwvToolStripMenuItem.Text = "Mnuopenwv"
        '
        'MnumobileimportToolStripMenuItem
        '
        Me.MnumobileimportToolStripMenuItem.Name = "MnumobileimportToolStripMenuItem"
        Me.MnumobileimportToolStripMenuItem.Text = "Mnumobileimport"
        '
        'webbest_menu
        '
        Me.webbest_menu.Enabled = False
        Me.webbest_menu.Name = "webbest_menu"
        Me.webbest_menu.Text = "webbest_menu"
        '
        'MnuPluginToolStripMenuItem
        '
        Me.MnuPluginToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuloadpluginToolStripMenuItem})
        Me.MnuPluginToolStripMenuItem.Name = "MnuPluginToolStripMenuItem"
        Me.MnuPluginToolStripMenuItem.Text = "MnuPlugin"
        '
        'MnuloadpluginToolStripMenuItem
        '
        Me.MnuloadpluginToolStripMenuItem.Name = "MnuloadpluginToolStripMenuItem"
        Me.MnuloadpluginToolStripMenuItem.Text = "Mnuloadplugin"
        '
        'ss_palkto
        '
        Me.ss_palkto.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ss_connectioninfo, Me.ss_dbuser, Me.ss_sbautorefresh, Me.ss_mobilebuchungen, Me.ss_wv, Me.ss_webbest, Me.ss_register, Me.ss_LicenceNo, Me.ss_countdown, Me.ss_capsLock, Me.ss_numLock})
        Me.ss_palkto.Location = New System.Drawing.Point(0, 658)
        Me.ss_palkto.Name = "ss_palkto"
        Me.ss_palkto.ShowItemToolTips = True
        Me.ss_palkto.Size = New System.Drawing.Size(1000, 22)
        Me.ss_palkto.TabIndex = 2
        '
        'ss_connectioninfo
        '
        Me.ss_connectioninfo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ss_connectioninfo.Name = "ss_connectioninfo"
        Me.ss_connectioninfo.Padding = New System.Windows.Forms.Padding(18, 0, 0, 0)
        Me.ss_connectioninfo.Spring = True
        Me.ss_connectioninfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ss_dbuser
        '
        Me.ss_dbuser.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ss_dbuser.Name = "ss_dbuser"
        Me.ss_dbuser.Padding = New System.Windows.Forms.Padding(18, 0, 0, 0)
        '
        'ss_sbautorefresh
        '
        Me.ss_sbautorefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ss_sbautorefresh.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_autorefresh})
        Me.ss_sbautorefresh.Image = Global.Palettenkonto_v3.My.Resources.Resources.arrow_circle_pause
        Me.ss_sbautorefresh.Name = "ss_sbautorefresh"
        Me.ss_sbautorefresh.Text = "Automatische Aktualisierung"
        '
        'mnu_autorefresh
        '
        Me.mnu_autorefresh.CheckOnClick = True
        Me.mnu_autorefresh.Name = "mnu_autorefresh"
        Me.mnu_autorefresh.Text = "Automatisch aktualisieren"
        '
        'ss_mobilebuchungen
        '
        Me.ss_mobilebuchungen.Image = Global.Palettenkonto_v3.My.Resources.Resources.mobile_phone__arrow
        Me.ss_mobilebuchungen.Name = "ss_mobilebuchungen"
        Me.ss_mobilebuchungen.Visible = False
        '
        'ss_wv
        '
        Me.ss_wv.AutoSize = False
        Me.ss_wv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ss_wv.Name = "ss_wv"
        Me.ss_wv.Size = New System.Drawing.Size(18, 17)
        Me.ss_wv.Visible = False
        '
        'ss_webbest
        '
        Me.ss_webbest.Image = Global.Palettenkonto_v3.My.Resources.Resources.globe_network
        Me.ss_webbest.Name = "ss_webbest"
        Me.ss_webbest.Visible = False
        '
        'ss_register
        '
        Me.ss_register.AutoSize = False
        Me.ss_register.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ss_register.Name = "ss_register"
        Me.ss_register.Size = New System.Drawing.Size(150, 17)
        '
        'ss_LicenceNo
        '
        Me.ss_LicenceNo.AutoSize = False
        Me.ss_LicenceNo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ss_LicenceNo.Name = "ss_LicenceNo"
        Me.ss_LicenceNo.Padding = New System.Windows.Forms.Padding(18, 0, 0, 0)
        Me.ss_LicenceNo.Size = New System.Drawing.Size(70, 17)
        Me.ss_LicenceNo.Visible = False
        '
        'ss_countdown
        '
        Me.ss_countdown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ss_countdown.Name = "ss_countdown"
        Me.ss_countdown.Padding = New System.Windows.Forms.Padding(18, 0, 0, 0)
        Me.ss_countdown.Visible = False
        '
        'ss_capsLock
        '
        Me.ss_capsLock.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ss_capsLock.Name = "ss_capsLock"
        Me.ss_capsLock.Padding = New System.Windows.Forms.Padding(18, 0, 0, 0)
        Me.ss_capsLock.Text = "CAPS"
        '
        'ss_numLock
        '
        Me.ss_numLock.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ss_numLock.Name = "ss_numLock"
        Me.ss_numLock.Padding = New System.Windows.Forms.Padding(18, 0, 0, 0)
        Me.ss_numLock.Text = "NUM"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 24)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer6)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1000, 634)
        Me.SplitContainer1.SplitterDistance = 380
        Me.SplitContainer1.TabIndex = 1
        '
        'SplitContainer6
        '
        Me.SplitContainer6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer6.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer6.IsSplitterFixed = True
        Me.SplitContainer6.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer6.Name = "SplitContainer6"
        Me.SplitContainer6.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer6.Panel1
        '
        Me.SplitContainer6.Panel1.Controls.Add(Me.SplitContainer7)
        '
        'SplitContainer6.Panel2
        '
        Me.SplitContainer6.Panel2.Controls.Add(Me.btntransact)
        Me.SplitContainer6.Size = New System.Drawing.Size(380, 634)
        Me.SplitContainer6.SplitterDistance = 570
        Me.SplitContainer6.TabIndex = 0
        '
        'SplitContainer7
        '
        Me.SplitContainer7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer7.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer7.Name = "SplitContainer7"
        Me.SplitContainer7.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer7.Panel1
        '
        Me.SplitContainer7.Panel1.Controls.Add(Me.gb_tauschpartner)
        '
        'SplitContainer7.Panel2
        '
        Me.SplitContainer7.Panel2.Controls.Add(Me.gb_ladungstraeger)
        Me.SplitContainer7.Size = New System.Drawing.Size(380, 570)
        Me.SplitContainer7.SplitterDistance = 340
        Me.SplitContainer7.TabIndex = 0
        '
        'gb_tauschpartner
        '
        Me.gb_tauschpartner.Controls.Add(Me.SplitContainer9)
        Me.gb_tauschpartner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gb_tauschpartner.Location = New System.Drawing.Point(0, 0)
        Me.gb_tauschpartner.Name = "gb_tauschpartner"
        Me.gb_tauschpartner.Size = New System.Drawing.Size(380, 340)
        Me.gb_tauschpartner.TabIndex = 0
        Me.gb_tauschpartner.TabStop = False
        Me.gb_tauschpartner.Text = "gb_tauschpartner"
        '
        'SplitContainer9
        '
        Me.SplitContainer9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer9.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer9.IsSplitterFixed = True
        Me.SplitContainer9.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer9.Name = "SplitContainer9"
        Me.SplitContainer9.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer9.Panel1
        '
        Me.SplitContainer9.Panel1.Controls.Add(Me.gb_maintp)
        Me.SplitContainer9.Panel1.Controls.Add(Me.cb_tpstatus)
        Me.SplitContainer9.Panel1.Controls.Add(Me.cb_tpsaldofilter)
        Me.SplitContainer9.Panel1.Controls.Add(Me.btnTauschpartnerNew)
        Me.SplitContainer9.Panel1.Controls.Add(Me.btnTauschpartnerEdit)
        Me.SplitContainer9.Panel1.Controls.Add(Me.lbl_filterTP)
        Me.SplitContainer9.Panel1.Controls.Add(Me.tbFilterTP)
        Me.SplitContainer9.Panel1.Controls.Add(Me.btnerasetpfilter)
        Me.SplitContainer9.Panel1.Controls.Add(Me.lbl_groupTP)
        Me.SplitContainer9.Panel1.Controls.Add(Me.cb_groupTP)
        Me.SplitContainer9.Panel1.Controls.Add(Me.btnerasetpgroupfilter)
        '
        'SplitContainer9.Panel2
        '
        Me.SplitContainer9.Panel2.Controls.Add(Me.grdTauschpartner)
        Me.SplitContainer9.Size = New System.Drawing.Size(374, 321)
        Me.SplitContainer9.SplitterDistance = 138
        Me.SplitContainer9.TabIndex = 0
        '
        'gb_maintp
        '
        Me.gb_maintp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_maintp.Controls.Add(Me.btnmakemain)
        Me.gb_maintp.Controls.Add(Me.btnerasemain)
        Me.gb_maintp.Controls.Add(Me.btnmakestandardmain)
        Me.gb_maintp.Location = New System.Drawing.Point(3, 0)
        Me.gb_maintp.Name = "gb_maintp"
        Me.gb_maintp.Size = New System.Drawing.Size(368, 48)
        Me.gb_maintp.TabIndex = 0
        Me.gb_maintp.TabStop = False
        Me.gb_maintp.Text = "gb_maintp"
        '
        'btnmakemain
        '
        Me.btnmakemain.Image = Global.Palettenkonto_v3.My.Resources.Resources.eye
        Me.btnmakemain.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnmakemain.Location = New System.Drawing.Point(6, 16)
        Me.btnmakemain.Name = "btnmakemain"
        Me.btnmakemain.Size = New System.Drawing.Size(294, 26)
        Me.btnmakemain.TabIndex = 0
        Me.btnmakemain.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnmakemain.UseMnemonic = False
        Me.btnmakemain.UseVisualStyleBackColor = True
        '
        'btnerasemain
        '
        Me.btnerasemain.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnerasemain.Image = Global.Palettenkonto_v3.My.Resources.Resources.eye_close
        Me.btnerasemain.Location = New System.Drawing.Point(304, 16)
        Me.btnerasemain.Name = "btnerasemain"
        Me.btnerasemain.Size = New System.Drawing.Size(28, 26)
        Me.btnerasemain.TabIndex = 1
        Me.btnerasemain.UseVisualStyleBackColor = True
        '
        'btnmakestandardmain
        '
        Me.btnmakestandardmain.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnmakestandardmain.Image = Global.Palettenkonto_v3.My.Resources.Resources.star
        Me.btnmakestandardmain.Location = New System.Drawing.Point(334, 16)
        Me.btnmakestandardmain.Name = "btnmakestandardmain"
        Me.btnmakestandardmain.Size = New System.Drawing.Size(28, 26)
        Me.btnmakestandardmain.TabIndex = 2
        Me.btnmakestandardmain.UseVisualStyleBackColor = True
        '
        'cb_tpstatus
        '
        Me.cb_tpstatus.AutoSize = True
        Me.cb_tpstatus.Checked = True
        Me.cb_tpstatus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_tpstatus.Location = New System.Drawing.Point(6, 57)
        Me.cb_tpstatus.Name = "cb_tpstatus"
        Me.cb_tpstatus.Size = New System.Drawing.Size(80, 17)
        Me.cb_tpstatus.TabIndex = 1
        Me.cb_tpstatus.Text = "cb_tpstatus"
        Me.cb_tpstatus.ThreeState = True
        Me.cb_tpstatus.UseVisualStyleBackColor = True
        '
        'cb_tpsaldofilter
        '
        Me.cb_tpsaldofilter.AutoSize = True
        Me.cb_tpsaldofilter.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.cb_tpsaldofilter.Location = New System.Drawing.Point(150, 57)
        Me.cb_tpsaldofilter.Name = "cb_tpsaldofilter"
        Me.cb_tpsaldofilter.Size = New System.Drawing.Size(98, 17)
        Me.cb_tpsaldofilter.TabIndex = 2
        Me.cb_tpsaldofilter.Text = "cb_tpsaldofilter"
        Me.cb_tpsaldofilter.ThreeState = True
        Me.cb_tpsaldofilter.UseVisualStyleBackColor = True
        '
        'btnTauschpartnerNew
        '
        Me.btnTauschpartnerNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTauschpartnerNew.Image = Global.Palettenkonto_v3.My.Resources.Resources.building__plus
        Me.btnTauschpartnerNew.Location = New System.Drawing.Point(306, 52)
        Me.btnTauschpartnerNew.Name = "btnTauschpartnerNew"
        Me.btnTauschpartnerNew.Size = New System.Drawing.Size(30, 28)
        Me.btnTauschpartnerNew.TabIndex = 3
        Me.btnTauschpartnerNew.UseVisualStyleBackColor = True
        '
        'btnTauschpartnerEdit
        '
        Me.btnTauschpartnerEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTauschpartnerEdit.Image = Global.Palettenkonto_v3.My.Resources.Resources.building__pencil
        Me.btnTauschpartnerEdit.Location = New System.Drawing.Point(338, 52)
        Me.btnTauschpartnerEdit.Name = "btnTauschpartnerEdit"
        Me.btnTauschpartnerEdit.Size = New System.Drawing.Size(30, 28)
        Me.btnTauschpartnerEdit.TabIndex = 4
        Me.btnTauschpartnerEdit.UseVisualStyleBackColor = True
        '
        'lbl_filterTP
        '
        Me.lbl_filterTP.AutoSize = True
        Me.lbl_filterTP.Location = New System.Drawing.Point(6, 89)
        Me.lbl_filterTP.Name = "lbl_filterTP"
        Me.lbl_filterTP.Size = New System.Drawing.Size(62, 13)
        Me.lbl_filterTP.TabIndex = 5
        Me.lbl_filterTP.Text = "lbl_filterTP"
        '
        'tbFilterTP
        '
        Me.tbFilterTP.Location = New System.Drawing.Point(80, 86)
        Me.tbFilterTP.Name = "tbFilterTP"
        Me.tbFilterTP.Size = New System.Drawing.Size(258, 20)
        Me.tbFilterTP.TabIndex = 6
        '
        'btnerasetpfilter
        '
        Me.btnerasetpfilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnerasetpfilter.Image = Global.Palettenkonto_v3.My.Resources.Resources.eraser
        Me.btnerasetpfilter.Location = New System.Drawing.Point(342, 84)
        Me.btnerasetpfilter.Name = "btnerasetpfilter"
        Me.btnerasetpfilter.Size = New System.Drawing.Size(26, 24)
        Me.btnerasetpfilter.TabIndex = 7
        Me.btnerasetpfilter.UseVisualStyleBackColor = True
        '
        'lbl_groupTP
        '
        Me.lbl_groupTP.AutoSize = True
        Me.lbl_groupTP.Location = New System.Drawing.Point(6, 115)
        Me.lbl_groupTP.Name = "lbl_groupTP"
        Me.lbl_groupTP.Size = New System.Drawing.Size(65, 13)
        Me.lbl_groupTP.TabIndex = 8
        Me.lbl_groupTP.Text = "lbl_groupTP"
        '
        'cb_groupTP
        '
        Me.cb_groupTP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_groupTP.FormattingEnabled = True
        Me.cb_groupTP.Location = New System.Drawing.Point(80, 112)
        Me.cb_groupTP.Name = "cb_groupTP"
        Me.cb_groupTP.Size = New System.Drawing.Size(258, 21)
        Me.cb_groupTP.TabIndex = 9
        '
        'btnerasetpgroupfilter
        '
        Me.btnerasetpgroupfilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnerasetpgroupfilter.Image = Global.Palettenkonto_v3.My.Resources.Resources.eraser
        Me.btnerasetpgroupfilter.Location = New System.Drawing.Point(342, 110)
        Me.btnerasetpgroupfilter.Name = "btnerasetpgroupfilter"
        Me.btnerasetpgroupfilter.Size = New System.Drawing.Size(26, 24)
        Me.btnerasetpgroupfilter.TabIndex = 10
        Me.btnerasetpgroupfilter.UseVisualStyleBackColor = True
        '
        'grdTauschpartner
        '
        Me.grdTauschpartner.AllowUserToAddRows = False
        Me.grdTauschpartner.AllowUserToDeleteRows = False
        Me.grdTauschpartner.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTauschpartner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTauschpartner.Location = New System.Drawing.Point(0, 0)
        Me.grdTauschpartner.Name = "grdTauschpartner"
        Me.grdTauschpartner.Size = New System.Drawing.Size(374, 179)
        Me.grdTauschpartner.TabIndex = 0
        '
        'gb_ladungstraeger
        '
        Me.gb_ladungstraeger.Controls.Add(Me.SplitContainer8)
        Me.gb_ladungstraeger.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gb_ladungstraeger.Location = New System.Drawing.Point(0, 0)
        Me.gb_ladungstraeger.Name = "gb_ladungstraeger"
        Me.gb_ladungstraeger.Size = New System.Drawing.Size(380, 226)
        Me.gb_ladungstraeger.TabIndex = 0
        Me.gb_ladungstraeger.TabStop = False
        Me.gb_ladungstraeger.Text = "gb_ladungstraeger"
        '
        'SplitContainer8
        '
        Me.SplitContainer8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer8.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer8.IsSplitterFixed = True
        Me.SplitContainer8.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer8.Name = "SplitContainer8"
        Me.SplitContainer8.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer8.Panel1
        '
        Me.SplitContainer8.Panel1.Controls.Add(Me.cb_ltstatus)
        Me.SplitContainer8.Panel1.Controls.Add(Me.btnLadungstraegerNew)
        Me.SplitContainer8.Panel1.Controls.Add(Me.btnLadungstraegerEdit)
        Me.SplitContainer8.Panel1.Controls.Add(Me.lbl_filterLT)
        Me.SplitContainer8.Panel1.Controls.Add(Me.tbFilterLT)
        Me.SplitContainer8.Panel1.Controls.Add(Me.btneraseltfilter)
        Me.SplitContainer8.Panel1.Controls.Add(Me.lbl_groupLT)
        Me.SplitContainer8.Panel1.Controls.Add(Me.cb_groupLT)
        Me.SplitContainer8.Panel1.Controls.Add(Me.btneraseltgroupfilter)
        '
        'SplitContainer8.Panel2
        '
        Me.SplitContainer8.Panel2.Controls.Add(Me.grdLadungstraeger)
        Me.SplitContainer8.Size = New System.Drawing.Size(374, 207)
        Me.SplitContainer8.SplitterDistance = 86
        Me.SplitContainer8.TabIndex = 0
        '
        'cb_ltstatus
        '
        Me.cb_ltstatus.AutoSize = True
        Me.cb_ltstatus.Checked = True
        Me.cb_ltstatus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_ltstatus.Location = New System.Drawing.Point(6, 5)
        Me.cb_ltstatus.Name = "cb_ltstatus"
        Me.cb_ltstatus.Size = New System.Drawing.Size(76, 17)
        Me.cb_ltstatus.TabIndex = 0
        Me.cb_ltstatus.Text = "cb_ltstatus"
        Me.cb_ltstatus.ThreeState = True
        Me.cb_ltstatus.UseVisualStyleBackColor = True
        '
        'btnLadungstraegerNew
        '
        Me.btnLadungstraegerNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLadungstraegerNew.Image = Global.Palettenkonto_v3.My.Resources.Resources.wooden_box__plus
        Me.btnLadungstraegerNew.Location = New System.Drawing.Point(306, 0)
        Me.btnLadungstraegerNew.Name = "btnLadungstraegerNew"
        Me.btnLadungstraegerNew.Size = New System.Drawing.Size(30, 28)
        Me.btnLadungstraegerNew.TabIndex = 1
        Me.btnLadungstraegerNew.UseVisualStyleBackColor = True
        '
        'btnLadungstraegerEdit
        '
        Me.btnLadungstraegerEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLadungstraegerEdit.Image = Global.Palettenkonto_v3.My.Resources.Resources.wooden_box__pencil
        Me.btnLadungstraegerEdit.Location = New System.Drawing.Point(338, 0)
        Me.btnLadungstraegerEdit.Name = "btnLadungstraegerEdit"
        Me.btnLadungstraegerEdit.Size = New System.Drawing.Size(30, 28)
        Me.btnLadungstraegerEdit.TabIndex = 2
        Me.btnLadungstraegerEdit.UseVisualStyleBackColor = True
        '
        'lbl_filterLT
        '
        Me.lbl_filterLT.AutoSize = True
        Me.lbl_filterLT.Location = New System.Drawing.Point(6, 37)
        Me.lbl_filterLT.Name = "lbl_filterLT"
        Me.lbl_filterLT.Size = New System.Drawing.Size(60, 13)
        Me.lbl_filterLT.TabIndex = 3
        Me.lbl_filterLT.Text = "lbl_filterLT"
        '
        'tbFilterLT
        '
        Me.tbFilterLT.Location = New System.Drawing.Point(80, 34)
        Me.tbFilterLT.Name = "tbFilterLT"
        Me.tbFilterLT.Size = New System.Drawing.Size(258, 20)
        Me.tbFilterLT.TabIndex = 4
        '
        'btneraseltfilter
        '
        Me.btneraseltfilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btneraseltfilter.Image = Global.Palettenkonto_v3.My.Resources.Resources.eraser
        Me.btneraseltfilter.Location = New System.Drawing.Point(342, 32)
        Me.btneraseltfilter.Name = "btneraseltfilter"
        Me.btneraseltfilter.Size = New System.Drawing.Size(26, 24)
        Me.btneraseltfilter.TabIndex = 5
        Me.btneraseltfilter.UseVisualStyleBackColor = True
        '
        'lbl_groupLT
        '
        Me.lbl_groupLT.AutoSize = True
        Me.lbl_groupLT.Location = New System.Drawing.Point(6, 63)
        Me.lbl_groupLT.Name = "lbl_groupLT"
        Me.lbl_groupLT.Size = New System.Drawing.Size(63, 13)
        Me.lbl_groupLT.TabIndex = 6
        Me.lbl_groupLT.Text = "lbl_groupLT"
        '
        'cb_groupLT
        '
        Me.cb_groupLT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_groupLT.FormattingEnabled = True
        Me.cb_groupLT.Location = New System.Drawing.Point(80, 60)
        Me.cb_groupLT.Name = "cb_groupLT"
        Me.cb_groupLT.Size = New System.Drawing.Size(258, 21)
        Me.cb_groupLT.TabIndex = 7
        '
        'btneraseltgroupfilter
        '
        Me.btneraseltgroupfilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btneraseltgroupfilter.Image = Global.Palettenkonto_v3.My.Resources.Resources.eraser
        Me.btneraseltgroupfilter.Location = New System.Drawing.Point(342, 58)
        Me.btneraseltgroupfilter.Name = "btneraseltgroupfilter"
        Me.btneraseltgroupfilter.Size = New System.Drawing.Size(26, 24)
        Me.btneraseltgroupfilter.TabIndex = 8
        Me.btneraseltgroupfilter.UseVisualStyleBackColor = True
        '
        'grdLadungstraeger
        '
        Me.grdLadungstraeger.AllowUserToAddRows = False
        Me.grdLadungstraeger.AllowUserToDeleteRows = False
        Me.grdLadungstraeger.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdLadungstraeger.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdLadungstraeger.Location = New System.Drawing.Point(0, 0)
        Me.grdLadungstraeger.Name = "grdLadungstraeger"
        Me.grdLadungstraeger.Size = New System.Drawing.Size(374, 117)
        Me.grdLadungstraeger.TabIndex = 0
        '
        'btntransact
        '
        Me.btntransact.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btntransact.Image = Global.Palettenkonto_v3.My.Resources.Resources.transaction_button_1
        Me.btntransact.Location = New System.Drawing.Point(0, 0)
        Me.btntransact.Name = "btntransact"
        Me.btntransact.Size = New System.Drawing.Size(380, 60)
        Me.btntransact.TabIndex = 0
        Me.btntransact.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.gb_KontoFilter)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(616, 634)
        Me.SplitContainer2.SplitterDistance = 230
        Me.SplitContainer2.TabIndex = 0
        '
        'gb_KontoFilter
        '
        Me.gb_KontoFilter.Controls.Add(Me.flpKontoFIlter)
        Me.gb_KontoFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gb_KontoFilter.Enabled = False
        Me.gb_KontoFilter.Location = New System.Drawing.Point(0, 0)
        Me.gb_KontoFilter.Name = "gb_KontoFilter"
        Me.gb_KontoFilter.Size = New System.Drawing.Size(230, 634)
        Me.gb_KontoFilter.TabIndex = 0
        Me.gb_KontoFilter.TabStop = False
        Me.gb_KontoFilter.Text = "gb_KontoFilter"
        '
        'flpKontoFIlter
        '
        Me.flpKontoFIlter.AutoScroll = True
        Me.flpKontoFIlter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpKontoFIlter.Location = New System.Drawing.Point(3, 16)
        Me.flpKontoFIlter.Name = "flpKontoFIlter"
        Me.flpKontoFIlter.Size = New System.Drawing.Size(224, 615)
        Me.flpKontoFIlter.TabIndex = 0
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.gb_konto)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.gb_kontosums)
        Me.SplitContainer3.Size = New System.Drawing.Size(382, 634)
        Me.SplitContainer3.SplitterDistance = 420
        Me.SplitContainer3.TabIndex = 0
        '
        'gb_konto
        '
        Me.gb_konto.Controls.Add(Me.SplitContainer4)
        Me.gb_konto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gb_konto.Location = New System.Drawing.Point(0, 0)
        Me.gb_konto.Name = "gb_konto"
        Me.gb_konto.Size = New System.Drawing.Size(382, 420)
        Me.gb_konto.TabIndex = 0
        Me.gb_konto.TabStop = False
        Me.gb_konto.Text = "gb_konto"
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.IsSplitterFixed = True
        Me.SplitContainer4.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.lblKontoInfo)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.grdKonto)
        Me.SplitContainer4.Size = New System.Drawing.Size(376, 401)
        Me.SplitContainer4.SplitterDistance = 25
        Me.SplitContainer4.TabIndex = 0
        '
        'lblKontoInfo
        '
        Me.lblKontoInfo.AutoEllipsis = True
        Me.lblKontoInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKontoInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblKontoInfo.Name = "lblKontoInfo"
        Me.lblKontoInfo.Size = New System.Drawing.Size(376, 25)
        Me.lblKontoInfo.TabIndex = 0
        Me.lblKontoInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grdKonto
        '
        Me.grdKonto.AllowUserToAddRows = False
        Me.grdKonto.AllowUserToDeleteRows = False
        Me.grdKonto.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdKonto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdKonto.Location = New System.Drawing.Point(0, 0)
        Me.grdKonto.Name = "grdKonto"
        Me.grdKonto.Size = New System.Drawing.Size(376, 372)
        Me.grdKonto.TabIndex = 0
        '
        'gb_kontosums
        '
        Me.gb_kontosums.Controls.Add(Me.tabSumgrids)
        Me.gb_kontosums.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gb_kontosums.Location = New System.Drawing.Point(0, 0)
        Me.gb_kontosums.Name = "gb_kontosums"
        Me.gb_kontosums.Size = New System.Drawing.Size(382, 210)
        Me.gb_kontosums.TabIndex = 0
        Me.gb_kontosums.TabStop = False
        Me.gb_kontosums.Text = "gb_kontosums"
        '
        'tabSumgrids
        '
        Me.tabSumgrids.Controls.Add(Me.Summe)
        Me.tabSumgrids.Controls.Add(Me.Summebefore)
        Me.tabSumgrids.Controls.Add(Me.Summebetween)
        Me.tabSumgrids.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabSumgrids.Location = New System.Drawing.Point(3, 16)
        Me.tabSumgrids.Name = "tabSumgrids"
        Me.tabSumgrids.SelectedIndex = 0
        Me.tabSumgrids.Size = New System.Drawing.Size(376, 191)
        Me.tabSumgrids.TabIndex = 0
        '
        'Summe
        '
        Me.Summe.Controls.Add(Me.grdKontoSumme)
        Me.Summe.Location = New System.Drawing.Point(4, 22)
        Me.Summe.Name = "Summe"
        Me.Summe.Size = New System.Drawing.Size(368, 165)
        Me.Summe.TabIndex = 0
        Me.Summe.Text = "Summe"
        Me.Summe.UseVisualStyleBackColor = True
        '
        'grdKontoSumme
        '
        Me.grdKontoSumme.AllowUserToAddRows = False
        Me.grdKontoSumme.AllowUserToDeleteRows = False
        Me.grdKontoSumme.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdKontoSumme.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdKontoSumme.Location = New System.Drawing.Point(0, 0)
        Me.grdKontoSumme.Name = "grdKontoSumme"
        Me.grdKontoSumme.Size = New System.Drawing.Size(368, 165)
        Me.grdKontoSumme.TabIndex = 0
        '
        'Summebefore
        '
        Me.Summebefore.Controls.Add(Me.grdKontosummebefore)
        Me.Summebefore.Location = New System.Drawing.Point(4, 22)
        Me.Summebefore.Name = "Summebefore"
        Me.Summebefore.Size = New System.Drawing.Size(368, 165)
        Me.Summebefore.TabIndex = 1
        Me.Summebefore.Text = "Summebefore"
        Me.Summebefore.UseVisualStyleBackColor = True
        '
        'grdKontosummebefore
        '
        Me.grdKontosummebefore.AllowUserToAddRows = False
        Me.grdKontosummebefore.AllowUserToDeleteRows = False
        Me.grdKontosummebefore.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdKontosummebefore.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdKontosummebefore.Location = New System.Drawing.Point(0, 0)
        Me.grdKontosummebefore.Name = "grdKontosummebefore"
        Me.grdKontosummebefore.Size = New System.Drawing.Size(368, 165)
        Me.grdKontosummebefore.TabIndex = 0
        '
        'Summebetween
        '
        Me.Summebetween.Controls.Add(Me.grdKontosummebetween)
        Me.Summebetween.Location = New System.Drawing.Point(4, 22)
        Me.Summebetween.Name = "Summebetween"
        Me.Summebetween.Size = New System.Drawing.Size(368, 165)
        Me.Summebetween.TabIndex = 2
        Me.Summebetween.Text = "Summebetween"
        Me.Summebetween.UseVisualStyleBackColor = True
        '
        'grdKontosummebetween
        '
        Me.grdKontosummebetween.AllowUserToAddRows = False
        Me.grdKontosummebetween.AllowUserToDeleteRows = False
        Me.grdKontosummebetween.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdKontosummebetween.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdKontosummebetween.Location = New System.Drawing.Point(0, 0)
        Me.grdKontosummebetween.Name = "grdKontosummebetween"
        Me.grdKontosummebetween.Size = New System.Drawing.Size(368, 165)
        Me.grdKontosummebetween.TabIndex = 0
        '
        'cmnu_grid
        '
        Me.cmnu_grid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnucolumns, Me.mnusavegridstate, Me.ToolStripSeparator1, Me.mnuresetgridstate})
        Me.cmnu_grid.Name = "cmnu_grid"
        '
        'mnucolumns
        '
        Me.mnucolumns.Name = "mnucolumns"
        Me.mnucolumns.Text = "mnucolumns"
        '
        'mnusavegridstate
        '
        Me.mnusavegridstate.Name = "mnusavegridstate"
        Me.mnusavegridstate.Text = "mnusavegridstate"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'mnuresetgridstate
        '
        Me.mnuresetgridstate.Name = "mnuresetgridstate"
        Me.mnuresetgridstate.Text = "mnuresetgridstate"
        '
        'cmnu_grid2
        '
        Me.cmnu_grid2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.mnuedit, Me.mnueditwv, Me.mnudocuments, Me.mnuvalidateadd, Me.mnuvalidateremove, Me.mnuunlock})
        Me.cmnu_grid2.Name = "cmnu_grid2"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Text = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Visible = False
        '
        'mnuedit
        '
        Me.mnuedit.Name = "mnuedit"
        Me.mnuedit.Text = "mnuedit"
        '
        'mnueditwv
        '
        Me.mnueditwv.Name = "mnueditwv"
        Me.mnueditwv.Text = "mnueditwv"
        '
        'mnudocuments
        '
        Me.mnudocuments.Name = "mnudocuments"
        Me.mnudocuments.Text = "mnudocuments"
        '
        'mnuvalidateadd
        '
        Me.mnuvalidateadd.Name = "mnuvalidateadd"
        Me.mnuvalidateadd.Text = "mnuvalidateadd"
        '
        'mnuvalidateremove
        '
        Me.mnuvalidateremove.Name = "mnuvalidateremove"
        Me.mnuvalidateremove.Text = "mnuvalidateremove"
        '
        'mnuunlock
        '
        Me.mnuunlock.Name = "mnuunlock"
        Me.mnuunlock.Text = "mnuunlock"
        '
        'tmrDBcheck
        '
        Me.tmrDBcheck.Interval = 30000
        '
        'tmrDBstatusbar
        '
        Me.tmrDBstatusbar.Enabled = True
        Me.tmrDBstatusbar.Interval = 1000
        '
        'tmrLicenseText
        '
        Me.tmrLicenseText.Enabled = True
        Me.tmrLicenseText.Interval = 150
        '
        'tmrHintDelay
        '
        Me.tmrHintDelay.Interval = 500
        '
        'tmrDBrefresharrows
        '
        Me.tmrDBrefresharrows.Interval = 150
        '
        'tmrAnimateTransaction
        '
        Me.tmrAnimateTransaction.Interval = 100
        '
        'dlgDBopen
        '
        Me.dlgDBopen.FileName = ""
        '
        'dlgRPRTopen
        '
        Me.dlgRPRTopen.FileName = ""
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 680)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ss_palkto)
        Me.Controls.Add(Me.mnuMain)
        Me.Icon = Global.Palettenkonto_v3.My.Resources.Resources.Logo
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmMain"
        Me.Text = "frmMain"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ss_palkto.ResumeLayout(False)
        Me.ss_palkto.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer6.Panel1.ResumeLayout(False)
        Me.SplitContainer6.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer6.ResumeLayout(False)
        Me.SplitContainer7.Panel1.ResumeLayout(False)
        Me.SplitContainer7.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer7.ResumeLayout(False)
        Me.gb_tauschpartner.ResumeLayout(False)
        Me.SplitContainer9.Panel1.ResumeLayout(False)
        Me.SplitContainer9.Panel1.PerformLayout()
        Me.SplitContainer9.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer9.ResumeLayout(False)
        Me.gb_maintp.ResumeLayout(False)
        CType(Me.grdTauschpartner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_ladungstraeger.ResumeLayout(False)
        Me.SplitContainer8.Panel1.ResumeLayout(False)
        Me.SplitContainer8.Panel1.PerformLayout()
        Me.SplitContainer8.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer8.ResumeLayout(False)
        CType(Me.grdLadungstraeger, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.gb_KontoFilter.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.gb_konto.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        CType(Me.grdKonto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_kontosums.ResumeLayout(False)
        Me.tabSumgrids.ResumeLayout(False)
        Me.Summe.ResumeLayout(False)
        CType(Me.grdKontoSumme, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Summebefore.ResumeLayout(False)
        CType(Me.grdKontosummebefore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Summebetween.ResumeLayout(False)
        CType(Me.grdKontosummebetween, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnu_grid.ResumeLayout(False)
        Me.cmnu_grid2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents grdTauschpartner As DataGridView
    Friend WithEvents cmnu_grid As ContextMenuStrip
    Friend WithEvents mnusavegridstate As ToolStripMenuItem
    Friend WithEvents mnucolumns As ToolStripMenuItem
    Friend WithEvents CreateanalysisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents gb_KontoFilter As GroupBox
    Friend WithEvents btnerasemain As Button
    Friend WithEvents btnmakestandardmain As Button
    Friend WithEvents tmrDBcheck As Timer
    Friend WithEvents cmnu_grid2 As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents mnuunlock As ToolStripMenuItem
    Friend WithEvents tmrDBstatusbar As Timer
    Friend WithEvents MnuinfoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ss_register As ToolStripStatusLabel
    Friend WithEvents tabSumgrids As TabControl
    Friend WithEvents Summe As TabPage
    Friend WithEvents grdKontoSumme As DataGridView
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents MnuexitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblKontoInfo As Label
    Friend WithEvents grdKonto As DataGridView
    Friend WithEvents tmrLicenseText As Timer
    Friend WithEvents ss_capsLock As ToolStripStatusLabel
    Friend WithEvents ss_numLock As ToolStripStatusLabel
    Friend WithEvents ss_LicenceNo As ToolStripStatusLabel
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents MnuhelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mnuresetgridstate As ToolStripMenuItem
    Friend WithEvents MnudatabaseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MnudbconnectToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MnudbuserchangeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MnudbdisconnectToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MnudbcreateToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MnudbsetupToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents Summebefore As TabPage
    Friend WithEvents grdKontosummebefore As DataGridView
    Friend WithEvents Summebetween As TabPage
    Friend WithEvents grdKontosummebetween As DataGridView
    Friend WithEvents MnudbtoolsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Mnudbtoolimportfromv2ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lbl_groupTP As Label
End Class
