''' <summary>
''' Edits one booking (a header with date/time, document number, text, three user fields and two
''' transport partners, plus a grid of load-carrier movements) and optionally a chained return
''' booking held as a second page. Load reads settings, builds three field-setting lists, assigns an
''' automatic number and binds the header controls and grid to buchung(page); the chain buttons
''' change page and then copy shared fields, rebind and refill. Whether each control is enabled is
''' recomputed from five rules: read-only database, signature, automatic numbering, no-time setting
''' and validated movements. Saving writes each page from 0 to page through UpdateComplete, then
''' runs post actions such as resubmission editing and printing.
''' </summary>
Public Class frmBuchung

    ''' <summary>
    ''' buchung(0) holds the booking being edited. buchung(1) stays Nothing unless a chained return
    ''' booking was supplied, and IsNothing(buchung(1)) decides throughout whether page switching,
    ''' locked-field marks and a second automatic number apply.
    ''' </summary>
    Public buchung(1) As clsBuchung 'Variable wird wegen evl. Folgebuchung mit 2 Elemente dimensioniert
    ''' <summary>
    ''' Index into buchung (0 or 1), changed only by the chain buttons. Nearly every method reads
    ''' buchung(page), so page must be set before any control is refilled or rebound.
    ''' </summary>
    Public page As Integer = 0
    ''' <summary>
    ''' Set to False at the start of SaveBuchung and to True as soon as one page's UpdateComplete
    ''' succeeds, so after a save it tells whether anything was written.
    ''' </summary>
    Public BuchungDone As Boolean = False
    ''' <summary>
    ''' Reset to False in Load and set to True by HandlePostActions when the matching checkbox is
    ''' checked; this form only sets the flag and never acts on it itself.
    ''' </summary>
    Public OpenDocumentAfterClose As Boolean
    ''' <summary>
    ''' Load-carrier catalogue, loaded once in Load. The grid looks up short names and hover images
    ''' in it by lt_key, and the add combo is filled from it.
    ''' </summary>
    Private LTs As clsLadungstraegerCol
    ''' <summary>
    ''' Each of the three lists holds one clsTransactionInfo per enum value, created with its
    ''' settings section name; only entries whose Checked is True take part in that feature.
    ''' </summary>
    Private colTransactionInfosForDoublecheck As New List(Of clsTransactionInfo)
    ''' <summary>
    ''' Read both when fields are highlighted and when a save is validated, so the highlight and the
    ''' save check always refer to the same fields.
    ''' </summary>
    Private colTransactionInfosForMandatoryfields As New List(Of clsTransactionInfo)
    ''' <summary>
    ''' Built from TransactionDiscreteInfoFields, which unlike the other two lists also has tdate
    ''' and ttime. It decides which header fields are shared between the two chain pages.
    ''' </summary>
    Private colTransactionInfosForChainTransaction As New List(Of clsTransactionInfo)

    Private Sub frmBuchung_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The wait cursor stays on for the whole sequence of database reads below.
        Me.UseWaitCursor = True

        'Übersetzung starten
        ml.Language_Set(Me)

        'Signatur laden
        ShowSignature()

        OpenDocumentAfterClose = False

        'Properties aus Datenbank laden
        Database.LoadSystemSettings()

        'Datagrid handler starten
        SetGridHandlers(True, Me.grdBuchung)

        'Felder sammeln für Dubletten Check
        For Each TIEnum In System.Enum.GetValues(GetType(clsEinstellungenDB.TransactionInfoFields))
            Dim ti = New clsTransactionInfo(TIEnum, "DoublecheckFields")
            colTransactionInfosForDoublecheck.Add(ti)
        Next

        'Pflichtfelder sammeln
        For Each TIEnum In System.Enum.GetValues(GetType(clsEinstellungenDB.TransactionInfoFields))
            Dim ti = New clsTransactionInfo(TIEnum, "MandatoryFields")
            colTransactionInfosForMandatoryfields.Add(ti)
        Next

        ' This list is also read by isFieldDistinct inside Autonum, so it must exist before
        ' numbering runs.
        For Each TIEnum In System.Enum.GetValues(GetType(clsEinstellungenDB.TransactionDiscreteInfoFields))
            Dim ti = New clsTransactionInfo(TIEnum, "DiscreteTransactionFields")
            colTransactionInfosForChainTransaction.Add(ti)
        Next

        'Controls auf Buttons für Kettenbuchung überprüfen
        SwitchButtonsForKettenbuchung()

        'Check-Status von Checkboxen (System) laden
        SetCheckBoxStates()

        'Kopfdaten auffüllen
        If buchung(page).kopf_key <> 0 Then
            lbl_creatorinfo.Text = buchung(page).create_user & "/" & buchung(page).create_time
            lbl_editorinfo.Text = buchung(page).edit_user & "/" & buchung(page).edit_time
            btnchangetp1.Visible = True
            btnchangetp2.Visible = True
            ' Appends the translated label and the header key to the title, for example " [<label>
            ' 1234]" for kopf_key 1234.
            Me.Text += " [" & ml.getML("BuchungNr") & " " & buchung(page).kopf_key & "]"
        Else
            lbl_creatorinfo.Text = ""
            lbl_editorinfo.Text = ""
            btnchangetp1.Visible = False
            btnchangetp2.Visible = False
        End If

        'Autonum
        Autonum()

        'LT Combo laden
        LTs = New clsLadungstraegerCol
        ' Must come before FillLTCombo, which exits without doing anything while LTs is Nothing.
        LTs.LoadAll()
        ' Sorts by short name so the add combo lists carriers alphabetically; the combo keeps this
        ' order because it is filled by walking LTList.
        LTs.LTList.Sort(Function(x, y) x.kurzbez.CompareTo(y.kurzbez))
        FillLTCombo()

        'Steuerelemente einstellen
        HandleControlStats()
        HandleControlColor()

        'Double-check Felder aktivieren je nach Einstellung
        ActivateDoubleCheckFields()

        'Pflichtfelder markieren
        MarkFieldsAsMandatory()

        'Transportpartner Daten anzeigen
        FillTPs()

        'Binding der Eingabefelder an Buchungsklasse
        BindInputFieldsToBuchung()

        ' The grid is built after binding; both it and the combo read buchung(page), which is
        ' still page 0 at this point.
        FillgrdBuchung()

        'Markierung von Steuerelemente für Infos die zwischen Buchungen nicht geändert werden dürfen
        MarkDiscreteTransactionInfo()

        ' Discrete-field marks are set last; they only change label images and need the chain list
        ' and buchung(1).
        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Runs after the form is first displayed. For each of the three user fields it applies
    ''' visibility, caption, list contents and drop-down style from the settings.
    ''' </summary>
    Private Sub frmBuchung_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.WaitCursor
        'Benutzerdefiniterte Felders anzeigen bzw. verstecken
        Dim i As Integer = 1
        Do
            ' A user field counts as active only when its setting is exactly "1"; its label, combo
            ' and add button are all hidden otherwise.
            Dim bvis As Boolean = IIf(Database.SettingsGetString("userfield" & i & "_active") = "1", True, False)
            ' Controls are looked up by name inside FlowLayoutPanel1, so renaming any of them
            ' breaks this loop with a null reference.
            Dim flp As FlowLayoutPanel = gb_buchungsinfo.Controls.Item("FlowLayoutPanel1")
            Dim cb As ComboBox = flp.Controls.Item("cbuserfield" & i)
            ' The style is reset to DropDown on every pass, so DropDownList is only set below when
            ' the bounded-list setting asks for it.
            cb.DropDownStyle = ComboBoxStyle.DropDown
            flp.Controls.Item("lbluserfield" & i).Visible = bvis
            flp.Controls.Item("cbuserfield" & i).Visible = bvis
            flp.Controls.Item("btnadduserlist_" & i).Visible = bvis

            If bvis Then
                Dim U_field_name As String = Database.SettingsGetString("userfield" & i & "_name")
                ' An empty configured name falls back to the translated default caption for that
                ' field number.
                If U_field_name = "" Then U_field_name = ml.getML("userfield" & i)
                flp.Controls.Item("lbluserfield" & i).Text = U_field_name
                ' Processes pending window messages so the new caption can appear before the
                ' possibly slow list fill that follows.
                Application.DoEvents()

                'CB Userfield auffüllen
                If Not Database.DBSpecial.ISDBReadOnly Then Fill_Userfield(i, flp.Controls.Item("cbuserfield" & i), buchung(page).tp1.key, buchung(page).tp2.key)
                ' "Eingabe aus der Auswahl ergänzen": typed input is completed from the list.
                If Database.SettingsGetString("userfield" & i & "_FillFromSelection") = "1" Then
                    ' Autocomplete reads the combo's own items, so it only offers values that
                    ' Fill_Userfield has loaded.
                    cb.AutoCompleteSource = AutoCompleteSource.ListItems
                    cb.AutoCompleteMode = AutoCompleteMode.Append
                End If
            End If

            ' Applies only to fields whose fill type is a user list. This check does not depend on
            ' whether the field is active, so hidden fields are handled too.
            If Database(i) = clsEinstellungenDB.UserfieldFillTypes.Userlist Then
                Dim bUserlistBound As Boolean = IIf(Database.SettingsGetString("userfield" & i & "_BoundedUserlist") = "1", True, False)
                If bUserlistBound Then
                    ' Before switching to DropDownList, the booking's current value is added as an
                    ' item if it is missing. Otherwise a stored value that is not in the list
                    ' could not be shown in a list-only combo.
                    Dim cbText As String = cb.Text
                    If Not cb.Items.Contains(cbText) Then cb.Items.Add(cbText)
                    cb.DropDownStyle = ComboBoxStyle.DropDownList
                End If
            End If

            i += 1
        Loop While i <= 3
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Called from Load and after every page switch. It rebinds the seven header controls to
    ''' whichever booking buchung(page) currently points at.
    ''' </summary>
    Private Sub BindInputFieldsToBuchung()
        ' Clear first: adding a second binding for the same property throws. This method runs
        ' again on every page switch. Mono leaves a cleared binding listening to its control, so
        ' each old binding is stopped first and cannot write into the other page's booking.
        For Each ctrl As Control In {dtpdatum, dtpzeit, tbbelegnr, tbtext, cbuserfield1, cbuserfield2, cbuserfield3}
            For Each b As Binding In ctrl.DataBindings
                b.DataSourceUpdateMode = DataSourceUpdateMode.Never
                b.ControlUpdateMode = ControlUpdateMode.Never
            Next
        Next
        dtpdatum.DataBindings.Clear()
        ' Both pickers bind to the same zeit property, one editing the date part and one the time
        ' part. With OnPropertyChanged, each change writes to the booking at once instead of on
        ' validation.
        dtpdatum.DataBindings.Add("Value", buchung(page), "zeit", True, DataSourceUpdateMode.OnPropertyChanged)
        dtpzeit.DataBindings.Clear()
        dtpzeit.DataBindings.Add("Value", buchung(page), "zeit", True, DataSourceUpdateMode.OnPropertyChanged)
        tbbelegnr.DataBindings.Clear()
        tbbelegnr.DataBindings.Add("Text", buchung(page), "belegnr", True, DataSourceUpdateMode.OnPropertyChanged)
        tbtext.DataBindings.Clear()
        tbtext.DataBindings.Add("Text", buchung(page), "text", True, DataSourceUpdateMode.OnPropertyChanged)
        cbuserfield1.DataBindings.Clear()
        cbuserfield1.DataBindings.Add("Text", buchung(page), "userfield1", True, DataSourceUpdateMode.OnPropertyChanged)
        cbuserfield2.DataBindings.Clear()
        cbuserfield2.DataBindings.Add("Text", buchung(page), "userfield2", True, DataSourceUpdateMode.OnPropertyChanged)
        cbuserfield3.DataBindings.Clear()
        cbuserfield3.DataBindings.Add("Text", buchung(page), "userfield3", True, DataSourceUpdateMode.OnPropertyChanged)
    End Sub

    ''' <summary>
    ''' Returns True as soon as one movement on the current page has a positive valid_key, and False
    ''' for an empty list. The revision rules use it to lock and colour the header once anything is
    ''' validated.
    ''' </summary>
    Private Function IsValidatedBewegungIn() As Boolean
        For Each b In buchung(page).bewegungen
            If b.valid_key > 0 Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Without a chain booking only OK and Exit are offered. With one, page 0 offers Forward and
    ''' Exit and page 1 offers Back and OK, so saving is only possible from page 1, where
    ''' SaveBuchung covers both pages.
    ''' </summary>
    Private Sub SwitchButtonsForKettenbuchung()
        If IsNothing(buchung(1)) Then
            btnchainback.Visible = False
            btnchainforward.Visible = False
            btnok2.Visible = True
            btnexit.Visible = True
            Return
        End If

        Select Case page
            Case 0
                btnchainback.Visible = False
                btnchainforward.Visible = True
                btnok2.Visible = False
                btnexit.Visible = True
            Case Else
                btnchainback.Visible = True
                btnchainforward.Visible = False
                btnok2.Visible = True
                btnexit.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Checks the controls' text rather than the booking objects and returns at the first checked
    ''' field that is blank after trimming. A mandatory user field only counts while that field is
    ''' active, so hidden fields never block a save.
    ''' </summary>
    Private Function IsMandatoryFieldEmpty() As Boolean
        For Each ti In colTransactionInfosForMandatoryfields
            If ti.Checked Then
                Select Case ti.eName
                    Case clsEinstellungenDB.TransactionInfoFields.belegnr
                        If tbbelegnr.Text.Trim = "" Then Return True
                    Case clsEinstellungenDB.TransactionInfoFields.text
                        If tbtext.Text.Trim = "" Then Return True
                    Case clsEinstellungenDB.TransactionInfoFields.userfield1
                        If IIf(Database.SettingsGetString("userfield1_active") = "1", True, False) And Me.cbuserfield1.Text.Trim = "" Then Return True
                    Case clsEinstellungenDB.TransactionInfoFields.userfield2
                        If IIf(Database.SettingsGetString("userfield2_active") = "1", True, False) And Me.cbuserfield2.Text.Trim = "" Then Return True
                    Case clsEinstellungenDB.TransactionInfoFields.userfield3
                        If IIf(Database.SettingsGetString("userfield3_active") = "1", True, False) And Me.cbuserfield3.Text.Trim = "" Then Return True
                End Select
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Resets all five fields to the window colour first, because it is called again after a
    ''' signature is erased; fields that stopped being mandatory must lose their yellow.
    ''' </summary>
    Private Sub MarkFieldsAsMandatory()
        Me.tbbelegnr.BackColor = SystemColors.Window
        Me.tbtext.BackColor = SystemColors.Window
        Me.cbuserfield1.BackColor = SystemColors.Window
        Me.cbuserfield2.BackColor = SystemColors.Window
        Me.cbuserfield3.BackColor = SystemColors.Window
        For Each ti In colTransactionInfosForMandatoryfields
            If ti.Checked Then
                Select Case ti.eName
                    Case clsEinstellungenDB.TransactionInfoFields.belegnr
                        Me.tbbelegnr.BackColor = Color.LightYellow
                    Case clsEinstellungenDB.TransactionInfoFields.text
                        Me.tbtext.BackColor = Color.LightYellow
                    Case clsEinstellungenDB.TransactionInfoFields.userfield1
                        Me.cbuserfield1.BackColor = Color.LightYellow
                        ' For a mandatory field with a bounded user list the combo is owner-drawn.
                        ' Items that are not selected are then filled with combo.BackColor, so the
                        ' mandatory yellow carries into the drawn items.
                        If IIf(Database.SettingsGetString("userfield1_BoundedUserlist") = "1", True, False) Then
                            Me.cbuserfield1.DrawMode = DrawMode.OwnerDrawFixed
                            AddHandler cbuserfield1.DrawItem, AddressOf cbuserfieldX_DrawItem
                        Else
                            RemoveHandler cbuserfield1.DrawItem, AddressOf cbuserfieldX_DrawItem
                            Me.cbuserfield1.DrawMode = DrawMode.Normal
                        End If

                    Case clsEinstellungenDB.TransactionInfoFields.userfield2
                        Me.cbuserfield2.BackColor = Color.LightYellow
                        If IIf(Database.SettingsGetString("userfield2_BoundedUserlist") = "1", True, False) Then
                            Me.cbuserfield2.DrawMode = DrawMode.OwnerDrawFixed
                            AddHandler cbuserfield2.DrawItem, AddressOf cbuserfieldX_DrawItem
                        Else
                            RemoveHandler cbuserfield2.DrawItem, AddressOf cbuserfieldX_DrawItem
                            Me.cbuserfield2.DrawMode = DrawMode.Normal
                        End If

                    Case clsEinstellungenDB.TransactionInfoFields.userfield3
                        Me.cbuserfield3.BackColor = Color.LightYellow
                        If IIf(Database.SettingsGetString("userfield3_BoundedUserlist") = "1", True, False) Then
                            Me.cbuserfield3.DrawMode = DrawMode.OwnerDrawFixed
                            AddHandler cbuserfield3.DrawItem, AddressOf cbuserfieldX_DrawItem
                        Else
                            RemoveHandler cbuserfield3.DrawItem, AddressOf cbuserfieldX_DrawItem
                            Me.cbuserfield3.DrawMode = DrawMode.Normal
                        End If

                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws one combo item. Selected items are drawn white on the system hot-track colour; other
    ''' items use the combo's own back and fore colours.
    ''' </summary>
    Private Sub cbuserfieldX_DrawItem(sender As Object, e As DrawItemEventArgs)
        Dim combo As ComboBox = CType(sender, ComboBox)
        ' A negative index means there is no item to draw, so nothing is painted.
        If e.Index < 0 Then Return
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            Using bgBrush As New SolidBrush(SystemColors.HotTrack), fgBrush As New SolidBrush(Color.White)
                e.Graphics.FillRectangle(bgBrush, e.Bounds)
                e.Graphics.DrawString(combo.Items(e.Index).ToString(), e.Font, fgBrush, New Point(e.Bounds.X, e.Bounds.Y))
            End Using
        Else
            Using bgBrush As New SolidBrush(combo.BackColor), fgBrush As New SolidBrush(combo.ForeColor)
                e.Graphics.FillRectangle(bgBrush, e.Bounds)
                e.Graphics.DrawString(combo.Items(e.Index).ToString(), e.Font, fgBrush, New Point(e.Bounds.X, e.Bounds.Y))
            End Using
        End If
        e.DrawFocusRectangle()
    End Sub

    ''' <summary>
    ''' Duplicate checks are wired only for new bookings (kopf_key 0) and only on the fields enabled
    ''' in the double-check list. Stored bookings get no Validating handler at all.
    ''' </summary>
    Private Sub ActivateDoubleCheckFields()
        If buchung(page).kopf_key = 0 Then
            For Each ti In colTransactionInfosForDoublecheck
                If ti.Checked Then
                    Select Case ti.eName
                        Case clsEinstellungenDB.TransactionInfoFields.belegnr
                            AddHandler tbbelegnr.Validating, AddressOf DoubleCheck
                        Case clsEinstellungenDB.TransactionInfoFields.text
                            AddHandler tbtext.Validating, AddressOf DoubleCheck
                        Case clsEinstellungenDB.TransactionInfoFields.userfield1
                            AddHandler cbuserfield1.Validating, AddressOf DoubleCheck
                        Case clsEinstellungenDB.TransactionInfoFields.userfield2
                            AddHandler cbuserfield2.Validating, AddressOf DoubleCheck
                        Case clsEinstellungenDB.TransactionInfoFields.userfield3
                            AddHandler cbuserfield3.Validating, AddressOf DoubleCheck
                    End Select
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs when a checked field loses focus and warns if another booking header already holds the
    ''' same value. It only shows a message and never cancels validation, so the user can keep the
    ''' duplicate.
    ''' </summary>
    Private Sub DoubleCheck(sender As Object, e As System.EventArgs)
        ' The column name is the control name minus its two-letter prefix, so "tbbelegnr" gives
        ' "belegnr" and "cbuserfield2" gives "userfield2". Control names must therefore match the
        ' bewegungen_kopf columns.
        Dim FeldName As String = sender.name.ToString.Substring(2)
        Dim FeldText As String = sender.text.ToString
        ' Blank values are never checked.
        If FeldText.Trim = "" Then Exit Sub
        ' The value is passed through SQLConform before it is placed between the quotes of the
        ' query.
        Dim SQL As String = "SELECT COUNT(" & FeldName & ") FROM bewegungen_kopf " & _
        "WHERE " & FeldName & " = '" & SQLConform(FeldText) & "' "
        ' When DoubleCheckNotGlobal is "1", only bookings between the same two partners count, in
        ' either direction. For partners 10 and 20, rows with 10/20 and with 20/10 both match.
        If IIf(Database.SettingsGetString("DoubleCheckNotGlobal") = "1", True, False) = True Then
            SQL += "AND ((tp1_key = " & buchung(page).tp1.key & " AND tp2_key = " & buchung(page).tp2.key & ") "
            SQL += "OR (tp1_key = " & buchung(page).tp2.key & " AND tp2_key = " & buchung(page).tp1.key & ")) "
        End If
        Dim DS As DataSet = Database.DBSpecial.GetDataset(SQL, False)
        ' COUNT returns one row, so the first cell holds the number of existing headers with this
        ' value.
        If CInt(DS.Tables("table").Rows(0).Item(0)) > 0 Then MessageBox.Show(ml.getML("message033"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Tells whether the named field is shared between chain pages by matching it against ENUMName
    ''' in the chain list. A name with no entry returns False.
    ''' </summary>
    Private Function isFieldDistinct(ByVal FieldName As String) As Boolean
        For Each ti In colTransactionInfosForChainTransaction
            If FieldName = ti.ENUMName Then
                Return ti.Checked
            End If
        Next
        Return False
    End Function

#Region "SaveBuchung"
    ''' <summary>
    ''' Parses the AutonumField setting by enum member name. A name the enum does not define,
    ''' including an empty setting, yields inactive; for example "belegnr" yields
    ''' AutonumFields.belegnr.
    ''' </summary>
    Private Function GetAutonumField() As clsEinstellungenDB.AutonumFields
        Dim AutonumFeld As String = Database.SettingsGetString("AutonumField")
        If System.Enum.IsDefined(GetType(clsEinstellungenDB.AutonumFields), AutonumFeld) Then
            Return CType([Enum].Parse(GetType(clsEinstellungenDB.AutonumFields), AutonumFeld), clsEinstellungenDB.AutonumFields)
        End If
        Return clsEinstellungenDB.AutonumFields.inactive
    End Function

    ''' <summary>
    ''' Gives new bookings a number from the stored counter and writes it into the configured field.
    ''' Each page that exists consumes one number, so page 0 gets N and page 1 gets N+1.
    ''' </summary>
    Private Sub Autonum()
        'Autonum
        If buchung(0).kopf_key <> 0 Then Exit Sub
        For i = 0 To 1
            If Not IsNothing(buchung(i)) Then
                Dim AutonumField As clsEinstellungenDB.AutonumFields = GetAutonumField()
                If IsNothing(AutonumField) Then Exit Sub
                ' If the numbered field is shared between chain pages, page 1 gets no number of
                ' its own; it receives page 0's value through CopyTransactionInfo instead.
                If isFieldDistinct(AutonumField.ToString) And i > 0 Then Exit Sub
                If AutonumField <> clsEinstellungenDB.AutonumFields.inactive Then
                    Dim AutonumNextNum As Integer
                    Dim NextNum As String
                    ' A missing or non-numeric counter starts at 1.
                    NextNum = Database.SystemGetString("AutonumNextNum")
                    If IsNumeric(NextNum) Then
                        AutonumNextNum = CInt(NextNum)
                    Else
                        AutonumNextNum = 1
                    End If
                    Dim AutonumMask As String = Database.SettingsGetString("AutonumMask")
                    ' An empty mask becomes "#", which is the plain number with no padding.
                    If AutonumMask = "" Then AutonumMask = "#"
                    Dim mask_changed As Boolean = False
                    ' Each pass finds the first run of consecutive '#' and replaces every
                    ' occurrence of that run with the number padded to the run's length. For mask
                    ' "LS-####" and counter 42, the run is 4 long and the result is "LS-0042". A
                    ' longer number is not cut: 12345 in "###" gives "12345".
                    While AutonumMask.Contains("#")    'Maske analysieren(  ###### , ###### fix | 003### ,  003 fix )
                        Dim pos As Integer = AutonumMask.IndexOf("#")
                        Dim len As Integer = 1
                        While pos + len < AutonumMask.Length
                            ' Looks at exactly one character at pos + len, so the run stops at the
                            ' first character that is not '#' or at the end of the mask.
                            If AutonumMask.IndexOf("#", pos + len, 1) > 0 Then
                                len += 1
                            Else
                                Exit While
                            End If
                        End While
                        Dim tobereplaced As String = StrDup(len, "#")
                        Dim replacement As String = Format(AutonumNextNum, StrDup(len, "0"))
                        AutonumMask = AutonumMask.Replace(tobereplaced, replacement)
                        mask_changed = True
                    End While
                    ' The counter is stored as soon as the form loads, before anything is saved. A
                    ' mask with no '#' leaves the counter unchanged and every booking gets the
                    ' same fixed text.
                    If mask_changed Then Database.SystemSet("AutonumNextNum", (AutonumNextNum + 1).ToString, False)

                    Select Case AutonumField
                        Case clsEinstellungenDB.AutonumFields.belegnr
                            buchung(i).belegnr = AutonumMask
                        Case clsEinstellungenDB.AutonumFields.text
                            buchung(i).text = AutonumMask
                        Case clsEinstellungenDB.AutonumFields.userfield1
                            buchung(i).userfield1 = AutonumMask
                        Case clsEinstellungenDB.AutonumFields.userfield2
                            buchung(i).userfield2 = AutonumMask
                        Case clsEinstellungenDB.AutonumFields.userfield3
                            buchung(i).userfield3 = AutonumMask
                    End Select
                End If
            End If
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the grid from scratch on every call: it clears the columns, binds a new
    ''' BindingSource over the current page's movements and then re-adds the columns by hand. Called
    ''' after any change to the movement list or the page.
    ''' </summary>
    Private Sub FillgrdBuchung()
        'Tabelle mit Bewegungen
        With grdBuchung
            .SuspendLayout()
            .DataSource = Nothing
            .RowHeadersVisible = False
            .Columns.Clear()
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .MultiSelect = False
            .AutoGenerateColumns = False

            Dim myBindingSource As New BindingSource
            myBindingSource.DataSource = buchung(page).bewegungen
            .DataSource = myBindingSource

            ' lt_key, bewegung_key and valid_key are bound but hidden. Painting, locking, the
            ' hover image and removal read them by column name, so they must keep these names.
            Dim textcol As DataGridViewColumn = New DataGridViewTextBoxColumn()
            textcol.DataPropertyName = "lt_key"
            textcol.Name = "lt_key"
            textcol.Tag = "no_col_menu"
            .Columns.Add(textcol)

            textcol = New DataGridViewTextBoxColumn()
            textcol.DataPropertyName = "bewegung_key"
            textcol.Name = "bewegung_key"
            textcol.Tag = "no_col_menu"
            .Columns.Add(textcol)

            textcol = New DataGridViewTextBoxColumn()
            textcol.DataPropertyName = "valid_key"
            textcol.Name = "valid_key"
            textcol.Tag = "no_col_menu"
            .Columns.Add(textcol)

            textcol = New DataGridViewTextBoxColumn()
            ' The carrier column has no data property; CellPainting writes the carrier's short
            ' name into it from LTs by lt_key.
            textcol.DataPropertyName = Nothing
            textcol.Name = "ladungstraeger"
            textcol.Tag = "no_col_menu"
            textcol.HeaderText = ml.getML("ladungstraeger")
            textcol.ReadOnly = True
            textcol.Width = 85
            .Columns.Add(textcol)

            textcol = New DataGridViewTextBoxColumn()
            textcol.DataPropertyName = "tp1_lt"
            textcol.Name = "tp1lt"
            textcol.Tag = "no_col_menu"
            textcol.HeaderText = ml.getML("tp1lt")
            textcol.Width = 95
            .Columns.Add(textcol)

            textcol = New DataGridViewTextBoxColumn()
            textcol.DataPropertyName = "tp1_lt_multi"
            textcol.Name = "tp1ltmulti"
            textcol.HeaderText = ml.getML("tp1ltmulti")
            textcol.Width = 65
            .Columns.Add(textcol)

            textcol = New DataGridViewTextBoxColumn()
            textcol.DataPropertyName = "tp2_lt"
            textcol.Name = "tp2lt"
            textcol.Tag = "no_col_menu"
            textcol.HeaderText = ml.getML("tp2lt")
            textcol.Width = 95
            .Columns.Add(textcol)

            textcol = New DataGridViewTextBoxColumn()
            textcol.DataPropertyName = "tp2_lt_multi"
            textcol.Name = "tp2ltmulti"
            textcol.HeaderText = ml.getML("tp2ltmulti")
            textcol.Width = 65
            .Columns.Add(textcol)

            textcol = New DataGridViewTextBoxColumn()
            textcol.DataPropertyName = "bemerkung"
            textcol.Name = "comment"
            textcol.Tag = "no_col_menu"
            textcol.HeaderText = ml.getML("comment")
            textcol.Width = 110
            .Columns.Add(textcol)

            .Columns(.Columns.Item("lt_key").Index).Visible = False
            .Columns(.Columns.Item("bewegung_key").Index).Visible = False
            .Columns(.Columns.Item("valid_key").Index).Visible = False

            .ResumeLayout()
        End With

        ' Saved column layout is restored after the columns exist, and the row locks are applied
        ' last so that they reflect the newly bound rows.
        RestoreGridStates(grdBuchung)

        LockBuchungRows()
    End Sub

    ''' <summary>
    ''' A row is read-only when its movement is validated (valid_key not 0), when the database is
    ''' read-only or when the booking is signed; every other row is made editable again.
    ''' </summary>
    Sub LockBuchungRows()
        'vergängliche Buchungen sperren
        For Each row As DataGridViewRow In grdBuchung.Rows
            'If signierte oder readonly
            If (row.Cells(grdBuchung.Columns("valid_key").Index).Value <> 0) Or (Database.DBSpecial.ISDBReadOnly) Or buchung(page).Signatur.IsSigniert Then
                row.ReadOnly = True
            Else
                row.ReadOnly = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills the add-carrier combo with a prompt at index 0, then the carriers that pass the
    ''' filters. Nothing is refilled in a read-only database.
    ''' </summary>
    Private Sub FillLTCombo()
        If Database.DBSpecial.ISDBReadOnly Then Exit Sub
        If IsNothing(LTs) Then Exit Sub
        cbnewlt.Items.Clear()

        cbnewlt.Items.Add(ml.getML("addpalett"))

        For Each lt In LTs.LTList
            ' Deleted (killed) carriers never appear. cb_ltstatus is tri-state: Indeterminate
            ' shows all, Checked shows only carriers with inaktiv False, and Unchecked shows only
            ' those with inaktiv True.
            If Not lt.killed And IIf(cb_ltstatus.CheckState = CheckState.Indeterminate, True, IIf(lt.inaktiv = cb_ltstatus.Checked, False, True)) Then
                ' A carrier already used on this page is left out, unless BuchungAllowMultiLT is
                ' "1", in which case it can be added again.
                If Not buchung(page).ContainsLT(lt.key) Then
                    cbnewlt.Items.Add(lt)
                Else
                    'BuchungAllowMultiLT: Falls Palette bereits in Buchung enthalten, 2. mal (oder öfter) zuordnen
                    If IIf(Database.SettingsGetString("BuchungAllowMultiLT") = "1", True, False) Then cbnewlt.Items.Add(lt)
                End If
            End If
        Next
        cbnewlt.DisplayMember = "Longbez"
        cbnewlt.ValueMember = "key"
        ' Selects the prompt so the closed combo shows it instead of a carrier.
        cbnewlt.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Removes the prompt when the list opens, so every entry the user can pick is a
    ''' clsLadungstraeger.
    ''' </summary>
    Private Sub cbnewlt_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbnewlt.DropDown
        If cbnewlt.Items.Count < 1 Then Exit Sub
        cbnewlt.Items.RemoveAt(0)
    End Sub


    ''' <summary>
    ''' If a carrier was picked, a new movement for it is added to the current page and the grid is
    ''' rebuilt. The combo is always refilled, which brings back the prompt and drops the carrier
    ''' just used unless multiple use is allowed.
    ''' </summary>
    Private Sub cbnewlt_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbnewlt.DropDownClosed
        If Not IsNothing(cbnewlt.SelectedItem) Then
            Dim selected As clsLadungstraeger = cbnewlt.SelectedItem
            buchung(page).AddBewegung(0, selected.key, 0, 1, 0, 1, "", 0)
            Me.FillgrdBuchung()
        End If
        Me.FillLTCombo()
    End Sub

#Region "Buttons"
    Private Sub btn_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit.Click
        Me.Close()
    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok2.Click
        Dim PrintDialog As Boolean = True
        ' Holding only Ctrl while clicking OK passes PrintDialog as False to the document printing
        ' in HandlePostActions; Ctrl combined with another modifier does not match.
        If Control.ModifierKeys = Keys.Control Then
            PrintDialog = False
        End If
        ExitWithSaving(PrintDialog)
    End Sub

    ''' <summary>
    ''' A signed booking is not saved again; only the post actions for page 0 run. For an unsigned
    ''' booking a failed or cancelled SaveBuchung keeps the form open, and the checkbox states are
    ''' stored only when the form is about to close.
    ''' </summary>
    Private Sub ExitWithSaving(ByVal PrintDialog As Boolean)
        If buchung(page).Signatur.IsSigniert Then
            'Task in case buchung is signiert
            HandlePostActions(0, PrintDialog)
        Else
            If Not SaveBuchung(PrintDialog) Then Exit Sub
        End If
        SaveCheckBoxStates()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns False only when the mandatory check fails or the user refuses a deletion; the form
    ''' then stays open. A page whose update fails shows a warning but the loop goes on, and the
    ''' function still returns True.
    ''' </summary>
    Private Function SaveBuchung(Optional ByVal PrintDialog As Boolean = True) As Boolean
        'Pflichtfelder prüfen
        If IsMandatoryFieldEmpty() Then
            ' Blank mandatory fields only block the save if some page up to the current one has
            ' movements, so an entirely empty booking can be closed without filling them in.
            For i As Integer = 0 To page
                If buchung(i).IsThereAnyBewegung Then
                    MessageBox.Show(ml.getML("message065"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Next
        End If
        'Ende Pflichtfeld

        BuchungDone = False

        For i As Integer = 0 To page
            Dim UpdateBuchung As Boolean = False
            If Not buchung(i).IsThereAnyBewegung Then
                'Wenn keine Bewegungen, aber existierte Buchung (kopf_key>0) mit Bewegungen diese vorher noch löschen
                If buchung(i).kopf_key <> 0 Then
                    If MessageBox.Show(ml.getML("message019"), My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        Return False
                    End If
                    UpdateBuchung = True
                Else
                    'keine Bewegungen aber neue (leere) Buchung
                    UpdateBuchung = False 'Do nothing
                End If
            Else
                UpdateBuchung = True
            End If

            If UpdateBuchung Then
                Me.Cursor = Cursors.WaitCursor
                Dim ok As Boolean = buchung(i).UpdateComplete()
                Me.Cursor = Cursors.Arrow

                If Not ok Then
                    MessageBox.Show(ml.getML("message002"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Continue For
                Else
                    BuchungDone = True
                End If

                'Weitere Aktionen nur ausführen, bei gültigen aber noch vergänglichen Bewegungen
                If buchung(i).IsThereAnyBewegung Then
                    HandlePostActions(i, PrintDialog)
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Runs the optional follow-up actions for the booking at index upage: resubmission editing,
    ''' printing the transport document and the QR receipt, and setting the flag to open documents
    ''' after closing.
    ''' </summary>
    Private Sub HandlePostActions(ByVal upage As Integer, Optional ByVal PrintDialog As Boolean = True)
        'WV Edit
        If cb_editwv.CheckState = CheckState.Checked Then
            ' The resubmission dialog only opens if a record loads for this header key. Setting
            ' the default instance to Nothing afterwards makes the next use create a fresh form.
            frmWiedervorlageEdit.wv = New clsWiedervorlage
            If frmWiedervorlageEdit.wv.Load(buchung(upage).kopf_key) Then frmWiedervorlageEdit.ShowDialog()
            frmWiedervorlageEdit.wv = Nothing
            frmWiedervorlageEdit = Nothing
        End If

        'Print Lieferschein / Transportbeleg
        If cb_tbeleg.CheckState = CheckState.Checked Then
            ' Builds a comma-separated list of the page's carrier keys; movements with carriers 5,
            ' 7 and 5 give "5,7,5", duplicates included.
            Dim lt_keys As String = ""
            For Each bew In buchung(upage).bewegungen
                If lt_keys <> "" Then lt_keys += ","
                lt_keys += bew.lt_key.ToString
            Next
            ' The report is filtered to this booking's number, with the partner keys and carrier
            ' list passed alongside it and the template taken from the standardtbeleg setting.
            Dim fTbeleg As New clsFilter
            fTbeleg.Buchungnr = buchung(upage).kopf_key.ToString
            fTbeleg.EnableFilterField(FilterFelder.buchungnr)
            MakeAuswertung(buchung(upage).tp1.key, buchung(upage).tp2.key, lt_keys, fTbeleg, False, My.Settings.standardtbeleg, cb_previewtbeleg.Checked, MailType.null, Database.DBBenutzer, PrintDialog)
        End If

        If cb_opentransactdocuments.CheckState = CheckState.Checked Then OpenDocumentAfterClose = True

        'Print QR-Code Beleg
        If cb_tagqr.CheckState = CheckState.Checked Then
            Dim lt_keys As String = ""
            For Each bew In buchung(upage).bewegungen
                If lt_keys <> "" Then lt_keys += ","
                lt_keys += bew.lt_key.ToString
            Next
            ' Same as the transport document, but it uses the qrcodebeleg template and its own
            ' preview checkbox.
            Dim fQRBeleg As New clsFilter
            fQRBeleg.Buchungnr = buchung(upage).kopf_key.ToString
            fQRBeleg.EnableFilterField(FilterFelder.buchungnr)
            MakeAuswertung(buchung(upage).tp1.key, buchung(upage).tp2.key, lt_keys, fQRBeleg, False, My.Settings.qrcodebeleg, cb_previewtagqr.Checked, MailType.null, Database.DBBenutzer, PrintDialog)
        End If
    End Sub

#End Region

#Region "Errorhandling"
    ''' <summary>
    ''' Replaces the grid's default data-error handling with a translated message box, for example
    ''' when a typed quantity cannot be converted.
    ''' </summary>
    Private Sub grdBuchung_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles grdBuchung.DataError
        MessageBox.Show(ml.getML("message005"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        e.Cancel = False
    End Sub
#End Region

#Region "Transportpartner"
    Private Sub btnchangetp1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnchangetp1.Click
        ChangeTP(1)
    End Sub

    Private Sub btnchangetp2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnchangetp2.Click
        ChangeTP(2)
    End Sub

    ''' <summary>
    ''' Lets the user pick a new partner for side 1 or 2 of the current page only. The partner
    ''' currently on that side is passed as TPKey_forbidden, and the group list is reloaded before
    ''' the dialog opens.
    ''' </summary>
    Private Sub ChangeTP(ByVal TPNumber As Integer)
        frmTPchange.FormTitle = ml.getML("BuchungTPchange", TPNumber.ToString)

        Select Case TPNumber
            Case 1
                frmTPchange.TPKey_forbidden = buchung(page).tp1.key
            Case 2
                frmTPchange.TPKey_forbidden = buchung(page).tp2.key
        End Select
        Database.LoadGroups(Allgemein.Elementtypes.tp)
        frmTPchange.TPGruppen = Database.TPGruppen
        frmTPchange.ShowDialog(Me)
        If frmTPchange.DialogResult = DialogResult.OK Then
            Select Case TPNumber
                Case 1
                    ' Choosing the partner already on the other side swaps the two sides. With tp1
                    ' 10 and tp2 20, choosing 20 for side 1 loads 10 into side 2 and then 20 into
                    ' side 1. The other side must be reloaded first because it reads this side's
                    ' old key.
                    If buchung(page).tp2.key = frmTPchange.TPKey_result Then buchung(page).tp2.Load(buchung(page).tp1.key)
                    buchung(page).tp1.Load(frmTPchange.TPKey_result)
                Case 2
                    If buchung(page).tp1.key = frmTPchange.TPKey_result Then buchung(page).tp1.Load(buchung(page).tp2.key)
                    buchung(page).tp2.Load(frmTPchange.TPKey_result)
            End Select
            FillTPs()
        End If
        ' Clears the default instance so the next change starts from a new dialog.
        frmTPchange = Nothing
    End Sub

    Private Sub FillTPs()
        ' Each label shows the short name, two name lines, a blank line, then country, postcode
        ' and town.
        lblTP1.Text = buchung(page).tp1.kurzbez & vbNewLine & buchung(page).tp1.bez1 & vbNewLine & buchung(page).tp1.bez2 & vbNewLine & vbNewLine & buchung(page).tp1.land & " " & buchung(page).tp1.plz & " " & buchung(page).tp1.ort
        lblTP2.Text = buchung(page).tp2.kurzbez & vbNewLine & buchung(page).tp2.bez1 & vbNewLine & buchung(page).tp2.bez2 & vbNewLine & vbNewLine & buchung(page).tp2.land & " " & buchung(page).tp2.plz & " " & buchung(page).tp2.ort
        ' The partner-change button is disabled when that side holds the user's locked partner. In
        ' a read-only database this is skipped, because all these buttons are disabled there
        ' anyway.
        If Not Database.DBSpecial.ISDBReadOnly Then
            If buchung(page).tp1.key = Database.DBBenutzer.LockedTPKey Then btnchangetp1.Enabled = False
            If buchung(page).tp2.key = Database.DBBenutzer.LockedTPKey Then btnchangetp2.Enabled = False
        End If
    End Sub
#End Region

#Region "Userlist"
    ''' <summary>
    ''' Enables the add-to-list button only for an active user field with a user-list fill type
    ''' whose non-blank text is not yet an item. With items "A" and "B", text "C" enables it and "A"
    ''' disables it; the comparison is exact and case-sensitive.
    ''' </summary>
    Public Sub SetAddUserlistButtonState(ByVal UserfieldNo As Integer, ByVal sender As Object)
        If IIf(Database.SettingsGetString("userfield" & UserfieldNo & "_active") = "1", True, False) = False Then Exit Sub
        If Database(UserfieldNo) <> clsEinstellungenDB.UserfieldFillTypes.Userlist Then Exit Sub
        Dim cb As ComboBox = DirectCast(sender, ComboBox)
        Dim btn As Button = DirectCast(gb_buchungsinfo.Controls.Item("FlowLayoutPanel1").Controls.Item("btnadduserlist_" & UserfieldNo), Button)
        If cb.Text.Trim = "" Then
            btn.Enabled = False
        Else
            'Check if Valind controls text is already in combobox
            For Each luf In cb.Items
                If luf.ToString = cb.Text Then
                    btn.Enabled = False
                    Exit Sub
                End If
            Next
            btn.Enabled = True
        End If
    End Sub

    'Click event der Userlist Buttons
    Private Sub btnadduserlist_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnadduserlist_1.Click
        AddValueToUserlist(1, Me.cbuserfield1.Text)
    End Sub

    Private Sub btnadduserlist_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnadduserlist_2.Click
        AddValueToUserlist(2, Me.cbuserfield2.Text)
    End Sub

    Private Sub btnadduserlist_3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnadduserlist_3.Click
        AddValueToUserlist(3, Me.cbuserfield3.Text)
    End Sub

    ''' <summary>
    ''' Writes one new value, marked as changed, to user list UserfieldNo. It then reloads the combo
    ''' for the current partners and disables the button, since the value is now in the list.
    ''' </summary>
    Private Sub AddValueToUserlist(ByVal UserfieldNo As Integer, ByVal Value As String)
        Dim ul As New clsUserlist(UserfieldNo)
        With ul
            Dim uld As New clsUserlistData
            uld.value = Value
            uld.changed = True
            .AddData(uld)
            .WriteToDB()
            uld = Nothing
        End With
        'Refresh Combobox
        Dim flp As FlowLayoutPanel = gb_buchungsinfo.Controls.Item("FlowLayoutPanel1")
        Me.Cursor = Cursors.WaitCursor
        Allgemein.Fill_Userfield(UserfieldNo, flp.Controls.Item("cbuserfield" & UserfieldNo), buchung(page).tp1.key, buchung(page).tp2.key)
        Me.Cursor = Cursors.Default
        Dim btn As Button = DirectCast(gb_buchungsinfo.Controls.Item("FlowLayoutPanel1").Controls.Item("btnadduserlist_" & UserfieldNo), Button)
        btn.Enabled = False
    End Sub

    ''' <summary>
    ''' Re-evaluates the add button whenever the user leaves the combo. When duplicate checking is
    ''' active, DoubleCheck is attached to the same Validating event.
    ''' </summary>
    Private Sub cbuserfield1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cbuserfield1.Validating
        SetAddUserlistButtonState(1, sender)
    End Sub

    Private Sub cbuserfield2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cbuserfield2.Validating
        SetAddUserlistButtonState(2, sender)
    End Sub

    Private Sub cbuserfield3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cbuserfield3.Validating
        SetAddUserlistButtonState(3, sender)
    End Sub

#End Region

    ''' <summary>
    ''' Only with a chain booking: puts a lock-and-pencil image on the label of every field that is
    ''' copied between the two pages, so the user can see which values are shared.
    ''' </summary>
    Private Sub MarkDiscreteTransactionInfo()
        If Not IsNothing(buchung(1)) Then
            For Each ti In colTransactionInfosForChainTransaction
                If ti.Checked Then
                    Dim ctrl As Label = Nothing
                    Select Case ti.eName
                        Case clsEinstellungenDB.TransactionDiscreteInfoFields.tdate
                            ctrl = lbl_date
                        Case clsEinstellungenDB.TransactionDiscreteInfoFields.ttime
                            ctrl = lbl_time
                        Case clsEinstellungenDB.TransactionDiscreteInfoFields.belegnr
                            ctrl = lbl_belegnr
                        Case clsEinstellungenDB.TransactionDiscreteInfoFields.text
                            ctrl = lbl_text
                        Case clsEinstellungenDB.TransactionDiscreteInfoFields.userfield1
                            ctrl = lbluserfield1
                        Case clsEinstellungenDB.TransactionDiscreteInfoFields.userfield2
                            ctrl = lbluserfield2
                        Case clsEinstellungenDB.TransactionDiscreteInfoFields.userfield3
                            ctrl = lbluserfield3
                    End Select
                    ctrl.Image = My.Resources.lock__pencil
                    ctrl.ImageAlign = ContentAlignment.MiddleRight
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies every shared field from SourcePage to TargetPage. Date and time are merged separately
    ''' into the target's own zeit: with only ttime shared, a target at 09:15:00 keeps its day and
    ''' takes the source's 14:30:00.
    ''' </summary>
    Private Sub CopyTransactionInfo(SourcePage As Integer, TargetPage As Integer)
        ' The starting value is rebuilt from whole seconds, so zeit is always reassigned at the
        ' end without milliseconds, even when neither date nor time is shared.
        Dim ndat As New DateTime(buchung(TargetPage).zeit.Year, buchung(TargetPage).zeit.Month, buchung(TargetPage).zeit.Day, buchung(TargetPage).zeit.Hour, buchung(TargetPage).zeit.Minute, buchung(TargetPage).zeit.Second)
        For Each ti In colTransactionInfosForChainTransaction
            If ti.Checked Then
                Select Case ti.eName
                    Case clsEinstellungenDB.TransactionDiscreteInfoFields.tdate
                        ndat = New Date(buchung(SourcePage).zeit.Year, buchung(SourcePage).zeit.Month, buchung(SourcePage).zeit.Day, ndat.Hour, ndat.Minute, ndat.Second)
                    Case clsEinstellungenDB.TransactionDiscreteInfoFields.ttime
                        ndat = New Date(ndat.Year, ndat.Month, ndat.Day, buchung(SourcePage).zeit.Hour, buchung(SourcePage).zeit.Minute, buchung(SourcePage).zeit.Second)
                    Case clsEinstellungenDB.TransactionDiscreteInfoFields.belegnr
                        buchung(TargetPage).belegnr = buchung(SourcePage).belegnr
                    Case clsEinstellungenDB.TransactionDiscreteInfoFields.text
                        buchung(TargetPage).text = buchung(SourcePage).text
                    Case clsEinstellungenDB.TransactionDiscreteInfoFields.userfield1
                        buchung(TargetPage).userfield1 = buchung(SourcePage).userfield1
                    Case clsEinstellungenDB.TransactionDiscreteInfoFields.userfield2
                        buchung(TargetPage).userfield2 = buchung(SourcePage).userfield2
                    Case clsEinstellungenDB.TransactionDiscreteInfoFields.userfield3
                        buchung(TargetPage).userfield3 = buchung(SourcePage).userfield3
                End Select
            End If
        Next
        buchung(TargetPage).zeit = ndat
    End Sub

    ''' <summary>
    ''' Switches to the return booking. page must change before the refills because they all read
    ''' buchung(page); the shared fields are copied before rebinding so the controls show them.
    ''' </summary>
    Private Sub btnchainforward_Click(sender As Object, e As EventArgs) Handles btnchainforward.Click
        ' A Static local keeps its value for this form instance, so the return movements are
        ' generated only on the first forward switch; later switches keep page 1's movements as
        ' the user left them.
        Static Kopie As Boolean = True
        page = 1
        SwitchButtonsForKettenbuchung()
        If Kopie Then
            'Retour Buchung mit gleiche LT vorbereiten
            For Each bew In buchung(0).bewegungen
                ' Each page-0 movement is added to page 1 with the same carrier, and its tp2
                ' quantities are passed ahead of its tp1 quantities, the reverse of the order they
                ' have in the source movement.
                buchung(1).AddBewegung(0, bew.lt_key, bew.tp2_lt, bew.tp2_lt_multi, bew.tp1_lt, bew.tp1_lt_multi, "", 0)
            Next
        End If
        CopyTransactionInfo(0, 1)

        FillTPs()
        BindInputFieldsToBuchung()
        FillgrdBuchung()
        FillLTCombo()
        Kopie = False

        ' The add buttons are recomputed because the rebound combos now show page 1's values.
        SetAddUserlistButtonState(1, cbuserfield1)
        SetAddUserlistButtonState(2, cbuserfield2)
        SetAddUserlistButtonState(3, cbuserfield3)
    End Sub

    ''' <summary>
    ''' Returns to page 0 and copies the shared fields from page 1 back, so edits made on either
    ''' page reach the other one.
    ''' </summary>
    Private Sub btnchainback_Click(sender As Object, e As EventArgs) Handles btnchainback.Click
        page = 0
        SwitchButtonsForKettenbuchung()
        CopyTransactionInfo(1, 0)
        FillTPs()
        BindInputFieldsToBuchung()
        FillgrdBuchung()
        FillLTCombo()
        SetAddUserlistButtonState(1, cbuserfield1)
        SetAddUserlistButtonState(2, cbuserfield2)
        SetAddUserlistButtonState(3, cbuserfield3)
    End Sub

    ''' <summary>
    ''' Fills the unbound carrier cell with the short name for its lt_key on every paint. In an
    ''' editable booking it also draws a bin icon on rows that are not validated; the bin marks
    ''' where a double-click removes the row.
    ''' </summary>
    Private Sub grdBuchung_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles grdBuchung.CellPainting
        If IsNothing(Database) Then Exit Sub
        If grdBuchung.Columns(e.ColumnIndex).Name.ToLower = "ladungstraeger" Then
            If e.RowIndex >= 0 Then
                If Not IsNothing(LTs.Item(grdBuchung("lt_key", e.RowIndex).Value)) Then grdBuchung(e.ColumnIndex, e.RowIndex).Value = LTs.Item(grdBuchung("lt_key", e.RowIndex).Value).kurzbez
            End If
        End If
        If Not Database.DBSpecial.ISDBReadOnly And Not buchung(page).Signatur.IsSigniert Then
            If grdBuchung.Columns(e.ColumnIndex).Name.ToLower = "ladungstraeger" Then
                If e.RowIndex >= 0 Then
                    If grdBuchung.Rows(e.RowIndex).Cells(grdBuchung.Columns("valid_key").Index).Value = 0 Then
                        ' The cell is painted in full first, the icon is drawn 20 px left of its
                        ' right edge and 2 px below its top, and Handled stops the default
                        ' painting from covering it.
                        e.Paint(e.CellBounds, DataGridViewPaintParts.All)
                        e.Graphics.DrawImage(My.Resources.bin, e.CellBounds.X + e.CellBounds.Width - 20, e.CellBounds.Y + 2)
                        e.Handled = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the carrier cell of a row that is not validated removes that movement from
    ''' the current page. The grid and combo are then rebuilt, so the carrier can be chosen again.
    ''' </summary>
    Private Sub grdBuchung_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdBuchung.MouseDoubleClick
        If Database.DBSpecial.ISDBReadOnly Or buchung(page).Signatur.IsSigniert Then Exit Sub
        Dim testRow As Integer = grdBuchung.HitTest(e.X, e.Y).RowIndex
        Dim testColumn As Integer = grdBuchung.HitTest(e.X, e.Y).ColumnIndex
        If testRow >= 0 Then
            If grdBuchung.Columns(testColumn).Name = "ladungstraeger" Then
                If grdBuchung.Rows(testRow).Cells(grdBuchung.Columns("valid_key").Index).Value = 0 Then
                    buchung(page).RemoveBewegung(grdBuchung.Rows(testRow).DataBoundItem)
                    FillgrdBuchung()
                    FillLTCombo()
                    ' The row under the pointer has gone, so an open hover picture is disposed
                    ' here, because no CellMouseLeave will arrive for it.
                    If Not IsNothing(Me.Controls("ltpic")) Then DirectCast(Me.Controls("ltpic"), PictureBox).Image.Dispose() : Me.Controls("ltpic").Dispose()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prepares a hidden picture of the hovered row's carrier, decoded from its Base64 image
    ''' string. Carriers with an empty image string get none; CellMouseMove positions the picture
    ''' and makes it visible.
    ''' </summary>
    Private Sub grdBuchung_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles grdBuchung.CellMouseEnter
        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex <> grdBuchung.Columns("ladungstraeger").Index Then Exit Sub
        If LTs.Count = 0 Then Exit Sub
        Dim bytes As String = LTs.Item(grdBuchung("lt_key", e.RowIndex).Value).image
        If bytes.Length = 0 Then Exit Sub
        Dim bimg As New ImageConverter
        Dim pic As New PictureBox
        pic.Image = bimg.ConvertFrom(Convert.FromBase64String(bytes))
        pic.BorderStyle = BorderStyle.FixedSingle
        pic.SizeMode = PictureBoxSizeMode.AutoSize
        pic.Name = "ltpic"
        pic.Visible = False
        pic.Parent = Me
        Me.Controls.Add(pic)
    End Sub

    ''' <summary>
    ''' Disposes the hover image and its control; disposing the control also removes it from the
    ''' form's Controls, so the next lookup by name finds nothing.
    ''' </summary>
    Private Sub grdBuchung_CellMouseLeave(sender As Object, e As DataGridViewCellEventArgs) Handles grdBuchung.CellMouseLeave
        If IsNothing(Me.Controls("ltpic")) Then Exit Sub
        DirectCast(Me.Controls("ltpic"), PictureBox).Image.Dispose()
        Me.Controls("ltpic").Dispose()
    End Sub

    Private Sub grdBuchung_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdBuchung.CellMouseMove
        If IsNothing(Me.Controls("ltpic")) Then Exit Sub
        ' The picture sits 10 px right of the pointer and starts 10 px above it, in form client
        ' coordinates.
        Dim y As Integer = PointToClient(Cursor.Position).Y - 10
        ' Keeps the picture 50 px above the bottom edge of the form's client area. Example: client
        ' height 800 and picture height 300 with y = 600 gives y = 450.
        If y + Me.Controls("ltpic").Height > ClientSize.Height - 50 Then y = ClientSize.Height - 50 - Me.Controls("ltpic").Height
        Me.Controls("ltpic").Top = y
        Me.Controls("ltpic").Left = PointToClient(Cursor.Position).X + 10
        Me.Controls("ltpic").Visible = True
        Me.Controls("ltpic").BringToFront()
    End Sub

    ''' <summary>
    ''' Validated rows get a pale green background, except in a read-only database or on a signed
    ''' booking.
    ''' </summary>
    Private Sub grdBuchung_RowPostPaint(sender As Object, e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles grdBuchung.RowPostPaint
        If IsNothing(Database) Then Exit Sub
        If Database.DBSpecial.ISDBReadOnly Or buchung(page).Signatur.IsSigniert Then Exit Sub
        If grdBuchung.Rows(e.RowIndex).Cells(grdBuchung.Columns("valid_key").Index).Value <> 0 Then
            grdBuchung.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.PaleGreen
        End If
    End Sub

    ''' <summary>
    ''' The preview option only makes sense while printing is checked, so it follows that checkbox.
    ''' </summary>
    Private Sub cb_tbeleg_CheckedChanged(sender As Object, e As EventArgs) Handles cb_tbeleg.CheckedChanged
        cb_previewtbeleg.Enabled = IIf(cb_tbeleg.Checked, True, False)
    End Sub

    Private Sub cb_tagqr_CheckedChanged(sender As Object, e As EventArgs) Handles cb_tagqr.CheckedChanged
        cb_previewtagqr.Enabled = IIf(cb_tagqr.Checked, True, False)
    End Sub

    ''' <summary>
    ''' Stores the six post-action checkboxes per user under keys shaped like
    ''' "cb_tbeleg|benutzerkey_&lt;user key&gt;" with "1" or "0". The writes are grouped between the
    ''' two Transaction calls.
    ''' </summary>
    Sub SaveCheckBoxStates()
        If IsNothing(Database) Then Exit Sub
        Database.Transaction(True, False)
        'cb_save|<uid>
        Database.SystemSet("cb_editwv|benutzerkey_" & Database.DBBenutzer.key, IIf(cb_editwv.Checked, "1", "0"), True)
        Database.SystemSet("cb_tbeleg|benutzerkey_" & Database.DBBenutzer.key, IIf(cb_tbeleg.Checked, "1", "0"), True)
        Database.SystemSet("cb_previewtbeleg|benutzerkey_" & Database.DBBenutzer.key, IIf(cb_previewtbeleg.Checked, "1", "0"), True)
        Database.SystemSet("cb_opentransactdocuments|benutzerkey_" & Database.DBBenutzer.key, IIf(cb_opentransactdocuments.Checked, "1", "0"), True)
        Database.SystemSet("cb_tagqr|benutzerkey_" & Database.DBBenutzer.key, IIf(cb_tagqr.Checked, "1", "0"), True)
        Database.SystemSet("cb_previewtagqr|benutzerkey_" & Database.DBBenutzer.key, IIf(cb_previewtagqr.Checked, "1", "0"), True)
        Database.Transaction(False, False)
    End Sub

    ''' <summary>
    ''' Reads the same per-user keys back; any value other than 1, including a missing key, leaves
    ''' the box unchecked. Setting Checked here fires the CheckedChanged handlers, which enable the
    ''' previews and apply the light-licence check.
    ''' </summary>
    Sub SetCheckBoxStates()
        If IsNothing(Database) Then Exit Sub
        cb_editwv.Checked = IIf(Database.SettingsGetInt("cb_editwv|benutzerkey_" & Database.DBBenutzer.key) = 1, True, False)
        cb_tbeleg.Checked = IIf(Database.SettingsGetInt("cb_tbeleg|benutzerkey_" & Database.DBBenutzer.key) = 1, True, False)
        cb_previewtbeleg.Checked = IIf(Database.SettingsGetInt("cb_previewtbeleg|benutzerkey_" & Database.DBBenutzer.key) = 1, True, False)
        cb_opentransactdocuments.Checked = IIf(Database.SettingsGetInt("cb_opentransactdocuments|benutzerkey_" & Database.DBBenutzer.key) = 1, True, False)
        cb_tagqr.Checked = IIf(Database.SettingsGetInt("cb_tagqr|benutzerkey_" & Database.DBBenutzer.key) = 1, True, False)
        cb_previewtagqr.Checked = IIf(Database.SettingsGetInt("cb_previewtagqr|benutzerkey_" & Database.DBBenutzer.key) = 1, True, False)
    End Sub

#Region "Signatur"
    ''' <summary>
    ''' Shows the signature group with the decoded Base64 image and the signer's name for a signed
    ''' booking, and hides the group otherwise.
    ''' </summary>
    Private Sub ShowSignature()
        If buchung(page).Signatur.IsSigniert Then
            gb_signatur.Visible = True
            Dim bimg As New ImageConverter
            picsignatur.Image = bimg.ConvertFrom(Convert.FromBase64String(buchung(page).Signatur.SignaturImg))
            picsignatur.SizeMode = PictureBoxSizeMode.StretchImage
            lbl_signaturnamevalue.Text = buchung(page).Signatur.Signaturname
        Else
            gb_signatur.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Creates a hidden full-size copy of the signature image on hover; MouseMove places and shows
    ''' it and MouseLeave disposes it.
    ''' </summary>
    Private Sub picsignatur_MouseEnter(sender As Object, e As EventArgs) Handles picsignatur.MouseEnter
        If buchung(page).Signatur.IsSigniert Then
            Dim bimg As New ImageConverter
            Dim pic As New PictureBox
            pic.Image = bimg.ConvertFrom(Convert.FromBase64String(buchung(page).Signatur.SignaturImg))
            pic.BorderStyle = BorderStyle.FixedSingle
            pic.SizeMode = PictureBoxSizeMode.AutoSize
            pic.Name = "picsignaturhover"
            pic.Visible = False
            pic.Parent = Me
            Me.Controls.Add(pic)
        End If
    End Sub

    Private Sub picsignatur_MouseLeave(sender As Object, e As EventArgs) Handles picsignatur.MouseLeave
        If IsNothing(Me.Controls("picsignaturhover")) Then Exit Sub
        Me.Controls("picsignaturhover").Dispose()
    End Sub

    Private Sub picsignatur_MouseMove(sender As Object, e As MouseEventArgs) Handles picsignatur.MouseMove
        If IsNothing(Me.Controls("picsignaturhover")) Then Exit Sub
        Me.Controls("picsignaturhover").BringToFront()
        ' Screen coordinates are turned into form coordinates by subtracting the form's location.
        ' The picture goes 30 px above the pointer and is kept 20 px inside the form's bottom:
        ' with a form height of 600 and a picture height of 200, y = 450 becomes 380.
        Dim y As Integer = Cursor.Position.Y - Location.Y - Me.Controls("picsignaturhover").Height - 30
        If y + Me.Controls("picsignaturhover").Height > Me.Height - 20 Then y = Me.Height - 20 - Me.Controls("picsignaturhover").Height
        Me.Controls("picsignaturhover").Top = y
        Me.Controls("picsignaturhover").Left = Cursor.Position.X - Location.X + 10
        Me.Controls("picsignaturhover").Visible = True
    End Sub

    ''' <summary>
    ''' Asks first, with No as the default button. After erasing, everything that depends on the
    ''' signature is recomputed: combo, enabled states, colours, duplicate checks, mandatory marks,
    ''' partner buttons and grid row locks.
    ''' </summary>
    Private Sub btnerasesignatur_Click(sender As Object, e As EventArgs) Handles btnerasesignatur.Click
        If MessageBox.Show(ml.getML("message075"), My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
        buchung(page).Signatur.EraseSignature()
        ShowSignature()
        FillLTCombo()
        HandleControlStats()
        HandleControlColor()
        ActivateDoubleCheckFields()
        MarkFieldsAsMandatory()
        FillTPs()
        FillgrdBuchung()
    End Sub
#End Region

    Private Sub cb_editwv_CheckedChanged(sender As Object, e As EventArgs) Handles cb_editwv.CheckedChanged
        ' With a light licence the box is unchecked again straight away; that change fires this
        ' handler once more, but with Checked False it does nothing.
        If cb_editwv.Checked Then If Licence.IsVersionLight Then MessageBox.Show(ml.getML("message060"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : cb_editwv.Checked = False
    End Sub

    ''' <summary>
    ''' Colours the header labels pale green when ColorizeForRevision says the header is locked by a
    ''' validated movement, and resets them to the control colour otherwise.
    ''' </summary>
    Private Sub HandleControlColor()
        Dim ctrls As New List(Of Control)({lbl_date, lbl_time, lbl_belegnr, lbl_text, lbluserfield1, lbluserfield2, lbluserfield3})
        For Each ctrl In ctrls
            ctrl.BackColor = IIf(ColorizeForRevision(ctrl), Color.PaleGreen, SystemColors.Control)
        Next
    End Sub

    ''' <summary>
    ''' Returns True for these labels only when the booking is unsigned, the database is writable
    ''' and the page has a validated movement.
    ''' </summary>
    Private Function ColorizeForRevision(ByVal ctrl As Control) As Boolean
        If buchung(page).Signatur.IsSigniert Or Database.DBSpecial.ISDBReadOnly Then Return False
        Dim ctrls As New List(Of Control)({lbl_date, lbl_time, lbl_belegnr, lbl_text, lbluserfield1, lbluserfield2, lbluserfield3})
        For Each c In ctrls
            If ctrl Is c And Me.IsValidatedBewegungIn Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' A control is disabled when any of the five rules applies and enabled otherwise, so calling
    ''' this again also re-enables controls, for example after a signature is erased.
    ''' </summary>
    Private Sub HandleControlStats()
        Dim ctrls As New List(Of Control)({dtpdatum, dtpzeit, lbl_time, tbbelegnr, tbtext, cbuserfield1, cbuserfield2, cbuserfield3, btnchangetp1, btnchangetp2, cbnewlt, cb_editwv, cb_opentransactdocuments, cb_previewtbeleg, cb_tbeleg, cb_previewtagqr, cb_tagqr, btnok2, btnadduserlist_1, btnadduserlist_2, btnadduserlist_3, btnerasesignatur})
        For Each ctrl In ctrls
            ctrl.Enabled = Not (DisableControlForArchiv(ctrl) Or DisableControlForSignatur(ctrl) Or DisableControlForAutonum(ctrl) Or DisableControlForOhneZeit(ctrl) Or DisableControlForRevison(ctrl))
        Next
    End Sub

    ''' <summary>
    ''' Once any movement on the page is validated, the date, time, text fields, user fields and
    ''' partner buttons are locked; the carrier combo and the post-action checkboxes stay usable.
    ''' </summary>
    Private Function DisableControlForRevison(ByVal ctrl As Control) As Boolean
        Dim ctrls As New List(Of Control)({dtpdatum, dtpzeit, tbbelegnr, tbtext, cbuserfield1, cbuserfield2, cbuserfield3, btnchangetp1, btnchangetp2})
        For Each c In ctrls
            If ctrl Is c And Me.IsValidatedBewegungIn Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The field chosen for automatic numbering is disabled unless AutonumEditable is "1"; with
    ''' numbering inactive, no control is affected.
    ''' </summary>
    Private Function DisableControlForAutonum(ByVal ctrl As Control) As Boolean
        Dim AutonumField As clsEinstellungenDB.AutonumFields = GetAutonumField()
        If Not IsNothing(AutonumField) Then
            If AutonumField <> clsEinstellungenDB.AutonumFields.inactive Then
                Select Case AutonumField
                    Case clsEinstellungenDB.AutonumFields.belegnr
                        If ctrl Is tbbelegnr Then Return IIf(Database.SettingsGetString("AutonumEditable") = "1", False, True)
                    Case clsEinstellungenDB.AutonumFields.text
                        If ctrl Is tbtext Then Return IIf(Database.SettingsGetString("AutonumEditable") = "1", False, True)
                    Case clsEinstellungenDB.AutonumFields.userfield1
                        If ctrl Is cbuserfield1 Then Return IIf(Database.SettingsGetString("AutonumEditable") = "1", False, True)
                    Case clsEinstellungenDB.AutonumFields.userfield2
                        If ctrl Is cbuserfield2 Then Return IIf(Database.SettingsGetString("AutonumEditable") = "1", False, True)
                    Case clsEinstellungenDB.AutonumFields.userfield3
                        If ctrl Is cbuserfield3 Then Return IIf(Database.SettingsGetString("AutonumEditable") = "1", False, True)
                End Select
            Else
                Return False
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' The time picker and its label are disabled when BuchungOhneZeit is "1"; the date picker
    ''' still edits zeit.
    ''' </summary>
    Private Function DisableControlForOhneZeit(ByVal ctrl As Control) As Boolean
        If ctrl Is dtpzeit Or ctrl Is lbl_time Then Return IIf(Database.SettingsGetString("BuchungOhneZeit") = "1", True, False)
        Return False
    End Function

    ''' <summary>
    ''' A signed booking locks the header inputs, partner buttons and carrier combo. OK stays
    ''' enabled because for a signed booking it only runs the post actions, and the erase button is
    ''' not in this list.
    ''' </summary>
    Private Function DisableControlForSignatur(ByVal ctrl As Control) As Boolean
        Dim ctrls As New List(Of Control)({dtpdatum, dtpzeit, tbbelegnr, tbtext, cbuserfield1, cbuserfield2, cbuserfield3, btnchangetp1, btnchangetp2, cbnewlt})
        For Each c In ctrls
            If ctrl Is c And buchung(page).Signatur.IsSigniert Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' A read-only database disables every listed control, including OK and the signature erase
    ''' button; the Exit button is not in the list.
    ''' </summary>
    Private Function DisableControlForArchiv(ByVal ctrl As Control) As Boolean
        Dim ctrls As New List(Of Control)({dtpdatum, dtpzeit, tbbelegnr, tbtext, cbuserfield1, cbuserfield2, cbuserfield3, btnchangetp1, btnchangetp2, cbnewlt, cb_editwv, cb_opentransactdocuments, cb_previewtbeleg, cb_tbeleg, cb_previewtagqr, cb_tagqr, btnok2, btnadduserlist_1, btnadduserlist_2, btnadduserlist_3, btnerasesignatur})
        For Each c In ctrls
            If ctrl Is c And Database.DBSpecial.ISDBReadOnly Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Refills the carrier combo whenever the tri-state active/inactive filter changes.
    ''' </summary>
    Private Sub cb_ltstatus_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_ltstatus.CheckStateChanged
        FillLTCombo()
    End Sub

End Class
