''' <summary>
''' Edits one user record through text boxes bound to the Benutzer field, which the caller must set
''' before the form loads. On OK it checks password and user-name length, rejects a user name
''' already used by another list entry (ignoring case), and then writes the record into the
''' temporary settings of frmEinstellungenDB. It then refreshes that form's user tree and marks the
''' settings as changed.
''' </summary>
Public Class frmBenutzerAdd
    Public Benutzer As clsBenutzer

    Private Sub btn_exit_Click(sender As Object, e As EventArgs) Handles btnexit.Click
        Me.Close()
    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        ' Password length is checked untrimmed, so five spaces pass, while the user name is
        ' trimmed before its two-character check.
        If Benutzer.kennwort.Length < 5 Then
            MessageBox.Show(ml.getML("message009"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If Benutzer.benutzername.Trim.Length < 2 Then
            MessageBox.Show(ml.getML("message010"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        For Each bnutzer As clsBenutzer In My.Forms.frmEinstellungenDB.tmpEinstellungen.MyBenutzer.Benutzer.List
            ' An entry is skipped only when it has the record's own nonzero key, so editing key 5
            ' "Max" never clashes with itself; a new record (key 0) is compared against every
            ' entry, including other key-0 ones.
            If bnutzer.key <> Benutzer.key Or (bnutzer.key = 0 And Benutzer.key = 0) Then
                If bnutzer.benutzername.ToUpper = Benutzer.benutzername.ToUpper Then
                    MessageBox.Show(ml.getML("message008"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If
        Next

        ' A nonzero key updates the matching entry field by field; key 0 adds the bound object
        ' itself to the list.
        If Benutzer.key <> 0 Then
            For Each buser As clsBenutzer In My.Forms.frmEinstellungenDB.tmpEinstellungen.MyBenutzer.Benutzer.List
                If buser.key = Benutzer.key Then
                    ' The match was found on key -1, and the stored entry is then given key 0.
                    If Benutzer.key = -1 Then buser.key = 0
                    buser.kennwort = Benutzer.kennwort
                    buser.benutzername = Benutzer.benutzername
                    buser.Vorname = Benutzer.Vorname
                    buser.Nachname = Benutzer.Nachname
                    buser.Tel = Benutzer.Tel
                    buser.Fax = Benutzer.Fax
                    buser.Email = Benutzer.Email
                    Exit For
                End If
            Next
        Else
            Benutzer.benutzername = Benutzer.benutzername
            My.Forms.frmEinstellungenDB.tmpEinstellungen.MyBenutzer.Benutzer.add(Benutzer)
        End If

        My.Forms.frmEinstellungenDB.FillUserTreeView(Benutzer.benutzername)
        My.Forms.frmEinstellungenDB.tmpEinstellungen.Changed = True

        ' Clearing the reference after it was handed to the list keeps this form from editing that
        ' object further.
        Benutzer = Nothing
        Me.Close()
    End Sub

    Private Sub frmBenutzerAdd_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ml.Language_Set(Me)

        ' OnPropertyChanged writes each keystroke into Benutzer, so btn_ok_Click validates the
        ' object directly without reading the text boxes.
        tbusername.DataBindings.Add("Text", Benutzer, "benutzername", True, DataSourceUpdateMode.OnPropertyChanged)
        tbpassword.DataBindings.Add("Text", Benutzer, "kennwort", True, DataSourceUpdateMode.OnPropertyChanged)
        tbvorname.DataBindings.Add("Text", Benutzer, "vorname", True, DataSourceUpdateMode.OnPropertyChanged)
        tbnachname.DataBindings.Add("Text", Benutzer, "nachname", True, DataSourceUpdateMode.OnPropertyChanged)
        tbtel.DataBindings.Add("Text", Benutzer, "tel", True, DataSourceUpdateMode.OnPropertyChanged)
        tbfax.DataBindings.Add("Text", Benutzer, "fax", True, DataSourceUpdateMode.OnPropertyChanged)
        tbemail.DataBindings.Add("Text", Benutzer, "email", True, DataSourceUpdateMode.OnPropertyChanged)
    End Sub
End Class
