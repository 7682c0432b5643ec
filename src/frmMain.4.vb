' Handles the main form's events for the account booking grid, the account summary grid and the
' exchange-partner grid, and rebuilds the partner list. Partner filter controls either reload
' through RefreshTP, which loads rows using the key query from GetTPKeysSQL and then restores the
' selection, or hand off to FilterTimer_Start. Partner selection changes then refresh the
' transactions. In the summary grid, CellEnter checks rights, stores the cell's value in
' OldNumValue and starts editing. CellEndEdit then either restores that value or writes the
' opening or reporting stock for Database.mainkey(0). Database.mainkey is shared state across the
' handlers: {0} means no main partner, and several entries mean several main partners with index 0
' as the primary one.
Imports System.Threading

Imports FastReport

Imports PktoImport
Imports PktoImport.Helper
Imports Norbenex.ImportPluginInterface
Imports Palettenkonto_v3.Allgemein
Imports Palettenkonto_v3.Init
Imports PktoImport.Vorschau

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "Kontobuchung..."

    ''' <summary>
    ''' Builds tooltip text for the hovered row from its validation data and its follow-up data. If
    ''' the text is non-empty, it adds a label named grdToolTip to the form, created hidden.
    ''' </summary>
    Private Sub grdKonto_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles grdKonto.CellMouseEnter
        ' Header cells report index -1, so the guards below keep row and column lookups on data
        ' cells only.
        If IsNothing(Database) Then Exit Sub
        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex < 0 Then Exit Sub
        InitRowstate(sender, e)

        Dim tltext As String = ""

        'Validiert...
        If grdKonto.Rows(e.RowIndex).Cells(grdKonto.Columns("valid_key").Index).Value <> 0 Then

            ' Reached when valid_key is non-zero. A missing user or remark falls back to "?", and
            ' a missing timestamp falls back to 0 before GetDateFromTimestamp formats it.
            Dim vcu As String = GetNullable(Of Object)(grdKonto.Rows(e.RowIndex).Cells(grdKonto.Columns("validated_create_user").Index).Value, "?")
            Dim vct As String = GetDateFromTimestamp(GetNullable(Of Object)(grdKonto.Rows(e.RowIndex).Cells(grdKonto.Columns("validated_create_time").Index).Value, 0))
            Dim vbm As String = GetNullable(Of Object)(grdKonto.Rows(e.RowIndex).Cells(grdKonto.Columns("validated_bemerkung").Index).Value, "?")
            ' The 30-dash separator is added only when text already exists. With both sections
            ' present, the result is the validation text, a newline, the dashes, a newline and
            ' then the follow-up text. With only one section, there is no separator.
            tltext = tltext & IIf(tltext <> "", vbNewLine & StrDup(30, "-") & vbNewLine, "")
            tltext = tltext & ml.getML("creator") & " " & vcu & " / " & vct & vbNewLine & ml.getML("validatebemerkung") & " " & vbm
        End If
        ' A null key is screened out before the numeric comparison, so rows without a follow-up
        ' entry are skipped rather than compared with 0.
        If Not (IsDBNull(grdKonto.Rows(e.RowIndex).Cells(grdKonto.Columns("wiedervorlage_key").Index).Value)) Then
            If grdKonto.Rows(e.RowIndex).Cells(grdKonto.Columns("wiedervorlage_key").Index).Value <> 0 Then
                Dim vtext As String = GetNullable(Of Object)(grdKonto.Rows(e.RowIndex).Cells(grdKonto.Columns("wiedervorlage_wvtext").Index).Value, "?")
                tltext = tltext & IIf(tltext <> "", vbNewLine & StrDup(30, "-") & vbNewLine, "")
                tltext = tltext & ml.getML("wvtext") & " " & vtext
            End If
        End If

        ' No label is created when neither section applies. UseMnemonic is off so an ampersand in
        ' user-entered remarks is shown as typed.
        If tltext <> "" Then
            Dim l As New Label
            l.AutoSize = True
            l.BorderStyle = BorderStyle.FixedSingle
            l.Text = tltext
            l.UseMnemonic = False
            l.Name = "grdToolTip"
            l.Visible = False
            l.Parent = Me
            Me.Controls.Add(l)
        End If

    End Sub

