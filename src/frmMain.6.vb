Imports System.Drawing.Printing
Imports PalettenKontoVersionManagement
Imports Npgsql
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Die Grids, deren Filter auf den nächsten Tick des FilterTimers warten
    ''' </summary>
    Private FilterTypes As New List(Of Elementtypes)
    ''' <summary>
    ''' Index into the five hover frames of the transaction button. MouseEnter resets it to 0 and
    ''' each animation tick first advances it modulo the frame count, so the first frame shown while
    ''' hovering is transaction_button_2 (index 1), followed by 3, 4, 5 and then back to 1.
    ''' </summary>
    Private AnimateTransactionStep As Integer = 0

#Region "Aktualisieren"

    ''' <summary>
    ''' Lädt Tauschpartner, Ladungsträger und Konto neu. TPKey und LTKey wählen eine Zeile aus,
    ''' sonst bleibt die Auswahl erhalten.
    ''' </summary>
    Public Sub RefreshAll(Optional ByVal TPKey As Integer = 0, Optional ByVal LTKey As Integer = 0, Optional ByVal KontoKeys As List(Of Integer) = Nothing, Optional ByVal KontoKey As Integer = 0)
        ' All selections are read before any grid is reloaded, because RefreshTP and RefreshLT
        ' replace the DataSource and would lose them. The list overload returns every selected
        ' key, and the overload with True returns the single key that RestoreGridSelection later
        ' receives as CurrentKey.
        Dim tpKeys As List(Of Integer) = GetSelectedKeys(grdTauschpartner, "key")
        ' A given TPKey narrows the selection to that one row and makes it current. For example,
        ' RefreshAll(17) selects only partner 17. With 0, TPKey is overwritten by the grid's own
        ' key, so the current row survives the reload.
        If TPKey <> 0 Then tpKeys = New List(Of Integer) From {TPKey} Else TPKey = GetSelectedKeys(grdTauschpartner, True, "key")
        Dim ltKeys As List(Of Integer) = GetSelectedKeys(grdLadungstraeger, "key")
        If LTKey <> 0 Then ltKeys = New List(Of Integer) From {LTKey} Else LTKey = GetSelectedKeys(grdLadungstraeger, True, "key")
        ' Nothing means the account grid keeps its present selection. Callers such as the
        ' validation menu items pass their own list instead, so the same movements are selected
        ' again after the refresh.
        If IsNothing(KontoKeys) Then KontoKeys = GetSelectedKeys(grdKonto, "key")
        If KontoKey = 0 Then KontoKey = GetSelectedKeys(grdKonto, True, "key")

        ' The partner and carrier grids are rebuilt before the account grid, which is refreshed
        ' whenever the carrier selection changes (see grdLadungstraeger_SelectionChanged). The
        ' main-account buttons and the transaction icon come next, because an edit may have
        ' changed mainkey or ChainKey.
        RefreshTP(tpKeys, TPKey)
        RefreshLT(ltKeys, LTKey)
        HandleMainTPControls()
        RefreshTransactButton()
        RefreshTransactions(KontoKeys, KontoKey)
        RefreshStatusBar()
    End Sub

    ''' <summary>
    ''' Debounces filter input. The 500 ms timer is created on first use and wired to
    ''' FilterTimer_Tick. Each call records which grid needs filtering and restarts the wait. Three
    ''' keystrokes in tbFilterLT, each less than 500 ms apart, give three calls but only one
    ''' FilterData(lt), 500 ms after the last key.
    ''' </summary>
    Private Sub FilterTimer_Start(ByVal FilterType As Elementtypes)
        If IsNothing(FilterTimer) Then
            FilterTimer = New Timer With {.Interval = 500}
            AddHandler FilterTimer.Tick, AddressOf FilterTimer_Tick
        End If
        ' The duplicate check keeps each grid type in the pending list at most once, so a burst of
        ' changes filters each grid only once.
        If Not FilterTypes.Contains(FilterType) Then FilterTypes.Add(FilterType)
        ' Each change restarts the wait, so typing refreshes only once at the end.
        FilterTimer.Stop()
        FilterTimer.Start()
    End Sub

    ''' <summary>
    ''' The timer is stopped so it fires once per burst. The pending list is copied and cleared
    ''' before filtering. A FilterTimer_Start call made while filtering therefore queues for the
    ''' next tick instead of changing the list being walked.
    ''' </summary>
    Private Sub FilterTimer_Tick(sender As Object, e As EventArgs)
        FilterTimer.Stop()
        Dim types As New List(Of Elementtypes)(FilterTypes)
        FilterTypes.Clear()
        For Each t As Elementtypes In types
            FilterData(t)
        Next
    End Sub

    ''' <summary>
    ''' tp und lt filtern ihr Grid und das Konto, null (der Kontofilter) nur das Konto.
    ''' </summary>
    Private Sub FilterData(ByVal FilterType As Elementtypes)
        ' The current selection and current key are passed into the reload so they survive the new
        ' query. Elementtypes.null matches no case, which leaves only the account refresh below.
        Select Case FilterType
            Case Elementtypes.tp
                RefreshTP(GetSelectedKeys(grdTauschpartner, "key"), GetSelectedKeys(grdTauschpartner, True, "key"))
            Case Elementtypes.lt
                RefreshLT(GetSelectedKeys(grdLadungstraeger, "key"), GetSelectedKeys(grdLadungstraeger, True, "key"))
        End Select
        RefreshTransactions(Nothing, 0)
    End Sub

    ''' <summary>
    ''' The handlers are detached while the controls are cleared. Emptying the text would otherwise
    ''' start the filter timer, and clearing the items would run the group handler. The combo stays
    ''' empty until LimitTPLTbyGroup or the drop-down fills it again.
    ''' </summary>
    Private Sub ResetTPFilter()
        RemoveHandler tbFilterTP.TextChanged, AddressOf tbFilterTP_TextChanged
        tbFilterTP.Text = ""
        AddHandler tbFilterTP.TextChanged, AddressOf tbFilterTP_TextChanged
        RemoveHandler cb_groupTP.SelectedIndexChanged, AddressOf cb_groupTP_SelectedIndexChanged
        cb_groupTP.Items.Clear()
        AddHandler cb_groupTP.SelectedIndexChanged, AddressOf cb_groupTP_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Same pattern as ResetTPFilter, for the carrier search text and carrier group combo.
    ''' </summary>
    Private Sub ResetLTFilter()
        RemoveHandler tbFilterLT.TextChanged, AddressOf tbFilterLT_TextChanged
        tbFilterLT.Text = ""
        AddHandler tbFilterLT.TextChanged, AddressOf tbFilterLT_TextChanged
        RemoveHandler cb_groupLT.SelectedIndexChanged, AddressOf cb_groupLT_SelectedIndexChanged
        cb_groupLT.Items.Clear()
        AddHandler cb_groupLT.SelectedIndexChanged, AddressOf cb_groupLT_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Texte, die den Stand der Filter zeigen; Language_Set setzt sie auf den reinen Text zurück.
    ''' </summary>
    Private Sub RefreshFilterLabels()
        ' The saldo filter checkbox has three states. Checked appends " [ - ]" and Unchecked
        ' appends " [ + ]". Indeterminate matches neither case, so txt stays empty and the label
        ' shows only the translated text.
        Dim txt As String = ""
        Select Case cb_tpsaldofilter.CheckState
            Case CheckState.Checked
                txt = " [ - ]"
            Case CheckState.Unchecked
                txt = " [ + ]"
        End Select
        cb_tpsaldofilter.Text = String.Format(ml.getML("tpsaldofilter") & "{0}", txt)
        ' The remaining labels depend on the database's field names, so without a database only
        ' the saldo checkbox is updated.
        If IsNothing(Database) Then Exit Sub
        For Each cb As CheckBox In flpKontoFIlter.Controls.OfType(Of CheckBox)
            ' RebuildFilterFelder names each checkbox "cbFilter_" plus the enum name. Stripping
            ' that prefix and parsing the rest gives back the FilterFelder value, for example
            ' "cbFilter_abdatum" → abdatum. Both places must use the same prefix, or Enum.Parse
            ' throws.
            cb.Text = clsFilter.GetFieldName([Enum].Parse(GetType(FilterFelder), cb.Name.Substring("cbFilter_".Length)))
        Next
        TagGroupbox("tauschpartner")
        TagGroupbox("ladungstraeger")
        TagGroupbox("konto")
    End Sub

    ''' <summary>
    ''' Baut die Felder des Kontofilters nach den Filterfeldern und den aktiven Benutzerfeldern auf.
    ''' </summary>
    Private Sub RebuildFilterFelder()
        ' Everything is rebuilt from scratch, so this runs again after the setup dialog, where the
        ' active user fields can change. Without a database the group box is disabled and stays
        ' empty.
        flpKontoFIlter.Controls.Clear()
        gb_KontoFilter.Enabled = Not IsNothing(Database)
        If IsNothing(Database) Then Exit Sub
        Dim Filter As clsFilter = Database.KontoFilter

        ' Each field that has a name gets a checkbox and an input control. The two are added as a
        ' pair, and a flow break after the input puts every pair on its own row.
        For Each f As FilterFelder In [Enum].GetValues(GetType(FilterFelder))
            Dim FieldName As String = clsFilter.GetFieldName(f)
            ' Inactive userfields have no name and get no filter field.
            If FieldName = "" Then Continue For

            ' Feld holds this iteration's field for the handlers below, which only run later when
            ' the controls change.
            Dim Feld As FilterFelder = f
            Dim cb As New CheckBox With {.Name = "cbFilter_" & f.ToString, .Text = FieldName, .AutoSize = True, .Checked = Filter.IsFilterFieldActive(f)}
            Dim input As Control
            ' The two date fields get a date picker and every other field gets a text box. The two
            ' kinds write to the filter differently: the picker writes on every change, while the
            ' text box writes only when its field is active.
            If f = FilterFelder.abdatum Or f = FilterFelder.bisdatum Then
                Dim dtp As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Width = 100}
                ' IIf picks the stored start or end date of the filter for this picker.
                dtp.Value = IIf(f = FilterFelder.abdatum, Filter.Abdatum, Filter.Bisdatum)
                AddHandler dtp.ValueChanged, Sub() Filter.SetFieldValue(Feld, dtp.Value)
                ' Pulling the other date along (clsFilter) shows in the other picker after the refresh.
                AddHandler Filter.Filter, Sub() If dtp.Value.Date <> Filter.GetFieldValue(Feld) Then dtp.Value = Filter.GetFieldValue(Feld)
                input = dtp
            Else
                ' If(…, "") shows a field without a stored value as an empty box.
                Dim tb As New TextBox With {.Width = 100, .Text = If(Filter.GetFieldValue(f), "").ToString}
                ' Text typed while the checkbox is off stays only in the box. It reaches the
                ' filter when the checkbox is ticked, which pushes the current text (see the
                ' CheckedChanged handler).
                AddHandler tb.TextChanged, Sub()
                                               If Filter.IsFilterFieldActive(Feld) Then Filter.SetFieldValue(Feld, tb.Text)
                                           End Sub
                input = tb
            End If
            ' The input name uses the same enum suffix as its checkbox ("inFilter_abdatum" pairs
            ' with "cbFilter_abdatum").
            input.Name = "inFilter_" & f.ToString
            ' Ticking a field enables it, and for text boxes it also copies the text already
            ' typed. Unticking disables the field. Either way the account list is refreshed
            ' through the debounced timer with Elementtypes.null, which FilterData handles by
            ' refreshing only the transactions.
            AddHandler cb.CheckedChanged, Sub()
                                              If cb.Checked Then
                                                  Filter.EnableFilterField(Feld)
                                                  If TypeOf input Is TextBox Then Filter.SetFieldValue(Feld, input.Text)
                                              Else
                                                  Filter.DisableFilterField(Feld)
                                              End If
                                              FilterTimer_Start(Elementtypes.null)
                                          End Sub
            flpKontoFIlter.Controls.Add(cb)
            flpKontoFIlter.Controls.Add(input)
            flpKontoFIlter.SetFlowBreak(input, True)
        Next
    End Sub

    ''' <summary>
    ''' Die Schaltflächen des Hauptkontos: Anzeige des Hauptkontos, Aufheben nur mit Hauptkonto,
    ''' Standard nur mit Standardkonto; ein fest zugeordneter Benutzer ändert nichts.
    ''' </summary>
    Private Sub HandleMainTPControls()
        ' Without a database, all three buttons are disabled and the main-account text is blank.
        If IsNothing(Database) Then
            btnmakemain.Text = ""
            btnmakemain.Enabled = False
            btnerasemain.Enabled = False
            btnmakestandardmain.Enabled = False
            Exit Sub
        End If
        ' A user bound to a fixed partner (LockedTPKey > 0) cannot change the main account, so all
        ' three buttons are disabled for them.
        Dim locked As Boolean = Database.DBBenutzer.LockedTPKey > 0
        ' mainkey is a list, and a first entry of 0 means no main account. Otherwise the button
        ' shows GetTPInfo for the whole list.
        btnmakemain.Text = IIf(Database.mainkey(0) <> 0, GetTPInfo(Database.mainkey), "")
        btnmakemain.Enabled = Not locked
        ' With an unlocked user, mainkey {5} enables "erase" and mainkey {0} disables it. "Make
        ' standard" depends only on a standard key being set.
        btnerasemain.Enabled = Not locked And Database.mainkey(0) <> 0
        btnmakestandardmain.Enabled = Not locked And Database.standardmainkey <> 0
    End Sub

    ''' <summary>
    ''' Füllt die Gruppenauswahl von Tauschpartnern und Ladungsträgern mit den Gruppen der Datenbank.
    ''' </summary>
    Private Sub LimitTPLTbyGroup()
        ' Both group combos are refilled from the database's group lists. The matching
        ' SelectedIndexChanged handler is passed along with each combo. This runs again after the
        ' setup dialog, where groups can be edited.
        cb_groupTP.Enabled = Not IsNothing(Database)
        cb_groupLT.Enabled = Not IsNothing(Database)
        If IsNothing(Database) Then Exit Sub
        Fill_GroupCombo(cb_groupTP, Database.TPGruppen, AddressOf cb_groupTP_SelectedIndexChanged)
        Fill_GroupCombo(cb_groupLT, Database.LTGruppen, AddressOf cb_groupLT_SelectedIndexChanged)
    End Sub

    ''' <summary>
    ''' The icon is the running arrow only when a database is open with AutoRefresh on, and
    ''' otherwise the paused arrow. tmrDBrefresharrows_Tick also calls this to restore the still
    ''' icon after a spin.
    ''' </summary>
    Private Sub SetAutoRefreshIcon()
        ss_sbautorefresh.Enabled = Not IsNothing(Database)
        Dim auto As Boolean = Not IsNothing(Database) AndAlso Database.AutoRefresh
        mnu_autorefresh.Checked = auto
        ss_sbautorefresh.Image = IIf(auto, My.Resources.arrow_circle, My.Resources.arrow_circle_pause)
    End Sub

