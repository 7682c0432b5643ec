' Stand-in for FastReport's preview window: the enabled tables of the report, one tab each,
' with the rows of related child tables below the selected row (as the report's relations say),
' and the report parameters.
Imports FastReport.Data

Namespace Global.FastReport

    ''' <summary>
    ''' FastReport's preview shows the rendered report pages; this stub instead shows each enabled
    ''' table in a grid tab, the rows of related child tables below the selected row, and a
    ''' parameter tab, and of the button flags it honours only Print and Edit.
    ''' </summary>
    Friend Class Vorschau
        Inherits Form

        Private ReadOnly _report As Report

        Public Sub New(report As Report, knoepfe As PreviewButtons)
            _report = report
            Text = "Vorschau - " & report.ReportName
            Size = New Size(1000, 700)
            StartPosition = FormStartPosition.CenterScreen
            ShowInTaskbar = False

            Dim reiter As New TabControl With {.Dock = DockStyle.Fill}
            For Each d In report.AktiveQuellen()
                reiter.TabPages.Add(TabelleSeite(d))
            Next
            reiter.TabPages.Add(ParameterSeite())
            Controls.Add(reiter)

            Dim leiste As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
            If knoepfe.HasFlag(PreviewButtons.Print) Then
                leiste.Items.Add(New ToolStripButton("Drucken", Nothing, Sub() _report.Print()))
            End If
            If knoepfe.HasFlag(PreviewButtons.Edit) Then
                leiste.Items.Add(New ToolStripButton("Bearbeiten", Nothing, Sub() _report.Design()))
            End If
            If leiste.Items.Count > 0 Then Controls.Add(leiste)
        End Sub

        Private Function TabelleSeite(d As DataSourceBase) As TabPage
            Dim seite As New TabPage(d.Alias & " (" & d.Table.Rows.Count & ")")
            Dim raster As DataGridView = NeuesRaster()
            raster.DataSource = d.Table

            Dim kinder = _report.Dictionary.Relations.Where(Function(r) r.ParentDataSource Is d AndAlso r.ChildDataSource IsNot Nothing AndAlso r.ChildDataSource.Table IsNot Nothing).ToList()
            If kinder.Count = 0 Then
                seite.Controls.Add(raster)
                Return seite
            End If

            Dim teiler As New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal}
            teiler.Panel1.Controls.Add(raster)
            Dim kindReiter As New TabControl With {.Dock = DockStyle.Fill}
            Dim kindRaster As New List(Of KeyValuePair(Of Relation, DataGridView))
            For Each r In kinder
                Dim kr As DataGridView = NeuesRaster()
                Dim ks As New TabPage(r.Name & " -> " & r.ChildDataSource.Alias)
                ks.Controls.Add(kr)
                kindReiter.TabPages.Add(ks)
                kindRaster.Add(New KeyValuePair(Of Relation, DataGridView)(r, kr))
            Next
            teiler.Panel2.Controls.Add(kindReiter)
            seite.Controls.Add(teiler)

            AddHandler raster.SelectionChanged,
                Sub()
                    Dim zeile As DataRow = Nothing
                    If raster.CurrentRow IsNot Nothing AndAlso TypeOf raster.CurrentRow.DataBoundItem Is DataRowView Then
                        zeile = CType(raster.CurrentRow.DataBoundItem, DataRowView).Row
                    End If
                    For Each paar In kindRaster
                        Dim t As DataTable = paar.Key.ChildDataSource.Table.Clone()
                        For Each k In paar.Key.GetChildRows(zeile)
                            t.ImportRow(k)
                        Next
                        paar.Value.DataSource = t
                    Next
                End Sub
            Return seite
        End Function

        Private Function ParameterSeite() As TabPage
            Dim t As New DataTable("Parameter")
            t.Columns.Add("Name", GetType(String))
            t.Columns.Add("Wert", GetType(String))
            For Each p In _report.Dictionary.Parameters
                t.Rows.Add(p.Name, Report.WertAnzeigen(p.Value))
            Next
            Dim seite As New TabPage("Parameter")
            Dim raster As DataGridView = NeuesRaster()
            raster.DataSource = t
            seite.Controls.Add(raster)
            Return seite
        End Function

        Private Shared Function NeuesRaster() As DataGridView
            Dim raster As New DataGridView With {
                .Dock = DockStyle.Fill,
                .ReadOnly = True,
                .AllowUserToAddRows = False,
                .AllowUserToDeleteRows = False,
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
                .MultiSelect = False
            }
            AddHandler raster.DataBindingComplete, Sub() raster.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
            AddHandler raster.DataError, Sub(s, e) e.ThrowException = False
            Return raster
        End Function

    End Class

End Namespace
