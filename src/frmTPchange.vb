''' <summary>
''' Shows a selectable list of rows from the tauschpartner table and returns the key of the row the
''' user picks. The caller sets TPKey_forbidden and FormTitle before showing the form, then reads
''' TPKey_result after it closes. Load localizes the form, fills the group combo and fills the grid.
''' Every filter control (status checkbox, text box, group combo) calls grdBuchungTP_Fill again.
''' That method uses the SELECT built by tp_keysGet as a subquery. OK or a double-click stores the
''' selected key, while exit stores 0.
''' </summary>
Public Class frmTPchange

   Private Sub frmTPchange_Load(sender As Object, e As EventArgs) Handles Me.Load
      Init.ml.Language_Set(Me)

      Call Fill_GroupCombo(cb_groupTP, TPGruppen, AddressOf cb_groupTP_SelectedIndexChanged)

      ' The grid is first filled here during Load, so TPKey_forbidden must already be set by then
      ' or it is not excluded.
      Call grdBuchungTP_Fill()

      Me.Text = Me.FormTitle

      ' handlers für datagridview setzen mit mode extended
      Call mdlDataGridHelper.SetGridHandlers(True, Me.grdBuchungTP)
   End Sub

#Region "Properties"
   Private Property lTPKey_changeto_result As Int64
   Private Property lTPKey_forbidden As Int64

   ''' <summary>
   ''' The row with this key is always left out of the list by tp_keysGet. With the default of 0,
   ''' only key 0 is excluded.
   ''' </summary>
   Public Property TPKey_forbidden As Int64
      Get
         Return lTPKey_forbidden
      End Get

      Set(value As Int64)
         lTPKey_forbidden = value
      End Set
   End Property


   ''' <summary>
   ''' Read after the form closes. A value of 0 means the user cancelled or nothing was selected;
   ''' any other value is the chosen row's key.
   ''' </summary>
   Public Property TPKey_result As Int64
      Get
         Return lTPKey_changeto_result
      End Get

      Set(value As Int64)
         lTPKey_changeto_result = value
      End Set
   End Property

   Friend TPGruppen As clsCOLGruppenelemete
   Friend FormTitle As String

#End Region

