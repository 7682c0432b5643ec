''' <summary>
''' Holds one row of the tauschpartner table in memory and moves it to and from the database, while
''' clsTauschpartnerCol keeps a list of such objects read in a single query. Load copies every
''' column of the row with a given key into the private fields, and Update writes them back: it
''' issues an UPDATE when the key is non-zero and an INSERT when it is zero. Update sets the edit
''' stamp to the current user and timestamp, and on insert it also sets the creation stamp, so
''' callers never set these themselves. The lock flag comes from the table's lock column and is
''' changed through Locking. LoadAll builds each object through the five-argument constructor, then
''' fills the writable properties, and Item finds one by key.
''' </summary>
Public Class clsTauschpartner
    ''' <summary>
    ''' Record key: 0 marks a record not yet stored, so Update inserts it. Load sets -1 when no row
    ''' matches or reading fails.
    ''' </summary>
    Private ikey As Integer
    Private skurzbez As String
    Private srefno As String
    Private sbez1 As String
    Private sbez2 As String
    Private sstrasse As String
    Private sland As String
    Private splz As String
    Private sort As String
    Private semail As String
    Private stel As String
    Private sfax As String
    Private stext_Info As String
    Private stext_tauschbeleg As String
    Private stext_auswertung As String
    Private screate_user As String
    ''' <summary>
    ''' Integer timestamp produced by Allgemein.GetTimestamp; 0 when the column is NULL or the
    ''' record is new.
    ''' </summary>
    Private icreate_time As Integer
    Private sedit_user As String
    Private iedit_time As Integer
    ''' <summary>
    ''' Written by Update as 1 or 0 in the inaktiv column.
    ''' </summary>
    Private binaktiv As Boolean
    Private bkilled As Boolean
    ''' <summary>
    ''' Mirrors the lock column on load and holds the last result of Locking; Update does not write
    ''' it.
    ''' </summary>
    Private block As Boolean

    Public Property lock() As Boolean
        Get
            Return block
        End Get
        Set(ByVal Value As Boolean)
            block = Value
        End Set
    End Property
    ''' <summary>
    ''' LockRecord takes a list of key values, so the single key is wrapped in a one-element list.
    ''' Locked is passed through unchanged, and whatever LockRecord returns is stored in block and
    ''' returned, so lock reports that result afterwards.
    ''' </summary>
    Public Function Locking(ByVal Locked As Boolean) As Boolean
        Dim schluessel As New System.Collections.Generic.List(Of Integer)
        schluessel.Add(ikey)
        block = Database.LockRecord("tauschpartner", schluessel, Locked)
        Return block
    End Function
    Public Property killed() As Boolean
        Get
            Return bkilled
        End Get
        Set(ByVal Value As Boolean)
            bkilled = Value
        End Set
    End Property
    Public Property inactive() As Boolean
        Get
            Return binaktiv
        End Get
        Set(ByVal Value As Boolean)
            binaktiv = Value
        End Set
    End Property
    ''' <summary>
    ''' No setter: the key changes only through the constructors and Load.
    ''' </summary>
    Public ReadOnly Property key() As Integer
        Get
            Return ikey
        End Get
    End Property
    Public Property kurzbez() As String
        Get
            Return skurzbez
        End Get
        Set(ByVal Value As String)
            skurzbez = Value
        End Set
    End Property
    Public Property refno() As String
        Get
            Return srefno
        End Get
        Set(ByVal Value As String)
            srefno = Value
        End Set
    End Property
    Public Property bez1() As String
        Get
            Return sbez1
        End Get
        Set(ByVal Value As String)
            sbez1 = Value
        End Set
    End Property
    Public Property bez2() As String
        Get
            Return sbez2
        End Get
        Set(ByVal Value As String)
            sbez2 = Value
        End Set
    End Property
    Public Property strasse() As String
        Get
            Return sstrasse
        End Get
        Set(ByVal Value As String)
            sstrasse = Value
        End Set
    End Property
    Public Property land() As String
        Get
            Return sland
        End Get
        Set(ByVal Value As String)
            sland = Value
        End Set
    End Property
    Public Property plz() As String
        Get
            Return splz
        End Get
        Set(ByVal Value As String)
            splz = Value
        End Set
    End Property
    Public Property ort() As String
        Get
            Return sort
        End Get
        Set(ByVal Value As String)
            sort = Value
        End Set
    End Property
    Public Property email() As String
        Get
            Return semail
        End Get
        Set(ByVal Value As String)
            semail = Value
        End Set
    End Property
    Public Property tel() As String
        Get
            Return stel
        End Get
        Set(ByVal Value As String)
            stel = Value
        End Set
    End Property
    Public Property fax() As String
        Get
            Return sfax
        End Get
        Set(ByVal Value As String)
            sfax = Value
        End Set
    End Property
    Public Property text_info() As String
        Get
            Return stext_Info
        End Get
        Set(ByVal Value As String)
            stext_Info = Value
        End Set
    End Property
    Public Property text_auswertung() As String
        Get
            Return stext_auswertung
        End Get
        Set(ByVal Value As String)
            stext_auswertung = Value
        End Set
    End Property
    Public Property text_tauschbeleg() As String
        Get
            Return stext_tauschbeleg
        End Get
        Set(ByVal Value As String)
            stext_tauschbeleg = Value
        End Set
    End Property
    ''' <summary>
    ''' The audit stamps are read-only here; only the constructors, Load and Update assign them.
    ''' </summary>
    Public ReadOnly Property create_user() As String
        Get
            Return screate_user
        End Get
    End Property
    Public ReadOnly Property create_time() As Integer
        Get
            Return icreate_time
        End Get
    End Property
    Public ReadOnly Property edit_user() As String
        Get
            Return sedit_user
        End Get
    End Property
    Public ReadOnly Property edit_time() As Integer
        Get
            Return iedit_time
        End Get
    End Property


    ''' <summary>
    ''' Every string starts as "" rather than Nothing, so Trim in IsTPValid and the string building
    ''' in Update work on a fresh object; key 0 sends the first Update down the INSERT path.
    ''' </summary>
    Public Sub New()
        ikey = 0
        skurzbez = ""
        srefno = ""
        sbez1 = ""
        sbez2 = ""
        sstrasse = ""
        sland = ""
        splz = ""
        sort = ""
        semail = ""
        stel = ""
        sfax = ""
        stext_Info = ""
        stext_tauschbeleg = ""
        stext_auswertung = ""
        screate_user = ""
        icreate_time = 0
        sedit_user = ""
        iedit_time = 0
        binaktiv = False
        bkilled = False
        block = False
    End Sub
    ''' <summary>
    ''' Only the key and audit stamps are set, and the string fields stay Nothing until assigned;
    ''' LoadAll assigns each of them right after calling this.
    ''' </summary>
    Public Sub New(ByVal key As Integer, ByVal create_user As String, ByVal create_time As Integer, ByVal edit_user As String, ByVal edit_time As Integer)
        ikey = key
        screate_user = create_user
        icreate_time = create_time
        sedit_user = edit_user
        iedit_time = edit_time
    End Sub

    ''' <summary>
    ''' Both kurzbez and bez1 must contain something other than whitespace. For example, kurzbez
    ''' "AB" with bez1 "   " gives False. And evaluates both sides, so both fields are trimmed in
    ''' every call.
    ''' </summary>
    Public Function IsTPValid() As Boolean
        If Me.skurzbez.Trim <> "" And Me.sbez1.Trim <> "" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Four outcomes. Key 0 returns True without a query and leaves the fields as they are. A
    ''' matching row fills the fields and returns True. No row sets key -1 and placeholder texts and
    ''' returns False. Any exception, such as a NULL in a column other than create_time or
    ''' edit_time, sets key -1 and returns False, and the fields may then be partly filled.
    ''' </summary>
    Public Function Load(ByVal key As Integer) As Boolean
        ikey = key
        If ikey = 0 Then
            Return True
        End If
        Try
            Dim Ausruestungen As DataTable
            Dim sql As String
            ' The integer key is concatenated directly into the statement.
            sql = "SELECT * FROM tauschpartner WHERE key = " & ikey
            Ausruestungen = Database.DBSpecial.GetDataset(sql, False).Tables("table")
            If Ausruestungen.Rows.Count > 0 Then
                ' Each row overwrites the same fields, so if the query returned several rows the
                ' values of the last one would remain.
                For i As Integer = 0 To Ausruestungen.Rows.Count - 1
                    Me.skurzbez = Ausruestungen.Rows(i).Item("kurzbez")
                    Me.srefno = Ausruestungen.Rows(i).Item("refno")
                    Me.sbez1 = Ausruestungen.Rows(i).Item("bez1")
                    Me.sbez2 = Ausruestungen.Rows(i).Item("bez2")
                    Me.sstrasse = Ausruestungen.Rows(i).Item("strasse")
                    Me.sland = Ausruestungen.Rows(i).Item("land")
                    Me.splz = Ausruestungen.Rows(i).Item("plz")
                    Me.sort = Ausruestungen.Rows(i).Item("ort")
                    Me.semail = Ausruestungen.Rows(i).Item("email")
                    Me.stel = Ausruestungen.Rows(i).Item("tel")
                    Me.sfax = Ausruestungen.Rows(i).Item("fax")
                    Me.stext_Info = Ausruestungen.Rows(i).Item("text_info")
                    Me.stext_tauschbeleg = Ausruestungen.Rows(i).Item("text_tauschbeleg")
                    Me.stext_auswertung = Ausruestungen.Rows(i).Item("text_auswertung")
                    Me.screate_user = Ausruestungen.Rows(i).Item("create_user")
                    Me.binaktiv = Ausruestungen.Rows(i).Item("inaktiv")
                    Me.bkilled = Ausruestungen.Rows(i).Item("killed")
                    Me.block = Ausruestungen.Rows(i).Item("lock")
                    ' Only the two timestamp columns are checked for NULL; a NULL here becomes 0.
                    If IsDBNull(Ausruestungen.Rows(i).Item("create_time")) Then
                        Me.icreate_time = 0
                    Else
                        Me.icreate_time = Ausruestungen.Rows(i).Item("create_time")
                    End If
                    Me.sedit_user = Ausruestungen.Rows(i).Item("edit_user")
                    If IsDBNull(Ausruestungen.Rows(i).Item("edit_time")) Then
                        Me.iedit_time = 0
                    Else
                        Me.iedit_time = Ausruestungen.Rows(i).Item("edit_time")
                    End If
                Next
            Else
                ' Key -1 and the placeholders "?" and "???" mark that no row matched; the other
                ' fields keep their previous values.
                ikey = -1
                skurzbez = "?"
                sbez1 = "???"
                Return False
            End If
            Return True
        Catch ex As Exception
            ikey = -1
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds the statement as one string: UPDATE ... WHERE key = ikey for a stored record, INSERT
    ''' for key 0. Boolean flags become 1 or 0 through IIf. It returns False when ExecuteNonQuery
    ''' reports failure or when anything throws, and True otherwise.
    ''' </summary>
    Public Function Update(Optional ByVal InTransaction As Boolean = False) As Boolean
        Try
            ' The edit stamp is set before either branch, so a new row also gets edit_user and
            ' edit_time equal to its creation values.
            sedit_user = Database.DBBenutzer.benutzername
            iedit_time = Allgemein.GetTimestamp(Now)
            Dim sql As String
            If Me.ikey <> 0 Then
                sql = "UPDATE tauschpartner " & _
                " SET kurzbez='" & SQLConform(skurzbez) & _
                "',refno='" & SQLConform(srefno) & _
                "',bez1='" & SQLConform(sbez1) & _
                "',bez2='" & SQLConform(sbez2) & _
                "',strasse='" & SQLConform(sstrasse) & _
                "',land='" & SQLConform(sland) & _
                "',plz='" & SQLConform(splz) & _
                "',ort='" & SQLConform(sort) & _
                "',email='" & SQLConform(semail) & _
                "',tel='" & SQLConform(stel) & _
                "',fax='" & SQLConform(sfax) & _
                "',text_info='" & SQLConform(stext_Info) & _
                "',text_auswertung='" & SQLConform(stext_auswertung) & _
                "',text_tauschbeleg='" & SQLConform(stext_tauschbeleg) & _
                "',create_user='" & SQLConform(screate_user) & _
                "',create_time=" & icreate_time & _
                ",edit_user='" & SQLConform(sedit_user) & _
                "',edit_time=" & iedit_time & _
                ",inaktiv=" & IIf(binaktiv, 1, 0) & _
                ",killed=" & IIf(bkilled, 1, 0) & _
                " WHERE key = " & ikey
            Else
                ' The creation stamp is set only on the insert path; on update the values read by
                ' Load are written back unchanged.
                screate_user = Database.DBBenutzer.benutzername
                icreate_time = Allgemein.GetTimestamp(Now)
                sql = "INSERT INTO tauschpartner " & _
                "(kurzbez, refno, bez1, bez2, strasse, land, plz, ort, email, tel, fax, text_info, text_auswertung, text_tauschbeleg, create_user, create_time, edit_user, edit_time, inaktiv, killed) VALUES " & _
                "('" & SQLConform(skurzbez) & "', '" & SQLConform(srefno) & "', '" & SQLConform(sbez1) & "', '" & SQLConform(sbez2) & "', '" & SQLConform(sstrasse) & "', '" & SQLConform(sland) & "', '" & SQLConform(splz) & "', '" & SQLConform(sort) & "', '" & SQLConform(semail) & "', '" & SQLConform(stel) & "', '" & SQLConform(sfax) & "', '" & SQLConform(stext_Info) & "', '" & SQLConform(stext_auswertung) & "', '" & SQLConform(stext_tauschbeleg) & "', '" & SQLConform(screate_user) & "'," & _
                icreate_time & ", '" & SQLConform(sedit_user) & "', " & iedit_time & ", " & _
                IIf(binaktiv, 1, 0) & ", " & IIf(bkilled, 1, 0) & ")"
            End If
            ' The key and the transaction flag are handed to ExecuteNonQuery, with the flag passed
            ' in two parameters; its Boolean result decides the return value.
            If Database.DBSpecial.ExecuteNonQuery(sql, Me.ikey, InTransaction, InTransaction) = False Then
                Return False
            End If

            Return True
        Catch
            Return False
        End Try
    End Function
