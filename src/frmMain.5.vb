' Keeps the main form's status strip, grid hover tooltips, grid group-box captions and
' split-container grips up to date. RefreshStatusBar reads Database, Licence and StartParams, and
' shows connection, user, licence, reminder, mobile-booking and keyboard-lock state. Grid hover
' works in three steps that share one Label named "grdToolTip". CellMouseEnter calls InitRowstate,
' which builds the text and adds the label hidden. CellMouseMove positions and shows it, and
' CellMouseLeave disposes it. The SplitContainer handlers draw a dotted grip centred on each
' splitter and redraw it when the container is resized.
Imports Palettenkonto_v3.Allgemein
Imports Palettenkonto_v3.mdlDatenbank
Imports Palettenkonto_v3.Init
Imports PktoImport.PktoImport

Partial Public Class frmMain
    Inherits Form

#Region "StartParams"
#End Region

    ''' <summary>
    ''' Rebuilds every status-strip item from the current state, so it must be called again after a
    ''' connection, licence or keyboard-lock change. With no Database, the items fall back to
    ''' neutral icons, empty text, or hidden.
    ''' </summary>
    Private Sub RefreshStatusBar()

        ss_palkto.ShowItemToolTips = True
        ss_palkto.CanOverflow = False

        ss_register.BackgroundImage = My.Resources.license_key

        ' The connection icon shows whether the database is read-only. The text and tooltip then
        ' depend on the engine: file name for SQLite, name@server for PostgreSQL.
        If IsNothing(Database) = False Then
            If Database.DBSpecial.ISDBReadOnly = True Then
                ss_connectioninfo.BackgroundImage = My.Resources.database_lock
            Else
                ss_connectioninfo.BackgroundImage = My.Resources.database_share
            End If
            If Database.DBType = clsDatenbank.DBTypes.SQLite Then
                Dim param As String = ""
                ' With both start parameters set, the tooltip extra reads "Synchronous=OFF /
                ' Journal Mode=Persist". The separator is only added when something is already in
                ' param.
                If StartParams.ContainsKey("SQLiteSyncOff") Then
                    param += "Synchronous=OFF"
                End If
                If StartParams.ContainsKey("SQLiteJournalPresist") Then
                    param += IIf(param <> "", " / ", "") & "Journal Mode=Persist"
                End If

                ' Keeps only the part after the last backslash. If there is no backslash,
                ' LastIndexOfAny returns -1, so the whole name is shown.
                ss_connectioninfo.Text = Database.DBName.Substring(Database.DBName.LastIndexOfAny("\") + 1)
                ss_connectioninfo.ToolTipText = Database.LongDBInfoString(True) & ControlChars.NewLine & param
                If Database.DBSpecial.ISDBReadOnly = True Then
                    ss_connectioninfo.ForeColor = Color.Red
                    ss_connectioninfo.ToolTipText &= ml.getML("message066")
                Else
                    ss_connectioninfo.ForeColor = Control.DefaultForeColor
                End If
            ElseIf Database.DBType = clsDatenbank.DBTypes.PostgreSQL Then
                ss_connectioninfo.Text = Database.DBName & "@" & Database.DBServer
                ss_connectioninfo.ToolTipText = Database.LongDBInfoString(True)
            End If

            ss_dbuser.BackgroundImage = My.Resources.user
            If IsNothing(Database.DBBenutzer) = False Then
                ss_dbuser.Text = Database.DBBenutzer.benutzername
            Else
                ss_dbuser.Text = ""
            End If
        Else
            ss_connectioninfo.BackgroundImage = My.Resources.database
            ss_connectioninfo.Text = ""
            ss_connectioninfo.ToolTipText = ""

            ss_dbuser.BackgroundImage = My.Resources.user_silhouette_question
            ss_dbuser.Text = ""
        End If
        ss_dbuser.ToolTipText = ml.getML("loggeduser")

        'Registerin Details
        If Licence.LicenceNo > 0 Then

            ss_LicenceNo.Visible = True
            ss_LicenceNo.Width = 70
            ss_LicenceNo.BackgroundImage = My.Resources.users

            Dim countcons As Integer = 0
            Dim countmobilecons As Integer = 0
            If IsNothing(Database) = False Then
                countcons = Database.CountConnections
                countmobilecons = Database.CountMobileConnections
            End If
            ' "+" binds tighter than "&", so the two counts are added before concatenation. For
            ' example, 3 desktop + 1 mobile with 5 licences gives "4/5".
            Dim sLicenceStatus As String = countcons + countmobilecons & "/" & Licence.LicenceNo
            ss_LicenceNo.Text = sLicenceStatus
        Else
            ss_LicenceNo.Visible = False
        End If

        'Enddaum
        If Licence.EndDate <> Nothing Then
            ss_countdown.Visible = True

            ' Negative remaining days are clamped to 0. Then 0 is red with the expiry message, 1–7
            ' is red, 8–31 is dark green, and above 31 uses the default colour. Only that last
            ' branch sets the alarm-clock background image.
            Dim days As Long = Licence.RemainingDays()

            If days < 0 Then days = 0
            ss_countdown.Text = days.ToString

            If days = 0 Then
                ss_countdown.ForeColor = Color.Red
                ss_countdown.ToolTipText = ml.getML("message022", Licence.EndDate.ToShortDateString)
            ElseIf days <= 7 Then
                ss_countdown.ForeColor = Color.Red
                ss_countdown.ToolTipText = ml.getML("remainingdaystip", days.ToString, Licence.EndDate.ToShortDateString)
            ElseIf days <= 31 Then
                ss_countdown.ForeColor = Color.DarkGreen
                ss_countdown.ToolTipText = ml.getML("remainingdaystip", days.ToString, Licence.EndDate.ToShortDateString)
            Else
                ss_countdown.BackgroundImage = My.Resources.alarm_clock_select_remain
                ss_countdown.ForeColor = Control.DefaultForeColor
                ss_countdown.ToolTipText = ml.getML("remainingdaystip", days.ToString, Licence.EndDate.ToShortDateString)
            End If
        Else
            ss_countdown.Visible = False
        End If

        'Mobilebuchungen anzeigen
        Dim count As Integer = 0
        If IsNothing(Database) Then
            count = 0
        Else
            count = Database.CountMobileBuchungen
        End If
        If count > 0 Then
            ss_mobilebuchungen.ToolTipText = ml.getML("mobilebuchungentoimport", count)
            ss_mobilebuchungen.Visible = True
        Else
            ss_mobilebuchungen.ToolTipText = ""
            ss_mobilebuchungen.Visible = False
        End If

        'Wiedervorlagen
        Dim wvcount As Integer = 0
        If IsNothing(Database) Then
            wvcount = 0
        Else
            wvcount = Database.CountWiedervorlage
        End If
        If wvcount > 0 Then
            ss_wv.BackgroundImage = My.Resources.sticky_note
            ss_wv.ToolTipText = ml.getML("wiedervorlagetip", wvcount)
            ss_wv.Visible = True
        Else
            ss_wv.ToolTipText = ""
            ss_wv.Visible = False
        End If

        'Webbestellungen
        WebbestZaehlerAnzeigen()


        'CapsLock/NumLock
        If My.Computer.Keyboard.CapsLock = True Then
            ss_capsLock.ForeColor = Color.Black
        Else
            ss_capsLock.ForeColor = Color.DimGray
        End If
        ss_capsLock.BackgroundImage = My.Resources.keyboard
        ss_capsLock.Text = "CAPS"

        ' Like CAPS above, the lock state is shown only by colour (black when on, dim gray when
        ' off). It reflects the state at the time of the last refresh.
        If My.Computer.Keyboard.NumLock = True Then
            ss_numLock.ForeColor = Color.Black
        Else
            ss_numLock.ForeColor = Color.DimGray
        End If

        ss_numLock.BackgroundImage = My.Resources.keyboard_command
        ss_numLock.Text = "NUM"
    End Sub
    ''' <summary>
    ''' Builds tooltip text for the hovered cell and, if any text results, adds a hidden
    ''' "grdToolTip" label for grdCellMouseMove to place and show. Header rows (RowIndex &lt; 0)
    ''' produce nothing.
    ''' </summary>
    Private Sub InitRowstate(sender As Object, e As DataGridViewCellEventArgs)
        If IsNothing(Database) Then Exit Sub
        Dim g As DataGridView = DirectCast(sender, DataGridView)
        If e.RowIndex < 0 Then Exit Sub

        Dim sTT As String = ""
        ' ColumnIndex -1 is the row header. It collects row-state notes: lock, chain, main and
        ' standard-main key markers on grdTauschpartner, and a reorder-level warning on grids
        ' other than grdKonto.
        If e.ColumnIndex = -1 Then
            If g.Rows(e.RowIndex).Cells("lock").Value = True Then
                sTT &= ml.getML("rowstatelock") & ControlChars.NewLine
            End If

            If g.Name = "grdTauschpartner" Then
                If g.Rows(e.RowIndex).Cells("key").Value = Database.ChainKey Then
                    sTT &= ml.getML("rowstatechaintransaction") + ControlChars.NewLine
                End If
                If Database.mainkey.Contains(g.Rows(e.RowIndex).Cells("key").Value) Then
                    sTT &= ml.getML("rowstatemainkey") + ControlChars.NewLine
                End If
                If g.Rows(e.RowIndex).Cells("key").Value = Database.standardmainkey Then
                    sTT &= ml.getML("rowstatestandardmainkey") + ControlChars.NewLine
                End If
            End If
            If g.Name <> "grdKonto" Then
                Dim togradaempfer As Integer = 0
                Dim toempfaenger As Integer = 0
                ' For a carrier row, the partner is the first main key if it is nonzero, otherwise
                ' the single selected partner row, otherwise 0. The recipient is the row's key.
                ' For other grids, the row's key is the partner and the recipient stays 0.
                If g.Name = "grdLadungstraeger" Then
                    If Database.mainkey.Item(0) <> 0 Then
                        togradaempfer = Database.mainkey.Item(0)
                    ElseIf grdTauschpartner.SelectedRows.Count = 1 Then
                        togradaempfer = grdTauschpartner.SelectedRows(0).Cells("key").Value
                    End If
                    toempfaenger = g.Rows(e.RowIndex).Cells("key").Value
                Else
                    togradaempfer = g.Rows(e.RowIndex).Cells("key").Value
                End If
                If IsMeldebestandUnterschritten(togradaempfer, toempfaenger) = True Then
                    sTT &= ml.getML("rowstatemeldebestand") & ControlChars.NewLine
                End If
            End If
        Else
            ' On a data cell of grdTauschpartner, a non-empty text_info value becomes the whole
            ' tooltip text.
            If g.Name = "grdTauschpartner" Then
                With grdTauschpartner
                    If .Rows(e.RowIndex).Cells(.Columns.Item("text_info").Index).Value <> "" Then
                        sTT = .Rows(e.RowIndex).Cells(.Columns.Item("text_info").Index).Value
                    End If
                End With
            End If
        End If

        ' The label is created with Visible = False so it only appears once grdCellMouseMove has
        ' positioned it.
        If sTT <> "" Then
            Dim tooltip As New Label
            tooltip.AutoSize = True
            tooltip.BorderStyle = BorderStyle.FixedSingle
            tooltip.Text = sTT
            tooltip.UseMnemonic = False
            tooltip.Name = "grdToolTip"
            tooltip.Visible = False
            tooltip.Parent = Me
            Me.Controls.Add(tooltip)
        End If
    End Sub

    Private Sub grdTP_LT_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles grdLadungstraeger.CellMouseEnter, grdTauschpartner.CellMouseEnter
        InitRowstate(sender, e)
    End Sub

    Private Sub grdCellMouseLeave(sender As Object, e As DataGridViewCellEventArgs) Handles grdLadungstraeger.CellMouseLeave, grdTauschpartner.CellMouseLeave, grdKonto.CellMouseLeave
        ' Removes the hover label so the next CellMouseEnter starts with a fresh one.
        If IsNothing(Me.Controls("grdToolTip")) = False Then Me.Controls("grdToolTip").Dispose()
    End Sub

    Private Sub grdCellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdLadungstraeger.CellMouseMove, grdTauschpartner.CellMouseMove, grdKonto.CellMouseMove
        If IsNothing(Me.Controls("grdToolTip")) = False Then
            Me.Controls("grdToolTip").BringToFront()
            ' Cursor.Position is in screen coordinates; converting it to client coordinates gives a
            ' position relative to the form, 10 px above the pointer.
            Dim top As Integer = Me.PointToClient(System.Windows.Forms.Cursor.Position).Y - 10
            ' Keeps the label's bottom at least 20 px above the status strip. For example, with
            ' client height 600, strip 22 and label 40, the limit is 558; a top of 540 gives 580,
            ' so top becomes 518.
            If top + Me.Controls("grdToolTip").Height > Me.ClientSize.Height - ss_palkto.Height - 20 Then
                top = Me.ClientSize.Height - ss_palkto.Height - 20 - Me.Controls("grdToolTip").Height
            End If
            ' Places the label 10 px right of the pointer and shifts it left when it would come
            ' within 20 px of the right edge.
            Dim left As Integer = Me.PointToClient(System.Windows.Forms.Cursor.Position).X + 10
            If left + Me.Controls("grdToolTip").Width > Me.ClientSize.Width - 20 Then
                left = Me.ClientSize.Width - 20 - Me.Controls("grdToolTip").Width
            End If
            Me.Controls("grdToolTip").Top = top
            Me.Controls("grdToolTip").Left = left
            Me.Controls("grdToolTip").Visible = True
        End If
    End Sub

    Private Sub TagGroupbox(Name As String)
        ' Skips the caption while that grid is being restored. Otherwise it finds "grd"+Name and
        ' "gb_"+Name anywhere in the control tree.
        If mdlDataGridHelper.GridInRestore.ToLower = "grd" & Name.ToLower Then Exit Sub
        With DirectCast(Me.Controls.Find("grd" & Name, True).FirstOrDefault, DataGridView)
            Dim gb = DirectCast(Me.Controls.Find("gb_" & Name, True).FirstOrDefault, GroupBox)

            ' Counts use the "#,##0" format, so 1234 rows appear as "1,234" (separator per
            ' culture). The caption shows total rows and selected rows in brackets after the
            ' translated name.
            gb.Text = String.Format(ml.getML(Name) & " [{0} {1} - {2} {3}]", Format(.Rows.Count, "#,##0"), ml.getML("records"), Format(.SelectedRows.Count, "#,##0"), ml.getML("selectedrecords"))
        End With
    End Sub

    Private Sub SplitContainer_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer2.Paint, SplitContainer1.Paint, SplitContainer3.Paint, SplitContainer7.Paint

        Dim distance As Integer = 4 'Distance between points
        Dim points As Integer = 8 'Number of points
        Dim splitContainer = TryCast(sender, SplitContainer)
        Dim drawPoints(points - 1) As Point
        ' Offsets are centred on zero. With 8 points 4 px apart, the start is -(7*4/2) = -14, so
        ' the dots lie at -14, -10, …, +14 around the splitter's middle.
        Dim startPoint As Integer = -((points - 1) * distance / 2)


        Dim width As Integer = splitContainer.Width
        Dim height As Integer = splitContainer.Height
        Dim splitterDistance As Integer = splitContainer.SplitterDistance
        Dim splitterWidth As Integer = splitContainer.SplitterWidth

        Dim i As Integer = 0
        For i = 0 To points - 1
            ' A horizontal splitter spreads the dots along X at the splitter's vertical centre,
            ' and a vertical one spreads them along Y. The "/" divisions are floating point and
            ' are rounded when converted to Integer.
            If splitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal Then
                drawPoints(i) = New Point((width / 2) + startPoint, splitterDistance + splitterWidth / 2)
            Else
                drawPoints(i) = New Point(splitterDistance + splitterWidth / 2, (height / 2) + startPoint)
            End If
            startPoint += distance
        Next

        ' Each dot is a light 2×2 square with a dark square one pixel up-left, giving a raised
        ' look. p is a copy of the array element, so Offset changes only the loop variable.
        For Each p As Point In drawPoints
            p.Offset(0, 0)
            e.Graphics.FillRectangle(SystemBrushes.ControlLightLight, New Rectangle(p, New Size(2, 2)))
            p.Offset(-1, -1)
            e.Graphics.FillRectangle(SystemBrushes.ControlDark, New Rectangle(p, New Size(2, 2)))
        Next
    End Sub

    Private Sub SplitContainer_SizeChanged(sender As Object, e As System.EventArgs) Handles SplitContainer2.SizeChanged, SplitContainer1.SizeChanged, SplitContainer3.SizeChanged, SplitContainer7.SizeChanged
        Dim splitContainer = DirectCast(sender, SplitContainer)
        ' Forces a repaint so the grip dots move to the new centre after a resize.
        splitContainer.Invalidate()
    End Sub

    Private Sub SplitContainer_MouseUp(sender As Object, e As MouseEventArgs) Handles SplitContainer2.MouseUp, SplitContainer1.MouseUp, SplitContainer3.MouseUp, SplitContainer7.MouseUp
        ' Moves focus to btntransact once the mouse is released on the container.
        btntransact.Focus()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Disposes designer components only on explicit disposal. Finally makes sure the base
            ' form is disposed even if that throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.

#Region "Steuerungselemente"

#End Region

End Class
