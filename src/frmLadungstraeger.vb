' Dialog for viewing and editing one LT record held in the public field, which the caller must set
' before showing the form. On load, text boxes are bound to LT properties, so typing writes into
' the object straight away; OK then only checks validity, copies the inactive flag and calls
' Update. Delete marks the record killed and saves it. Group edits go through a cloned copy, and
' the picture is kept in LT as base64 JPEG text.
Option Explicit On

Imports System.IO

Public Class frmLadungstraeger


    ''' <summary>
    ''' Must be assigned before the form loads, because Load binds to it and reads its key without a
    ''' null check.
    ''' </summary>
    Public LT As clsLadungstraegerWithGroup

    ''' <summary>
    ''' Init the fields with clsLadungstraegerWithGroup Infos
    ''' </summary>
    Private Sub frmLadungstraeger_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim frm As Form = CType(sender, Form)
        frm.Cursor = Cursors.WaitCursor

        ml.Language_Set(Me)

        ' Formatting is enabled and updates run on each property change, so edits reach LT before
        ' OK is pressed, and Exit does not undo them in memory.
        tbkurzbez.DataBindings.Add("Text", LT, "kurzbez", True, DataSourceUpdateMode.OnPropertyChanged)
        tbrefno.DataBindings.Add("Text", LT, "refno", True, DataSourceUpdateMode.OnPropertyChanged)
        tbbez1.DataBindings.Add("Text", LT, "bez1", True, DataSourceUpdateMode.OnPropertyChanged)
        tbbez2.DataBindings.Add("Text", LT, "bez2", True, DataSourceUpdateMode.OnPropertyChanged)
        tbltprice.DataBindings.Add("Text", LT, "price", True, DataSourceUpdateMode.OnPropertyChanged)
        tbltweight.DataBindings.Add("Text", LT, "weight", True, DataSourceUpdateMode.OnPropertyChanged)

        ' A key of 0 is treated as an unsaved record: no delete button, blank creator and editor
        ' info, and the inactive box keeps its designer value.
        If LT.key = 0 Then
            btnkill.Visible = False

            lbl_creatorinfo.Text = ""
            lbl_editorinfo.Text = ""
        Else
            btnkill.Visible = True

            lbl_creatorinfo.Text = LT.create_user & "/" & GetDateFromTimestamp(LT.create_time)
            lbl_editorinfo.Text = LT.edit_user & "/" & GetDateFromTimestamp(LT.edit_time)
            cb_inactive.Checked = LT.inaktiv
        End If

        ' The stored base64 text is decoded to bytes, and ImageConverter turns those bytes back
        ' into an Image.
        If LT.image <> "" Then
            Dim MYconvert As New ImageConverter
            pb_ltimage.Image = MYconvert.ConvertFrom(Convert.FromBase64String(LT.image))
        End If

        frm.Cursor = Cursors.Arrow
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnok.Click
        If Not LT.IsLTValid Then
            MessageBox.Show(ml.getML("message065"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The inactive checkbox is not data-bound, so its value only reaches LT here, just before
        ' saving.
        LT.inaktiv = cb_inactive.Checked

        If LT.Update() = False Then
            MessageBox.Show(ml.getML("message006"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            Me.Close()
        End If
    End Sub

    Private Sub btnExit_Click(sender As Object, e As System.EventArgs) Handles btnexit.Click
        Me.Close()
    End Sub

    Private Sub btn_kill_Click(sender As Object, e As EventArgs) Handles btnkill.Click
        If Not CheckRight(rightGroups.rightGroupPalett, rights.rightKill, True, "") Then Exit Sub

        If MessageBox.Show(ml.getML("message015"), My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

        ' The flag is set before Update and reset if saving fails, so LT is not left marked
        ' deleted in memory.
        LT.killed = True
        If LT.Update() = False Then
            LT.killed = False
            MessageBox.Show(ml.getML("message006"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Me.Close()
    End Sub

    Private Sub btngrouplt_Click(sender As Object, e As EventArgs) Handles btngrouplt.Click
        If Not CheckRight(rightGroups.rightGroupGruppenelemente, rights.rightAccess, True, "") Then Exit Sub

        frmGruppen.InfoText = LT.kurzbez & vbCrLf & LT.bez1
        ' The group dialog edits a clone, and the result is copied back only on OK, so Cancel
        ' leaves LT.Groups untouched.
        frmGruppen.Parent = LT.Groups.Clone()
        If frmGruppen.ShowDialog(Me) = DialogResult.OK Then LT.Groups = frmGruppen.Parent.Clone()

        frmGruppen = Nothing
    End Sub

    Private Sub btnaddltimage_Click(sender As Object, e As EventArgs) Handles btnaddltimage.Click
        Dim ofd As New OpenFileDialog
        ofd.FileName = ""
        ofd.Filter = "Pictures|*.bmp;*.jpg;*.png;*.tif"
        ofd.Multiselect = False
        ofd.ShowDialog()
        ' Cancelling the dialog leaves FileName empty, so nothing changes.
        If ofd.FileName = "" Then Exit Sub

        Dim oldimage = Image.FromFile(ofd.FileName)
        ' The picture is scaled to fit 250 by 250 before being stored as JPEG.
        Dim newimage = ResizeImage(oldimage, New Size(250, 250), True)

        Dim stream As New MemoryStream
        newimage.Save(stream, Imaging.ImageFormat.Jpeg)
        LT.image = Convert.ToBase64String(stream.GetBuffer())
        newimage.Dispose()

        Dim MYconvert As New ImageConverter
        pb_ltimage.Image = MYconvert.ConvertFrom(Convert.FromBase64String(LT.image))

        ofd = Nothing

        oldimage.Dispose()
    End Sub

    Private Sub btnremoveltimage_Click(sender As Object, e As EventArgs) Handles btnremoveltimage.Click
        ' Nothing compares equal to "" in VB, so Load shows no picture for this record afterwards.
        LT.image = Nothing
        pb_ltimage.Image = Nothing
    End Sub

    ''' <summary>
    ''' Eingabefeld für Zahl
    ''' </summary>
    Private Sub NumField_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbltprice.KeyPress, tbltweight.KeyPress
        Dim txtbox As TextBox = CType(sender, TextBox)
        ' A separator is allowed only while the text has no comma yet, e.g. "12" may take ",", but
        ' "12,5" may not take another.
        Dim NoSeparator As Boolean = IIf(txtbox.Text.Contains(","), False, True)

        ' Setting Handled to True drops the typed character, so IsInputNumber's result decides
        ' whether the key is rejected.
        e.Handled = IsInputNumber(e.KeyChar, False, NoSeparator)
    End Sub

    ''' <summary>
    ''' Eingabefeld für Zahl validieren
    ''' </summary>
    Private Sub NumField_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbltweight.Validating, tbltprice.Validating
        Dim txtbox As TextBox = CType(sender, TextBox)

        ' Text that is not numeric, such as an empty box, is replaced with "0" when focus leaves;
        ' validation is not cancelled.
        If Not IsNumeric(txtbox.Text) Then txtbox.Text = "0"
    End Sub

End Class
