''' <summary>
''' Edit dialog for one clsWiedervorlage: Load binds the text box and date picker to wv, creating a
''' new one if the caller set none. OK saves, Cancel only closes, and delete removes, with
''' DialogResult telling the caller which.
''' </summary>
Public Class frmWiedervorlageEdit
    Public wv As clsWiedervorlage

    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        ' The bindings write each edit into wv at once, so wv already holds the new values here,
        ' and Cancel does not revert them.
        wv.Save(False)
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btnexit_Click(sender As Object, e As EventArgs) Handles btnexit.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub frmAddWiedervorlage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ml.Language_Set(Me)
        ' zuerst alle variablen aufbauen
        If IsNothing(wv) Then
            wv = New clsWiedervorlage
        End If

        tbwvtext.DataBindings.Clear()
        tbwvtext.DataBindings.Add("Text", wv, "wvtext", True, DataSourceUpdateMode.OnPropertyChanged)

        dtp_wvdatum.DataBindings.Clear()
        dtp_wvdatum.DataBindings.Add("Value", wv, "wvdatum", True, DataSourceUpdateMode.OnPropertyChanged)

        Me.Text = Me.Text & " [" & ml.getML("BuchungNr") & " " & wv.Bewegung_kopf_key & "]"
        ' Key 0 means a record not yet stored, so it has no creator or editor info and cannot be
        ' deleted.
        If wv.Key <> 0 Then
            lbl_creatorinfo.Text = wv.Create_user & "/" & GetDateFromTimestamp(wv.Create_time)
            lbl_editorinfo.Text = wv.Edit_user & "/" & GetDateFromTimestamp(wv.Edit_time)
            btnkill.Visible = True
        Else
            lbl_creatorinfo.Text = ""
            lbl_editorinfo.Text = ""
            ' Because the binding updates on change, this also sets wv.wvdatum to today.
            dtp_wvdatum.Value = Now.Date
            btnkill.Visible = False
        End If
    End Sub

    Private Sub btnkill_Click(sender As Object, e As EventArgs) Handles btnkill.Click
        wv.Remove()
        ' Abort lets the caller tell a deletion apart from a save.
        Me.DialogResult = DialogResult.Abort
        Me.Close()
    End Sub
End Class
