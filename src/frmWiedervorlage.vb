' Lists Wiedervorlage entries joined with their bookings in a read-only grid, and lets the user
' open a booking, edit an entry or remove the selected entries. FillWV is the single reload path:
' it runs on load and after every action here that may change data, and it keeps the user's
' selection by key across the rebind. Opening a booking goes through the shared frmBuchung default
' instance, which is locked while its modal dialog is open and discarded afterwards. Formatting
' and painting handlers turn stored timestamps into dates, mark locked rows with an icon and
' highlight entries that are due.
Option Explicit On
Option Infer On

Imports System.ComponentModel

Public Class frmWiedervorlage

    Private Sub FillWV()
        ' The selection and the single key are read before the grid is rebound, because replacing
        ' DataSource discards the current selection. RestoreGridSelection puts them back by
        ' wiedervorlage_key at the end.
        Dim selkeys As List(Of Integer) = GetSelectedKeys(grdWiedervorlage, "wiedervorlage_key")
        Dim firstdisplayed As Integer = GetSelectedKeys(grdWiedervorlage, True, "wiedervorlage_key")

        Dim sql As String
        sql = GetWVSQL()

        Dim dataset = New DataTable
        dataset = Database.DBSpecial.GetDataset(sql, False).Tables("table")

        Dim dataGridViewStyleRight As New DataGridViewCellStyle
        dataGridViewStyleRight.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Füge die Daten zum DataGridView hinzu
        With grdWiedervorlage
            .DataSource = dataset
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
            .ShowCellToolTips = True


            ' Headers are looked up by column name, so the SQL from GetWVSQL must return every
            ' column named here, or the lookup yields Nothing and the assignment throws.
            .Columns(.Columns("kopf_key").Index).HeaderText = ml.getML("grdWVColumnBuchungNr")
            .Columns(.Columns("tp1_kurzbez").Index).HeaderText = ml.getML("grdWVColumnTauschpartner1")
            .Columns(.Columns("tp1_bez1").Index).HeaderText = ml.getML("grdWVColumnTP1_bez1")
            .Columns(.Columns("tp1_bez2").Index).HeaderText = ml.getML("grdWVColumnTP1_bez2")
            .Columns(.Columns("tp2_kurzbez").Index).HeaderText = ml.getML("grdWVColumnTauschpartner2")
            .Columns(.Columns("tp2_bez1").Index).HeaderText = ml.getML("grdWVColumnTP2_bez1")
            .Columns(.Columns("tp2_bez2").Index).HeaderText = ml.getML("grdWVColumnTP2_bez2")
            .Columns(.Columns("zeit").Index).HeaderText = ml.getML("grdWVColumnDate")

            .Columns(.Columns("text").Index).HeaderText = ml.getML("grdWVText")
            .Columns(.Columns("belegnr").Index).HeaderText = ml.getML("grdWVBelegnr")
            Dim buf_string As String
            buf_string = Database.SettingsGetString("userfield1_name")
            ' A user field's header uses its name configured in settings and falls back to the
            ' translated default text when that setting is empty.
            .Columns(.Columns("userfield1").Index).HeaderText = IIf(buf_string = "", ml.getML("userfield1"), buf_string)
            buf_string = Database.SettingsGetString("userfield2_name")
            .Columns(.Columns("userfield2").Index).HeaderText = IIf(buf_string = "", ml.getML("userfield2"), buf_string)
            buf_string = Database.SettingsGetString("userfield3_name")
            .Columns(.Columns("userfield3").Index).HeaderText = IIf(buf_string = "", ml.getML("userfield3"), buf_string)

            ' The lock column stays in the data but is hidden; RowPostPaint reads it to draw the
            ' lock icon.
            .Columns(.Columns("lock").Index).Visible = False
            .Columns(.Columns("lock").Index).Tag = "no_col_menu"

            .Columns(.Columns("wiedervorlage_key").Index).HeaderText = ml.getML("grdWVKey")
            .Columns(.Columns("wiedervorlage_wvtext").Index).HeaderText = ml.getML("grdWVWVText")
            .Columns(.Columns("wiedervorlage_wvdatum").Index).HeaderText = ml.getML("grdWVWVDate")

            ' Sorts by due date, earliest first. RestoreGridStates runs afterwards, so any saved
            ' grid state is applied on top of this default.
            .Sort(.Columns("wiedervorlage_wvdatum"), ListSortDirection.Ascending)

            RestoreGridStates(grdWiedervorlage)

            .Refresh()

        End With

        RestoreGridSelection(grdWiedervorlage, selkeys, firstdisplayed, "wiedervorlage_key")

    End Sub

    Private Sub frmWiedervorlage_Load(sender As Object, e As EventArgs) Handles Me.Load
        ml.Language_Set(Me)

        FillWV()

        SetGridHandlers(True, grdWiedervorlage)
    End Sub

    Private Sub Buchung_Edit()

        If IsNothing(Database) Then Exit Sub

        'Rechte checken
        If Not (CheckRight(rightGroups.rightGroupTransaction, rights.rightEditKill, True, "")) Then
            Exit Sub
        End If

        ' A key of 0 is treated as nothing to open.
        Dim kopf_key As Integer = GetSelectedKeys(grdWiedervorlage, True, "kopf_key")

        If kopf_key = 0 Then
            Exit Sub
        End If

        ' Slot 0 of the shared frmBuchung default instance gets a fresh booking object, which Load
        ' then fills from the database.
        frmBuchung.buchung(0) = New clsBuchung("", Date.MinValue)

        If Not frmBuchung.buchung(0).Load(kopf_key) Then
            MessageBox.Show(ml.getML("message023"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            ' A booking whose lock flag is set is only reported and not opened.
            If frmBuchung.buchung(0).lock Then
                MessageBox.Show(Me, ml.getML("message017"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                ' Locking(True) claims the booking before the dialog opens. Locking(False) runs
                ' after the modal ShowDialog returns and releases it. The grid is then reloaded so
                ' lock icons and changed values are current.
                If Not frmBuchung.buchung(0).Locking(True) Then
                    MessageBox.Show(ml.getML("message018"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    frmBuchung.ShowDialog(Me)
                    frmBuchung.buchung(0).Locking(False)
                    FillWV()
                End If

            End If
        End If

        ' This flag is read before the form reference is cleared below; when it is set, the
        ' document browser opens for the booking's movements.
        If frmBuchung.OpenDocumentAfterClose Then
            Dim fdb As New frmDocBrowser
            fdb.DocType = EnumDoctype.bewegungen
            fdb.DocKey = frmBuchung.buchung(0).kopf_key
            fdb.Show()
        End If

        ' Clearing the default form instance makes the next access to frmBuchung create a new one,
        ' so no booking state carries over to the next call.
        frmBuchung.buchung = Nothing
        frmBuchung = Nothing

    End Sub

    Private Sub grdWiedervorlage_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles grdWiedervorlage.CellFormatting
        ' Null cells keep their value, so the timestamp conversions below never receive DBNull.
        If e.Value Is Nothing OrElse IsDBNull(e.Value) Then Exit Sub

        ' zeit holds a numeric timestamp and is shown as a full Date. wiedervorlage_wvdatum holds
        ' the same kind of timestamp but is shown as a short date only, dropping the time.
        If grdWiedervorlage.Columns(e.ColumnIndex).Name = "zeit" Then
            e.Value = GetDateFromTimestamp(CLng(e.Value))
        ElseIf grdWiedervorlage.Columns(e.ColumnIndex).Name = "wiedervorlage_wvdatum" Then
            Dim bufdate As Date
            bufdate = GetDateFromTimestamp(CLng(e.Value))
            e.Value = bufdate.ToShortDateString
        End If

    End Sub

    Private Sub grdWiedervorlage_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles grdWiedervorlage.RowPostPaint

        ' A lock value of 1 draws the icon into the row header area, 15 pixels from the left and 2
        ' pixels below the row's top.
        If grdWiedervorlage.Rows(e.RowIndex).Cells(grdWiedervorlage.Columns("lock").Index).Value = 1 Then
            e.Graphics.DrawImage(My.Resources.lock, 15, e.RowBounds.Y + 2)
        End If

        ' backcolor starts as Color.Empty, so a row that is not yet due has its style reset to the
        ' grid default instead of keeping an earlier yellow.
        Dim backcolor As Color
        If Not IsDBNull(grdWiedervorlage.Rows(e.RowIndex).Cells(grdWiedervorlage.Columns("wiedervorlage_key").Index).Value) Then
            If grdWiedervorlage.Rows(e.RowIndex).Cells(grdWiedervorlage.Columns("wiedervorlage_key").Index).Value <> 0 Then
                ' Due means the stored timestamp is at or before the timestamp of today's
                ' midnight: an entry dated today turns yellow, one dated tomorrow does not. Rows
                ' with a null or zero wiedervorlage_key are left untouched.
                If grdWiedervorlage.Rows(e.RowIndex).Cells(grdWiedervorlage.Columns("wiedervorlage_wvdatum").Index).Value <= GetTimestamp(Now.Date) Then
                    backcolor = Color.Yellow
                End If

                grdWiedervorlage.Rows(e.RowIndex).DefaultCellStyle.BackColor = backcolor
            End If
        End If


    End Sub

    Private Sub btnRemoveWV_Click(sender As Object, e As EventArgs) Handles btnremovewv.Click
        Dim wv_keys As List(Of Integer)

        ' All selected rows are removed in one call. This grid and the main window are refreshed
        ' only when Remove reports success.
        wv_keys = GetSelectedKeys(grdWiedervorlage, "wiedervorlage_key")

        If clsWiedervorlage.Remove(wv_keys) Then
            FillWV()
            frmMain.RefreshAll(0, 0, Nothing, 0)
        End If
    End Sub

    Private Sub btneditwv2_Click(sender As Object, e As EventArgs) Handles btneditwv2.Click

        ' In the light version the user is told and no entry is loaded.
        If Licence.IsVersionLight Then
            MessageBox.Show(ml.getML("message060"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        frmWiedervorlageEdit.wv = New clsWiedervorlage()

        ' Load takes the selected row's kopf_key; the dialog opens only when loading succeeds.
        If frmWiedervorlageEdit.wv.Load(GetSelectedKeys(grdWiedervorlage, True, "kopf_key")) Then
            Dim ret As DialogResult

            ret = frmWiedervorlageEdit.ShowDialog()

            ' OK and Abort reload this grid and the main window; any other result leaves them as
            ' they are.
            If ret = DialogResult.OK Or ret = DialogResult.Abort Then
                FillWV()
                frmMain.RefreshAll(0, 0, Nothing, 0)
            End If

        End If

        ' Clearing the default instance discards the dialog, so the next edit starts with a new
        ' form.
        frmWiedervorlageEdit.wv = Nothing
        frmWiedervorlageEdit = Nothing

    End Sub

    ''' <summary>
    ''' The button and a double-click on a cell both open the selected row's booking through
    ''' Buchung_Edit.
    ''' </summary>
    Private Sub btnopenbuchung_Click(sender As Object, e As EventArgs) Handles btnopenbuchung.Click
        Buchung_Edit()
    End Sub

    Private Sub dgv_wv_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdWiedervorlage.CellDoubleClick
        Buchung_Edit()
    End Sub

End Class
