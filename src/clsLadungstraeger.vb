''' <summary>
''' Holds one row of the ladungstraeger table in memory and moves it to and from the database with
''' SQL built by string concatenation. Load fills the fields from a key. Update writes them back, as
''' an UPDATE when a key is present or an INSERT when the key is 0, and stamps the current user and
''' time. Locking sets the record lock through Database.LockRecord. clsLadungstraegerCol reads the
''' whole table into a list, building each item with the audit constructor and the public setters,
''' and finds items by key. Database errors are caught and reported as False or a partially filled
''' list.
''' </summary>
Public Class clsLadungstraeger

#Region "mitglieder"
    Private ikey As Integer
    Private skurzbez As String
    Private srefno As String
    Private sbez1 As String
    Private sbez2 As String
    Private screate_user As String
    Private icreate_time As Integer
    Private sedit_user As String
    Private iedit_time As Integer
    Private binaktiv As Boolean
    Private bkilled As Boolean
    Private block As Boolean
    Private _image As String
    Private _price As Double
    Private _weight As Double
#End Region

#Region "properties"
    Public Property image() As String
        Get
            Return _image
        End Get
        Set(value As String)
            _image = value
        End Set
    End Property
    Public Property lock() As Boolean
        Get
            Return block
        End Get
        Set(value As Boolean)
            block = value
        End Set
    End Property
    Public Property killed() As Boolean
        Get
            Return bkilled
        End Get
        Set(value As Boolean)
            bkilled = value
        End Set
    End Property
    Public Property inaktiv() As Boolean
        Get
            Return binaktiv
        End Get
        Set(value As Boolean)
            binaktiv = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the Integer key converted to its decimal text, so 42 becomes "42"; Item compares
    ''' this text against an Integer argument through VB's implicit conversion.
    ''' </summary>
    Friend ReadOnly Property key() As String
        Get
            Return ikey
        End Get
    End Property
    Public Property kurzbez() As String
        Get
            Return skurzbez
        End Get
        Set(value As String)
            skurzbez = value
        End Set
    End Property
    Public Property refno() As String
        Get
            Return srefno
        End Get
        Set(value As String)
            srefno = value
        End Set
    End Property
    Public Property bez1() As String
        Get
            Return sbez1
        End Get
        Set(value As String)
            sbez1 = value
        End Set
    End Property
    Public Property bez2() As String
        Get
            Return sbez2
        End Get
        Set(value As String)
            sbez2 = value
        End Set
    End Property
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
    Public Property Price() As Double
        Get
            Return _price
        End Get
        Set(value As Double)
            _price = value
        End Set
    End Property
    ''' <summary>
    ''' Declared without a type, so it returns Object; for kurzbez "A1" and bez1 "Box" it yields "A1
    ''' - Box".
    ''' </summary>
    Public ReadOnly Property LongBez()
        Get
            Return skurzbez & " - " & sbez1
        End Get
    End Property
    Public Property Weight() As Double
        Get
            Return _weight
        End Get
        Set(value As Double)
            _weight = value
        End Set
    End Property
#End Region

#Region "methoden"
    ''' <summary>
    ''' Sets every field to an empty or zero value, so a fresh instance has key 0 and Update inserts
    ''' it.
    ''' </summary>
    Public Sub New()
        ikey = 0
        skurzbez = ""
        srefno = ""
        sbez1 = ""
        sbez2 = ""
        screate_user = ""
        icreate_time = 0
        sedit_user = ""
        iedit_time = 0
        binaktiv = False
        bkilled = False
        block = False
        _image = ""
        _price = 0.0
        _weight = 0.0
    End Sub
    ''' <summary>
    ''' Sets only the key and audit fields; the text fields stay Nothing until set, so kurzbez and
    ''' bez1 must be assigned before IsLTValid, whose Trim calls throw on Nothing.
    ''' </summary>
    Public Sub New(ByVal key As Integer, ByVal create_user As String, ByVal create_time As Integer, ByVal edit_user As String, ByVal edit_time As Integer)
        ikey = key
        screate_user = create_user
        icreate_time = create_time
        sedit_user = edit_user
        iedit_time = edit_time
    End Sub
    ''' <summary>
    ''' Valid only when both kurzbez and bez1 contain something other than whitespace; bez2, refno
    ''' and the numbers are not checked.
    ''' </summary>
    Public Function IsLTValid() As Boolean
        If skurzbez.Trim <> "" And sbez1.Trim <> "" Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function Load(ByVal key As Integer) As Boolean

        ' Key 0 is rejected before any field changes, since 0 marks a record not yet stored.
        If key = 0 Then
            Return False
        End If

        Try
            ' The key is set before the query, so after an exception the object carries the
            ' requested key together with whatever fields were already read.
            ikey = key

            Dim s As String = "SELECT * FROM ladungstraeger WHERE key = " & ikey
            Dim Ds As DataTable = Database.DBSpecial.GetDataset(s, False).Tables("table")

            If Ds.Rows.Count > 0 Then

                ' Every returned row is copied into the same fields, so if several rows match, the
                ' last one wins.
                For i As Integer = 0 To Ds.Rows.Count - 1

                    skurzbez = Ds.Rows(i)("kurzbez")
                    srefno = Ds.Rows(i)("refno")
                    sbez1 = Ds.Rows(i)("bez1")
                    sbez2 = Ds.Rows(i)("bez2")
                    ' Only the two time columns, price and weight are checked for DBNull; a null
                    ' in any other column makes the conversion throw, and Load returns False
                    ' through the Catch.
                    screate_user = Ds.Rows(i)("create_user")

                    If IsDBNull(Ds.Rows(i)("create_time")) Then
                        icreate_time = 0
                    Else
                        icreate_time = Ds.Rows(i)("create_time")
                    End If

                    sedit_user = Ds.Rows(i)("edit_user")

                    If IsDBNull(Ds.Rows(i)("edit_time")) Then
                        iedit_time = 0
                    Else
                        iedit_time = Ds.Rows(i)("edit_time")
                    End If

                    binaktiv = Ds.Rows(i)("inaktiv")
                    bkilled = Ds.Rows(i)("killed")
                    block = Ds.Rows(i)("lock")
                    _image = Ds.Rows(i)("image")
                    If IsDBNull(Ds.Rows(i)("price")) Then
                        _price = 0.0
                    Else
                        _price = Ds.Rows(i)("price")
                    End If

                    If IsDBNull(Ds.Rows(i)("weight")) Then
                        _weight = 0.0
                    Else
                        _weight = Ds.Rows(i)("weight")
                    End If

                Next
            Else
                ' A missing row leaves a recognisable placeholder: key -1 with kurzbez "?" and
                ' bez1 "???", which also passes IsLTValid.
                ikey = -1
                skurzbez = "?"
                sbez1 = "???"
                Return False
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Function Update(Optional ByVal InTransaction As Boolean = False) As Boolean
        Try
            ' Edit user and time are stamped on every save before the statement is built, so both
            ' branches write them.
            sedit_user = Database.DBBenutzer.benutzername
            iedit_time = GetTimestamp(Now)

            Dim s As String

            ' Any nonzero key, including the -1 left by a Load that found no row, takes the UPDATE
            ' branch; the lock flag is written by neither branch and changes only through Locking.
            If ikey <> 0 Then
                ' Price and weight are rendered in the current culture and any comma is turned
                ' into a dot, so 12,5 becomes 12.5 in the statement.
                s = "UPDATE ladungstraeger  " &
                    "SET kurzbez='" & SQLConform(skurzbez) & "'," &
                    "refno='" & SQLConform(refno) & "'," &
                    "bez1='" & SQLConform(sbez1) & "'," &
                    "bez2='" & SQLConform(sbez2) & "', " &
                    "create_user = '" & SQLConform(screate_user) & "', " &
                    "create_time = " & icreate_time & ", " &
                    "edit_user = '" & SQLConform(sedit_user) & "', " &
                    "edit_time = " & iedit_time & ", " &
                    "inaktiv =" & IIf(binaktiv, 1, 0) & ", " &
                    "killed =" & IIf(killed, 1, 0) & ", " &
                    "image = '" & SQLConform(_image) & "', " &
                    "price = " & Price.ToString.Replace(",", ".") & ", " &
                    "weight = " & Weight.ToString.Replace(",", ".") & " " &
                    "WHERE key = " & ikey
            Else

                ' A new record gets its creator and creation time here, replacing whatever the
                ' audit constructor supplied.
                screate_user = Database.DBBenutzer.benutzername
                icreate_time = GetTimestamp(Now)

                s = "INSERT INTO ladungstraeger (kurzbez, refno, bez1, bez2, create_user, create_time, edit_user, edit_time, inaktiv, killed, image, price, weight) " &
                    "VALUES ('" & SQLConform(skurzbez) & "', " &
                    "'" & SQLConform(srefno) & "', " &
                    "'" & SQLConform(sbez1) & "', " &
                    "'" & SQLConform(sbez2) & "', " &
                    "'" & SQLConform(screate_user) & "', " &
                    icreate_time & ", " &
                    "'" & SQLConform(sedit_user) & "', " &
                    iedit_time & ", " &
                    "" & IIf(binaktiv, 1, 0) & ", " &
                    "" & IIf(bkilled, 1, 0) & ", '" &
                    "" & SQLConform(_image) & "', " &
                    "" & Price.ToString.Replace(",", ".") & ", " &
                    "" & Weight.ToString.Replace(",", ".") & ")"
            End If

            ' InTransaction is passed for both transaction arguments; a False result or any
            ' exception makes Update return False.
            If Not Database.DBSpecial.ExecuteNonQuery(s, ikey, InTransaction, InTransaction) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function Locking(ByVal Locked As Boolean) As Boolean

        ' LockRecord takes a list of keys, so this record's key is wrapped in a one-element list.
        Dim Liste As New List(Of Integer)
        Liste.Add(ikey)

        ' The returned result becomes both the local lock flag and the return value, so lock
        ' reflects the outcome of the last Locking call rather than the argument.
        block = Database.LockRecord("ladungstraeger", Liste, Locked)

        Return block
    End Function
#End Region

End Class

Public Class clsLadungstraegerCol
    ''' <summary>
    ''' Public and filled by LoadAll; callers may read or change it directly.
    ''' </summary>
    Public LTList As List(Of clsLadungstraeger)

    Public Sub New()
        LTList = New List(Of clsLadungstraeger)
    End Sub

    Public Sub LoadAll()
        'alle aus der Datenbank laden
        LTList.Clear()
        ' The list was cleared first; if a row fails to convert, the exception is swallowed and
        ' the list keeps only the rows added before it.
        Try

            Dim s As String = "SELECT * FROM ladungstraeger"
            Dim Ds As DataTable = Database.DBSpecial.GetDataset(s, False).Tables("table")

            If Ds.Rows.Count > 0 Then

                For i As Integer = 0 To Ds.Rows.Count - 1

                    Dim screate_user As String = Ds.Rows(i)("create_user")
                    Dim icreate_time As Integer = 0
                    If Not IsDBNull(Ds.Rows(i)("create_time")) Then
                        icreate_time = Ds.Rows(i)("create_time")
                    End If
                    Dim sedit_user As String = Ds.Rows(i)("edit_user")
                    Dim iedit_time As Integer = 0
                    If Not IsDBNull(Ds.Rows(i)("edit_time")) Then
                        iedit_time = Ds.Rows(i)("edit_time")
                    End If

                    ' Rows are built through the audit constructor and the public setters instead
                    ' of Load, so the whole table costs one query.
                    Dim LT As New clsLadungstraeger(Ds.Rows(i)("key"), screate_user, icreate_time, sedit_user, iedit_time)
                    LT.kurzbez = Ds.Rows(i)("kurzbez")
                    LT.refno = Ds.Rows(i)("refno")
                    LT.bez1 = Ds.Rows(i)("bez1")
                    LT.bez2 = Ds.Rows(i)("bez2")
                    LT.inaktiv = Ds.Rows(i)("inaktiv")
                    LT.killed = Ds.Rows(i)("killed")
                    LT.lock = Ds.Rows(i)("lock")
                    LT.image = Ds.Rows(i)("image")
                    ' IsNumeric is False for DBNull, so a null price or weight becomes 0, as in
                    ' Load.
                    LT.Price = If(IsNumeric(Ds.Rows(i)("price")), Ds.Rows(i)("price"), 0)
                    LT.Weight = If(IsNumeric(Ds.Rows(i)("weight")), Ds.Rows(i)("weight"), 0)

                    LTList.Add(LT)

                Next
            End If
            Ds = Nothing
        Catch ex As Exception

        End Try
    End Sub

    Public Function Count() As Integer
        Return LTList.Count
    End Function
    ''' <summary>
    ''' Linear search that returns the first item whose key matches, or Nothing when none does.
    ''' </summary>
    Public Function Item(key As Integer) As clsLadungstraeger
        For Each lt As clsLadungstraeger In LTList
            If lt.key = key Then Return lt
        Next

        Return Nothing
    End Function


End Class
