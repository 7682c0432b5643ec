' Stand-in for FastReport.Report (report designer and renderer), limited to what src/mdlAuswertung.vb calls.
' A report definition (.frx) is plain XML naming the data sources, relations and parameters;
' the prepared report is a plain text rendering of the parameters and the rows of each enabled table.
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.Xml.Linq
Imports FastReport.Data

Namespace Global.FastReport

    Public Class EmailSettings
        Public Property Recipients As String() = New String() {}
        Public Property Subject As String = ""
        Public Property Message As String = ""
    End Class

    Public Class PrintSettings
        ''' <summary>Vor dem Drucken den Druckdialog zeigen.</summary>
        Public Property ShowDialog As Boolean = True
    End Class

    Public Class Report
        Implements IDisposable

        ''' <summary>Zeilenbreite, auf die Druck und PDF umbrechen.</summary>
        Friend Const Zeilenbreite As Integer = 90

        Private _vorbereitet As List(Of String)

        Public ReadOnly Property Dictionary As New Dictionary
        Public ReadOnly Property EmailSettings As New EmailSettings
        Public ReadOnly Property PrintSettings As New PrintSettings
        ''' <summary>Die zuletzt geladene oder gespeicherte Berichtsdatei.</summary>
        Public Property FileName As String = ""

        ''' <summary>Name des Berichts: der Dateiname ohne Endung.</summary>
        Public ReadOnly Property ReportName As String
            Get
                Dim n As String = NurDateiname(FileName)
                If n = "" Then Return "Bericht"
                Return Path.GetFileNameWithoutExtension(n)
            End Get
        End Property

        ''' <summary>Die Zeilen des vorbereiteten Berichts (Prepare).</summary>
        Public ReadOnly Property PreparedLines As List(Of String)
            Get
                If _vorbereitet Is Nothing Then Prepare()
                Return _vorbereitet
            End Get
        End Property

#Region "Berichtsdefinition (.frx)"

        ''' <summary>Liest eine Berichtsdefinition: Datenquellen (mit Enabled), Beziehungen und Parameter.</summary>
        Public Sub Load(fileName As String)
            ' Unlike FastReport, whose Load reads the whole report including pages and bands, this
            ' stub reads only DataSource, Relation and Parameter elements. It takes them from a
            ' Dictionary element, or else straight from the root, and a relation that names an
            ' unknown source adds that source.
            Dim doc As XDocument = XDocument.Load(fileName)
            Dictionary.DataSources.Clear()
            Dictionary.Relations.Clear()
            Dictionary.Parameters.Clear()
            _vorbereitet = Nothing

            Dim wurzel As XElement = doc.Root
            Dim dict As XElement = If(wurzel.Element("Dictionary"), wurzel)
            For Each e In dict.Elements("DataSource")
                Dim d As New DataSourceBase(CStr(e.Attribute("Name")))
                If e.Attribute("Alias") IsNot Nothing Then d.Alias = CStr(e.Attribute("Alias"))
                d.Enabled = e.Attribute("Enabled") IsNot Nothing AndAlso CBool(e.Attribute("Enabled"))
                Dictionary.DataSources.Add(d)
            Next
            For Each e In dict.Elements("Relation")
                Dim r As New Relation
                r.Name = CStr(e.Attribute("Name"))
                r.ParentDataSource = QuelleZumNamen(CStr(e.Attribute("ParentDataSource")))
                r.ChildDataSource = QuelleZumNamen(CStr(e.Attribute("ChildDataSource")))
                r.ParentColumns = Spalten(CStr(e.Attribute("ParentColumns")))
                r.ChildColumns = Spalten(CStr(e.Attribute("ChildColumns")))
                Dictionary.Relations.Add(r)
            Next
            For Each e In dict.Elements("Parameter")
                Dim p As New Parameter(CStr(e.Attribute("Name")))
                If e.Attribute("Value") IsNot Nothing Then
                    p.Value = WertAusText(CStr(e.Attribute("Value")), CStr(e.Attribute("DataType")))
                End If
                Dictionary.Parameters.Add(p)
            Next
            Me.FileName = fileName
        End Sub

        ''' <summary>Schreibt die Berichtsdefinition.</summary>
        Public Sub Save(fileName As String)
            ' FastReport saves the complete report; this stub writes only a Dictionary element
            ' with the data sources, relations and parameters, each parameter value as
            ' invariant-culture text with its type name.
            Dim dict As New XElement("Dictionary")
            For Each d In Dictionary.DataSources
                dict.Add(New XElement("DataSource",
                                      New XAttribute("Name", d.Name),
                                      New XAttribute("Alias", d.Alias),
                                      New XAttribute("Enabled", If(d.Enabled, "true", "false"))))
            Next
            For Each r In Dictionary.Relations
                dict.Add(New XElement("Relation",
                                      New XAttribute("Name", r.Name),
                                      New XAttribute("ParentDataSource", If(r.ParentDataSource Is Nothing, "", r.ParentDataSource.Alias)),
                                      New XAttribute("ChildDataSource", If(r.ChildDataSource Is Nothing, "", r.ChildDataSource.Alias)),
                                      New XAttribute("ParentColumns", String.Join(",", If(r.ParentColumns, New String() {}))),
                                      New XAttribute("ChildColumns", String.Join(",", If(r.ChildColumns, New String() {})))))
            Next
            For Each p In Dictionary.Parameters
                Dim e As New XElement("Parameter", New XAttribute("Name", p.Name))
                If p.Value IsNot Nothing AndAlso Not IsDBNull(p.Value) Then
                    e.Add(New XAttribute("DataType", p.Value.GetType().FullName))
                    e.Add(New XAttribute("Value", WertAlsText(p.Value)))
                End If
                dict.Add(e)
            Next
            Dim doc As New XDocument(New XDeclaration("1.0", "utf-8", Nothing), New XElement("Report", dict))
            doc.Save(fileName)
        End Sub

        ''' <summary>Der "Designer": die Berichtsdefinition über einen Speichern-Dialog sichern.</summary>
        Public Function Design() As Boolean
            ' FastReport's Design opens the visual report designer; this stub only offers a save
            ' dialog for the .frx file, returns False when it is cancelled, and otherwise saves
            ' there and remembers the path.
            Using dlg As New SaveFileDialog
                dlg.Title = "Berichtsdefinition speichern"
                dlg.Filter = "Report files (*.frx)|*.frx"
                dlg.DefaultExt = "frx"
                dlg.AddExtension = True
                If FileName <> "" Then
                    Dim ordner As String = Path.GetDirectoryName(FileName)
                    If ordner <> "" AndAlso Directory.Exists(ordner) Then dlg.InitialDirectory = ordner
                    dlg.FileName = Path.GetFileName(FileName)
                End If
                If dlg.ShowDialog() <> DialogResult.OK Then Return False
                Save(dlg.FileName)
                FileName = dlg.FileName
            End Using
            Return True
        End Function

        Private Function QuelleZumNamen(name As String) As DataSourceBase
            If name Is Nothing OrElse name = "" Then Return Nothing
            Dim d As DataSourceBase = Dictionary.DataSources.FindByAlias(name)
            If d Is Nothing Then d = Dictionary.DataSources.FindByName(name)
            If d Is Nothing Then
                d = New DataSourceBase(name)
                Dictionary.DataSources.Add(d)
            End If
            Return d
        End Function

        Private Shared Function Spalten(text As String) As String()
            If text Is Nothing OrElse text = "" Then Return New String() {}
            Return text.Split(","c).Select(Function(s) s.Trim()).ToArray()
        End Function

        Private Shared Function WertAlsText(wert As Object) As String
            If TypeOf wert Is Date Then Return CDate(wert).ToString("o", CultureInfo.InvariantCulture)
            Return Convert.ToString(wert, CultureInfo.InvariantCulture)
        End Function

        Private Shared Function WertAusText(text As String, typName As String) As Object
            Dim typ As Type = If(typName Is Nothing OrElse typName = "", Nothing, Type.GetType(typName, False))
            If typ Is Nothing OrElse typ Is GetType(String) Then Return text
            If typ Is GetType(Date) Then Return Date.Parse(text, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind)
            Return Convert.ChangeType(text, typ, CultureInfo.InvariantCulture)
        End Function

