' Keeps in-memory lists of named groups or elements, and of group-to-element relations, loaded
' from and written back to the groups and grouprelations tables. clsGruppeBase holds the element
' list, the keys of removed stored elements and a change flag that raises DataHasChanged on every
' set. Its two derived classes fill that list either from the tauschpartner or ladungstraeger
' table or from the groups table. Saving groups deletes the recorded keys before updating or
' inserting changed entries. The relation classes each hold the keys for one group or one element,
' and their WriteToDB purges orphaned relation rows, then replaces that group's or element's rows
' by delete-and-reinsert.
Imports System.Collections.Generic

Public MustInherit Class clsGruppeBase
    Public Event DataHasChanged()
    Public Groupelements As New List(Of clsGruppenelement)
    ''' <summary>
    ''' Receives the keys of removed elements that already exist in the database;
    ''' RemoveAllGroupsFromDB turns each one into its own DELETE.
    ''' </summary>
    Protected iErasedKeys As New Collection

    Private bDataChanged As Boolean = False
    Public ReadOnly Property Type As Allgemein.Elementtypes
        Get
            Return eType
        End Get
    End Property

    ''' <summary>
    ''' The setter raises DataHasChanged on every assignment, including assigning False or the value
    ''' already held, so listeners also hear about resets.
    ''' </summary>
    Public Property DataChanged As Boolean
        Get
            Return bDataChanged
        End Get
        Set(ByVal value As Boolean)
            bDataChanged = value
            RaiseEvent DataHasChanged()
        End Set
    End Property

    Private eType As Allgemein.Elementtypes
    Public Sub New(Type As Allgemein.Elementtypes)
        eType = Type
    End Sub

    ''' <summary>
    ''' A Key of 0 marks an entry with no database row: RemoveData does not queue it for deletion
    ''' and WriteToDB inserts it instead of updating it. Each call sets DataChanged, so
    ''' DataHasChanged fires once per added entry.
    ''' </summary>
    Friend Sub Add(Name As String, Optional Key As Long = 0)
        Dim NewGroupElement As New clsGruppenelement
        NewGroupElement.Key = Key
        NewGroupElement.name = Name
        NewGroupElement.changed = False
        Groupelements.Add(NewGroupElement)
        NewGroupElement = Nothing
        DataChanged = True
    End Sub
    ''' <summary>
    ''' Only a non-zero key is queued: removing an entry with Key 17 adds 17 to iErasedKeys, while
    ''' an entry with Key 0 only leaves the list.
    ''' </summary>
    Friend Sub RemoveData(Item As clsGruppenelement)
        If Item.Key <> 0 Then
            iErasedKeys.Add(Item.Key)
        End If
        Groupelements.Remove(Item)
        DataChanged = True
    End Sub
End Class

Friend Class clsGruppeWithElements
    Inherits clsGruppeBase
    Public Sub New(Type As Allgemein.Elementtypes)
        MyBase.New(Type)
        ' Load runs after the base constructor has stored the type, so the list is filled on
        ' creation; because every row goes through Add, DataChanged is True after any non-empty
        ' load.
        Load(Type)
    End Sub

    Public Sub Load(Type As Allgemein.Elementtypes)
        Groupelements.Clear()

        Dim StrSQL As String = ""
        Dim dsTable As DataTable

        ' Only tp and lt have a source table; any other type leaves the list cleared and runs no
        ' query. Rows with killed set are excluded, and the short name is aliased as name for
        ' ordering and reading.
        Select Case Type
            Case Allgemein.Elementtypes.tp
                StrSQL = "SELECT key, kurzbez AS name FROM tauschpartner WHERE killed = 0 ORDER BY name"
            Case Allgemein.Elementtypes.lt
                StrSQL = "SELECT key, kurzbez AS name FROM ladungstraeger WHERE killed = 0 ORDER BY name"
            Case Else
                Exit Sub
        End Select

        dsTable = Database.DBSpecial.GetDataset(StrSQL, False).Tables("table")
        If dsTable.Rows.Count > 0 Then
            For i As Integer = 0 To dsTable.Rows.Count - 1
                MyBase.Add(dsTable.Rows(i)("name").ToString, CLng(dsTable.Rows(i)("key")))
            Next
        End If
        dsTable = Nothing
    End Sub
End Class

Friend Class clsGruppeWithGroups
    Inherits clsGruppeBase

    Public Sub New(Type As Allgemein.Elementtypes)
        MyBase.New(Type)
        Load(Type)
    End Sub

    Public Sub Load(Type As Allgemein.Elementtypes)
        Groupelements.Clear()

        Dim StrSQL As String = ""
        Dim dsTable As DataTable

        ' Type.ToString yields the enum member name, such as "tp", which is the text stored in
        ' groups.type and matched by CleanGarbageInDB.
        StrSQL = "SELECT key, name FROM groups WHERE type = '" & Type.ToString & "' ORDER BY name"

        dsTable = Database.DBSpecial.GetDataset(StrSQL, False).Tables("table")
        If dsTable.Rows.Count > 0 Then
            For i As Integer = 0 To dsTable.Rows.Count - 1
                MyBase.Add(dsTable.Rows(i)("name").ToString, CLng(dsTable.Rows(i)("key")))
            Next
        End If
        dsTable = Nothing
    End Sub
    Private Sub RemoveAllGroupsFromDB()
        Dim StrSQL As String = ""
        Database.Transaction(True, False)
        ' Each queued key becomes a separate DELETE inside one pair of Transaction calls.
        For Each key In iErasedKeys
            StrSQL = "DELETE FROM groups WHERE key = " & key
            Database.DBSpecial.ExecuteNonQuery(StrSQL, -1, True, True)
        Next
        Database.Transaction(False, False)
    End Sub

    Public Overloads Function WriteToDB() As Boolean
        ' False covers both the no-change case and a caught exception.
        If Not DataChanged Then Return False

        Try
            ' The deletions run in their own Transaction bracket before the update loop opens its
            ' own; an exception thrown during them still lands in the catch below.
            RemoveAllGroupsFromDB()

            Database.Transaction(True, False)
            For Each Group As clsGruppenelement In Groupelements
                ' Only entries flagged changed are written. A non-zero Key selects an UPDATE of
                ' the name, for example WHERE key = 4 for a renamed group with Key 4; Key 0
                ' selects an INSERT carrying the group's type.
                If Group.changed Then
                    Dim StrSQL As String = ""
                    If Group.Key <> 0 Then
                        StrSQL = "UPDATE groups " & _
                                 " SET name = '" & SQLConform(Group.name) & "' " & _
                                 "WHERE key = " & Group.Key
                    Else
                        StrSQL = "INSERT INTO groups (type, name) VALUES " & _
                                 "('" & Type.ToString() & "', '" & SQLConform(Group.name) & "')"
                    End If
                    Database.DBSpecial.ExecuteNonQuery(StrSQL, Group.Key, True, True)
                End If
            Next
            Database.Transaction(False, False)

            Return True
        Catch ex As Exception
            Database.Transaction(False, True)
            Return False
        End Try
    End Function
End Class

Public Class clsGrouprelationsForElements
    Inherits clsGrouprelationBase

    ''' <summary>
    ''' Key of the group whose element keys colInKey holds.
    ''' </summary>
    Private iGroupKey As Integer

    Public Property GroupKey As Integer
        Get
            Return iGroupKey
        End Get
        Set(ByVal value As Integer)
            iGroupKey = value
        End Set
    End Property

    ''' <summary>
    ''' AddRange copies the integer values into the new instance's own list, so later AddKey or
    ''' RemoveKey calls on either instance leave the other unchanged.
    ''' </summary>
    Public Function Clone() As clsGrouprelationsForElements
        Dim ret As New clsGrouprelationsForElements
        ret.Type = MyBase.Type
        ret.GroupKey = iGroupKey
        ret.colInKey.AddRange(colInKey)
        ret.colInKeyHasChanged = colInKeyHasChanged
        Return ret
    End Function

    ''' <summary>
    ''' With GroupKey 0 no query runs and the list stays empty; otherwise it collects the type_key
    ''' of every relation row for this type and group. colInKeyHasChanged is not reset here.
    ''' </summary>
    Public Sub LoadElements(Type As Allgemein.Elementtypes, GroupKey As Integer)
        colInKey.Clear()

        MyBase.Type = Type
        iGroupKey = GroupKey

        Dim StrSQL As String = ""
        Dim dsTable As DataTable

        If iGroupKey <> 0 Then
            StrSQL = "SELECT type_key FROM grouprelations WHERE type = '" & Type.ToString & "' AND group_key = " & iGroupKey

            dsTable = Database.DBSpecial.GetDataset(StrSQL, False).Tables("table")
            If dsTable.Rows.Count > 0 Then
                For i As Integer = 0 To dsTable.Rows.Count - 1
                    colInKey.Add(CInt(dsTable.Rows(i)("type_key")))
                Next
            End If
            dsTable = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The write does not consult colInKeyHasChanged; it rewrites the group's relations on every
    ''' call.
    ''' </summary>
    Public Function WriteToDB() As Boolean
        Try
            Dim StrSQL As String = ""
            ' Orphaned relations are purged first, in a separate Transaction bracket, before this
            ' group's rows are rewritten.
            CleanGarbageInDB()

            Database.Transaction(True, False)
            ' Delete-then-insert replaces the whole set. For example, colInKey {2, 7} yields
            ' exactly two rows after the DELETE, and a key listed twice would yield two identical
            ' rows.
            StrSQL = "DELETE FROM grouprelations WHERE type = '" & MyBase.Type.ToString & "' AND group_key = " & iGroupKey
            Database.DBSpecial.ExecuteNonQuery(StrSQL, -1, True, True)

            For Each elem In colInKey
                StrSQL = "INSERT INTO grouprelations (type, group_key, type_key) VALUES " & _
                         "('" & MyBase.Type.ToString & "', " & iGroupKey & ", " & elem & ")"
                Database.DBSpecial.ExecuteNonQuery(StrSQL, -1, True, True)
            Next
            Database.Transaction(False, False)

            Return True
        Catch ex As Exception
            Database.Transaction(False, True)
            Return False
        End Try
    End Function
