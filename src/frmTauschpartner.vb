''' <summary>
''' Edits one exchange partner in a dialog. The form must be given a filled TP before it is shown:
''' loading binds the text boxes straight to TP's properties and fills the checkboxes and info
''' labels. OK validates TP, copies the inactive flag, saves, then updates the stored standard
''' partner key. Delete marks TP as killed, saves, and clears any stored keys that point to it. The
''' group button edits a copy of TP's groups in a separate dialog.
''' </summary>
Public Class frmTauschpartner
    ''' <summary>
    ''' Must be assigned before the form loads, because the load handler binds to it and reads its
    ''' key without checking for Nothing.
    ''' </summary>
    Public TP As clsTauschpartnerWithGroup
    ''' <summary>
    ''' lädt aktuelle Tauschpartnerdaten ins Formular
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub frmTauschpartner_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CType(sender, Form).Cursor = Cursors.WaitCursor
        Init.ml.Language_Set(Me)
        tabTexte.SelectedTab = _textinfo

        ' OnPropertyChanged writes each change into TP at once. Closing with the exit button
        ' therefore does not undo edits already made to the object in memory.
        tbkurzbez.DataBindings.Add("Text", TP, "kurzbez", True, DataSourceUpdateMode.OnPropertyChanged)
        tbrefno.DataBindings.Add("Text", TP, "refno", True, DataSourceUpdateMode.OnPropertyChanged)
        tbbez1.DataBindings.Add("Text", TP, "bez1", True, DataSourceUpdateMode.OnPropertyChanged)
        tbbez2.DataBindings.Add("Text", TP, "bez2", True, DataSourceUpdateMode.OnPropertyChanged)
        tbstrasse.DataBindings.Add("Text", TP, "strasse", True, DataSourceUpdateMode.OnPropertyChanged)
        tbland.DataBindings.Add("Text", TP, "land", True, DataSourceUpdateMode.OnPropertyChanged)
        tbplz.DataBindings.Add("Text", TP, "plz", True, DataSourceUpdateMode.OnPropertyChanged)
        tbort.DataBindings.Add("Text", TP, "ort", True, DataSourceUpdateMode.OnPropertyChanged)
        tbemail.DataBindings.Add("Text", TP, "email", True, DataSourceUpdateMode.OnPropertyChanged)
        tbtel.DataBindings.Add("Text", TP, "tel", True, DataSourceUpdateMode.OnPropertyChanged)
        tbfax.DataBindings.Add("Text", TP, "fax", True, DataSourceUpdateMode.OnPropertyChanged)

        tbInfotext.DataBindings.Add("Text", TP, "text_info", True, DataSourceUpdateMode.OnPropertyChanged)
        tbTauschbeleg.DataBindings.Add("Text", TP, "text_tauschbeleg", True, DataSourceUpdateMode.OnPropertyChanged)
        tbAuswertung.DataBindings.Add("Text", TP, "text_auswertung", True, DataSourceUpdateMode.OnPropertyChanged)
        ' A key of 0 marks a partner that has not been saved yet. For such a partner the delete
        ' button is hidden, and the checkboxes and creator/editor labels are cleared.
        If TP.key <> 0 Then
            ' The stored setting is a string turned into a number with Val. For example, "12"
            ' gives 12 and checks the box when TP.key is 12. Text that is not numeric gives 0,
            ' which never matches here because the key is not 0.
            If Val(Database.SettingsGetString("mainkey")) = TP.key Then
                cb_standardpartner.Checked = True
            End If
            btnkill.Visible = True
            cb_inactive.Checked = TP.inactive
            lbl_creatorinfo.Text = TP.create_user & "/" & Allgemein.GetDateFromTimestamp(TP.create_time)
            lbl_editorinfo.Text = TP.edit_user & "/" & Allgemein.GetDateFromTimestamp(TP.edit_time)
        Else
            btnkill.Visible = False
            cb_standardpartner.Checked = False
            cb_inactive.Checked = False
            lbl_creatorinfo.Text = ""
            lbl_editorinfo.Text = ""
        End If
        CType(sender, Form).Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' speichert neue/geänderte Daten ind die Datenbank
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        ' Validation comes first, so an invalid partner is never saved and the form stays open.
        If Not TP.IsTPValid Then
            MessageBox.Show(Init.ml.getML("message065"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The inactive flag has no binding, so it reaches TP only here, on OK.
        TP.inactive = cb_inactive.Checked
        If TP.Update() = False Then
            MessageBox.Show(Init.ml.getML("message007"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The standard key changes only after a successful Update. Unchecking the box clears the
        ' standard key only if it currently points to this partner.
        If cb_standardpartner.Checked Then
            Database.standardmainkey = TP.key
        Else
            If TP.key = Database.standardmainkey Then
                Database.standardmainkey = 0
            End If
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Formular ohne Änderungen schließen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnAbbruch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnexit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Tauschpartner als gelöscht markieren (in der Datenbank verbleibend)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btn_kill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnkill.Click
        If Not CheckRight(rightGroups.rightGroupTauschpartner, rights.rightKill, True, "") Then
            Exit Sub
        End If
        Dim answer As DialogResult = MessageBox.Show(Init.ml.getML("message014"), My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If answer = DialogResult.No Then Exit Sub
        ' The flag is set before saving and reset if Update fails, so TP does not stay marked as
        ' deleted after a failed save.
        TP.killed = True
        If TP.Update() = False Then
            TP.killed = False
            MessageBox.Show(Init.ml.getML("message007"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' After a successful delete, the standard key and the first main key entry are reset if
        ' they pointed to this partner. The main key list is replaced by a new list holding only
        ' 0.
        If TP.key = Database.standardmainkey Then
            Database.standardmainkey = 0
        End If
        If TP.key = Database.mainkey(0) Then
            Database.mainkey = New List(Of Integer) From {0}
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Tauschpartnergruppen bearbeiten
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btngrouptp_Click(sender As Object, e As EventArgs) Handles btngrouptp.Click
        If Not CheckRight(rightGroups.rightGroupGruppenelemente, rights.rightAccess, True, "") Then
            Exit Sub
        End If
        frmGruppen.InfoText = TP.kurzbez & vbNewLine & TP.bez1
        ' The dialog works on a clone, so cancelling leaves TP.Groups unchanged. Only OK copies a
        ' clone of the result back into TP.
        frmGruppen.Parent = TP.Groups.Clone
        If frmGruppen.ShowDialog(Me) = DialogResult.OK Then
            TP.Groups = frmGruppen.Parent.Clone
        End If
        ' Setting the default form instance to Nothing makes the next use start with a fresh
        ' dialog.
        frmGruppen = Nothing
    End Sub

End Class
