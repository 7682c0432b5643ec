' Handles the form's controls for the rights tree, the server address and port, grid layout reset,
' numbering, the three user fields, several check lists, the two group grids and the document
' path, and writes most choices into tmpEinstellungen. User field controls are matched by a digit
' in their names and by marker text in their Tag, and GetUserfieldControlNo,
' SwitchUserfieldControls and SwitchSubControls together decide which of them are enabled. A light
' or expired licence forces them disabled. The two group grids share OldGroupValue and are fed
' through TPbindingSource and LTbindingSource, which grdGroups_Fill must create before adding or
' deleting a group can refresh them. Which grid, group collection and element type a group action
' uses follows from the name of the tab selected in tabGroups.
Partial Public Class frmEinstellungenDB
    Inherits System.Windows.Forms.Form

    Private OldGroupValue As String
    Private TPbindingSource As BindingSource
    Private LTbindingSource As BindingSource

#Region "Tabpage Benutzer und Rechte"


    ''' <summary>
    ''' Walks only the direct children of treeNode and recurses into rightGroup nodes, passing each
    ''' one's own name as RightGroup. Right nodes below it are then looked up under that group.
    ''' UserInGroup greys every node and marks right nodes with the Tag "ReadOnly"; otherwise the
    ''' Tag is set to an empty string. The checked state is read by name through two CallByName
    ''' calls. For example, a node named rightX under a node named rightGroupY gets
    ''' RechtGr.rightGroupY.rightX.
    ''' </summary>
    Private Sub RefreshUserStates(treeNode As TreeNode, UserKey As Long, RightGroup As String, UserInGroup As Boolean)
        Dim localNode As TreeNode
        For Each localNode In treeNode.Nodes
            If localNode.Name.StartsWith("_") Then
                localNode.ForeColor = CType(IIf(UserInGroup, Color.LightGray, Color.Black), Color)
            End If

            If localNode.Name.StartsWith("rightGroup") Then
                localNode.ForeColor = CType(IIf(UserInGroup, Color.Gray, Color.Black), Color)
                RefreshUserStates(localNode, UserKey, localNode.Name, UserInGroup)
            End If

            ' The second test keeps rightGroup nodes, which also start with "right", out of this
            ' branch because they are already handled above.
            If localNode.Name.StartsWith("right") And Not localNode.Name.StartsWith("rightGroup") Then
                localNode.ForeColor = CType(IIf(UserInGroup, Color.Gray, Color.Black), Color)
                localNode.Tag = IIf(UserInGroup, "ReadOnly", "")
                Dim RechtGr As clsRechtgruppe = tmpEinstellungen.MyBenutzer.Benutzer.GetBenutzer(UserKey).Rechtgruppe
                ' NoCheckEvent is raised only around the assignment to Checked, which raises the
                ' tree's check events, so that this change can be told apart from a click by the
                ' user.
                NoCheckEvent = True

                localNode.Checked = CType(IIf(CallByName(CallByName(RechtGr, RightGroup, Microsoft.VisualBasic.CallType.Get), localNode.Name, Microsoft.VisualBasic.CallType.Get), True, False), Boolean)
                NoCheckEvent = False
            End If
        Next
    End Sub

#End Region

