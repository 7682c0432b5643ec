''' <summary>
''' Keeps the groups of one element type, as stored in the groups table, in step with an in-memory
''' list. The constructor stores the type in the base collection and loads at once; Load empties
''' Groupelements and refills it through the base Add. WriteToDB first deletes every key that
''' RemoveData queued in iErasedKeys. It then updates changed elements that already have a key and
''' inserts changed ones with key 0, inside a transaction it opens unless the caller says one is
''' running. For each element whose Parent has an edited key list, it fills a zero ParentKey from
''' the element's Key and lets that Parent write its relation rows.
''' </summary>
Friend Class clsCOLGruppenAlsElemente
    Inherits clsCOLGruppenelemete


    Public Sub New(Type As Elementtypes)
        MyBase.New(Type)
        ' Load runs only after the base constructor has stored the type, so a new collection is
        ' already filled from the database.
        Me.Load(Type)
    End Sub
    Public Sub Load(Type As Elementtypes)
        Dim DS As DataSet, DT As DataTable
        Dim strSQL As String = ""

        ' Clearing first lets Load be called again without duplicating elements; iErasedKeys is
        ' left as it is.
        Me.Groupelements.Clear()

        ' Type.ToString gives the enum member's name, which is what the type column is compared
        ' with; lower(name) makes the order ignore case, e.g. "beta" sorts before "Gamma".
        strSQL = "SELECT key, name FROM groups WHERE type = '" & Type.ToString & "' ORDER BY lower(name)"

        DS = Database.DBSpecial.GetDataset(strSQL, False)
        DT = DS.Tables("table")

        If DT.Rows.Count > 0 Then
            For n As Integer = 0 To DT.Rows.Count - 1
                ' Loaded rows get changed False and no Parent, so WriteToDB does not rewrite them
                ' unless edited; each Add still sets DataChanged to True.
                Add(DT.Rows(n).Item("name").ToString, CType(DT.Rows(n).Item("key"), Long), False, Nothing)
            Next
        End If

        DT = Nothing
    End Sub
    Private Sub RemoveAllGroupsFromDB(Optional Intransaction As Boolean = False)
        Dim strSQL As String = ""

        ' The same flag is passed as both transaction arguments of ExecuteNonQuery.
        For Each GroupKey In Me.iErasedKeys
            strSQL = "DELETE FROM groups WHERE key = " & GroupKey
            Database.DBSpecial.ExecuteNonQuery(strSQL, -1, Intransaction, Intransaction)
        Next

    End Sub
    Public Function WriteToDB(Optional Intransaction As Boolean = False) As Boolean
        Dim strSQL As String = ""

        ' When DataChanged is False the database is not touched and the call still reports
        ' success.
        If Not Me.DataChanged Then Return True

        Try

            Call RemoveAllGroupsFromDB(Intransaction)

            If Not Intransaction Then Call Database.Transaction(True, False)


            For Each gruppenelement In Me.Groupelements
                If gruppenelement.changed Then
                    strSQL = ""
                    ' Key 0 marks an element not yet stored: an element added with the default Key
                    ' becomes an INSERT, one loaded with key 17 becomes an UPDATE of row 17.
                    If gruppenelement.Key <> 0 Then
                        strSQL = "UPDATE groups " &
                            " SET name = '" & SQLConform(gruppenelement.name) & "'" &
                            " WHERE key = " & gruppenelement.Key
                    Else
                        strSQL = "INSERT INTO groups (type, name)" &
                            " VALUES ('" & Me.Type.ToString & "', '" &
                            SQLConform(gruppenelement.name) & "')"
                    End If
                    Database.DBSpecial.ExecuteNonQuery(strSQL, gruppenelement.Key, True, True)
                End If
                ' Relations are checked for every element with a Parent, changed or not, but
                ' written only when that Parent's key list was marked as edited.
                If Not IsNothing(gruppenelement.Parent) Then
                    If gruppenelement.Parent.colInKeyHasChanged Then
                        ' A Parent built while its group had no key takes the element's Key as it
                        ' is at this point; e.g. ParentKey 0 and Key 42 write the relations under
                        ' 42.
                        If gruppenelement.Parent.ParentKey = 0 Then
                            gruppenelement.Parent.ParentKey = gruppenelement.Key
                        End If
                        ' The Parent receives the same Intransaction flag this method was given.
                        gruppenelement.Parent.WriteToDB(Intransaction)
                    End If

                End If
            Next

            If Not Intransaction Then Call Database.Transaction(False, False)

            Return True

        Catch ex As Exception

            ' Any exception during the write rolls back a transaction opened here and is reported
            ' only as False.
            If Not Intransaction Then Call Database.Transaction(False, True)
            Return False

        End Try


    End Function

End Class
