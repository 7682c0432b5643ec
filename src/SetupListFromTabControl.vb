''' <summary>
''' Turns a TabControl into a page switcher driven by the lstEinstellungen grid. Init collapses the
''' tab strip, binds the grid to the TabPages collection and shows only each page's image and text,
''' so row index and tab index stay aligned. Rows whose Tag text equals DisableTag are greyed, and
''' that grey back color is the marker the selection handler checks before switching pages.
''' SelectItem uses the tab control stored by Init, so Init must run first.
''' </summary>
Public Class SetupListFromTabControl

    Private mSourceTab As TabControl

    Public Sub Init(ByVal SourceTab As TabControl, Optional ByVal DisableTag As String = Nothing, Optional ByVal DisableText As String = "")
        ' Detached while the grid is rebuilt so that binding and the initial row selection don't
        ' switch pages halfway through setup; it is attached again at the end of Init.
        RemoveHandler lstEinstellungen.SelectionChanged, AddressOf lstEinstellungen_SelectionChanged


        mSourceTab = SourceTab

        With mSourceTab
            .SuspendLayout()
            .SizeMode = TabSizeMode.Fixed
            ' A fixed item size one pixel high with button appearance collapses the tab headers,
            ' leaving the grid as the only way to change pages.
            .ItemSize = New Size(0, 1)
            .Appearance = TabAppearance.Buttons

            .ResumeLayout()

            lstEinstellungen.DataSource = .TabPages

        End With

        With lstEinstellungen
            .ColumnHeadersVisible = False
            .RowHeadersVisible = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .BackgroundColor = Color.White

            ' Stays 0 when no Tag column is generated, in which case the disable check below reads
            ' column 0.
            Dim TagColumn As Integer

            ' Only Text and BackgroundImage stay visible, with the image shown first; Tag and
            ' every other generated column are hidden.
            For I = 0 To .Columns.Count - 1
                If .Columns(I).DataPropertyName = "Text" Then
                    .Columns(I).DisplayIndex = 1
                    .Columns(I).Width = 15
                ElseIf .Columns(I).DataPropertyName = "BackgroundImage" Then
                    .Columns(I).DisplayIndex = 0
                    .Columns(I).Width = 5
                ElseIf .Columns(I).DataPropertyName = "Tag" Then
                    TagColumn = I
                    .Columns(I).Visible = False
                Else
                    .Columns(I).Visible = False
                End If
            Next

            For Each Row As DataGridViewRow In .Rows
                If Not IsNothing(Row.Cells(TagColumn).Value) Then
                    If Row.Cells(TagColumn).Value.ToString = DisableTag Then

                        ' DarkGray is the flag tested in lstEinstellungen_SelectionChanged, so
                        ' changing this color requires changing it there as well.
                        Row.DefaultCellStyle.BackColor = Color.DarkGray

                        For Each Cell As DataGridViewCell In Row.Cells
                            Cell.ToolTipText = DisableText
                        Next

                    End If
                End If
            Next

        End With

        If lstEinstellungen.FirstDisplayedCell IsNot Nothing Then lstEinstellungen.FirstDisplayedCell.Selected = True
        AddHandler lstEinstellungen.SelectionChanged, AddressOf lstEinstellungen_SelectionChanged
    End Sub

    Private Sub lstEinstellungen_SelectionChanged(sender As Object, e As EventArgs) Handles lstEinstellungen.SelectionChanged
        ' A disabled row is deselected instead of navigated to, so the tab keeps showing its
        ' previous page.
        If lstEinstellungen.CurrentRow.DefaultCellStyle.BackColor = Color.DarkGray Then
            lstEinstellungen.CurrentRow.Selected = False
        Else
            ' Valid because the rows come straight from the bound TabPages in the same order.
            mSourceTab.SelectedIndex = lstEinstellungen.CurrentRow.Index
            lstEinstellungen.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Matches on the page's Name, not its displayed Text, and sets both the grid row and the tab
    ''' index so the two agree; an unknown name changes nothing.
    ''' </summary>
    Public Sub SelectItem(ByVal ItemName As String)
        With mSourceTab
            For I = 0 To .TabPages.Count - 1
                If .TabPages.Item(I).Name = ItemName Then
                    lstEinstellungen.Rows(I).Selected = True
                    .SelectedIndex = I
                    lstEinstellungen.Focus()
                    Exit For
                End If
            Next
        End With
    End Sub

End Class