End Class

Friend Class clsGrouprelationsForGroups
    Inherits clsGrouprelationBase

    Private iTypeKey As Integer

    Public Property TypeKey As Integer
        Get
            Return iTypeKey
        End Get
        Set(ByVal value As Integer)
            iTypeKey = value
        End Set
    End Property

    Public Function Clone() As clsGrouprelationsForGroups
        Dim ret As New clsGrouprelationsForGroups
        ret.Type = MyBase.Type
        ret.TypeKey = iTypeKey
        ret.colInKey.AddRange(colInKey)
        ret.colInKeyHasChanged = colInKeyHasChanged
        Return ret
    End Function

    ''' <summary>
    ''' TypeKey defaults to 0, which skips the query and leaves the list empty.
    ''' </summary>
    Public Sub LoadElements(Type As Allgemein.Elementtypes, Optional TypeKey As Integer = 0)
        colInKey.Clear()

        MyBase.Type = Type
        iTypeKey = TypeKey

        Dim StrSQL As String = ""
        Dim dsTable As DataTable

        If iTypeKey <> 0 Then
            StrSQL = "SELECT group_key FROM grouprelations WHERE type = '" & Type.ToString & "' AND type_key = " & iTypeKey

            dsTable = Database.DBSpecial.GetDataset(StrSQL, False).Tables("table")
            If dsTable.Rows.Count > 0 Then
                For i As Integer = 0 To dsTable.Rows.Count - 1
                    colInKey.Add(CInt(dsTable.Rows(i)("group_key")))
                Next
            End If
            dsTable = Nothing
        End If
    End Sub

    Public Function WriteToDB() As Boolean
        Try
            Dim StrSQL As String = ""
            clsGrouprelationBase.CleanGarbageInDB()

            Database.Transaction(True, False)
            ' Mirrors the group-side write, keyed by type_key: each group key in colInKey becomes
            ' one row for this element.
            StrSQL = "DELETE FROM grouprelations WHERE type = '" & MyBase.Type.ToString & "' AND type_key = " & iTypeKey
            Database.DBSpecial.ExecuteNonQuery(StrSQL, -1, True, True)
            For Each elem In colInKey
                StrSQL = "INSERT INTO grouprelations (type, type_key, group_key) VALUES " & _
                         "('" & MyBase.Type.ToString & "', " & iTypeKey & ", " & elem & ")"
                Database.DBSpecial.ExecuteNonQuery(StrSQL, -1, True, True)
            Next
            Database.Transaction(False, False)

            Return True
        Catch ex As Exception
            Database.Transaction(False, True)
            Return False
        End Try
    End Function
End Class

Public MustInherit Class clsGrouprelationBase
    Private eType As Allgemein.Elementtypes

    Public colInKey As New List(Of Integer)
    Public colInKeyHasChanged As Boolean = False

    ''' <summary>
    ''' Deletes relation rows whose group_key has no groups row of the same type, or whose type_key
    ''' has no row in tauschpartner for tp or in ladungstraeger for lt. Only the literal types 'tp'
    ''' and 'lt' are covered, and rows with killed set still count as existing, since only key
    ''' presence is checked.
    ''' </summary>
    Public Shared Sub CleanGarbageInDB()
        Dim StrSQL As String = ""
        Database.Transaction(True, False)
        StrSQL = "DELETE FROM grouprelations WHERE type = 'lt' AND group_key NOT IN (SELECT key FROM groups WHERE type = 'lt')"
        Database.DBSpecial.ExecuteNonQuery(StrSQL, -1, True, True)
        StrSQL = "DELETE FROM grouprelations WHERE type = 'tp' AND group_key NOT IN (SELECT key FROM groups WHERE type = 'tp')"
        Database.DBSpecial.ExecuteNonQuery(StrSQL, -1, True, True)
        StrSQL = "DELETE FROM grouprelations WHERE type = 'tp' AND type_key NOT IN (SELECT key FROM tauschpartner)"
        Database.DBSpecial.ExecuteNonQuery(StrSQL, -1, True, True)
        StrSQL = "DELETE FROM grouprelations WHERE type = 'lt' AND type_key NOT IN (SELECT key FROM ladungstraeger)"
        Database.DBSpecial.ExecuteNonQuery(StrSQL, -1, True, True)
        Database.Transaction(False, False)
    End Sub

    Public Property Type As Allgemein.Elementtypes
        Get
            Return eType
        End Get
        Set(ByVal value As Allgemein.Elementtypes)
            eType = value
        End Set
    End Property

    Public Sub AddKey(Key As Integer)
        colInKey.Add(Key)
        colInKeyHasChanged = True
    End Sub
    ''' <summary>
    ''' List.Remove returns True while it finds an occurrence, so the empty loop repeats until none
    ''' is left: {3, 5, 3} with Key 3 becomes {5}. The flag is set even when Key was absent.
    ''' </summary>
    Public Sub RemoveKey(Key As Integer)
        Do
        Loop While colInKey.Remove(Key)
        colInKeyHasChanged = True
    End Sub

    ''' <summary>
    ''' Each pass removes every copy of the first key, so the loop runs once per distinct key. The
    ''' flag is set only if the list was non-empty.
    ''' </summary>
    Public Sub RemoveAllKeys()
        While colInKey.Count > 0
            RemoveKey(colInKey.Item(0))
        End While
    End Sub
End Class
