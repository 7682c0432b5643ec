' Stand-in for the class PktoImport of the maker's import library (PktoImport.PktoImport). The real
' source of web confirmations is outside this program, so the stand-in keeps them in its own table
' webbest_bestaetigungen in the PostgreSQL database the context is connected to.
Imports Npgsql
Imports PktoImport.Vorschau

Namespace PktoImport

    Public Class PktoImport

        ''' <summary>Die Tabelle der Web-Bestätigungen, die der Stand-in selbst anlegt.</summary>
        Public Const TabelleBestaetigungen As String = "webbest_bestaetigungen"

        ''' <summary>
        ''' Anzahl der offenen Web-Bestätigungen (erledigt = 0), gelesen über kontext.Verbindung.
        ''' Creates the table on first use.
        ''' </summary>
        Public Shared Function OffeneBestaetigungen(kontext As IVorschauKontext) As Integer
            TabelleAnlegen(kontext.Verbindung)
            Using cmd As New NpgsqlCommand("SELECT COUNT(*) FROM webbest_bestaetigungen WHERE erledigt = @erledigt", kontext.Verbindung)
                cmd.Parameters.AddWithValue("erledigt", 0)
                Return CInt(cmd.ExecuteScalar())
            End Using
        End Function

        ''' <summary>Legt die Tabelle an, falls es sie noch nicht gibt.</summary>
        Friend Shared Sub TabelleAnlegen(verbindung As NpgsqlConnection)
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS webbest_bestaetigungen (" &
                                           "key serial PRIMARY KEY, " &
                                           "kopf_key bigint DEFAULT 0, " &
                                           "text text DEFAULT '', " &
                                           "erledigt integer DEFAULT 0)", verbindung)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

    End Class

End Namespace