#End Region

#Region "Buchen-Schaltfläche"

    ''' <summary>
    ''' Das Buchungssymbol, mit Kette, solange ein Kettenpartner gesetzt ist.
    ''' </summary>
    Private Sub RefreshTransactButton()
        ' The icon is 85 % of the button height. VB's / divides in floating point and the result
        ' is rounded into the Integer: a height of 40 gives 34, and 30 gives 25.5, which rounds to
        ' 26.
        Dim size As Integer = btntransact.Height / 100 * 85
        Dim img As Image = New Bitmap(My.Resources.transaction_button_1, size, size)
        ' While a chain partner is set, the chain symbol is laid at full size into the
        ' bottom-right corner of the scaled icon.
        If Not IsNothing(Database) AndAlso Database.ChainKey <> 0 Then img = GenerateOverlayImage(img, My.Resources.chain, 100, 100)
        btntransact.Image = img
    End Sub

    ''' <summary>
    ''' Legt Overlay (in Prozent seiner Größe) unten rechts über BaseImage.
    ''' </summary>
    Private Function GenerateOverlayImage(ByVal BaseImage As Image, ByVal Overlay As Image, ByVal WidthPercent As Integer, ByVal HeightPercent As Integer) As Image
        ' Drawing goes onto a new Bitmap, so BaseImage itself is left unchanged. The overlay is
        ' sized from its own dimensions, not the base's. A 16×16 overlay at 50 % becomes 8×8 and
        ' is drawn at (ret.Width − 8, ret.Height − 8). An overlay larger than the base starts at
        ' negative coordinates and is clipped.
        Dim ret As New Bitmap(BaseImage)
        Dim w As Integer = Overlay.Width * WidthPercent / 100
        Dim h As Integer = Overlay.Height * HeightPercent / 100
        Using g As Graphics = Graphics.FromImage(ret)
            g.DrawImage(Overlay, ret.Width - w, ret.Height - h, w, h)
        End Using
        Return ret
    End Function

    Private Sub btntransact_MouseEnter(sender As Object, e As EventArgs) Handles btntransact.MouseEnter
        ' Each hover starts the animation from the beginning.
        AnimateTransactionStep = 0
        tmrAnimateTransaction.Start()
    End Sub

    Private Sub btntransact_MouseLeave(sender As Object, e As EventArgs) Handles btntransact.MouseLeave
        ' Leaving the button stops the frames and redraws the static icon. The animation frames
        ' carry no chain overlay, so this also restores it.
        tmrAnimateTransaction.Stop()
        RefreshTransactButton()
    End Sub

    Private Sub tmrAnimateTransaction_Tick(sender As Object, e As EventArgs) Handles tmrAnimateTransaction.Tick
        ' The frame array is rebuilt on each tick. After index 4 the modulo wraps back to 0,
        ' giving the cycle 1, 2, 3, 4, 0, 1, …
        Dim frames() As Bitmap = {My.Resources.transaction_button_1, My.Resources.transaction_button_2, My.Resources.transaction_button_3, My.Resources.transaction_button_4, My.Resources.transaction_button_5}
        AnimateTransactionStep = (AnimateTransactionStep + 1) Mod frames.Length
        Dim size As Integer = btntransact.Height / 100 * 85
        btntransact.Image = New Bitmap(frames(AnimateTransactionStep), size, size)
    End Sub

#End Region

