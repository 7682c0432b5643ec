''' <summary>
''' Runs the query given at construction against the configured database, SQLite or otherwise
''' PostgreSQL, and keeps the result table in dt. ThreadFinish starts false and turns true once
''' Fill_Konto ends.
''' </summary>
Public Class clsRefreshKonto
    Public dt As DataTable
    Dim stm As String
    Public ThreadFinish As Boolean
    Public AllDone As Boolean
    Public Sub Fill_Konto()
        ' An empty query skips the database, leaving dt unset, though ThreadFinish is still
        ' raised.
        If stm <> "" Then

            If mdlDatenbank.Database.DBType = clsDatenbank.DBTypes.SQLite Then

                Dim DBsqlite As New clsDBSQLite(mdlDatenbank.Database.DBName)

                dt = DBsqlite.GetDataset(stm, False).Tables("table")
                DBsqlite = Nothing

            Else
                Dim DBsql As New clsDBPostgreSQL(mdlDatenbank.Database.DBName, mdlDatenbank.Database.DBServer, mdlDatenbank.Database.DBport,
                                                 mdlDatenbank.Database.DBusername, mdlDatenbank.Database.DBpassword)

                dt = DBsql.GetDataset(stm, True).Tables("table")
                DBsql = Nothing

            End If

        End If

        ' This is reached only if no exception occurs above, so a failed query leaves the flag
        ' false.
        ThreadFinish = True

    End Sub

    Public Sub New(ByVal sqlstring As String)
        ThreadFinish = False
        AllDone = False
        stm = sqlstring
    End Sub

End Class
