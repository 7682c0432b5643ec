' Main window logic for connecting to and disconnecting from the database, building reports,
' marking stock that has reached its minimum, editing Wiedervorlage entries, starting up and
' shutting down, and showing a key-dependent image on the transaction button. SetDBStatus is the
' hub. frmMain_Shown, CreateAndConnectDB and frmMain_FormClosing all call it, and both of its
' branches end by refreshing the partner, carrier and transaction lists, the status bar and the
' filter fields. RefreshMeldebestand reloads the MeldeBestandAlarm table, which
' IsMeldebestandUnterschritten queries, and then recolours the summary grid. Two fields track the
' generated button overlay so that KeyDown, KeyUp and SetTransactOverlay can dispose images that
' are replaced.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled in frmMain_Load from recognised command-line switches. Only the presence of a key
    ''' matters, because every value stored is "True". frmMain_Shown checks "NoAutoconnect".
    ''' </summary>
    Public StartParams As New Dictionary(Of String, String)
    Public LastUsedReport As String = ""
    Public UseLastReport As Boolean = False

    ''' <summary>
    ''' When True, previewing an existing report runs MakeAuswertung once for each selected partner
    ''' key instead of once for all of them together.
    ''' </summary>
    Public SeperateTPforReport As Boolean = False
    ''' <summary>
    ''' When True, Auswertung adds 4 to MailType.office before passing the mail type on.
    ''' </summary>
    Public OfficeMailWithPreview As Boolean = True

    Public TPCol As New clsTauschpartnerCol
    Public LTCol As New clsLadungstraegerCol

    Private _webbestZaehlerWert As Integer = 0
    Private ReadOnly _webbestZaehlerUhr As New Stopwatch()
    Private _webbestZaehlerAbstand As TimeSpan = TimeSpan.Zero

    ''' <summary>
    ''' The image generated for the transaction button while Shift or Control is held. This form
    ''' disposes it once it is replaced or released.
    ''' </summary>
    Private _transactOverlay As Image = Nothing
    ''' <summary>
    ''' The key the current overlay was built for. KeyDown compares against it so that auto-repeat
    ''' events while a key is held do not rebuild the image every time.
    ''' </summary>
    Private _transactOverlayKey As Keys = Keys.None

    Private Shared ReadOnly WebbestZaehlerAbstandTakt As TimeSpan = TimeSpan.FromSeconds(60)
    Private Shared ReadOnly WebbestZaehlerAbstandFehler As TimeSpan = TimeSpan.FromMinutes(10)

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each guard shows its message and stops: no open database, the light licence, or a read-only
    ''' database.
    ''' </summary>
    Private Sub EditWiedervorlage()

        If IsNothing(Database) Then Exit Sub
        If Licence.IsVersionLight Then MessageBox.Show(ml.getML("message060"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
        If Database.DBSpecial.ISDBReadOnly Then MessageBox.Show(ml.getML("message066"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub

        frmWiedervorlageEdit.wv = New clsWiedervorlage
        ' The dialog opens only if Load succeeds for the kopf_key values of the rows selected in
        ' grdKonto.
        If frmWiedervorlageEdit.wv.Load(GetSelectedKeys(grdKonto, True, "kopf_key")) Then
            Dim erg As DialogResult = frmWiedervorlageEdit.ShowDialog()
            ' OK and Abort both refresh everything. Cancel or any other result leaves the view
            ' untouched.
            If erg = DialogResult.OK Or erg = DialogResult.Abort Then
                RefreshAll(0, 0, Nothing, 0)
            End If
        End If
        frmWiedervorlageEdit.wv = Nothing
        ' Setting the default form instance to Nothing makes the next access create a fresh
        ' dialog. A later call therefore never sees a stale wv.
        frmWiedervorlageEdit = Nothing
    End Sub

    ''' <summary>
    ''' Any existing auto-sort window is closed before the modal settings dialog opens. Afterwards
    ''' the licence, language, filter labels and main partner controls are reloaded, since the
    ''' dialog may have changed them.
    ''' </summary>
    Private Sub EinstellungenClient_Open()
        frmAutoSort.CloseAutoSort()
        frmEinstellungenClient.ShowDialog(Me)
        If Not IsNothing(Database) Then Database.CheckDBchangeState(True)
        frmEinstellungenClient = Nothing
        Licence.load()
        ml.Language_Set(Me)
        RefreshFilterLabels()
        HandleMainTPControls()
        RefreshStatusBar()
    End Sub

    ''' <summary>
    ''' With Create set, no report file is looked up and "&lt;&lt;NEW&gt;&gt;" is passed as the
    ''' file. Otherwise an empty file choice ends the method before the cursor changes.
    ''' </summary>
    Private Sub Auswertung(ByVal Editmode As Boolean, ByVal Create As Boolean, Optional ByVal ReportFile As String = "") 'Editmode = true : datadesigner, Editmode = false : Preview

        If Not Create Then
            If ReportFile = "" Then ReportFile = GetReportFile()
            If ReportFile = "" Then Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Dim TP_keys As String = GetTPKeysSQL(False)
        Dim LT_keys As String = GetLTKeysSQL()
        Dim TP_main As String = ""
        ' If the first main key is nonzero, all main keys are joined into a list such as {4, 7} →
        ' "4,7". Otherwise the partner keys are fetched again with True and the main list comes
        ' from the False variant.
        If Database.mainkey(0) <> 0 Then
            TP_main = String.Join(",", Database.mainkey)
        Else
            TP_keys = GetTPKeysSQL(True)
            TP_main = GetTPKeysSQL(False)
        End If


        Dim previewmode As Boolean = False

        ' The analysis mode is stored per user key. Preview is on only for the value
        ' "analymode_preview".
        previewmode = IIf(Database.SettingsGetString("analymode|benutzerkey_" & Database.DBBenutzer.key) = "analymode_preview", True, False)

        Dim mail As MailType = MailType.null
        ' The two e-mail modes are separate settings values. Any other value leaves mail at
        ' MailType.null.
        If Database.SettingsGetString("analymode|benutzerkey_" & Database.DBBenutzer.key) = "analymode_email" Then mail = MailType.standard
        If Database.SettingsGetString("analymode|benutzerkey_" & Database.DBBenutzer.key) = "analymode_email_office" Then
            mail = MailType.office
            If OfficeMailWithPreview Then mail = mail + 4
        End If

        ' Reports are split per partner only in preview (neither Editmode nor Create) and only
        ' with SeperateTPforReport set. The query keeps only keys that exist in tauschpartner, so
        ' each MakeAuswertung call gets exactly one key. No matching rows means no report at all.
        If Not Editmode And Not Create And SeperateTPforReport Then
            Dim SQL As String
            SQL = "SELECT key FROM tauschpartner WHERE key IN (" & TP_keys & ")"
            Dim tpdb As DataTable = Database.DBSpecial.GetDataset(SQL, False).Tables("table")
            If tpdb.Rows.Count > 0 Then
                For tp_count As Integer = 0 To tpdb.Rows.Count - 1
                    Dim tp_key As String = tpdb.Rows(tp_count)("key").ToString
                    MakeAuswertung(TP_main, tp_key, LT_keys, Database.KontoFilter, Editmode, ReportFile, previewmode, mail, Database.DBBenutzer, True)
                Next
            End If

        Else
            MakeAuswertung(TP_main, TP_keys, LT_keys, Database.KontoFilter, Editmode, IIf(Create, "<<NEW>>", ReportFile), previewmode, mail, Database.DBBenutzer, True)
        End If

        Me.Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' The two numbers are passed to CheckRight as they stand. If the check fails, the previous
    ''' alarm table is kept and nothing is repainted.
    ''' </summary>
    Private Sub RefreshMeldebestand()
        Dim unnecessary As Integer
        unnecessary = 13
        Dim necessary As Integer
        necessary = 3
        If Not CheckRight(unnecessary, necessary, False, "") Then Exit Sub
        MeldeBestandAlarm = Database.DBSpecial.GetDataset(GetMeldebestandSQL(), False).Tables("table")
        ' Both list grids are repainted after the alarm table is replaced, and the summary grid is
        ' recoloured last.
        grdTauschpartner.Refresh()
        grdLadungstraeger.Refresh()
        MarkiereUnterschritteneMeldebestandInKontoSumme()
    End Sub

    ''' <summary>
    ''' Answers whether MeldeBestandAlarm has a row for the given partner and/or carrier. A missing
    ''' database, a missing table or an empty table all give False.
    ''' </summary>
    Private Function IsMeldebestandUnterschritten(Optional tp_key As Integer = 0, Optional lt_key As Integer = 0) As Boolean
        If IsNothing(Database) Then Return False
        If IsNothing(MeldeBestandAlarm) Then Return False
        If MeldeBestandAlarm.Rows.Count < 1 Then Return False
        Dim searchstring As String = ""
        ' For example, tp_key 5 and lt_key 2 give "tp_key = 5 AND lt_key = 2". Zero or negative
        ' keys are left out of the filter.
        If tp_key > 0 Then searchstring = "tp_key = " & tp_key
        If lt_key > 0 Then
            If searchstring <> "" Then searchstring = searchstring & " AND "
            searchstring = searchstring & "lt_key = " & lt_key
        End If
        ' If neither key is positive the filter is empty, and DataTable.Select("") returns every
        ' row. The result is then True whenever the table has any rows.
        Dim rows() As DataRow = MeldeBestandAlarm.Select(searchstring)

        If rows.Length > 0 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Runs only when the summary grid has both a "Bestand" and a "minvalue" column. Rows where
    ''' either value is not numeric are skipped.
    ''' </summary>
    Private Sub MarkiereUnterschritteneMeldebestandInKontoSumme()
        If IsNothing(Database) Then Exit Sub
        With grdKontoSumme
            If .Columns.Contains("Bestand") AndAlso .Columns.Contains("minvalue") Then
                If .Rows.Count > 0 Then
                    For g As Integer = 0 To .Rows.Count - 1
                        If IsNumeric(.Rows(g).Cells(.Columns("Bestand").Index).Value) And IsNumeric(.Rows(g).Cells(.Columns("minvalue").Index).Value) Then
                            Dim bestand As Integer = .Rows(g).Cells(.Columns("Bestand").Index).Value
                            Dim minwert As Integer = .Rows(g).Cells(.Columns("minvalue").Index).Value
                            ' A minimum of zero or below leaves the cell's style unchanged.
                            If minwert > 0 Then
                                ' Stock at or below the minimum is marked. For example, Bestand 10
                                ' with minimum 10 gives 0, so the cell turns red; Bestand 11 gives
                                ' 1, so the colours are cleared back to the grid defaults.
                                If bestand - minwert < 1 Then
                                    .Rows(g).Cells("Bestand").Style.BackColor = Color.Red
                                    .Rows(g).Cells("Bestand").Style.SelectionBackColor = Color.Red
                                    .Rows(g).Cells("Bestand").Style.SelectionForeColor = Color.White
                                Else
                                    .Rows(g).Cells("Bestand").Style.BackColor = Nothing
                                    .Rows(g).Cells("Bestand").Style.SelectionBackColor = Nothing
                                    .Rows(g).Cells("Bestand").Style.SelectionForeColor = Nothing
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Both branches then run the same refresh sequence, so a disconnect also empties the lists and
    ''' disables the webbest menu.
    ''' </summary>
    Public Sub SetDBStatus(ByVal status As Boolean)
        'True = Datenbank verbunden
        If Not status Then
            ' Before Database is cleared, the periodic check stops, auto-sort closes, this
            ' client's connection is removed, and form and filter states are saved, since all of
            ' them need the live Database object.
            tmrDBcheck.Enabled = False
            tmrDBcheck.Stop()
            frmAutoSort.CloseAutoSort()
            If Not IsNothing(Database) Then
                Database.ConnectionKill(Database.ClientID)
                Database.SavefrmMainStatus()
                'save filters
                If Not IsNothing(Database.KontoFilter) Then Database.KontoFilter.SaveFilterstate()
            End If

            ' After Database is cleared, partner and carrier filters are reset and the cached
            ' alarm table and carrier images are dropped.
            Database = Nothing
            ResetTPFilter()
            ResetLTFilter()
            MeldeBestandAlarm = Nothing
            lt_images = Nothing
        Else
            ' This branch expects Database to be assigned already. DBcheckIntervall is in seconds
            ' and is scaled to the timers' milliseconds, for example 30 → 30000.
            tmrDBcheck.Enabled = True
            tmrDBcheck.Start()
            frmExpiredLicence.tmrCheckDB.Interval = Database.DBcheckIntervall * 1000
            Me.tmrDBcheck.Interval = Database.DBcheckIntervall * 1000
            AddHandler Database.DBContentChange, AddressOf RefreshAll
            AddHandler Database.KontoFilter.Filter, AddressOf FilterTimer_Start
            ' The ID returned by ConnectionAdd is kept in ClientID, which the disconnect branch
            ' passes to ConnectionKill.
            Database.ClientID = Database.ConnectionAdd()
            Database.LoadfrmMainStatus()
            SaveAutoconnect()
            AddRecentDB()
            VersionHistory.LoadHistory(False)
        End If
        SetAutoRefreshIcon()
        RefreshTP(Nothing, 0)
        RefreshLT(Nothing, 0)

        HandleMainTPControls()
        LimitTPLTbyGroup()
        RefreshTransactions(Nothing, 0)

        RefreshStatusBar()

        RebuildFilterFelder()
        webbest_menu.Enabled = Not IsNothing(Database)
        WebbestZaehlerJetzt()
    End Sub

    ''' <summary>
    ''' Returns False, after putting the form into the disconnected state, when creation fails or
    ''' the type is neither SQLite nor PostgreSQL. For those two types it returns True once a
    ''' connection attempt has been made, whatever SetDBStatus received.
    ''' </summary>
    Private Function CreateAndConnectDB() As Boolean
        Dim db As clsDatenbank.DBTypes = GetDBType()
        Dim file As String = ""
        Dim ip As String = ""
        Dim user As String = ""
        Dim passwort As String = ""
        Dim port As String = ""

        If Not CreateDatabase(Me, db, file, ip, user, passwort, port, "") Then
            SetDBStatus(False)
            Return False
        End If

        Select Case db
            ' SQLite connects with the file alone, while PostgreSQL also uses host, user, password
            ' and port.
            Case clsDatenbank.DBTypes.SQLite : SetDBStatus(ConnectToDatabase(db, file, "", "", "", "", False))
            Case clsDatenbank.DBTypes.PostgreSQL : SetDBStatus(ConnectToDatabase(db, file, ip, user, passwort, port, False))
            Case Else
                SetDBStatus(False)
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' The button gets the new image before the old one is disposed, so it never shows a disposed
    ''' image. Passing the same image again does not dispose it.
    ''' </summary>
    Private Sub SetTransactOverlay(ByVal key As Keys, ByVal overlay As Image)
        Dim previous As Image = _transactOverlay
        btntransact.Image = overlay
        _transactOverlay = overlay
        _transactOverlayKey = key
        If previous IsNot Nothing AndAlso previous IsNot overlay Then previous.Dispose()
    End Sub

    Private Sub frmMain_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Caps Lock and Num Lock only refresh the status bar.
        If e.KeyCode = Keys.CapsLock Or e.KeyCode = Keys.NumLock Then RefreshStatusBar()
        ' While Shift is held, the button shows its base image scaled to 85% of its height with
        ' the chain__plus overlay, for example a height of 40 gives 34 pixels. The MouseEnter
        ' handler is detached so that hovering does not replace the overlay.
        If e.KeyCode = Keys.ShiftKey AndAlso _transactOverlayKey <> Keys.ShiftKey Then
            RemoveHandler btntransact.MouseEnter, AddressOf btntransact_MouseEnter
            SetTransactOverlay(Keys.ShiftKey, GenerateOverlayImage(New Bitmap(My.Resources.transaction_button_1, btntransact.Height / 100 * 85, btntransact.Height / 100 * 85), My.Resources.chain__plus, 100, 100))
        End If
        ' Control works the same way as Shift but uses the chain_unchain overlay.
        If e.KeyCode = Keys.ControlKey AndAlso _transactOverlayKey <> Keys.ControlKey Then
            RemoveHandler btntransact.MouseEnter, AddressOf btntransact_MouseEnter
            SetTransactOverlay(Keys.ControlKey, GenerateOverlayImage(New Bitmap(My.Resources.transaction_button_1, btntransact.Height / 100 * 85, btntransact.Height / 100 * 85), My.Resources.chain_unchain, 100, 100))
        End If

    End Sub

    Private Sub frmMain_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' Releasing either modifier reattaches the hover handler and lets RefreshTransactButton
        ' set the normal image. The overlay is disposed only if the button no longer shows it.
        If e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.ControlKey Then
            AddHandler btntransact.MouseEnter, AddressOf btntransact_MouseEnter
            RefreshTransactButton()
            If _transactOverlay IsNot Nothing AndAlso btntransact.Image IsNot _transactOverlay Then _transactOverlay.Dispose()
            _transactOverlay = Nothing
            _transactOverlayKey = Keys.None
        End If
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Handle Parameters
        Dim args() As String = Environment.GetCommandLineArgs().ToArray()

        ' Index 0 of the command-line arguments is the program path, so parsing starts at 1.
        ' Switches are compared case-insensitively, and unknown ones are ignored.
        If args.Count - 1 >= 1 Then
            For i As Integer = 1 To args.Count - 1
                Select Case args(i).ToLower()
                    Case "-noautoconnect" : StartParams.Add("NoAutoconnect", "True")
                    Case "-sqlitesyncoff" : StartParams.Add("SQLiteSyncOff", "True")
                    Case "-sqlitejournalpresist" : StartParams.Add("SQLiteJournalPresist", "True")
                End Select
            Next
        End If

        ' When the stored settings version is older than the running version, earlier user
        ' settings are upgraded and the version is stamped, so this happens once per new version.
        If IsVersionSmaller(My.Settings.SettingsVersion, My.Application.Info.Version.ToString, 0) Then
            My.Settings.Upgrade()
            My.Settings.SettingsVersion = My.Application.Info.Version.ToString
            My.Settings.Save()
        End If

        Me.Text = "Das Palettenkonto " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & IIf(My.Application.Info.Version.Revision <> 0, "." & My.Application.Info.Version.Revision, "") & " Copyright by FenveVex"
        'Call New Language 
        Dim LangFilePath As String() = {My.Application.Info.DirectoryPath & "\Language.txt", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Palettenkonto_v3\Language.txt", My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Language.txt", My.Computer.FileSystem.SpecialDirectories.MyDocuments.ToString & "\palettenkonto\Language.txt"}
        Dim LangFile As String = ""
        ' The first existing path in array order wins.
        For i As Integer = 0 To LangFilePath.Length - 1
            If IO.File.Exists(LangFilePath(i)) Then
                LangFile = LangFilePath(i)
                Exit For
            End If
        Next
        If LangFile <> "" Then
            ml.setFile(LangFile, True)
            ml.Language_Set(Me)
        Else
            ' The splash screen may belong to another thread, so it is closed through Invoke when
            ' needed before the error box lists every searched path.
            If My.Application.SplashScreen.InvokeRequired Then
                My.Application.SplashScreen.Invoke(New MethodInvoker(AddressOf My.Application.SplashScreen.Close))
            Else
                My.Application.SplashScreen.Close()
            End If

            Dim langtext As String = ""
            For i As Integer = 0 To LangFilePath.Length - 1
                langtext &= LangFilePath(i) & IIf(i < LangFilePath.Length - 1, vbCrLf & "or" & vbCrLf, "")
            Next
            MessageBox.Show("File 'Language.txt' not found!" & vbCrLf & vbCrLf & "The File Should be in one of these directories: " & vbCrLf & langtext, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
        End If

        HelpProvider1.HelpNamespace = My.Application.Info.DirectoryPath & "\Das Palettenkonto Hilfe.chm"

        ' "NEW" (any case) or an empty stored path means no path has been chosen yet, and it is replaced
        ' with the common application data folder.
        If My.Settings.analyspath.ToUpper = "NEW" Or My.Settings.analyspath = "" Then
            My.Settings.analyspath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Palettenkonto_v3"
            My.Settings.Save()
        End If
        ' The same rule supplies defaults for the exchange-receipt and QR-code report files.
        If My.Settings.standardtbeleg.ToUpper = "NEW" Or My.Settings.standardtbeleg = "" Then
            My.Settings.standardtbeleg = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Palettenkonto_v3\Tauschbeleg.frx"
            My.Settings.Save()
        End If
        If My.Settings.qrcodebeleg.ToUpper = "NEW" Or My.Settings.qrcodebeleg = "" Then
            My.Settings.qrcodebeleg = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Palettenkonto_v3\QR-Code.frx"
            My.Settings.Save()
        End If


        ' Icons for the summary tabs. They are looked up by the string keys given here.
        Dim container As New System.ComponentModel.Container
        Dim imglist As New ImageList(container)
        imglist.Images.Add("calendar_before", My.Resources.calendar_before)
        imglist.Images.Add("calendar_after", My.Resources.calendar_after)
        imglist.Images.Add("calendar_between", My.Resources.calendar_between)
        imglist.Images.Add("calendar", My.Resources.calendar)
        imglist.Images.Add("calendar_next", My.Resources.calendar_next)

        ' 32-bit colour with 16×16 icons keeps the alpha channel of the resource images.
        imglist.ColorDepth = ColorDepth.Depth32Bit
        imglist.ImageSize = New System.Drawing.Size(16, 16)
        imglist.TransparentColor = Color.Transparent
        tabSumgrids.ImageList = imglist
        RefreshTransactButton()


        ' Each of the six grids gets its handlers through SetGridHandlers with True.
        SetGridHandlers(True, grdKonto)
        SetGridHandlers(True, grdKontoSumme)
        SetGridHandlers(True, grdKontosummebefore)
        SetGridHandlers(True, grdKontosummebetween)
        SetGridHandlers(True, grdLadungstraeger)
        SetGridHandlers(True, grdTauschpartner)

    End Sub

    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The licence is loaded before anything else so that the expiry message and any pending
        ' new licence file are handled before connecting.
        Licence.load()
        If My.Application.NEWLICENCEFILE <> "" Then EinstellungenClient_Open()
        If Licence.IsExpired Then MessageBox.Show(ml.getML("message022", Licence.EndDate.ToShortDateString), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

        ' Auto-connect runs only when the setting is on and -noautoconnect was not given.
        ' Otherwise SetDBStatus(False) still sets up the disconnected view.
        If My.Settings.DBAutoconnect And Not StartParams.ContainsKey("NoAutoconnect") Then
            SetDBStatus(Autoconnect)
        Else
            SetDBStatus(False)
        End If
        RefreshStatusBar()
        ' A positive tipstart value selects which tip the dialog opens with.
        If My.Settings.tipstart > 0 Then
            frmTip.TipNumber = My.Settings.tipstart
            frmTip.ShowDialog()
        End If
    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The window is restored before SetDBStatus(False), which saves the form status through
        ' the database.
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
        SetDBStatus(False)
        My.Settings.Save()
    End Sub


    Private Sub SplitContainer6_SizeChanged(sender As Object, e As EventArgs) Handles SplitContainer6.SizeChanged
        ' The buttons to the right of each filter box keep their position, and each box fills the
        ' space up to 4 pixels before its button.
        btnmakemain.Width = SplitContainer9.Panel1.ClientSize.Width - 80
        tbFilterTP.Width = btnerasetpfilter.Left - tbFilterTP.Left - 4
        cb_groupTP.Width = btnerasetpgroupfilter.Left - cb_groupTP.Left - 4
        tbFilterLT.Width = btneraseltfilter.Left - tbFilterLT.Left - 4
        cb_groupLT.Width = btneraseltgroupfilter.Left - cb_groupLT.Left - 4
    End Sub

    ''' <summary>
    ''' Returns True if any selected cell in the valid_key column holds a value above zero. A
    ''' selection without that column returns False.
    ''' </summary>
    Private Function IsValidatedBewegungInSelection() As Boolean
        For Each c As DataGridViewCell In grdKonto.SelectedCells
            If c.ColumnIndex = grdKonto.Columns("valid_key").Index Then
                If c.Value > 0 Then Return True
            End If
        Next
        Return False
    End Function
End Class