#Region "Grid 3: Ladungsträger"

    Private Function RefreshLT(Optional ByVal SelectedKeys As List(Of Integer) = Nothing, Optional ByVal CurrentKey As Integer = 0) As Boolean
        ' The title is reset to its plain translated text; TagGroupbox marks it again after the
        ' reload. Returns the RestoreGridSelection result, or False when no database is open.
        gb_ladungstraeger.Text = ml.getML("ladungstraeger")
        Dim result As Boolean = False

        ' SelectionChanged is detached during the reload, so clearing the source, binding new data
        ' and restoring the selection do not each trigger RefreshTransactions. It is re-attached
        ' at the end even when no database is open.
        RemoveHandler grdLadungstraeger.SelectionChanged, AddressOf grdLadungstraeger_SelectionChanged
        ' Clearing the source first leaves the grid empty when no database is open.
        grdLadungstraeger.DataSource = Nothing
        If Not IsNothing(Database) Then
            LTCol.LoadAll()

            ' With True, GetLTKeysSQL returns the filter subquery regardless of what is selected,
            ' so the grid lists every carrier that passes the status, text and group filters.
            Dim LTKeys As String = GetLTKeysSQL(True)
            Dim q As String = "SELECT key, kurzbez, refno, bez1, bez2, price, weight, inaktiv, lock, image " &
                              "FROM ladungstraeger WHERE key IN (" & LTKeys & ") ORDER BY kurzbez ASC"
            Dim dt As DataTable = Database.DBSpecial.GetDataset(q, False).Tables("table")

            ' Pictures are kept apart for the row paint; the grid shows lock and inaktiv as check boxes.
            lt_images = New Dictionary(Of Integer, String)
            ' Only rows with a non-empty image string are kept, keyed by carrier key. Carriers
            ' without a picture are absent, so the row paint skips them through ContainsKey.
            For Each dr As DataRow In dt.Rows
                If dr("image").ToString <> "" Then lt_images(CInt(dr("key"))) = dr("image").ToString
            Next
            ' Clone copies only the schema. lock and inaktiv are removed and added back as Boolean
            ' so the grid shows them as check boxes. image is dropped from the grid entirely.
            ' ImportRow matches columns by name, so the moved columns still receive their values.
            Dim dtNewStructure As DataTable = dt.Clone
            dtNewStructure.Columns.Remove("image")
            dtNewStructure.Columns.Remove("lock")
            dtNewStructure.Columns.Add("lock", GetType(Boolean))
            dtNewStructure.Columns.Remove("inaktiv")
            dtNewStructure.Columns.Add("inaktiv", GetType(Boolean))
            For Each dr As DataRow In dt.Rows
                dtNewStructure.ImportRow(dr)
            Next

            With grdLadungstraeger
                ' Cells cannot be edited by the user; whole rows are selected and several rows can
                ' be selected for the menu actions.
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

                ' Headers are set after binding because the columns only exist once DataSource is
                ' assigned.
                .Columns("kurzbez").HeaderText = ml.getML("grdLTColumnKurzbez")
                .Columns("refno").HeaderText = ml.getML("grdLTColumnRefno")
                .Columns("bez1").HeaderText = ml.getML("grdLTColumnBez1")
                .Columns("bez2").HeaderText = ml.getML("grdLTColumnBez2")
                .Columns("price").HeaderText = ml.getML("grdLTColumnPrice")
                .Columns("weight").HeaderText = ml.getML("grdLTColumnWeight")
                .Columns("inaktiv").HeaderText = ml.getML("grdLTColumnInactive")
                .Columns("lock").HeaderText = ml.getML("grdLTColumnLock")

                ' The user's saved layout (see mnusavegridstate_Click) is applied after binding
                ' and headers, so it finds the final columns.
                Call mdlDataGridHelper.RestoreGridStates(grdLadungstraeger)

                ' Inactive carriers are shown in gray. The comparison with True works because
                ' inaktiv was turned into a Boolean column above.
                For r As Integer = 0 To .Rows.Count - 1
                    If .Rows(r).Cells("inaktiv").Value = True Then .Rows(r).DefaultCellStyle.ForeColor = Color.Gray
                Next
                ' Restores the previous or requested selection. Its result becomes the return
                ' value of RefreshLT.
                result = RestoreGridSelection(grdLadungstraeger, SelectedKeys, CurrentKey, "key")
                TagGroupbox("ladungstraeger")
            End With
        End If
        AddHandler grdLadungstraeger.SelectionChanged, AddressOf grdLadungstraeger_SelectionChanged
        Return result
    End Function

    ''' <summary>
    ''' Wie GetTPKeysSQL: alle gefilterten Ladungsträger als Unterabfrage, sonst die ausgewählten.
    ''' </summary>
    Private Function GetLTKeysSQL(Optional WithUnselected As Boolean = False) As String
        ' Returns one of two forms of carrier keys for an IN (…) clause. When all visible cells
        ' are selected, or WithUnselected is set, it is a subquery over every carrier passing the
        ' filters. Otherwise it is the selected keys joined by commas, e.g. "3,7,12". Any
        ' exception yields an empty string.
        Dim strLTKeys As String = ""
        Try
            ' AreAllCellsSelected(False) ignores hidden cells, so selecting everything visible
            ' counts as "all" and produces the filter subquery instead of a long key list.
            If grdLadungstraeger.AreAllCellsSelected(False) Or WithUnselected Then
                strLTKeys = "SELECT key FROM ladungstraeger WHERE killed = 0"
                ' The status checkbox has three states. Checked keeps active carriers (inaktiv =
                ' 0), Unchecked keeps inactive ones (inaktiv = 1), and Indeterminate adds no
                ' condition.
                If Not cb_ltstatus.CheckState = CheckState.Indeterminate Then
                    strLTKeys &= " AND inaktiv = " & IIf(cb_ltstatus.Checked, 0, 1)
                End If
                Dim Suchtext As String = tbFilterLT.Text
                ' The search is trimmed, lowercased and passed through SQLConform, then matched
                ' anywhere in kurzbez or refno. The search " Euro " becomes LIKE '%euro%' on both
                ' columns.
                If Not Trim(Suchtext) = "" Then
                    strLTKeys &= " AND (lower(kurzbez) LIKE '%" & SQLConform(Trim(Suchtext.ToLower)) & "%' " &
                                 " OR lower(refno) LIKE '%" & SQLConform(Trim(Suchtext.ToLower)) & "%')"
                End If
                ' SelectedItem is read late-bound through its key. Key 0 is the no-group entry and
                ' adds no condition. Any other key limits the list to carriers linked to that
                ' group in grouprelations with type 'lt'.
                If Not IsNothing(cb_groupLT.SelectedItem) Then
                    If Not cb_groupLT.SelectedItem.key = 0 Then strLTKeys &= " AND key IN (SELECT type_key AS key FROM grouprelations WHERE type = 'lt' AND group_key = " & cb_groupLT.SelectedItem.key & ")"
                End If
            Else
                strLTKeys = String.Join(",", GetSelectedKeys(grdLadungstraeger, "key").ToArray)
            End If
        Catch ex As Exception
            strLTKeys = ""
        End Try
        Return strLTKeys
    End Function

    ''' <summary>
    ''' The handler detaches itself while it works, so selection changes caused by the refresh do
    ''' not re-enter it. The partner grid is repainted so its row drawing runs again with the new
    ''' carrier selection.
    ''' </summary>
    Private Sub grdLadungstraeger_SelectionChanged(sender As Object, e As EventArgs) Handles grdLadungstraeger.SelectionChanged
        RemoveHandler grdLadungstraeger.SelectionChanged, AddressOf grdLadungstraeger_SelectionChanged
        RefreshTransactions(Nothing, 0)
        grdTauschpartner.Refresh()
        TagGroupbox("ladungstraeger")
        AddHandler grdLadungstraeger.SelectionChanged, AddressOf grdLadungstraeger_SelectionChanged
    End Sub

    Private Sub grdLadungstraeger_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdLadungstraeger.CellMouseClick
        ' Only the right button opens the row menu; left clicks keep the grid's normal selection
        ' behavior.
        If e.Button = Windows.Forms.MouseButtons.Right Then cmnu_grid2_Open(sender, e)
    End Sub

    Private Sub grdLadungstraeger_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles grdLadungstraeger.RowPostPaint
        ' Das Bild des Ladungsträgers (aus RefreshLT) klein im Zeilenkopf, Schloss und Glocke darüber
        Dim lt_key As Integer = grdLadungstraeger.Rows(e.RowIndex).Cells("key").Value
        ' The picture is decoded from Base64 and converted to an Image on every paint of the row.
        ' Using disposes it right after drawing.
        If Not IsNothing(lt_images) AndAlso lt_images.ContainsKey(lt_key) Then
            Using img As Image = New ImageConverter().ConvertFrom(Convert.FromBase64String(lt_images(lt_key)))
                ' The picture is scaled to fit at most 18 px wide and the row height minus 4,
                ' keeping its proportions. A 64×48 picture in a 22 px row gives min(18/64, 18/48)
                ' ≈ 0.281, drawn as 18×13 at x 15, two pixels below the row top.
                Dim f As Double = Math.Min(18 / img.Width, (e.RowBounds.Height - 4) / img.Height)
                e.Graphics.DrawImage(img, 15, e.RowBounds.Y + 2, CInt(img.Width * f), CInt(img.Height * f))
            End Using
        End If
        ' The lock icon is drawn at the same place as the picture, on top of it.
        If grdLadungstraeger.Rows(e.RowIndex).Cells("lock").Value = True Then
            e.Graphics.DrawImage(My.Resources.lock, 15, e.RowBounds.Y + 2)
        End If
        ' The carrier's low stock is checked against the main partner, or the one selected partner.
        Dim tp_key As Integer = 0
        ' If neither case applies (no main account and not exactly one selected partner), tp_key
        ' stays 0 and is still passed to the check.
        If Not IsNothing(Database) AndAlso Database.mainkey(0) <> 0 Then
            tp_key = Database.mainkey(0)
        ElseIf grdTauschpartner.SelectedRows.Count = 1 Then
            tp_key = grdTauschpartner.SelectedRows(0).Cells("key").Value
        End If
        ' The bell sits slightly right of and below the picture's origin, so it shows next to a
        ' lock or picture.
        If IsMeldebestandUnterschritten(tp_key, grdLadungstraeger.Rows(e.RowIndex).Cells("key").Value) Then
            e.Graphics.DrawImage(My.Resources.bell_small, 20, e.RowBounds.Y + 7)
        End If
    End Sub

    Private Sub tbFilterLT_TextChanged(sender As Object, e As EventArgs) Handles tbFilterLT.TextChanged
        ' Typing only schedules the filter; the grid reloads 500 ms after the last change.
        FilterTimer_Start(Elementtypes.lt)
    End Sub

    Private Sub cb_ltstatus_CheckStateChanged(sender As Object, e As EventArgs) Handles cb_ltstatus.CheckStateChanged
        ' Created is False while the form is still being built, so setting the initial check state
        ' does not query anything. After that the filter runs at once, without the timer.
        If Me.Created Then FilterData(Elementtypes.lt)
    End Sub

    Private Sub cb_groupLT_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_groupLT.SelectedIndexChanged
        ' In the light licence the group filter is refused. The combo is set back to its first
        ' entry with this handler detached, so the reset does not run the handler again.
        If IsNothing(Database) Then Exit Sub
        If Licence.IsVersionLight Then
            MessageBox.Show(ml.getML("message060"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            RemoveHandler cb_groupLT.SelectedIndexChanged, AddressOf cb_groupLT_SelectedIndexChanged
            cb_groupLT.SelectedIndex = 0
            AddHandler cb_groupLT.SelectedIndexChanged, AddressOf cb_groupLT_SelectedIndexChanged
        Else
            ' Only the current key is passed, with no list of selected keys, and the account list
            ' is refreshed afterwards.
            RefreshLT(, GetSelectedKeys(grdLadungstraeger, True, "key"))
            RefreshTransactions(Nothing, 0)
        End If
    End Sub

    Private Sub cb_groupLT_DropDown(sender As Object, e As EventArgs) Handles cb_groupLT.DropDown
        If IsNothing(Database) Then Exit Sub
        ' Groups are reloaded from the database each time the list opens, so groups created
        ' elsewhere appear without a full refresh.
        Database.LoadGroups(Elementtypes.lt)
        Allgemein.Fill_GroupCombo(cb_groupLT, Database.LTGruppen, AddressOf Me.cb_groupLT_SelectedIndexChanged)
    End Sub

#End Region

#Region "Kontextmenü"

    ''' <summary>
    ''' Öffnet das Zeilenmenü am Mauszeiger; die angeklickte Zeile wird ausgewählt, wenn sie es
    ''' noch nicht ist. Tag merkt sich das Grid für die Menüpunkte.
    ''' </summary>
    Private Sub cmnu_grid2_Open(sender As Object, e As DataGridViewCellMouseEventArgs)
        ' Clicks on a header row (index below 0) are ignored. A right-click on an unselected row
        ' replaces the selection with that row. A right-click inside a multi-selection keeps it,
        ' so items such as unlock act on every selected row.
        If IsNothing(Database) Then Exit Sub
        Dim grid As DataGridView = DirectCast(sender, DataGridView)
        If e.RowIndex < 0 Then Exit Sub
        If Not grid.Rows(e.RowIndex).Selected Then
            grid.ClearSelection()
            grid.Rows(e.RowIndex).Selected = True
        End If
        ' The follow-up and validation items are shown only when the menu opens from the account
        ' grid.
        Dim isKonto As Boolean = grid Is grdKonto
        mnueditwv.Visible = isKonto
        mnuvalidateadd.Visible = isKonto
        mnuvalidateremove.Visible = isKonto
        ' Tag records which grid opened the menu. mnuedit_Click, mnudocuments_Click and
        ' mnuunlock_Click compare it with each grid to decide what to act on.
        cmnu_grid2.Tag = grid
        ' The cursor's screen position is converted to grid coordinates, because Show positions
        ' the menu relative to the grid.
        cmnu_grid2.Show(grid, grid.PointToClient(Cursor.Position))
    End Sub

#End Region

#Region "Buchungen"

    ''' <summary>
    ''' Editing needs the edit/delete right for transactions. The booking is found by the kopf_key
    ''' of the account row, and a result of 0 (no row) ends here.
    ''' </summary>
    Private Sub Buchung_Edit()
        If IsNothing(Database) Then Exit Sub
        If Not CheckRight(rightGroups.rightGroupTransaction, rights.rightEditKill, True, "") Then Exit Sub

        Dim kopf_key As Integer = GetSelectedKeys(grdKonto, True, "kopf_key")
        If kopf_key = 0 Then Exit Sub

        ' The grids are refreshed only if the dialog was actually shown.
        If Buchung_Open(kopf_key) Then RefreshAll(0, 0, Nothing, 0)

        ' The document browser opens for the booking header that the dialog just handled.
        If frmBuchung.OpenDocumentAfterClose Then
            Dim fdb As New frmDocBrowser
            fdb.DocType = EnumDoctype.bewegungen
            fdb.DocKey = frmBuchung.buchung(0).kopf_key
            fdb.Show()
        End If

        ' Setting the default form instance to Nothing disposes it, so the next access creates a
        ' fresh frmBuchung with no leftover booking.
        frmBuchung.buchung = Nothing
        frmBuchung = Nothing
    End Sub

    ''' <summary>
    ''' Lädt die Buchung in frmBuchung und zeigt sie, gesperrt solange der Dialog offen ist. True,
    ''' wenn der Dialog gezeigt wurde.
    ''' </summary>
    Private Function Buchung_Open(ByVal kopf_key As Integer) As Boolean
        ' A booking is created with empty values and then loaded by its header key. The checks run
        ' in order: load failure (message023), a lock already held (message017), failure to take
        ' the lock (message018). Only when all pass is the dialog shown modally.
        frmBuchung.buchung(0) = New clsBuchung("", Date.MinValue)
        If Not frmBuchung.buchung(0).Load(kopf_key) Then
            MessageBox.Show(ml.getML("message023"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf frmBuchung.buchung(0).lock Then
            MessageBox.Show(Me, ml.getML("message017"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not frmBuchung.buchung(0).Locking(True) Then
            MessageBox.Show(ml.getML("message018"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            frmBuchung.ShowDialog(Me)
            ' The lock is released as soon as the modal dialog returns, whatever the user did in
            ' it.
            frmBuchung.buchung(0).Locking(False)
            Return True
        End If
        Return False
    End Function

#End Region

#Region "Webbestätigungen"

    ''' <summary>
    ''' Fragt die Zahl der offenen Webbestätigungen jetzt ab; nur PostgreSQL kennt sie. Nach einem
    ''' Fehler wird erst nach 10 Minuten wieder gefragt, sonst nach 60 Sekunden.
    ''' </summary>
    Private Sub WebbestZaehlerJetzt()
        ' The count is reset first, so a database that is not PostgreSQL, or a failed query, shows
        ' 0 and hides the status item.
        _webbestZaehlerWert = 0
        If Not IsNothing(Database) AndAlso Database.DBType = clsDatenbank.DBTypes.PostgreSQL Then
            Try
                ' The context is given BelegOeffnen so the import side can open a booking, and it
                ' is disposed once the count is read.
                Using kontext As New clsWebbestKontext(AddressOf BelegOeffnen)
                    _webbestZaehlerWert = PktoImport.PktoImport.OffeneBestaetigungen(kontext)
                End Using
                ' A successful query waits the normal interval before the next one, and a failed
                ' query waits the longer error interval.
                _webbestZaehlerAbstand = WebbestZaehlerAbstandTakt
            Catch
                _webbestZaehlerAbstand = WebbestZaehlerAbstandFehler
            End Try
            ' Restarting the stopwatch starts the waiting interval from now. Reset stops it, so
            ' WebbestZaehlerAnzeigen never re-queries until a PostgreSQL database is open again.
            _webbestZaehlerUhr.Restart()
        Else
            _webbestZaehlerUhr.Reset()
        End If
        WebbestZaehlerAnzeigen()
    End Sub

    Private Sub WebbestZaehlerAnzeigen()
        ' When the interval has passed, the count is queried again. That query ends by calling
        ' this method with a freshly restarted (or stopped) stopwatch, so the call does not
        ' repeat.
        If _webbestZaehlerUhr.IsRunning AndAlso _webbestZaehlerUhr.Elapsed >= _webbestZaehlerAbstand Then
            WebbestZaehlerJetzt()
            Exit Sub
        End If
        ' A count of 0 hides the status item; otherwise it shows the number and a translated
        ' tooltip built with that number.
        ss_webbest.Visible = _webbestZaehlerWert > 0
        ss_webbest.Text = CStr(_webbestZaehlerWert)
        ss_webbest.ToolTipText = ml.getML("webbest_zaehler", _webbestZaehlerWert)
    End Sub

    ''' <summary>
    ''' Öffnet eine Buchung aus der Webbestätigung in frmBuchung.
    ''' </summary>
    Private Sub BelegOeffnen(ByVal kopf_key As Long)
        ' After the booking dialog closes, the default instance is released and every grid is
        ' reloaded.
        Buchung_Open(kopf_key)
        frmBuchung = Nothing
        RefreshAll()
    End Sub

#End Region

#Region "Menü Programm"

    Private Sub mnuSetupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuSetupToolStripMenuItem.Click
        EinstellungenClient_Open()
    End Sub

    Private Sub MnutipToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MnutipToolStripMenuItem.Click
        ' Tips are counted from 1, so a stored start of 0 or less opens the first tip.
        frmTip.TipNumber = Math.Max(1, My.Settings.tipstart)
        frmTip.ShowDialog(Me)
        ' Releasing the default instance makes the next call start with a fresh tip form.
        frmTip = Nothing
    End Sub

    Private Sub MnuhelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MnuhelpToolStripMenuItem.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    ''' <summary>
    ''' Der Startbildschirm als Info; er schließt, sobald ein anderes Fenster aktiv wird.
    ''' </summary>
    Private Sub MnuinfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MnuinfoToolStripMenuItem.Click
        ' The splash screen is shown without blocking and closes when it loses activation, for
        ' example when the user clicks back into the main window.
        Dim info As New SplashScreen
        AddHandler info.Deactivate, Sub() info.Close()
        info.Show(Me)
    End Sub

    Private Sub MnuexitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MnuexitToolStripMenuItem.Click
        Me.Close()
    End Sub

#End Region

#Region "Menü Datenbank"

    Private Sub MnudbcreateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MnudbcreateToolStripMenuItem.Click
        ' Any open database is disconnected before a new one is created and connected.
        If Not IsNothing(Database) Then SetDBStatus(False)
        CreateAndConnectDB()
    End Sub

    Private Sub MnudbconnectnewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MnudbconnectnewToolStripMenuItem.Click
        ' For SQLite only a file is asked for. Other database types fill the server fields through
        ' AskServerData. Cancelling either exits before the current connection is touched.
        Dim db As clsDatenbank.DBTypes = GetDBType()
        Dim file As String = "", server As String = "", port As String = "", user As String = "", passwort As String = ""
        If db = clsDatenbank.DBTypes.SQLite Then
            dlgDBopen.FileName = ""
            dlgDBopen.Filter = "SQLite (*.db)|*.db|*.*|*.*"
            If dlgDBopen.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            file = dlgDBopen.FileName
        ElseIf Not AskServerData(file, server, port, user, passwort) Then
            Exit Sub
        End If
        ' The old connection is closed only after the new connection data has been confirmed.
        If Not IsNothing(Database) Then SetDBStatus(False)
        SetDBStatus(ConnectToDatabase(db, file, server, user, passwort, port, False))
    End Sub

    ''' <summary>
    ''' Die zuletzt geöffneten Datenbanken unter "Verbinden"
    ''' </summary>
    Private Sub MnudbconnectToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles MnudbconnectToolStripMenuItem.DropDownOpening
        ' Every entry except "connect new" is removed before the list is rebuilt. The loop runs
        ' backwards so RemoveAt does not shift entries not yet visited.
        For i As Integer = MnudbconnectToolStripMenuItem.DropDownItems.Count - 1 To 0 Step -1
            If MnudbconnectToolStripMenuItem.DropDownItems(i) IsNot MnudbconnectnewToolStripMenuItem Then MnudbconnectToolStripMenuItem.DropDownItems.RemoveAt(i)
        Next
        For Each entry As String In GetRecentDBs()
            ' The menu shows the part after the first "|". If that part contains "&", its first
            ' two pieces are joined with "@", so an entry "type|a&b" shows as "a@b".
            Dim text As String = entry.Substring(entry.IndexOf("|") + 1)
            If text.Contains("&") Then text = text.Split("&"c)(0) & "@" & text.Split("&"c)(1)
            ' A single & in menu text marks a mnemonic, so any remaining & is doubled. Tag keeps
            ' the full entry for ConnectToRecentDB.
            Dim item As New ToolStripMenuItem(text.Replace("&", "&&")) With {.Tag = entry}
            AddHandler item.Click, AddressOf RecentDB_Click
            MnudbconnectToolStripMenuItem.DropDownItems.Add(item)
        Next
    End Sub

    Private Sub RecentDB_Click(sender As Object, e As EventArgs)
        ' The current database is disconnected first, then the stored entry is connected.
        If Not IsNothing(Database) Then SetDBStatus(False)
        SetDBStatus(ConnectToRecentDB(DirectCast(sender, ToolStripMenuItem).Tag))
    End Sub

    Private Sub MnudbdisconnectToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MnudbdisconnectToolStripMenuItem.Click
        SetDBStatus(False)
    End Sub

    ''' <summary>
    ''' Meldet an derselben Datenbank neu an, mit Benutzersteuerung als ein anderer Benutzer.
    ''' </summary>
    Private Sub MnudbuserchangeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MnudbuserchangeToolStripMenuItem.Click
        If IsNothing(Database) Then Exit Sub
        ' The entry is read while still connected, so the same database can be reopened after
        ' disconnecting.
        Dim entry As String = CurrentDBEntry()
        SetDBStatus(False)
        SetDBStatus(ConnectToRecentDB(entry))
    End Sub

    ''' <summary>
    ''' Der angemeldete Benutzer bearbeitet seine eigenen Daten.
    ''' </summary>
    Private Sub MnudbusereditToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MnudbusereditToolStripMenuItem.Click
        If IsNothing(Database) Then Exit Sub
        ' Administrators get a message instead of the dialog. Everyone else also needs access to
        ' the user-data right.
        If Database.DBBenutzer.IsAdmin Then MessageBox.Show(ml.getML("message029"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
        If Not CheckRight(rightGroups.rightGroupBenutzerdaten, rights.rightAccess) Then Exit Sub

        ' The stored user is fetched from freshly loaded database settings. The dialog receives a
        ' new clsBenutzer built from that user's fields. Whether anything changed is read
        ' afterwards from tmpEinstellungen.Changed.
        frmEinstellungenDB.tmpEinstellungen = New clsEinstellungenDB
        frmEinstellungenDB.tmpEinstellungen.Load()
        Dim own As clsBenutzer = frmEinstellungenDB.tmpEinstellungen.MyBenutzer.Benutzer.GetBenutzer(Database.DBBenutzer.key)
        frmBenutzerAdd.Benutzer = New clsBenutzer(own.key, own.benutzername, own.kennwort, own.Rechtgruppe, own.Vorname, own.Nachname, own.Tel, own.Fax, own.Email, own.LockedTPKey)
        frmBenutzerAdd.ShowDialog(Me)
        If frmEinstellungenDB.tmpEinstellungen.Changed Then
            own.Update()
            ' The logged-in user object is replaced so the status bar shows the updated data.
            Database.DBBenutzer = own
            RefreshStatusBar()
        End If
        ' Both default form instances are released so the next dialog starts from scratch.
        frmBenutzerAdd = Nothing
        frmEinstellungenDB = Nothing
    End Sub

    Private Sub MnudbsetupToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MnudbsetupToolStripMenuItem1.Click
        ' The auto-sort window is closed before the setup dialog opens. Afterwards, settings and
        ' groups are reloaded and the filter fields and group combos are rebuilt before
        ' RefreshAll, because the refresh queries read them.
        If IsNothing(Database) Then MessageBox.Show(ml.getML("message054"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
        If Not CheckRight(rightGroups.rightGroupSetup, rights.rightAccess) Then Exit Sub
        frmAutoSort.CloseAutoSort()
        frmEinstellungenDB.ShowDialog(Me)
        frmEinstellungenDB = Nothing
        Database.LoadSystemSettings()
        Database.LoadGroups()
        Database.CheckDBchangeState(False)
        RebuildFilterFelder()
        LimitTPLTbyGroup()
        RefreshAll()
    End Sub

    Private Sub mnudbrefresh_Click(sender As Object, e As EventArgs) Handles mnudbrefresh.Click
        If IsNothing(Database) Then Exit Sub
        RefreshAll()
    End Sub

    Private Sub MnudbvacuumToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MnudbvacuumToolStripMenuItem.Click
        If IsNothing(Database) Then Exit Sub
        If Not CheckRight(rightGroups.rightGroupDBTools, rights.rightAccess) Then Exit Sub
        ' The connection timer is paused during the maintenance run. Re-enabling it restarts its
        ' interval.
        tmrDBcheck.Enabled = False
        Cursor = Cursors.WaitCursor
        Database.ServiceRun()
        Cursor = Cursors.Default
        tmrDBcheck.Enabled = True
        RefreshAll()
        MessageBox.Show(ml.getML("message030"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub MnudbbackupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MnudbbackupToolStripMenuItem.Click
        If IsNothing(Database) Then Exit Sub
        If Not CheckRight(rightGroups.rightGroupDBTools, rights.rightAccess) Then Exit Sub
        ' The suggested name is the short database name plus the current time as yyyyMMdd_HHmm,
        ' with the extension .backup.
        Using dlg As New SaveFileDialog With {.FileName = Database.DBNameShort & "_" & Format(Now, "yyyyMMdd_HHmm") & ".backup"}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            tmrDBcheck.Enabled = False
            Dim ok As Boolean = BackupDatabase(dlg.FileName)
            tmrDBcheck.Enabled = True
            ' The same result flag picks the message key and the icon; the file name is passed
            ' into the message.
            MessageBox.Show(ml.getML(IIf(ok, "message034", "message035"), dlg.FileName), My.Application.Info.Title, MessageBoxButtons.OK, IIf(ok, MessageBoxIcon.Information, MessageBoxIcon.Error))
        End Using
    End Sub

    ''' <summary>
    ''' Trennt die Datenbank, spielt die Sicherung ein und verbindet neu.
    ''' </summary>
    Private Sub MnudbrestoreToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MnudbrestoreToolStripMenuItem.Click
        ' The user must confirm with the database name shown. The entry is taken before
        ' disconnecting, the backup is restored while disconnected, and the same entry is
        ' reconnected whether or not the restore succeeded.
        If IsNothing(Database) Then Exit Sub
        If Not CheckRight(rightGroups.rightGroupDBTools, rights.rightAccess) Then Exit Sub
        Using dlg As New OpenFileDialog With {.Filter = "*.backup|*.backup|*.*|*.*"}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            If MessageBox.Show(ml.getML("message036", Database.DBNameShort), My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            Dim entry As String = CurrentDBEntry()
            SetDBStatus(False)
            Dim ok As Boolean = RestoreDatabase(entry, dlg.FileName)
            SetDBStatus(ConnectToRecentDB(entry))
            MessageBox.Show(ml.getML(IIf(ok, "message037", "message038"), dlg.FileName), My.Application.Info.Title, MessageBoxButtons.OK, IIf(ok, MessageBoxIcon.Information, MessageBoxIcon.Error))
        End Using
    End Sub

    Private Sub Mnudbtoolimportfromv2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Mnudbtoolimportfromv2ToolStripMenuItem.Click
        If IsNothing(Database) Then Exit Sub
        If Not CheckRight(rightGroups.rightGroupDBTools, rights.rightAccess) Then Exit Sub
        ' The import reads an .mdb file into the open database and refreshes all grids, whatever
        ' the result.
        dlgDBopen.FileName = ""
        dlgDBopen.Filter = "Access (*.mdb)|*.mdb|*.*|*.*"
        If dlgDBopen.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim ok As Boolean = ImportV2Database(dlgDBopen.FileName)
        Cursor = Cursors.Default
        MessageBox.Show(ml.getML(IIf(ok, "message039", "message040")), My.Application.Info.Title, MessageBoxButtons.OK, IIf(ok, MessageBoxIcon.Information, MessageBoxIcon.Error))
        RefreshAll()
    End Sub

    Private Sub MnuCreateDummyDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MnuCreateDummyDataToolStripMenuItem.Click
        If IsNothing(Database) Then Exit Sub
        ' Sample data is refused on a read-only database.
        If Database.DBSpecial.ISDBReadOnly Then MessageBox.Show(ml.getML("message066"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : Exit Sub
        Cursor = Cursors.WaitCursor
        CreateDummyData()
        Cursor = Cursors.Default
        RefreshAll()
    End Sub

    ''' <summary>
    ''' Lebenszeichen der Verbindung; der jüngste Client räumt tote Verbindungen ab. Mit
    ''' automatischer Aktualisierung werden Änderungen anderer Clients geladen.
    ''' </summary>
    Private Sub tmrDBcheck_Tick(sender As Object, e As EventArgs) Handles tmrDBcheck.Tick
        ' This client's own connection tick is sent first. Only the client that YoungestClient
        ' reports as youngest removes the connections listed as dead, passing 180 to KillDeadCons.
        ' The mobile, connection and follow-up counters are then refreshed for the status bar.
        If IsNothing(Database) Then Exit Sub
        Database.ConnectionTick(Database.ClientID)
        If Database.YoungestClient Then Database.KillDeadCons(Database.ConnectionsGetDead, 180)
        Database.ConnectionsGet()
        Database.RefreshCountMobileBuchungen()
        Database.RefreshCountMobileConnections()
        Database.RefreshCountWV()
        ' With automatic refresh on, the status arrows spin once and the database is checked for
        ' changes by other clients.
        If Database.AutoRefresh Then
            tmrDBrefresharrows.Start()
            Database.CheckDBchangeState(True)
        End If
        RefreshStatusBar()
    End Sub

#End Region

#Region "Statusleiste"

    Private Sub tmrDBstatusbar_Tick(sender As Object, e As EventArgs) Handles tmrDBstatusbar.Tick
        RefreshStatusBar()
    End Sub

    ''' <summary>
    ''' Flag read by the status item's Paint handler. The licence timer toggles it only for the
    ''' light licence.
    ''' </summary>
    Private LicenceTextVisible As Boolean = True

    ''' <summary>
    ''' Der Lizenztext über dem Schlüsselbild; die Light-Version blinkt.
    ''' </summary>
    Private Sub ss_register_Paint(sender As Object, e As PaintEventArgs) Handles ss_register.Paint
        If Not LicenceTextVisible Then Exit Sub
        ' The light licence shows "Light"; otherwise the licence number is drawn centered at the
        ' bottom of the item.
        Dim text As String = IIf(Licence.IsVersionLight, "Light", CStr(Licence.LicenceNo))
        TextRenderer.DrawText(e.Graphics, text, ss_register.Font, ss_register.ContentRectangle, Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.Bottom)
    End Sub

    Private Sub tmrLicenseText_Tick(sender As Object, e As EventArgs) Handles tmrLicenseText.Tick
        ' With a full licence, "Not x Or True" is always True, so the text stays visible. With the
        ' light licence it flips on each tick and invalidating repaints it, which makes the text
        ' blink.
        LicenceTextVisible = Not LicenceTextVisible Or Not Licence.IsVersionLight
        ss_register.Invalidate()
    End Sub

    Private Sub ss_LicenceNo_MouseEnter(sender As Object, e As EventArgs) Handles ss_LicenceNo.MouseEnter, ss_register.MouseEnter
        ' The licence tooltip is rebuilt on each hover, so it reflects the current licence state.
        DirectCast(sender, ToolStripItem).ToolTipText = GetLicenceInfo()
    End Sub

    Private Sub mnu_autorefresh_Click(sender As Object, e As EventArgs) Handles mnu_autorefresh.Click
        If IsNothing(Database) Then Exit Sub
        ' The status icon is updated right after AutoRefresh is toggled.
        Database.AutoRefresh = Not Database.AutoRefresh
        SetAutoRefreshIcon()
    End Sub

    ''' <summary>
    ''' Index into the four arrow frames of one spin.
    ''' </summary>
    Private RefreshArrowStep As Integer = 0

    ''' <summary>
    ''' Dreht die Pfeile der automatischen Aktualisierung einmal herum.
    ''' </summary>
    Private Sub tmrDBrefresharrows_Tick(sender As Object, e As EventArgs) Handles tmrDBrefresharrows.Tick
        ' The four frames are shown on successive ticks. When the index wraps back to 0 the timer
        ' stops and the still icon is restored. A spin therefore takes four ticks, and a restart
        ' mid-spin continues from the current frame.
        Dim arrows() As Bitmap = {My.Resources.arrow_circle_135, My.Resources.arrow_circle_225, My.Resources.arrow_circle_315, My.Resources.arrow_circle}
        ss_sbautorefresh.Image = arrows(RefreshArrowStep)
        RefreshArrowStep = (RefreshArrowStep + 1) Mod arrows.Length
        If RefreshArrowStep = 0 Then tmrDBrefresharrows.Stop() : SetAutoRefreshIcon()
    End Sub

    ''' <summary>
    ''' Ein Zeilenhinweis verschwindet nach der Wartezeit des Timers von selbst.
    ''' </summary>
    Private Sub HintDelay_Start(sender As Object, e As DataGridViewCellEventArgs) Handles grdKonto.CellMouseEnter, grdTauschpartner.CellMouseEnter, grdLadungstraeger.CellMouseEnter
        ' Stopping and starting again restarts the wait on each cell the mouse enters, so a hint
        ' disappears a fixed time after the last cell change.
        tmrHintDelay.Stop()
        tmrHintDelay.Start()
    End Sub

    Private Sub tmrHintDelay_Tick(sender As Object, e As EventArgs) Handles tmrHintDelay.Tick
        tmrHintDelay.Stop()
        ' The hint control is looked up by the name "grdToolTip" among the form's controls and
        ' disposed if present.
        If Not IsNothing(Me.Controls("grdToolTip")) Then Me.Controls("grdToolTip").Dispose()
    End Sub

#End Region

#Region "Grid-Layout"

    Private Sub cmnu_grid_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnu_grid.Opening
        ' TryCast tolerates a Tag that is not a grid. The menu is cancelled without a database,
        ' grid or data source, which is why the click handlers below can DirectCast the Tag.
        Dim grid As DataGridView = TryCast(cmnu_grid.Tag, DataGridView)
        e.Cancel = IsNothing(Database) OrElse IsNothing(grid) OrElse IsNothing(grid.DataSource)
    End Sub

    Private Sub mnusavegridstate_Click(sender As Object, e As EventArgs) Handles mnusavegridstate.Click
        Dim grid As DataGridView = DirectCast(cmnu_grid.Tag, DataGridView)
        ' Layouts are stored per grid and per user under "gridname|benutzerkey_<key>".
        ' GridStates.Init reloads them so the saved layout is used from now on.
        Database.SystemSet(grid.Name & "|benutzerkey_" & Database.DBBenutzer.key, GetGridStates(grid))
        Database.GridStates.Init()
    End Sub

    Private Sub mnuresetgridstate_Click(sender As Object, e As EventArgs) Handles mnuresetgridstate.Click
        Dim grid As DataGridView = DirectCast(cmnu_grid.Tag, DataGridView)
        ' The key is lowercased before it is compared in the DELETE. Settings and grid states are
        ' then reloaded, and RefreshAll rebuilds the grids without the saved layout.
        Database.DBSpecial.ExecuteNonQuery("DELETE FROM system WHERE key = @key", -1, False, False,
                                          New Dictionary(Of String, Object) From {{"@key", (grid.Name & "|benutzerkey_" & Database.DBBenutzer.key).ToLower}})
        Database.LoadSystemSettings()
        Database.GridStates.Init()
        RefreshAll()
    End Sub

#End Region

#Region "Tauschpartner und Ladungsträger"

    Private Sub btnTauschpartnerNew_Click(sender As Object, e As EventArgs) Handles btnTauschpartnerNew.Click, mnutpadd.Click
        Tauschpartner_New()
    End Sub

    ''' <summary>
    ''' Bearbeitet den gewählten Tauschpartner; er bleibt gesperrt, solange der Dialog offen ist.
    ''' </summary>
    Private Sub Tauschpartner_Edit(sender As Object, e As EventArgs) Handles btnTauschpartnerEdit.Click, mnutpedit.Click
        ' GetEditKey shows its own message when no database is open, the database is read-only, or
        ' the right is missing, and returns 0. The same load, lock, show and unlock order as
        ' Buchung_Open follows.
        Dim key As Integer = GetEditKey(grdTauschpartner, rightGroups.rightGroupTauschpartner)
        If key = 0 Then Exit Sub
        frmTauschpartner.TP = New clsTauschpartnerWithGroup
        If Not frmTauschpartner.TP.Load(key) Then
            MessageBox.Show(ml.getML("message023"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf frmTauschpartner.TP.lock Then
            MessageBox.Show(Me, ml.getML("message017"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not frmTauschpartner.TP.Locking(True) Then
            MessageBox.Show(ml.getML("message018"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            frmTauschpartner.ShowDialog(Me)
            frmTauschpartner.TP.Locking(False)
            ' Passing the key reselects the edited partner after the reload.
            RefreshAll(key)
        End If
        ' The partner object and default form are released on every path, including the error
        ' messages.
        frmTauschpartner.TP = Nothing
        frmTauschpartner = Nothing
    End Sub

    Private Sub btnLadungstraegerNew_Click(sender As Object, e As EventArgs) Handles btnLadungstraegerNew.Click, mnultadd.Click
        ' Creating a carrier needs an open, writable database and the create right for carriers.
        If IsNothing(Database) Then MessageBox.Show(ml.getML("message054"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
        If Database.DBSpecial.ISDBReadOnly Then MessageBox.Show(ml.getML("message066"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : Exit Sub
        If Not CheckRight(rightGroups.rightGroupPalett, rights.rightCreate) Then Exit Sub

        frmLadungstraeger.LT = New clsLadungstraegerWithGroup
        frmLadungstraeger.ShowDialog(Me)
        ' A non-zero key after the dialog means the carrier was saved. The change state is
        ' updated, and RefreshAll then selects the new carrier.
        If frmLadungstraeger.LT.key <> 0 Then
            Database.CheckDBchangeState(False)
            RefreshAll(0, frmLadungstraeger.LT.key)
        End If
        frmLadungstraeger.LT = Nothing
        frmLadungstraeger = Nothing
    End Sub

    Private Sub Ladungstraeger_Edit(sender As Object, e As EventArgs) Handles btnLadungstraegerEdit.Click, mnultedit.Click
        Dim key As Integer = GetEditKey(grdLadungstraeger, rightGroups.rightGroupPalett)
        If key = 0 Then Exit Sub
        frmLadungstraeger.LT = New clsLadungstraegerWithGroup
        If Not frmLadungstraeger.LT.Load(key) Then
            MessageBox.Show(ml.getML("message023"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf frmLadungstraeger.LT.lock Then
            MessageBox.Show(Me, ml.getML("message017"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not frmLadungstraeger.LT.Locking(True) Then
            MessageBox.Show(ml.getML("message018"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            frmLadungstraeger.ShowDialog(Me)
            frmLadungstraeger.LT.Locking(False)
            RefreshAll(0, key)
        End If
        frmLadungstraeger.LT = Nothing
        frmLadungstraeger = Nothing
    End Sub

    ''' <summary>
    ''' Der Schlüssel der aktuellen Zeile, wenn eine Datenbank offen und beschreibbar ist und das
    ''' Recht zum Bearbeiten besteht; sonst 0.
    ''' </summary>
    Private Function GetEditKey(ByVal grid As DataGridView, ByVal RightGroup As rightGroups) As Integer
        ' Each failed precondition shows its message and returns 0, which callers treat as "do
        ' nothing".
        If IsNothing(Database) Then MessageBox.Show(ml.getML("message054"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : Return 0
        If Database.DBSpecial.ISDBReadOnly Then MessageBox.Show(ml.getML("message066"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : Return 0
        If Not CheckRight(RightGroup, rights.rightEdit) Then Return 0
        ' The single key of the grid's row, or 0 when there is none.
        Return GetSelectedKeys(grid, True, "key")
    End Function

    Private Sub mnutpdocuments_Click(sender As Object, e As EventArgs) Handles mnutpdocuments.Click
        ShowDocuments(EnumDoctype.tp, GetSelectedKeys(grdTauschpartner, True, "key"))
    End Sub

    Private Sub mnultdocuments_Click(sender As Object, e As EventArgs) Handles mnultdocuments.Click
        ShowDocuments(EnumDoctype.lt, GetSelectedKeys(grdLadungstraeger, True, "key"))
    End Sub

    Private Sub ShowDocuments(ByVal DocType As EnumDoctype, ByVal Key As Integer)
        ' Nothing opens without a database or with key 0. The document browser is modeless, so
        ' several can be open at once.
        If IsNothing(Database) Or Key = 0 Then Exit Sub
        Dim fdb As New frmDocBrowser
        fdb.DocType = DocType
        fdb.DocKey = Key
        fdb.Show()
    End Sub

    ''' <summary>
    ''' Die gewählten Tauschpartner werden das Hauptkonto.
    ''' </summary>
    Private Sub btnmakemain_Click(sender As Object, e As EventArgs) Handles btnmakemain.Click
        ' Every selected partner goes into mainkey. Buchung_New accepts exactly one main key, so
        ' selecting two partners here later makes booking show message047.
        If IsNothing(Database) Then MessageBox.Show(ml.getML("message054"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
        If Database.DBBenutzer.LockedTPKey > 0 Then Exit Sub
        Dim keys As List(Of Integer) = GetSelectedKeys(grdTauschpartner, "key")
        If keys.Count = 0 Then Exit Sub
        Database.mainkey = keys
        RefreshAll()
    End Sub

    ''' <summary>
    ''' Der Standard-Hauptpartner (frmTauschpartner) wird das Hauptkonto.
    ''' </summary>
    Private Sub btnmakestandardmain_Click(sender As Object, e As EventArgs) Handles btnmakestandardmain.Click
        If IsNothing(Database) Then Exit Sub
        ' Nothing happens for a user bound to a partner, or when no standard main partner is set.
        If Database.DBBenutzer.LockedTPKey > 0 Or Database.standardmainkey = 0 Then Exit Sub
        Database.mainkey = New List(Of Integer) From {Database.standardmainkey}
        RefreshAll()
    End Sub

    Private Sub btnerasetpfilter_Click(sender As Object, e As EventArgs) Handles btnerasetpfilter.Click
        ' Clearing raises TextChanged, which schedules the partner filter through the timer.
        tbFilterTP.Clear()
    End Sub

    Private Sub btnerasetpgroupfilter_Click(sender As Object, e As EventArgs) Handles btnerasetpgroupfilter.Click
        ' The first entry is the no-group entry. Selecting it raises the combo's
        ' SelectedIndexChanged.
        If cb_groupTP.Items.Count > 0 Then cb_groupTP.SelectedIndex = 0
    End Sub

    Private Sub btneraseltfilter_Click(sender As Object, e As EventArgs) Handles btneraseltfilter.Click
        tbFilterLT.Clear()
    End Sub

    Private Sub btneraseltgroupfilter_Click(sender As Object, e As EventArgs) Handles btneraseltgroupfilter.Click
        ' For the carrier combo this runs cb_groupLT_SelectedIndexChanged, which reloads the grid
        ' and the account list.
        If cb_groupLT.Items.Count > 0 Then cb_groupLT.SelectedIndex = 0
    End Sub

    Private Sub mnuchainadd_Click(sender As Object, e As EventArgs) Handles mnuchainadd.Click
        If IsNothing(Database) Then Exit Sub
        SetChainTP(True)
    End Sub

    Private Sub mnuchainerase_Click(sender As Object, e As EventArgs) Handles mnuchainerase.Click
        If IsNothing(Database) Then Exit Sub
        SetChainTP(False)
    End Sub

#End Region

#Region "Buchen"

    ''' <summary>
    ''' Mit Umschalt wird der gewählte Partner Kettenpartner, mit Strg wird die Kette gelöst,
    ''' sonst wird gebucht.
    ''' </summary>
    Private Sub btntransact_Click(sender As Object, e As EventArgs) Handles btntransact.Click
        If IsNothing(Database) Then Exit Sub
        ' Shift is tested first, so Shift+Ctrl sets the chain partner. ModifierKeys is read at
        ' click time, so the keys must be held while clicking.
        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
            SetChainTP(True)
        ElseIf (Control.ModifierKeys And Keys.Control) = Keys.Control Then
            SetChainTP(False)
        Else
            Buchung_New()
        End If
    End Sub

    Private Sub mnubewbuchung_Click(sender As Object, e As EventArgs) Handles mnubewbuchung.Click
        Buchung_New()
    End Sub

    ''' <summary>
    ''' Neue Buchung zwischen dem Hauptkonto und dem gewählten Tauschpartner; mit Kettenpartner
    ''' folgt die Buchung zwischen Hauptkonto und Kettenpartner.
    ''' </summary>
    Private Sub Buchung_New()
        ' Booking needs an open, writable database and the create right for transactions.
        If IsNothing(Database) Then MessageBox.Show(ml.getML("message054"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
        If Database.DBSpecial.ISDBReadOnly Then MessageBox.Show(ml.getML("message066"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : Exit Sub
        If Not CheckRight(rightGroups.rightGroupTransaction, rights.rightCreate) Then Exit Sub
        Dim tp As List(Of Integer) = GetSelectedKeys(grdTauschpartner, "key")
        ' Booking requires exactly one non-zero main key and exactly one selected partner that
        ' differs from it. With mainkey {4} and partner 4 selected, message047 is shown and
        ' nothing is booked.
        If Database.mainkey.Count <> 1 OrElse Database.mainkey(0) = 0 OrElse tp.Count <> 1 OrElse tp(0) = Database.mainkey(0) Then
            MessageBox.Show(ml.getML("message047"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The setting value "1" makes both bookings be created without a time of day.
        Dim ohneZeit As Boolean = Database.SettingsGetString("BuchungOhneZeit") = "1"
        frmBuchung.buchung(0) = New clsBuchung(Database.mainkey(0), tp(0), Now, ohneZeit)
        ' A second booking against the chain partner is added only when a chain partner is set and
        ' differs from the selected partner. With main 4, selected 9 and chain 12, the bookings
        ' are 4↔9 and 4↔12; with chain 9 only 4↔9 is created.
        If Database.ChainKey <> 0 And Database.ChainKey <> tp(0) Then frmBuchung.buchung(1) = New clsBuchung(Database.mainkey(0), Database.ChainKey, Now, ohneZeit)
        frmBuchung.ShowDialog(Me)
        ' The header key is read before the bookings are cleared below, so the document browser
        ' can still open it.
        Dim kopf_key As Integer = frmBuchung.buchung(0).kopf_key
        ' The grids are reloaded only if the dialog reports a completed booking.
        If frmBuchung.BuchungDone Then RefreshAll(0, 0, Nothing, 0)
        If frmBuchung.OpenDocumentAfterClose Then ShowDocuments(EnumDoctype.bewegungen, kopf_key)
        frmBuchung.buchung = Nothing
        frmBuchung = Nothing
    End Sub

    Private Sub mnubewedit_Click(sender As Object, e As EventArgs) Handles mnubewedit.Click
        Buchung_Edit()
    End Sub

    ''' <summary>
    ''' Bearbeiten im Zeilenmenü gilt dem Grid, das es geöffnet hat.
    ''' </summary>
    Private Sub mnuedit_Click(sender As Object, e As EventArgs) Handles mnuedit.Click
        ' The row menu's Tag decides which editor opens.
        If cmnu_grid2.Tag Is grdKonto Then
            Buchung_Edit()
        ElseIf cmnu_grid2.Tag Is grdTauschpartner Then
            Tauschpartner_Edit(sender, e)
        ElseIf cmnu_grid2.Tag Is grdLadungstraeger Then
            Ladungstraeger_Edit(sender, e)
        End If
    End Sub

    Private Sub mnueditwv_Click(sender As Object, e As EventArgs) Handles mnubeweditwv.Click, mnueditwv.Click
        EditWiedervorlage()
    End Sub

    Private Sub MnuopenwvToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MnuopenwvToolStripMenuItem.Click
        If IsNothing(Database) Then Exit Sub
        ' The follow-up dialog is modal, and its default instance is released afterwards.
        frmWiedervorlage.ShowDialog(Me)
        frmWiedervorlage = Nothing
    End Sub

    Private Sub mnubewdocuments_Click(sender As Object, e As EventArgs) Handles mnubewdocuments.Click
        ShowDocuments(EnumDoctype.bewegungen, GetSelectedKeys(grdKonto, True, "kopf_key"))
    End Sub

    Private Sub mnudocuments_Click(sender As Object, e As EventArgs) Handles mnudocuments.Click
        If cmnu_grid2.Tag Is grdKonto Then
            ShowDocuments(EnumDoctype.bewegungen, GetSelectedKeys(grdKonto, True, "kopf_key"))
        ElseIf cmnu_grid2.Tag Is grdTauschpartner Then
            ShowDocuments(EnumDoctype.tp, GetSelectedKeys(grdTauschpartner, True, "key"))
        ElseIf cmnu_grid2.Tag Is grdLadungstraeger Then
            ShowDocuments(EnumDoctype.lt, GetSelectedKeys(grdLadungstraeger, True, "key"))
        End If
    End Sub

    Private Sub mnuvalidateadd_Click(sender As Object, e As EventArgs) Handles mnubewvalidateadd.Click, mnuvalidateadd.Click
        If IsNothing(Database) Then Exit Sub
        If Not CheckRight(rightGroups.rightGroupValidate, rights.rightCreate) Then Exit Sub
        ' Validation works on movement keys ("key"), not header keys. The same keys are passed to
        ' RefreshAll, so the validated rows stay selected.
        Dim keys As List(Of Integer) = GetSelectedKeys(grdKonto, "key")
        If keys.Count = 0 Then Exit Sub
        frmValidate.valid = New clsValidate
        frmValidate.bewegung_keys = keys
        frmValidate.ShowDialog(Me)
        frmValidate = Nothing
        RefreshAll(0, 0, keys, 0)
    End Sub

    Private Sub mnuvalidateremove_Click(sender As Object, e As EventArgs) Handles mnubewvalidateremove.Click, mnuvalidateremove.Click
        If IsNothing(Database) Then Exit Sub
        If Not CheckRight(rightGroups.rightGroupValidate, rights.rightKill) Then Exit Sub
        ' Removal runs only if the selection contains at least one validated movement.
        If Not IsValidatedBewegungInSelection() Then Exit Sub
        Dim keys As List(Of Integer) = GetSelectedKeys(grdKonto, "key")
        ' A new clsValidate has key 0, which removes the validation.
        Call New clsValidate().ValidateBewegungen(keys)
        ' The same movement keys are reselected after the reload.
        RefreshAll(0, 0, keys, 0)
    End Sub

    ''' <summary>
    ''' Hebt die Sperre der gewählten Zeilen des Grids auf, das das Zeilenmenü geöffnet hat.
    ''' </summary>
    Private Sub mnuunlock_Click(sender As Object, e As EventArgs) Handles mnuunlock.Click
        If IsNothing(Database) Then Exit Sub
        If Not CheckRight(rightGroups.rightGroupDBlocking, rights.rightAccess) Then Exit Sub
        If cmnu_grid2.Tag Is grdKonto Then
            ' Several account rows can share a header, so their kopf_keys are made distinct before
            ' unlocking; rows with headers 5, 5, 8 unlock {5, 8}. Partner and carrier keys are
            ' already one per row.
            Database.LockRecord("bewegungen_kopf", GetSelectedKeys(grdKonto, "kopf_key").Distinct.ToList, False)
        ElseIf cmnu_grid2.Tag Is grdTauschpartner Then
            Database.LockRecord("tauschpartner", GetSelectedKeys(grdTauschpartner, "key"), False)
        ElseIf cmnu_grid2.Tag Is grdLadungstraeger Then
            Database.LockRecord("ladungstraeger", GetSelectedKeys(grdLadungstraeger, "key"), False)
        End If
        RefreshAll()
    End Sub

    Private Sub MnumobileimportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MnumobileimportToolStripMenuItem.Click
        If IsNothing(Database) Then Exit Sub
        If Not CheckRight(rightGroups.rightGroupMobileImport, rights.rightAccess) Then Exit Sub
        ' The import fills imported by reference. A failure shows a warning and opens the mobile
        ' log. Either way the mobile counter, status bar and grids are refreshed.
        Dim imported As Long = 0
        If Not ImportMobileBuchungen(imported) Then
            MessageBox.Show(ml.getML("message044"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            OpenMobileLog()
        Else
            MessageBox.Show(ml.getML("message045", imported), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Database.RefreshCountMobileBuchungen()
        RefreshStatusBar()
        RefreshAll()
    End Sub

#End Region

#Region "Auswertungen"

    Private Sub CallanalysisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CallanalysisToolStripMenuItem.Click
        If IsNothing(Database) Then MessageBox.Show(ml.getML("message054"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
        ' With the last-report option checked, the last used report name is passed; otherwise an
        ' empty name is passed.
        Auswertung(False, False, IIf(UseLastReport, LastUsedReport, ""))
    End Sub

    Private Sub EditanalysisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditanalysisToolStripMenuItem.Click
        If IsNothing(Database) Then MessageBox.Show(ml.getML("message054"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
        Auswertung(True, False)
    End Sub

    Private Sub CreateanalysisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateanalysisToolStripMenuItem.Click
        If IsNothing(Database) Then MessageBox.Show(ml.getML("message054"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
        Auswertung(True, True)
    End Sub

    Private Sub SeperatetpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SeperatetpToolStripMenuItem.Click
        ' The menu item's checked state is copied into SeperateTPforReport, where the reports read
        ' it.
        SeperateTPforReport = SeperatetpToolStripMenuItem.Checked
    End Sub

    Private Sub DefaultanalysisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DefaultanalysisToolStripMenuItem.Click
        ' The menu item's checked state is copied into UseLastReport, which
        ' CallanalysisToolStripMenuItem_Click reads.
        UseLastReport = DefaultanalysisToolStripMenuItem.Checked
    End Sub

    ''' <summary>
    ''' Das Ziel der Auswertung je Benutzer (Setting analymode), das Auswertung liest: Druck,
    ''' Vorschau, E-Mail oder E-Mail über Outlook.
    ''' </summary>
    Private Sub TargetanalysisToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles TargetanalysisToolStripMenuItem.DropDownOpening
        ' The list is rebuilt on every opening from the user's stored mode.
        TargetanalysisToolStripMenuItem.DropDownItems.Clear()
        If IsNothing(Database) Then Exit Sub
        Dim mode As String = Database.SettingsGetString("analymode|benutzerkey_" & Database.DBBenutzer.key)
        For Each m As String In {"analymode_print", "analymode_preview", "analymode_email", "analymode_email_office"}
            ' And binds tighter than Or, so an item is checked when it equals the stored mode.
            ' Print is also checked when the stored value does not start with "analymode_", which
            ' makes print the default.
            Dim item As New ToolStripMenuItem(ml.getML(m)) With {.Name = m, .Checked = (m = mode Or (m = "analymode_print" And Not mode.StartsWith("analymode_")))}
            ' A click stores the item's Name for this user, and the next opening shows that item
            ' checked.
            AddHandler item.Click, Sub(s, a) Database.SystemSet("analymode|benutzerkey_" & Database.DBBenutzer.key, DirectCast(s, ToolStripMenuItem).Name)
            TargetanalysisToolStripMenuItem.DropDownItems.Add(item)
        Next
    End Sub

    Private Sub MnuautosortToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MnuautosortToolStripMenuItem.Click
        If IsNothing(Database) Then MessageBox.Show(ml.getML("message054"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
        ' Only one auto-sort window is kept: an open one is brought to the front instead of
        ' creating another.
        If frmAutoSort.IsAutoSortOpen Then
            frmAutoSort.BringAutoSortToFront()
        Else
            Call New frmAutoSort().Show()
        End If
    End Sub

#End Region

#Region "Webbestätigungen und Plug-ins"

    ''' <summary>
    ''' Webbestätigungen gibt es nur mit PostgreSQL; sonst erklärt frmWebbestInfo den Weg dahin.
    ''' </summary>
    Private Sub webbest_menu_Click(sender As Object, e As EventArgs) Handles webbest_menu.Click
        If IsNothing(Database) Then Exit Sub
        StartImport(New PktoImport.Vorschau.ImportVorschau)
        ' The counter is queried again as soon as the import returns, so the status bar shows the
        ' new number at once.
        WebbestZaehlerJetzt()
    End Sub

    Private Sub MnuloadpluginToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MnuloadpluginToolStripMenuItem.Click
        Using dlg As New OpenFileDialog With {.Filter = "Plug-in (*.dll)|*.dll|*.*|*.*"}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            ' Zero covers both a file without plug-in classes and a file that failed to load; both
            ' show message046 with the file name.
            If LoadPlugins(dlg.FileName) = 0 Then
                MessageBox.Show(ml.getML("message046", dlg.FileName), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Lädt die Klassen einer Assembly, die den Plug-in-Vertrag erfüllen, als Einträge unter
    ''' Erweiterungen. Gibt ihre Zahl zurück; 0 für eine Datei ohne Plug-in.
    ''' </summary>
    Friend Function LoadPlugins(ByVal File As String) As Integer
        Dim count As Integer = 0
        Try
            ' Every type in the assembly is checked. Only concrete classes that implement the
            ' import plug-in interface are created, through their parameterless constructor. Any
            ' exception while loading or creating ends the scan with 0.
            For Each t As Type In Reflection.Assembly.LoadFrom(File).GetTypes()
                If GetType(Norbenex.ImportPluginInterface.IImportPlugin).IsAssignableFrom(t) AndAlso t.IsClass AndAlso Not t.IsAbstract Then
                    Dim plugin As Norbenex.ImportPluginInterface.IImportPlugin = Activator.CreateInstance(t)
                    ' The plug-in instance is kept in Tag, where Plugin_Click reads it back. The
                    ' menu text comes from the plug-in's Name.
                    Dim item As New ToolStripMenuItem(plugin.Name) With {.Tag = plugin}
                    AddHandler item.Click, AddressOf Plugin_Click
                    MnuPluginToolStripMenuItem.DropDownItems.Add(item)
                    count += 1
                End If
            Next
        Catch
            Return 0
        End Try
        Return count
    End Function

    Private Sub Plugin_Click(sender As Object, e As EventArgs)
        If IsNothing(Database) Then Exit Sub
        ' The Tag holds the plug-in stored by LoadPlugins, and it is passed on to StartImport.
        StartImport(DirectCast(sender, ToolStripMenuItem).Tag)
    End Sub

    ''' <summary>
    ''' Startet ein Import-Plug-in mit dem Importkontext; ohne PostgreSQL zeigt frmWebbestInfo den
    ''' Hinweis darauf.
    ''' </summary>
    Private Sub StartImport(ByVal Plugin As Norbenex.ImportPluginInterface.IImportPlugin)
        ' The info dialog opens with True and is disposed by Using. No plug-in is started unless
        ' the database is PostgreSQL.
        If Database.DBType <> clsDatenbank.DBTypes.PostgreSQL Then
            Using info As New frmWebbestInfo(True)
                info.ShowDialog(Me)
            End Using
            Exit Sub
        End If
        Using kontext As New clsWebbestKontext(AddressOf BelegOeffnen)
            ' The plug-in gets the import context and this form as owner. The context is disposed
            ' as soon as Starte returns.
            Plugin.Starte(kontext, Me)
        End Using
    End Sub

#End Region

End Class
