' Runs a dialog for database-wide settings that edits a working copy of clsEinstellungenDB instead
' of the stored values. On load the copy is read with Load(), most controls are bound to its
' properties with OnPropertyChanged so every edit lands in the copy at once, and its Changed flag
' is reset at the end. Changed drives the take-over button through DataHasChanged and decides at
' closing whether UpdateAll saves the copy (OK) or the user is asked before the edits are dropped.
' Take-over and the up-to-date checks before user and group work all save with UpdateAll, call
' Load to clear Changed, then refill the groups grid and the trees so freshly assigned keys
' appear. Further regions list records whose killed flag is 1 to restore or delete them for good,
' and edit user groups and their members inside the working copy.
Imports System.ComponentModel

Partial Public Class frmEinstellungenDB
    Inherits System.Windows.Forms.Form


    'properties
    Friend WithEvents btnmobileerase As Button
    Friend WithEvents gb_CONInfo As GroupBox
    Friend WithEvents gb_DBInfo As GroupBox
    ''' <summary>
    ''' Declared WithEvents so TakeOverButtonState can handle its DataHasChanged event; FormClosing
    ''' sets it to Nothing once the close is allowed to go ahead.
    ''' </summary>
    Public WithEvents tmpEinstellungen As clsEinstellungenDB