#End Region

#Region "Daten und Parameter"

        ''' <summary>Registriert jede Tabelle des DataSets als Datenquelle (neue sind nicht aktiviert) und seine Beziehungen.</summary>
        Public Sub RegisterData(data As DataSet)
            For Each t As DataTable In data.Tables
                Dim d As DataSourceBase = Dictionary.DataSources.FindByName(t.TableName)
                If d Is Nothing Then
                    d = New DataSourceBase(t.TableName)
                    Dictionary.DataSources.Add(d)
                End If
                d.Table = t
            Next
            For Each dr As DataRelation In data.Relations
                If Dictionary.Relations.FindByName(dr.RelationName) Is Nothing Then
                    Dim r As New Relation
                    r.Name = dr.RelationName
                    r.ParentDataSource = Dictionary.DataSources.FindByName(dr.ParentTable.TableName)
                    r.ChildDataSource = Dictionary.DataSources.FindByName(dr.ChildTable.TableName)
                    r.ParentColumns = dr.ParentColumns.Select(Function(c) c.ColumnName).ToArray()
                    r.ChildColumns = dr.ChildColumns.Select(Function(c) c.ColumnName).ToArray()
                    Dictionary.Relations.Add(r)
                End If
            Next
            _vorbereitet = Nothing
        End Sub

        Public Function GetDataSource([alias] As String) As DataSourceBase
            Return Dictionary.DataSources.FindByAlias([alias])
        End Function

        Public Sub SetParameterValue(name As String, value As Object)
            Dim p As Parameter = Dictionary.Parameters.FindByName(name)
            If p Is Nothing Then
                p = New Parameter(name)
                Dictionary.Parameters.Add(p)
            End If
            p.Value = value
            _vorbereitet = Nothing
        End Sub

        Public Function GetParameterValue(name As String) As Object
            Dim p As Parameter = Dictionary.Parameters.FindByName(name)
            Return If(p Is Nothing, Nothing, p.Value)
        End Function

        ''' <summary>Die aktivierten Datenquellen, denen RegisterData eine Tabelle gegeben hat.</summary>
        Friend Function AktiveQuellen() As List(Of DataSourceBase)
            Return Dictionary.DataSources.Where(Function(d) d.Enabled AndAlso d.Table IsNot Nothing).ToList()
        End Function

