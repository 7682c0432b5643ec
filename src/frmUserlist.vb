''' <summary>
''' Lets the user edit the list of values for one numbered user field, keeping all edits in memory
''' until the form closes. Load builds a clsUserlist from UserfieldNo and shows its Data list in the
''' grid through a BindingSource. Adds and removes go through clsUserlist so that it sets
''' DataChanged and remembers deleted keys, while cell edits mark the matching clsUserlistData as
''' changed. On OK, FormClosing calls WriteToDB if anything changed; on any other close, pending
''' changes cancel the close unless RealyLooseChanges returns True. UserfieldNo must be set before
''' the form loads.
''' </summary>
Public Class frmUserlist
    ''' <summary>
    ''' number of the userfield to be changed
    ''' </summary>
    Public UserfieldNo As Integer
    Private Userlist As clsUserlist
    Private bindingSource As BindingSource
    ''' <summary>
    ''' Cell text captured when a value cell is clicked, compared against in CellEndEdit to decide
    ''' whether the entry changed.
    ''' </summary>
    Private OldValue As String
    ''' <summary>
    ''' Stays False unless OK was pressed, so closing through the window frame is handled like the
    ''' exit button.
    ''' </summary>
    Private CloseWithOk As Boolean = False

    Private Sub frmUserlist_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ml.Language_Set(Me)

        ' For UserfieldNo 3 the setting key is "userfield3_name"; an empty setting falls back to
        ' the ml text for "userfield3".
        Dim UserfieldName As String = Database.SettingsGetString("userfield" & UserfieldNo & "_name")
        If UserfieldName = "" Then UserfieldName = ml.getML("userfield" & UserfieldNo)
        Me.Text &= " " & UserfieldName

        grdUserlist_Fill()
        SetGridHandlers(True, grdUserlist)
    End Sub

    Private Sub grdUserlist_Fill()
        ' The grid is detached first so a missing Database leaves it empty instead of bound to an
        ' old list.
        grdUserlist.DataSource = Nothing

        If IsNothing(Database) Then Exit Sub

        With grdUserlist
            ' Cells can only be edited through the BeginEdit calls in this form, which limits
            ' editing to the value column.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = True
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .MultiSelect = False
            .RowHeadersVisible = True
            .RowHeadersWidth = 35
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            ' A new clsUserlist reloads from the database, so any unsaved edits in the previous
            ' list are discarded.
            Userlist = New clsUserlist(UserfieldNo)
            bindingSource = New BindingSource
            bindingSource.DataSource = Userlist.Data
            .DataSource = bindingSource

            .Columns.Item(.Columns.Item("value").Index).HeaderText = ml.getML("grdUserlistValue")

            RestoreGridStates(grdUserlist)
        End With
    End Sub

    Private Sub btnadduserlistdata_Click(sender As Object, e As EventArgs) Handles btnadduserlistdata.Click
        Dim UserlistData As clsUserlistData = New clsUserlistData
        ' Key 0 marks an entry with no database row yet; WriteToDB inserts such entries instead of
        ' updating them.
        UserlistData.key = 0
        UserlistData.value = ""

        Userlist.AddData(UserlistData)
        ' ResetBindings is needed because a List(Of T) does not notify the binding of added or
        ' removed items.
        bindingSource.ResetBindings(False)

        UserlistData = Nothing

        'auf neuen Eintrag scrollen
        grdUserlist.CurrentCell = grdUserlist.Item(grdUserlist.Columns.Item("value").Index, grdUserlist.Rows.Count - 1)
        ' BeginEdit is required here because the grid only edits programmatically.
        grdUserlist.BeginEdit(True)
    End Sub

    Private Sub grdUserlist_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdUserlist.CellClick
        ' Header clicks report an index of -1 and are ignored.
        If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Exit Sub
        If grdUserlist.Columns.Item(e.ColumnIndex).DataPropertyName = "value" Then
            grdUserlist.BeginEdit(True)

            If IsNothing(grdUserlist.Item(e.ColumnIndex, e.RowIndex).Value) Then
                OldValue = ""
            Else
                OldValue = grdUserlist.Item(e.ColumnIndex, e.RowIndex).Value.ToString
            End If
        End If
    End Sub

    Private Sub grdUserlist_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles grdUserlist.CellEndEdit
        ' An edit that leaves the cell value as Nothing is not marked as changed.
        If IsNothing(grdUserlist.Item(e.ColumnIndex, e.RowIndex).Value) Then Exit Sub
        If grdUserlist.Item(e.ColumnIndex, e.RowIndex).Value.ToString <> OldValue Then
            Userlist.DataChanged = True
            ' The grid row index is used directly as the index into Data, which relies on rows
            ' appearing in list order.
            Userlist.Data(e.RowIndex).changed = True
        End If
    End Sub

    Private Sub btnkilluserlistdata_Click(sender As Object, e As EventArgs) Handles btnkilluserlistdata.Click
        If grdUserlist.SelectedRows.Count = 0 Then Exit Sub
        ' Removed through clsUserlist so that a stored key is queued for deletion.
        Userlist.RemoveData(Userlist.Data(grdUserlist.SelectedRows(0).Index))
        bindingSource.ResetBindings(False)
    End Sub

    Private Sub btnexit_Click(sender As Object, e As EventArgs) Handles btnexit.Click
        CloseWithOk = False
        Me.Close()
    End Sub

    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        CloseWithOk = True
        Me.Close()
    End Sub

    Private Sub frmUserlist_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If CloseWithOk Then
            ' Nothing is written when DataChanged is False, even though OK was pressed.
            If Userlist.DataChanged Then
                Me.Cursor = Cursors.WaitCursor
                Userlist.WriteToDB()
                Me.Cursor = Cursors.Arrow
            End If
        Else
            If Userlist.DataChanged Then
                If Not RealyLooseChanges() Then
                    ' Cancelling keeps the form open and Userlist intact, so the edits remain
                    ' available.
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        Userlist = Nothing
    End Sub
