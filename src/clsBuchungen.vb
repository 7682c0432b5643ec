' Models a booking as a header with two exchange partners and a list of movement lines, and loads,
' locks, saves and deletes it in the tables bewegungen_kopf and bewegungen. Load fills the header,
' both partners, the movements and the signature from a header key. UpdateComplete is the save
' path: it runs DeleteErasedBewegungen, then UpdateKopf, then UpdateBewegungen inside one
' Database.Transaction bracket. clsBewegung holds one line's load-carrier key, the count and
' multiplier for each partner, and a remark; its IsBewegung test decides whether a line is saved,
' deleted or skipped.
Imports Palettenkonto_v3.Allgemein
Imports Palettenkonto_v3.mdlDatenbank

''' <summary>
''' A header key of 0 marks a booking that has no header row yet: UpdateKopf then inserts instead of
''' updating, DeleteErasedBewegungen does nothing, and UpdateBewegungen returns False without
''' writing.
''' </summary>
Public Class clsBuchung
    '##############################
    '############ Kopf ############
    '##############################
    Private ikopf_key As Integer
    Private sbelegnr As String
    Private stext As String
    Private dtzeit As DateTime
    Private screate_user As String
    Private dtcreate_time As DateTime
    Private sedit_user As String
    Private dtedit_time As DateTime
    Private suserfield1 As String
    Private suserfield2 As String
    Private suserfield3 As String
    ''' <summary>
    ''' Lines stay in this list even when both counts are zero; UpdateBewegungen and
    ''' IsThereAnyBewegung decide what such lines mean when saving.
    ''' </summary>
    Public bewegungen As New List(Of clsBewegung) 'Liste mit den einzelnen Bewegungen

    Public tp1 As New clsTauschpartner 'class of tauschpartner1
    Public tp2 As New clsTauschpartner 'class of tauschpartner2

    ''' <summary>
    ''' Set by Load from the lock column and by Locking from Database.LockRecord; UpdateKopf never
    ''' writes it back.
    ''' </summary>
    Private block As Boolean
    Public Property lock() As Boolean
        Get
            Return block
        End Get
        Set
            block = Value
        End Set
    End Property

    Public Property userfield1() As String
        Get
            Return suserfield1
        End Get
        Set
            suserfield1 = Value
        End Set
    End Property

    Public Property userfield2() As String
        Get
            Return suserfield2
        End Get
        Set
            suserfield2 = Value
        End Set
    End Property

    Public Property userfield3() As String
        Get
            Return suserfield3
        End Get
        Set
            suserfield3 = Value
        End Set
    End Property

    Public ReadOnly Property kopf_key() As Integer
        Get
            Return ikopf_key
        End Get
    End Property

    Public Property belegnr() As String
        Get
            Return sbelegnr
        End Get
        Set
            sbelegnr = Value
        End Set
    End Property

    Public Property text() As String
        Get
            Return stext
        End Get
        Set
            stext = Value
        End Set
    End Property

    ''' <summary>
    ''' Tells the date and the time picker, both bound to zeit, that the other one changed it.
    ''' </summary>
    Public Event zeitChanged As EventHandler
    ''' <summary>
    ''' Only this setter raises zeitChanged, even when the new value equals the old one; the
    ''' constructors and Load assign dtzeit directly, so they raise nothing.
    ''' </summary>
    Public Property zeit() As DateTime
        Get
            Return dtzeit
        End Get
        Set
            dtzeit = Value
            RaiseEvent zeitChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public ReadOnly Property create_user() As String
        Get
            Return screate_user
        End Get
    End Property

    Public ReadOnly Property create_time() As DateTime
        Get
            Return dtcreate_time
        End Get
    End Property

    Public ReadOnly Property edit_user() As String
        Get
            Return sedit_user
        End Get
    End Property

    Public ReadOnly Property edit_time() As DateTime
        Get
            Return dtedit_time
        End Get
    End Property
    ''' <summary>
    ''' The timestamp-0 date from GetDateFromTimestamp(0) stands for every date that is not set.
    ''' Partners stay as the empty instances created by the field initialisers.
    ''' </summary>
    Public Sub New(Optional ByVal create_user As String = "", Optional ByVal create_time As DateTime = Nothing)
        ikopf_key = 0
        sbelegnr = ""
        stext = ""
        dtzeit = GetDateFromTimestamp(0)
        screate_user = create_user
        ' An omitted create_time arrives as the default DateTime and is replaced by the
        ' timestamp-0 date, so all unset dates share one value.
        If create_time = Nothing Then
            dtcreate_time = GetDateFromTimestamp(0)
        Else
            dtcreate_time = create_time
        End If
        sedit_user = ""
        dtedit_time = GetDateFromTimestamp(0)
        suserfield1 = ""
        suserfield2 = ""
        suserfield3 = ""
        block = False
    End Sub
    ''' <summary>
    ''' Each partner is loaded from its key, and the booking time stays at the timestamp-0 date.
    ''' </summary>
    Public Sub New(ByVal tp1_key As Integer, ByVal tp2_key As Integer)
        ikopf_key = 0
        sbelegnr = ""
        stext = ""
        dtzeit = GetDateFromTimestamp(0)
        screate_user = ""
        dtcreate_time = GetDateFromTimestamp(0)
        sedit_user = ""
        dtedit_time = GetDateFromTimestamp(0)
        tp1.Load(tp1_key)
        tp2.Load(tp2_key)

        suserfield1 = ""
        suserfield2 = ""
        suserfield3 = ""
        block = False
    End Sub
    Public Sub New(ByVal tp1_key As Integer, ByVal tp2_key As Integer, ByVal Zeit As DateTime, ByVal BuchungOhneZeit As Boolean)
        ikopf_key = 0
        sbelegnr = ""
        stext = ""
        ' With BuchungOhneZeit set, only the date part is kept: an input of 14:30 on a day is
        ' stored as 00:00 of that day.
        dtzeit = IIf(BuchungOhneZeit, Zeit.Date, Zeit)
        screate_user = ""
        dtcreate_time = GetDateFromTimestamp(0)
        sedit_user = ""
        dtedit_time = GetDateFromTimestamp(0)
        tp1.Load(tp1_key)
        tp2.Load(tp2_key)

        suserfield1 = ""
        suserfield2 = ""
        suserfield3 = ""
        block = False
    End Sub
    Public Sub New(ByVal CLStp1 As clsTauschpartner, ByVal CLStp2 As clsTauschpartner, ByVal Zeit As DateTime, ByVal BuchungOhneZeit As Boolean)
        ikopf_key = 0
        sbelegnr = ""
        stext = ""
        dtzeit = IIf(BuchungOhneZeit, Zeit.Date, Zeit)
        screate_user = ""
        dtcreate_time = GetDateFromTimestamp(0)
        sedit_user = ""
        dtedit_time = GetDateFromTimestamp(0)
        ' The passed partner objects are stored as they are, replacing the instances from the
        ' field initialisers, so changes made through tp1 or tp2 also show in the caller's
        ' objects.
        tp1 = CLStp1
        tp2 = CLStp2

        suserfield1 = ""
        suserfield2 = ""
        suserfield3 = ""
        block = False
    End Sub
    Public Sub AddBewegung(ByVal bewegung_key As Integer, ByVal lt_key As Integer, ByVal tp1_lt As Integer, ByVal tp1_lt_multi As Integer, ByVal tp2_lt As Integer, ByVal tp2_lt_multi As Integer, ByVal bemerkung As String, Optional ByVal valid_key As Integer = 0)
        ' The multipliers pass through the clsBewegung constructor, so the setters' clamp to at
        ' least 1 is not applied here.
        bewegungen.Add(New clsBewegung(bewegung_key, lt_key, tp1_lt, tp1_lt_multi, tp2_lt, tp2_lt_multi, bemerkung, valid_key))
    End Sub
    Public Sub AddBewegung(ByVal bewegung As clsBewegung)
        bewegungen.Add(bewegung)
    End Sub
    Public Sub RemoveBewegung(ByVal bewegung As clsBewegung)
        bewegungen.Remove(bewegung)
    End Sub

    ''' <summary>
    ''' UpdateKopf hands the header key to this object and saves it after the header, and Load loads
    ''' it last.
    ''' </summary>
    Public Signatur As New clsSignatur

    Public Function Load(ByVal kopf_key As Integer) As Boolean
        Try
            ' The key is set before the query, so after a call with an unknown key the booking
            ' takes that key while its other header fields keep their earlier values.
            ikopf_key = kopf_key
            Dim stmp As String = "SELECT * FROM bewegungen_kopf WHERE key = " & ikopf_key
            Dim DTtmp As DataTable = Database.DBSpecial.GetDataset(stmp, False).Tables("table")
            If DTtmp.Rows.Count > 0 Then
                ' If several header rows matched, the last row's values would win, since each pass
                ' overwrites the same fields.
                For n As Integer = 0 To DTtmp.Rows.Count - 1
                    sbelegnr = DTtmp.Rows(n).Item("belegnr").ToString
                    stext = DTtmp.Rows(n).Item("text").ToString
                    dtzeit = GetDateFromTimestamp(DTtmp.Rows(n).Item("zeit").ToString)
                    screate_user = DTtmp.Rows(n).Item("create_user").ToString
                    dtcreate_time = GetDateFromTimestamp(DTtmp.Rows(n).Item("create_time").ToString)
                    sedit_user = DTtmp.Rows(n).Item("edit_user").ToString
                    dtedit_time = GetDateFromTimestamp(DTtmp.Rows(n).Item("edit_time").ToString)
                    tp1.Load(DTtmp.Rows(n).Item("tp1_key"))
                    tp2.Load(DTtmp.Rows(n).Item("tp2_key"))

                    suserfield1 = DTtmp.Rows(n).Item("userfield1").ToString
                    suserfield2 = DTtmp.Rows(n).Item("userfield2").ToString
                    suserfield3 = DTtmp.Rows(n).Item("userfield3").ToString
                    ' The lock value is converted implicitly from the column's type to Boolean.
                    block = DTtmp.Rows(n).Item("lock")
                Next
            End If

            stmp = "SELECT * FROM bewegungen WHERE bewegungen_kopf_key = " & kopf_key
            DTtmp = Database.DBSpecial.GetDataset(stmp, False).Tables("table")
            If DTtmp.Rows.Count > 0 Then
                For n As Integer = 0 To DTtmp.Rows.Count - 1
                    ' Lines are appended to the list as it stands when Load is called. A NULL in
                    ' any column makes the conversion throw, so Load returns False with the header
                    ' already filled.
                    AddBewegung(CInt(DTtmp.Rows(n).Item("key")), CInt(DTtmp.Rows(n).Item("lt_key")), CInt(DTtmp.Rows(n).Item("tp1_lt")), CInt(DTtmp.Rows(n).Item("tp1_lt_multi")), CInt(DTtmp.Rows(n).Item("tp2_lt")), CInt(DTtmp.Rows(n).Item("tp2_lt_multi")), CStr(DTtmp.Rows(n).Item("bemerkung")), CInt(DTtmp.Rows(n).Item("valid_key")))
                Next n
            End If
            ' Also runs when no header row was found.
            Signatur.Load(kopf_key)
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function Locking(ByVal Locked As Boolean) As Boolean
        'Record locken, wenn undefined..lock auf flase, wenn lock =true und es bereits gelockt ist
        'false: geschafft zu locken, true: war bereits gelockt
        Dim ltmp As New List(Of Integer)

        ltmp.Add(ikopf_key)

        ' The lock request covers only this header's key, and the result also replaces the cached
        ' lock flag.
        block = Database.LockRecord("bewegungen_kopf", ltmp, Locked)
        Return block
    End Function

    Function UpdateComplete() As Boolean
        Try
            ' A booking whose lines all have both counts at zero is not saved: a new one is
            ' skipped and reported as success, and a stored one is deleted together with its
            ' lines, followed by the cleanup call, in its own transaction bracket.
            If Not IsThereAnyBewegung() Then
                If ikopf_key = 0 Then Return True
                Database.Transaction(True, False)
                DeleteBuchung(True)
                Database.CleanVerwaisteDaten(True)
                Database.Transaction(False, False)
                Return True
            End If
            Database.Transaction(True, False)
            'ab V 3.3.5
            DeleteErasedBewegungen(True)

            ' UpdateKopf must succeed first, because for a new booking UpdateBewegungen returns
            ' False while the header key is still 0.
            If UpdateKopf(True) = True Then
                If UpdateBewegungen(True) = False Then
                    ' On a failed save the transaction is rolled back, so the stored
                    ' booking is left as it was before the save.
                    DeleteBuchung(True)
                    Database.CleanVerwaisteDaten(True)
                    Database.Transaction(False, True)
                    Return False
                End If
            Else
                DeleteBuchung(True)
                Database.CleanVerwaisteDaten(True)
                Database.Transaction(False, True)
                Return False
            End If
            ' Transaction(False, False) closes the bracket on success, while both failure paths
            ' call Transaction(False, True).
            Database.Transaction(False, False)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function DeleteBuchung(Optional ByVal InTransaction As Boolean = False) As Boolean
        Try
            ' The header row is deleted before its lines, and a failure in either statement makes
            ' the function return False.
            Dim stmp As String = "DELETE FROM bewegungen_kopf WHERE key = " & ikopf_key
            Database.DBSpecial.ExecuteNonQuery(stmp, -1, InTransaction, InTransaction)
            stmp = "DELETE FROM bewegungen WHERE bewegungen_kopf_key = " & ikopf_key
            Database.DBSpecial.ExecuteNonQuery(stmp, -1, InTransaction, InTransaction)
        Catch
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Removes stored lines of this header that are no longer in the list. Example: lines with keys
    ''' 5, 0 and 8 give the list 5,8 and the statement deletes every other line of the header. If no
    ''' line has a positive key, all of the header's lines are deleted.
    ''' </summary>
    Private Function DeleteErasedBewegungen(Optional ByVal InTransaction As Boolean = False) As Boolean
        If ikopf_key = 0 Then Return True
        Try
            Dim list As String = ""
            For Each bew As clsBewegung In bewegungen
                ' Keys of 0 (not yet inserted) and -1 (deleted by UpdateBewegungen) are left out
                ' of the list.
                If bew.bewegung_key > 0 Then
                    If list <> "" Then list &= ","
                    list &= bew.bewegung_key
                End If
            Next


            Dim stmp As String = "DELETE FROM bewegungen WHERE bewegungen_kopf_key = " & ikopf_key
            If list <> "" Then stmp &= " AND key NOT IN (" & list & ")"

            Database.DBSpecial.ExecuteNonQuery(stmp, -1, InTransaction, InTransaction)

        Catch
            Return False
        End Try
        Return True
    End Function

    Public Function UpdateKopf(Optional ByVal InTransaction As Boolean = False) As Boolean
        Try
            ' The edit stamp changes in memory before the statement runs, so it stays changed even
            ' if the write fails.
            dtedit_time = Now
            sedit_user = Database.DBBenutzer.benutzername
            Dim stmp As String
            If ikopf_key <> 0 Then
                ' The update rewrites the creation fields as well, but not the lock column.
                stmp = "UPDATE bewegungen_kopf " &
                    " SET belegnr = '" & SQLConform(sbelegnr) & "'" &
                    ", text = '" & SQLConform(stext) & "'" &
                    ", zeit = " & GetTimestamp(dtzeit) &
                    ", tp1_key = " & tp1.key &
                    ", tp2_key = " & tp2.key &
                    ", create_user = '" & SQLConform(screate_user) & "'" &
                    ", create_time = " & GetTimestamp(dtcreate_time) &
                    ", edit_user = '" & SQLConform(sedit_user) & "'" &
                    ", edit_time = " & GetTimestamp(dtedit_time) &
                    ", userfield1 = '" & SQLConform(suserfield1) & "'" &
                    ", userfield2 = '" & SQLConform(suserfield2) & "'" &
                    ", userfield3 = '" & SQLConform(suserfield3) & "'" &
                    " WHERE key = " & ikopf_key
            Else
                ' Creator and creation time are filled only when empty, so values given to the
                ' first constructor are kept on insert.
                If screate_user = "" Then
                    dtcreate_time = Now
                    screate_user = Database.DBBenutzer.benutzername
                End If

                stmp = "INSERT INTO bewegungen_kopf (" &
                    "belegnr, " &
                    "text, " &
                    "zeit, " &
                    "tp1_key, " &
                    "tp2_key, " &
                    "create_user, " &
                    "create_time, " &
                    "edit_user, " &
                    "edit_time, " &
                    "userfield1, " &
                    "userfield2, " &
                    "userfield3" &
                    ") VALUES (" &
                    "'" & SQLConform(sbelegnr) & "', " &
                    "'" & SQLConform(stext) & "', " &
                    GetTimestamp(dtzeit) & ", " &
                    tp1.key & ", " &
                    tp2.key & ", " &
                    "'" & SQLConform(screate_user) & "', " &
                    GetTimestamp(dtcreate_time) & ", " &
                    "'" & SQLConform(sedit_user) & "', " &
                    GetTimestamp(dtedit_time) & ", " &
                    "'" & SQLConform(suserfield1) & "', " &
                    "'" & SQLConform(suserfield2) & "', " &
                    "'" & SQLConform(suserfield3) & "'" &
                    ")"
            End If
            Database.DBSpecial.ExecuteNonQuery(stmp, ikopf_key, InTransaction, InTransaction)
            ' The signature receives whatever header key this object holds after the statement,
            ' then is saved with the same transaction flag.
            Signatur.SignaturKopf_key = ikopf_key
            Signatur.UpdateSignatur(InTransaction)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lines with lt_key 0 are ignored entirely. A stored line with both counts at zero is deleted,
    ''' other stored lines are updated, and a new line is inserted only if at least one count is
    ''' nonzero. Example: a new line with tp1_lt 0 and tp2_lt 4 is inserted, but one with both
    ''' counts 0 is skipped.
    ''' </summary>
    Public Function UpdateBewegungen(Optional ByVal InTransaction As Boolean = False) As Boolean
        Dim stmp As String
        If ikopf_key = 0 Then Return False
        Dim bBack As Boolean = True
        ' When the caller has no transaction open, this method opens and closes its own bracket,
        ' and it passes True for the transaction flags of every statement either way.
        If Not InTransaction Then Database.Transaction(True, False)
        For Each bew As clsBewegung In bewegungen
            If bew.lt_key <> 0 Then
                Try
                    If bew.bewegung_key <> 0 Then
                        If bew.IsBewegung = False Then
                            stmp = "DELETE FROM bewegungen WHERE key =" & bew.bewegung_key
                            ' The key is set to -1 before the DELETE runs, so the statement is
                            ' executed with -1 as its key argument.
                            bew.bewegung_key = -1
                        Else
                            ' valid_key is not written back, so it keeps the value it was loaded
                            ' with.
                            stmp = "UPDATE bewegungen " &
                            " SET bewegungen_kopf_key = " & ikopf_key &
                            ", lt_key = " & bew.lt_key &
                            ", tp1_lt = " & bew.tp1_lt &
                            ", tp1_lt_multi = " & bew.tp1_lt_multi &
                            ", tp2_lt = " & bew.tp2_lt &
                            ", tp2_lt_multi = " & bew.tp2_lt_multi &
                            ", bemerkung = '" & SQLConform(bew.bemerkung) & "'" &
                            " WHERE key = " & bew.bewegung_key
                        End If
                    Else
                        If bew.tp1_lt = 0 And bew.tp2_lt = 0 Then
                            stmp = ""
                        Else
                            stmp = "INSERT INTO bewegungen (" &
                            "bewegungen_kopf_key, " &
                            "lt_key, " &
                            "tp1_lt, " &
                            "tp1_lt_multi, " &
                            "tp2_lt, " &
                            "tp2_lt_multi, " &
                            "bemerkung" &
                            ") VALUES (" &
                            ikopf_key & ", " &
                            bew.lt_key & ", " &
                            bew.tp1_lt & ", " &
                            bew.tp1_lt_multi & ", " &
                            bew.tp2_lt & ", " &
                            bew.tp2_lt_multi & ", " &
                            "'" & SQLConform(bew.bemerkung) & "'" &
                            ")"
                        End If
                    End If
                    If stmp <> "" Then
                        Database.DBSpecial.ExecuteNonQuery(stmp, bew.bewegung_key, True, True)
                    End If
                Catch ex As Exception
                    ' A failing line only marks the result as False; later lines are still written
                    ' and the bracket is still closed.
                    bBack = False
                End Try

            End If
        Next
        If Not InTransaction Then Database.Transaction(False, False)
        Return bBack
    End Function

    ''' <summary>
    ''' Counts only the two partner counts, not lt_key, so a line with lt_key 0 and a nonzero count
    ''' still keeps the booking from being deleted in UpdateComplete.
    ''' </summary>
    Public Function IsThereAnyBewegung() As Boolean
        For Each bew As clsBewegung In bewegungen
            If bew.IsBewegung() Then Return True
        Next
        Return False

    End Function

    ''' <summary>
    ''' Matches on the load-carrier key alone, including lines whose counts are both zero.
    ''' </summary>
    Public Function ContainsLT(ByVal key As Integer) As Boolean
        For Each zw As clsBewegung In bewegungen
            If zw.lt_key = key Then Return True
        Next
        Return False

    End Function


End Class

''' <summary>
''' One movement line: a key of 0 means not yet stored and -1 means deleted during a save.
''' </summary>
Public Class clsBewegung
    Private ibewegung_key As Integer
    Private ilt_key As Integer
    Private itp1_lt As Integer
    Private itp1_lt_multi As Integer
    Private itp2_lt As Integer
    Private itp2_lt_multi As Integer
    Private sbemerkung As String
    Public Property bewegung_key() As Integer
        Get
            Return ibewegung_key
        End Get
        Set
            ibewegung_key = Value
        End Set
    End Property

    Public Property lt_key() As Integer
        Get
            Return ilt_key
        End Get
        Set
            ilt_key = Value
        End Set
    End Property

    Public Property tp1_lt() As Integer
        Get
            Return itp1_lt
        End Get
        Set
            itp1_lt = Value
        End Set
    End Property

    Public Property tp1_lt_multi() As Integer
        Get
            Return itp1_lt_multi
        End Get
        Set
            ' Values below 1 become 1, so 0 or -3 are stored as 1; the constructor does not apply
            ' this rule.
            If Value < 1 Then Value = 1
            itp1_lt_multi = Value
        End Set
    End Property

    Public Property tp2_lt() As Integer
        Get
            Return itp2_lt
        End Get
        Set
            itp2_lt = Value
        End Set
    End Property

    Public Property tp2_lt_multi() As Integer
        Get
            Return itp2_lt_multi
        End Get
        Set
            If Value < 1 Then Value = 1
            itp2_lt_multi = Value
        End Set
    End Property

    Public Property bemerkung() As String
        Get
            Return sbemerkung
        End Get
        Set
            sbemerkung = Value
        End Set
    End Property

    ''' <summary>
    ''' Set only through the constructor, for example from the valid_key column in clsBuchung.Load.
    ''' </summary>
    Private _valid_key As Integer

    Public ReadOnly Property valid_key As Integer
        Get
            Return _valid_key
        End Get
    End Property

    Public Sub New(ByVal bewegung_key As Integer, ByVal lt_key As Integer, ByVal tp1_lt As Integer, ByVal tp1_lt_multi As Integer, ByVal tp2_lt As Integer, ByVal tp2_lt_multi As Integer, ByVal bemerkung As String, ByVal valid_key As Integer)
        ibewegung_key = bewegung_key
        ilt_key = lt_key
        itp1_lt = tp1_lt
        itp1_lt_multi = tp1_lt_multi
        itp2_lt = tp2_lt
        itp2_lt_multi = tp2_lt_multi
        sbemerkung = bemerkung
        _valid_key = valid_key
    End Sub
    ''' <summary>
    ''' Returns False only when both counts are zero: tp1_lt 0 and tp2_lt 3 gives True. The
    ''' multipliers and lt_key play no part.
    ''' </summary>
    Public Function IsBewegung() As Boolean
        If itp1_lt = 0 And itp2_lt = 0 Then Return False
        Return True
    End Function

End Class
