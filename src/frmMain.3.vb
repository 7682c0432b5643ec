' Rebuilds the account view of the main form from the selected exchange partners and load
' carriers. RefreshTransactions clears every grid and summary tab, derives key lists and SQL
' through mdlSQL, and passes four statements to GetKontoTables. GetKontoTables runs each statement
' and hands the result to FillKonto, FillKontoSumme, FillKontoSummebefore and
' FillKontoSummebetween; the last three share SetSumColumns for headers and number formats. The
' before and between tab pages are removed at the start of each refresh and added back by their
' fill methods, so that order of calls matters. Event handlers on grdKonto format timestamp
' columns, paint lock and follow-up markers, and open the context menu or the booking editor.
Imports System.ComponentModel
Imports System.Runtime.InteropServices


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Methoden"


    ' *************************
    ' Sub : RefreshTransactions
    ' Parameter: int[] SelectedKeys (optional): in diesem Grid ausgewählte Datensätze
    ' Beschreibung : Führt die Abfrage durch und zeigt die Daten im übergeordneten grid grdKonto an
    '                und zeigt die Daten in der Summenübersicht
    '
    Private Sub RefreshTransactions(Optional ByVal SelectedKeys As List(Of Integer) = Nothing, Optional ByVal CurrentKey As Integer = 0)

        gb_konto.Text = ml.getML("konto")

        'Grid Konto leeren
        lblKontoInfo.Text = ""
        ' All grids, the info label and the summary captions are cleared before any early exit
        ' below. A refresh that stops because there is no database, an empty selection grid or an
        ' empty key fragment therefore leaves an empty view, not the previous account's data.
        grdKonto.DataSource = Nothing
        grdKontoSumme.DataSource = Nothing

        'summen grids löschen
        grdKontosummebefore.DataSource = Nothing
        grdKontosummebetween.DataSource = Nothing

        'Summe-tabpage besonders behandeln/leeren
        tabSumgrids.TabPages("Summe").Text = ""
        ' The Summe page stays in the tab control and is only blanked; FillKontoSumme sets its
        ' caption and icon again.
        tabSumgrids.TabPages("Summe").ImageKey = Nothing

        'Tabpages löschen
        If tabSumgrids.TabPages.ContainsKey("Summebefore") Then
            ' Each page is looked up by key first, so Remove only runs while the page is shown.
            ' The page objects themselves are kept in Summebefore and Summebetween, so the fill
            ' methods can add them again.
            tabSumgrids.TabPages.Remove(Summebefore)
        End If
        If tabSumgrids.TabPages.ContainsKey("Summebetween") Then
            tabSumgrids.TabPages.Remove(Summebetween)
        End If

        If IsNothing(Database) Then Exit Sub

        ' Without rows in either selection grid there is nothing to build the key fragments from.
        If grdTauschpartner.Rows.Count = 0 Then Exit Sub
        If grdLadungstraeger.Rows.Count = 0 Then Exit Sub

        Dim strSQL As String = ""
        Dim strSQLSaldo As String = ""
        Dim strSQLSaldoBefore As String = ""
        Dim strSQLSaldoBetween As String = ""

        ' stmTP is the SQL fragment for the partner side and lstSelectedTP holds the selected
        ' partner keys from the grid's key column. Both may be replaced below when no main key is
        ' set.
        Dim stmTP As String = GetTPKeysSQL(False)
        Dim lstSelectedTP As List(Of Integer) = mdlDataGridHelper.GetSelectedKeys(grdTauschpartner, "key")
        Dim stmLT As String = GetLTKeysSQL()

        ' If either fragment is empty the method ends here. At that point the timer is not yet
        ' paused and the cursor not yet changed, so nothing needs restoring.
        If stmTP = "" Or stmLT = "" Then Exit Sub
        ' The previous timer state is saved, so the end of the method restores it rather than
        ' always re-enabling the timer.
        Dim tmrState As Boolean = tmrDBcheck.Enabled
        tmrDBcheck.Enabled = False

        Cursor = Cursors.WaitCursor

        '
        ' Grid mit selektierten Daten füllen
        '
        Dim stmMainKey As String
        Dim lstMainkey As List(Of Integer)

        ' Index 0 is read unconditionally, so mainkey must hold at least one element. A nonzero
        ' first key shows the account of those main keys against the selected partners. Otherwise
        ' the selected partners become the main side and the counterpart side widens to all
        ' partners through GetTPKeysSQL(True) and GetAllKeys.
        If Database.mainkey(0) <> 0 Then
            stmMainKey = String.Join(",", Database.mainkey)
            lstMainkey = Database.mainkey
        Else
            stmTP = GetTPKeysSQL(True)
            lstSelectedTP = mdlDataGridHelper.GetAllKeys(grdTauschpartner, "key")
            stmMainKey = GetTPKeysSQL(False)
            lstMainkey = mdlDataGridHelper.GetSelectedKeys(grdTauschpartner, "key")
        End If


        'KontoInfo erzeugen und anzeigen
        Dim KontoInfo As String = ""
        ' A fragment containing SELECT is a subquery rather than a literal key list, so the label
        ' shows an asterisk instead of names. Example: main keys [3] and selected partners [4, 8]
        ' give "kurzbez of 3  < | >  kurzbez of 4, kurzbez of 8".
        If stmMainKey.ToUpper.Contains("SELECT") Then
            KontoInfo &= " *"
        Else
            KontoInfo &= GetTPInfo(lstMainkey)
        End If

        If stmTP.ToUpper.Contains("SELECT") Then
            KontoInfo &= "  < | >  " & " * "
        Else
            KontoInfo &= "  < | >  "
            KontoInfo &= GetTPInfo(lstSelectedTP)
        End If

        ' Ampersands are doubled because a Windows Forms label treats a single & as a mnemonic
        ' prefix and would hide it.
        lblKontoInfo.Text = KontoInfo.Replace("&", "&&")

        'Allgemeine Abfrage erfassen
        strSQL = mdlSQL.GetKontoSQL(stmMainKey, stmTP, stmLT)

        'Saldo
        Dim active As Boolean = False
        ' active becomes True only when all of these hold: the user has stock access, exactly one
        ' nonzero main key is set, the evaluation runs against all partners and no filter fields
        ' are set. What the flag changes in the query is decided inside GetKontoSaldoSQL.
        If CheckRight(rightGroups.rightGroupStock, rights.rightAccess) Then
            If Database.mainkey.Count = 1 Then
                If IsAuswertungGegenAlleTP(stmTP) = True And Database.mainkey(0) <> 0 Then
                    If Database.KontoFilter.GetFilterfelderSQL = "" Then
                        active = True
                    End If
                End If
            End If
        End If
        strSQLSaldo = mdlSQL.GetKontoSaldoSQL(stmMainKey, stmTP, stmLT, Database.KontoFilter.GetFilterfelderSQL, Database.KontoFilter.GetFilterDatumBis, active)
        ' The before and between statements are built only while the from-date filter is active.
        ' Otherwise they stay empty strings and are still passed to GetKontoTables.
        If Database.KontoFilter.IsFilterFieldActive(FilterFelder.abdatum) Then
            strSQLSaldoBefore = mdlSQL.GetKontoSaldoSQL(stmMainKey, stmTP, stmLT, Database.KontoFilter.GetFilterfelderSQL, Database.KontoFilter.GetFilterDatumBefore, False)
            ' The from-date and to-date fragments are concatenated into one date argument, so the
            ' between total covers the range from the from-date up to the to-date.
            strSQLSaldoBetween = mdlSQL.GetKontoSaldoSQL(stmMainKey, stmTP, stmLT, Database.KontoFilter.GetFilterfelderSQL, Database.KontoFilter.GetFilterDatumAb & Database.KontoFilter.GetFilterDatumBis, False)
        End If

        ' All four queries run before RestoreGridSelection, which needs grdKonto bound to the new
        ' table to find the saved keys again.
        GetKontoTables(strSQL, strSQLSaldo, strSQLSaldoBefore, strSQLSaldoBetween)

        ' Laden des Meldebestandes
        RefreshMeldebestand()

        '
        ' Tabellen anzeigen
        '
        RestoreGridSelection(grdKonto, SelectedKeys, CurrentKey, "key")

        TagGroupbox("konto")

        Cursor = Cursors.Arrow

        ' The timer is restored only after every query and grid update, so the database check
        ' never runs in the middle of a refresh.
        tmrDBcheck.Enabled = tmrState
    End Sub

    ''' <summary>
    ''' Builds a comma-separated list of partner short names by looking up each key in TPCol. A
    ''' lookup that returns Nothing appears as "???", and an empty key list gives an empty string.
    ''' </summary>
    Private Function GetTPInfo(keys As List(Of Integer)) As String
        Dim strInfo As String = ""

        For i As Long = 0 To keys.Count - 1
            Dim TP As clsTauschpartner = TPCol.Item(keys(i))
            If strInfo <> "" Then strInfo &= ", "
            strInfo &= If(IsNothing(TP), "???", TP.kurzbez)
            TP = Nothing
        Next

        Return strInfo
    End Function


    ' *************************
    ' Sub : GetKontoTable
    ' Parameter: 4x SQL Statement
    ' Beschreibung : Führt die SQL Statements durch
    '                und zeigt die Daten eins im übergeordneten grid grdKonto an
    '                und zeigt die Daten in der Summenübersicht
    '
    Private Sub GetKontoTables(stmKonto As String, stmKontoSumme As String, stmKontoSummebefore As String, stmKontoSummebetween As String)

        Dim dt1 As DateTime = Now
        Dim dt2 As DateTime = Now

        '
        ' Übergeordnetes Kontoblatt
        '-------------------------------------------------------
        Dim ds As DataSet
        Dim dt As DataTable

        ' Each statement runs through DBSpecial.GetDataset and its result is read from the table
        ' named "table". If no table has that name, Tables returns Nothing and the fill method
        ' exits without touching its grid.
        ds = Database.DBSpecial.GetDataset(stmKonto, True)
        dt = ds.Tables("table")

        fillKonto(dt)
        dt2 = Now

        '
        ' Summen Eingang, Ausgang und Saldo. Daten aus Tabelle "Konto" berücksichtigt Filter
        '-------------------------------------------------------
        ds = Database.DBSpecial.GetDataset(stmKontoSumme, True)
        ' ds and dt are reused for each of the four queries; each fill method receives the table
        ' from the query just before it.
        dt = ds.Tables("table")

        fillKontoSumme(dt)
        dt2 = Now

        '
        ' Summen VORHER
        '-------------------------------------------------------
        ds = Database.DBSpecial.GetDataset(stmKontoSummebefore, True)
        ' The before and between pages appear only if these queries yield a table, because the
        ' fill methods add the pages back.
        dt = ds.Tables("table")

        fillKontoSummebefore(dt)
        dt2 = Now

        '
        ' Summen ZWISCHEN
        '-------------------------------------------------------
        ds = Database.DBSpecial.GetDataset(stmKontoSummebetween, True)
        dt = ds.Tables("table")

        fillKontoSummebetween(dt)

    End Sub


    ''' <summary>
    ''' Binds the posting table to grdKonto after retyping two columns as Boolean, then localizes
    ''' the headers, sets number formats and hides the bookkeeping columns.
    ''' </summary>
    Private Sub FillKonto(ByVal dt As DataTable)

        If IsNothing(dt) Then Exit Sub

        Dim dt1 As DateTime = Now
        Dim cellStyle As DataGridViewCellStyle = New DataGridViewCellStyle()
        cellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        cellStyle.Format = "n2"

        Dim cellStyleKey As DataGridViewCellStyle = New DataGridViewCellStyle()
        cellStyleKey.Alignment = DataGridViewContentAlignment.MiddleRight
        ' Right-aligned n0 shows counts as whole numbers with group separators, for example 1234
        ' as 1,234 under an English culture.
        cellStyleKey.Format = "n0"

        ' Clone copies only the schema, so column types can be changed before any rows exist; a
        ' column's data type cannot be changed once the table holds data.
        Dim dt_tmp As System.Data.DataTable = dt.Clone

        ' hasSignatur
        dt_tmp.Columns.RemoveAt(dt_tmp.Columns.IndexOf("hassignatur"))
        ' The column is removed and added again as Boolean, which places it at the end of the
        ' table. The imported values are converted to Boolean, so the grid shows a check box
        ' column.
        dt_tmp.Columns.Add("hassignatur", Type.GetType("System.Boolean"))

        ' lock
        dt_tmp.Columns.RemoveAt(dt_tmp.Columns.IndexOf("lock"))
        dt_tmp.Columns.Add("lock", Type.GetType("System.Boolean"))

        ' Rows are copied one at a time into the retyped clone; the query's own table stays
        ' unchanged.
        For Each row As System.Data.DataRow In dt.Rows
            dt_tmp.ImportRow(row)
        Next

        With grdKonto
            ' Binding generates the grid columns that the code below looks up by name, so the
            ' query must return every column named here.
            .DataSource = dt_tmp
            ' EditProgrammatically keeps the cells closed to user editing while code can still
            ' start edits.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect    ' Wählt ganze Zeile aus
            .AllowUserToAddRows = False  ' User kann keine Zeile einfügen
            .AllowUserToDeleteRows = False  ' User kann keine Zeile löschen
            .AllowUserToOrderColumns = True
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .MultiSelect = True
            .RowHeadersVisible = True
            .RowHeadersWidth = 35
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .ShowCellToolTips = True

            Dim column_name As String
            Dim i As Integer = 0

            ' Name der Spalte für die Anzeige anpassen
            ' und gleich die richtige Reihenfolge festlegen
            .Columns.Item(.Columns("tp_kurzbez").Index).HeaderText = ml.getML("grdKontoColumnTauschpartner")
            .Columns.Item(.Columns("tp_refno").Index).HeaderText = ml.getML("grdKontoColumnTPRefno")
            .Columns.Item(.Columns("tp_bez1").Index).HeaderText = ml.getML("grdKontoColumnTP_bez1")
            .Columns.Item(.Columns("tp_bez2").Index).HeaderText = ml.getML("grdKontoColumnTP_bez2")
            .Columns.Item(.Columns("tp_strasse").Index).HeaderText = ml.getML("grdKontoColumnTP_strasse")
            .Columns.Item(.Columns("tp_land").Index).HeaderText = ml.getML("grdKontoColumnTP_land")
            .Columns.Item(.Columns("tp_plz").Index).HeaderText = ml.getML("grdKontoColumnTP_plz")
            .Columns.Item(.Columns("tp_ort").Index).HeaderText = ml.getML("grdKontoColumnTP_ort")
            ' The four counter columns get the whole-number style. The other columns keep the
            ' default format, and the timestamps are formatted in CellFormatting.
            .Columns.Item(.Columns("Eingang").Index).HeaderText = ml.getML("grdKontoColumnltinput")
            .Columns.Item(.Columns("Eingang").Index).DefaultCellStyle = cellStyleKey
            .Columns.Item(.Columns("Ausgang").Index).HeaderText = ml.getML("grdKontoColumnltoutput")
            .Columns.Item(.Columns("Ausgang").Index).DefaultCellStyle = cellStyleKey
            .Columns.Item(.Columns("Eingang_multifaktor").Index).HeaderText = ml.getML("grdKontoColumnltfactor1")
            .Columns.Item(.Columns("Eingang_multifaktor").Index).DefaultCellStyle = cellStyleKey
            .Columns.Item(.Columns("Ausgang_multifaktor").Index).HeaderText = ml.getML("grdKontoColumnltfactor2")
            .Columns.Item(.Columns("Ausgang_multifaktor").Index).DefaultCellStyle = cellStyleKey
            .Columns.Item(.Columns("zeit").Index).HeaderText = ml.getML("grdKontoColumnDate")
            .Columns.Item(.Columns("lt_kurzbez").Index).HeaderText = ml.getML("grdKontoColumnPalett")
            .Columns.Item(.Columns("lt_refno").Index).HeaderText = ml.getML("grdKontoColumnLTRefno")
            .Columns.Item(.Columns("lt_bez1").Index).HeaderText = ml.getML("grdKontoColumnP_bez1")
            .Columns.Item(.Columns("lt_bez2").Index).HeaderText = ml.getML("grdKontoColumnP_bez2")
            .Columns.Item(.Columns("bemerkung").Index).HeaderText = ml.getML("grdKontoBemerkung")
            .Columns.Item(.Columns("text").Index).HeaderText = ml.getML("grdKontoText")
            .Columns.Item(.Columns("belegnr").Index).HeaderText = ml.getML("grdKontoBelegnr")

            ' Each of the three user fields takes its caption from the settings and falls back to
            ' the localized default name when the setting is empty.
            column_name = Database.SettingsGetString("userfield1_name")
            .Columns.Item(.Columns("userfield1").Index).HeaderText = CStr(IIf(column_name = "", ml.getML("userfield1"), column_name))

            column_name = Database.SettingsGetString("userfield2_name")
            .Columns.Item(.Columns("userfield2").Index).HeaderText = CStr(IIf(column_name = "", ml.getML("userfield2"), column_name))

            column_name = Database.SettingsGetString("userfield3_name")
            .Columns.Item(.Columns("userfield3").Index).HeaderText = CStr(IIf(column_name = "", ml.getML("userfield3"), column_name))

            .Columns.Item(.Columns("edit_user").Index).HeaderText = ml.getML("grdKontoEditUser")
            .Columns.Item(.Columns("edit_time").Index).HeaderText = ml.getML("grdKontoEditTime")
            .Columns.Item(.Columns("create_user").Index).HeaderText = ml.getML("grdKontoCreateUser")
            .Columns.Item(.Columns("create_time").Index).HeaderText = ml.getML("grdKontoCreateTime")
            .Columns.Item(.Columns("lock").Index).HeaderText = ml.getML("grdKontoColumnLock")
            .Columns.Item(.Columns("lock").Index).SortMode = DataGridViewColumnSortMode.Automatic


            .Columns.Item(.Columns("kopf_key").Index).HeaderText = ml.getML("grdKontoColumnBuchungNr")

            ' Validation and follow-up columns stay in the bound data so RowPostPaint can read
            ' them, but they are hidden and tagged no_col_menu.
            .Columns.Item(.Columns("valid_key").Index).Tag = "no_col_menu"
            .Columns.Item(.Columns("valid_key").Index).Visible = False
            .Columns.Item(.Columns("validated_create_user").Index).Tag = "no_col_menu"
            .Columns.Item(.Columns("validated_create_user").Index).Visible = False
            .Columns.Item(.Columns("validated_create_time").Index).Tag = "no_col_menu"
            .Columns.Item(.Columns("validated_create_time").Index).Visible = False
            .Columns.Item(.Columns("validated_bemerkung").Index).Tag = "no_col_menu"
            .Columns.Item(.Columns("validated_bemerkung").Index).Visible = False

            .Columns.Item(.Columns("wiedervorlage_key").Index).Tag = "no_col_menu"
            .Columns.Item(.Columns("wiedervorlage_key").Index).Visible = False
            .Columns.Item(.Columns("wiedervorlage_wvtext").Index).Tag = "no_col_menu"
            .Columns.Item(.Columns("wiedervorlage_wvtext").Index).Visible = False
            .Columns.Item(.Columns("wiedervorlage_wvdatum").Index).Tag = "no_col_menu"
            .Columns.Item(.Columns("wiedervorlage_wvdatum").Index).Visible = False

            .Columns.Item(.Columns("signaturname").Index).HeaderText = ml.getML("grdKontoSignatureName")
            .Columns.Item(.Columns("hassignatur").Index).HeaderText = ml.getML("grdKontoHasSignature")
            .Columns.Item(.Columns("hassignatur").Index).SortMode = DataGridViewColumnSortMode.Automatic

            'Spaltenbreite und Poistion wiederherstellen
            mdlDataGridHelper.RestoreGridStates(grdKonto)

            ' The saved widths and positions restored just above are applied after all defaults,
            ' so they win over the generated layout before the repaint.
            .Refresh()
        End With

    End Sub


    ' *************************
    ' Sub : FillKontoSumme
    ' Parameter: Daten über Daten
    ' Beschreibung : Füllt den SummenTabrecord
    Private Sub FillKontoSumme(ByVal dt As DataTable)

        ' With a to-date filter, the Summe caption includes that date without its time part and
        ' uses the calendar_after icon. Otherwise it shows the plain total caption with the
        ' calendar icon.
        If IsNothing(dt) Then Exit Sub

        If Database.KontoFilter.IsFilterFieldActive(FilterFelder.bisdatum) Then
            tabSumgrids.TabPages("Summe").Text = ml.getML("SumTotalwithDate", CStr(DateValue(CStr(Database.KontoFilter.Bisdatum))))
            tabSumgrids.TabPages("Summe").ImageKey = "calendar_after"
        Else
            tabSumgrids.TabPages("Summe").Text = ml.getML("SumTotal")
            tabSumgrids.TabPages("Summe").ImageKey = "calendar"
        End If

        grdKontoSumme.DataSource = dt
        ' ClearSelection removes the highlight that binding places on the first row.
        grdKontoSumme.ClearSelection()
        SetSumColumns(grdKontoSumme)


        ' This runs inside GetKontoTables, that is, before RefreshTransactions calls
        ' RefreshMeldebestand.
        MarkiereUnterschritteneMeldebestandInKontoSumme()

    End Sub


    ' *************************
    ' Sub : FillKontoSummeBefore
    ' Parameter: Daten über Daten
    ' Beschreibung : Füllt den SummenTabrecord
    Private Sub FillKontoSummebefore(ByVal dt As DataTable)
        If IsNothing(dt) Then Exit Sub

        ' The page is added back here after RefreshTransactions removed it; DateValue strips the
        ' time from the from-date shown in the caption.
        tabSumgrids.TabPages.Add(Summebefore)
        tabSumgrids.TabPages("Summebefore").Text = ml.getML("SumBefore", CStr(DateValue(CStr(Database.KontoFilter.Abdatum))))
        tabSumgrids.TabPages("Summebefore").ImageKey = "calendar_before"

        grdKontosummebefore.DataSource = dt
        grdKontosummebefore.ClearSelection()
        SetSumColumns(grdKontosummebefore)
    End Sub

    ' *************************
    ' Sub : FillKontoSummeBetween
    ' Parameter: Daten über Daten
    ' Beschreibung : Füllt den SummenTabrecord
    Private Sub FillKontoSummebetween(ByVal dt As DataTable)
        If IsNothing(dt) Then Exit Sub

        ' Example: with both dates set, the caption is the SumBetween text, then the FROM text
        ' with the from-date, then the TO text with the to-date, and the icon is calendar_between.
        ' Without a to-date the TO part is left out and the icon is calendar_next.
        tabSumgrids.TabPages.Add(Summebetween)
        tabSumgrids.TabPages("Summebetween").Text = ml.getML("SumBetween") & " " & ml.getML("SumBetweenPrefixFROM", CStr(DateValue(CStr(Database.KontoFilter.Abdatum))))
        If Database.KontoFilter.IsFilterFieldActive(FilterFelder.bisdatum) Then
            tabSumgrids.TabPages("Summebetween").Text &= " " & ml.getML("SumBetweenPrefixTO", CStr(DateValue(CStr(Database.KontoFilter.Bisdatum))))
            tabSumgrids.TabPages("Summebetween").ImageKey = "calendar_between"
        Else
            tabSumgrids.TabPages("Summebetween").ImageKey = "calendar_next"
        End If

        grdKontosummebetween.DataSource = dt
        grdKontosummebetween.ClearSelection()
        SetSumColumns(grdKontosummebetween)
    End Sub

    ''' <summary>
    ''' Shared by the three summary grids. Eingang, Ausgang, Saldo, their v variants, lt_kurzbez,
    ''' lt_refno and lt_price must exist, while the price, stock and report-level columns are
    ''' formatted only when present.
    ''' </summary>
    Private Sub SetSumColumns(SumGrid As DataGridView)

        Dim cellStyle As DataGridViewCellStyle = New DataGridViewCellStyle()
        cellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' Two decimals apply only to the price columns; all counts use the whole-number style.
        cellStyle.Format = "n2"

        Dim cellStyleKey As DataGridViewCellStyle = New DataGridViewCellStyle()
        cellStyleKey.Alignment = DataGridViewContentAlignment.MiddleRight
        cellStyleKey.Format = "n0"

        With SumGrid
            ' ReadOnly is off, but EditProgrammatically still keeps the user from editing summary
            ' cells.
            .ReadOnly = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect    ' Wählt ganze Zeile aus
            .AllowUserToAddRows = False  ' User kann keine Zeile einfügen
            .AllowUserToDeleteRows = False  ' User kann keine Zeile löschen
            .AllowUserToOrderColumns = True
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            ' Only one summary row can be selected at a time, unlike the multi-select posting
            ' grid.
            .MultiSelect = False
            .RowHeadersVisible = False

            ' Name der Spalte fürdie Anzeige anpassen
            .Columns.Item(.Columns("Eingang").Index).HeaderText = ml.getML("grdKontoColumnltinput")
            .Columns.Item(.Columns("Eingang").Index).DefaultCellStyle = cellStyleKey
            .Columns.Item(.Columns("Ausgang").Index).HeaderText = ml.getML("grdKontoColumnltoutput")
            .Columns.Item(.Columns("Ausgang").Index).DefaultCellStyle = cellStyleKey
            .Columns.Item(.Columns("Saldo").Index).HeaderText = ml.getML("grdKontoColumnltSum")
            .Columns.Item(.Columns("Saldo").Index).DefaultCellStyle = cellStyleKey

            .Columns.Item(.Columns("vEingang").Index).HeaderText = ml.getML("grdKontoColumnltVinput")
            .Columns.Item(.Columns("vEingang").Index).DefaultCellStyle = cellStyleKey
            .Columns.Item(.Columns("vAusgang").Index).HeaderText = ml.getML("grdKontoColumnltVoutput")
            .Columns.Item(.Columns("vAusgang").Index).DefaultCellStyle = cellStyleKey
            .Columns.Item(.Columns("vSaldo").Index).HeaderText = ml.getML("grdKontoColumnltVSum")
            .Columns.Item(.Columns("vSaldo").Index).DefaultCellStyle = cellStyleKey

            .Columns.Item(.Columns("lt_kurzbez").Index).HeaderText = ml.getML("grdKontoColumnPalett")
            .Columns.Item(.Columns("lt_refno").Index).HeaderText = ml.getML("grdKontoColumnLTRefno")

            .Columns.Item(.Columns("lt_price").Index).Tag = "no_col_menu"
            .Columns.Item(.Columns("lt_price").Index).Visible = False

            If .Columns.Contains("lt_price_saldo") Then
                .Columns.Item(.Columns("lt_price_saldo").Index).HeaderText = ml.getML("grdKontoColumnltPriceSaldo")
                .Columns.Item(.Columns("lt_price_saldo").Index).DefaultCellStyle = cellStyle
            End If

            If .Columns.Contains("lt_price_bestand") Then
                .Columns.Item(.Columns("lt_price_bestand").Index).HeaderText = ml.getML("grdKontoColumnltPriceBestand")
                .Columns.Item(.Columns("lt_price_bestand").Index).DefaultCellStyle = cellStyle
            End If

            If .Columns.Contains("Bestand") Then
                .Columns.Item(.Columns("Bestand").Index).HeaderText = ml.getML("grdKontoColumnBestand")
                .Columns.Item(.Columns("Bestand").Index).DefaultCellStyle = cellStyleKey
            End If

            If .Columns.Contains("minvalue") Then
                .Columns.Item(.Columns("minvalue").Index).HeaderText = ml.getML("grdKontoColumnMeldeBestand")
                .Columns.Item(.Columns("minvalue").Index).DefaultCellStyle = cellStyleKey
            End If

            ' Kopfdaten wieder herstellen
            mdlDataGridHelper.RestoreGridStates(SumGrid)

            ' The refresh comes after RestoreGridStates, so the saved layout replaces the defaults
            ' before the repaint.
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Any change of selection repeats the TagGroupbox call that ends each refresh.
    ''' </summary>
    Private Sub grdKonto_SelectionChanged(sender As Object, e As EventArgs) Handles grdKonto.SelectionChanged
        TagGroupbox("konto")
    End Sub

    ''' <summary>
    ''' Only right clicks open the context menu; left clicks change the selection through the grid
    ''' itself.
    ''' </summary>
    Private Sub grdKonto_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdKonto.CellMouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            cmnu_grid2_Open(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' The row and column of the click are not passed on, and header double clicks with RowIndex -1
    ''' also reach Buchung_Edit.
    ''' </summary>
    Private Sub grdKonto_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdKonto.CellDoubleClick
        Buchung_Edit()
    End Sub

    ''' <summary>
    ''' Raw timestamps in zeit, create_time and edit_time become dates only for display; the bound
    ''' values, and sorting on them, stay raw.
    ''' </summary>
    Private Sub grdKonto_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles grdKonto.CellFormatting

        If grdKonto.Columns.Item(e.ColumnIndex).Name = "zeit" _
            Or grdKonto.Columns.Item(e.ColumnIndex).Name = "create_time" _
            Or grdKonto.Columns.Item(e.ColumnIndex).Name = "edit_time" Then

            If Not e.Value Is Nothing Then
                e.Value = Allgemein.GetDateFromTimestamp(e.Value)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Paints markers after each row is drawn, reading the hidden lock, follow-up and validation
    ''' columns of that row.
    ''' </summary>
    Private Sub grdKonto_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles grdKonto.RowPostPaint

        ' Locked rows get a lock icon drawn at a fixed x of 15 pixels, inside the 35-pixel row
        ' header.
        If Not IsDBNull(grdKonto.Rows(e.RowIndex).Cells(grdKonto.Columns("lock").Index).Value) Then
            If grdKonto.Rows(e.RowIndex).Cells(grdKonto.Columns("lock").Index).Value = True Then
                e.Graphics.DrawImage(My.Resources.lock, 15, e.RowBounds.Y + 2)
            End If
        End If

        ' A follow-up entry takes priority over validation colouring. Only rows with no follow-up
        ' key, or a key of 0, reach the pale green check.
        If Not IsDBNull(grdKonto.Rows(e.RowIndex).Cells(grdKonto.Columns("wiedervorlage_key").Index).Value) _
            AndAlso grdKonto.Rows(e.RowIndex).Cells(grdKonto.Columns("wiedervorlage_key").Index).Value <> 0 Then
            Dim newColor As Color

            ' Due dates are compared with the timestamp of today's midnight. A follow-up dated
            ' before or at midnight counts as due, giving yellow and a pinned note, while one
            ' stamped later today counts as not yet due.
            If grdKonto.Rows(e.RowIndex).Cells(grdKonto.Columns("wiedervorlage_wvdatum").Index).Value <= Allgemein.GetTimestamp(Now.Date) Then

                newColor = Color.Yellow
                e.Graphics.DrawImage(My.Resources.sticky_note_small_pin, e.RowBounds.X + 20, e.RowBounds.Y + 7)
            Else
                newColor = Color.LightGoldenrodYellow
                e.Graphics.DrawImage(My.Resources.sticky_note_small, e.RowBounds.X + 20, e.RowBounds.Y + 7)
            End If

            grdKonto.Rows(e.RowIndex).DefaultCellStyle.BackColor = newColor

        Else
            ' A nonzero validation key marks the row as validated and turns it pale green.
            If grdKonto.Rows(e.RowIndex).Cells(grdKonto.Columns("valid_key").Index).Value <> 0 Then
                grdKonto.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.PaleGreen

            End If
        End If

    End Sub

#End Region

End Class
