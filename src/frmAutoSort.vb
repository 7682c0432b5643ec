' Lets the user queue image and PDF files, reads QR and Code 39 barcodes from them, and moves each
' file into a document folder chosen by the barcode's parameters after a database check. AddToList
' fills lv_jobs with paths kept in each item's Tag, and the start button runs DoSortJob per item.
' DoSortJob renders PDFs to PNG pages with the external program in sGSexe, then GetCodes and
' ExtractBarCode decode them, and AutosortByCode validates and moves the file. SortInProgress,
' SortAborted and CloseAfterSort link the running loop with the stop button and FormClosing, which
' Application.DoEvents lets through mid-run. Shared helpers find an open instance by form name.
Imports System.IO

Public Class frmAutoSort

    Private sGSexe As String
    Private DocPath As String
    Private LogText As String
    ''' <summary>
    ''' Set by the stop button or by closing during a run; the job loop checks it after each job and
    ''' leaves early.
    ''' </summary>
    Private SortAborted As Boolean = False
    ''' <summary>
    ''' True only while btnsortstartend_Click is inside its job loop; it makes the same button act
    ''' as stop and makes FormClosing postpone.
    ''' </summary>
    Private SortInProgress As Boolean = False
    ''' <summary>
    ''' Set by FormClosing so the run closes the form itself once it has wound down.
    ''' </summary>
    Private CloseAfterSort As Boolean = False

    Private Sub frmAutoSort_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' userberechtigung überprüfen
        If Not CheckRight(rightGroups.rightGroupTauschpartner, rights.rightEdit, True, "") Then Me.Close() : Exit Sub

        ' Sprache initialisieren
        ml.Language_Set(Me)

        ' Schritte und Log ausblenden
        SplitContainer1.Panel2Collapsed = True

        ' Einstellungen übernehmen
        sGSexe = My.Settings.GSexe
        ' Root of every destination folder; a run refuses to start if it does not exist.
        DocPath = Database.GetDocumentPath

        ' Jobtabelle vorbereiten
        lv_jobs.View = View.Details
        ' A single hidden-header column; its width and the item texts are set later by
        ' SetColumnWidth.
        lv_jobs.Columns.Add("filename", -1, HorizontalAlignment.Left)
        lv_jobs.HeaderStyle = ColumnHeaderStyle.None
        lv_jobs.MultiSelect = True
        lv_jobs.FullRowSelect = True
        lv_jobs.ShowItemToolTips = True

    End Sub

    ''' <summary>
    ''' While a run is active this click only raises SortAborted; the loop further below, still
    ''' running through DoEvents, notices it after the current job.
    ''' </summary>
    Private Sub btnsortstartend_Click(sender As Object, e As EventArgs) Handles btnsortstartend.Click

        Dim gsexefound As Boolean
        Dim iJobs As Integer
        Dim iJobCount As Integer

        If SortInProgress Then
            SortAborted = True
        Else

            ' Checked once per run and passed to each job; PDFs are skipped when the program is
            ' missing.
            gsexefound = File.Exists(sGSexe)

            If Not Directory.Exists(DocPath) Then
                MessageBox.Show(ml.getML("message052"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Exit Sub
            End If

            ' Only a warning: the run continues and each PDF is logged as skipped.
            If IsPDFInCollection(lv_jobs.Items) And Not gsexefound Then
                MessageBox.Show(ml.getML("message055"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

            LogUpdate(ml.getML("sortlog001"))
            SortInProgress = True

            btnsortstartend.Image = My.Resources.control_stop_square
            btnsortremovefromlist.Enabled = False
            btnsortadddtolist.Enabled = False
            btnsorteraselog.Enabled = False
            btnsortcopylog.Enabled = False

            Me.Cursor = Cursors.AppStarting

            iJobs = lv_jobs.Items.Count
            iJobCount = 0

            lv_jobs.SelectedItems.Clear()

            Dim sortedItems As New List(Of ListViewItem)
            ' Successful items are only collected here and removed after the loop, so the
            ' collection being enumerated is not changed mid-iteration.
            For Each item In lv_jobs.Items
                iJobCount += 1
                If DoSortJob(item.tag.ToString, gsexefound) Then sortedItems.Add(item)
                Dim g As Graphics = pic_Progress.CreateGraphics
                ' Bar width grows per finished job, e.g. job 3 of 4 on a 200 px box gives 3 * 50 =
                ' 150 px. The loop body never runs for an empty list, so iJobs = 0 is not divided
                ' by.
                Dim pwidth As Integer = iJobCount * (pic_Progress.Width / iJobs)
                g.FillRectangle(Brushes.Blue, 0, 0, pwidth, pic_Progress.Height)
                g.Dispose()
                ' Lets the stop button and form closing be handled between jobs; both only set
                ' flags.
                Application.DoEvents()
                If SortAborted Then LogUpdate(ml.getML("sortlog003")) : Exit For
            Next

            ' Sortierte Einträge entfernen
            lv_jobs.SelectedItems.Clear()
            For Each sortedItem As ListViewItem In sortedItems
                sortedItem.Selected = True
            Next
            RemoveSelectedFromList()

            Me.Cursor = Cursors.Arrow

            btnsortremovefromlist.Enabled = True
            btnsortadddtolist.Enabled = True
            btnsorteraselog.Enabled = True
            btnsortcopylog.Enabled = True

            btnsortstartend.Image = My.Resources.control
            pic_Progress.Image = Nothing

            LogUpdate(ml.getML("sortlog002"))
            SortInProgress = False
            SortAborted = False

            ' Completes a close postponed by FormClosing; SortInProgress is already False, so this
            ' Close is not cancelled again.
            If CloseAfterSort Then
                CloseAfterSort = False
                Me.Close()
            End If

        End If

    End Sub

    Private Sub frmAutoSort_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' While a run is active, closing is postponed until the current job has finished.
        If SortInProgress Then
            SortAborted = True
            CloseAfterSort = True
            ' Cancelling keeps the form open until the job loop ends and closes it through
            ' CloseAfterSort.
            e.Cancel = True
        End If

    End Sub

    Private Sub btnsortremovefromlist_Click(sender As Object, e As EventArgs) Handles btnsortremovefromlist.Click

        RemoveSelectedFromList()

    End Sub

    Private Sub btnsortadddtolist_Click(sender As Object, e As EventArgs) Handles btnsortadddtolist.Click

        Dim openFileDialog1 As New OpenFileDialog
        openFileDialog1.FileName = ""
        ' Offers exactly the five extensions that AddToList and DoSortJob accept.
        openFileDialog1.Filter = "Pictures and PDF|*.bmp;*.jpg;*.png;*.tif;*.pdf"
        openFileDialog1.Multiselect = True
        openFileDialog1.ShowDialog()

        AddToList(openFileDialog1.FileNames)
        openFileDialog1 = Nothing

    End Sub

    Private Sub btnsortcopylog_Click(sender As Object, e As EventArgs) Handles btnsortcopylog.Click

        Clipboard.SetText(tb_log.Text)

    End Sub

    Private Sub lv_jobs_DragDrop(sender As Object, e As DragEventArgs) Handles lv_jobs.DragDrop

        ' A file drop carries an array of full paths; AddToList filters them by extension.
        Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
        AddToList(files)

    End Sub

    Private Sub lv_jobs_DragEnter(sender As Object, e As DragEventArgs) Handles lv_jobs.DragEnter

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    Private Sub lv_jobs_Resize(sender As Object, e As EventArgs) Handles lv_jobs.Resize

        ' The old background bitmap is disposed here because every refresh creates a new one; the
        ' rebuild itself is left to the timer tick.
        Dim oldBg As Image = lv_jobs.BackgroundImage
        lv_jobs.BackgroundImage = Nothing
        If oldBg IsNot Nothing Then oldBg.Dispose()
        tmrListViewResize.Start()

    End Sub

    Private Sub btnsortcollapselog_Click(sender As Object, e As EventArgs) Handles btnsortcollapselog.Click

        ' Static so the width survives between clicks; 350 is used on the first expand because
        ' Load starts with the log collapsed.
        Static Dim SplitCollapseWidth As Integer = 350

        If Not SplitContainer1.Panel2Collapsed Then

            btnsortcollapselog.Image = My.Resources.application_sidebar_expand

            ' The form shrinks by the log panel plus splitter, e.g. 300 + 4 = 304 px, so the job
            ' list keeps its width.
            SplitCollapseWidth = SplitContainer1.Panel2.Width + SplitContainer1.SplitterWidth
            SplitContainer1.Panel2Collapsed = True
            Me.Width -= SplitCollapseWidth

            btnsortcopylog.Visible = False
            btnsorteraselog.Visible = False

        Else

            btnsortcollapselog.Image = My.Resources.application_sidebar_collapse

            ' Restoring the old Panel1 width after widening makes all the added width go to the
            ' log panel.
            Dim dl As Integer = SplitContainer1.Panel1.Width
            Me.Width += SplitCollapseWidth
            SplitContainer1.Panel2Collapsed = False
            SplitContainer1.SplitterDistance = dl

            btnsortcopylog.Visible = True
            btnsorteraselog.Visible = True

        End If

    End Sub

    Private Sub tmrListViewResize_Tick(sender As Object, e As EventArgs) Handles tmrListViewResize.Tick

        ' Stopping first makes the timer fire once per start.
        tmrListViewResize.Stop()
        lv_jobsContentRefresh()

    End Sub

    Private Sub tmrListViewScroll_Tick(sender As Object, e As EventArgs) Handles tmrListViewScroll.Tick

        If lv_jobs.Items.Count < 1 Then Exit Sub
        ' A changed position of the first item means the list was scrolled, so the visible rows
        ' need new truncated texts.
        If lv_jobs_fistitembounds <> lv_jobs.Items(0).Bounds Then
            lv_jobs_fistitembounds = lv_jobs.Items(0).Bounds
            lv_jobsContentRefresh()
        End If


    End Sub

    ''' <summary>
    ''' Last seen bounds of the first item, compared by the scroll timer and reset by AddToList.
    ''' </summary>
    Private lv_jobs_fistitembounds As Drawing.Rectangle = New Drawing.Rectangle

    Private Sub tb_log_TextChanged(sender As Object, e As EventArgs) Handles tb_log.TextChanged

        SetHScrollBarInLogBox()

    End Sub

    Private Sub btnsorteraselog_Click(sender As Object, e As EventArgs) Handles btnsorteraselog.Click

        tb_log.Clear()

    End Sub

    Private Sub tb_log_SizeChanged(sender As Object, e As EventArgs) Handles tb_log.SizeChanged

        SetHScrollBarInLogBox()

    End Sub

    Private Sub cbautosorttopmost_CheckedChanged(sender As Object, e As EventArgs) Handles cbautosorttopmost.CheckedChanged

        If cbautosorttopmost.CheckState = CheckState.Checked Then
            Me.TopMost = True
            cbautosorttopmost.Image = My.Resources.topmost_1
        Else
            Me.TopMost = False
            cbautosorttopmost.Image = My.Resources.topmost_0
        End If

    End Sub

    Private Sub LogUpdate(Text As String)

        ' Line breaks go only between entries, so the log never starts with an empty line.
        If tb_log.Text <> "" Then tb_log.AppendText(vbCrLf)
        tb_log.AppendText("[" & DateString & " " & TimeString & "] " & Text)
        ' Moving the caret to the last line and scrolling keeps the newest entry in view.
        tb_log.Select(tb_log.GetFirstCharIndexOfCurrentLine(), 0)
        tb_log.ScrollToCaret()

    End Sub

    ''' <summary>
    ''' Returns True only when AutosortByCode moved the file; a missing file returns False without a
    ''' log entry, and an unlisted extension reaches AutosortByCode with no codes and so fails.
    ''' </summary>
    Private Function DoSortJob(job_file As String, possiblePDF As Boolean) As Boolean

        Dim collFiles As New List(Of String)
        Dim collCodes As New List(Of String)

        If File.Exists(job_file) Then

            Select Case Path.GetExtension(job_file).ToLower

                Case ".bmp", ".jpg", ".png", ".tif"

                    LogUpdate(ml.getML("sortlog004", job_file))
                    collFiles.Add(job_file)
                    collCodes = GetCodes(collFiles)

                Case ".pdf"

                    If possiblePDF Then
                        LogUpdate(ml.getML("sortlog004", job_file))
                        ' Pages are rendered next to the source PDF, decoded, then deleted, so
                        ' only the PDF itself is moved.
                        collFiles = PdfGhost(job_file)
                        collCodes = GetCodes(collFiles)
                        For Each item In collFiles
                            LogUpdate(ml.getML("sortlog005", item))
                            File.Delete(item)
                        Next
                    Else
                        ' With no renderer the code list stays empty and the failure message below
                        ' is logged as well.
                        LogUpdate(ml.getML("sortlog006", job_file))
                    End If

            End Select

            If Not AutosortByCode(collCodes, job_file) Then
                LogUpdate(ml.getML("sortlog007", job_file))
                DoSortJob = False
            Else
                DoSortJob = True
            End If

        Else
            DoSortJob = False
        End If

    End Function

    ''' <summary>
    ''' Codes look like "key=42&amp;ct=1700&amp;typ=lt". Every branch inside the loop returns, so
    ''' only the first code decides; an empty list returns False.
    ''' </summary>
    Private Function AutosortByCode(codes As List(Of String), SourceFile As String) As Boolean

        Application.DoEvents()

        For Each item In codes

            Dim key As String = GetParameter(item, "key")
            Dim ct As String = GetParameter(item, "ct")

            ' GetParameter returns Nothing for an absent name, which compares equal to "" here, so
            ' missing key or ct is rejected.
            If key <> "" And IsNumeric(key) And ct <> "" And IsNumeric(ct) Then

                Dim typ As String = GetParameter(item, "typ")
                Dim table As String = ""
                Dim dirPart As String = ""

                ' A missing typ is Nothing and matches Case "", selecting the transaction table.
                Select Case typ

                    Case ""
                        table = "bewegungen_kopf"
                        dirPart = "\transaction\"
                    Case "lt"
                        table = "ladungstraeger"
                        dirPart = "\lt\"
                    Case "tp"
                        table = "tauschpartner"
                        dirPart = "\tp\"
                    Case Else
                        LogUpdate(ml.getML("sortlog016"))
                        Return False

                End Select

                ' key has passed the numeric check before being placed into the statement.
                Dim sql As String = "SELECT create_time FROM " & table & " WHERE key = " & key
                Dim td As DataTable = Database.DBSpecial.GetDataset(sql, False).Tables("table")
                Dim tid As Long = 0

                ' Exactly one row is required; otherwise tid stays 0.
                If td.Rows.Count = 1 Then
                    tid = td.Rows(0).Item("create_time").ToString
                End If

                ' With String against Long the comparison is numeric, so ct "1700" matches a
                ' create_time of 1700.
                If ct = tid Then

                    ' E.g. key 42 with typ lt and DocPath "D:\docs" gives "D:\docs\lt\42\".
                    dirPart &= key.ToString
                    Dim destdir As String = DocPath & dirPart & "\"
                    destdir = RemoveMultiplePathSlashes(destdir)
                    Directory.CreateDirectory(destdir)

                    Dim destfile As String = destdir & Path.GetFileName(SourceFile)
                    ' An empty result means all free version names are used up, and the file is
                    ' left in place.
                    destfile = VersionateFile(destfile)

                    If destfile <> "" Then

                        ' The exclusive-open test avoids moving a file another process still
                        ' holds.
                        If Not FileInUse(SourceFile) Then
                            File.Move(SourceFile, destfile)
                            LogUpdate(ml.getML("sortlog008", destfile))
                            Return True
                        Else
                            LogUpdate(ml.getML("sortlog014", SourceFile))
                            Return False
                        End If
                    Else
                        LogUpdate(ml.getML("sortlog009"))
                        Return False
                    End If

                Else
                    LogUpdate(ml.getML("sortlog015"))
                    Return False
                End If

            Else
                LogUpdate(ml.getML("sortlog016"))
                Return False
            End If

        Next

        Return False

    End Function

    ''' <summary>
    ''' Any failure to open the file exclusively counts as in use; a missing file returns False.
    ''' </summary>
    Public Function FileInUse(sFile As String) As Boolean

        Dim f As FileStream

        FileInUse = False
        If File.Exists(sFile) Then
            Try
                f = New FileStream(sFile, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                f.Close()
            Catch
                FileInUse = True
            End Try
        End If

    End Function

    ''' <summary>
    ''' Returns the path unchanged if free, otherwise the first free of name.000.ext to
    ''' name.004.ext, e.g. scan.pdf becomes scan.000.pdf; if all five exist it returns "".
    ''' </summary>
    Private Function VersionateFile(File As String) As String

        Dim i As Integer

        If IO.File.Exists(File) Then
            For i = 0 To 4 Step 1
                Dim newFilename As String = ""
                newFilename = Path.GetDirectoryName(File) & "\" & Path.GetFileNameWithoutExtension(File) & "." & Format(i, "000") & Path.GetExtension(File)
                If Not IO.File.Exists(newFilename) Then Return newFilename
            Next
            Return ""
        Else
            Return File
        End If

    End Function

    ''' <summary>
    ''' Splits on "&amp;", then on "=", and returns the value of the first pair whose name matches,
    ''' e.g. "ct" in "key=42&amp;ct=1700" gives "1700"; a value holding "=" is cut at that sign, and
    ''' an absent name returns Nothing.
    ''' </summary>
    Private Function GetParameter(data As String, parameter As String) As String

        Dim pair() As String
        Dim item() As String
        Dim i As Integer

        pair = Split(data, "&")
        For i = 0 To pair.GetLength(0) - 1
            item = Split(pair(i), "=")
            If item(0) = parameter Then
                Return item(1)
            End If
        Next
        Return Nothing

    End Function

    Private Function IsPDFInCollection(JobCol As ListView.ListViewItemCollection) As Boolean

        ' Only paths that still exist on disk are considered.
        For Each Item In JobCol
            If File.Exists(Item.tag.ToString) Then
                If Path.GetExtension(Item.tag.ToString).ToLower = ".pdf" Then Return True
            End If
        Next
        Return False

    End Function

    Private Function PdfGhost(File As String) As List(Of String)

        Dim GhostCol As New List(Of String)
        Dim filename As String
        Dim ppf As Integer = 1

        Application.DoEvents()

        ' E.g. C:\in\a.pdf gives the base C:\in\a, with pages written as C:\in\a_page_0001.png and
        ' onward at 150 dpi.
        Dim destination As String = Path.Combine(Path.GetDirectoryName(File), Path.GetFileNameWithoutExtension(File))
        Dim ghostArgs As String = "-q -dQUIET -dSAFER -dBATCH -dNOPAUSE -dNOPROMPT -dMaxBitmap=500000000 -dAlignToPixels=0 -dGridFitTT=2 -sDEVICE=pngalpha -dTextAlphaBits=4 -dGraphicsAlphaBits=4 -r150x150 -sOutputFile=" & ControlChars.Quote & destination & "_page_%04d.png" & ControlChars.Quote & " -f" & ControlChars.Quote & File & ControlChars.Quote

        Dim p As New Process
        p.StartInfo.FileName = sGSexe
        p.StartInfo.Arguments = ghostArgs
        ' Both streams are redirected and read asynchronously so the child cannot block on a full
        ' pipe while WaitForExit waits.
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.RedirectStandardError = True
        p.StartInfo.UseShellExecute = False
        p.StartInfo.CreateNoWindow = True
        p.Start()
        p.BeginOutputReadLine()
        p.BeginErrorReadLine()
        p.WaitForExit()
        p.Dispose()

        ' Collects consecutively numbered pages from 0001 until the first missing number, with
        ' 10000 as a hard stop.
        Do
            filename = destination & "_page_" & Format(ppf, "0000") & ".png"
            If IO.File.Exists(filename) Then
                GhostCol.Add(filename)
                LogUpdate(ml.getML("sortlog010", filename))
            Else
                Exit Do
            End If
            ppf += 1
            If ppf > 10000 Then Exit Do
        Loop

        PdfGhost = GhostCol

    End Function

    ''' <summary>
    ''' Each image is decoded at 100 % and, while nothing is found, again at 85, 70, 55, 40 and 25
    ''' %; the next step, 10, ends the loop. Codes from all files go into one list.
    ''' </summary>
    Private Function GetCodes(files As List(Of String)) As List(Of String)

        Dim CodeColl As New List(Of String)

        For Each item In files

            If item <> "" And File.Exists(item) Then

                Dim PicPage As New Bitmap(item)
                Dim retval As List(Of String) = Nothing
                LogUpdate(ml.getML("sortlog011", item))
                Dim zoom As Integer = 100

                Do

                    ' Sizes are scaled from the original each time, e.g. 1240 px wide at 85 %
                    ' gives 1054 px.
                    Dim ZoomPicPage = New Bitmap(PicPage, PicPage.Width / 100 * zoom, PicPage.Height / 100 * zoom)

                    retval = ExtractBarCode(ZoomPicPage)

                    ZoomPicPage.Dispose()

                    If Not IsNothing(retval) Then
                        For Each code In retval
                            CodeColl.Add(code)
                            LogUpdate(ml.getML("sortlog012", code))
                        Next
                        Exit Do
                    Else
                        zoom += -15
                    End If

                    If zoom < 25 Then Exit Do

                Loop

                PicPage.Dispose()

                ' The count covers every file so far, so this message appears only while no file
                ' has yielded a code.
                If CodeColl.Count = 0 Then LogUpdate(ml.getML("sortlog013"))

            End If

        Next

        GetCodes = CodeColl

    End Function

    ''' <summary>
    ''' Looks only for QR and Code 39 symbols with TryHarder, returning each result's string form;
    ''' Nothing means no barcode, which GetCodes answers with a smaller zoom.
    ''' </summary>
    Private Function ExtractBarCode(Image As Bitmap) As List(Of String)

        Application.DoEvents()

        'Initialize the BarcodeReader
        Dim Reader As New ZXing.BarcodeReader
        Dim zxinOpt As New List(Of ZXing.BarcodeFormat)
        Dim resultstring As List(Of String)

        'Create formats list
        zxinOpt.Add(ZXing.BarcodeFormat.QR_CODE)
        zxinOpt.Add(ZXing.BarcodeFormat.CODE_39)

        'Set possible format
        Reader.Options.PossibleFormats = zxinOpt
        Reader.Options.TryHarder = True

        Dim res As ZXing.Result() = Reader.DecodeMultiple(Image)

        If Not IsNothing(res) Then
            resultstring = New List(Of String)
            For Each barcode In res
                resultstring.Add(barcode.ToString)
            Next
            ExtractBarCode = resultstring
        Else
            ExtractBarCode = Nothing
        End If

    End Function

    Private Sub AddToList(files() As String)

        ' Hiding the list avoids redrawing it for every added item.
        lv_jobs.Visible = False

        Me.Cursor = Cursors.WaitCursor

        ' Snapshot of existing paths with index 0 unused, so UBound equals the item count and the
        ' duplicate check runs from 1.
        Dim listItems(lv_jobs.Items.Count) As String
        For l = 1 To lv_jobs.Items.Count
            listItems(l) = lv_jobs.Items(l - 1).Tag
        Next

        For f = 0 To files.Length - 1

            Select Case Path.GetExtension(files(f)).ToLower

                Case ".bmp", ".jpg", ".png", ".tif", ".pdf"

                    Dim NewItem As Boolean = True

                    For c As Integer = 1 To UBound(listItems) Step 1
                        ' Duplicates are detected by exact, case-sensitive string equality against
                        ' the snapshot.
                        If files(f) = listItems(c) Then
                            NewItem = False
                            Exit For
                        End If
                    Next

                    If NewItem Then
                        Dim ListNewItem As New ListViewItem
                        ListNewItem.Text = files(f)
                        ListNewItem.ToolTipText = files(f)
                        ListNewItem.Tag = files(f)
                        lv_jobs.Items.Add(ListNewItem)
                    End If

                Case Else

                    ' do nothing

            End Select

            Dim g As Graphics = pic_Progress.CreateGraphics
            ' E.g. the 2nd of 4 files on a 200 px box fills 2 * 50 = 100 px.
            Dim pwidth As Integer = (f + 1) * (pic_Progress.Width / (files.Length))
            g.FillRectangle(Brushes.Blue, 0, 0, pwidth, pic_Progress.Height)
            g.Dispose()
            Application.DoEvents()

        Next

        pic_Progress.Image = Nothing

        lv_jobs.Visible = True

        Me.Cursor = Cursors.Arrow

        ' Recording the new bounds keeps the scroll timer from treating the additions as a scroll.
        If lv_jobs.Items.Count > 0 Then lv_jobs_fistitembounds = lv_jobs.Items(0).Bounds
        lv_jobsContentRefresh()

    End Sub

    ''' <summary>
    ''' Only rows inside the visible height get their full path measured; others get "..." to save
    ''' measuring work.
    ''' </summary>
    Private Sub SetColumnWidth()

        For Each item As ListViewItem In lv_jobs.Items
            If item.Position.Y >= 0 And item.Position.Y < lv_jobs.Height Then
                item.Text = item.Tag.ToString
                Dim i As Integer = 0
                Do Until TextRenderer.MeasureText(item.Text, lv_jobs.Font).Width <= lv_jobs.Width - 30
                    ' Each pass takes i characters out of the middle and puts "..." there, until
                    ' the text fits in the width minus 30 px; e.g. a 40-character path with i = 10
                    ' loses 10 characters from position 15.
                    item.Text = item.Tag.ToString.Remove(((item.Tag.ToString.Length - i) / 2), i)
                    item.Text = item.Text.ToString.Insert((item.Tag.ToString.Length - i) / 2, "...")
                    i += 1
                Loop
            Else
                item.Text = "..."
            End If
        Next

        lv_jobs.Columns(0).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        Dim auto As Integer = lv_jobs.Columns(0).Width
        Dim max As Integer = lv_jobs.Width - 25
        ' The column is at least the list width minus 25, or wider when its content needs more.
        lv_jobs.Columns(0).Width = IIf(auto < max, max, auto)

    End Sub

    Private Sub lv_jobsContentRefresh()

        Dim oldBg As Image = lv_jobs.BackgroundImage
        lv_jobs.BackgroundImage = Nothing
        If oldBg IsNot Nothing Then oldBg.Dispose()

        If lv_jobs.Items.Count = 0 Then

            ' The ratio is stored as an Integer, so the image's aspect is rounded to a whole
            ' number.
            Dim ratio As Integer = My.Resources.drag_document_new.Width / My.Resources.drag_document_new.Height
            Dim picwidth_calc As Integer
            Dim picheight_calc As Integer
            Dim offsetw As Integer = 0
            Dim offseth As Integer = 0
            Dim offset As Integer = 0

            ' The hint image fits the shorter side and shrinks by 20 % for a margin; e.g. a 400 x
            ' 300 list with ratio 1 draws a 240 x 240 image at (80, 30).
            If lv_jobs.Width < lv_jobs.Height Then
                picwidth_calc = lv_jobs.Width
                picheight_calc = lv_jobs.Width / ratio
                offseth = (lv_jobs.Height - picheight_calc) / 2
                offset = picwidth_calc / 100 * 20
            Else
                picwidth_calc = lv_jobs.Height * ratio
                picheight_calc = lv_jobs.Height
                offsetw = (lv_jobs.Width - picwidth_calc) / 2
                offset = picheight_calc / 100 * 20
            End If

            Dim dp = New Bitmap(My.Resources.drag_document_new, picwidth_calc - offset, picheight_calc - offset)
            Dim bgImage As Bitmap = New Bitmap(lv_jobs.Width, lv_jobs.Height)
            Dim g As Graphics = Graphics.FromImage(bgImage)
            g.FillRectangle(Brushes.White, 0, 0, lv_jobs.Width, lv_jobs.Height)
            offsetw += offset / 2
            offseth += offset / 2
            g.DrawImage(dp, offsetw, offseth)
            g.Dispose()
            dp.Dispose()

            lv_jobs.BackgroundImage = bgImage

        End If

        ' Runs on every refresh so truncated texts match the current size and scroll position.
        If lv_jobs.Columns.Count > 0 Then SetColumnWidth()

    End Sub

    Private Sub RemoveSelectedFromList()

        Me.Cursor = Cursors.WaitCursor

        ' Removing the first selected item each time shrinks SelectedItems until it is empty.
        While lv_jobs.SelectedItems.Count > 0
            lv_jobs.Items.Remove(lv_jobs.SelectedItems.Item(0))
        End While

        Me.Cursor = Cursors.Arrow

        ' Shows the drag hint again if the list is now empty.
        lv_jobsContentRefresh()

    End Sub

    ''' <summary>
    ''' Re-entry guard: changing ScrollBars changes the client size, which raises SizeChanged and
    ''' calls SetHScrollBarInLogBox again.
    ''' </summary>
    Private hsbset As Boolean = False

    Private Sub SetHScrollBarInLogBox()

        If hsbset Then Exit Sub

        hsbset = True
        With tb_log
            Dim size As Size = TextRenderer.MeasureText(.Text, .Font)
            ' hornew is true when the text height plus one font size exceeds the client height,
            ' and verhor when the text is wider than the client area; the pair picks one of four
            ' scroll bar settings.
            Dim hornew As Boolean = .ClientSize.Height < (size.Height + .Font.Size)
            Dim verhor As Boolean = .ClientSize.Width < size.Width

            If hornew And verhor Then
                .ScrollBars = ScrollBars.Both
            ElseIf Not hornew And Not verhor Then
                .ScrollBars = ScrollBars.None
            ElseIf hornew And Not verhor Then
                .ScrollBars = ScrollBars.Vertical
            Else
                .ScrollBars = ScrollBars.Horizontal
            End If
        End With
        hsbset = False

    End Sub

    Public Shared Function IsAutoSortOpen() As Boolean
        ' Open means an instance is found in OpenForms by GetAutoSortForm.
        Return IIf(IsNothing(GetAutoSortForm), False, True)
    End Function

    Public Shared Sub CloseAutoSort()
        Dim form As Form = GetAutoSortForm()
        If Not IsNothing(form) Then form.Close()
    End Sub

    Public Shared Sub BringAutoSortToFront()
        Dim form As Form = GetAutoSortForm()
        If Not IsNothing(form) Then form.BringToFront()
    End Sub

    ''' <summary>
    ''' Returns the first open form whose Name is "frmAutoSort", or Nothing.
    ''' </summary>
    Public Shared Function GetAutoSortForm() As Form
        For Each form As Form In My.Application.OpenForms
            If form.Name = "frmAutoSort" Then
                GetAutoSortForm = form
                Exit Function
            End If
        Next
        Return Nothing
    End Function
End Class
