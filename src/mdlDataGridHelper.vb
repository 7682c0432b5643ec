' Keeps each DataGridView's column layout and sort in sync with the saved grid states and restores
' them, restores row selection by integer key, and supplies a right-click header menu for hiding
' and showing columns. SetGridHandlers wires a grid to these routines. A header MouseDown arms
' saving by storing the grid's name, and the next column width, order or sort event then saves the
' layout through GetGridStates and clears the name. MouseUp and DoubleClick disarm saving. The
' column menu stores the clicked grid in the context menu's Tag so that the item click handler can
' find the grid again.
Imports System.ComponentModel

Module mdlDataGridHelper
    ''' <summary>
    ''' Holds the grid name only while RestoreGridSelection is running and is "" otherwise, so other
    ''' code can detect a selection restore that is in progress.
    ''' </summary>
    Public GridInRestore As String = ""
    ''' <summary>
    ''' Holds the lowercased name of the grid the user is acting on through a column header, or ""
    ''' when saving is disarmed.
    ''' </summary>
    Dim grdUserChangeState As String = ""


    Sub SaveGridState(sender As Object, e As Object)
        Dim grd As DataGridView = CType(sender, DataGridView)
        ' An empty arming name never equals a grid name, so column events from code, other grids
        ' or non-header clicks are ignored.
        If grdUserChangeState.ToLower <> grd.Name.ToLower Then
            Exit Sub
        End If
        If IsNothing(grd.DataSource) Then
            Exit Sub
        End If
        ' Disarming before the save means each header interaction saves at most once.
        grdUserChangeState = ""
        Database.GridStates.AddColStates(grd.Name, GetGridStates(grd))
    End Sub

    ''' <summary>
    ''' Call with Add=True only once per grid, because AddHandler does not check for duplicates and
    ''' a second call would make each event save twice.
    ''' </summary>
    Sub SetGridHandlers(Add As Boolean, DataGrid As DataGridView)
        If Add Then
            AddHandler DataGrid.ColumnWidthChanged, AddressOf SaveGridState
            AddHandler DataGrid.ColumnDisplayIndexChanged, AddressOf SaveGridState
            AddHandler DataGrid.Sorted, AddressOf SaveGridState
            AddHandler DataGrid.MouseUp, AddressOf grdEndUserAccess
            AddHandler DataGrid.DoubleClick, AddressOf grdEndUserAccess
            AddHandler DataGrid.MouseDown, AddressOf grdStartUserAccess
            AddHandler DataGrid.ColumnHeaderMouseClick, AddressOf ColumnHeaderMouseClick
        Else
            RemoveHandler DataGrid.ColumnWidthChanged, AddressOf SaveGridState
            RemoveHandler DataGrid.ColumnDisplayIndexChanged, AddressOf SaveGridState
            RemoveHandler DataGrid.Sorted, AddressOf SaveGridState
            RemoveHandler DataGrid.MouseUp, AddressOf grdEndUserAccess
            RemoveHandler DataGrid.DoubleClick, AddressOf grdEndUserAccess
            RemoveHandler DataGrid.MouseDown, AddressOf grdStartUserAccess
            RemoveHandler DataGrid.ColumnHeaderMouseClick, AddressOf ColumnHeaderMouseClick
        End If
    End Sub

    ''' <summary>
    ''' Lets callers disarm a pending save, so column changes made by code afterwards are not stored
    ''' until the next header MouseDown.
    ''' </summary>
    Sub StopSaveGridState()
        grdUserChangeState = ""
    End Sub

    Private Sub grdEndUserAccess(sender As Object, e As MouseEventArgs)
        grdUserChangeState = ""
    End Sub

    Private Sub grdStartUserAccess(sender As Object, e As MouseEventArgs)
        Dim grid As DataGridView = CType(sender, DataGridView)
        Dim hit As DataGridView.HitTestInfo = grid.HitTest(e.X, e.Y)
        ' Only a press on a column header arms saving, so clicks on cells never store a layout.
        If hit.Type <> DataGridViewHitTestType.ColumnHeader Then
            Exit Sub
        End If
        grdUserChangeState = grid.Name.ToLower
    End Sub

    ''' <summary>
    ''' Returns True when there is nothing to restore (after clearing the selection), and otherwise
    ''' True only if the current key and every selected key were found. Matched keys are removed
    ''' from the caller's SelectedKeys list.
    ''' </summary>
    Function RestoreGridSelection(grd As DataGridView, Optional SelectedKeys As List(Of Integer) = Nothing, Optional CurrentKey As Integer = 0, Optional KeyName As String = "key") As Boolean
        If (IsNothing(SelectedKeys) OrElse SelectedKeys.Count = 0) And CurrentKey = 0 Then
            grd.ClearSelection()
            Return True
        Else
            Dim CurrentKeyRowIndex As Integer = -1
            Dim RowsToSelect As New List(Of Integer)
            Dim KeyPosition As Integer
            Dim FirstVisibleColIndex As Integer
            Dim Key As Integer
            Dim keyFound As Boolean = False

            With grd
                'FirstVisibleColIndex 
                For ci As Integer = 0 To .Columns.Count - 1
                    If .Columns(ci).Visible Then
                        ' If no column is visible, this stays 0 and column 0 receives the current
                        ' cell.
                        FirstVisibleColIndex = ci
                        Exit For
                    End If
                Next

                If .Rows.Count > 0 Then
                    GridInRestore = .Name
                    KeyPosition = .Columns(KeyName).Index
                    For ri As Integer = 0 To .Rows.Count - 1
                        Try
                            Key = CInt(.Rows(ri).Cells(KeyPosition).Value)

                            If CurrentKey > 0 Then
                                If Key = CurrentKey Then
                                    'gefundenes Rowindex vermerken
                                    CurrentKeyRowIndex = ri
                                    'CurrentKey auf null setzen, damit das nachfolgende if
                                    'nicht ständig abfragt;
                                    CurrentKey = 0
                                End If
                            End If

                            If Not IsNothing(SelectedKeys) Then
                                If SelectedKeys.Count > 0 Then
                                    If SelectedKeys.Contains(Key) Then
                                        RowsToSelect.Add(ri)
                                        ' Removing the key shrinks the list, so the early exit
                                        ' below can tell when every key has been matched. For
                                        ' example, with SelectedKeys {5,9} and CurrentKey 9, a row
                                        ' with key 5 is queued and removed, then a row with key 9
                                        ' sets the current row and is queued and removed, leaving
                                        ' the list empty and ending the scan.
                                        SelectedKeys.Remove(Key)
                                    End If
                                End If
                            End If

                            If CurrentKey = 0 Then
                                If IsNothing(SelectedKeys) OrElse SelectedKeys.Count = 0 Then
                                    keyFound = True
                                    Exit For
                                End If
                            End If

                        Catch ex As Exception
                            'Die Spaltenbezeichnung eines virtuellen Arbeitsblattes bleibt als
                            'string in einer DatagridCombo Spaltendefinition und
                            'findet sich nicht in der rows.item-Auflistung
                        End Try
                    Next

                    If CurrentKeyRowIndex > -1 Then
                        ' The current key's row gets the current cell first, so the loop below
                        ' only sets a current cell when that key was not found.
                        .CurrentCell = .Rows(CurrentKeyRowIndex).Cells(FirstVisibleColIndex)
                    End If

                    For Each rowIndex As Integer In RowsToSelect
                        If IsNothing(.CurrentCell) Then
                            .CurrentCell = .Rows(rowIndex).Cells(FirstVisibleColIndex)
                        End If
                        .Rows(rowIndex).Selected = True
                    Next

                End If
                .ResumeLayout()
            End With
            GridInRestore = ""

            Return keyFound
        End If


    End Function

    ''' <summary>
    ''' Restoring der Datagrid-Column-States (Order, Breite, Visible)
    ''' </summary>
    ''' <param name="dataGrid">Zu konditionierendes Datagrid</param>
    ''' <remarks>
    ''' die column state strings müssen von einer gerade MAXIMIERTEN Form geholt sein, 
    ''' sonst hinterlassen die Spaltenquerzieher inakzeptable Veränderungen an der Größe der Columns.
    ''' </remarks>
    Sub RestoreGridStates(dataGrid As DataGridView)
        ' Gespeicherte Grid-Status holen 
        Dim gStates As Object
        If IsNothing(Database) Then Exit Sub

        If Not Database.GridStates.Contains(dataGrid.Name) Then Exit Sub
        ' gStates is late-bound, so the members used below are resolved at run time.
        gStates = Database.GridStates.Item(dataGrid.Name.ToLower)

        ' Konditionieren des Grids
        ' - alle Columns aktualisieren
        Dim dispIndex As Integer = 0
        Dim cState As clsColState
        With gStates
            ' Saved states are visited in display order, and dispIndex counts only columns that
            ' still exist, so saved columns missing from the grid leave no gaps. For example, with
            ' saved A,B,C and B missing, A gets index 0 and C gets index 1.
            For i = 0 To .MaxDisplayIndex
                cState = .GetColState(i)
                If dataGrid.Columns.Contains(cState.colName) Then
                    dataGrid.Columns(dataGrid.Columns(cState.colName).Index).DisplayIndex = dispIndex
                    dispIndex += 1
                    dataGrid.Columns(dataGrid.Columns(cState.colName).Index).Width = cState.colWidth
                    dataGrid.Columns(dataGrid.Columns(cState.colName).Index).Visible = cState.colVisible
                End If
            Next

            If .ColSortColName <> "" Then
                If dataGrid.Columns.Contains(.ColSortColName) Then
                    dataGrid.Sort(dataGrid.Columns(.ColSortColName), CType(.ColSortColOrder, ListSortDirection))
                End If
            End If
        End With
    End Sub

    Function GetGridStates(dataGrid As DataGridView) As String
        Dim gStates As String = ""

        For Each col As DataGridViewColumn In dataGrid.Columns
            If gStates.Length > 0 Then gStates &= ";"
            ' Each column is written as name,DisplayIndex,Width,Visible, with columns separated by
            ' ";". For example, two columns give "key,0,50,False;name,1,120,True".
            gStates &= col.Name & "," & col.DisplayIndex & "," & col.Width & "," & col.Visible
        Next

        If Not IsNothing(dataGrid.SortedColumn) Then
            ' The sort part is added only when a column is sorted, after a "|" separator.
            gStates &= "|" & dataGrid.SortedColumn.Name & "," & dataGrid.SortOrder
        End If

        Return gStates.ToString
    End Function

    Function GetAllKeys(grid As DataGridView, Optional ByVal KeyName As String = "key") As List(Of Integer)
        Dim r As New List(Of Integer)
        ' A grid without a DataSource yields an empty list.
        If grid.DataSource Is Nothing Then Return r

        Dim coIdx As Integer = grid.Columns(KeyName).Index
        For Each row As DataGridViewRow In grid.Rows
            r.Add(CInt(row.Cells(coIdx).Value))
        Next

        Return r
    End Function

    Function GetSelectedKeys(grid As DataGridView, Optional ByVal KeyName As String = "key") As List(Of Integer)
        Dim r As New List(Of Integer)
        If grid.DataSource Is Nothing Then Return r

        'Kopie des Selectedrows Enumerator
        Dim SelRows(grid.SelectedRows.Count - 1) As DataGridViewRow
        grid.SelectedRows.CopyTo(SelRows, 0)

        Dim coIdx As Integer = grid.Columns(KeyName).Index

        ' Markierte Zeilen durchlaufen und entsprechende
        ' Objektvariable befüllen
        For Each row As DataGridViewRow In SelRows
            r.Add(CInt(row.Cells(coIdx).Value))
        Next

        Return r
    End Function

    ''' <summary>
    ''' Returns the key of the current row, or 0 when there is no current row. The cell value is
    ''' converted to Integer implicitly.
    ''' </summary>
    Function GetSelectedKeys(grid As DataGridView, OnlyCurrentKey As Boolean, Optional ByVal KeyName As String = "key") As Integer
        With grid
            If IsNothing(grid.CurrentRow) Then
                Return 0
            Else
                Return grid.CurrentRow.Cells(.Columns(KeyName).Index).Value
            End If
        End With
    End Function

    Private Sub ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
        If e.Button = MouseButtons.Right Then
            ' e.X and e.Y are relative to the clicked header cell, so the column's display
            ' rectangle offset is added to get a position in the grid's own coordinates for Show.
            cmnu_grid_Open(sender, sender.GetColumnDisplayRectangle(e.ColumnIndex, True).X + e.X, sender.GetColumnDisplayRectangle(e.ColumnIndex, True).Y + e.Y)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the column submenu on every opening, so the check marks always match the columns'
    ''' current visibility.
    ''' </summary>
    Sub cmnu_grid_Open(ByVal sender As Object, ByVal x As Integer, ByVal y As Integer)
        ' gridkontextmenue dient als gemeinsames
        ' menü für DROS und Vorschau

        'alte Untermenueeinträge löschen
        frmMain.mnucolumns.DropDownItems.Clear()

        '++ Column-Einträge:
        frmMain.mnucolumns.DropDown.AutoClose = True

        ' Columns-Menü mit Einträgen füllen
        With CType(sender, DataGridView).Columns
            For i = 0 To .Count - 1
                ' Columns tagged "no_col_menu" get no menu entry, so the user cannot toggle them.
                If .Item(i).Tag <> "no_col_menu" Then
                    Dim mnuChild As New ToolStripMenuItem
                    AddHandler mnuChild.Click, AddressOf MyMenuItems_Click
                    mnuChild.Text = .Item(i).HeaderText
                    ' The item's Tag carries the column name, which is how MyMenuItems_Click finds
                    ' the column to toggle.
                    mnuChild.Tag = .Item(i).Name
                    If .Item(i).Visible Then
                        mnuChild.Checked = True
                    Else
                        mnuChild.Checked = False
                    End If
                    frmMain.mnucolumns.DropDownItems.Add(mnuChild)
                    mnuChild = Nothing
                End If
            Next
        End With

        ' aktuelles Grid merken (steht oberster Rang für alle Verwendungszwecke) Maus-over 
        frmMain.cmnu_grid.Tag = sender
        ' Kontextmenü anzeigen
        frmMain.cmnu_grid.Show(sender, x, y)
    End Sub

    Private Sub MyMenuItems_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim GridView As DataGridView = CType(frmMain.cmnu_grid.Tag, DataGridView)

        ' The grid comes from cmnu_grid.Tag, which cmnu_grid_Open set when the menu was opened.
        With GridView.Columns(sender.tag)
            .visible = Not sender.checked
        End With

        sender.checked = (Not sender.checked)

        Dim AnzahlSichtbarerSpalten As Integer
        Dim LastMenuItem As ToolStripMenuItem = Nothing

        'Enabled-Eigenschaft aller Menüeinträge zurücksetzen
        'und die Anzahl der Sichtbaren ermitteln
        AnzahlSichtbarerSpalten = 0
        ' Only menu entries are counted, so columns hidden from the menu do not count toward the
        ' visible total.
        For Each item As ToolStripMenuItem In frmMain.mnucolumns.DropDownItems
            If item.Checked = True Then
                AnzahlSichtbarerSpalten = AnzahlSichtbarerSpalten + 1
                LastMenuItem = item
            End If
            item.Enabled = True
        Next

        'Wenn nur EinTrag verblieben ist dessen Enabled-Eigenschaft ausschalten
        'so dass diese Spalte nicht unsichtbar gestellt werden kann
        If AnzahlSichtbarerSpalten = 1 Then
            ' Disabling the last checked entry stops the user from hiding every listed column.
            LastMenuItem.Enabled = False
        End If

        'Die aktuelle DropDownList weiter anzeigen
        frmMain.mnucolumns.DropDown.Show()

        ' Arms saving for this grid so that SaveGridState passes its name check and stores the new
        ' visibility immediately, without a header mouse press.
        grdUserChangeState = GridView.Name.ToLower
        SaveGridState(GridView, Nothing)
    End Sub

End Module