#End Region

#Region "Kontosumme..."

    ''' <summary>
    ''' For the columns named bestand and minvalue, compared case-insensitively, this paints the
    ''' cell normally and draws an icon 2 pixels in from the top-left corner. Handled is set so the
    ''' default painting does not cover the icon.
    ''' </summary>
    Private Sub grdKontoSumme_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles grdKontoSumme.CellPainting
        If IsNothing(Database) Then Exit Sub
        If e.RowIndex < 0 Then Exit Sub
        ' mainkey(0) = 0 is the state btnerasemain_Click_1 sets, so with no main partner the
        ' summary cells keep default painting and, below, cannot be edited.
        If Database.mainkey(0) = 0 Then Exit Sub

        If grdKontoSumme.Columns(e.ColumnIndex).Name.ToLower = "bestand" Then
            e.Paint(e.CellBounds, DataGridViewPaintParts.All)
            e.Graphics.DrawImage(My.Resources.balance__pencil, e.CellBounds.X + 2, e.CellBounds.Y + 2)
            e.Handled = True
        End If

        If grdKontoSumme.Columns(e.ColumnIndex).Name.ToLower = "minvalue" Then
            e.Paint(e.CellBounds, DataGridViewPaintParts.All)
            e.Graphics.DrawImage(My.Resources.bell__pencil, e.CellBounds.X + 2, e.CellBounds.Y + 2)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Puts a Bestand or minvalue cell straight into edit mode when entered, but only if the user
    ''' holds the stock edit right.
    ''' </summary>
    Private Sub grdKontoSumme_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdKontoSumme.CellEnter
        If IsNothing(Database) Then Exit Sub
        If e.RowIndex < 0 Then Exit Sub
        If Database.mainkey(0) = 0 Then Exit Sub

        If Not grdKontoSumme.Columns.Contains("Bestand") Or Not grdKontoSumme.Columns.Contains("minvalue") Then Exit Sub

        ' And binds tighter than Or, so the numeric Bestand check applies only to the minvalue
        ' case. Entering Bestand always goes on to the rights check, while minvalue needs a
        ' numeric Bestand in the same row.
        If e.ColumnIndex = grdKontoSumme.Columns("Bestand").Index Or e.ColumnIndex = grdKontoSumme.Columns("minvalue").Index And IsNumeric(grdKontoSumme.Rows(e.RowIndex).Cells("Bestand").Value) Then
            Dim rg As Integer = rightGroups.rightGroupStock
            Dim r As Integer = rights.rightEditCreate
            Dim check As Boolean = True
            Dim errmsg As String = ""
            If Not (CheckRight(rg, r, check, errmsg)) Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        ' Keeps the value before editing so CellEndEdit can put it back on invalid input; DBNull
        ' is stored as an empty string.
        If Not (IsDBNull(grdKontoSumme(e.ColumnIndex, e.RowIndex).Value)) Then
            OldNumValue = grdKontoSumme(e.ColumnIndex, e.RowIndex).Value
        Else
            OldNumValue = ""
        End If
        ' True selects the whole cell text, so typing replaces the old number.
        grdKontoSumme.BeginEdit(True)
    End Sub

    Private Sub grdKontoSumme_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles grdKontoSumme.CellEndEdit
        If IsNothing(Database) Then Exit Sub
        Dim isNotNumeric As Boolean = False

        ' Trims the edited text.
        Dim newValue As String = grdKontoSumme(e.ColumnIndex, e.RowIndex).Value.ToString.Trim
        ' Any dot or comma, or non-numeric text, makes the input rejected, so only whole numbers
        ' pass. For example, "12.5" and "1,000" are rejected. An empty string is accepted and
        ' means removal.
        If newValue <> "" Then
            If newValue.Contains(".") Then isNotNumeric = True
            If newValue.Contains(",") Then isNotNumeric = True
            If Not IsNumeric(newValue) Then isNotNumeric = True
        End If

        ' Rejected input restores OldNumValue and leaves without a database write or a
        ' RefreshMeldebestand call.
        If isNotNumeric Then
            grdKontoSumme(e.ColumnIndex, e.RowIndex).Value = OldNumValue
            Exit Sub
        End If

        ' Edits always apply to the primary main partner, mainkey(0), and to the row's lt_key.
        Dim LTkey As Integer = grdKontoSumme(grdKontoSumme.Columns("lt_key").Index, e.RowIndex).Value
        Dim TPkey As Integer = Database.mainkey(0)

        If e.ColumnIndex = grdKontoSumme.Columns("Bestand").Index Then

            ' Wert wurde entfernt...
            If newValue = "" Then
                ' Clearing Bestand removes the stored opening stock and resets the displayed
                ' minvalue of that row to 0.
                Database.AnfangsbestandKill(TPkey, LTkey, False)
                grdKontoSumme.Rows(e.RowIndex).Cells("minvalue").Value = 0
            Else
                Dim Auslieferung As Integer = grdKontoSumme(grdKontoSumme.Columns("Ausgang").Index, e.RowIndex).Value
                Dim Einnahme As Integer = grdKontoSumme(grdKontoSumme.Columns("Eingang").Index, e.RowIndex).Value
                ' The shown Bestand is the opening stock plus Eingang minus Ausgang, so the stored
                ' opening value is derived backwards. For example, entering 50 with Eingang 30 and
                ' Ausgang 20 stores 50 - 30 + 20 = 40.
                Dim newAnfangsbestand As Integer = CInt(newValue) - Einnahme + Auslieferung

                Database.AnfangsbestandSet(TPkey, LTkey, newAnfangsbestand)   'bestand -Einnahme +Ausgabe
            End If

        ElseIf e.ColumnIndex = grdKontoSumme.Columns("minvalue").Index Then
            ' Empty input becomes 0 and negatives are clamped to 0, so -5 is stored as 0. The
            ' clamped value is written back so the grid shows what was stored.
            Dim MeldeBestand As Integer = If(newValue = "", 0, CInt(newValue))
            If MeldeBestand < 0 Then MeldeBestand = 0

            Database.MeldebestandSet(TPkey, LTkey, MeldeBestand)
            grdKontoSumme.Rows(e.RowIndex).Cells("minvalue").Value = MeldeBestand
        End If
        ' Runs after either kind of write, including the removal case, so the reporting-stock
        ' indicators reflect the new values.
        RefreshMeldebestand()
    End Sub

    ''' <summary>
    ''' Handling this event suppresses the grid's default data-error dialog; Cancel is left false.
    ''' </summary>
    Private Sub grdKontoSumme_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles grdKontoSumme.DataError
        e.Cancel = False
    End Sub