End Class

''' <summary>
''' TPs is a public field, so callers can iterate or change the list directly; Count and Item only
''' read it.
''' </summary>
Public Class clsTauschpartnerCol
    Public TPs As System.Collections.Generic.List(Of clsTauschpartner)
    Public Sub New()
        TPs = New System.Collections.Generic.List(Of clsTauschpartner)
    End Sub
    ''' <summary>
    ''' Clears the list first, so repeated calls do not duplicate entries. An empty table leaves the
    ''' list empty. Any exception is swallowed, and the list then keeps the objects added before the
    ''' failing row.
    ''' </summary>
    Public Sub LoadAll()
        TPs.Clear()
        Try
            Dim ds As DataTable
            Dim sql As String
            sql = "SELECT * FROM tauschpartner"
            ds = Database.DBSpecial.GetDataset(sql, False).Tables("table")
            If ds.Rows.Count > 0 Then
                Dim User As String
                Dim Time As Integer
                Dim editUser As String
                Dim editTime As Integer

                For i As Integer = 0 To ds.Rows.Count - 1
                    ' create_user and edit_user are cast without a NULL check; only the two time
                    ' columns default to 0.
                    User = ds.Rows(i).Item("create_user")
                    Time = 0
                    If Not IsDBNull(ds.Rows(i).Item("create_time")) Then
                        Time = ds.Rows(i).Item("create_time")
                    End If
                    editUser = ds.Rows(i).Item("edit_user")
                    editTime = 0
                    If Not IsDBNull(ds.Rows(i).Item("edit_time")) Then
                        editTime = ds.Rows(i).Item("edit_time")
                    End If

                    ' The key goes through the constructor because the key property has no setter.
                    Dim TP As clsTauschpartner = New clsTauschpartner(ds.Rows(i).Item("key"), User, Time, editUser, editTime)
                    TP.kurzbez = ds.Rows(i).Item("kurzbez")
                    TP.refno = ds.Rows(i).Item("refno")
                    TP.bez1 = ds.Rows(i).Item("bez1")
                    TP.bez2 = ds.Rows(i).Item("bez2")
                    TP.strasse = ds.Rows(i).Item("strasse")
                    TP.land = ds.Rows(i).Item("land")
                    TP.plz = ds.Rows(i).Item("plz")
                    TP.ort = ds.Rows(i).Item("ort")
                    TP.email = ds.Rows(i).Item("email")
                    TP.tel = ds.Rows(i).Item("tel")
                    TP.fax = ds.Rows(i).Item("fax")
                    TP.text_info = ds.Rows(i).Item("text_info")
                    TP.text_tauschbeleg = ds.Rows(i).Item("text_tauschbeleg")
                    TP.text_auswertung = ds.Rows(i).Item("text_auswertung")
                    TP.inactive = ds.Rows(i).Item("inaktiv")
                    TP.killed = ds.Rows(i).Item("killed")
                    TP.lock = ds.Rows(i).Item("lock")
                    TPs.Add(TP)
                Next
            End If
            ds = Nothing
        Catch
        End Try
    End Sub
    Public Function Count() As Integer
        Return TPs.Count
    End Function
    ''' <summary>
    ''' Linear search that returns the first object with a matching key, or Nothing when none
    ''' matches or the list is empty.
    ''' </summary>
    Public Function Item(ByVal key As Integer) As clsTauschpartner
        For Each TP As clsTauschpartner In TPs
            If TP.key = key Then
                Return TP
            End If
        Next
        Return Nothing
    End Function
End Class
