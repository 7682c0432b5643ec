' Settings dialog that loads a clsEinstellungenCLient object, binds its properties to the dialog's
' controls, and on closing either saves it or asks before discarding it. Licence keys can come
' from a file dialog, a dropped file or dropped text, a startup-supplied path, or be exported
' again. Each source ends in ParseLicence, which replaces the edited licence only after a
' temporary copy validates. A rich text box shows the version history, built line by line through
' AddRTText so each piece gets its own font, colour and indent. CloseWithOk, set by the OK and
' exit buttons, tells the FormClosing handler whether to save or to confirm discarding.
Imports System.IO

Partial Public Class frmEinstellungenClient

    ''' <summary>
    ''' Created and loaded in the Load handler, used by every handler as the data source, and
    ''' released in FormClosing once a close is not cancelled.
    ''' </summary>
    Public tmpEinstellungen As clsEinstellungenCLient
    ''' <summary>
    ''' Both buttons set this before Close. The title-bar close leaves it at its initial False, so
    ''' that path is treated like exit.
    ''' </summary>
    Private CloseWithOk As Boolean = False

    Private Sub frmEinstellungen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' With OK, settings are written through UpdateAll only when Changed is set. Here Changed
        ' is set by licence loading and clearing; other edits depend on the settings class.
        If CloseWithOk Then
            If tmpEinstellungen.Changed Then
                Cursor = Cursors.WaitCursor
                tmpEinstellungen.UpdateAll()
                tmpEinstellungen.Changed = False
                Cursor = Cursors.Arrow
            End If
        Else
            ' Any close other than OK asks for confirmation when there are unsaved changes.
            ' Answering No cancels the close and leaves the form and its settings object intact.
            If CloseReally() = False Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Reached only when the form really closes, on either path.
        tmpEinstellungen = Nothing
    End Sub

    Private Sub frmEinstellungen_Load(sender As Object, e As EventArgs) Handles Me.Load

        'Prüfung, ob Debug oder normaler Build, ob der Button zum Löschen der Lizenz angezeigt wird
        If Debugger.IsAttached Then
            Me.btncleanlicence.Visible = True
        Else
            Me.btncleanlicence.Visible = False
        End If

        ml.Language_Set(Me)

        SetupListFromTabControl1.Init(Me.tabSetup, Nothing, "")

        ' The settings object must exist and be loaded before the bindings below, because each
        ' binding reads its starting value from it.
        tmpEinstellungen = New clsEinstellungenCLient
        tmpEinstellungen.Load()

        cb_dbautoconnect.DataBindings.Add("Checked", tmpEinstellungen, "DBAutoconnect", True, DataSourceUpdateMode.OnPropertyChanged)
        ' The two database-type radio buttons write back on validation rather than on every
        ' property change, unlike the other bound controls.
        rb_SQLite.DataBindings.Add("Checked", tmpEinstellungen, "IsDBTypeSQLite", True, DataSourceUpdateMode.OnValidation)
        rb_PostgreSQL.DataBindings.Add("Checked", tmpEinstellungen, "IsDBTypePostgreSQL", True, DataSourceUpdateMode.OnValidation)
        cb_doubleclickselectsmainkey.DataBindings.Add("Checked", tmpEinstellungen, "DoubleClickSelectsMainkey", True, DataSourceUpdateMode.OnPropertyChanged)
        ' The licence label is set by hand instead of bound, so every handler that changes the
        ' licence refreshes it through GetLicenceInfo.
        lbllicensekey.Text = GetLicenceInfo(tmpEinstellungen.Licence)
        ' Exporting is only offered while the edited licence is valid.
        btnsavelicencekey.Enabled = tmpEinstellungen.Licence.Valid
        tb_standardtbeleg.DataBindings.Add("Text", tmpEinstellungen, "standardTBeleg", True, DataSourceUpdateMode.OnPropertyChanged)
        tb_analyspath.DataBindings.Add("Text", tmpEinstellungen, "analyspath", True, DataSourceUpdateMode.OnPropertyChanged)
        tb_gsexe.DataBindings.Add("Text", tmpEinstellungen, "GSexe", True, DataSourceUpdateMode.OnPropertyChanged)
        tb_qrcodebeleg.DataBindings.Add("Text", tmpEinstellungen, "standardQRCodeBeleg", True, DataSourceUpdateMode.OnPropertyChanged)

        FillLanguageList()

        'Datenbank-Verbindungstyp nur ändern dürfen beim Programmstart
        If IsNothing(Database) = False Then
            Me.gb_dbtype.Enabled = False
        Else
            Me.gb_dbtype.Enabled = True
        End If

        ' History is loaded lazily with False only if nothing is loaded yet; the refresh button
        ' reloads it with True.
        If IsNothing(VersionHistory.History) Then VersionHistory.LoadHistory(False)
        GenerateHistoryText(True)

    End Sub

    Private Sub FillLanguageList()
        cbLanguages.Items.Clear()

        ' Adds every known language and selects the one matching the current setting; if none
        ' matches, nothing is selected. Setting SelectedIndex fires the change handler, which
        ' writes the same value back.
        For i = 0 To tmpEinstellungen.colLanguages.Count - 1
            cbLanguages.Items.Add(tmpEinstellungen.colLanguages(i))
            If tmpEinstellungen.Language = tmpEinstellungen.colLanguages(i) Then cbLanguages.SelectedIndex = i
        Next

    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        CloseWithOk = True
        Me.Close()
    End Sub

    Private Sub btn_exit_Click(sender As Object, e As EventArgs) Handles btnexit.Click
        CloseWithOk = False
        Me.Close()
    End Sub

    Private Function CloseReally() As Boolean

        If tmpEinstellungen.Changed Then
            If MessageBox.Show(ml.getML("message011"), My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Return False
            End If
        End If
        Return True

    End Function

    Private Sub cbLanguages_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbLanguages.SelectedIndexChanged
        ' The combo box's text is stored as the language name, so the stored value is exactly one
        ' of the entries in colLanguages.
        tmpEinstellungen.Language = cbLanguages.Text
    End Sub

    Private Sub btnselecttbeleg_Click(sender As Object, e As EventArgs) Handles btnselecttbeleg.Click

        ' The open dialog is shared with frmMain. Its FileName is cleared first so that cancelling
        ' returns an empty name and the handler exits, instead of reusing an earlier selection.
        frmMain.dlgRPRTopen.FileName = ""
        frmMain.dlgRPRTopen.Filter = "Report files (*.frx)|*.frx"
        frmMain.dlgRPRTopen.ShowDialog()

        Dim TbelegFile As String = frmMain.dlgRPRTopen.FileName
        If TbelegFile = "" Then Exit Sub
        tb_standardtbeleg.Text = TbelegFile

    End Sub

    Private Sub btnselectlicencekey_Click(sender As Object, e As EventArgs) Handles btnselectlicencekey.Click

        frmMain.dlgRPRTopen.FileName = ""
        frmMain.dlgRPRTopen.Filter = "Licence files (*.licpkt3)|*.licpkt3"
        frmMain.dlgRPRTopen.ShowDialog()
        Dim LicFile As String = frmMain.dlgRPRTopen.FileName
        If LicFile = "" Then Exit Sub

        OpenLicenceFile(LicFile)

        ' Re-evaluated after loading, so a rejected file leaves the button as the previous licence
        ' left it.
        btnsavelicencekey.Enabled = tmpEinstellungen.Licence.Valid

    End Sub

    Private Sub btnsavelicencekey_Click(sender As Object, e As EventArgs) Handles btnsavelicencekey.Click

        Dim dlgRPRTsaveAS As SaveFileDialog = New SaveFileDialog

        dlgRPRTsaveAS.CreatePrompt = False
        dlgRPRTsaveAS.OverwritePrompt = True
        dlgRPRTsaveAS.FileName = ""
        dlgRPRTsaveAS.AddExtension = True
        dlgRPRTsaveAS.DefaultExt = ".licpkt3"
        dlgRPRTsaveAS.Filter = "Licence files (*.licpkt3)|*.licpkt3"
        dlgRPRTsaveAS.ShowDialog()

        Dim LicFile As String = dlgRPRTsaveAS.FileName
        If LicFile <> "" Then
            ' Opens with append False, so an existing file chosen after the overwrite prompt is
            ' replaced by the licence's coded string.
            Dim File As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(LicFile, False)
            File.Write(tmpEinstellungen.Licence.CodedString)
            File.Close()
        End If

        dlgRPRTsaveAS.Dispose()

    End Sub

    ''' <summary>
    ''' The user first sees the validity message from ParseLicence and then the load result from
    ''' this method.
    ''' </summary>
    Private Sub OpenLicenceFile(LicFile As String)
        If LoadLicence(LicFile) Then
            MessageBox.Show(ml.getML("message041"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(ml.getML("message042"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Function LoadLicence(LicFile As String) As Boolean
        ' Missing or empty paths fail without reading anything, and OpenLicenceFile reports the
        ' failure.
        If LicFile = "" Or File.Exists(LicFile) = False Then
            Return False
        Else
            Dim RawText As String = File.ReadAllText(LicFile)
            Return ParseLicence(RawText)
        End If
    End Function

    Private Function ParseLicence(RawLicenceString) As Boolean

        ' The raw text is checked on a throwaway clsLicence, so an invalid string never overwrites
        ' the licence being edited. On success the same text is copied into it and Changed is set
        ' so that OK will save it.
        Dim TmpLicence As New clsLicence
        TmpLicence.CodedString = RawLicenceString

        If TmpLicence.Valid Then
            tmpEinstellungen.Licence.CodedString = RawLicenceString
            MessageBox.Show(ml.getML("message024"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)


            lbllicensekey.Text = GetLicenceInfo(tmpEinstellungen.Licence)
            tmpEinstellungen.Changed = True

            Return True
        Else
            MessageBox.Show(ml.getML("message025"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

    End Function

    Private Sub btncleanlicence_Click(sender As Object, e As EventArgs) Handles btncleanlicence.Click

        ' Clearing marks the settings as changed, so the cleared licence is saved on OK and the
        ' export button is disabled if the licence is no longer valid.
        tmpEinstellungen.Licence.Clean()
        lbllicensekey.Text = GetLicenceInfo(tmpEinstellungen.Licence)
        tmpEinstellungen.Changed = True
        btnsavelicencekey.Enabled = tmpEinstellungen.Licence.Valid

    End Sub

    Private Sub btnrefreshversionhistory_Click(sender As Object, e As EventArgs) Handles btnrefreshversionhistory.Click
        VersionHistory.LoadHistory(True)
        GenerateHistoryText(True)
    End Sub

    ''' <summary>
    ''' SinceVersion picks ListSince or ListBefore; every call here passes True.
    ''' </summary>
    Private Sub GenerateHistoryText(Optional ByVal SinceVersion As System.Boolean = True)
        rtbversionhistory.Clear()

        ' A load error replaces the whole history with the error message.
        If VersionHistory.ErrText <> "" Then
            AddRTText(rtbversionhistory, ml.getML("message086", VersionHistory.ErrText), 12, FontStyle.Bold)
            Exit Sub
        End If

        Dim TMPList As List(Of clsVersionHistoryItem)
        If SinceVersion Then
            TMPList = VersionHistory.ListSince
        Else
            TMPList = VersionHistory.ListBefore
        End If

        If VersionHistory.UpdateURL <> "" Then
            AddRTText(rtbversionhistory, ml.getML("updateurl") & " " & VersionHistory.UpdateURL & vbNewLine & vbNewLine, 10, FontStyle.Bold)
        End If

        AddRTText(rtbversionhistory, ml.getML("myappversion", VersionHistory.Myversion) & vbNewLine & vbNewLine, 11, FontStyle.Bold)
        If VersionHistory.GetVersionAlert <> "" Then AddRTText(rtbversionhistory, VersionHistory.GetVersionAlert & vbNewLine & vbNewLine, 14, FontStyle.Bold, , Color.Red)

        ' When the version is up to date, only the header lines and a green notice are shown, and
        ' the item list is skipped.
        If VersionHistory.IsVersionUpToDate Then
            AddRTText(rtbversionhistory, ml.getML("versionisuptodate"), 14, FontStyle.Bold, , Color.Green)
            Exit Sub
        End If

        For Each Item As clsVersionHistoryItem In TMPList
            ' Each entry gets a bold version line, with the release date in parentheses only when
            ' one is present. After it come an optional italic note and bulleted features, with
            ' 5-point blank lines as spacing.
            AddRTText(rtbversionhistory, "Version: " & Item.Version & IIf(Item.Reldate <> "", " (" & Item.Reldate & ")", "") & vbNewLine, 11, FontStyle.Bold)
            AddRTText(rtbversionhistory, vbNewLine, 5, FontStyle.Regular)

            If Item.Note <> "" Then
                AddRTText(rtbversionhistory, Item.Note & vbNewLine, 11, FontStyle.Italic)
                AddRTText(rtbversionhistory, vbNewLine, 5, FontStyle.Regular)
            End If

            For Each Feat As String In Item.Feature
                AddRTText(rtbversionhistory, Feat & vbNewLine, 10, FontStyle.Regular, True)
            Next
            AddRTText(rtbversionhistory, vbNewLine & vbNewLine, 5, FontStyle.Regular)
        Next

        ' Collapses the selection left by the last AddRTText call to the start of the text.
        rtbversionhistory.Select(0, 0)

    End Sub

    Private Sub AddRTText(ByVal rControl As RichTextBox, ByVal Text As String, ByVal FontSize As Single, ByVal FontStyle As FontStyle, Optional ByVal Bullet As Boolean = False, Optional ByVal Colour As Color = Nothing)

        ' Start and length are taken before appending, so the following Select covers exactly the
        ' new text. For example, with 30 characters already present and "Version: 2" plus a
        ' newline appended, the selection is start 30, length 11.
        Dim intL As Integer = Text.Length
        Dim intS As Integer = rControl.TextLength

        rControl.AppendText(Text)
        rControl.Select(intS, intL)

        rControl.SelectionBullet = Bullet

        ' Bulleted lines are indented 20 with a hanging indent of 15 so wrapped lines align with
        ' the bullet text; plain lines get 10 and no hanging indent.
        If Bullet Then
            rControl.SelectionIndent = 20
            rControl.SelectionHangingIndent = 15
        Else
            rControl.SelectionIndent = 10
            rControl.SelectionHangingIndent = 0
        End If

        rControl.SelectionRightIndent = 10

        Dim Font As Font = New Font("Microsoft Sans Serif", FontSize, FontStyle)
        rControl.SelectionFont = Font

        If IsNothing(Colour) Then
            rControl.SelectionColor = Color.Black
        Else
            rControl.SelectionColor = Colour
        End If

    End Sub

    Private Sub btnselectanalyspath_Click(sender As Object, e As EventArgs) Handles btnselectanalyspath.Click
        FolderBrowserDialog1.ShowDialog()

        Dim AnalysSelectedPath As String = ""

        ' A cancelled browse with no selected path leaves the text box as it was.
        If FolderBrowserDialog1.SelectedPath <> "" Then
            AnalysSelectedPath = FolderBrowserDialog1.SelectedPath
            tb_analyspath.Text = AnalysSelectedPath
        End If
    End Sub

    Private Sub frmEinstellungenClient_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' A licence path given at startup is handled once: the setup list jumps to the licence
        ' page, the file is loaded, and the path is cleared so that later openings skip it.
        If My.Application.NEWLICENCEFILE <> "" Then
            SetupListFromTabControl1.SelectItem("_setupLicense")
            OpenLicenceFile(My.Application.NEWLICENCEFILE)
            My.Application.NEWLICENCEFILE = ""
        End If
    End Sub

    Private Sub btnselectgsexe_Click(sender As Object, e As EventArgs) Handles btnselectgsexe.Click

        Dim ofd As OpenFileDialog = New OpenFileDialog
        ofd.FileName = ""
        ' The filter matches the three listed executable names exactly, not by extension.
        ofd.Filter = "Ghostscript-EXE (gswin64c.exe;gswin32c.exe;gs)|gswin64c.exe;gswin32c.exe;gs"
        ofd.ShowDialog()
        Dim GSfile As String = ofd.FileName
        If GSfile = "" Then Exit Sub

        tb_gsexe.Text = GSfile

        ofd = Nothing

    End Sub

    Private Sub btnselectqrbeleg_Click(sender As Object, e As EventArgs) Handles btnselectqrbeleg.Click
        frmMain.dlgRPRTopen.FileName = ""
        frmMain.dlgRPRTopen.Filter = "Report files (*.frx)|*.frx"
        frmMain.dlgRPRTopen.ShowDialog()

        Dim RBelegFile As String = frmMain.dlgRPRTopen.FileName
        If RBelegFile = "" Then Exit Sub
        tb_qrcodebeleg.Text = RBelegFile

    End Sub

    Private Sub rb_PostgreSQL_Click(sender As Object, e As EventArgs) Handles rb_PostgreSQL.Click
        ' The check uses the application-wide Licence rather than the licence being edited. In the
        ' light version, choosing PostgreSQL shows a message and switches the selection back to
        ' SQLite.
        If rb_PostgreSQL.Checked Then
            If Licence.IsVersionLight Then
                MessageBox.Show(ml.getML("message060"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                rb_PostgreSQL.Checked = False
                rb_SQLite.Checked = True
            End If
        End If
    End Sub

    Private Sub lbllicensekey_DragDrop(sender As Object, e As DragEventArgs) Handles lbllicensekey.DragDrop

        ' Dropped files take priority over text, and only the first dropped file is used. Dropped
        ' text goes straight to ParseLicence as licence content, without reading any file.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim data() As String = e.Data.GetData(DataFormats.FileDrop, False)
            Dim LicenceFile As String = data(0)
            If LicenceFile = "" Then Exit Sub

            OpenLicenceFile(LicenceFile)

            btnsavelicencekey.Enabled = tmpEinstellungen.Licence.Valid

        ElseIf e.Data.GetDataPresent(DataFormats.StringFormat) Then

            Dim s As String = e.Data.GetData(DataFormats.StringFormat)
            If ParseLicence(s) Then
                MessageBox.Show(ml.getML("message041"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(ml.getML("message042"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End If

    End Sub

    Private Sub lbllicensekey_DragEnter(sender As Object, e As DragEventArgs) Handles lbllicensekey.DragEnter
        ' Accepts any drag that carries files or text, matching the two cases handled on drop.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Or e.Data.GetDataPresent(DataFormats.StringFormat) Then
            e.Effect = DragDropEffects.All
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub rtbversionhistory_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles rtbversionhistory.LinkClicked

        ' Opens the clicked link text through the shell's default handler for that link.
        Process.Start(e.LinkText)

    End Sub

End Class
