' Gives the PktoImport import and preview component what it needs from the host program: an open
' PostgreSQL connection, a user name, the currently selected keys, a rights check, a hook to
' reload state and a callback that opens a document. The constructor works out the user name and
' the selection once and opens the connection, so these reflect the state at construction. The
' instance owns the connection and closes it in Dispose. LtKey, PruefeDatenbank, Rechtehinweis and
' Datenbankhinweis return fixed values of 0 or "".
Imports PktoImport
Imports PktoImport.Vorschau
Imports Npgsql
Imports System.ComponentModel
Public Class clsWebbestKontext
    Implements IImportKontext
    Implements IVorschauKontext
    Implements IBelegOeffnen
    Implements IDisposable
    ''' <summary>
    ''' All four fields are ReadOnly and are assigned only in the constructor.
    ''' </summary>
    Private ReadOnly _verbindung As NpgsqlConnection,
        _benutzer As String,
        _auswahl As IList(Of Long),
        _belegOeffnen As Action(Of Long)

    ''' <summary>
    ''' The callback is checked before any connection is opened. If Open throws, the connection is
    ''' disposed and the exception rethrown, so a constructed instance always holds a connection
    ''' that was opened successfully.
    ''' </summary>
    Public Sub New(ByVal belegOeffnen As Action(Of Long))
        If belegOeffnen Is Nothing Then Throw New ArgumentNullException("belegOeffnen")

        _belegOeffnen = belegOeffnen
        _benutzer = BenutzerBestimmen()
        _auswahl = AuswahlBestimmen()
        Dim verbindung As New NpgsqlConnection(Database.DBSpecial.constring())
        Try
            verbindung.Open()
        Catch
            verbindung.Dispose()
            Throw
        End Try
        _verbindung = verbindung
    End Sub

    ''' <summary>
    ''' Combines the program user with the Windows user. For example, "admin " and "u01" give "admin
    ''' (u01)". A missing or blank program user gives just "u01".
    ''' </summary>
    Private Shared Function BenutzerBestimmen() As String
        Dim win = Environment.UserName
        Dim ltb As String = Nothing
        If Database.DBBenutzer IsNot Nothing Then ltb = Database.DBBenutzer.benutzername
        If String.IsNullOrWhiteSpace(ltb) Then Return win
        Return ltb.Trim & " (" & win & ")"
    End Function

    ''' <summary>
    ''' Copies Database.mainkey while skipping zeros. For example, {0, 12, 7} gives {12, 7}, and
    ''' Nothing gives an empty list.
    ''' </summary>
    Private Shared Function AuswahlBestimmen() As IList(Of Long)
        Dim result As New List(Of Long)
        Dim sel = Database.mainkey
        If sel IsNot Nothing Then
            For Each s In sel
                If s <> 0 Then result.Add(s)
            Next
        End If
        Return result
    End Function

    Public ReadOnly Property Verbindung() As NpgsqlConnection Implements IVorschauKontext.Verbindung
        Get
            Return _verbindung
        End Get
    End Property

    Public ReadOnly Property BenutzerName() As String Implements IImportKontext.BenutzerName
        Get
            Return _benutzer
        End Get
    End Property

    ''' <summary>
    ''' AndAlso stops at the first failing check, so CheckRight is called only when Database and its
    ''' user exist.
    ''' </summary>
    Public Function HatImportRecht() As Boolean Implements IImportKontext.HatImportRecht
        Return Not IsNothing(Database) AndAlso
            Database.DBBenutzer IsNot Nothing AndAlso
            CheckRight(rightGroups.rightGroupTransaction, rights.rightCreate, False, "")
    End Function

    Public ReadOnly Property Auswahl() As IList(Of Long) Implements IVorschauKontext.Auswahl
        Get
            Return _auswahl
        End Get
    End Property

    Public ReadOnly Property LtKey() As Long Implements IVorschauKontext.LtKey
        Get
            Return 0 'hier nicht verwendet
        End Get
    End Property

    Public Function PruefeDatenbank() As String Implements IVorschauKontext.PruefeDatenbank
        'prüfung gehört in import, muss daher hier nicht angeboten werden.
        Return ""
    End Function

    Public ReadOnly Property Rechtehinweis() As String Implements IVorschauKontext.Rechtehinweis
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property Datenbankhinweis() As String Implements IVorschauKontext.Datenbankhinweis
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Returns whether Database is still set after CheckDBchangeState(True), and False when it was
    ''' missing beforehand or the call throws.
    ''' </summary>
    Public Function KontoNeuLaden() As Boolean Implements IVorschauKontext.KontoNeuLaden
        Try
            If IsNothing(Database) Then Return False
            Database.CheckDBchangeState(True)
            Return Not IsNothing(Database)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Passes the key to the callback given to the constructor.
    ''' </summary>
    Public Sub BelegOeffnen(kopfKey As Long) Implements IBelegOeffnen.BelegOeffnen
        _belegOeffnen(kopfKey)
    End Sub

    ''' <summary>
    ''' Close is attempted only on a connection that is not already closed, and errors from it are
    ''' ignored so that Dispose still runs.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If _verbindung IsNot Nothing Then
            Try
                If _verbindung.State <> Data.ConnectionState.Closed Then _verbindung.Close()
            Catch
                'nichts tun
            End Try
            _verbindung.Dispose()
        End If
    End Sub
End Class
