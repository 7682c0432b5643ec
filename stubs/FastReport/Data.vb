' Stand-in for FastReport's report dictionary (FastReport.Dictionary and FastReport.Data:
' data sources, relations, parameters). Holds what the report is given; nothing more.
Imports System.Collections.ObjectModel

Namespace Global.FastReport

    ''' <summary>Die Datenquellen, Beziehungen und Parameter eines Berichts.</summary>
    Public Class Dictionary
        Public ReadOnly Property DataSources As New Data.DataSourceCollection
        Public ReadOnly Property Relations As New Data.RelationCollection
        Public ReadOnly Property Parameters As New Data.ParameterCollection
    End Class

End Namespace

Namespace Global.FastReport.Data

    ''' <summary>Eine Tabelle des registrierten DataSets.</summary>
    Public Class DataSourceBase
        Public Property Name As String
        Public Property [Alias] As String
        Public Property Enabled As Boolean
        ''' <summary>Die Tabelle aus RegisterData; Nothing, solange nur die Berichtsdatei sie nennt.</summary>
        Public Property Table As DataTable

        ''' <summary>
        ''' A data source here is built directly from a name, which serves as both Name and Alias,
        ''' and it carries its own Table. In FastReport, DataSourceBase is abstract and the
        ''' DataTable belongs to the derived TableDataSource.
        ''' </summary>
        Public Sub New(name As String)
            Me.Name = name
            Me.Alias = name
        End Sub

        Public Overrides Function ToString() As String
            Return Me.Alias
        End Function
    End Class

    Public Class DataSourceCollection
        Inherits Collection(Of DataSourceBase)

        Public Function FindByName(name As String) As DataSourceBase
            For Each d In Me
                If String.Equals(d.Name, name, StringComparison.OrdinalIgnoreCase) Then Return d
            Next
            Return Nothing
        End Function

        Public Function FindByAlias([alias] As String) As DataSourceBase
            For Each d In Me
                If String.Equals(d.Alias, [alias], StringComparison.OrdinalIgnoreCase) Then Return d
            Next
            Return Nothing
        End Function
    End Class

    ''' <summary>Beziehung Eltern-Datenquelle (ParentColumns) zu Kind-Datenquelle (ChildColumns).</summary>
    Public Class Relation
        Public Property Name As String
        Public Property ParentDataSource As DataSourceBase
        Public Property ChildDataSource As DataSourceBase
        Public Property ParentColumns As String()
        Public Property ChildColumns As String()

        Friend Property Besitzer As RelationCollection

        ''' <summary>Entfernt die Beziehung aus dem Dictionary des Berichts.</summary>
        Public Sub Delete()
            If Besitzer IsNot Nothing Then Besitzer.Remove(Me)
        End Sub

        ''' <summary>Liefert die Zeilen der Kind-Tabelle, deren ChildColumns den ParentColumns der Elternzeile gleichen.</summary>
        Public Function GetChildRows(parentRow As DataRow) As List(Of DataRow)
            Dim ergebnis As New List(Of DataRow)
            If parentRow Is Nothing OrElse ChildDataSource Is Nothing OrElse ChildDataSource.Table Is Nothing Then Return ergebnis
            If ParentColumns Is Nothing OrElse ChildColumns Is Nothing OrElse ParentColumns.Length <> ChildColumns.Length Then Return ergebnis
            Dim kind As DataTable = ChildDataSource.Table
            For i As Integer = 0 To ParentColumns.Length - 1
                If Not parentRow.Table.Columns.Contains(ParentColumns(i)) OrElse Not kind.Columns.Contains(ChildColumns(i)) Then Return ergebnis
            Next
            For Each r As DataRow In kind.Rows
                Dim passt As Boolean = True
                For i As Integer = 0 To ParentColumns.Length - 1
                    If Not GleicherWert(parentRow(ParentColumns(i)), r(ChildColumns(i))) Then
                        passt = False
                        Exit For
                    End If
                Next
                If passt Then ergebnis.Add(r)
            Next
            Return ergebnis
        End Function

        Private Shared Function GleicherWert(a As Object, b As Object) As Boolean
            If a Is Nothing OrElse b Is Nothing OrElse IsDBNull(a) OrElse IsDBNull(b) Then Return False
            If IsNumeric(a) AndAlso IsNumeric(b) AndAlso Not TypeOf a Is String AndAlso Not TypeOf b Is String Then
                Return Convert.ToDecimal(a) = Convert.ToDecimal(b)
            End If
            Return String.Equals(Convert.ToString(a, Globalization.CultureInfo.InvariantCulture), Convert.ToString(b, Globalization.CultureInfo.InvariantCulture))
        End Function

        Public Overrides Function ToString() As String
            Return Name & ": " & If(ParentDataSource Is Nothing, "?", ParentDataSource.Alias) & "(" & String.Join(", ", If(ParentColumns, New String() {})) & ") -> " &
                   If(ChildDataSource Is Nothing, "?", ChildDataSource.Alias) & "(" & String.Join(", ", If(ChildColumns, New String() {})) & ")"
        End Function
    End Class

    Public Class RelationCollection
        Inherits Collection(Of Relation)

        Public Function FindByName(name As String) As Relation
            For Each r In Me
                If String.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase) Then Return r
            Next
            Return Nothing
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As Relation)
            MyBase.InsertItem(index, item)
            item.Besitzer = Me
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Besitzer = Nothing
            MyBase.RemoveItem(index)
        End Sub
    End Class

    ''' <summary>Ein Berichtsparameter (Name und Wert).</summary>
    Public Class Parameter
        Public Property Name As String
        Public Property Value As Object

        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class ParameterCollection
        Inherits Collection(Of Parameter)

        Public Function FindByName(name As String) As Parameter
            For Each p In Me
                If String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase) Then Return p
            Next
            Return Nothing
        End Function
    End Class

End Namespace
