''' <summary>
''' Represents a link between a user and a mobile device, stored in the mobil_connections table. The
''' constructor sets defaults, including an open-ended end date. GenerateToken draws tokens from
''' Allgemein.GetUniqueKey until IsTokenInUse finds no clash, Save inserts the record and Kill
''' deletes it by key. Activated reports whether both the token and the device token have eight
''' characters.
''' </summary>
Public Class clsMobileconnection
    Private _key As Long
    Private _tag As String
    Private _benutzer As clsBenutzer
    Private _mobilename As String
    Private _enddate As DateTime
    Private _startdate As Date
    Private _token As String
    Private _mobil_token As String
    Private _lastcontact As DateTime

    ''' <summary>
    ''' Returns "?" when no user is attached, so display code needs no null check.
    ''' </summary>
    ReadOnly Property Benutzername As String
        Get
            If IsNothing(_benutzer) Then
                Return "?"
            Else
                Return _benutzer.benutzername
            End If
        End Get
    End Property

    Public Property Key As Long
        Get
            Return _key
        End Get
        Set(value As Long)
            _key = value
        End Set
    End Property
    Public Property Tag As String
        Get
            Return _tag
        End Get
        Set(value As String)
            _tag = value
        End Set
    End Property
    Public Property Mobilename As String
        Get
            Return _mobilename
        End Get
        Set(value As String)
            _mobilename = value
        End Set
    End Property

    ''' <summary>
    ''' Both tokens must be exactly eight characters long; the empty strings set by the constructor
    ''' leave a new connection inactive.
    ''' </summary>
    ReadOnly Property Activated As Boolean
        Get
            If _token.Length = 8 And _mobil_token.Length = 8 Then Return True
            Return False
        End Get
    End Property

    Public Property Enddate As Date
        Get
            Return _enddate
        End Get
        Set(value As Date)
            _enddate = value
        End Set
    End Property
    Public Property Startdate As Date
        Get
            Return _startdate
        End Get
        Set(value As Date)
            _startdate = value
        End Set
    End Property
    Public Property Token As String
        Get
            Return _token
        End Get
        Set(value As String)
            _token = value
        End Set
    End Property

    Public Property Mobil_token As String
        Get
            Return _mobil_token
        End Get
        Set(value As String)
            _mobil_token = value
        End Set
    End Property
    Public Property Benutzer As clsBenutzer
        Get
            Return _benutzer
        End Get
        Set(value As clsBenutzer)
            _benutzer = value
        End Set
    End Property
    Public Property Lastcontact As Date
        Get
            Return _lastcontact
        End Get
        Set(value As Date)
            _lastcontact = value
        End Set
    End Property
    Public Sub New(Benutzer As clsBenutzer, Optional ByVal Bezeichnung As String = "", Optional ByVal Enddate As Date = Nothing)

        _benutzer = Benutzer

        _key = 0
        _tag = Bezeichnung
        _mobilename = ""

        ' A Date parameter left at Nothing holds the default date, which is replaced by 1 January
        ' 9999 as an open-ended validity.
        If Enddate = Nothing Then
            _enddate = DateSerial(9999, 1, 1)
        Else
            _enddate = Enddate
        End If

        _startdate = Now.Date

        _token = ""
        _mobil_token = ""

    End Sub

    Public Function Save() As Boolean
        Try
            Dim sql As String = ""

            ' Always an INSERT with no key column, so each call to Save stores a new row; a
            ' missing user makes _benutzer.key throw, and Save returns False.
            sql = "INSERT INTO mobil_connections (tag, mobilename, benutzer_key, enddate, startdate, token, mobil_token) VALUES ('" &
                SQLConform(_tag) & "', '" &
                SQLConform(_mobilename) & "', " &
                _benutzer.key & ", '" &
                GetTimestamp(Enddate) & "', '" &
                GetTimestamp(Startdate) & "', '" &
                SQLConform(_token) & "', '" &
                SQLConform(_mobil_token) & "')"

            If Database.DBSpecial.ExecuteNonQuery(sql, -1, False, False) Then Return True

            Return False
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Function Kill() As Boolean
        Try
            Dim sql As String = "DELETE FROM mobil_connections WHERE key = " & _key
            ' The result of the delete is ignored, so Kill returns True whenever no exception is
            ' thrown.
            Database.DBSpecial.ExecuteNonQuery(sql, -1, False, False)

            Return True
        Catch ex As Exception
            Return False

        End Try


    End Function

    Public Sub GenerateToken()
        ' Draws new tokens until IsTokenInUse reports no clash; a failing query counts as no clash
        ' and ends the loop.
        Do
            _token = Allgemein.GetUniqueKey(8)
        Loop While IsTokenInUse()

    End Sub

    Private Function IsTokenInUse() As Boolean
        Try
            ' Compares only the first four characters, lowercased, so a token is rejected when any
            ' stored token starts with the same four characters in any case; _token needs at least
            ' four characters, or Substring throws and the Catch returns False.
            Dim s As String = "SELECT token FROM mobil_connections WHERE lower(token) LIKE '" & SQLConform(_token.Substring(0, 4).ToLower) & "%'"
            Dim Ds As DataTable = Database.DBSpecial.GetDataset(s, False).Tables("table")

            If Ds.Rows.Count = 0 Then Return False

        Catch
            Return False
        End Try

        Return True
    End Function


End Class
