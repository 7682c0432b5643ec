''' <summary>
''' Eine Buchung aus der mobilen App, wie sie in den Tabellen mobil_* steht
''' </summary>
Public Class clsBuchungMobile
    Inherits clsBuchung

    Public mobile_key As Long
    Public mobile_session_id As String = ""
    ''' <summary>
    ''' Fotos als Base64-JPEG
    ''' </summary>
    Public Mobile_photos As New List(Of String)

    Public Sub New(ByVal create_user As String, ByVal create_time As Date)
        MyBase.New(create_user, create_time)
    End Sub

    ''' <summary>
    ''' Löscht Kopf, Bewegungen und Fotos dieser mobilen Buchung aus den mobilen Tabellen.
    ''' </summary>
    Public Function KillBuchungMobile(ByVal InTransaction As Boolean) As Boolean
        Dim params As New Dictionary(Of String, Object) From {{"@key", mobile_key}, {"@session", mobile_session_id}}
        Database.DBSpecial.ExecuteNonQuery("DELETE FROM mobil_photos WHERE bewegungen_kopf_key = @key AND session_id = @session", -1, InTransaction, InTransaction, params)
        Database.DBSpecial.ExecuteNonQuery("DELETE FROM mobil_bewegungen WHERE bewegungen_kopf_key = @key AND session_id = @session", -1, InTransaction, InTransaction, params)
        Return Database.DBSpecial.ExecuteNonQuery("DELETE FROM mobil_bewegungen_kopf WHERE key = @key AND session_id = @session", -1, InTransaction, InTransaction, params)
    End Function
End Class