#Region "Selektierte Buchung"
   Private Sub grdBuchungTP_Fill(Optional ByVal CurrentKey As Integer = 0)
      If IsNothing(grdBuchungTP) Then Exit Sub
      ' The data source is cleared first, so an early exit because Database is Nothing leaves an
      ' empty grid instead of stale rows.
      grdBuchungTP.DataSource = Nothing

      If IsNothing(Database) Then Exit Sub

      With grdBuchungTP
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
      End With

      Dim sql As String

      Dim sTPKeys As String
      sTPKeys = tp_keysGet()

      ' sTPKeys is a full SELECT statement rather than a list of keys, so all the filtering
      ' happens inside that subquery.
      sql = "SELECT key, kurzbez, refno, bez1, bez2, inaktiv, text_info, lock FROM tauschpartner WHERE key IN (" & sTPKeys & ")  ORDER BY kurzbez ASC"
      grdBuchungTP.DataSource = Database.DBSpecial.GetDataset(sql).Tables("table")


      ' Columns are looked up by name, so each of these names must stay in the SELECT above. A
      ' missing column returns Nothing, and reading its Index then throws.
      grdBuchungTP.Columns(grdBuchungTP.Columns("kurzbez").Index).HeaderText = ml.getML("grdTPColumnKurzbez")
      grdBuchungTP.Columns(grdBuchungTP.Columns("refno").Index).HeaderText = ml.getML("grdTPColumnRefno")
      grdBuchungTP.Columns(grdBuchungTP.Columns("bez1").Index).HeaderText = ml.getML("grdTPColumnBez1")
      grdBuchungTP.Columns(grdBuchungTP.Columns("bez2").Index).HeaderText = ml.getML("grdTPColumnBez2")
      grdBuchungTP.Columns(grdBuchungTP.Columns("text_info").Index).HeaderText = ml.getML("grdTPColumnInfo")
      grdBuchungTP.Columns(grdBuchungTP.Columns("inaktiv").Index).HeaderText = ml.getML("grdTPColumnInactive")
      grdBuchungTP.Columns(grdBuchungTP.Columns("lock").Index).HeaderText = ml.getML("grdTPColumnLock")

      Call mdlDataGridHelper.RestoreGridStates(Me.grdBuchungTP)

      With grdBuchungTP
         If .Rows.Count > 0 Then
            For r As Integer = 0 To .Rows.Count - 1
               ' Rows whose key is in Database.mainkey get a yellow background. Inactive rows get
               ' gray text, and a row can have both.
               If Database.mainkey.Contains(CInt(.Rows(r).Cells(.Columns("key").Index).Value)) Then
                  .Rows(r).DefaultCellStyle.BackColor = Color.Yellow
               End If
               If .Rows(r).Cells(.Columns("inaktiv").Index).Value = 1 Then .Rows(r).DefaultCellStyle.ForeColor = Color.Gray
            Next
         End If
      End With
   End Sub
   Private Function tp_keysGet() As String
      Dim sql As String = ""

      sql = "SELECT key FROM tauschpartner WHERE killed = 0"
      ' Indeterminate applies no status filter. Checked keeps rows with inaktiv = 0, and unchecked
      ' keeps rows with inaktiv = 1.
      If cb_tpstatus.CheckState <> CheckState.Indeterminate Then
         sql = sql & " AND inaktiv = " & IIf(cb_tpstatus.Checked, 0, 1)
      End If

      ' case sensitivity handeling
      Dim test As String = tbFilterTP.Text
      If Trim(test) <> "" Then
         ' Both the column and the input are lowercased, so the match ignores case. For example,
         ' input " Ab " becomes LIKE '%ab%' on kurzbez or refno.
         sql = sql & " AND (lower(kurzbez) LIKE '%" & SQLConform(Trim(test.ToLower)) & "%' OR lower(refno) LIKE '%" & SQLConform(Trim(test.ToLower)) & "%')"
      End If

      'GroupFilter abfragen
      If Not IsNothing(cb_groupTP.SelectedItem) Then
         ' A group key of 0 applies no group filter.
         If cb_groupTP.SelectedItem.key <> 0 Then
            sql = sql & " AND key IN (SELECT type_key as key FROM grouprelations WHERE type = 'tp' AND group_key = " & cb_groupTP.SelectedItem.key & ")"
         End If
      End If

      sql = sql & " AND key <> " & Me.lTPKey_forbidden

      tp_keysGet = sql
   End Function

#End Region

   Private Sub tbFilterTP_TextChanged(sender As Object, e As EventArgs) Handles tbFilterTP.TextChanged
      Call grdBuchungTP_Fill()
   End Sub

   Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
      Call NewTPSelected()
   End Sub

   Private Sub btnexit_Click(sender As Object, e As EventArgs) Handles btnexit.Click
      Me.lTPKey_changeto_result = 0
      Me.Close()
   End Sub

   Private Sub cb_tpstatus_CheckStateChanged(sender As Object, e As EventArgs) Handles cb_tpstatus.CheckStateChanged
      ' The Created check skips refilling while the form is still being built, such as when its
      ' initial check state is set.
      If Me.Created Then Call grdBuchungTP_Fill()
   End Sub


   Private Sub grdBuchungTP_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdBuchungTP.CellDoubleClick
      ' A RowIndex of -1 is the header row, so double-clicking a header does not select anything.
      If e.RowIndex >= 0 Then
         Call NewTPSelected()
      End If
   End Sub

   Private Sub NewTPSelected()
      ' With MultiSelect off and FullRowSelect on, at most one row is selected. If none is, the
      ' form closes with a result of 0 and no OK result.
      If grdBuchungTP.SelectedRows.Count > 0 Then
         Me.lTPKey_changeto_result = grdBuchungTP.SelectedRows(0).Cells(grdBuchungTP.Columns("key").Index).Value
         Me.DialogResult = DialogResult.OK
      Else
         Me.lTPKey_changeto_result = 0
      End If
      Me.Close()
   End Sub


   Private Sub cb_groupTP_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_groupTP.SelectedIndexChanged
      Call grdBuchungTP_Fill()
   End Sub
End Class
