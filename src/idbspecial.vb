''' <summary>
''' Abstracts one database backend: its connection string, schema creation and refresh, a connection
''' test, DataSet queries with optional named parameters, and non-query statements.
''' </summary>
Public Interface IDBSpecial
    Function constring() As String
    Function DBRefresh(ByRef LogText As String, Optional ByVal CreateScript As String = "") As Boolean
    Function DBCreate(ByRef LogText As String, Optional ByVal CreateScript As String = "") As Boolean
    Function TestConnection() As String
    Function GetDataset(stm As String, Optional SubpressPostgreNestedLoops As Boolean = False, Optional Params As Dictionary(Of String, Object) = Nothing) As Data.DataSet
    ''' <summary>
    ''' Last_insert_key is ByRef with default -1, so an implementation can return a generated key.
    ''' </summary>
    Function ExecuteNonQuery(stm As String, Optional ByRef Last_insert_key As Integer = -1, Optional stayopen As Boolean = False, Optional isopen As Boolean = False, Optional Params As Dictionary(Of String, Object) = Nothing) As Boolean
    Sub FillDatasetWithDataAdapter(stm As String, ByRef ds As Data.DataSet, tablename As String, Optional SubpressPostgreNestedLoops As Boolean = False)
    ReadOnly Property ISDBReadOnly As Boolean
End Interface
