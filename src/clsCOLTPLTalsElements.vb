''' <summary>
''' Fills the shared element list with key and display name from tauschpartner, ladungstraeger or
''' benutzer, chosen by the element type tp, lt or ug; for tp and lt, rows with killed other than 0
''' are skipped, and any other type leaves the list empty.
''' </summary>
Friend Class clsCOLTPLTalsElements
    Inherits clsCOLGruppenelemete

    Public Sub New(Type As Elementtypes)
        MyBase.New(Type)
        Me.Load(Type)
    End Sub
    Public Sub Load(Type As Elementtypes)
        Dim DS As DataSet, DT As DataTable
        Dim strSQL As String = ""

        ' Cleared before the type check, so an unsupported type ends with an empty list.
        Me.Groupelements.Clear()

        Select Case Type
            Case Elementtypes.tp
                ' kurzbez is aliased to name so the shared loop below reads one column name for
                ' all three tables.
                strSQL = "SELECT key, kurzbez AS name FROM tauschpartner WHERE killed = 0 ORDER BY name"
            Case Elementtypes.lt
                strSQL = "SELECT key, kurzbez AS name FROM ladungstraeger WHERE killed = 0 ORDER BY name"
            Case Elementtypes.ug
                strSQL = "SELECT key, benutzername AS name FROM benutzer ORDER BY name"
            Case Else
                Return
        End Select

        DS = Database.DBSpecial.GetDataset(strSQL, False)
        DT = DS.Tables("table")

        If DT.Rows.Count > 0 Then
            For n As Integer = 0 To DT.Rows.Count - 1
                ' Rows enter with changed False and no Parent; a key value that cannot convert to
                ' Long throws.
                Add(DT.Rows(n).Item("name").ToString, CType(DT.Rows(n).Item("key"), Long), False, Nothing)
            Next

        End If

        DT = Nothing
    End Sub
End Class