#Region "Allgemein"

    Private Sub btn_resetgrids_Click(sender As Object, e As EventArgs) Handles btnresetgrids.Click
        With Database.DBSpecial
            ' LIKE with % removes every stored setting whose key starts with grd and ends with
            ' benutzerkey_ followed by the current user's key. Only the signed-in user's grid
            ' layouts are removed.
            Dim sSQL As String = "DELETE FROM system WHERE key LIKE 'grd%benutzerkey_" & Database.DBBenutzer.key & "'"
            If .ExecuteNonQuery(sSQL, -1, False, False) Then
                ' The in-memory settings, the grid states and the main form are refreshed only
                ' when the delete succeeded, in this order, so they no longer carry the removed
                ' layouts.
                Database.LoadSystemSettings()
                Database.GridStates.Init()
                frmMain.RefreshAll(0, 0, Nothing, 0)
                MessageBox.Show(ml.getML("message031"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End With
    End Sub

    Private Sub tb_DBPort_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tb_DBPort.KeyPress
        ' Setting Handled to True swallows the key, so any character for which IsInputNumber
        ' returns True never reaches the text box.
        e.Handled = IsInputNumber(e.KeyChar, False, False)
    End Sub

    Private Sub tb_DBPort_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles tb_DBPort.Validating
        Dim Port As Integer
        ' Runs only after the user has edited the box, and never sets e.Cancel, so focus always
        ' moves on. Instead, a bad value is replaced. For example, "abc" becomes 0 and is replaced
        ' by "9870", and "70000" becomes "65535".
        If Not tb_DBPort.Modified Then Exit Sub

        If IsNumeric(tb_DBPort.Text) Then
            Port = CInt(tb_DBPort.Text)
        Else
            Port = 0
        End If

        If Port < 1 Then
            tb_DBPort.Text = "9870"
        End If

        If Port > 65535 Then
            tb_DBPort.Text = "65535"
        End If
    End Sub

    Private Sub tb_DBIP_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles tb_DBIP.Validating
        ' Normalises the address only after a user edit, so a stored value that is loaded into the
        ' box is left as it is.
        If tb_DBIP.Modified Then tb_DBIP.Text = CheckIP(tb_DBIP.Text)
    End Sub

    Private Sub tb_DBIP2_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles tb_DBIP2.Validating
        If tb_DBIP2.Modified Then tb_DBIP2.Text = CheckIP(tb_DBIP2.Text)
    End Sub

    Private Function CheckIP(Value As String)
        If Not (Value.ToLower.StartsWith("http://") Or Value.ToLower.StartsWith("https://")) Then
            Return "http://" & Value
        End If

        Return Value
    End Function

    ''' <summary>
    ''' Clearing first keeps the list from growing on repeated calls. Selection is matched by
    ''' ENUMName through late binding rather than by reference, because the list holds the
    ''' collection's objects and not the AutonumberField instance. If several items match, the last
    ''' one wins. If none matches, nothing is selected.
    ''' </summary>
    Public Sub Fill_cb_numfield()
        Dim Transaction As clsTransactionInfo

        cb_numfield.Items.Clear()

        For Each Transaction In tmpEinstellungen.colAutonumfields
            cb_numfield.Items.Add(Transaction)
        Next


        For i As Integer = 0 To cb_numfield.Items.Count - 1
            If cb_numfield.Items(i).ENUMName = tmpEinstellungen.AutonumberField.ENUMName Then
                cb_numfield.SelectedItem = cb_numfield.Items(i)
            End If
        Next


    End Sub

    ''' <summary>
    ''' Mono's binding of SelectedItem never writes back, so the choice is set here.
    ''' </summary>
    Private Sub cb_numfield_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cb_numfield.SelectionChangeCommitted
        ' SelectionChangeCommitted fires only on a choice made by the user, not when
        ' Fill_cb_numfield sets SelectedItem, so filling the list never writes back into the
        ' settings.
        tmpEinstellungen.AutonumberField = cb_numfield.SelectedItem
    End Sub

    Private Sub btnnunlocknextnum_Click(sender As Object, e As EventArgs) Handles btnunlocknextnum.Click
        ' Button2 makes "No" the default answer. On "Yes", the unlock button is hidden for the
        ' rest of this form's life, and the next-number box stays editable.
        Dim result As DialogResult = MessageBox.Show(ml.getML("message032"), My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If result = DialogResult.Yes Then
            btnunlocknextnum.Visible = False
            tb_nextnum.Enabled = True
            tmpEinstellungen.UnlockAutonumberNextNum()
        End If
    End Sub

#End Region

#Region "Userfields"

    ''' <summary>
    ''' Tests run in the order 1, 2, 3 and look for either spelling. For example,
    ''' "cb_ActivateUserfield2" contains "field2" and gives 2, and "rb_autofillUserfield_3" contains
    ''' "field_3" and gives 3. A name with none of them gives 0.
    ''' </summary>
    Private Function GetUserfieldControlNo(UserfieldName As String) As Integer
        Dim rtn As Integer = 0
        If UserfieldName.Contains("field_1") Or UserfieldName.Contains("field1") Then
            rtn = 1
        ElseIf UserfieldName.Contains("field_2") Or UserfieldName.Contains("field2") Then
            rtn = 2
        ElseIf UserfieldName.Contains("field_3") Or UserfieldName.Contains("field3") Then
            rtn = 3
        End If

        Return rtn
    End Function

    Private Sub cb_ActivateUserfield_CheckedChanged(sender As Object, e As EventArgs) Handles cb_ActivateUserfield3.CheckedChanged, cb_ActivateUserfield1.CheckedChanged, cb_ActivateUserfield2.CheckedChanged
        Dim check As CheckBox = CType(sender, CheckBox)

        ' The licence check runs only when turning on a field that the settings do not already
        ' mark active. Fields that are already active stay switchable in a light version.
        If Not tmpEinstellungen.userfield_active(GetUserfieldControlNo(check.Name)) Then
            If check.Checked Then
                If Licence.IsVersionLight() Then
                    MessageBox.Show(ml.getML("message060"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Unchecking here raises CheckedChanged again. That nested call runs to
                    ' SwitchUserfieldControls with False, which disables the field's controls
                    ' before Exit Sub returns.
                    check.Checked = False
                    Exit Sub
                End If
            End If
        End If

        ' Converting CheckState to Boolean maps Unchecked to False, and both Checked and
        ' Indeterminate to True.
        SwitchUserfieldControls(GetUserfieldControlNo(check.Name), CType(check.CheckState, Boolean))
    End Sub

    Private Sub rb_noautofillUserfield_CheckedChanged(sender As Object, e As EventArgs) Handles rb_noautofillUserfield_1.CheckedChanged, rb_noautofillUserfield_2.CheckedChanged, rb_noautofillUserfield_3.CheckedChanged
        ' These handlers can fire while the form is being built, before tmpEinstellungen exists,
        ' so they return early.
        If IsNothing(tmpEinstellungen) Then Exit Sub
        Dim radio As RadioButton = CType(sender, RadioButton)
        If radio.Checked Then
            If tmpEinstellungen(GetUserfieldControlNo(radio.Name)) Then tmpEinstellungen(GetUserfieldControlNo(radio.Name)) = clsEinstellungenDB.UserfieldFillTypes.NoAutoFill
        End If
        ' SwitchSubControls runs whether this radio became checked or unchecked. Both radios of a
        ' pair raise CheckedChanged, and the enabling reads the current radio states anyway.
        SwitchSubControls(GetUserfieldControlNo(radio.Name))
    End Sub

    Private Sub rb_autofillUserfield_CheckedChanged(sender As Object, e As EventArgs) Handles rb_autofillUserfield_1.CheckedChanged, rb_autofillUserfield_2.CheckedChanged, rb_autofillUserfield_3.CheckedChanged
        If IsNothing(tmpEinstellungen) Then Exit Sub
        Dim radio As RadioButton = CType(sender, RadioButton)
        If radio.Checked Then
            ' The fill type is written through the default indexer of tmpEinstellungen, keyed by
            ' user field number, and only when it actually changes.
            If tmpEinstellungen(GetUserfieldControlNo(radio.Name)) <> clsEinstellungenDB.UserfieldFillTypes.AutoFill Then
                tmpEinstellungen(GetUserfieldControlNo(radio.Name)) = clsEinstellungenDB.UserfieldFillTypes.AutoFill
            End If
        End If
        SwitchSubControls(GetUserfieldControlNo(radio.Name))
    End Sub

    Private Sub rb_fillfromuserlistUserfield_CheckedChanged(sender As Object, e As EventArgs) Handles rb_fillfromuserlistUserfield_1.CheckedChanged, rb_fillfromuserlistUserfield_2.CheckedChanged, rb_fillfromuserlistUserfield_3.CheckedChanged
        If IsNothing(tmpEinstellungen) Then Exit Sub
        Dim radio As RadioButton = CType(sender, RadioButton)
        If radio.Checked Then
            If tmpEinstellungen(GetUserfieldControlNo(radio.Name)) <> clsEinstellungenDB.UserfieldFillTypes.Userlist Then
                tmpEinstellungen(GetUserfieldControlNo(radio.Name)) = clsEinstellungenDB.UserfieldFillTypes.Userlist
            End If
        End If
        SwitchSubControls(GetUserfieldControlNo(radio.Name))
    End Sub


    Private Sub rb_fillfromtpUserfield_CheckedChanged(sender As Object, e As EventArgs) Handles rb_fillfromtpUserfield_1.CheckedChanged, rb_fillfromtpUserfield_2.CheckedChanged, rb_fillfromtpUserfield_3.CheckedChanged
        If IsNothing(tmpEinstellungen) Then Exit Sub
        Dim radio As RadioButton = CType(sender, RadioButton)
        If radio.Checked Then
            ' Choosing between filling from the partner and filling globally changes only
            ' Userfield_AutofillType. No controls depend on it, so no re-enabling follows.
            If tmpEinstellungen.Userfield_AutofillType(GetUserfieldControlNo(radio.Name)) <> clsEinstellungenDB.UserfieldAutoFillTypes.FillFromTP Then
                tmpEinstellungen.Userfield_AutofillType(GetUserfieldControlNo(radio.Name)) = clsEinstellungenDB.UserfieldAutoFillTypes.FillFromTP
            End If
        End If
    End Sub

    Private Sub rb_fillglobalUserfield_CheckedChanged(sender As Object, e As EventArgs) Handles rb_fillglobalUserfield_1.CheckedChanged, rb_fillglobalUserfield_2.CheckedChanged, rb_fillglobalUserfield_3.CheckedChanged
        If IsNothing(tmpEinstellungen) Then Exit Sub
        Dim radio As RadioButton = CType(sender, RadioButton)
        If radio.Checked Then
            If tmpEinstellungen.Userfield_AutofillType(GetUserfieldControlNo(radio.Name)) <> clsEinstellungenDB.UserfieldAutoFillTypes.FillGlobal Then
                tmpEinstellungen.Userfield_AutofillType(GetUserfieldControlNo(radio.Name)) = clsEinstellungenDB.UserfieldAutoFillTypes.FillGlobal
            End If
        End If
    End Sub

    Private Sub btnopenuserlistUserfield_Click(sender As Object, e As EventArgs) Handles btnopenuserlistUserfield_1.Click, btnopenuserlistUserfield_2.Click, btnopenuserlistUserfield_3.Click
        Dim btn As Button = CType(sender, Button)
        OpenUserlist(GetUserfieldControlNo(btn.Name))
    End Sub

    ''' <summary>
    ''' The dialog reads UserfieldNo to know which field's list to edit. Setting the default
    ''' instance to Nothing disposes it, so the next call builds a fresh form.
    ''' </summary>
    Private Sub OpenUserlist(UserfieldNo As Integer)
        frmUserlist.UserfieldNo = UserfieldNo
        frmUserlist.ShowDialog(Me)

        frmUserlist = Nothing
    End Sub

    ''' <summary>
    ''' Scans only the direct children of the field's tab page, at index UserfieldNo - 1.
    ''' Sub-control tags such as "AutoFillSubControlUserfield1" also contain "ControlUserfield1", so
    ''' they pass the first test and are passed to SwitchSubControls. That method weighs the radio
    ''' states rather than enabling them outright.
    ''' </summary>
    Private Sub SwitchUserfieldControls(UserfieldNo As Integer, ControlEnabled As Boolean)
        For Each CTRL As Control In Me.TabUserfields.TabPages(UserfieldNo - 1).Controls
            If Not IsNothing(CTRL.Tag) Then
                If CTRL.Tag.ToString.Contains("ControlUserfield" & UserfieldNo) Then
                    If CTRL.Tag.ToString.Contains("AutoFillSubControlUserfield" & UserfieldNo) Or CTRL.Tag.ToString.Contains("FillFromUserlistSubControlUserfield" & UserfieldNo) Then
                        SwitchSubControls(UserfieldNo)
                    Else
                        ' A light or expired licence always disables the control, whatever
                        ' ControlEnabled says.
                        CTRL.Enabled = CType(IIf(Licence.IsVersionLight() Or Licence.IsExpired(), False, ControlEnabled), Boolean)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Expects the tab page to hold controls named rb_autofillUserfield_N,
    ''' rb_fillfromuserlistUserfield_N and cb_ActivateUserfield_N, where N is the field number. For
    ''' example, field 2 activated with autofill checked enables its autofill sub-controls and
    ''' disables its user-list ones. Unchecking the activation box disables both groups.
    ''' </summary>
    Private Sub SwitchSubControls(UserfieldNo As Integer)
        Dim tabPage As TabPage = Me.TabUserfields.TabPages(UserfieldNo - 1)


        Dim AutoFill As Boolean
        Dim FillFromUserlist As Boolean

        Dim rbAutoFill As RadioButton = CType(tabPage.Controls("rb_autofillUserfield_" & UserfieldNo), RadioButton)
        If rbAutoFill.Checked Then AutoFill = True Else AutoFill = False

        Dim rbFillFromUserlist As RadioButton = CType(tabPage.Controls("rb_fillfromuserlistUserfield_" & UserfieldNo), RadioButton)
        If rbFillFromUserlist.Checked Then FillFromUserlist = True Else FillFromUserlist = False

        Dim cbUserfield As CheckBox = CType(tabPage.Controls("cb_ActivateUserfield" & UserfieldNo), CheckBox)
        If Not cbUserfield.Checked Then
            AutoFill = False
            FillFromUserlist = False
        End If

        For Each control As Control In tabPage.Controls
            If Not IsNothing(control.Tag) Then
                If control.Tag.ToString.Contains("AutoFillSubControlUserfield" & UserfieldNo) Then
                    control.Enabled = CType(IIf(Licence.IsVersionLight() Or Licence.IsExpired(), False, AutoFill), Boolean)
                End If
                ' A control tagged with both markers ends up following FillFromUserlist, because
                ' this assignment comes second.
                If control.Tag.ToString.Contains("FillFromUserlistSubControlUserfield" & UserfieldNo) Then
                    control.Enabled = CType(IIf(Licence.IsVersionLight() Or Licence.IsExpired(), False, FillFromUserlist), Boolean)
                End If
            End If
        Next

    End Sub


#End Region

#Region "Wiederholungsprüfung"

    Private Sub clb_doublecheck_SelectedValueChanged(sender As Object, e As EventArgs)
        ' Finds the selected item in the settings collection by IndexOf and copies the list's
        ' check state for the selected row into it. Indeterminate counts as checked. An item that
        ' is not in the collection gives an index of -1.
        Dim index As Integer = tmpEinstellungen.colTransactionInfosForDoublecheck.IndexOf(CType(clb_doublecheck.SelectedItem, clsTransactionInfo))
        tmpEinstellungen.colTransactionInfosForDoublecheck(index).Checked = CType(clb_doublecheck.GetItemCheckState(clb_doublecheck.SelectedIndex), Boolean)
    End Sub

#End Region

#Region "Pflichtfelder"

    Private Sub clb_mandatoryfields_SelectedValueChanged(sender As Object, e As EventArgs)
        Dim index As Integer = tmpEinstellungen.colTransactionInfosForMandatory.IndexOf(CType(clb_mandatoryfields.SelectedItem, clsTransactionInfo))
        tmpEinstellungen.colTransactionInfosForMandatory(index).Checked = CType(clb_mandatoryfields.GetItemCheckState(clb_mandatoryfields.SelectedIndex), Boolean)
    End Sub

#End Region

#Region "Kettenbuchung"

    Private Sub clb_chaintransaction_SelectedValueChanged(sender As Object, e As EventArgs)
        Dim index As Integer = tmpEinstellungen.colTransactionInfosForChainTransaction.IndexOf(CType(clb_chaintransaction.SelectedItem, clsTransactionInfo))
        tmpEinstellungen.colTransactionInfosForChainTransaction(index).Checked = CType(clb_chaintransaction.GetItemCheckState(clb_chaintransaction.SelectedIndex), Boolean)
    End Sub

#End Region

#Region "Gruppen"

    ''' <summary>
    ''' Both grids are unbound first, so a missing Database leaves them empty. EditProgrammatically
    ''' means a cell is edited only through BeginEdit in the CellClick handlers and btnaddgroup. The
    ''' binding sources are kept in fields so that adding and deleting can call ResetBindings later.
    ''' </summary>
    Private Sub grdGroups_Fill()
        grdGroupTP.DataSource = Nothing
        grdGroupLT.DataSource = Nothing

        If IsNothing(Database) Then Exit Sub

        With grdGroupLT
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = True
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .MultiSelect = False
            .RowHeadersVisible = True
            .RowHeadersWidth = 35
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            LTbindingSource = New BindingSource()
            LTbindingSource.DataSource = tmpEinstellungen.LTGruppen.Groupelements
            .DataSource = LTbindingSource

            .Columns(.Columns("name").Index).HeaderText = ml.getML("grdGroupnameLTColumnName")
        End With

        With grdGroupTP
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = True
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .MultiSelect = False
            .RowHeadersVisible = True
            .RowHeadersWidth = 35
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            TPbindingSource = New BindingSource()
            TPbindingSource.DataSource = tmpEinstellungen.TPGruppen.Groupelements
            .DataSource = TPbindingSource

            .Columns(.Columns("name").Index).HeaderText = ml.getML("grdGroupnameTPColumnName")
        End With

        ' Saved layouts are applied after binding, once the grids have their columns.
        RestoreGridStates(grdGroupLT)
        RestoreGridStates(grdGroupTP)
    End Sub

    ''' <summary>
    ''' The new group gets an empty name and is assumed to be the last row. Its name cell is opened
    ''' for editing, and OldGroupValue is set to "". A typed name then differs and marks the group
    ''' changed. Leaving the name empty matches "" and sets no flag.
    ''' </summary>
    Private Sub btnaddgroup_Click(sender As Object, e As EventArgs) Handles btnaddgroup.Click
        If Not CheckRight(rightGroups.rightGroupGruppen, rights.rightCreate, True, "") Then Exit Sub

        Dim grd As New DataGridView

        If tabGroups.SelectedTab.Name = "_tauschpartnergroup" Then
            tmpEinstellungen.TPGruppen.Add("", 0, False, Nothing)
            TPbindingSource.ResetBindings(False)
            grd = grdGroupTP
        Else
            tmpEinstellungen.LTGruppen.Add("", 0, False, Nothing)
            LTbindingSource.ResetBindings(False)
            grd = grdGroupLT
        End If

        grd.CurrentCell = grd.Item(grd.Columns("name").Index, grd.Rows.Count - 1)
        grd.BeginEdit(True)
        OldGroupValue = ""
    End Sub


    ''' <summary>
    ''' Header clicks give an index of -1 and are ignored. Only the "name" column is edited, and its
    ''' value before the edit is kept in OldGroupValue for CellEndEdit. Both grids share this one
    ''' field, so only one edit can be in progress at a time.
    ''' </summary>
    Private Sub grdGroupTP_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdGroupTP.CellClick
        If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Exit Sub
        If Not CheckRight(rightGroups.rightGroupGruppen, rights.rightEdit, False, "") Then Exit Sub

        If grdGroupTP.Columns(e.ColumnIndex).DataPropertyName = "name" Then
            grdGroupTP.BeginEdit(True)
            If IsNothing(grdGroupTP(e.ColumnIndex, e.RowIndex).Value) Then
                OldGroupValue = ""
            Else
                OldGroupValue = grdGroupTP(e.ColumnIndex, e.RowIndex).Value.ToString
            End If
        End If
    End Sub

    Private Sub grdGroupTP_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles grdGroupTP.CellEndEdit

        If IsNothing(grdGroupTP(e.ColumnIndex, e.RowIndex).Value) Then Exit Sub

        ' The row index is used directly as the index into Groupelements, so grid rows must stay
        ' in collection order. Both the collection and the element are flagged changed.
        If grdGroupTP(e.ColumnIndex, e.RowIndex).Value.ToString <> OldGroupValue Then
            tmpEinstellungen.TPGruppen.DataChanged = True
            tmpEinstellungen.TPGruppen.Groupelements(e.RowIndex).changed = True
        End If
    End Sub

    Private Sub grdGroupLT_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdGroupLT.CellClick

        If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Exit Sub
        If Not CheckRight(rightGroups.rightGroupGruppen, rights.rightEdit, False, "") Then Exit Sub


        If grdGroupLT.Columns(e.ColumnIndex).DataPropertyName = "name" Then
            grdGroupLT.BeginEdit(True)
            If IsNothing(grdGroupLT(e.ColumnIndex, e.RowIndex).Value) Then
                OldGroupValue = ""
            Else
                OldGroupValue = grdGroupLT(e.ColumnIndex, e.RowIndex).Value.ToString
            End If
        End If
    End Sub

    Private Sub grdGroupLT_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles grdGroupLT.CellEndEdit

        If IsNothing(grdGroupLT(e.ColumnIndex, e.RowIndex).Value) Then Exit Sub

        If grdGroupLT(e.ColumnIndex, e.RowIndex).Value.ToString <> OldGroupValue Then
            tmpEinstellungen.LTGruppen.DataChanged = True
            tmpEinstellungen.LTGruppen.Groupelements(e.RowIndex).changed = True
        End If
    End Sub

    ''' <summary>
    ''' Loads a group's member relations only on first use and caches them in Parent. Later calls
    ''' for the same group do nothing, so any edits made through frmGruppen are kept.
    ''' </summary>
    Private Sub AddGrouprelations(Type As Elementtypes, GroupIndex As Integer)
        Dim COLGroup As clsCOLGruppenAlsElemente = GetGridSpecificGroup()

        If IsNothing(COLGroup.Groupelements.Item(GroupIndex).Parent) Then
            Dim TmpParent As New clsParent(COLGroup.Groupelements.Item(GroupIndex).Key, ParentTypes.group, Type)
            TmpParent.LoadElements()
            COLGroup.Groupelements.Item(GroupIndex).Parent = TmpParent
            TmpParent = Nothing
        End If
    End Sub

    ''' <summary>
    ''' MultiSelect is off, so the first selected row is the only one. For a tab name other than the
    ''' two cases, both ByRef values are left as they came in. Callers check that a row is selected
    ''' first.
    ''' </summary>
    Private Sub GetGridSpecificStuff(ByRef RowIndex As Integer, ByRef eType As Elementtypes)
        Select Case tabGroups.SelectedTab.Name
            Case "_tauschpartnergroup"
                RowIndex = grdGroupTP.SelectedRows.Item(0).Index
                eType = Elementtypes.tp
            Case "_palettgroup"
                RowIndex = grdGroupLT.SelectedRows.Item(0).Index
                eType = Elementtypes.lt
        End Select
    End Sub

    ''' <summary>
    ''' Returns Nothing for any tab other than the two group tabs.
    ''' </summary>
    Private Function GetGridSpecificGroup() As clsCOLGruppenAlsElemente
        Select Case tabGroups.SelectedTab.Name
            Case "_tauschpartnergroup"
                Return tmpEinstellungen.TPGruppen
            Case "_palettgroup"
                Return tmpEinstellungen.LTGruppen
        End Select

        Return Nothing
    End Function

    Private Function GetGridSpecificDataGrid() As DataGridView
        Select Case tabGroups.SelectedTab.Name
            Case "_tauschpartnergroup"
                Return grdGroupTP
            Case "_palettgroup"
                Return grdGroupLT
        End Select

        Return Nothing
    End Function

    Private Sub btngrouping_Click(sender As Object, e As EventArgs) Handles btngrouping.Click

        If Not CheckRight(rightGroups.rightGroupGruppenelemente, rights.rightAccess, True, "") Then Exit Sub

        Dim COLGroup As clsCOLGruppenAlsElemente = GetGridSpecificGroup()
        Dim grd As DataGridView = GetGridSpecificDataGrid()

        If grd.SelectedRows.Count = 0 Then Exit Sub

        Dim RowIndex As Integer
        Dim eType As Elementtypes

        GetGridSpecificStuff(RowIndex, eType)
        AddGrouprelations(eType, RowIndex)

        ' The dialog works on a clone, so cancelling leaves the stored Parent untouched. On OK, a
        ' clone of the dialog's result replaces it, and a change in member keys marks the settings
        ' changed.
        frmGruppen.InfoText = COLGroup.Groupelements.Item(RowIndex).name
        frmGruppen.Parent = COLGroup.Groupelements.Item(RowIndex).Parent.Clone
        If frmGruppen.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If frmGruppen.Parent.colInKeyHasChanged Then tmpEinstellungen.Changed = True
            COLGroup.Groupelements.Item(RowIndex).Parent = frmGruppen.Parent.Clone
        End If

        ' Setting the default instance to Nothing disposes it, so the dialog's state does not
        ' carry over to the next group.
        frmGruppen = Nothing
        grd = Nothing
        COLGroup = Nothing
    End Sub

    Private Sub btnkillgroup_Click(sender As Object, e As EventArgs) Handles btnkillgroup.Click
        If Not CheckRight(rightGroups.rightGroupGruppen, rights.rightKill, True, "") Then Exit Sub

        Dim COLGroup As clsCOLGruppenelemete = GetGridSpecificGroup()
        Dim grd As DataGridView = GetGridSpecificDataGrid()
        If grd.SelectedRows.Count = 0 Then Exit Sub

        Dim RowIndex As Integer
        Dim eType As Elementtypes
        GetGridSpecificStuff(RowIndex, eType)

        ' Loading the relations first makes sure Parent exists before its member keys are counted.
        AddGrouprelations(eType, RowIndex)

        ' A group with members is removed only after the user confirms, and its keys are cleared
        ' first. Answering "No" keeps both the group and its members. An empty group is removed
        ' without asking.
        If COLGroup.Groupelements.Item(RowIndex).Parent.colInKey.Count > 0 Then
            If MessageBox.Show(ml.getML("message043"),
                               My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                COLGroup.Groupelements.Item(RowIndex).Parent.RemoveAllKeys()
                COLGroup.RemoveData(COLGroup.Groupelements.Item(RowIndex))
            End If
        Else
            COLGroup.RemoveData(COLGroup.Groupelements.Item(RowIndex))
        End If

        ' Both binding sources are reset because only one of them changed, and the code does not
        ' track which.
        LTbindingSource.ResetBindings(False)
        TPbindingSource.ResetBindings(False)

        grd = Nothing
        COLGroup = Nothing
    End Sub

#End Region

#Region "Docpath"

    Private Sub btnselectdocpath_Click(sender As Object, e As EventArgs) Handles btnselectdocpath.Click
        If Licence.IsVersionLight() Then
            MessageBox.Show(ml.getML("message060"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The result of ShowDialog is not checked. The box is updated only when SelectedPath is
        ' non-empty.
        FolderBrowserDialog1.ShowDialog()

        Dim DirectoryName As String = ""
        If FolderBrowserDialog1.SelectedPath <> "" Then
            DirectoryName = FolderBrowserDialog1.SelectedPath
            tb_docpath.Text = DirectoryName
        End If
    End Sub

    Private Sub btncleardocuments_Click(sender As Object, e As EventArgs) Handles btncleardocuments.Click
        ' The wait cursor and the disabled button cover the synchronous cleanup, which blocks
        ' repeated clicks until it returns.
        Cursor = Cursors.WaitCursor
        btncleardocuments.Enabled = False
        Database.cleanDocuments()
        btncleardocuments.Enabled = True
        Cursor = Cursors.Arrow
    End Sub

#End Region

End Class
