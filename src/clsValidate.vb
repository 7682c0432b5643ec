''' <summary>
''' 1 Zeile in validate
''' </summary>
''' <remarks></remarks>
Public Class clsValidate
    ''' <summary>
    ''' Key of the validated row; 0 selects the INSERT path in Update and is the value
    ''' ValidateBewegungen writes as valid_key.
    ''' </summary>
    Private _key As Integer
    Private _create_user As String
    Private _create_time As Integer
    Private _bemerkung As String

    Public ReadOnly Property create_user() As String
        Get
            Return _create_user
        End Get
    End Property
    Public ReadOnly Property create_time() As Integer
        Get
            Return _create_time
        End Get
    End Property
    Public Property bemerkung() As String
        Get
            Return _bemerkung
        End Get
        Set(ByVal Value As String)
            _bemerkung = Value
        End Set
    End Property
    Public ReadOnly Property key() As Integer
        Get
            Return _key
        End Get
    End Property

    ''' <summary>
    ''' The creator and timestamp are captured when the object is built, not when Update runs, so a
    ''' delayed Update stores the construction time.
    ''' </summary>
    Public Sub New()
        _create_user = Database.DBBenutzer.benutzername
        _create_time = GetTimestamp(Now)
        _bemerkung = ""
    End Sub

    ''' <summary>
    ''' schreibt Validieirungs-Datensatz in DB
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Update(Optional ByVal InTransaction As Boolean = False) As Boolean
        Try

            Dim sql As String
            ' A non-zero key rewrites all three columns of that row; 0 inserts a new row.
            If Me._key <> 0 Then
                sql = "UPDATE validated " & _
                " SET create_user = '" & SQLConform(_create_user) & "' " & _
                ",create_time = " & _create_time & " " & _
                ",bemerkung = '" & SQLConform(_bemerkung) & "' " & _
                "WHERE key = " & _key
            Else
                sql = "INSERT INTO validated (create_user, create_time, bemerkung) VALUES ('" & _
                SQLConform(_create_user) & "'," & _create_time & ", '" & _
                SQLConform(_bemerkung) & "')"
            End If
            ' The result of ExecuteNonQuery is returned directly, and an exception becomes False.
            Return Database.DBSpecial.ExecuteNonQuery(sql, _key, InTransaction, InTransaction)


        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Bewegungen übergebener Liste erhalten _key als valid_key
    ''' </summary>
    ''' <param name="bewegung_keys"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ValidateBewegungen(ByVal bewegung_keys As List(Of Integer), Optional ByVal InTransaction As Boolean = False) As Boolean
        Try
            '//Bewegungen mehrfach verwendung?!
            Dim list_keys As String = ""
            ' Distinct drops repeated keys before joining. For example, {5, 3, 5} gives "5,3".
            For Each relevantKey As Integer In bewegung_keys.Distinct.ToList
                ' The first key is added without a leading comma, and each later key with one.
                list_keys &= IIf(list_keys <> "", "," & relevantKey, relevantKey)
            Next
            ' An empty input list issues no statement and counts as success.
            If list_keys = "" Then Return True

            '//Bewegungen setzen
            Dim sql As String = "UPDATE bewegungen " & _
            " SET valid_key = " & _key & " " & _
            "WHERE key IN (" & list_keys & ")"
            ' Every listed movement gets this object's key as valid_key in one UPDATE.
            Dim ergebnis As Boolean = Database.DBSpecial.ExecuteNonQuery(sql, , InTransaction, InTransaction)
            ' With key 0 the cleanup also runs; its result is ignored, and only the UPDATE's
            ' result is returned.
            If _key = 0 Then
                '//sollten irgendwelche validates ohne bewegungsverknüpfung vorhanden sein - auslöschen
                cleanVerwaisteValidates()
            End If
            Return ergebnis

        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' löscht verwaiste Validate
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function cleanVerwaisteValidates() As Boolean
        Try
            Dim sql As String = "DELETE FROM validated WHERE key NOT IN " & _
            "(SELECT DISTINCT bewegungen.valid_key FROM bewegungen)"
            Return Database.DBSpecial.ExecuteNonQuery(sql, , False, False)
        Catch
            Return False
        End Try
    End Function

End Class
