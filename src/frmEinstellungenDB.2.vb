' Manages users and user groups on a settings form, using two tree views that list each user or
' group with its rights. The rights are read by reflection from the object's Rechtgruppe: each
' Rechtgruppe property becomes a category node, and each property of that category becomes a
' checkable right node beneath it. Checking a right writes the value straight back through
' CallByName and sets tmpEinstellungen.Changed. Group rights are merged into each member by
' RefreshUserRights, and RefreshAllUserStates then recolors the user nodes. NoCheckEvent keeps the
' fill methods' own check changes from being written back, and licence state plus the user-control
' checkbox decide which controls are enabled.
Partial Public Class frmEinstellungenDB
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True while a tree is being rebuilt, so that the check handlers ignore the Checked
    ''' values assigned during the fill.
    ''' </summary>
    Private NoCheckEvent As Boolean
    ''' <summary>
    ''' Mask for bits 12 to 15 of a tree item's state, where the native tree view stores the state
    ''' image index that draws the checkbox.
    ''' </summary>
    Public Const TVIS_STATEIMAGEMASK As Integer = &HF000

    Private Sub btn_btnedituser_Click(sender As Object, e As EventArgs) Handles btnedituser.Click
        Dim _user As clsBenutzer
        ' A null result means no top-level user node is selected.
        _user = GetSelectedUser()
        'Niemand ausgewählt
        If IsNothing(_user) Then Exit Sub

        'default_user, immer Admin
        If _user.key = 0 Then _user.key = -1

        ' The dialog receives a fresh object holding copies of the fields below, so it never works
        ' on _user itself. Assigning Nothing afterwards drops the default form instance, so the
        ' next use starts with a new form.
        frmBenutzerAdd.Benutzer = New clsBenutzer

        'Bevor der Dialog aufgerufen wird, eine Kopie des aktuellen Objekts exportieren
        frmBenutzerAdd.Benutzer.benutzername = _user.benutzername
        frmBenutzerAdd.Benutzer.kennwort = _user.kennwort
        frmBenutzerAdd.Benutzer.key = _user.key
        frmBenutzerAdd.Benutzer.Vorname = _user.Vorname
        frmBenutzerAdd.Benutzer.Nachname = _user.Nachname
        frmBenutzerAdd.Benutzer.Tel = _user.Tel
        frmBenutzerAdd.Benutzer.Fax = _user.Fax
        frmBenutzerAdd.Benutzer.Email = _user.Email

        frmBenutzerAdd.ShowDialog()
        ' After Cancel a new user would keep -1 and never be inserted.
        If _user.key = -1 Then _user.key = 0
        frmBenutzerAdd = Nothing
    End Sub
    Private Sub btn_btnkilluser_Click(sender As Object, e As EventArgs) Handles btnkilluser.Click
        Dim _user As clsBenutzer
        _user = GetSelectedUser()
        'Niemand ausgewählt
        If IsNothing(_user) Then Exit Sub

        ' Only users with a nonzero key go into KilledBenutzer; users with key 0 are simply
        ' dropped from the list.
        If _user.key <> 0 Then tmpEinstellungen.MyBenutzer.KilledBenutzer.add(_user)
        tmpEinstellungen.MyBenutzer.Benutzer.Remove(_user)
        ' Rebuilding the tree clears the selection, so the following call disables the per-user
        ' buttons.
        FillUserTreeView()

        tmpEinstellungen.Changed = True
        SwitchControlsForSelectedUserOrGroup()
    End Sub
    Private Function GetSelectedUser() As clsBenutzer
        ' Only top-level user nodes have a numeric Name, which is the user key. The "_1", "_0",
        ' category and right nodes all fail the IsNumeric test.
        If IsNothing(tvBenutzer.SelectedNode) Then
            Return Nothing
        ElseIf IsNumeric(tvBenutzer.SelectedNode.Name) = False Then
            Return Nothing
        Else
            ' The match is made on the node text against benutzername, not on the key, and the
            ' first user with that name wins.
            For Each _user As clsBenutzer In tmpEinstellungen.MyBenutzer.Benutzer.List
                If _user.benutzername = tvBenutzer.SelectedNode.Text Then
                    Return _user
                End If
            Next
            Return Nothing
        End If
    End Function
    Private Sub btnSelectLockedTP_Click(sender As Object, e As EventArgs) Handles btnSelectLockedTP.Click
        Dim _user As clsBenutzer
        _user = GetSelectedUser()
        'Niemand ausgewählt
        If IsNothing(_user) Then Exit Sub

        ' The picker gets the groups of element type tp, and TPKey_forbidden = 0 is passed to it
        ' as the excluded key.
        Dim G As New clsCOLGruppenAlsElemente(Allgemein.Elementtypes.tp)

        frmTPchange.FormTitle = ml.getML("frmSelectLockedTP")
        frmTPchange.TPKey_forbidden = 0
        frmTPchange.TPGruppen = G
        frmTPchange.ShowDialog(Me)
        ' The chosen key is stored only when the dialog returns OK; on cancel the user keeps the
        ' old LockedTPKey.
        If frmTPchange.DialogResult = System.Windows.Forms.DialogResult.OK Then
            _user.LockedTPKey = frmTPchange.TPKey_result
            ShowLockedTP()
            tmpEinstellungen.Changed = True
        End If
        frmTPchange = Nothing

    End Sub
    Private Sub btneraselockedtp_Click(sender As Object, e As EventArgs) Handles btneraselockedtp.Click
        Dim _user As clsBenutzer
        _user = GetSelectedUser()
        'Niemand ausgewählt
        If IsNothing(_user) Then Exit Sub

        ' A LockedTPKey of 0 means no locked partner, which ShowLockedTP shows as an empty label.
        _user.LockedTPKey = 0
        ShowLockedTP()
        tmpEinstellungen.Changed = True
    End Sub
    Public Sub ShowLockedTP()
        ' The label is cleared first, so it stays blank when no user is selected or the user has
        ' key 0.
        lbllockedtp.Text = ""
        Dim _user As clsBenutzer
        _user = GetSelectedUser()
        'Niemand ausgewählt
        If IsNothing(_user) Then Exit Sub

        If _user.LockedTPKey = 0 Then Exit Sub
        Dim _tp As New clsTauschpartner
        _tp.Load(_user.LockedTPKey)
        ' The label shows kurzbez and bez1 of the loaded partner on two lines.
        lbllockedtp.Text = _tp.kurzbez & vbCrLf & _tp.bez1
        _tp = Nothing
    End Sub
    Private Sub btnusergrouping_Click(sender As Object, e As EventArgs) Handles btnusergrouping.Click
        Dim _user As clsBenutzer
        _user = GetSelectedUser()
        'Niemand ausgewählt
        If IsNothing(_user) Then Exit Sub


        ' The grouping dialog opens only if both checks pass; otherwise the click does nothing.
        If Not AreUsersUpToDate() Then Exit Sub
        If Not AreUserGroupsUpToDate() Then Exit Sub

        ' The user is the parent side of the user-to-group relation in
        ' tmpEinstellungen.RelUserGruppen, and the dialog edits that relation.
        Dim _elem As New ClsParent2(_user.key, RelationModes.TypeIsParent, tmpEinstellungen.RelUserGruppen)
        frmGruppierung.Parent = _elem
        If frmGruppierung.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            tmpEinstellungen.Changed = True
            ' Membership may have changed, so every user's rights are rebuilt from the groups and
            ' the nodes are recolored.
            RefreshUserRights()
            RefreshAllUserStates()
        End If

        _user = Nothing
    End Sub
    Private Sub switch_usercontrols(ByVal usercontrol_state As Boolean)
        Dim state As Boolean
        ' A light or expired licence disables all user-management controls and the admin password
        ' box, whatever the checkbox says.
        If (Licence.IsVersionLight() = True Or Licence.IsExpired = True) Then
            state = False
            tbadminpassword.Enabled = state
        Else
            state = IIf(usercontrol_state = True, True, False)
            ' Without a licence limit, the admin password box is editable only while user control
            ' is off, and it is masked while user control is on.
            tbadminpassword.Enabled = Not state
        End If

        tbadminpassword.UseSystemPasswordChar = state
        btnadduser.Enabled = state
        btnaddusergroup.Enabled = state
        tvBenutzer.Enabled = state
        tvGruppen.Enabled = state
        tabUserGroups.Enabled = state
        ' The per-selection buttons are refreshed only when user control is on; otherwise the tree
        ' views are disabled anyway.
        If usercontrol_state = True Then SwitchControlsForSelectedUserOrGroup()

    End Sub
    Private Sub SwitchControlsForSelectedUserOrGroup()
        Dim _user As clsBenutzer
        _user = GetSelectedUser()
        'Niemand ausgewählt
        btnedituser.Enabled = IIf(Licence.IsVersionLight() = True Or Licence.IsExpired = True, False, Not IsNothing(_user))
        btnkilluser.Enabled = IIf(Licence.IsVersionLight() = True Or Licence.IsExpired = True, False, Not IsNothing(_user))
        gb_lockedtp.Enabled = IIf(Licence.IsVersionLight() = True Or Licence.IsExpired = True, False, Not IsNothing(_user))
        btnusergrouping.Enabled = IIf(Licence.IsVersionLight() = True Or Licence.IsExpired = True, False, Not IsNothing(_user))

        Dim _group As clsBenutzergruppe
        _group = GetSelectedUserGroup()
        'Niemand ausgewählt
        btneditusergroup.Enabled = IIf(Licence.IsVersionLight() = True Or Licence.IsExpired = True, False, Not IsNothing(_group))
        btnkillusergroup.Enabled = IIf(Licence.IsVersionLight() = True Or Licence.IsExpired = True, False, Not IsNothing(_group))
        btnusergroupgrouping.Enabled = IIf(Licence.IsVersionLight() = True Or Licence.IsExpired = True, False, Not IsNothing(_group))

    End Sub
    Private Sub SwitchTreeViews()
        ' The tab named "_tabuguser" shows the user tree. Any other tab shows the group tree, and
        ' both share the caption of gb_tvtype.
        If tabUserGroups.SelectedTab.Name = "_tabuguser" Then
            gb_tvtype.Text = ml.getML("tabuguser")
            tvBenutzer.Visible = True
            tvBenutzer.Dock = DockStyle.Fill
            tvGruppen.Visible = False
        Else
            gb_tvtype.Text = ml.getML("tabuggroup")
            tvGruppen.Visible = True
            tvGruppen.Dock = DockStyle.Fill
            tvBenutzer.Visible = False
        End If
    End Sub
    Private Sub tabUserGroups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabUserGroups.SelectedIndexChanged

        SwitchTreeViews()


    End Sub
    Private Sub Check_Adminkennwort()

        If cb_usercontrol.Checked = True Then

            ' An admin password shorter than 5 characters is rejected: "abcd" (length 4) unchecks
            ' the box, while "abcde" passes and is shown in message028.
            Dim l = tmpEinstellungen.Adminkennwort.Length
            If l < 5 Then
                MessageBox.Show(ml.getML("message009"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                cb_usercontrol.Checked = False
                ' Leaving here skips switch_usercontrols, so the controls keep the state they had
                ' with user control off.
                Exit Sub
            Else
                MessageBox.Show(ml.getML("message028", tmpEinstellungen.Adminkennwort), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        End If

        switch_usercontrols(cb_usercontrol.Checked)
    End Sub
    Private Sub cb_usercontrol_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cb_usercontrol.MouseUp
        ' Only mouse and key release call this check. Setting Checked from code, as
        ' Check_Adminkennwort does, does not run it again.
        Check_Adminkennwort()
    End Sub
    Private Sub cb_usercontrol_KeyUp(sender As Object, e As KeyEventArgs) Handles cb_usercontrol.KeyUp
        Check_Adminkennwort()
    End Sub
    Private Function IsUserInGroup(ByVal UserKey As Long) As Boolean
        ' A user counts as grouped when the relation lists at least one group for the user key.
        Dim p As New ClsParent2(UserKey, RelationModes.TypeIsParent, tmpEinstellungen.RelUserGruppen)
        If p.InElements.Count = 0 Then
            Return False
        Else
            Return True
        End If
    End Function
    Private Function GetUserRightFromGroups(ByVal UserKey As Long) As clsRechtgruppe
        ' The merged rights start from a new clsRechtgruppe, and the loops below only ever set
        ' rights to True.
        Dim newRF As New clsRechtgruppe

        'Get all the groups which the user is in
        'and combine the rights
        Dim p As New ClsParent2(UserKey, RelationModes.TypeIsParent, tmpEinstellungen.RelUserGruppen)
        If p.InElements.Count = 0 Then
            ' Nothing tells RefreshUserRights to leave a user without groups with the user's own
            ' rights.
            Return Nothing
        Else
            For Each _e As clsElement In p.InElements

                ' Each related element key is resolved to its group through GetBenutzerGruppe.
                Dim B As clsBenutzergruppe = tmpEinstellungen.MyBenutzergruppe.BenutzerGruppe.GetBenutzerGruppe(_e.Key)

                Dim r As clsRechtgruppe = B.Rechtgruppe
                Dim rtype As Type = r.GetType
                Dim rproperties As Reflection.PropertyInfo() = rtype.GetProperties
                For Each rrproperty As Reflection.PropertyInfo In rproperties
                    Dim rname As String = rrproperty.Name
                    Dim rg As Object = CallByName(B.Rechtgruppe, rname, CallType.Get)
                    Dim rgtype As Type = rg.GetType
                    Dim rgproperties As Reflection.PropertyInfo() = rgtype.GetProperties
                    For Each rgrproperty As Reflection.PropertyInfo In rgproperties
                        Dim rgrpropertyname As String = ""
                        rgrpropertyname = rgrproperty.Name
                        ' A right counts when its value converts to True. It is ORed across
                        ' groups: if group A grants X.a and group B grants X.b, the result has
                        ' both X.a and X.b set.
                        Dim right As Boolean = IIf(CallByName(CallByName(B.Rechtgruppe, rname, CallType.Get), rgrpropertyname, CallType.Get), True, False)
                        If right = True Then CallByName(CallByName(newRF, rname, CallType.Get), rgrpropertyname, CallType.Set, right)
                    Next
                Next
            Next
        End If

        Return newRF
    End Function
    Private Sub RefreshUserRights()
        For Each _user As clsBenutzer In tmpEinstellungen.MyBenutzer.Benutzer.List
            Dim R As clsRechtgruppe = GetUserRightFromGroups(_user.key)
            If Not IsNothing(R) Then
                ' Users in at least one group get their whole Rechtgruppe replaced, so earlier
                ' per-user checks on them are overwritten.
                _user.Rechtgruppe = R
            End If
        Next

    End Sub
    Public Sub TreeNode_SetStateImageIndex(node As TreeNode, index As Integer)
        Dim tvi As New TVITEM()
        tvi.hItem = node.Handle
        ' &H8 is TVIF_STATE, so only the state field is applied. The shift puts the index into
        ' bits 12 to 15: index 0 gives 0, which hides the checkbox, and index 1 would give &H1000.
        tvi.mask = &H8
        tvi.stateMask = TVIS_STATEIMAGEMASK
        tvi.state = index << 12
        ' Off Windows User32 is only a stub; the nodes then keep their checkboxes.
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then SendMessage(node.TreeView.Handle, TVM_SETITEM, IntPtr.Zero, tvi)
    End Sub
    Private Sub TV_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles tvBenutzer.NodeMouseDoubleClick, tvGruppen.NodeMouseDoubleClick
        ' Double-clicking the "_1" node checks every right under the user or group node, and "_0"
        ' clears them. Each change raises AfterCheck and is written back into the rights.
        If e.Node.Name = "_1" Then
            CheckAllChildNodes(e.Node.Parent, True)
        ElseIf e.Node.Name = "_0" Then
            CheckAllChildNodes(e.Node.Parent, False)
        End If
        ' An expanded node gets its whole subtree expanded, and a collapsed node stays collapsed.
        If e.Node.IsExpanded Then
            e.Node.ExpandAll()
        Else
            e.Node.Collapse()
        End If
    End Sub
    Private Sub TV_Enter(sender As Object, e As EventArgs) Handles tvBenutzer.Enter, tvGruppen.Enter
        Dim t As TreeView
        t = DirectCast(sender, TreeView)
        ' Removes the highlight that TV_Leave left on the top-level nodes.
        For Each _node As TreeNode In t.Nodes
            _node.BackColor = Color.Empty
        Next
    End Sub

    Private Sub TV_Leave(sender As Object, e As EventArgs) Handles tvBenutzer.Leave, tvGruppen.Leave
        Dim t As TreeView
        t = DirectCast(sender, TreeView)
        ' The selected top-level node is tinted light blue so it stays visible after the tree
        ' loses focus; selected child nodes get no tint.
        For Each _node As TreeNode In t.Nodes
            If _node.IsSelected Then
                _node.BackColor = Color.LightBlue
            Else
                _node.BackColor = Color.Empty
            End If
        Next
    End Sub
    Private Sub CheckAllChildNodes(ByVal treeNode As TreeNode, ByVal nodeChecked As Boolean)
        For Each node As TreeNode In treeNode.Nodes

            ' Only nodes whose name starts with "right", but not with "rightGroup", are toggled.
            ' The method recurses through every node that has children, so the category nodes are
            ' walked but left unchanged.
            If node.Name.StartsWith("right") And Not node.Name.StartsWith("rightGroup") Then
                node.Checked = nodeChecked
            End If

            If node.Nodes.Count > 0 Then
                ' If the current node has child nodes, call the CheckAllChildsNodes method recursively.
                Me.CheckAllChildNodes(node, nodeChecked)
            End If
        Next
    End Sub
    Public Sub FillGroupTreeView(Optional ByVal GroupToExpand As String = "")
        ' Guards the Checked assignments below from tvGruppen_AfterCheck until the tree is
        ' complete.
        NoCheckEvent = True
        tvGruppen.Nodes.Clear()
        tvGruppen.CheckBoxes = True
        tvGruppen.Sort()

        For Each _group As clsBenutzergruppe In tmpEinstellungen.MyBenutzergruppe.BenutzerGruppe.List
            ' The node Name holds the group Key and the Text holds Groupname. tvGruppen_AfterCheck
            ' matches on both.
            Dim groupnode As TreeNode = tvGruppen.Nodes.Add(_group.Key, _group.Groupname)
            ' Passing 0 hides the checkbox on group, "_1", "_0" and category nodes, so only the
            ' level-2 right nodes keep one.
            TreeNode_SetStateImageIndex(groupnode, 0)

            Dim _n_all As TreeNode = groupnode.Nodes.Add("_1", " " & ml.getML("rights_allowall"))
            _n_all.NodeFont = New Font(tvGruppen.Font, FontStyle.Bold)
            TreeNode_SetStateImageIndex(_n_all, 0)
            Dim _n_none As TreeNode = groupnode.Nodes.Add("_0", " " & ml.getML("rights_forbidall"))
            _n_none.NodeFont = New Font(tvGruppen.Font, FontStyle.Bold)
            TreeNode_SetStateImageIndex(_n_none, 0)

            'Business Types like Menues
            Dim rtype As Type = _group.Rechtgruppe.GetType
            Dim rproperties As Reflection.PropertyInfo() = rtype.GetProperties
            For Each rrproperty As Reflection.PropertyInfo In rproperties
                Dim rname As String = rrproperty.Name
                ' A category node is named after its Rechtgruppe property, which
                ' tvGruppen_AfterCheck later uses with CallByName to reach it.
                Dim rnode As TreeNode = groupnode.Nodes.Add(rname, ml.getML(rname))
                TreeNode_SetStateImageIndex(rnode, 0)

                'Business Rightnames of Menues
                Dim rg As Object = CallByName(_group.Rechtgruppe, rname, CallType.Get)
                Dim rgtype As Type = rg.GetType
                Dim rgproperties As Reflection.PropertyInfo() = rgtype.GetProperties
                For Each rgrproperty As Reflection.PropertyInfo In rgproperties
                    Dim rgrpropertyname As String = ""
                    rgrpropertyname = rgrproperty.Name
                    Dim grnode As TreeNode = rnode.Nodes.Add(rgrpropertyname, ml.getML(rgrpropertyname))
                    ' Each right node is named after its property and checked from that property's
                    ' current value.
                    grnode.Checked = IIf(CallByName(CallByName(_group.Rechtgruppe, rname, CallType.Get), rgrpropertyname, CallType.Get), True, False)
                Next
                ' Passing the group's name expands it and its categories. With the default "",
                ' only a group with an empty name would match.
                If _group.Groupname = GroupToExpand Then rnode.Expand()
            Next
            If _group.Groupname = GroupToExpand Then groupnode.Expand()
        Next

        NoCheckEvent = False
    End Sub
    Private Sub tvGruppen_AfterCheck(ByVal sender As Object, e As TreeViewEventArgs) Handles tvGruppen.AfterCheck
        ' Only the rights (level 2) are settings; without SendMessage the other nodes show checkboxes too.
        If NoCheckEvent Or e.Node.Level <> 2 Then Exit Sub
        For Each _group As clsBenutzergruppe In tmpEinstellungen.MyBenutzergruppe.BenutzerGruppe.List
            ' For a level-2 node, Parent is the category node and Parent.Parent is the group node,
            ' whose Name is compared with the group Key.
            If _group.Key = e.Node.Parent.Parent.Name And _group.Groupname = e.Node.Parent.Parent.Text Then
                CallByName(CallByName(_group.Rechtgruppe, e.Node.Parent.Name, CallType.Get), e.Node.Name, CallType.Set, e.Node.Checked)
                ' Every toggled group right rebuilds all users' rights and recolors them,
                ' including each node changed by a "_1" or "_0" double-click.
                RefreshUserRights()
                RefreshAllUserStates()
            End If
        Next

        ' Changed is set even when no group matched the node.
        tmpEinstellungen.Changed = True

    End Sub
    Private Sub tvGruppen_AfterSelect(ByVal sender As Object, e As TreeViewEventArgs) Handles tvGruppen.AfterSelect
        switch_usercontrols(cb_usercontrol.Checked)

    End Sub
    Public Sub FillUserTreeView(Optional ByVal UserToExpand As String = "")
        NoCheckEvent = True
        tvBenutzer.Nodes.Clear()
        tvBenutzer.CheckBoxes = True
        tvBenutzer.Sort()

        For Each _user As clsBenutzer In tmpEinstellungen.MyBenutzer.Benutzer.List
            Dim _unode As TreeNode = tvBenutzer.Nodes.Add(_user.key, _user.benutzername)
            ' The "user" tag lets RefreshAllUserStates pick out the top-level user nodes.
            _unode.Tag = "user"
            TreeNode_SetStateImageIndex(_unode, 0)
            'Alle Haken setzen
            Dim _n_all As TreeNode = _unode.Nodes.Add("_1", " " & ml.getML("rights_allowall"))
            _n_all.NodeFont = New Font(tvBenutzer.Font, FontStyle.Bold)
            TreeNode_SetStateImageIndex(_n_all, 0)
            'alle Haken löschen
            Dim _n_none As TreeNode = _unode.Nodes.Add("_0", " " & ml.getML("rights_forbidall"))
            _n_none.NodeFont = New Font(tvBenutzer.Font, FontStyle.Bold)
            TreeNode_SetStateImageIndex(_n_none, 0)

            'Business Types like Menues
            Dim rtype As Type = _user.Rechtgruppe.GetType
            Dim rproperties As Reflection.PropertyInfo() = rtype.GetProperties
            For Each rrproperty As Reflection.PropertyInfo In rproperties
                Dim rname As String = rrproperty.Name
                Dim rnode As TreeNode = _unode.Nodes.Add(rname, ml.getML(rname))

                TreeNode_SetStateImageIndex(rnode, 0)
                'Business Rightnames of Menues
                Dim rg As Object = CallByName(_user.Rechtgruppe, rname, CallType.Get)
                Dim rgtype As Type = rg.GetType
                Dim rgproperties As Reflection.PropertyInfo() = rgtype.GetProperties
                For Each rgrproperty As Reflection.PropertyInfo In rgproperties
                    Dim rgrpropertyname As String = ""
                    rgrpropertyname = rgrproperty.Name
                    Dim grnode As TreeNode = rnode.Nodes.Add(rgrpropertyname, ml.getML(rgrpropertyname))
                    grnode.Checked = IIf(CallByName(CallByName(_user.Rechtgruppe, rname, CallType.Get), rgrpropertyname, CallType.Get), True, False)
                Next
                If _user.benutzername = UserToExpand Then rnode.Expand()
            Next
            If _user.benutzername = UserToExpand Then _unode.Expand()
        Next
        ' Runs before NoCheckEvent is reset, so any check changes it makes on the nodes are not
        ' written back.
        RefreshAllUserStates()
        NoCheckEvent = False
    End Sub
    Private Sub tvBenutzer_BeforeCheck(sender As Object, e As TreeViewCancelEventArgs) Handles tvBenutzer.BeforeCheck
        If NoCheckEvent Then Exit Sub
        ' Once filling is done, nodes tagged "ReadOnly" cannot be checked or unchecked; during a
        ' fill they can.
        If e.Node.Tag = "ReadOnly" Then

            e.Cancel = True

        End If


    End Sub
    Private Sub tvBenutzer_AfterCheck(ByVal sender As Object, e As TreeViewEventArgs) Handles tvBenutzer.AfterCheck
        If NoCheckEvent Or e.Node.Level <> 2 Then Exit Sub
        For Each _user As clsBenutzer In tmpEinstellungen.MyBenutzer.Benutzer.List
            ' Same path as for groups: the right's property is set on the matching user. No rights
            ' are rebuilt here, because only group changes feed into other users.
            If _user.key = e.Node.Parent.Parent.Name And _user.benutzername = e.Node.Parent.Parent.Text Then
                CallByName(CallByName(_user.Rechtgruppe, e.Node.Parent.Name, CallType.Get), e.Node.Name, CallType.Set, e.Node.Checked)
            End If

        Next
        tmpEinstellungen.Changed = True

    End Sub
    Private Sub tvBenutzer_AfterSelect(ByVal sender As Object, e As TreeViewEventArgs) Handles tvBenutzer.AfterSelect

        switch_usercontrols(cb_usercontrol.Checked)
        ' Selecting a node updates the buttons and the locked-partner label for the newly selected
        ' user.
        ShowLockedTP()


    End Sub

    Private Sub RefreshAllUserStates()
        For Each _unode As TreeNode In tvBenutzer.Nodes
            If _unode.Tag = "user" Then
                Dim inGroup As Boolean
                ' The node Name is the user key, converted for IsUserInGroup.
                inGroup = IsUserInGroup(_unode.Name)
                ' Users in a group are drawn gray, because their rights come from the groups;
                ' ungrouped users are drawn black.
                _unode.ForeColor = IIf(inGroup, Color.Gray, Color.Black)
                RefreshUserStates(_unode, _unode.Name, "", inGroup)
            End If
        Next
    End Sub


End Class