#End Region

#Region "Vorbereiten und Ausgeben"

        ''' <summary>Baut den Bericht als Text: Parameter, Beziehungen und die Zeilen jeder aktivierten Tabelle.</summary>
        Public Function Prepare() As Boolean
            ' FastReport's Prepare renders the report's pages from its bands; this stub builds
            ' plain text lines instead and always returns True. The lines hold the name, creation
            ' time, parameters and relations, then the columns and rows of each enabled source
            ' that has a table.
            Dim z As New List(Of String)
            z.Add(ReportName)
            z.Add("Erstellt: " & Now.ToString("g"))
            z.Add("")
            z.Add("Parameter:")
            For Each p In Dictionary.Parameters
                z.Add("  " & p.Name & " = " & WertAnzeigen(p.Value))
            Next
            z.Add("")
            z.Add("Beziehungen:")
            For Each r In Dictionary.Relations
                z.Add("  " & r.ToString())
            Next
            For Each d In AktiveQuellen()
                z.Add("")
                z.Add("Tabelle " & d.Alias & " (" & d.Table.Rows.Count & " Zeilen)")
                z.Add(String.Join(" | ", d.Table.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName)))
                For Each row As DataRow In d.Table.Rows
                    z.Add(String.Join(" | ", row.ItemArray.Select(Function(v) WertAnzeigen(v))))
                Next
            Next
            _vorbereitet = z
            Return True
        End Function

        Friend Shared Function WertAnzeigen(v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            If TypeOf v Is Byte() Then Return "(" & CType(v, Byte()).Length & " Bytes)"
            Return Convert.ToString(v)
        End Function

        ''' <summary>Zeigt den Bericht in einem modalen Vorschaufenster.</summary>
        Public Sub Show()
            Prepare()
            Using f As New Vorschau(Me, EnvironmentSettings.Vorschau.Buttons)
                f.ShowDialog()
            End Using
        End Sub

        ''' <summary>Druckt den vorbereiteten Bericht; ohne Drucker auf diesem Rechner in eine Textdatei im Temp-Ordner.</summary>
        Public Sub Print()
            ' FastReport prints its rendered pages; this stub prints the text lines wrapped at 90
            ' characters in an 8-point monospaced font. When no printer is installed or the
            ' printer list cannot be read, it writes them to a new text file in the temp folder
            ' and shows its path.
            Prepare()
            Dim drucker As Integer = 0
            Try
                drucker = PrinterSettings.InstalledPrinters.Count
            Catch ex As Exception
                drucker = 0
            End Try
            If drucker = 0 Then
                Dim datei As String = FreierDateiname(Path.GetTempPath(), ReportName & "_Druck_" & Now.ToString("yyyyMMdd_HHmmss"), ".txt")
                File.WriteAllLines(datei, _vorbereitet, Text.Encoding.UTF8)
                MessageBox.Show("Auf diesem Rechner ist kein Drucker eingerichtet." & vbCrLf &
                                "Der Bericht wurde stattdessen in diese Datei geschrieben:" & vbCrLf & datei,
                                ReportName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                DruckeAufDrucker(Umbrechen(_vorbereitet, Zeilenbreite))
            End If
        End Sub

        Private Sub DruckeAufDrucker(zeilen As List(Of String))
            Using doc As New PrintDocument, schrift As New Font(FontFamily.GenericMonospace, 8)
                doc.DocumentName = ReportName
                If PrintSettings.ShowDialog Then
                    Using dlg As New PrintDialog
                        dlg.Document = doc
                        dlg.UseEXDialog = True
                        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                    End Using
                End If
                Dim naechste As Integer = 0
                AddHandler doc.PrintPage,
                    Sub(s As Object, e As PrintPageEventArgs)
                        Dim hoehe As Single = schrift.GetHeight(e.Graphics)
                        Dim y As Single = e.MarginBounds.Top
                        While naechste < zeilen.Count AndAlso y + hoehe <= e.MarginBounds.Bottom
                            e.Graphics.DrawString(zeilen(naechste), schrift, Brushes.Black, e.MarginBounds.Left, y)
                            y += hoehe
                            naechste += 1
                        End While
                        e.HasMorePages = naechste < zeilen.Count
                    End Sub
                doc.Print()
            End Using
        End Sub

        ''' <summary>Exportiert den vorbereiteten Bericht, z.B. mit PDFExport.</summary>
        Public Sub Export(export As Global.FastReport.Export.ExportBase, fileName As String)
            export.Export(Me, fileName)
        End Sub

