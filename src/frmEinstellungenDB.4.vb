' Manages the mobile-device and transaction-clean-up parts of the database settings form, plus a
' Win32 tree-view item structure. A new mobile connection is checked against the server addresses,
' saved with a fresh token, then shown as QR codes. The grid is rebuilt after every change, and
' that rebuild also decides whether more devices may be added under the licence count. The erase
' path counts the movements up to the chosen date first. It then archives, copies documents,
' compresses and deletes documents in that order, stopping at the first failing step.
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class frmEinstellungenDB
    Inherits System.Windows.Forms.Form


#Region "Mobil"

    Private Sub btnaddmobile_Click(sender As Object, e As EventArgs) Handles btnaddmobile.Click

        ' A user must be chosen, because the connection is built around the selected clsBenutzer
        ' object.
        If IsNothing(cb_mobileuser.SelectedItem) Then
            MessageBox.Show(ml.getML("message061"), My.Application.Info.Title, MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The device is saved only when its QR code can be shown.
        If Not CheckMobileAddress(False, False) Then Exit Sub

        ' Without the max-date box ticked, the connection gets a fixed DateSerial value as its end
        ' date instead of the picker's date.
        Dim MobileCon As New clsMobileconnection(cb_mobileuser.SelectedItem, tb_mobiletag.Text,
                                                 IIf(cb_mobilemaxdate.Checked, dtpmobilemaxdate.Value.Date,
                                                     DateSerial(9870, 12, 31)))
        ' The token must exist before Save, because the stored record and the later QR payload
        ' both carry it.
        MobileCon.GenerateToken()

        ' The inputs are reset and the QR codes shown only when saving succeeds; a failed save
        ' leaves the form as it was.
        If MobileCon.Save Then
            tb_mobiletag.Text = ""
            cb_mobilemaxdate.Checked = False
            Fill_cb_mobileuser()
            ShowMobileBarcode(MobileCon)
        End If

    End Sub

    ''' <summary>
    ''' An address is usable with http:// or https:// and a host after it. Shows message085 and
    ''' returns False unless one address is usable and the port lies in 1 to 65535.
    ''' </summary>
    Private Function CheckMobileAddress(ByRef useip1 As Boolean, ByRef useip2 As Boolean) As Boolean

        If (tmpEinstellungen.DBIP.ToLower.StartsWith("http://") And tmpEinstellungen.DBIP.Length > 7) Or
           (tmpEinstellungen.DBIP.ToLower.StartsWith("https://") And tmpEinstellungen.DBIP.Length > 8) Then
            ' The flags are only ever set to True, never reset, so callers must pass them in as
            ' False.
            useip1 = True
        End If
        If (tmpEinstellungen.DBIP2.ToLower.StartsWith("http://") And tmpEinstellungen.DBIP2.Length > 7) Or
           (tmpEinstellungen.DBIP2.ToLower.StartsWith("https://") And tmpEinstellungen.DBIP2.Length > 8) Then
            useip2 = True
        End If

        ' Not binds tighter than And, and And tighter than Or, so this reads as (neither address
        ' usable) Or (port out of range). For example, a usable DBIP with port 0 still fails.
        If Not useip1 And Not useip2 Or (tmpEinstellungen.DBPort < 1 Or tmpEinstellungen.DBPort > 65535) Then
            MessageBox.Show(ml.getML("message085"), My.Application.Info.Title, MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds the encoded connection payload and up to three QR images, shows them in frmBMP, then
    ''' refreshes the grid.
    ''' </summary>
    Private Sub ShowMobileBarcode(MobileCon As clsMobileconnection)

        Dim useip1 As Boolean = False
        Dim useip2 As Boolean = False

        ' The same address check also fills useip1 and useip2, so an unusable address goes into
        ' the payload as an empty string.
        If Not CheckMobileAddress(useip1, useip2) Then Exit Sub

        Dim dict As New Dictionary(Of String, String)
        dict.Add("benutzer", MobileCon.Benutzername)
        ' The user's password goes in after passing through CodeString, and the whole URL is
        ' passed through CodeString again below.
        dict.Add("kennwort", CodeString(MobileCon.Benutzer.kennwort, True, False, False))
        dict.Add("ip", IIf(useip1, tmpEinstellungen.DBIP, ""))
        dict.Add("ip2", IIf(useip2, tmpEinstellungen.DBIP2, ""))
        dict.Add("port", tmpEinstellungen.DBPort)
        dict.Add("token", MobileCon.Token)
        dict.Add("enddate", GetDateStringFromDate(MobileCon.Enddate))
        ' demo is "1" for the light version and "0" otherwise.
        dict.Add("demo", IIf(Not Licence.IsVersionLight(), "0", "1"))

        Dim url As String = BuildUrlparams(dict)
        Dim codedurl As String = CodeString(url, True, False, False)

        Dim qr As Bitmap = GetQRCode(codedurl)

        'KB1
        Dim kb1url As String = GenerateShortURL(tmpEinstellungen.DBIP, tmpEinstellungen.DBPort, MobileCon.Token)
        Dim kb1 As Bitmap = Nothing
        ' An empty short URL leaves the image as Nothing, so frmBMP shows no code for that
        ' address.
        If kb1url <> "" Then kb1 = GetQRCode(kb1url)
        'KB2
        Dim kb2url As String = GenerateShortURL(tmpEinstellungen.DBIP2, tmpEinstellungen.DBPort, MobileCon.Token)
        Dim kb2 As Bitmap = Nothing
        If kb2url <> "" Then kb2 = GetQRCode(kb2url)

        'Anzeigen des BMP
        frmBMP.username = MobileCon.Benutzername
        frmBMP.pic_qr.Image = qr
        frmBMP.InfoText1 = ml.getML("BMPInfoMsg")
        frmBMP.pic_kb1.Image = kb1
        frmBMP.InfoText2 = ml.getML("BMPInfoMsg2", kb1url)
        frmBMP.pic_kb2.Image = kb2
        frmBMP.Infotext3 = ml.getML("BMPInfoMsg3", kb2url)
        ' ShowDialog blocks until the user closes the QR window, so the grid refresh below sees
        ' its final state.
        frmBMP.ShowDialog(Me)

        grdMobileUser_Fill()
        ' Setting the default form instance to Nothing disposes it, so the next call gets a fresh
        ' frmBMP.
        frmBMP = Nothing

        kb1 = Nothing
        kb2 = Nothing
    End Sub

    ''' <summary>
    ''' Lists clsBenutzer objects themselves, so SelectedItem can be handed straight to
    ''' clsMobileconnection; the combo shows their benutzername.
    ''' </summary>
    Sub Fill_cb_mobileuser()
        cb_mobileuser.Items.Clear()
        For Each b As clsBenutzer In tmpEinstellungen.MyBenutzer.Benutzer.List
            cb_mobileuser.Items.Add(b)
            cb_mobileuser.DisplayMember = "benutzername"
        Next
    End Sub

    Private Sub cb_mobilemaxdate_CheckedChanged(sender As Object, e As EventArgs) _
        Handles cb_mobilemaxdate.CheckedChanged
        dtpmobilemaxdate.Enabled = cb_mobilemaxdate.Checked
    End Sub


    ''' <summary>
    ''' The Static variables keep the last sort between calls. An empty argument reuses the earlier
    ''' value, so a plain refresh keeps the user's sort; the very first call sorts by "key"
    ''' ascending.
    ''' </summary>
    Private Sub grdMobileUser_Fill(Optional SortColumn As String = "", Optional SortDirection As String = "")

        Static sortColumn_Static As String = "key"
        Static sortDirection_Static As String = "ASC"

        sortColumn_Static = IIf(SortColumn <> "", SortColumn, sortColumn_Static)
        sortDirection_Static = IIf(SortDirection <> "", SortDirection, sortDirection_Static)

        StopSaveGridState()

        grdMobileUser.DataSource = Nothing

        ' The grid is cleared before this check, so with no database it stays empty.
        If IsNothing(Database) Then Exit Sub

        Dim mbList As New List(Of clsMobileconnection)
        mbList = Database.MobilConLoadAll

        'Sortierfunktionen für Generics. Entweder "OrderBy & ThenBy" oder "OrderByDecending & ThenByDecending"
        Dim orderedList As IEnumerable(Of clsMobileconnection)

        If sortDirection_Static = "ASC" Then
            ' CallByName reads the property whose name is in sortColumn_Static at run time; a name
            ' that is not a property of clsMobileconnection makes it throw.
            orderedList = mbList.OrderBy(Function(x) CallByName(x, sortColumn_Static, CallType.Get))
        Else
            orderedList = mbList.OrderByDescending(Function(x) CallByName(x, sortColumn_Static, CallType.Get))
        End If


        Dim dt As New BindingSource
        ' A list: Mono's BindingSource resets the enumerator, which LINQ's ordering does not support.
        dt.DataSource = orderedList.ToList

        With grdMobileUser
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
            .DataSource = dt

            ' Unwanted column names are collected first and removed after the loop, so .Columns is
            ' not changed while it is being enumerated.
            Dim removelist As New List(Of Object)

            For Each x As DataGridViewColumn In .Columns
                Select Case x.DataPropertyName
                    Case "Tag"
                        x.HeaderText = ml.getML("grdMobileUserColumnTag")
                    Case "Mobilename"
                        x.HeaderText = ml.getML("grdMobileUserColumnMobilenname")
                    Case "Benutzername"
                        x.HeaderText = ml.getML("grdMobileUserColumnBenutzername")
                    Case "Enddate"
                        x.HeaderText = ml.getML("grdMobileUserColumnEnddate")
                    Case "Startdate"
                        x.HeaderText = ml.getML("grdMobileUserColumnStartdate")
                    Case "Lastcontact"
                        x.HeaderText = ml.getML("grdMobileUserColumnLastcontact")
                    Case "Activated"
                        x.HeaderText = ml.getML("grdMobileUserColumnActivated")
                        x.SortMode = DataGridViewColumnSortMode.Automatic
                    ' Any property not named above is dropped from the grid.
                    Case Else
                        removelist.Add(x.DataPropertyName)
                End Select
            Next

            For Each x In removelist
                .Columns.Remove(x)
            Next

            ' The glyph is set only if that column survived the removal, and it is what the
            ' header-click handler reads to toggle the direction.
            If .Columns.Contains(sortColumn_Static) Then
                .Columns.Item(sortColumn_Static).HeaderCell.SortGlyphDirection =
                    IIf(sortDirection_Static = "ASC", SortOrder.Ascending, SortOrder.Descending)
            End If
        End With

        RestoreGridStates(grdMobileUser)

        ' Activated connections count as used licences; the label also shows the licence number
        ' and the total connection count.
        Dim licenceused As Integer = mbList.FindAll(Function(x) x.Activated).Count
        lbl_mobilelicenceinfo.Text = ml.getML("mobilelicenceinfo", Licence.LicenceNo.ToString,
                                              mbList.Count.ToString, licenceused.ToString)

        gb_addmobiledevice.Enabled = False

        ' The add box stays disabled with an empty user list unless the users are up to date and
        ' the licence limit is not reached.
        cb_mobileuser.Items.Clear()
        If AreUsersUpToDate() Then
            ' A LicenceNo of 0 means no limit here. For example, LicenceNo 5 with 5 connections
            ' disables adding, while LicenceNo 0 with 5 connections keeps it enabled.
            If Not (mbList.Count >= Licence.LicenceNo And Licence.LicenceNo <> 0) Then
                gb_addmobiledevice.Enabled = True
                Fill_cb_mobileuser()
            End If
        End If

        For Each row As DataGridViewRow In grdMobileUser.Rows
            ' An expired end date wins over activation, so an activated but expired row is
            ' coloured OrangeRed.
            If row.Cells("Enddate").Value < Now.Date Then
                row.DefaultCellStyle.BackColor = Color.OrangeRed
            ElseIf row.Cells("Activated").Value = True Then
                row.DefaultCellStyle.BackColor = Color.LightGreen
            End If
        Next

    End Sub

    Private Sub btnremovemobile_Click(sender As Object, e As EventArgs) Handles btnremovemobile.Click
        ' Each selected row's bound connection is killed before the grid is rebuilt once at the
        ' end.
        For Each row As DataGridViewRow In grdMobileUser.SelectedRows
            Dim mb As clsMobileconnection = row.DataBoundItem
            mb.Kill()
        Next
        grdMobileUser_Fill()
    End Sub

    Private Sub grdMobileUser_ColumnHeaderMouseClick(sender As Object,
                                                     e As DataGridViewCellMouseEventArgs) _
        Handles grdMobileUser.ColumnHeaderMouseClick
        If (e.Button <> MouseButtons.Left) Then Exit Sub

        Dim NewSortDirection As String = ""

        ' Only an Ascending glyph flips to DESC; any other state, including an unsorted column,
        ' gives ASC.
        Select Case grdMobileUser.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection
            Case SortOrder.Ascending : NewSortDirection = "DESC"
            Case Else : NewSortDirection = "ASC" 'Sort Ascending
        End Select

        ' The column's DataPropertyName is passed on, and grdMobileUser_Fill uses it as the
        ' property name for sorting.
        grdMobileUser_Fill(grdMobileUser.Columns(e.ColumnIndex).DataPropertyName.ToString, NewSortDirection)
    End Sub

    Private Sub grdMobileUser_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) _
        Handles grdMobileUser.CellDoubleClick

        If IsNothing(grdMobileUser.CurrentRow) Then Exit Sub
        If e.RowIndex < 0 Then Exit Sub

        ' Only devices not yet activated get their QR codes shown again; activated ones show
        ' message064 instead.
        If grdMobileUser.Rows(e.RowIndex).Cells("Activated").Value = False Then
            ShowMobileBarcode(grdMobileUser.CurrentRow.DataBoundItem)
        Else
            MessageBox.Show(ml.getML("message064"), My.Application.Info.Title, MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btnmobileopenlog_Click(sender As Object, e As EventArgs) Handles btnmobileopenlog.Click
        OpenMobileLog()
    End Sub

    Private Sub btnmobileerase_Click(sender As Object, e As EventArgs) Handles btnmobileerase.Click
        EraseMobileLog()
    End Sub

#End Region

#Region "Ausbuchungen und Archivierungen"

    Private Function GetArchivePath() As String

        MessageBox.Show(ml.getML("message067"), My.Application.Info.Title, MessageBoxButtons.OK,
                        MessageBoxIcon.Information)

        ' If the dialog is cancelled, SelectedPath is typically empty, and EraseTransactions
        ' treats that as failure.
        Dim fo As New FolderBrowserDialog
        fo.ShowDialog()

        Return fo.SelectedPath
    End Function

    Private Function MakeArchive(ArchivePath As String) As Boolean
        ' The archive covers everything up to the date chosen in dtparchdate.
        If ArchivateDatabase(ArchivePath, dtparchdate.Value.Date, Me) Then
            Return True
        Else
            MessageBox.Show(ml.getML("message069"), My.Application.Info.Title, MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Each step returns False on failure before the next one runs, so the document deletion at the
    ''' end happens only after archive, copy and compression have all succeeded.
    ''' </summary>
    Public Function EraseTransactions() As Boolean

        If cb_makearchive.Checked Then
            Dim ArchivePath As String = GetArchivePath()
            If ArchivePath = "" Or Not Directory.Exists(ArchivePath) Then
                MessageBox.Show(ml.getML("message072"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If Not MakeArchive(ArchivePath) Then Return False
            If cb_savedocuments.Checked Then
                If Not CopyTransactionDocuments(ArchivePath, dtparchdate.Value.Date, Me) Then Return False
            End If
        End If

        If Not CompressTransactions(dtparchdate.Value.Date, cb_consolidatedata.Checked, tb_etinfotext.Text.Trim, Me) _
        Then Return False


        ' Documents are deleted only when they were first copied into the archive.
        If cb_makearchive.Checked AndAlso cb_savedocuments.Checked Then
            Database.KillDocumentsOfType(Database.GetDocumentPath & "\transaction", "bewegungen_kopf", "key")
        End If

        Return True
    End Function

    Private Sub btn_erasetransactions_Click(sender As Object, e As EventArgs) Handles btnerasetransactions.Click

        ' The main form's database-check timer is paused while erasing and turned back on
        ' afterwards, whatever the outcome.
        frmMain.tmrDBcheck.Enabled = False
        btnerasetransactions.Enabled = False

        Cursor = Cursors.WaitCursor

        Dim ret As Boolean = False
        ' The erase runs only when at least one movement falls in the range; zero leaves ret False
        ' and shows message071.
        If RefreshEraseInfo() > 0 Then ret = EraseTransactions()

        Cursor = Cursors.Arrow

        If ret = True Then
            Dim sarc As String = ""
            If cb_makearchive.Checked Then sarc = ml.getML("message068") & vbNewLine
            MessageBox.Show(sarc & ml.getML("message070"), My.Application.Info.Title, MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
        Else
            MessageBox.Show(ml.getML("message071"), My.Application.Info.Title, MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
        End If

        btnerasetransactions.Enabled = True
        ' The counts are refreshed so the label reflects the state after erasing.
        RefreshEraseInfo()
        frmMain.tmrDBcheck.Enabled = True

    End Sub

    Public Function RefreshEraseInfo() As Long
        Dim commandstring As String = ""
        Dim alle As Long = 0
        Dim bis As Long = 0
        Dim ProzBis As String = ""

        ' Movements count when their header time lies before the day after the chosen date, so the
        ' whole chosen day is included.
        commandstring =
            "SELECT COUNT(*) FROM bewegungen WHERE bewegungen_kopf_key IN (SELECT DISTINCT key FROM bewegungen_kopf WHERE zeit < '" &
            GetTimestamp(DateValue(dtparchdate.Value.Date.AddDays(1))) & "')"

        Dim ds As DataTable = Database.DBSpecial.GetDataset(commandstring, False).Tables("table")
        If ds.Rows.Count = 1 Then bis = ds.Rows(0).Item(0)
        ds.Clear()

        commandstring = "SELECT COUNT(*) FROM bewegungen"

        ds = Database.DBSpecial.GetDataset(commandstring, False).Tables("table")
        If ds.Rows.Count = 1 Then alle = ds.Rows(0).Item(0)
        ds = Nothing

        ' Gives the share in percent: with bis 250 and alle 1000, alle/100 is 10 and 250/10 gives
        ' "25".
        ProzBis = Format(bis / (alle / 100), "0.##")

        lbl_etinfo.Text = ml.getML("etinfo", Format(bis, "#,##0"), Format(alle, "#,##0"), ProzBis)

        ' The count up to the date is returned, and the erase button uses it to decide whether to
        ' run.
        Return bis
    End Function

    Private Sub RefreshEraseInfo(sender As Object, e As EventArgs) Handles dtparchdate.ValueChanged
        RefreshEraseInfo()
    End Sub

    Private Sub cb_makearchive_CheckedChanged(sender As Object, e As EventArgs) _
        Handles cb_makearchive.CheckedChanged
        ' Copying documents is only offered when an archive is made.
        cb_savedocuments.Enabled = cb_makearchive.Checked
    End Sub

    Private Sub cb_savedocuments_CheckedChanged(sender As Object, e As EventArgs) _
        Handles cb_savedocuments.CheckedChanged

        If cb_savedocuments.Checked Then
            Dim p As String = Database.GetDocumentPath
            If Not Directory.Exists(p) Then
                MessageBox.Show(ml.getML("message052"), My.Application.Info.Title, MessageBoxButtons.OK,
                                MessageBoxIcon.Stop)
                ' Unticking here fires this handler again, but with Checked False it does nothing
                ' more.
                cb_savedocuments.CheckState = CheckState.Unchecked
            End If
        End If

    End Sub

    Private Sub cb_usercontrol_CheckedChanged(sender As Object, e As EventArgs) _
        Handles cb_usercontrol.CheckedChanged

        ' The light-version block applies only when user control is currently off in the settings
        ' and the box gets ticked; turning it off is never blocked.
        If Not tmpEinstellungen.Benutzersteuerung Then
            If cb_usercontrol.Checked Then
                If Licence.IsVersionLight() Then
                    MessageBox.Show(ml.getML("message060"), My.Application.Info.Title, MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)
                    cb_usercontrol.Checked = False
                End If
            End If
        End If
    End Sub

#End Region


End Class

#Region "Win32Stuff"

Partial Public Class frmEinstellungenDB

    ''' <summary>
    ''' The fields follow the Win32 TVITEM member order under the default sequential layout of a
    ''' structure, and lpszText is marshalled as a platform-width character string pointer.
    ''' </summary>
    Public Structure TVITEM
        Public mask As Integer
        Public hItem As IntPtr
        Public state As Integer
        Public stateMask As Integer
        <MarshalAs(UnmanagedType.LPTStr)> Public lpszText As String
        Public cchTextMax As Integer
        Public iImage As Integer
        Public iSelectedImage As Integer
        Public cChildren As Integer
        Public lParam As IntPtr
    End Structure


End Class

#End Region
