Imports System.ComponentModel

''' <summary>
''' Eine Wiedervorlage zu einer Buchung (Tabelle wiedervorlage)
''' </summary>
Public Class clsWiedervorlage
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Raised only by the wvtext and wvdatum setters; Load writes the backing fields, so loading
    ''' raises no events.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' 0, solange die Wiedervorlage nicht gespeichert ist
    ''' </summary>
    Public Property Key As Integer
    Public Property Bewegung_kopf_key As Integer
    Public Property Create_user As String = ""
    ''' <summary>
    ''' Create_time and Edit_time hold seconds from GetTimestamp, not Date values.
    ''' </summary>
    Public Property Create_time As Long
    Public Property Edit_user As String = ""
    Public Property Edit_time As Long

    Private _wvtext As String = ""
    Public Property wvtext As String
        Get
            Return _wvtext
        End Get
        Set(value As String)
            _wvtext = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("wvtext"))
        End Set
    End Property

    ''' <summary>
    ''' Today is taken when the object is created, so a new reminder is due on its creation day.
    ''' </summary>
    Private _wvdatum As Date = Today
    Public Property wvdatum As Date
        Get
            Return _wvdatum
        End Get
        Set(value As Date)
            _wvdatum = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("wvdatum"))
        End Set
    End Property

    ''' <summary>
    ''' Lädt die Wiedervorlage der Buchung. Hat die Buchung keine, bleibt Key 0 und eine neue wird
    ''' vorbereitet. False ohne Buchung oder bei einem Lesefehler.
    ''' </summary>
    Public Function Load(ByVal kopf_key As Integer) As Boolean
        ' Key 0 stands for no booking and returns False without changing any state.
        If kopf_key = 0 Then Return False
        Try
            ' The booking key is set before the query, so a new reminder is linked to the booking
            ' even when no row exists.
            Bewegung_kopf_key = kopf_key
            Dim dt As DataTable = Database.DBSpecial.GetDataset("SELECT * FROM wiedervorlage WHERE bewegung_kopf_key = @kopf_key", False, New Dictionary(Of String, Object) From {{"@kopf_key", kopf_key}}).Tables("table")
            ' Only the first row is read; without rows Key stays 0 and Save will insert.
            If dt.Rows.Count > 0 Then
                Dim r As DataRow = dt.Rows(0)
                Key = CInt(r("key"))
                _wvtext = r("wvtext").ToString
                ' wvdatum is stored as a timestamp; a value that is not numeric comes back as
                ' 1970-01-01.
                _wvdatum = GetDateFromTimestamp(r("wvdatum"))
                Create_user = r("create_user").ToString
                ' A DBNull in create_time or edit_time makes CLng throw, which ends in the Catch
                ' and returns False.
                Create_time = CLng(r("create_time"))
                Edit_user = r("edit_user").ToString
                Edit_time = CLng(r("edit_time"))
            End If
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function Save(ByVal InTransaction As Boolean) As Boolean
        Dim sql As String
        ' A new reminder records its creator and an existing one its editor, both with the current
        ' user and time.
        If Key = 0 Then
            Create_user = Database.DBBenutzer.benutzername
            Create_time = GetTimestamp(Now)
            sql = "INSERT INTO wiedervorlage (bewegung_kopf_key, wvtext, wvdatum, create_user, create_time) VALUES (@kopf_key, @wvtext, @wvdatum, @create_user, @create_time)"
        Else
            Edit_user = Database.DBBenutzer.benutzername
            Edit_time = GetTimestamp(Now)
            sql = "UPDATE wiedervorlage SET wvtext = @wvtext, wvdatum = @wvdatum, edit_user = @edit_user, edit_time = @edit_time WHERE key = @key"
        End If
        ' One dictionary serves both statements; the parameters a statement does not name are
        ' simply passed along. wvdatum.Date drops the time, so midnight of the due day is stored.
        Dim params As New Dictionary(Of String, Object) From {
            {"@key", Key}, {"@kopf_key", Bewegung_kopf_key}, {"@wvtext", wvtext}, {"@wvdatum", GetTimestamp(wvdatum.Date)},
            {"@create_user", Create_user}, {"@create_time", Create_time}, {"@edit_user", Edit_user}, {"@edit_time", Edit_time}}
        Return Database.DBSpecial.ExecuteNonQuery(sql, Key, InTransaction, InTransaction, params)
    End Function

    Public Function Remove() As Boolean
        ' An unsaved reminder has no row to delete.
        If Key = 0 Then Return False
        Return Remove(New List(Of Integer) From {Key})
    End Function

    Public Shared Function Remove(ByVal Keys As List(Of Integer)) As Boolean
        ' Nothing or an empty list returns False without running a query.
        If IsNothing(Keys) OrElse Keys.Count = 0 Then Return False
        Dim params As New Dictionary(Of String, Object)
        For i As Integer = 0 To Keys.Count - 1
            ' One parameter per key, so keys 5 and 9 give "key IN (@k0,@k1)" with the values bound
            ' separately.
            params.Add("@k" & i, Keys(i))
        Next
        Return Database.DBSpecial.ExecuteNonQuery("DELETE FROM wiedervorlage WHERE key IN (" & String.Join(",", params.Keys) & ")", -1, False, False, params)
    End Function

End Class