#Region "Form"

    ''' <summary>
    ''' Bindings are added only after tmpEinstellungen.Load(), so every control starts from the
    ''' stored values; Changed is cleared as the last step so that loading does not count as an
    ''' edit.
    ''' </summary>
    Private Sub frmEinstellungen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The Load event is raised by the form itself, so sender can be cast to Form and its
        ' cursor changed for the duration of loading.
        Dim sended As Form = CType(sender, Form)
        sended.Cursor = Cursors.WaitCursor

        'translations
        ml.Language_Set(Me)

        'read access level from configuration database
        SetupListFromTabControl1.Init(Me.tabSetup, CType(IIf(Database.DBBenutzer.IsAdmin, Nothing, "AdminOnly_1"), String), CType(IIf(Database.DBBenutzer.IsAdmin, "", ml.getML("adminonly")), String))

        '############################
        'Images for Treeviews
        Dim c As New System.ComponentModel.Container
        ' The container gives the image list an owning component; the keys building and wooden_box
        ' added here are the ones the trash tab pages use as ImageKey below.
        Dim il As New System.Windows.Forms.ImageList(c)
        il.Images.Add("building", My.Resources.Resources.building)
        il.Images.Add("wooden_box", My.Resources.Resources.wooden_box)
        il.ColorDepth = ColorDepth.Depth32Bit
        il.ImageSize = New Size(16, 16)
        il.TransparentColor = Color.Transparent
        'assign imagelist to treeview
        tabTrash.ImageList = il
        'assign images
        tabTrash.TabPages("_ladungstraeger").ImageKey = "wooden_box"
        ' Tab pages are looked up by their Name, so renaming _ladungstraeger or _tauschpartner in
        ' the designer makes this lookup return Nothing and the assignment fail.
        tabTrash.TabPages("_tauschpartner").ImageKey = "building"

        'onload
        'define a tmp object for working
        tmpEinstellungen = New clsEinstellungenDB

        'load current settings to tmp object
        tmpEinstellungen.Load()

        'set local control to db-values
        tbDBInfo.Text = CStr(Database.LongDBInfoString(True))

        'connection
        'databinding
        Me.lblDBIntervallInfo.DataBindings.Add("Text", Me.tmpEinstellungen, "DBcheckIntervall", True, DataSourceUpdateMode.OnPropertyChanged)
        ' The label and this control are both bound to DBcheckIntervall, so changing the Value
        ' writes through the working copy and the label text follows.
        Me.tbDBIntervall.DataBindings.Add("Value", Me.tmpEinstellungen, "DBcheckIntervall", True, DataSourceUpdateMode.OnPropertyChanged)
        Me.cb_saldocalc.DataBindings.Add("Checked", Me.tmpEinstellungen, "SaldoCalc", True, DataSourceUpdateMode.OnPropertyChanged)
        Me.tb_DBIP.DataBindings.Add("Text", Me.tmpEinstellungen, "DBIP", True, DataSourceUpdateMode.OnPropertyChanged)
        Me.tb_DBIP2.DataBindings.Add("Text", Me.tmpEinstellungen, "DBIP2", True, DataSourceUpdateMode.OnPropertyChanged)
        ' With formatting enabled the text is converted to the property's type when it is written
        ' back; the IP and port fields share the same working copy as everything else.
        Me.tb_DBPort.DataBindings.Add("Text", Me.tmpEinstellungen, "DBPort", True, DataSourceUpdateMode.OnPropertyChanged)

        'users and groups
        'databinding
        Me.cb_usercontrol.DataBindings.Add("Checked", Me.tmpEinstellungen, "Benutzersteuerung", True, DataSourceUpdateMode.OnPropertyChanged)

        'to change enablement of all
        Call switch_usercontrols(tmpEinstellungen.Benutzersteuerung)

        'Treeviews
        'must add a dummy-Node, otherwise the ImageIndex does not work in the first Nodes
        'I havn't searched why
        Me.tvBenutzer.Nodes.Add("Dummy")
        TreeNode_SetStateImageIndex(Me.tvBenutzer.Nodes(0), 0)

        ' The dummy node only exists for the state image call above and is removed before the real
        ' nodes are added.
        Me.tvBenutzer.Nodes.Clear()
        Dim strfilter As String = ""
        ' An empty string is passed because nothing is selected yet; take-over passes the selected
        ' user's name in this position.
        Call FillUserTreeView(strfilter)

        'groups
        Me.tvGruppen.Nodes.Add("Dummy")
        TreeNode_SetStateImageIndex(Me.tvGruppen.Nodes(0), 0)
        Me.tvGruppen.Nodes.Clear()
        strfilter = ""
        Call FillGroupTreeView(strfilter)

        ' Runs only after both trees are filled, so it works on their real nodes.
        Call SwitchTreeViews()

        'admin password
        Me.tbadminpassword.DataBindings.Add("Text", Me.tmpEinstellungen, "Adminkennwort", True, DataSourceUpdateMode.OnPropertyChanged)
        Me.tb_analysisemailbody.DataBindings.Add("Text", Me.tmpEinstellungen, "EmailBody", True, DataSourceUpdateMode.OnPropertyChanged)
        Me.tb_analysisemailsubject.DataBindings.Add("Text", Me.tmpEinstellungen, "EmailSubject", True, DataSourceUpdateMode.OnPropertyChanged)

        'userfields
        'databinding
        Dim bm As BindingMap
        Dim bd As Binding
        ' BindingMap wraps one index of an indexed property of the working copy and exposes it as
        ' MapValue, so a simple Binding can reach, for example, userfield_name(1); each of the
        ' three userfields gets its own map per property.
        bm = New BindingMap(tmpEinstellungen, "userfield_name", 1)
        bd = New Binding("Text", bm, "MapValue", True, DataSourceUpdateMode.OnPropertyChanged)
        tb_userfield1.DataBindings.Add(bd)
        bm = New BindingMap(tmpEinstellungen, "userfield_active", 1)
        bd = New Binding("Checked", bm, "MapValue", True, DataSourceUpdateMode.OnPropertyChanged)
        cb_ActivateUserfield1.DataBindings.Add(bd)

        bm = New BindingMap(tmpEinstellungen, "userfield_name", 2)
        bd = New Binding("Text", bm, "MapValue", True, DataSourceUpdateMode.OnPropertyChanged)
        tb_userfield2.DataBindings.Add(bd)
        bm = New BindingMap(tmpEinstellungen, "userfield_active", 2)
        bd = New Binding("Checked", bm, "MapValue", True, DataSourceUpdateMode.OnPropertyChanged)
        cb_ActivateUserfield2.DataBindings.Add(bd)

        bm = New BindingMap(tmpEinstellungen, "userfield_name", 3)
        bd = New Binding("Text", bm, "MapValue", True, DataSourceUpdateMode.OnPropertyChanged)
        tb_userfield3.DataBindings.Add(bd)
        bm = New BindingMap(tmpEinstellungen, "userfield_active", 3)
        bd = New Binding("Checked", bm, "MapValue", True, DataSourceUpdateMode.OnPropertyChanged)
        cb_ActivateUserfield3.DataBindings.Add(bd)

        bm = New BindingMap(tmpEinstellungen, "Userfield_FillFromSelection", 1)
        bd = New Binding("Checked", bm, "MapValue", True, DataSourceUpdateMode.OnPropertyChanged)
        cb_fillfromselectionUserfield_1.DataBindings.Add(bd)
        bm = New BindingMap(tmpEinstellungen, "Userfield_FillFromSelection", 2)
        bd = New Binding("Checked", bm, "MapValue", True, DataSourceUpdateMode.OnPropertyChanged)
        cb_fillfromselectionUserfield_2.DataBindings.Add(bd)
        bm = New BindingMap(tmpEinstellungen, "Userfield_FillFromSelection", 3)
        bd = New Binding("Checked", bm, "MapValue", True, DataSourceUpdateMode.OnPropertyChanged)
        cb_fillfromselectionUserfield_3.DataBindings.Add(bd)

        bm = New BindingMap(tmpEinstellungen, "Userfield_Bounded", 1)
        bd = New Binding("Checked", bm, "MapValue", True, DataSourceUpdateMode.OnPropertyChanged)
        cb_boundeduserlistUserfield_1.DataBindings.Add(bd)
        bm = New BindingMap(tmpEinstellungen, "Userfield_Bounded", 2)
        bd = New Binding("Checked", bm, "MapValue", True, DataSourceUpdateMode.OnPropertyChanged)
        cb_boundeduserlistUserfield_2.DataBindings.Add(bd)
        bm = New BindingMap(tmpEinstellungen, "Userfield_Bounded", 3)
        bd = New Binding("Checked", bm, "MapValue", True, DataSourceUpdateMode.OnPropertyChanged)
        cb_boundeduserlistUserfield_3.DataBindings.Add(bd)

        Dim i As Integer
        For i = 1 To 3
            ' Enables or disables each userfield's controls according to its stored active flag,
            ' before the fill-type radio buttons are set.
            Call SwitchUserfieldControls(i, CBool(tmpEinstellungen.userfield_active(i)))
        Next

        For i = 1 To 3
            ' Userfields are numbered 1 to 3 but tab pages from 0, so userfield 2 uses TabPages(1)
            ' and its controls are found by names ending in _2.
            Dim tc As TabControl = CType(Me.tabSetup.TabPages("_setupUserfields").Controls("tabUserfields"), TabControl)
            Dim tp As TabPage = tc.TabPages(i - 1)

            ' The fill-type radio buttons are not data-bound, so their first state is set here by
            ' name; a fill type other than the three cases leaves none of them checked.
            Select Case tmpEinstellungen.Userfield_FillType(i)

                Case clsEinstellungenDB.UserfieldFillTypes.AutoFill
                    Dim rb As RadioButton = CType(tp.Controls("rb_autofillUserfield_" & i.ToString), RadioButton)
                    rb.Checked = True
                    Dim gb As GroupBox = CType(tp.Controls("gbautofilltype_Userfield_" & i.ToString), GroupBox)
                    ' The autofill sub-type buttons sit inside the groupbox
                    ' gbautofilltype_Userfield_i, so they are searched in that groupbox, not in
                    ' the tab page.
                    Select Case tmpEinstellungen.Userfield_AutofillType(i)
                        Case clsEinstellungenDB.UserfieldAutoFillTypes.FillFromTP
                            Dim rbb As RadioButton = CType(gb.Controls("rb_fillfromtpUserfield_" & i.ToString), RadioButton)
                            rbb.Checked = True
                        Case clsEinstellungenDB.UserfieldAutoFillTypes.FillGlobal
                            Dim rbb As RadioButton = CType(gb.Controls("rb_fillglobalUserfield_" & i.ToString), RadioButton)
                            rbb.Checked = True
                    End Select

                Case clsEinstellungenDB.UserfieldFillTypes.Userlist
                    Dim rb As RadioButton = CType(tp.Controls("rb_fillfromuserlistUserfield_" & i.ToString), RadioButton)
                    rb.Checked = True
                Case clsEinstellungenDB.UserfieldFillTypes.NoAutoFill
                    Dim rb As RadioButton = CType(tp.Controls("rb_noautofillUserfield_" & i.ToString), RadioButton)
                    rb.Checked = True
            End Select

        Next

        'transactions
        'databinding
        Me.cb_withouttime.DataBindings.Add("Checked", Me.tmpEinstellungen, "BuchungOhneZeit", True, DataSourceUpdateMode.OnPropertyChanged)
        Me.cb_allowmultilt.DataBindings.Add("Checked", Me.tmpEinstellungen, "BuchungAllowMultiLT", True, DataSourceUpdateMode.OnPropertyChanged)
        Me.cb_doublechecktppairs.DataBindings.Add("Checked", Me.tmpEinstellungen, "DoubleCheckNotGlobal", True, DataSourceUpdateMode.OnPropertyChanged)

        'trash of transactions-tabcontrol
        Call grdTrash_Fill()

        'numberrange
        Me.tb_nextnum.DataBindings.Add("Text", Me.tmpEinstellungen, "AutonumberNextNum", True, DataSourceUpdateMode.OnPropertyChanged)
        Me.tb_nummask.DataBindings.Add("Text", Me.tmpEinstellungen, "AutonumberMask", True, DataSourceUpdateMode.OnPropertyChanged)
        ' The combo box is filled before its SelectedItem is bound, so the stored AutonumberField
        ' finds a matching item.
        Call Fill_cb_numfield()
        Me.cb_numfield.DataBindings.Add("SelectedItem", Me.tmpEinstellungen, "AutonumberField", True, DataSourceUpdateMode.OnPropertyChanged)
        Me.cb_numeditable.DataBindings.Add("Checked", Me.tmpEinstellungen, "AutonumberEditable", True, DataSourceUpdateMode.OnPropertyChanged)

        '==Lists
        'load values to listboxes
        RemoveHandler clb_doublecheck.SelectedValueChanged, AddressOf Me.clb_doublecheck_SelectedValueChanged
        Me.clb_doublecheck.Items.Clear()
        Dim tr As clsTransactionInfo
        For Each tr In tmpEinstellungen.colTransactionInfosForDoublecheck
            ' Each item is the clsTransactionInfo object itself, checked according to its own
            ' Checked value.
            Me.clb_doublecheck.Items.Add(tr, tr.Checked)
        Next
        AddHandler clb_doublecheck.SelectedValueChanged, AddressOf Me.clb_doublecheck_SelectedValueChanged

        RemoveHandler clb_mandatoryfields.SelectedValueChanged, AddressOf Me.clb_mandatoryfields_SelectedValueChanged
        Me.clb_mandatoryfields.Items.Clear()
        Dim tr1 As clsTransactionInfo
        For Each tr1 In tmpEinstellungen.colTransactionInfosForMandatory
            Me.clb_mandatoryfields.Items.Add(tr1, tr1.Checked)
        Next
        AddHandler clb_mandatoryfields.SelectedValueChanged, AddressOf Me.clb_mandatoryfields_SelectedValueChanged

        RemoveHandler clb_chaintransaction.SelectedValueChanged, AddressOf Me.clb_chaintransaction_SelectedValueChanged
        Me.clb_chaintransaction.Items.Clear()
        Dim trx As clsTransactionInfo
        For Each trx In tmpEinstellungen.colTransactionInfosForChainTransaction
            Me.clb_chaintransaction.Items.Add(trx, trx.Checked)
        Next
        AddHandler clb_chaintransaction.SelectedValueChanged, AddressOf Me.clb_chaintransaction_SelectedValueChanged

        grdGroups_Fill()

        'docpath
        'databinding
        Me.tb_docpath.DataBindings.Add("Text", Me.tmpEinstellungen, "DocPath", True, DataSourceUpdateMode.OnPropertyChanged)
        ' The document path can be edited only when the licence is not the light version.
        Me.tb_docpath.Enabled = CBool(IIf(Licence.IsVersionLight(), False, True))

        'mobil     
        Me.dtpmobilemaxdate.Value = Now()


        ' The same helper call is made for all five grids of the dialog, including the trash grids
        ' filled earlier.
        Call mdlDataGridHelper.SetGridHandlers(True, grdGroupLT)
        Call mdlDataGridHelper.SetGridHandlers(True, grdGroupTP)
        Call mdlDataGridHelper.SetGridHandlers(True, grdMobileUser)
        Call mdlDataGridHelper.SetGridHandlers(True, grdTrashLadungstraeger)
        Call mdlDataGridHelper.SetGridHandlers(True, grdTrashTauschpartner)

        ' Mono's bindings write each value back as they are added; nothing has changed yet.
        tmpEinstellungen.Changed = False
        sended.Cursor = Cursors.Arrow

    End Sub


    ''' <summary>
    ''' CloseWithOk is set by the OK and exit buttons just before they call Close; only a true value
    ''' with pending changes saves through UpdateAll.
    ''' </summary>
    Private Sub frmEinstellungen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If Me.CloseWithOk Then
            If Me.tmpEinstellungen.Changed Then
                Me.Cursor = Cursors.WaitCursor
                Me.tmpEinstellungen.UpdateAll()
                Me.tmpEinstellungen.Changed = False
                Me.Cursor = Cursors.Arrow
            End If
        Else
            If Me.tmpEinstellungen.Changed Then
                ' If the user does not confirm dropping the changes, the close is cancelled and
                ' the working copy stays, so editing can go on.
                If True = Not RealyLooseChanges() Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        'clean up
        tmpEinstellungen = Nothing

    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click

        Me.CloseWithOk = True

        Me.Close()

    End Sub

    Private Sub btn_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit.Click

        Me.CloseWithOk = False
        Me.Close()

    End Sub

    ''' <summary>
    ''' Saves all pending edits without closing, then reloads so Changed is false and the take-over
    ''' button turns off again.
    ''' </summary>
    Private Sub btntakeover_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntakeover.Click

        Call Me.tmpEinstellungen.UpdateAll()

        'call reload to set Them changed-flag of tmpEinstellungen to false
        Call Me.tmpEinstellungen.Load()
        Call Me.grdGroups_Fill()

        Dim usr As clsBenutzer = GetSelectedUser()

        ' The selected user's name is passed so the refilled tree can keep that user; with no
        ' selection an empty string is passed.
        FillUserTreeView(If(IsNothing(usr), "", usr.benutzername))
        ' New groups have their keys now; the group nodes carry the key in Name.
        FillGroupTreeView()

    End Sub

    Private Sub tabSetup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabSetup.SelectedIndexChanged

        'user grid filled onActivate
        If Me.tabSetup.SelectedTab.Name = "_setupMobile" Then
            ' The mobile user grid and the erase information are rebuilt each time their tab is
            ' selected rather than once at load.
            Call Me.grdMobileUser_Fill("", "")
        ElseIf Me.tabSetup.SelectedTab.Name = "_setupEraseTransactions" Then
            Call RefreshEraseInfo()
        End If

    End Sub

    ''' <summary>
    ''' Keeps the take-over button enabled exactly while the working copy reports unsaved changes.
    ''' </summary>
    Private Sub TakeOverButtonState() Handles tmpEinstellungen.DataHasChanged

        Me.btntakeover.Enabled = Me.tmpEinstellungen.Changed

    End Sub

