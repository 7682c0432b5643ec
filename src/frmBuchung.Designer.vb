<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuchung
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBuchung))
        Me.lbl_date = New System.Windows.Forms.Label()
        Me.lbldp = New System.Windows.Forms.Label()
        Me.lbl_editorinfo = New System.Windows.Forms.Label()
        Me.lbl_creatorinfo = New System.Windows.Forms.Label()
        Me.lbl_editor = New System.Windows.Forms.Label()
        Me.lbl_creator = New System.Windows.Forms.Label()
        Me.gb_tp1 = New System.Windows.Forms.GroupBox()
        Me.btnchangetp1 = New System.Windows.Forms.Button()
        Me.lblTP1 = New System.Windows.Forms.Label()
        Me.gb_tp2 = New System.Windows.Forms.GroupBox()
        Me.btnchangetp2 = New System.Windows.Forms.Button()
        Me.lblTP2 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.gb_buchungsinfo = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lbl_time = New System.Windows.Forms.Label()
        Me.lbl_belegnr = New System.Windows.Forms.Label()
        Me.tbbelegnr = New System.Windows.Forms.TextBox()
        Me.lbl_text = New System.Windows.Forms.Label()
        Me.tbtext = New System.Windows.Forms.TextBox()
        Me.lbluserfield1 = New System.Windows.Forms.Label()
        Me.cbuserfield1 = New System.Windows.Forms.ComboBox()
        Me.btnadduserlist_1 = New System.Windows.Forms.Button()
        Me.lbluserfield2 = New System.Windows.Forms.Label()
        Me.cbuserfield2 = New System.Windows.Forms.ComboBox()
        Me.btnadduserlist_2 = New System.Windows.Forms.Button()
        Me.lbluserfield3 = New System.Windows.Forms.Label()
        Me.cbuserfield3 = New System.Windows.Forms.ComboBox()
        Me.btnadduserlist_3 = New System.Windows.Forms.Button()
        Me.gb_bewegungen = New System.Windows.Forms.GroupBox()
        Me.cb_ltstatus = New System.Windows.Forms.CheckBox()
        Me.cbnewlt = New System.Windows.Forms.ComboBox()
        Me.grdBuchung = New System.Windows.Forms.DataGridView()
        Me.gb_postactions = New System.Windows.Forms.GroupBox()
        Me.cb_previewtagqr = New System.Windows.Forms.CheckBox()
        Me.cb_tagqr = New System.Windows.Forms.CheckBox()
        Me.cb_opentransactdocuments = New System.Windows.Forms.CheckBox()
        Me.cb_editwv = New System.Windows.Forms.CheckBox()
        Me.cb_previewtbeleg = New System.Windows.Forms.CheckBox()
        Me.cb_tbeleg = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.gb_signatur = New System.Windows.Forms.GroupBox()
        Me.btnerasesignatur = New System.Windows.Forms.Button()
        Me.lbl_signaturnamevalue = New System.Windows.Forms.Label()
        Me.picsignatur = New System.Windows.Forms.PictureBox()
        Me.lbl_signaturname = New System.Windows.Forms.Label()
        Me.btnchainforward = New System.Windows.Forms.Button()
        Me.btnok2 = New System.Windows.Forms.Button()
        Me.btnexit = New System.Windows.Forms.Button()
        Me.btnchainback = New System.Windows.Forms.Button()
        Me.dtpdatum = New Palettenkonto_v3.clsMELNOTORDateTimePicker()
        Me.dtpzeit = New Palettenkonto_v3.clsMELNOTORDateTimePicker()
        Me.gb_tp1.SuspendLayout()
        Me.gb_tp2.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.gb_buchungsinfo.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.gb_bewegungen.SuspendLayout()
        CType(Me.grdBuchung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_postactions.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.gb_signatur.SuspendLayout()
        CType(Me.picsignatur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_date
        '
        Me.lbl_date.Location = New System.Drawing.Point(9, 6)
        Me.lbl_date.Name = "lbl_date"
        Me.lbl_date.Size = New System.Drawing.Size(118, 20)
        Me.lbl_date.TabIndex = 36
        Me.lbl_date.Text = "lbl_date"
        Me.lbl_date.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbldp
        '
        Me.lbldp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbldp.Font = New System.Drawing.Font("Microsoft Sans Serif", 72.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldp.Location = New System.Drawing.Point(271, 55)
        Me.lbldp.Name = "lbldp"
        Me.lbldp.Size = New System.Drawing.Size(28, 93)
        Me.lbldp.TabIndex = 2
        Me.lbldp.Text = ":"
        '
        'lbl_editorinfo
        '
        Me.lbl_editorinfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_editorinfo.Location = New System.Drawing.Point(266, 35)
        Me.lbl_editorinfo.Name = "lbl_editorinfo"
        Me.lbl_editorinfo.Size = New System.Drawing.Size(285, 17)
        Me.lbl_editorinfo.TabIndex = 36
        Me.lbl_editorinfo.Text = "lbl_editorinfo"
        '
        'lbl_creatorinfo
        '
        Me.lbl_creatorinfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_creatorinfo.Location = New System.Drawing.Point(266, 9)
        Me.lbl_creatorinfo.Name = "lbl_creatorinfo"
        Me.lbl_creatorinfo.Size = New System.Drawing.Size(285, 17)
        Me.lbl_creatorinfo.TabIndex = 35
        Me.lbl_creatorinfo.Text = "lbl_creatorinfo"
        '
        'lbl_editor
        '
        Me.lbl_editor.Location = New System.Drawing.Point(13, 36)
        Me.lbl_editor.Name = "lbl_editor"
        Me.lbl_editor.Size = New System.Drawing.Size(234, 16)
        Me.lbl_editor.TabIndex = 34
        Me.lbl_editor.Text = "lbl_editor"
        '
        'lbl_creator
        '
        Me.lbl_creator.Location = New System.Drawing.Point(13, 10)
        Me.lbl_creator.Name = "lbl_creator"
        Me.lbl_creator.Size = New System.Drawing.Size(234, 20)
        Me.lbl_creator.TabIndex = 33
        Me.lbl_creator.Text = "lbl_creator"
        '
        'gb_tp1
        '
        Me.gb_tp1.Controls.Add(Me.btnchangetp1)
        Me.gb_tp1.Controls.Add(Me.lblTP1)
        Me.gb_tp1.Location = New System.Drawing.Point(13, 65)
        Me.gb_tp1.Name = "gb_tp1"
        Me.gb_tp1.Size = New System.Drawing.Size(247, 105)
        Me.gb_tp1.TabIndex = 38
        Me.gb_tp1.TabStop = False
        Me.gb_tp1.Text = "gb_tp1"
        '
        'btnchangetp1
        '
        Me.btnchangetp1.Image = Global.Palettenkonto_v3.My.Resources.Resources.building__arrow
        Me.btnchangetp1.Location = New System.Drawing.Point(210, 0)
        Me.btnchangetp1.Name = "btnchangetp1"
        Me.btnchangetp1.Size = New System.Drawing.Size(29, 29)
        Me.btnchangetp1.TabIndex = 51
        Me.btnchangetp1.UseVisualStyleBackColor = True
        '
        'lblTP1
        '
        Me.lblTP1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTP1.Location = New System.Drawing.Point(6, 16)
        Me.lblTP1.Name = "lblTP1"
        Me.lblTP1.Size = New System.Drawing.Size(233, 80)
        Me.lblTP1.TabIndex = 1
        '
        'gb_tp2
        '
        Me.gb_tp2.Controls.Add(Me.btnchangetp2)
        Me.gb_tp2.Controls.Add(Me.lblTP2)
        Me.gb_tp2.Location = New System.Drawing.Point(310, 65)
        Me.gb_tp2.Name = "gb_tp2"
        Me.gb_tp2.Size = New System.Drawing.Size(247, 105)
        Me.gb_tp2.TabIndex = 39
        Me.gb_tp2.TabStop = False
        Me.gb_tp2.Text = "gb_tp2"
        '
        'btnchangetp2
        '
        Me.btnchangetp2.Image = Global.Palettenkonto_v3.My.Resources.Resources.building__arrow
        Me.btnchangetp2.Location = New System.Drawing.Point(212, 0)
        Me.btnchangetp2.Name = "btnchangetp2"
        Me.btnchangetp2.Size = New System.Drawing.Size(29, 29)
        Me.btnchangetp2.TabIndex = 49
        Me.btnchangetp2.UseVisualStyleBackColor = True
        '
        'lblTP2
        '
        Me.lblTP2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTP2.Location = New System.Drawing.Point(6, 16)
        Me.lblTP2.Name = "lblTP2"
        Me.lblTP2.Size = New System.Drawing.Size(233, 80)
        Me.lblTP2.TabIndex = 2
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.gb_buchungsinfo)
        Me.FlowLayoutPanel2.Controls.Add(Me.gb_bewegungen)
        Me.FlowLayoutPanel2.Controls.Add(Me.gb_postactions)
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel1)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(10, 173)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(550, 645)
        Me.FlowLayoutPanel2.TabIndex = 48
        '
        'gb_buchungsinfo
        '
        Me.gb_buchungsinfo.AutoSize = True
        Me.gb_buchungsinfo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.gb_buchungsinfo.Controls.Add(Me.FlowLayoutPanel1)
        Me.gb_buchungsinfo.Location = New System.Drawing.Point(3, 3)
        Me.gb_buchungsinfo.Name = "gb_buchungsinfo"
        Me.gb_buchungsinfo.Size = New System.Drawing.Size(543, 215)
        Me.gb_buchungsinfo.TabIndex = 43
        Me.gb_buchungsinfo.TabStop = False
        Me.gb_buchungsinfo.Text = "gb_buchungsinfo"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.lbl_date)
        Me.FlowLayoutPanel1.Controls.Add(Me.lbl_time)
        Me.FlowLayoutPanel1.Controls.Add(Me.dtpdatum)
        Me.FlowLayoutPanel1.Controls.Add(Me.dtpzeit)
        Me.FlowLayoutPanel1.Controls.Add(Me.lbl_belegnr)
        Me.FlowLayoutPanel1.Controls.Add(Me.tbbelegnr)
        Me.FlowLayoutPanel1.Controls.Add(Me.lbl_text)
        Me.FlowLayoutPanel1.Controls.Add(Me.tbtext)
        Me.FlowLayoutPanel1.Controls.Add(Me.lbluserfield1)
        Me.FlowLayoutPanel1.Controls.Add(Me.cbuserfield1)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnadduserlist_1)
        Me.FlowLayoutPanel1.Controls.Add(Me.lbluserfield2)
        Me.FlowLayoutPanel1.Controls.Add(Me.cbuserfield2)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnadduserlist_2)
        Me.FlowLayoutPanel1.Controls.Add(Me.lbluserfield3)
        Me.FlowLayoutPanel1.Controls.Add(Me.cbuserfield3)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnadduserlist_3)
        Me.FlowLayoutPanel1.SetFlowBreak(Me.dtpzeit, True)
        Me.FlowLayoutPanel1.SetFlowBreak(Me.tbbelegnr, True)
        Me.FlowLayoutPanel1.SetFlowBreak(Me.tbtext, True)
        Me.FlowLayoutPanel1.SetFlowBreak(Me.btnadduserlist_1, True)
        Me.FlowLayoutPanel1.SetFlowBreak(Me.btnadduserlist_2, True)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Padding = New System.Windows.Forms.Padding(6, 6, 6, 0)
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(534, 0)
        Me.FlowLayoutPanel1.TabIndex = 44
        '
        'lbl_time
        '
        Me.lbl_time.Location = New System.Drawing.Point(133, 6)
        Me.lbl_time.Name = "lbl_time"
        Me.lbl_time.Size = New System.Drawing.Size(118, 20)
        Me.lbl_time.TabIndex = 53
        Me.lbl_time.Text = "lbl_time"
        Me.lbl_time.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_belegnr
        '
        Me.lbl_belegnr.Location = New System.Drawing.Point(9, 32)
        Me.lbl_belegnr.Name = "lbl_belegnr"
        Me.lbl_belegnr.Size = New System.Drawing.Size(239, 20)
        Me.lbl_belegnr.TabIndex = 35
        Me.lbl_belegnr.Text = "lbl_belegnr"
        Me.lbl_belegnr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbbelegnr
        '
        Me.tbbelegnr.Location = New System.Drawing.Point(254, 35)
        Me.tbbelegnr.Name = "tbbelegnr"
        Me.tbbelegnr.Size = New System.Drawing.Size(265, 20)
        Me.tbbelegnr.TabIndex = 1
        Me.tbbelegnr.Tag = ""
        '
        'lbl_text
        '
        Me.lbl_text.Location = New System.Drawing.Point(9, 58)
        Me.lbl_text.Name = "lbl_text"
        Me.lbl_text.Size = New System.Drawing.Size(239, 20)
        Me.lbl_text.TabIndex = 43
        Me.lbl_text.Text = "lbl_text"
        Me.lbl_text.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbtext
        '
        Me.tbtext.Location = New System.Drawing.Point(254, 61)
        Me.tbtext.Name = "tbtext"
        Me.tbtext.Size = New System.Drawing.Size(265, 20)
        Me.tbtext.TabIndex = 2
        Me.tbtext.Tag = ""
        '
        'lbluserfield1
        '
        Me.lbluserfield1.Location = New System.Drawing.Point(9, 84)
        Me.lbluserfield1.Name = "lbluserfield1"
        Me.lbluserfield1.Size = New System.Drawing.Size(239, 20)
        Me.lbluserfield1.TabIndex = 45
        Me.lbluserfield1.Text = "lbluserfield1"
        Me.lbluserfield1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbuserfield1
        '
        Me.cbuserfield1.FormattingEnabled = True
        Me.cbuserfield1.Location = New System.Drawing.Point(254, 87)
        Me.cbuserfield1.Name = "cbuserfield1"
        Me.cbuserfield1.Size = New System.Drawing.Size(230, 21)
        Me.cbuserfield1.TabIndex = 3
        Me.cbuserfield1.Tag = ""
        '
        'btnadduserlist_1
        '
        Me.btnadduserlist_1.Enabled = False
        Me.btnadduserlist_1.Image = Global.Palettenkonto_v3.My.Resources.Resources.book__plus
        Me.btnadduserlist_1.Location = New System.Drawing.Point(490, 87)
        Me.btnadduserlist_1.Name = "btnadduserlist_1"
        Me.btnadduserlist_1.Size = New System.Drawing.Size(29, 26)
        Me.btnadduserlist_1.TabIndex = 50
        Me.btnadduserlist_1.UseVisualStyleBackColor = True
        '
        'lbluserfield2
        '
        Me.lbluserfield2.Location = New System.Drawing.Point(9, 116)
        Me.lbluserfield2.Name = "lbluserfield2"
        Me.lbluserfield2.Size = New System.Drawing.Size(239, 20)
        Me.lbluserfield2.TabIndex = 46
        Me.lbluserfield2.Text = "lbluserfield2"
        Me.lbluserfield2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbuserfield2
        '
        Me.cbuserfield2.FormattingEnabled = True
        Me.cbuserfield2.Location = New System.Drawing.Point(254, 119)
        Me.cbuserfield2.Name = "cbuserfield2"
        Me.cbuserfield2.Size = New System.Drawing.Size(230, 21)
        Me.cbuserfield2.TabIndex = 4
        Me.cbuserfield2.Tag = ""
        '
        'btnadduserlist_2
        '
        Me.btnadduserlist_2.Enabled = False
        Me.btnadduserlist_2.Image = Global.Palettenkonto_v3.My.Resources.Resources.book__plus
        Me.btnadduserlist_2.Location = New System.Drawing.Point(490, 119)
        Me.btnadduserlist_2.Name = "btnadduserlist_2"
        Me.btnadduserlist_2.Size = New System.Drawing.Size(29, 26)
        Me.btnadduserlist_2.TabIndex = 51
        Me.btnadduserlist_2.UseVisualStyleBackColor = True
        '
        'lbluserfield3
        '
        Me.lbluserfield3.Location = New System.Drawing.Point(9, 148)
        Me.lbluserfield3.Name = "lbluserfield3"
        Me.lbluserfield3.Size = New System.Drawing.Size(239, 20)
        Me.lbluserfield3.TabIndex = 47
        Me.lbluserfield3.Text = "lbluserfield3"
        Me.lbluserfield3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbuserfield3
        '
        Me.cbuserfield3.FormattingEnabled = True
        Me.cbuserfield3.Location = New System.Drawing.Point(254, 151)
        Me.cbuserfield3.Name = "cbuserfield3"
        Me.cbuserfield3.Size = New System.Drawing.Size(230, 21)
        Me.cbuserfield3.TabIndex = 5
        Me.cbuserfield3.Tag = ""
        '
        'btnadduserlist_3
        '
        Me.btnadduserlist_3.Enabled = False
        Me.btnadduserlist_3.Image = Global.Palettenkonto_v3.My.Resources.Resources.book__plus
        Me.btnadduserlist_3.Location = New System.Drawing.Point(490, 151)
        Me.btnadduserlist_3.Name = "btnadduserlist_3"
        Me.btnadduserlist_3.Size = New System.Drawing.Size(29, 26)
        Me.btnadduserlist_3.TabIndex = 52
        Me.btnadduserlist_3.UseVisualStyleBackColor = True
        '
        'gb_bewegungen
        '
        Me.gb_bewegungen.Controls.Add(Me.cb_ltstatus)
        Me.gb_bewegungen.Controls.Add(Me.cbnewlt)
        Me.gb_bewegungen.Controls.Add(Me.grdBuchung)
        Me.gb_bewegungen.Location = New System.Drawing.Point(3, 224)
        Me.gb_bewegungen.Name = "gb_bewegungen"
        Me.gb_bewegungen.Size = New System.Drawing.Size(543, 240)
        Me.gb_bewegungen.TabIndex = 44
        Me.gb_bewegungen.TabStop = False
        Me.gb_bewegungen.Text = "gb_bewegungen"
        '
        'cb_ltstatus
        '
        Me.cb_ltstatus.Checked = True
        Me.cb_ltstatus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_ltstatus.Location = New System.Drawing.Point(445, 208)
        Me.cb_ltstatus.Name = "cb_ltstatus"
        Me.cb_ltstatus.Size = New System.Drawing.Size(84, 17)
        Me.cb_ltstatus.TabIndex = 37
        Me.cb_ltstatus.Text = "cb_ltstatus"
        Me.cb_ltstatus.ThreeState = True
        Me.cb_ltstatus.UseVisualStyleBackColor = True
        '
        'cbnewlt
        '
        Me.cbnewlt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbnewlt.FormattingEnabled = True
        Me.cbnewlt.Location = New System.Drawing.Point(9, 206)
        Me.cbnewlt.Name = "cbnewlt"
        Me.cbnewlt.Size = New System.Drawing.Size(430, 21)
        Me.cbnewlt.TabIndex = 9
        '
        'grdBuchung
        '
        Me.grdBuchung.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdBuchung.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdBuchung.Location = New System.Drawing.Point(10, 19)
        Me.grdBuchung.Name = "grdBuchung"
        Me.grdBuchung.Size = New System.Drawing.Size(519, 181)
        Me.grdBuchung.TabIndex = 6
        '
        'gb_postactions
        '
        Me.gb_postactions.Controls.Add(Me.cb_previewtagqr)
        Me.gb_postactions.Controls.Add(Me.cb_tagqr)
        Me.gb_postactions.Controls.Add(Me.cb_opentransactdocuments)
        Me.gb_postactions.Controls.Add(Me.cb_editwv)
        Me.gb_postactions.Controls.Add(Me.cb_previewtbeleg)
        Me.gb_postactions.Controls.Add(Me.cb_tbeleg)
        Me.gb_postactions.Location = New System.Drawing.Point(3, 470)
        Me.gb_postactions.Name = "gb_postactions"
        Me.gb_postactions.Size = New System.Drawing.Size(543, 107)
        Me.gb_postactions.TabIndex = 56
        Me.gb_postactions.TabStop = False
        Me.gb_postactions.Text = "gb_postactions"
        '
        'cb_previewtagqr
        '
        Me.cb_previewtagqr.Enabled = False
        Me.cb_previewtagqr.Image = Global.Palettenkonto_v3.My.Resources.Resources.document_search_result
        Me.cb_previewtagqr.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cb_previewtagqr.Location = New System.Drawing.Point(282, 78)
        Me.cb_previewtagqr.Name = "cb_previewtagqr"
        Me.cb_previewtagqr.Size = New System.Drawing.Size(200, 26)
        Me.cb_previewtagqr.TabIndex = 0
        Me.cb_previewtagqr.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cb_previewtagqr.UseVisualStyleBackColor = True
        '
        'cb_tagqr
        '
        Me.cb_tagqr.Image = Global.Palettenkonto_v3.My.Resources.Resources.qr_code_document
        Me.cb_tagqr.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cb_tagqr.Location = New System.Drawing.Point(260, 48)
        Me.cb_tagqr.Margin = New System.Windows.Forms.Padding(0)
        Me.cb_tagqr.Name = "cb_tagqr"
        Me.cb_tagqr.Size = New System.Drawing.Size(269, 34)
        Me.cb_tagqr.TabIndex = 5
        Me.cb_tagqr.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cb_tagqr.UseVisualStyleBackColor = True
        '
        'cb_opentransactdocuments
        '
        Me.cb_opentransactdocuments.Image = Global.Palettenkonto_v3.My.Resources.Resources.inbox_document_24
        Me.cb_opentransactdocuments.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cb_opentransactdocuments.Location = New System.Drawing.Point(260, 16)
        Me.cb_opentransactdocuments.Margin = New System.Windows.Forms.Padding(0)
        Me.cb_opentransactdocuments.Name = "cb_opentransactdocuments"
        Me.cb_opentransactdocuments.Size = New System.Drawing.Size(269, 34)
        Me.cb_opentransactdocuments.TabIndex = 4
        Me.cb_opentransactdocuments.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cb_opentransactdocuments.UseVisualStyleBackColor = True
        '
        'cb_editwv
        '
        Me.cb_editwv.Image = Global.Palettenkonto_v3.My.Resources.Resources.sticky_note_pencil_big
        Me.cb_editwv.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cb_editwv.Location = New System.Drawing.Point(17, 16)
        Me.cb_editwv.Margin = New System.Windows.Forms.Padding(0)
        Me.cb_editwv.Name = "cb_editwv"
        Me.cb_editwv.Size = New System.Drawing.Size(237, 34)
        Me.cb_editwv.TabIndex = 1
        Me.cb_editwv.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cb_editwv.UseVisualStyleBackColor = True
        '
        'cb_previewtbeleg
        '
        Me.cb_previewtbeleg.Enabled = False
        Me.cb_previewtbeleg.Image = Global.Palettenkonto_v3.My.Resources.Resources.document_search_result
        Me.cb_previewtbeleg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cb_previewtbeleg.Location = New System.Drawing.Point(39, 78)
        Me.cb_previewtbeleg.Name = "cb_previewtbeleg"
        Me.cb_previewtbeleg.Size = New System.Drawing.Size(200, 26)
        Me.cb_previewtbeleg.TabIndex = 3
        Me.cb_previewtbeleg.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cb_previewtbeleg.UseVisualStyleBackColor = True
        '
        'cb_tbeleg
        '
        Me.cb_tbeleg.Image = Global.Palettenkonto_v3.My.Resources.Resources.printer
        Me.cb_tbeleg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cb_tbeleg.Location = New System.Drawing.Point(17, 48)
        Me.cb_tbeleg.Margin = New System.Windows.Forms.Padding(0)
        Me.cb_tbeleg.Name = "cb_tbeleg"
        Me.cb_tbeleg.Size = New System.Drawing.Size(237, 34)
        Me.cb_tbeleg.TabIndex = 2
        Me.cb_tbeleg.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cb_tbeleg.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.gb_signatur)
        Me.Panel1.Controls.Add(Me.btnchainforward)
        Me.Panel1.Controls.Add(Me.btnok2)
        Me.Panel1.Controls.Add(Me.btnexit)
        Me.Panel1.Controls.Add(Me.btnchainback)
        Me.Panel1.Location = New System.Drawing.Point(3, 583)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(545, 59)
        Me.Panel1.TabIndex = 10
        '
        'gb_signatur
        '
        Me.gb_signatur.Controls.Add(Me.btnerasesignatur)
        Me.gb_signatur.Controls.Add(Me.lbl_signaturnamevalue)
        Me.gb_signatur.Controls.Add(Me.picsignatur)
        Me.gb_signatur.Controls.Add(Me.lbl_signaturname)
        Me.gb_signatur.Location = New System.Drawing.Point(0, 0)
        Me.gb_signatur.Name = "gb_signatur"
        Me.gb_signatur.Size = New System.Drawing.Size(352, 58)
        Me.gb_signatur.TabIndex = 52
        Me.gb_signatur.TabStop = False
        Me.gb_signatur.Text = "gb_signatur"
        '
        'btnerasesignatur
        '
        Me.btnerasesignatur.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnerasesignatur.Image = Global.Palettenkonto_v3.My.Resources.Resources.cross
        Me.btnerasesignatur.Location = New System.Drawing.Point(9, 21)
        Me.btnerasesignatur.Name = "btnerasesignatur"
        Me.btnerasesignatur.Size = New System.Drawing.Size(29, 29)
        Me.btnerasesignatur.TabIndex = 55
        Me.btnerasesignatur.UseVisualStyleBackColor = True
        '
        'lbl_signaturnamevalue
        '
        Me.lbl_signaturnamevalue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_signaturnamevalue.Location = New System.Drawing.Point(177, 38)
        Me.lbl_signaturnamevalue.Name = "lbl_signaturnamevalue"
        Me.lbl_signaturnamevalue.Size = New System.Drawing.Size(169, 17)
        Me.lbl_signaturnamevalue.TabIndex = 54
        Me.lbl_signaturnamevalue.Text = "lbl_signaturnamevalue"
        '
        'picsignatur
        '
        Me.picsignatur.Location = New System.Drawing.Point(47, 16)
        Me.picsignatur.Name = "picsignatur"
        Me.picsignatur.Size = New System.Drawing.Size(120, 39)
        Me.picsignatur.TabIndex = 0
        Me.picsignatur.TabStop = False
        '
        'lbl_signaturname
        '
        Me.lbl_signaturname.Location = New System.Drawing.Point(177, 16)
        Me.lbl_signaturname.Name = "lbl_signaturname"
        Me.lbl_signaturname.Size = New System.Drawing.Size(169, 20)
        Me.lbl_signaturname.TabIndex = 53
        Me.lbl_signaturname.Text = "lbl_signaturname"
        '
        'btnchainforward
        '
        Me.btnchainforward.Image = CType(resources.GetObject("btnchainforward.Image"), System.Drawing.Image)
        Me.btnchainforward.Location = New System.Drawing.Point(358, 10)
        Me.btnchainforward.Name = "btnchainforward"
        Me.btnchainforward.Size = New System.Drawing.Size(89, 46)
        Me.btnchainforward.TabIndex = 50
        Me.btnchainforward.UseVisualStyleBackColor = True
        '
        'btnok2
        '
        Me.btnok2.Image = CType(resources.GetObject("btnok2.Image"), System.Drawing.Image)
        Me.btnok2.Location = New System.Drawing.Point(358, 10)
        Me.btnok2.Name = "btnok2"
        Me.btnok2.Size = New System.Drawing.Size(89, 46)
        Me.btnok2.TabIndex = 7
        Me.btnok2.UseVisualStyleBackColor = True
        '
        'btnexit
        '
        Me.btnexit.Image = CType(resources.GetObject("btnexit.Image"), System.Drawing.Image)
        Me.btnexit.Location = New System.Drawing.Point(453, 10)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.Size = New System.Drawing.Size(89, 46)
        Me.btnexit.TabIndex = 8
        Me.btnexit.UseVisualStyleBackColor = True
        '
        'btnchainback
        '
        Me.btnchainback.Image = CType(resources.GetObject("btnchainback.Image"), System.Drawing.Image)
        Me.btnchainback.Location = New System.Drawing.Point(453, 10)
        Me.btnchainback.Name = "btnchainback"
        Me.btnchainback.Size = New System.Drawing.Size(89, 46)
        Me.btnchainback.TabIndex = 51
        Me.btnchainback.UseVisualStyleBackColor = True
        '
        'dtpdatum
        '
        Me.dtpdatum.CustomFormat = ""
        Me.dtpdatum.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpdatum.Location = New System.Drawing.Point(257, 9)
        Me.dtpdatum.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpdatum.Name = "dtpdatum"
        Me.dtpdatum.Size = New System.Drawing.Size(131, 20)
        Me.dtpdatum.TabIndex = 0
        '
        'dtpzeit
        '
        Me.dtpzeit.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpzeit.Location = New System.Drawing.Point(394, 9)
        Me.dtpzeit.Name = "dtpzeit"
        Me.dtpzeit.ShowUpDown = True
        Me.dtpzeit.Size = New System.Drawing.Size(131, 20)
        Me.dtpzeit.TabIndex = 1
        '
        'frmBuchung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(569, 822)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Controls.Add(Me.gb_tp2)
        Me.Controls.Add(Me.gb_tp1)
        Me.Controls.Add(Me.lbl_editorinfo)
        Me.Controls.Add(Me.lbl_creatorinfo)
        Me.Controls.Add(Me.lbl_editor)
        Me.Controls.Add(Me.lbl_creator)
        Me.Controls.Add(Me.lbldp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBuchung"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmBuchung"
        Me.gb_tp1.ResumeLayout(False)
        Me.gb_tp2.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.gb_buchungsinfo.ResumeLayout(False)
        Me.gb_buchungsinfo.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.gb_bewegungen.ResumeLayout(False)
        CType(Me.grdBuchung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_postactions.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.gb_signatur.ResumeLayout(False)
        CType(Me.picsignatur, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbldp As Label
    Friend WithEvents lbl_editorinfo As Label
    Friend WithEvents lbl_creatorinfo As Label
    Friend WithEvents lbl_editor As Label
    Friend WithEvents lbl_creator As Label
    Friend WithEvents gb_tp1 As GroupBox
    Friend WithEvents lblTP1 As Label
    Friend WithEvents gb_tp2 As GroupBox
    Friend WithEvents lblTP2 As Label
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents gb_buchungsinfo As GroupBox
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents dtpdatum As clsMELNOTORDateTimePicker
    Friend WithEvents lbl_belegnr As Label
    Friend WithEvents tbbelegnr As TextBox
    Friend WithEvents lbl_text As Label
    Friend WithEvents tbtext As TextBox
    Friend WithEvents lbluserfield3 As Label
    Friend WithEvents cbuserfield3 As ComboBox
    Friend WithEvents lbluserfield2 As Label
    Friend WithEvents cbuserfield2 As ComboBox
    Friend WithEvents lbluserfield1 As Label
    Friend WithEvents cbuserfield1 As ComboBox
    Friend WithEvents gb_bewegungen As GroupBox
    Friend WithEvents grdBuchung As DataGridView
    Friend WithEvents cbnewlt As ComboBox
    Friend WithEvents btnexit As Button
    Friend WithEvents btnok2 As Button
    Friend WithEvents dtpzeit As clsMELNOTORDateTimePicker
    Friend WithEvents btnchangetp2 As Button
    Friend WithEvents btnchangetp1 As Button
    Friend WithEvents btnadduserlist_1 As Button
    Friend WithEvents btnadduserlist_2 As Button
    Friend WithEvents btnadduserlist_3 As Button
    Friend WithEvents btnchainback As Button
    Friend WithEvents btnchainforward As Button
    Friend WithEvents lbl_date As Label
    Friend WithEvents lbl_time As Label
    Friend WithEvents gb_postactions As GroupBox
    Friend WithEvents cb_previewtagqr As CheckBox
    Friend WithEvents cb_tagqr As CheckBox
    Friend WithEvents cb_opentransactdocuments As CheckBox
    Friend WithEvents cb_editwv As CheckBox
    Friend WithEvents cb_previewtbeleg As CheckBox
    Friend WithEvents cb_tbeleg As CheckBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents gb_signatur As GroupBox
    Friend WithEvents picsignatur As PictureBox
    Friend WithEvents lbl_signaturnamevalue As Label
    Friend WithEvents lbl_signaturname As Label
    Friend WithEvents btnerasesignatur As Button
    Friend WithEvents cb_ltstatus As CheckBox
End Class