#End Region

#Region "Hilfen"

        ''' <summary>Bricht lange Zeilen auf die angegebene Breite um.</summary>
        Friend Shared Function Umbrechen(zeilen As IEnumerable(Of String), breite As Integer) As List(Of String)
            Dim erg As New List(Of String)
            For Each z In zeilen
                Dim rest As String = If(z, "").Replace(vbTab, " ")
                Do While rest.Length > breite
                    Dim cut As Integer = rest.LastIndexOf(" "c, breite)
                    If cut <= breite \ 2 Then cut = breite
                    erg.Add(rest.Substring(0, cut))
                    rest = "    " & rest.Substring(cut).TrimStart()
                Loop
                erg.Add(rest)
            Next
            Return erg
        End Function

        ''' <summary>Der Dateiteil eines Pfades, auch wenn er Backslashes enthält.</summary>
        Friend Shared Function NurDateiname(pfad As String) As String
            If pfad Is Nothing Then Return ""
            Dim i As Integer = Math.Max(pfad.LastIndexOf("/"c), pfad.LastIndexOf("\"c))
            Return pfad.Substring(i + 1)
        End Function

        Friend Shared Function FreierDateiname(ordner As String, name As String, endung As String) As String
            For Each c In Path.GetInvalidFileNameChars()
                name = name.Replace(c, "_"c)
            Next
            Dim datei As String = Path.Combine(ordner, name & endung)
            Dim n As Integer = 1
            Do While File.Exists(datei)
                n += 1
                datei = Path.Combine(ordner, name & "_" & n & endung)
            Loop
            Return datei
        End Function

#End Region

        Public Sub Dispose() Implements IDisposable.Dispose
            _vorbereitet = Nothing
            For Each d In Dictionary.DataSources
                d.Table = Nothing
            Next
        End Sub

    End Class

End Namespace
