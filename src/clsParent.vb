''' <summary>
''' Mirrors the grouprelations rows of one parent record as a list of keys on the other side. With
''' ParentType type the parent key sits in type_key and the listed keys are group_key values, and
''' with group the roles swap; each query is also limited to ElementType's name in the type column.
''' LoadElements replaces the list from the database. WriteToDB deletes all relation rows of the
''' parent and inserts one per listed key, so afterwards the table matches the list, inside a
''' transaction opened here unless the caller says one is running.
''' </summary>
Public Class clsParent
    Inherits clsElementKeys


    ''' <summary>
    ''' 0 means no parent record; LoadElements then does nothing.
    ''' </summary>
    Private _ParentKey As Integer = 0
    Private _ParentType As ParentTypes = ParentTypes.null

    Public Property ParentKey As Integer
        Get
            Return Me._ParentKey
        End Get
        Set(value As Integer)
            Me._ParentKey = value
        End Set
    End Property
    Public ReadOnly Property ParentType As ParentTypes
        Get
            Return _ParentType
        End Get
    End Property
    ''' <summary>
    ''' Maps ParentType and ElementType to a text id for ml.getML, e.g. type with tp gives
    ''' "groupInfoTP"; other combinations return "" without calling it.
    ''' </summary>
    Public Function ParentName() As String
        Dim strParent As String = ""

        Select Case _ParentType
            Case ParentTypes.group
                Select Case Me.ElementType
                    Case Elementtypes.lt
                        strParent = "groupInfoGLT"
                    Case Elementtypes.tp
                        strParent = "groupInfoGTP"
                    Case Else
                        Return ""
                End Select
            Case ParentTypes.type
                Select Case Me.ElementType
                    Case Elementtypes.lt
                        strParent = "groupInfoLT"
                    Case Elementtypes.tp
                        strParent = "groupInfoTP"
                    Case Else
                        Return ""
                End Select
            Case Else
                Return ""
        End Select

        Return ml.getML(strParent)

    End Function
    ''' <summary>
    ''' Column holding the parent key; "" when ParentType is neither group nor type.
    ''' </summary>
    Private Function PColName() As String
        Select Case _ParentType
            Case ParentTypes.group
                Return "group_key"
            Case ParentTypes.type
                Return "type_key"
        End Select
        Return ""
    End Function
    ''' <summary>
    ''' Always the column opposite to PColName.
    ''' </summary>
    Private Function EColName() As String
        Select Case _ParentType
            Case ParentTypes.group
                Return "type_key"
            Case ParentTypes.type
                Return "group_key"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' The Long key is narrowed to the Integer field; a value outside the Integer range throws an
    ''' OverflowException.
    ''' </summary>
    Public Sub New(ParentKey As Long, Parenttype As ParentTypes, ElementType As Elementtypes)
        MyBase.New
        Me._ParentKey = ParentKey
        Me._ParentType = Parenttype
        Me.ElementType = ElementType
    End Sub
    ''' <summary>
    ''' The copy gets its own list of the same keys, so adding or removing keys on the clone leaves
    ''' this instance's list unchanged.
    ''' </summary>
    Public Function Clone() As clsParent
        Dim Result As New clsParent(Me._ParentKey, Me._ParentType, Me.ElementType)

        Result.colInKey.AddRange(Me.colInKey)
        Result.colInKeyHasChanged = Me.colInKeyHasChanged

        Return Result

    End Function
    Public Sub LoadElements()
        Dim DS As DataSet, DT As DataTable
        Dim strSQL As String = ""

        ' Without a key or a type there is nothing to query, and the list keeps its previous
        ' content.
        If Me._ParentKey = 0 Or Me._ParentType = ParentTypes.null Or Me.ElementType = Elementtypes.null Then Return

        Me.colInKey.Clear()

        ' E.g. ParentType type, ElementType lt, key 7 gives: SELECT group_key FROM grouprelations
        ' WHERE type = 'lt' AND type_key = 7.
        strSQL = "SELECT " & Me.EColName & " FROM grouprelations WHERE type = '" & ElementType.ToString & "' AND " & Me.PColName & " = " & Me._ParentKey

        DS = Database.DBSpecial.GetDataset(strSQL, False)
        DT = DS.Tables("table")

        If DT.Rows.Count > 0 Then
            For n As Integer = 0 To DT.Rows.Count - 1
                ' A value that cannot convert to Integer throws.
                Me.colInKey.Add(CType(DT.Rows(n).Item(Me.EColName()), Integer))
            Next
        End If

        DT = Nothing

    End Sub
    Public Function WriteToDB(Optional Intransaction As Boolean = False) As Boolean

        Try
            Dim strSQL As String
            strSQL = ""

            If Not Intransaction Then Call Database.Transaction(True, False)

            ' Deleting everything first removes keys dropped from the list; an empty list thus
            ' clears all relations of this parent.
            strSQL = "DELETE FROM grouprelations WHERE type = '" & ElementType.ToString & "' AND " & Me.PColName & " = " & Me._ParentKey
            Database.DBSpecial.ExecuteNonQuery(strSQL, -1, True, True)


            For Each Key As Integer In Me.colInKey
                ' Duplicate keys in the list produce duplicate rows.
                strSQL = "INSERT INTO grouprelations (type, " & Me.PColName & ", " & Me.EColName & ") VALUES ('" & Me.ElementType.ToString() & "', " & Me._ParentKey & ", " & Key & ")"
                Database.DBSpecial.ExecuteNonQuery(strSQL, -1, True, True)
            Next


            If Not Intransaction Then Call Database.Transaction(False, False)

            Return True
        Catch ex As Exception
            ' Any failure rolls back a transaction opened here and is reported only as False.
            If Not Intransaction Then Call Database.Transaction(False, True)
            Return False
        End Try
    End Function
End Class