#End Region

#Region "Grid 2: Tauschpartner"

    ''' <summary>
    ''' Me.Created skips filtering while the form is still being constructed and control states are
    ''' first set.
    ''' </summary>
    Private Sub cb_tpstatus_CheckStateChanged(sender As Object, e As EventArgs) Handles cb_tpstatus.CheckStateChanged
        If Me.Created Then FilterData(Elementtypes.tp)
    End Sub

    ''' <summary>
    ''' Checked shows " [ - ]" and Unchecked shows " [ + ]". Indeterminate leaves the suffix empty.
    ''' The partner list is then reloaded with its current selection kept, followed by the
    ''' transactions.
    ''' </summary>
    Private Sub cb_tpsaldofilter_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_tpsaldofilter.CheckStateChanged
        If Me.Created Then
            Dim txt As String = ""
            Select Case cb_tpsaldofilter.CheckState
                Case CheckState.Checked
                    txt = " [ - ]"
                Case CheckState.Unchecked
                    txt = " [ + ]"
            End Select
            cb_tpsaldofilter.Text = String.Format(ml.getML("tpsaldofilter") & "{0}", txt)

            RefreshTP(, GetSelectedKeys(grdTauschpartner, True, "key"))
            RefreshTransactions(Nothing, 0)
        End If
    End Sub

    ''' <summary>
    ''' Hands the partner text filter to FilterTimer_Start instead of reloading on each keystroke.
    ''' </summary>
    Private Sub tbFilterTP_TextChanged(sender As Object, e As EventArgs) Handles tbFilterTP.TextChanged
        FilterTimer_Start(Elementtypes.tp)
    End Sub

    Private Sub grdTauschpartner_Paint(sender As Object, e As PaintEventArgs) Handles grdTauschpartner.Paint
        If IsMeldebestandUnterschritten(0, 0) Then e.Graphics.DrawImage(My.Resources.bell_small, 20, 7)
    End Sub

    ''' <summary>
    ''' Draws one status icon per row in priority order: lock, then chain, then eye for the primary
    ''' main key or half-eye for another main key, then star for the standard main key. The bell is
    ''' drawn separately, 5 pixels lower, when IsMeldebestandUnterschritten reports for that row's
    ''' key.
    ''' </summary>
    Private Sub grdTauschpartner_RowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs) Handles grdTauschpartner.RowPostPaint
        Dim key As Long = grdTauschpartner.Rows(e.RowIndex).Cells(grdTauschpartner.Columns("key").Index).Value
        ' lock is a Boolean column because RefreshTP rebuilds it with that type.
        If grdTauschpartner.Rows(e.RowIndex).Cells(grdTauschpartner.Columns("lock").Index).Value = True Then
            e.Graphics.DrawImage(My.Resources.lock, 15, e.RowBounds.Y + 2)
        ElseIf key = Database.ChainKey Then
            e.Graphics.DrawImage(My.Resources.chain, 15, e.RowBounds.Y + 2)
        ElseIf Database.mainkey.Contains(key) Then
            If Database.mainkey(0) = key Then
                e.Graphics.DrawImage(My.Resources.eye, 15, e.RowBounds.Y + 2)
            Else
                e.Graphics.DrawImage(My.Resources.eye_half, 15, e.RowBounds.Y + 2)
            End If
        ElseIf key = Database.standardmainkey Then
            e.Graphics.DrawImage(My.Resources.star, 15, e.RowBounds.Y + 2)
        End If

        If IsMeldebestandUnterschritten(grdTauschpartner.Rows(e.RowIndex).Cells(grdTauschpartner.Columns("key").Index).Value, 0) Then
            e.Graphics.DrawImage(My.Resources.bell_small, 20, e.RowBounds.Y + 7)
        End If
    End Sub

    ''' <summary>
    ''' A double-click replaces the main partner list with the clicked row's key. It does nothing
    ''' when the setting is off or when the user has a LockedTPKey.
    ''' </summary>
    Private Sub grdTauschpartner_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdTauschpartner.CellDoubleClick
        If IsNothing(Database) Then Exit Sub
        If Not My.Settings.DoubleClickSelectsMainkey Then Exit Sub
        If Database.DBBenutzer.LockedTPKey > 0 Then Exit Sub
        If IsNothing(grdTauschpartner.CurrentRow) Then Exit Sub

        ' The list is replaced, not extended, so a double-click always leaves exactly one main
        ' partner.
        Database.mainkey = New List(Of Integer) From {CInt(grdTauschpartner.CurrentRow.Cells("key").Value)}
        RefreshAll(0, 0, Nothing, 0)
    End Sub

    ''' <summary>
    ''' The handler detaches itself while refreshing, so selection changes caused by the refresh do
    ''' not re-enter it. It reattaches at the end.
    ''' </summary>
    Private Sub grdTauschpartner_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdTauschpartner.SelectionChanged
        RemoveHandler grdTauschpartner.SelectionChanged, AddressOf grdTauschpartner_SelectionChanged

        RefreshTransactions(Nothing, 0)
        grdLadungstraeger.Refresh()
        TagGroupbox("tauschpartner")

        AddHandler grdTauschpartner.SelectionChanged, AddressOf grdTauschpartner_SelectionChanged
    End Sub

    Private Sub grdTauschpartner_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdTauschpartner.CellMouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then cmnu_grid2_Open(sender, e)
    End Sub

    ''' <summary>
    ''' In the light licence the choice is refused and the combo is reset to index 0. The handler is
    ''' detached during the reset so the reset does not re-enter it and show the message again.
    ''' </summary>
    Private Sub cb_groupTP_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_groupTP.SelectedIndexChanged
        If IsNothing(Database) Then Exit Sub

        If Licence.IsVersionLight Then
            MessageBox.Show(ml.getML("message060"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            RemoveHandler cb_groupTP.SelectedIndexChanged, AddressOf cb_groupTP_SelectedIndexChanged
            cb_groupTP.SelectedIndex = 0
            AddHandler cb_groupTP.SelectedIndexChanged, AddressOf cb_groupTP_SelectedIndexChanged
        Else
            RefreshTP(, GetSelectedKeys(grdTauschpartner, True, "key"))
            RefreshTransactions(Nothing, 0)
        End If
    End Sub

    ''' <summary>
    ''' Group entries are reloaded from the database each time the list opens, so groups created
    ''' meanwhile appear.
    ''' </summary>
    Private Sub cb_groupTP_DropDown(sender As Object, e As EventArgs) Handles cb_groupTP.DropDown
        If IsNothing(Database) Then Exit Sub
        Database.LoadGroups(Elementtypes.tp)
        Allgemein.Fill_GroupCombo(cb_groupTP, Database.TPGruppen, AddressOf Me.cb_groupTP_SelectedIndexChanged)
    End Sub

    Private Sub btnerasemain_Click_1(sender As Object, e As EventArgs) Handles btnerasemain.Click
        If IsNothing(Database) Then
            MessageBox.Show(ml.getML("message054"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Resets to the single entry 0, which the other handlers test through mainkey(0) = 0 as
        ' "no main partner".
        Database.mainkey.Clear()
        Database.mainkey = New List(Of Integer) From {0}
        RefreshAll(0, 0, Nothing, 0)
    End Sub


#Region "Grid2 - Refresh"

    ''' <summary>
    ''' Rebuilds the partner grid and returns the result of RestoreGridSelection. It returns False
    ''' when there is no database. SelectionChanged stays detached while the data source is swapped
    ''' so the reload does not trigger transaction refreshes.
    ''' </summary>
    Private Function RefreshTP(Optional ByVal SelectedKeys As List(Of Integer) = Nothing, Optional ByVal CurrentKey As Integer = 0) As Boolean
        '#*** Grid-Tauschpartner ***
        gb_tauschpartner.Text = ml.getML("tauschpartner")
        Dim result As Boolean = False

        RemoveHandler grdTauschpartner.SelectionChanged, AddressOf grdTauschpartner_SelectionChanged
        grdTauschpartner.DataSource = Nothing
        If IsNothing(Database) Then
        Else
            'Anbindung - AutoComplete neu laden
            TPCol.LoadAll()

            'Vorhandene Tauschpartner laden
            Dim TPKeys As String = GetTPKeysSQL(True) 'wg. lock auch inaktiven TP bearbeiten können
            ' TPKeys is the query text from GetTPKeysSQL(True), so the IN clause runs it as a
            ' subquery and applies the current filters.
            Dim q As String = "Select key, kurzbez, refno, bez1, bez2, strasse, land, plz, ort, inaktiv, text_info, lock " &
                               "FROM tauschpartner WHERE key In (" & TPKeys & ")  ORDER BY kurzbez ASC"
            Dim dt As New DataTable
            dt = Database.DBSpecial.GetDataset(q, False).Tables("table")


            ' Clone copies the schema without rows. lock and inaktiv are replaced by Boolean
            ' columns so the grid shows check boxes and the later comparisons with True work. The
            ' replaced columns move to the end of the column order.
            Dim dtNewStructure As DataTable = dt.Clone
            dtNewStructure.Columns.RemoveAt(dtNewStructure.Columns.IndexOf("lock"))
            dtNewStructure.Columns.Add("lock", System.Type.GetType("System.Boolean"))
            dtNewStructure.Columns.RemoveAt(dtNewStructure.Columns.IndexOf("inaktiv"))
            dtNewStructure.Columns.Add("inaktiv", System.Type.GetType("System.Boolean"))

            For Each dr As DataRow In dt.Rows
                dtNewStructure.ImportRow(dr)
            Next

            With grdTauschpartner
                ' Users cannot edit cells directly, and the grid allows selecting several whole
                ' rows at once.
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
                .DataSource = dtNewStructure


                .Columns(.Columns("kurzbez").Index).HeaderText = ml.getML("grdTPColumnKurzbez")
                .Columns(.Columns("refno").Index).HeaderText = ml.getML("grdTPColumnRefno")
                .Columns(.Columns("bez1").Index).HeaderText = ml.getML("grdTPColumnBez1")
                .Columns(.Columns("bez2").Index).HeaderText = ml.getML("grdTPColumnBez2")

                .Columns(.Columns("strasse").Index).HeaderText = ml.getML("grdTPColumnstrasse")
                .Columns(.Columns("land").Index).HeaderText = ml.getML("grdTPColumnland")
                .Columns(.Columns("plz").Index).HeaderText = ml.getML("grdTPColumnplz")
                .Columns(.Columns("ort").Index).HeaderText = ml.getML("grdTPColumnort")

                .Columns(.Columns("text_info").Index).HeaderText = ml.getML("grdTPColumnInfo")
                .Columns(.Columns("inaktiv").Index).HeaderText = ml.getML("grdTPColumnInactive")
                .Columns(.Columns("inaktiv").Index).SortMode = DataGridViewColumnSortMode.Automatic
                .Columns(.Columns("lock").Index).HeaderText = ml.getML("grdTPColumnLock")
                .Columns(.Columns("lock").Index).SortMode = DataGridViewColumnSortMode.Automatic

                ' Saved grid layout is restored only after the data source and header texts are
                ' set.
                Call mdlDataGridHelper.RestoreGridStates(grdTauschpartner)

                If .Rows.Count > 0 Then
                    For r As Integer = 0 To .Rows.Count - 1
                        ' Row colours are applied in order, so a row that is both the chain
                        ' partner and a main partner ends up yellow. Inactive partners get grey
                        ' text on top of either colour.
                        If .Rows(r).Cells(.Columns("key").Index).Value = Database.ChainKey Then .Rows(r).DefaultCellStyle.BackColor = Color.Aqua
                        If Database.mainkey.Contains(.Rows(r).Cells(.Columns("key").Index).Value) Then .Rows(r).DefaultCellStyle.BackColor = Color.Yellow
                        If .Rows(r).Cells(.Columns("inaktiv").Index).Value = True Then
                            .Rows(r).DefaultCellStyle.ForeColor = Color.Gray
                        End If
                    Next
                End If
                ' Reselects the keys passed in, so callers can keep the user's selection across a
                ' reload.
                result = RestoreGridSelection(grdTauschpartner, SelectedKeys, CurrentKey, "key")
                TagGroupbox("tauschpartner")
            End With
            AddHandler grdTauschpartner.SelectionChanged, AddressOf grdTauschpartner_SelectionChanged

        End If

        Return result
    End Function

    ''' <summary>
    ''' True takes the chain partner from GetSelectableChainTP, which may yield 0, and False clears
    ''' it. Both paths redraw everything.
    ''' </summary>
    Private Sub SetChainTP(ByVal SetNew As Boolean)
        If SetNew Then
            Database.ChainKey = GetSelectableChainTP()
            RefreshAll(0, 0, Nothing, 0)
        Else
            Database.ChainKey = 0
            RefreshAll(0, 0, Nothing, 0)
        End If
    End Sub

    ''' <summary>
    ''' Returns a partner key only when there is exactly one non-zero main key and exactly one grid
    ''' row selected that differs from it. For example, mainkey {5} with selection {7} gives 7,
    ''' while selection {5} or two selected rows gives 0.
    ''' </summary>
    Private Function GetSelectableChainTP() As Integer
        If Database.mainkey.Count = 1 Then
            If Not Database.mainkey(0) = 0 Then

                Dim SelectedTPKeys As New List(Of Integer)
                SelectedTPKeys = GetSelectedKeys(grdTauschpartner, "key")
                If SelectedTPKeys.Count = 1 Then
                    If Not SelectedTPKeys(0) = Database.mainkey(0) Then
                        Return SelectedTPKeys(0)
                    End If
                End If
            End If
        End If
        Return 0
    End Function

#End Region

#End Region

#Region "Tauschpartner (Funktionen)"

    ''' <summary>
    ''' Returns either a SELECT subquery or a comma list of selected keys; both fit inside an IN
    ''' (...) clause. Any exception yields an empty string.
    ''' </summary>
    Private Function GetTPKeysSQL(Optional WithUnselected As Boolean = False) As String
        Dim strTPKeys As String = ""
        Try
            ' Filter-based query when every cell is selected or when WithUnselected is set;
            ' otherwise only the explicitly selected rows.
            If grdTauschpartner.AreAllCellsSelected(False) Or WithUnselected Then
                strTPKeys = "Select key FROM tauschpartner WHERE killed = 0"

                'Filter
                If Not cb_tpstatus.CheckState = CheckState.Indeterminate Then
                    ' Checked keeps active partners (inaktiv = 0), and Unchecked keeps inactive
                    ' ones (inaktiv = 1). Indeterminate applies no status filter.
                    strTPKeys = strTPKeys & " And inaktiv = " & IIf(cb_tpstatus.Checked, 0, 1)
                End If

                Dim Suchtext As String = tbFilterTP.Text
                If Not (Trim(Suchtext) = "") Then
                    ' Matches the lowercased, trimmed search text as a substring of kurzbez or
                    ' refno, after passing it through SQLConform.
                    strTPKeys = strTPKeys & " AND (lower(kurzbez) Like '%" & SQLConform(Trim(Suchtext.ToLower)) & "%' " &
                                " OR lower(refno) LIKE '%" & SQLConform(Trim(Suchtext.ToLower)) & "%')"
                End If

                If Not (IsNothing(cb_groupTP.SelectedItem)) Then
                    ' Group key 0 means no group restriction.
                    If Not cb_groupTP.SelectedItem.key = 0 Then strTPKeys = strTPKeys & " AND key IN (SELECT type_key as key FROM grouprelations WHERE type = 'tp' AND group_key = " & cb_groupTP.SelectedItem.key & ")"
                End If

                ' The balance filter applies only when it is not Indeterminate and there is
                ' exactly one non-zero main key. Unchecked asks GetTPKeyOfNegPosSaldo with notpos
                ' True, and an empty key query from GetLTKeysSQL skips the filter.
                If Not cb_tpsaldofilter.CheckState = CheckState.Indeterminate And Database.mainkey(0) <> 0 And Database.mainkey.Count = 1 Then ' 0: alle LT anzeigen
                    'grid 2 - filter "liegen negative paletten..."
                    Dim strLTSql As String = GetLTKeysSQL()
                    If Not strLTSql = "" Then
                        Dim notpos As Boolean = IIf(cb_tpsaldofilter.CheckState = CheckState.Unchecked, True, False)
                        Dim ZusatzSql As String = GetTPKeyOfNegPosSaldo(notpos, Database.mainkey(0), strLTSql)
                        strTPKeys = strTPKeys & " AND key IN (" & ZusatzSql & ")"
                    End If
                End If

            Else
                ' Comma-separated keys of the selected rows, without any filters.
                strTPKeys = String.Join(",", GetSelectedKeys(grdTauschpartner, "key").ToArray)
            End If

        Catch ex As Exception
            strTPKeys = ""
        End Try
        Return strTPKeys
    End Function


    ''' <summary>
    ''' Creates a partner through the partner dialog after the database, read-only, partner-limit
    ''' and rights checks. A non-zero key after the dialog closes means it was saved. The new key is
    ''' then passed to RefreshAll.
    ''' </summary>
    Private Sub Tauschpartner_New()
        If IsNothing(Database) Then
            MessageBox.Show(ml.getML("message054"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If Database.DBSpecial.ISDBReadOnly Then
            MessageBox.Show(ml.getML("message066"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If PartnerLimitReached() Then Exit Sub

        Dim rg As Integer = rightGroups.rightGroupTauschpartner
        Dim r As Integer = rights.rightCreate
        Dim check As Boolean = True
        Dim errmsg As String = ""
        If Not (CheckRight(rg, r, check, errmsg)) Then
            Exit Sub
        End If

        ' The dialog works on a fresh object, so its key stays 0 unless the dialog sets it.
        frmTauschpartner.TP = New clsTauschpartnerWithGroup
        frmTauschpartner.ShowDialog(CType(Me, Windows.Forms.IWin32Window))

        If Not frmTauschpartner.TP.key = 0 Then
            Database.CheckDBchangeState(False)
            RefreshAll(frmTauschpartner.TP.key, 0, Nothing, 0)
        End If

        ' Setting the default form instance to Nothing disposes it, so the next call gets a new
        ' form.
        frmTauschpartner.TP = Nothing
        frmTauschpartner = Nothing
    End Sub

#End Region


End Class