End Class

''' <summary>
''' Holds one list entry: key is the database key, or 0 if the entry is not stored yet, and changed
''' tells WriteToDB to write the entry.
''' </summary>
Public Class clsUserlistData
    Private svalue As String
    Public key As Integer
    Public changed As Boolean

    Public Property value As String
        Get
            Return Me.svalue
        End Get
        Set(value As String)
            Me.svalue = value
        End Set
    End Property
End Class

Public Class clsUserlist
    Public Data As New List(Of clsUserlistData)
    Public DataChanged As Boolean = False
    ''' <summary>
    ''' Keys of removed entries that already exist in the database, deleted in WriteToDB.
    ''' </summary>
    Private iErasedKeys As New Collection
    Private iUserfieldNo As Integer

    Public Sub New(ByVal UserfieldNo As Integer)
        Dim SqlStr As String
        Dim returnedData As DataTable

        iUserfieldNo = UserfieldNo
        Data.Clear()

        ' Entries are sorted by value, so the grid opens in that order.
        SqlStr = "SELECT key, value FROM userlist WHERE userfield_number = " & UserfieldNo & " ORDER BY value ASC"
        returnedData = Database.DBSpecial.GetDataset(SqlStr, False).Tables("table")

        For i As Integer = 0 To returnedData.Rows.Count - 1
            Dim UserList As New clsUserlistData
            UserList.key = CInt(returnedData.Rows(i).Item("key"))
            UserList.value = returnedData.Rows(i).Item("value")
            UserList.changed = False
            Data.Add(UserList)
            UserList = Nothing
        Next i
        returnedData = Nothing

    End Sub

    Public Sub AddData(ByVal Item As clsUserlistData)
        Data.Add(Item)
        DataChanged = True
    End Sub

    Public Sub RemoveData(ByVal Item As clsUserlistData)
        ' Entries with key 0 were never stored, so there is no row to delete.
        If Item.key <> 0 Then iErasedKeys.Add(Item.key)
        Data.Remove(Item)
        DataChanged = True
    End Sub

    Public Function WriteToDB() As Boolean
        Dim SqlStr As String = ""

        Try

            ' Deletes run before inserts and updates.
            For Each ErasedKey In iErasedKeys
                SqlStr = "DELETE FROM userlist WHERE key = " & ErasedKey
                Database.DBSpecial.ExecuteNonQuery(SqlStr, -1, False, False)
            Next

            For Each Item In Data
                If Item.changed = True Then
                    ' An entry with key 0 becomes an INSERT for iUserfieldNo; an entry with key 7
                    ' becomes an UPDATE where key = 7.
                    If Item.key = 0 Then
                        SqlStr = "INSERT INTO userlist (userfield_number, value) VALUES (" & iUserfieldNo & ", '" & SQLConform(Item.value) & "')"
                    Else
                        SqlStr = "UPDATE userlist  SET value= '" & SQLConform(Item.value) & "' WHERE key = " & Item.key
                    End If
                    Database.DBSpecial.ExecuteNonQuery(SqlStr, -1, False, False)
                End If

            Next

            Return True
        Catch ex As Exception
            ' Any exception returns False; statements already executed by this method are not
            ' undone here.
            Return False
        End Try
    End Function
End Class
