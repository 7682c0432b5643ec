''' <summary>
''' Klassen für die Speicherung der Formulare. Über den Serializer in clsParms werden diese Klassen
''' hin und her konvertiert.
''' </summary>
''' <remarks></remarks>
Public Class clsGrdState

    ''' <summary>
    ''' Column layout of one grid, keyed by grid name, together with its sort column and sort
    ''' direction.
    ''' </summary>
    Private _GridName As String 'Name des DataGridViews
    ''' <summary>
    ''' New always assigns an empty dictionary, so the list is Nothing only if a caller sets it so.
    ''' </summary>
    Public ColStateList As Dictionary(Of String, clsColState) 'Liste, die die Statusinfo zu den Spalten 
                                                              'des Datagrids enthält. Unbedingt in der Dim-
                                                              'Zeile initialisieren, sonst muss jede Aufrufs-
                                                              '(also z.B. Me.GridState.ColStateList....) auf
                                                              'Nothing abgefragt werden
    Private _ColSortName As String
    Private _ColSortOrder As ComponentModel.ListSortDirection

    Public Property ColSortColName As String
        Get
            Return _ColSortName
        End Get
        Set(value As String)
            _ColSortName = value
        End Set
    End Property
    Public Property ColSortColOrder As ComponentModel.ListSortDirection
        Get
            Return _ColSortOrder
        End Get
        Set(value As ComponentModel.ListSortDirection)
            _ColSortOrder = value
        End Set
    End Property

    ''' GridName des Grids. IMMER in LOWERcase umwandeln, um Namensprobleme zu vermeiden. Genauso beim 
    ''' READ kontrollieren, dass der Name im LOWERcase ist
    Public Property GridName As String
        Get
            Return _GridName
        End Get
        Set(value As String)
            ' ToLower is called on the value, so setting Nothing throws a NullReferenceException.
            _GridName = value.ToLower
        End Set
    End Property
    ''' <summary>
    ''' Starts from 0, so an empty list, or columns still at the default index -1, yields 0 rather
    ''' than -1.
    ''' </summary>
    Public ReadOnly Property MaxDisplayIndex
        ''' <summary>
        ''' Liefert den höchsten DisplayIndex der Spalten
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Get
            Dim intMax As Integer = 0
            For Each kvp As KeyValuePair(Of String, clsColState) In Me.ColStateList
                ' The display index is held as a string here; a non-numeric value makes CDbl
                ' throw.
                If CDbl(kvp.Value.ColDisplayIndex) > intMax Then intMax = kvp.Value.ColDisplayIndex
            Next
            Return intMax
        End Get
    End Property
    ''' <summary>
    ''' Returns the first column in dictionary order with that index, so with duplicate indices only
    ''' one is found. Returns Nothing when no column matches.
    ''' </summary>
    Public Function GetColState(ByVal DisplayIndex As Integer) As clsColState
        ''' <summary>
        ''' Liefert das Objekt clsColState der Spalte, die den DisplayIndex <see cref="DisplayIndex"></see> besitzt
        ''' </summary>
        ''' <param name="DisplayIndex"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        For Each kvp As KeyValuePair(Of String, clsColState) In Me.ColStateList
            If CDbl(kvp.Value.ColDisplayIndex) = DisplayIndex Then Return kvp.Value
        Next
        Return Nothing
    End Function

    Public Sub New(GridName As String)
        Me._GridName = GridName.ToLower
        Me.ColStateList = New Dictionary(Of String, clsColState)
        Me._ColSortName = ""
        Me._ColSortOrder = ComponentModel.ListSortDirection.Ascending

    End Sub
End Class

Public Class clsColState

    Private _ColName As String 'Name der Spalte
    Private _ColDisplayIndex As Integer 'Index, an dem der Column angezeigt wird
    Private _ColWidth As Integer 'Breite der Column. 0 = Autobreite
    Private _ColVisible As Boolean 'Spalte ist sichtbar

    Public Property ColName As String
        Get
            Return _ColName
        End Get
        ''' Spalten-Name umwandeln
        Set(value As String)
            _ColName = value.ToLower
        End Set
    End Property
    ''' <summary>
    ''' Exposed as String but stored as Integer: "3" is kept as 3 and read back as "3". A
    ''' non-numeric string throws on assignment.
    ''' </summary>
    Public Property ColDisplayIndex As String
        Get
            Return _ColDisplayIndex
        End Get
        Set(value As String)
            _ColDisplayIndex = value
        End Set
    End Property
    Public Property ColWidth As Integer
        Get
            Return _ColWidth
        End Get
        Set(value As Integer)
            _ColWidth = value
        End Set
    End Property
    Public Property ColVisible As Boolean
        Get
            Return _ColVisible
        End Get
        Set(value As Boolean)
            _ColVisible = value
        End Set
    End Property

    Public Sub New()
        ' -1 means no display index has been assigned yet.
        Me._ColDisplayIndex = -1
        Me._ColName = ""
        Me._ColVisible = True
        Me._ColWidth = 0
    End Sub


End Class
