' Stand-in for the import preview of the maker's import library (PktoImport.Vorschau), which is not
' in the sources. A plain modal window that works only through the context it is given: it shows
' the user, the import right, the selection and the database check, lists the open web
' confirmations read through Verbindung, and calls back BelegOeffnen and KontoNeuLaden.
Imports Npgsql
Imports Norbenex.ImportPluginInterface

Namespace PktoImport.Vorschau

    ''' <summary>Die Import-Vorschau der Web-Bestätigungen, auch als Plug-in ladbar.</summary>
    Public Class ImportVorschau
        Implements IImportPlugin

        Public ReadOnly Property Name As String Implements IImportPlugin.Name
            Get
                Return "Import-Vorschau Web-Bestätigungen"
            End Get
        End Property

        Public Sub Starte(kontext As IImportKontext, besitzer As IWin32Window) Implements IImportPlugin.Starte
            Zeige(kontext, besitzer)
        End Sub

        ''' <summary>
        ''' Zeigt die Vorschau modal. The context must also be an IVorschauKontext; BelegOeffnen is
        ''' offered only when it is an IBelegOeffnen as well.
        ''' </summary>
        Public Shared Sub Zeige(kontext As IImportKontext, besitzer As IWin32Window)
            Dim vorschau = TryCast(kontext, IVorschauKontext)
            If vorschau Is Nothing Then Throw New ArgumentException("Der Kontext bietet keine Vorschau (IVorschauKontext).", "kontext")
            Using frm As New frmImportVorschau(kontext, vorschau)
                frm.ShowDialog(besitzer)
            End Using
        End Sub

    End Class

    ''' <summary>Das Fenster der Vorschau; built in code.</summary>
    Friend Class frmImportVorschau
        Inherits Form

        Private ReadOnly _import As IImportKontext
        Private ReadOnly _vorschau As IVorschauKontext
        Private ReadOnly _beleg As IBelegOeffnen
        ' Right and database check are asked once when the window opens.
        Private ReadOnly _importRecht As Boolean
        Private ReadOnly _pruefung As String

        Private ReadOnly tlpInhalt As New TableLayoutPanel()
        Private ReadOnly tlpAngaben As New TableLayoutPanel()
        Private ReadOnly dgvBestaetigungen As New DataGridView()
        Private ReadOnly flpKnoepfe As New FlowLayoutPanel()
        Private WithEvents btnBeleg As New Button()
        Private WithEvents btnUebernehmen As New Button()
        Private WithEvents btnSchliessen As New Button()
        Private WithEvents bsBestaetigungen As New BindingSource()

        Public Sub New(import As IImportKontext, vorschau As IVorschauKontext)
            _import = import
            _vorschau = vorschau
            _beleg = TryCast(import, IBelegOeffnen)
            _importRecht = import.HatImportRecht()
            _pruefung = vorschau.PruefeDatenbank()

            SuspendLayout()
            Text = "Import-Vorschau Web-Bestätigungen"
            ClientSize = New Size(640, 480)
            MinimumSize = New Size(480, 360)
            StartPosition = FormStartPosition.CenterParent
            ShowInTaskbar = False
            MinimizeBox = False

            tlpAngaben.ColumnCount = 2
            tlpAngaben.AutoSize = True
            tlpAngaben.Dock = DockStyle.Fill
            tlpAngaben.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
            tlpAngaben.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            Angabe("Benutzer:", import.BenutzerName)
            Angabe("Importrecht:", If(_importRecht, "ja", "nein"))
            Angabe("Auswahl (Tauschpartner):", If(vorschau.Auswahl Is Nothing OrElse vorschau.Auswahl.Count = 0, "(keine)", String.Join(", ", vorschau.Auswahl)))
            Angabe("Ladungsträger:", If(vorschau.LtKey = 0, "(alle)", vorschau.LtKey.ToString()))
            Angabe("Datenbankprüfung:", If(String.IsNullOrEmpty(_pruefung), "in Ordnung", _pruefung))
            Angabe("Rechtehinweis:", vorschau.Rechtehinweis)
            Angabe("Datenbankhinweis:", vorschau.Datenbankhinweis)

            dgvBestaetigungen.Dock = DockStyle.Fill
            dgvBestaetigungen.ReadOnly = True
            dgvBestaetigungen.AllowUserToAddRows = False
            dgvBestaetigungen.AllowUserToDeleteRows = False
            dgvBestaetigungen.MultiSelect = False
            dgvBestaetigungen.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgvBestaetigungen.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            dgvBestaetigungen.DataSource = bsBestaetigungen

            btnBeleg.Text = "Beleg öffnen"
            btnUebernehmen.Text = "Übernehmen"
            btnSchliessen.Text = "Schließen"
            btnSchliessen.DialogResult = DialogResult.Cancel
            For Each oneButton In {btnSchliessen, btnUebernehmen, btnBeleg}
                oneButton.AutoSize = True
                oneButton.MinimumSize = New Size(90, 28)
                oneButton.UseVisualStyleBackColor = True
            Next
            ' Right-to-left flow puts Schließen at the right edge.
            flpKnoepfe.FlowDirection = FlowDirection.RightToLeft
            flpKnoepfe.AutoSize = True
            flpKnoepfe.Dock = DockStyle.Fill
            flpKnoepfe.Controls.Add(btnSchliessen)
            flpKnoepfe.Controls.Add(btnUebernehmen)
            flpKnoepfe.Controls.Add(btnBeleg)
            CancelButton = btnSchliessen

            tlpInhalt.Dock = DockStyle.Fill
            tlpInhalt.Padding = New Padding(8)
            tlpInhalt.ColumnCount = 1
            tlpInhalt.RowCount = 3
            tlpInhalt.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            tlpInhalt.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            tlpInhalt.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            tlpInhalt.Controls.Add(tlpAngaben, 0, 0)
            tlpInhalt.Controls.Add(dgvBestaetigungen, 0, 1)
            tlpInhalt.Controls.Add(flpKnoepfe, 0, 2)
            Controls.Add(tlpInhalt)
            ResumeLayout(False)

            Einlesen()
        End Sub

        Private Sub Angabe(bezeichnung As String, wert As String)
            tlpAngaben.Controls.Add(New Label() With {.Text = bezeichnung, .AutoSize = True, .Margin = New Padding(0, 0, 8, 4)})
            tlpAngaben.Controls.Add(New Label() With {.Text = wert, .AutoSize = True, .Margin = New Padding(0, 0, 0, 4)})
        End Sub

        ''' <summary>Liest die offenen Web-Bestätigungen über die Verbindung des Kontexts.</summary>
        Private Sub Einlesen()
            PktoImport.TabelleAnlegen(_vorschau.Verbindung)
            Dim dt As New DataTable()
            Using cmd As New NpgsqlCommand("SELECT key, kopf_key, text FROM webbest_bestaetigungen WHERE erledigt = @erledigt ORDER BY key", _vorschau.Verbindung)
                cmd.Parameters.AddWithValue("erledigt", 0)
                Using da As New NpgsqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
            End Using
            bsBestaetigungen.DataSource = dt
            KnoepfeSetzen()
        End Sub

        Private Function GewaehlteZeile() As DataRowView
            Return TryCast(bsBestaetigungen.Current, DataRowView)
        End Function

        Private Sub KnoepfeSetzen()
            Dim gewaehlt = GewaehlteZeile() IsNot Nothing
            btnBeleg.Enabled = gewaehlt AndAlso _beleg IsNot Nothing
            btnUebernehmen.Enabled = gewaehlt AndAlso _importRecht AndAlso String.IsNullOrEmpty(_pruefung)
        End Sub

        Private Sub bsBestaetigungen_CurrentChanged(sender As Object, e As EventArgs) Handles bsBestaetigungen.CurrentChanged
            KnoepfeSetzen()
        End Sub

        Private Sub btnBeleg_Click(sender As Object, e As EventArgs) Handles btnBeleg.Click
            Dim zeile = GewaehlteZeile()
            If zeile Is Nothing OrElse _beleg Is Nothing Then Return
            _beleg.BelegOeffnen(CLng(zeile("kopf_key")))
        End Sub

        ''' <summary>Markiert die gewählte Bestätigung als erledigt und lässt das Konto neu laden.</summary>
        Private Sub btnUebernehmen_Click(sender As Object, e As EventArgs) Handles btnUebernehmen.Click
            Dim zeile = GewaehlteZeile()
            If zeile Is Nothing Then Return
            Try
                Using cmd As New NpgsqlCommand("UPDATE webbest_bestaetigungen SET erledigt = @erledigt WHERE key = @key", _vorschau.Verbindung)
                    cmd.Parameters.AddWithValue("erledigt", 1)
                    cmd.Parameters.AddWithValue("key", CInt(zeile("key")))
                    cmd.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                MessageBox.Show(Me, "Die Bestätigung konnte nicht übernommen werden:" & vbCrLf & ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
            If Not _vorschau.KontoNeuLaden() Then
                MessageBox.Show(Me, "Das Konto konnte nicht neu geladen werden.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Einlesen()
        End Sub

    End Class

End Namespace
