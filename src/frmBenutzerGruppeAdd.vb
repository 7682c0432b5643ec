''' <summary>
''' Dialog that adds or renames a user group in the settings copy held by frmEinstellungenDB. The
''' caller sets Benutzergruppe before showing it; Load binds the text box to its Groupname, and OK
''' validates the name, merges the group into the list, refreshes the tree and flags the settings
''' changed.
''' </summary>
Public Class frmBenutzerGruppeAdd

    Private Sub btnexit_Click(sender As Object, e As EventArgs) Handles btnexit.Click
        Me.Close()
    End Sub

    Public Benutzergruppe As clsBenutzergruppe

    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        If Benutzergruppe.Groupname.Trim = "" Then
            MessageBox.Show(Init.ml.getML("message065"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        For Each bg As clsBenutzergruppe In frmEinstellungenDB.tmpEinstellungen.MyBenutzergruppe.BenutzerGruppe.List
            ' Skips the group's own entry by key, but two key-0 entries are still compared, so a
            ' new group clashes with another unsaved one of the same name.
            If (bg.Key <> Benutzergruppe.Key) Or (bg.Key = 0 And Benutzergruppe.Key = 0) Then
                If bg.Groupname.ToUpper = Benutzergruppe.Groupname.ToUpper Then
                    MessageBox.Show(Init.ml.getML("message078"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If
        Next

        ' Key 0 appends a new group; otherwise the name is copied onto the entry with the same
        ' key, whose key is reset to 0 when it was -1.
        If Benutzergruppe.Key <> 0 Then
            For Each cc As clsBenutzergruppe In frmEinstellungenDB.tmpEinstellungen.MyBenutzergruppe.BenutzerGruppe.List
                If cc.Key = Benutzergruppe.Key Then
                    If Benutzergruppe.Key = -1 Then cc.Key = 0
                    cc.Groupname = Benutzergruppe.Groupname
                    Exit For
                End If
            Next
        Else
            frmEinstellungenDB.tmpEinstellungen.MyBenutzergruppe.BenutzerGruppe.Add(Benutzergruppe)
        End If
        frmEinstellungenDB.FillGroupTreeView(Benutzergruppe.Groupname)

        frmEinstellungenDB.tmpEinstellungen.Changed = True
        Benutzergruppe = Nothing
        Me.Close()
    End Sub

    Private Sub frmBenutzerGruppeAdd_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Init.ml.Language_Set(Me)

        tbusergroupname.DataBindings.Add("Text", Benutzergruppe, "Groupname", True, DataSourceUpdateMode.OnPropertyChanged)

    End Sub

End Class
