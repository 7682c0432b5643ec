Imports System.ComponentModel

''' <summary>
''' Eine Benutzergruppe: eine Zeile in groups mit type 'ug', ihr Name und ihre Rechte
''' </summary>
Public Class clsBenutzergruppe
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Only the Groupname setter raises this event; Key and Rechtgruppe change silently.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' 0 für eine neue Gruppe
    ''' </summary>
    Public Property Key As Integer
    Public Property Rechtgruppe As clsRechtgruppe

    Private _Groupname As String = ""
    Public Property Groupname As String
        Get
            Return _Groupname
        End Get
        Set(value As String)
            _Groupname = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Groupname"))
        End Set
    End Property

    Public Sub New(ByVal key As Integer, ByVal Groupname As String, ByVal Rechtgruppe As clsRechtgruppe)
        ' A Nothing Rechtgruppe is replaced by a new one, so Update always has a group to
        ' serialize.
        If IsNothing(Rechtgruppe) Then Rechtgruppe = New clsRechtgruppe
        Me.Key = key
        ' The backing field is set directly, so building a group raises no PropertyChanged.
        _Groupname = Groupname
        Me.Rechtgruppe = Rechtgruppe
    End Sub

    Public Function Kill(Optional ByVal InTransaction As Boolean = False) As Boolean
        Dim params As New Dictionary(Of String, Object) From {{"@key", Key}}
        ' The group row and its relation rows are deleted one after the other; the result returned
        ' is that of the second statement.
        Database.DBSpecial.ExecuteNonQuery("DELETE FROM groups WHERE key = @key AND type = 'ug'", -1, InTransaction, InTransaction, params)
        Return Database.DBSpecial.ExecuteNonQuery("DELETE FROM grouprelations WHERE group_key = @key AND type = 'ug'", -1, InTransaction, InTransaction, params)
    End Function

    Public Function Update(Optional ByVal InTransaction As Boolean = False) As Boolean
        ' The rights are serialized again on every save, so the stored string always follows the
        ' current Rechtgruppe.
        Dim params As New Dictionary(Of String, Object) From {{"@key", Key}, {"@name", Groupname}, {"@rechte", GenerateRightString(Rechtgruppe)}}
        ' Key 0 marks a group that has not been saved yet and leads to the INSERT below; any other
        ' key updates in place.
        If Key <> 0 Then
            Return Database.DBSpecial.ExecuteNonQuery("UPDATE groups SET name = @name, rechte = @rechte WHERE key = @key", -1, InTransaction, InTransaction, params)
        End If
        Return Database.DBSpecial.ExecuteNonQuery("INSERT INTO groups (type, name, rechte) VALUES ('ug', @name, @rechte)", Key, InTransaction, InTransaction, params)
    End Function
End Class

''' <summary>
''' Die Benutzergruppen der Datenbank, wie clsCOLBenutzer für die Benutzer
''' </summary>
Public Class clsCOLBenutzergruppe
    ''' <summary>
    ''' Load assigns a new list, so references to the old list held elsewhere no longer see the
    ''' loaded groups.
    ''' </summary>
    Public Property List As New List(Of clsBenutzergruppe)

    ''' <summary>
    ''' Set by Add and Remove and cleared only by Load; Update and Delete leave it as it is.
    ''' </summary>
    Private _Change As Boolean = False
    Public ReadOnly Property Change As Boolean
        Get
            Return _Change
        End Get
    End Property

    Public Sub Add(ByVal Gruppe As clsBenutzergruppe)
        List.Add(Gruppe)
        _Change = True
    End Sub

    Public Sub Remove(ByVal Gruppe As clsBenutzergruppe)
        ' Only the in-memory list shrinks; nothing is deleted from groups here.
        List.Remove(Gruppe)
        _Change = True
    End Sub

    Public Sub Load()
        List = New List(Of clsBenutzergruppe)
        ' Ordered by key, so groups appear in the order they were created.
        Dim dt As DataTable = Database.DBSpecial.GetDataset("SELECT key, name, rechte FROM groups WHERE type = 'ug' ORDER BY key", False).Tables("table")
        For Each r As DataRow In dt.Rows
            ' The stored rights string is turned back into objects by GetRightsFromString.
            List.Add(New clsBenutzergruppe(CInt(r("key")), r("name").ToString, GetRightsFromString(r("rechte").ToString)))
        Next
        _Change = False
    End Sub

    Public Sub Update(Optional ByVal InTransaction As Boolean = False)
        For Each g As clsBenutzergruppe In List
            ' The result of each Update is ignored, so a failed save does not stop the loop.
            g.Update(InTransaction)
        Next
    End Sub

    Public Sub Delete(Optional ByVal InTransaction As Boolean = False)
        For Each g As clsBenutzergruppe In List
            ' Deletes every group that is still in the list.
            g.Kill(InTransaction)
        Next
    End Sub

    Public Function GetBenutzerGruppe(ByVal key As Long) As clsBenutzergruppe
        ' Returns the first group with this key, or Nothing.
        Return List.Find(Function(g) g.Key = key)
    End Function
End Class