#End Region

#Region "trash"

    ''' <summary>
    ''' Both trash grids are cleared first; without a database they stay empty and the method ends
    ''' before any query.
    ''' </summary>
    Private Sub grdTrash_Fill()

        '#########################################
        'TrashGrids
        Me.grdTrashLadungstraeger.DataSource = Nothing
        Me.grdTrashTauschpartner.DataSource = Nothing
        If IsNothing(Database) Then Exit Sub
        With Me.grdTrashLadungstraeger
            ' The grid is read-only for the user, with whole-row multi-selection so several
            ' records can be restored or deleted at once.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = True
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .MultiSelect = True
            .RowHeadersVisible = True
            .RowHeadersWidth = 35
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            Dim strSql As String = ""
            strSql = "SELECT key, kurzbez, bez1, bez2 FROM ladungstraeger WHERE killed = 1"
            ' Shows only records flagged killed = 1; the result table is read by its name "table".
            .DataSource = Database.DBSpecial.GetDataset(strSql, False).Tables("table")

            'dontworry about the following line, it works, was testet
            .Columns(.Columns("kurzbez").Index).HeaderText = ml.getML("grdLTColumnKurzbez")
            .Columns(.Columns("bez1").Index).HeaderText = ml.getML("grdLTColumnBez1")
            .Columns(.Columns("bez2").Index).HeaderText = ml.getML("grdLTColumnBez2")
        End With

        With Me.grdTrashTauschpartner
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = True
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .MultiSelect = True
            .RowHeadersVisible = True
            .RowHeadersWidth = 35
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            Dim strSql As String = ""
            strSql = "SELECT key, kurzbez, bez1, bez2 FROM tauschpartner WHERE killed = 1"
            .DataSource = Database.DBSpecial.GetDataset(strSql, False).Tables("table")

            'dontworry about the following line, it works, was testet
            .Columns(.Columns("kurzbez").Index).HeaderText = ml.getML("grdTPColumnKurzbez")
            .Columns(.Columns("bez1").Index).HeaderText = ml.getML("grdTPColumnBez1")
            .Columns(.Columns("bez2").Index).HeaderText = ml.getML("grdTPColumnBez2")
        End With


        ' Saved grid states are applied only after both data sources are set, since the columns
        ' exist only then.
        Call mdlDataGridHelper.RestoreGridStates(Me.grdTrashTauschpartner)
        Call mdlDataGridHelper.RestoreGridStates(Me.grdTrashLadungstraeger)

    End Sub

    ''' <summary>
    ''' Tab index 0 means tauschpartner and any other index ladungstraeger; the same test picks the
    ''' table name below, so grid and table always match.
    ''' </summary>
    Private Sub btnunTrash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnunTrash.Click

        Dim gridtrash As New DataGridView

        'always try to get the current selected grid
        gridtrash = CType(IIf(Me.tabTrash.SelectedIndex = 0, Me.grdTrashTauschpartner, grdTrashLadungstraeger), DataGridView)

        ' Collects the "key" values of the selected rows; an empty selection leaves the trash
        ' unchanged.
        Dim lstSelected As List(Of Integer) = mdlDataGridHelper.GetSelectedKeys(gridtrash, "key")

        If 0 = lstSelected.Count Then
        Else

            'table
            Dim strtable As String = CType(IIf(Me.tabTrash.SelectedIndex = 0, "tauschpartner", "ladungstraeger"), String)

            ' Distinct drops repeated keys; the refill afterwards shows only records that are
            ' still flagged killed = 1.
            Call Database.killRecord(strtable, lstSelected.Distinct.ToList(), False)

            'load again
            Call grdTrash_Fill()

        End If

    End Sub

    ''' <summary>
    ''' Unlike restoring, this asks for confirmation with a separate message for each record type;
    ''' answering No ends without any change.
    ''' </summary>
    Private Sub btnTrashForever_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTrashForever.Click

        Dim gridtrash As New DataGridView

        'always try to get the current selected grid
        gridtrash = CType(IIf(Me.tabTrash.SelectedIndex = 0, Me.grdTrashTauschpartner, grdTrashLadungstraeger), DataGridView)

        Dim lstSelected As List(Of Integer) = mdlDataGridHelper.GetSelectedKeys(gridtrash, "key")

        If 0 = lstSelected.Count Then
        Else
            'table
            If Me.tabTrash.SelectedIndex = 0 Then
                'TP
                Dim intResult As DialogResult = MessageBox.Show(ml.getML("message020"), My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If intResult = DialogResult.No Then
                    Exit Sub
                End If
                Me.Cursor = Cursors.WaitCursor
                Call Database.killTauschpartner(lstSelected.Distinct.ToList())
                Me.Cursor = Cursors.Arrow
            Else
                'LT
                Dim intResult As DialogResult = MessageBox.Show(ml.getML("message021"), My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If intResult = DialogResult.No Then
                    Exit Sub
                End If
                Me.Cursor = Cursors.WaitCursor
                Call Database.killLadungstraeger(lstSelected.Distinct.ToList())
                Me.Cursor = Cursors.Arrow
            End If
            'load again
            Call grdTrash_Fill()

        End If

    End Sub

#End Region

#Region "usergroups"


    ''' <summary>
    ''' Returns False only when the group list has unsaved changes and the user cancels; OK, which
    ''' is not the default button, saves the whole working copy, reloads it and refills the groups
    ''' grid and tree before returning True.
    ''' </summary>
    Private Function AreUserGroupsUpToDate() As Boolean

        If Me.tmpEinstellungen.MyBenutzergruppe.BenutzerGruppe.Change Then
            Dim intres As DialogResult = MessageBox.Show(ml.getML("message079", New String() {ml.getML("tabuggroup")}), My.Application.Info.Title, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If intres = DialogResult.OK Then
                Call Me.tmpEinstellungen.UpdateAll()
                'call reload to set Them changed-flag of tmpEinstellungen to false
                Call Me.tmpEinstellungen.Load()
                Call grdGroups_Fill()
                FillGroupTreeView()
            Else
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' The dialog gets a new group with key 0; setting the default instance to Nothing afterwards
    ''' makes the next use build a fresh dialog.
    ''' </summary>
    Private Sub btnaddusergroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaddusergroup.Click

        frmBenutzerGruppeAdd.Benutzergruppe = New clsBenutzergruppe(0, "", Nothing)
        frmBenutzerGruppeAdd.ShowDialog()
        My.Forms.frmBenutzerGruppeAdd = Nothing

    End Sub

    ''' <summary>
    ''' The dialog gets a new group object carrying only the selected group's name and key, not the
    ''' selected object itself.
    ''' </summary>
    Private Sub btneditusergroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btneditusergroup.Click

        Dim grp As clsBenutzergruppe = GetSelectedUserGroup()

        If IsNothing(grp) Then
            Exit Sub
        End If

        ' A group whose key is 0 carries -1 while the dialog is open and gets 0 back afterwards,
        ' so both the dialog's copy and the original see -1 during editing.
        If grp.Key = 0 Then grp.Key = -1
        frmBenutzerGruppeAdd.Benutzergruppe = New clsBenutzergruppe(0, "", Nothing)
        frmBenutzerGruppeAdd.Benutzergruppe.Groupname = grp.Groupname
        frmBenutzerGruppeAdd.Benutzergruppe.Key = grp.Key
        frmBenutzerGruppeAdd.ShowDialog()
        If grp.Key = -1 Then grp.Key = 0
        My.Forms.frmBenutzerGruppeAdd = Nothing

    End Sub

    ''' <summary>
    ''' Groups with a key other than 0 are also added to KilledBenutzerGruppe; a group with key 0 is
    ''' only removed from the list.
    ''' </summary>
    Private Sub btnkillusergroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnkillusergroup.Click

        Dim grp As clsBenutzergruppe = GetSelectedUserGroup()

        If IsNothing(grp) Then
            Exit Sub
        End If
        If grp.Key <> 0 Then
            Me.tmpEinstellungen.MyBenutzergruppe.KilledBenutzerGruppe.add(grp)
        End If
        Me.tmpEinstellungen.MyBenutzergruppe.BenutzerGruppe.Remove(grp)
        ' Its members leave it too, or the merged rights would still look the group up.
        Dim prnt As New clsParent2(grp.Key, RelationModes.GroupIsParent, tmpEinstellungen.RelUserGruppen)
        For Each el As clsElement In prnt.InElements
            prnt.KillElement(el.Key)
        Next
        ' User states are refreshed after the memberships are removed, then the tree is rebuilt
        ' without the group.
        Call RefreshAllUserStates()

        FillGroupTreeView("")
        ' Removing the group does not set Changed by itself, so it is set here to enable take-over
        ' and the save prompt on closing.
        Me.tmpEinstellungen.Changed = True 'to enable update button

        SwitchControlsForSelectedUserOrGroup()

    End Sub

    ''' <summary>
    ''' A group node must have a numeric Name; the group is then found by matching the node's Text
    ''' to Groupname, and the first match wins, so for a node with Text "Sales" the first group
    ''' named "Sales" is returned.
    ''' </summary>
    Private Function GetSelectedUserGroup() As clsBenutzergruppe

        If IsNothing(Me.tvGruppen.SelectedNode) Then
            Return Nothing
        End If
        If Not IsNumeric(Me.tvGruppen.SelectedNode.Name) Then
            Return Nothing
        End If

        Dim grp As clsBenutzergruppe
        'first
        For Each grp In Me.tmpEinstellungen.MyBenutzergruppe.BenutzerGruppe.List
            If grp.Groupname = Me.tvGruppen.SelectedNode.Text Then
                Return grp
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Users are checked first and then groups; if either has unsaved changes that the user does
    ''' not save, the grouping dialog is not opened.
    ''' </summary>
    Private Sub btnusergroupgrouping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnusergroupgrouping.Click

        Dim grp As clsBenutzergruppe = GetSelectedUserGroup()

        If IsNothing(grp) Then Exit Sub

        If Not AreUsersUpToDate() Then Exit Sub
        If Not AreUserGroupsUpToDate() Then Exit Sub

        Dim prnt As clsParent2 = New clsParent2(grp.Key, RelationModes.GroupIsParent, tmpEinstellungen.RelUserGruppen)

        ' The relation object for this group, built on the working copy's RelUserGruppen, is
        ' handed to the grouping dialog.
        frmGruppierung.Parent = prnt

        If frmGruppierung.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.tmpEinstellungen.Changed = True 'to enable update button
            ' Only an OK result marks the copy as changed and recalculates user rights and states;
            ' any other result leaves them as they are.
            Call RefreshUserRights()
            Call RefreshAllUserStates()
        End If

        grp = Nothing

    End Sub

#End Region

#Region "users"

    ''' <summary>
    ''' Same pattern as the group check: an unsaved user list is saved and reloaded on OK, keeping
    ''' the selected user in the refilled tree, and Cancel returns False.
    ''' </summary>
    Private Function AreUsersUpToDate() As Boolean

        If Me.tmpEinstellungen.MyBenutzer.Benutzer.Change Then
            Dim intres As DialogResult = MessageBox.Show(ml.getML("message079", New String() {ml.getML("tabuguser")}), My.Application.Info.Title, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If intres = DialogResult.OK Then
                Call Me.tmpEinstellungen.UpdateAll()
                'call reload to set Them changed-flag of tmpEinstellungen to false
                Call Me.tmpEinstellungen.Load()
                Call grdGroups_Fill()
                Dim usr As clsBenutzer = GetSelectedUser()
                FillUserTreeView(If(IsNothing(usr), "", usr.benutzername))
                FillGroupTreeView()
            Else
                Return False
            End If
        End If

        Return True

    End Function

    Private Sub btn_adduser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnadduser.Click


        ' The dialog gets a new user with key 0; the default instance is reset afterwards so the
        ' next use builds a fresh dialog.
        frmBenutzerAdd.Benutzer = New clsBenutzer(0, "", "", Nothing, "", "", "", "", "", 0)
        frmBenutzerAdd.ShowDialog()
        My.Forms.frmBenutzerAdd = Nothing

    End Sub

#End Region

End Class
