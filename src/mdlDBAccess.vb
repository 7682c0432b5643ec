Imports System.Data.Common
Imports System.Data.OleDb

Module mdlDBAccess

    ''' <summary>
    ''' The connection and adapter are module-wide and replaced on each OpenAccessDB call.
    ''' </summary>
    Private con As OleDbConnection
    Private da As OleDbDataAdapter
    Private sql As String


    ''' <summary>
    ''' Source tables are renamed on the way in, mandant to tauschpartner and paletten to
    ''' ladungstraeger. Any failure returns Nothing, never a partly filled set. Fill opens and
    ''' closes the connection itself when it is closed.
    ''' </summary>
    Public Function OpenAccessDB(ByVal sourceDB As String, ByVal ConnectionString As String) As DataSet
        Dim dsall As DataSet = New DataSet
        Try
            ' The builder fails where OleDb can't be had (Mono) before a connection exists, whose
            ' finalizer would end the process there.
            con = New OleDbConnection(New OleDbConnectionStringBuilder(ConnectionString).ConnectionString)
            sql = "SELECT * FROM mandant"
            da = New OleDbDataAdapter(sql, con)
            da.Fill(dsall, "tauschpartner")
            sql = "SELECT * FROM paletten"
            da = New OleDbDataAdapter(sql, con)
            da.Fill(dsall, "ladungstraeger")
            sql = "SELECT * FROM bewegungen"
            da = New OleDbDataAdapter(sql, con)
            da.Fill(dsall, "bewegungen")
            sql = "SELECT * FROM system"
            da = New OleDbDataAdapter(sql, con)
            da.Fill(dsall, "system")
            con.Close()
        Catch ex As Exception
            dsall = Nothing
        End Try
        Return dsall
    End Function
    ''' <summary>
    ''' TryNo 1 and 2 choose between two OLE DB providers, both with Data Source set to sourceDB.
    ''' Any other TryNo leaves the result Nothing.
    ''' </summary>
    Public Function csAcess(ByVal sourceDB As String, ByVal TryNo As Integer) As String
        Select Case TryNo

            Case 1
                'Treiber geht unter Win7 ab Excel 2010  nicht

                csAcess = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sourceDB
            Case 2
                'Treiber für ACCESS 2010

                csAcess = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & sourceDB
        End Select

    End Function
End Module
