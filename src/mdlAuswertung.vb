''' <summary>
''' Builds and runs FastReport evaluations over the bewegungen, tauschpartner, ladungstraeger and
''' bestand tables. MakeAuswertung takes a report file, asking for one through GetReportFile when
''' none is passed. It loads the four tables into one DataSet, registers them with the report and
''' rebuilds the four relations between them. It then sets parameters from the filter, user and
''' settings, and shows, prints, mails or designs the report. IsAuswertungGegenAlleTP reads the
''' shape of tp_keys to decide whether all bestand rows may be loaded. NeueEmailMitOutlookVersenden
''' mails the exported PDF through COM automation when the office flag is set.
''' </summary>
Module mdlAuswertung
    ''' <summary>
    ''' tp_keys and lt_keys are spliced straight into SQL, so each must be a single key, a comma
    ''' list or a subquery. The "=" queries below need a single key and the "IN (...)" query accepts
    ''' any of the three. mainkeys "-1" narrows tauschpartner and ladungstraeger to the given keys.
    ''' A ReportFile of "&lt;&lt;NEW&gt;&gt;" skips loading, so the designer opens an empty report.
    ''' </summary>
    Public Sub MakeAuswertung(ByVal mainkeys As String, ByVal tp_keys As String, ByVal lt_keys As String, Optional Filterung As clsFilter = Nothing, Optional Editmode As Boolean = False, Optional ReportFile As String = "", Optional WithPreview As Boolean = True, Optional SendEmail As MailType = MailType.null, Optional Benutzer As clsBenutzer = Nothing, Optional ShowPrintDialog As Boolean = True)
        Dim sql As String
        Dim ds As New DataSet
        If IsNothing(Benutzer) Then
            ' A blank user is substituted so the benutzer_* parameter lines further down can read
            ' its properties without a null check.
            Benutzer = New clsBenutzer(0, "", "", Nothing, "", "", "", "", "", 0)
        End If

        ' The designer is refused under the light licence before any database or file work is
        ' done.
        If Editmode And Allgemein.Licence.IsVersionLight() Then
            MessageBox.Show(ml.getML("message056"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        ' An empty partner or carrier key list leaves nothing to evaluate, so the method returns
        ' silently.
        If tp_keys = "" Or lt_keys = "" Then
            Exit Sub
        End If

        'Auswertung, die nicht direkt aus der der oberfläche gestartet wird.
        Database.LoadSystemSettings()
        ' The dialog is only shown when the caller passed no file. GetReportFile clears the
        ' dialog's FileName first, so a cancelled dialog yields "" and the next line exits.
        If ReportFile = "" Then ReportFile = GetReportFile()
        If ReportFile = "" Then Exit Sub

        'Report laden
        Using report As New FastReport.Report
            ' "<<NEW>>" falls through with nothing loaded, so the sources and relations below are
            ' set up on a fresh report.
            If ReportFile <> "" And ReportFile <> "<<NEW>>" Then
                If IO.File.Exists(ReportFile) Then
                    report.Load(ReportFile)

                Else
                    MessageBox.Show(ml.getML("message016", {ReportFile}), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If


            'Alle relevanten Tabellen in DataSet laden.
            Dim lfSQL As String

            ' Without a filter, both the date-until value and the extra filter SQL are passed as
            ' empty strings.
            lfSQL = GetAuswertungSQL(mainkeys, tp_keys, lt_keys, If(IsNothing(Filterung), "", Filterung.GetFilterDatumBis()), If(IsNothing(Filterung), "", Filterung.GetFilterfelderSQL()))

            Database.DBSpecial.FillDatasetWithDataAdapter(lfSQL, ds, "bewegungen", True)

            ' With mainkeys "-1" only the single partner and carrier rows are loaded, which is why
            ' those keys must not be lists here. Otherwise the whole tables are loaded so that
            ' relations can resolve any key.
            If mainkeys <> "-1" Then
                sql = "SELECT * FROM tauschpartner"
            Else
                sql = "SELECT * FROM tauschpartner WHERE key = " & tp_keys

            End If
            Database.DBSpecial.FillDatasetWithDataAdapter(sql, ds, "tauschpartner", False)
            If mainkeys <> "-1" Then
                sql = "SELECT * FROM ladungstraeger"
            Else
                sql = "SELECT * FROM ladungstraeger WHERE key = " & lt_keys
            End If
            Database.DBSpecial.FillDatasetWithDataAdapter(sql, ds, "ladungstraeger", False)

            'bestände
            sql = "SELECT * FROM bestand WHERE tp_key = -1 AND lt_key = -1"
            ' The default query selects only rows keyed -1 in both columns, so the bestand source
            ' still exists with its columns. The full table replaces it only when all four hold:
            ' exactly one mainkey, tp_keys is an unrestricted subquery, no filter SQL, and
            ' mainkeys is not "-1".
            If Database.mainkey.Count = 1 Then
                If IsAuswertungGegenAlleTP(tp_keys) Then
                    If IsNothing(Filterung) OrElse Filterung.GetFilterfelderSQL() = "" Then
                        If mainkeys <> "-1" Then
                            sql = "SELECT * FROM bestand"
                        End If
                    End If
                End If
            End If

            Database.DBSpecial.FillDatasetWithDataAdapter(sql, ds, "bestand", False)

            'Daten sind geladen. Nun wird das Frx-File vorbereitet.
            report.RegisterData(ds)

            'Alle Quellen werden immer aktiviert, auch die, die nicht benötigt werden.
            report.GetDataSource("bewegungen").Enabled = True
            report.GetDataSource("tauschpartner").Enabled = True
            report.GetDataSource("ladungstraeger").Enabled = True
            report.GetDataSource("bestand").Enabled = True


            'Die Beziehungen werden automatisch konfiguriert.

            Dim ds_bewegungen = report.Dictionary.DataSources.FindByAlias("bewegungen")
            ' Each relation is deleted by name if the .frx already holds one and is then recreated
            ' against the newly registered sources. Adding without deleting would leave two
            ' relations of the same name.
            If Not IsNothing(report.Dictionary.Relations.FindByName("ladungstraeger")) Then
                report.Dictionary.Relations.FindByName("ladungstraeger").Delete()
            End If
            Dim ds_ladungstraeger = report.Dictionary.DataSources.FindByAlias("ladungstraeger")
            Dim baladungstraeger As New FastReport.Data.Relation
            baladungstraeger.Name = "ladungstraeger"
            baladungstraeger.ParentDataSource = ds_ladungstraeger
            baladungstraeger.ChildDataSource = ds_bewegungen
            baladungstraeger.ParentColumns = {"key"}
            ' Joins a bewegungen row to its ladungstraeger row: ladungstraeger.key =
            ' bewegungen.lt_key.
            baladungstraeger.ChildColumns = {"lt_key"}
            report.Dictionary.Relations.Add(baladungstraeger)


            If Not IsNothing(report.Dictionary.Relations.FindByName("tauschpartner_bewegungen1")) Then
                report.Dictionary.Relations.FindByName("tauschpartner_bewegungen1").Delete()
            End If
            ' tauschpartner is linked to bewegungen twice. A movement row reaches one partner row
            ' through selected_tp_key (this relation) and another through main_tp_key (the next
            ' one).
            Dim ds_tauschpartner = report.Dictionary.DataSources.FindByAlias("tauschpartner")
            Dim batpbewegungen1 As New FastReport.Data.Relation
            batpbewegungen1.Name = "tauschpartner_bewegungen1"
            batpbewegungen1.ParentDataSource = ds_tauschpartner
            batpbewegungen1.ChildDataSource = ds_bewegungen
            batpbewegungen1.ParentColumns = {"key"}
            batpbewegungen1.ChildColumns = {"selected_tp_key"}
            report.Dictionary.Relations.Add(batpbewegungen1)

            If Not IsNothing(report.Dictionary.Relations.FindByName("tauschpartner_bewegungen")) Then
                report.Dictionary.Relations.FindByName("tauschpartner_bewegungen").Delete()
            End If
            ' Same alias lookup as ds_tauschpartner, so both relations share one parent source.
            Dim ds_tp2 = report.Dictionary.DataSources.FindByAlias("tauschpartner")
            Dim batpbewegungen As New FastReport.Data.Relation
            batpbewegungen.Name = "tauschpartner_bewegungen"
            batpbewegungen.ParentDataSource = ds_tp2
            batpbewegungen.ChildDataSource = ds_bewegungen
            batpbewegungen.ParentColumns = {"key"}
            batpbewegungen.ChildColumns = {"main_tp_key"}
            report.Dictionary.Relations.Add(batpbewegungen)

            If Not IsNothing(report.Dictionary.Relations.FindByName("bestaende")) Then
                report.Dictionary.Relations.FindByName("bestaende").Delete()
            End If
            Dim ds_bestaende = report.Dictionary.DataSources.FindByAlias("bestand")
            Dim babestaende As New FastReport.Data.Relation
            babestaende.Name = "bestaende"
            babestaende.ParentDataSource = ds_bestaende
            babestaende.ChildDataSource = ds_bewegungen
            ' Composite match: a bestand row with tp_key 5 and lt_key 2 pairs with bewegungen rows
            ' whose main_tp_key is 5 and lt_key is 2.
            babestaende.ParentColumns = {"tp_key", "lt_key"}
            babestaende.ChildColumns = {"main_tp_key", "lt_key"}
            report.Dictionary.Relations.Add(babestaende)

            'Variablen hinzufügen.
            report.SetParameterValue("filteractive", IIf(IsNothing(Filterung) OrElse Filterung.AnyFilterFieldsActive() = False, False, True))
            ' Each filter parameter stays Nothing unless a filter exists and that field is active.
            ' The outer If short-circuits, so Filterung is never read when it is Nothing. Dates go
            ' through GetTimestamp.
            report.SetParameterValue("datum_ab", If(IsNothing(Filterung), Nothing, IIf(Filterung.IsFilterFieldActive(FilterFelder.abdatum), GetTimestamp(Filterung.Abdatum), Nothing)))
            report.SetParameterValue("datum_bis", If(IsNothing(Filterung), Nothing, IIf(Filterung.IsFilterFieldActive(FilterFelder.bisdatum), GetTimestamp(Filterung.Bisdatum), Nothing)))
            report.SetParameterValue("buchungnr", If(IsNothing(Filterung), Nothing, IIf(Filterung.IsFilterFieldActive(FilterFelder.buchungnr), Filterung.Buchungnr, Nothing)))
            report.SetParameterValue("belegnr", If(IsNothing(Filterung), Nothing, IIf(Filterung.IsFilterFieldActive(FilterFelder.belegnr), Filterung.Belegnr, Nothing)))
            report.SetParameterValue("comment", If(IsNothing(Filterung), Nothing, IIf(Filterung.IsFilterFieldActive(FilterFelder.comment), Filterung.Comment, Nothing)))
            report.SetParameterValue("text", If(IsNothing(Filterung), Nothing, IIf(Filterung.IsFilterFieldActive(FilterFelder.text), Filterung.Text, Nothing)))

            report.SetParameterValue("userfield1", If(IsNothing(Filterung), Nothing, IIf(Filterung.IsFilterFieldActive(FilterFelder.userfield1), Filterung.Userfield1, Nothing)))
            report.SetParameterValue("userfield2", If(IsNothing(Filterung), Nothing, IIf(Filterung.IsFilterFieldActive(FilterFelder.userfield2), Filterung.Userfield2, Nothing)))
            report.SetParameterValue("userfield3", If(IsNothing(Filterung), Nothing, IIf(Filterung.IsFilterFieldActive(FilterFelder.userfield3), Filterung.Userfield3, Nothing)))
            ' Field names and active flags come from settings, so they are set even without a
            ' filter. Any setting value other than "1", including an unset one, becomes "0".
            report.SetParameterValue("userfield1_name", clsFilter.GetFieldName(FilterFelder.userfield1))
            report.SetParameterValue("userfield2_name", clsFilter.GetFieldName(FilterFelder.userfield2))
            report.SetParameterValue("userfield3_name", clsFilter.GetFieldName(FilterFelder.userfield3))
            report.SetParameterValue("userfield1_active", IIf(Database.SettingsGetString("userfield1_active") = "1", "1", "0"))
            report.SetParameterValue("userfield2_active", IIf(Database.SettingsGetString("userfield2_active") = "1", "1", "0"))
            report.SetParameterValue("userfield3_active", IIf(Database.SettingsGetString("userfield3_active") = "1", "1", "0"))
            'Benutzerdaten
            report.SetParameterValue("benutzer_Vorname", Benutzer.Vorname)
            report.SetParameterValue("benutzer_Nachname", Benutzer.Nachname)
            report.SetParameterValue("benutzer_Fax", Benutzer.Fax)
            report.SetParameterValue("benutzer_Email", Benutzer.Email)
            report.SetParameterValue("benutzer_Tel", Benutzer.Tel)

            Dim LocalSaldoCalc As Boolean = IIf(Database.SettingsGetString("SaldoCalc") = "1", True, False)

            ' SaldoCalc "1" gives the parameter -1; any other value gives 1.
            report.SetParameterValue("SaldoCalc", IIf(LocalSaldoCalc, -1, 1))
            Dim tp_mails() As String
            ' A separate query with IN accepts every tp_keys form. One trimmed address is
            ' collected per matched partner, and an empty email column yields an empty entry. With
            ' zero rows, ReDim to -1 gives an empty array.
            sql = "SELECT * FROM tauschpartner WHERE key IN (" & tp_keys & ")"
            Dim dstp As New DataSet
            Database.DBSpecial.FillDatasetWithDataAdapter(sql, dstp, "tauschpartner", False)
            With dstp.Tables("tauschpartner")
                ReDim tp_mails(.Rows.Count - 1)
                For rk As Integer = 0 To .Rows.Count - 1
                    tp_mails(rk) = .Rows(rk).Item("email").ToString().Trim()
                Next
            End With
            dstp.Dispose()

            report.EmailSettings.Recipients = tp_mails
            report.EmailSettings.Subject = Database.SettingsGetString("EmailSubject")
            report.EmailSettings.Message = Database.SettingsGetString("EmailBody")

            ' Only the output stage is guarded. Errors while loading data or building relations
            ' reach the caller instead of this message box.
            Try


                If Not Editmode Then
                    If WithPreview Then
                        Dim PreviewBtns As FastReport.PreviewButtons
                        ' Preview keeps every button except Edit under the light licence or
                        ' without the analysis edit/create right.
                        PreviewBtns = IIf(Allgemein.Licence.IsVersionLight() = False And CheckRight(rightGroups.rightGroupAnalysis, rights.rightEditCreate, False, ""), FastReport.PreviewButtons.All, FastReport.PreviewButtons.All - FastReport.PreviewButtons.Edit)

                        Dim sett As New FastReport.EnvironmentSettings
                        sett.PreviewSettings.Buttons = PreviewBtns
                        report.Show()
                    Else
                        'ohne Preview drucken oder versenden
                        If SendEmail = MailType.null Then
                            ' ShowPrintDialog only takes effect on this direct-print path.
                            report.PrintSettings.ShowDialog = ShowPrintDialog
                            report.Print()
                        Else
                            ' Export works on prepared pages, so the report must be prepared first
                            ' when there is no preview.
                            report.Prepare()
                            Dim pdfExport As New FastReport.Export.Pdf.PDFExport()
                            Dim strPath = My.Computer.FileSystem.SpecialDirectories.Temp
                            Dim strReportName = System.IO.Path.GetFileNameWithoutExtension(ReportFile)

                            pdfExport.JpegQuality = 75
                            pdfExport.JpegCompression = True

                            ' The PDF lands in the temp folder named after the report file, so a
                            ' later run of the same report overwrites it.
                            report.Export(pdfExport, strPath & "\" & strReportName & ".pdf")
                            Dim attachments() As String = {strPath & "\" & strReportName & ".pdf"}
                            ' The office flag is tested first, so when both office and standard
                            ' are set only the COM path runs. The preview flag decides whether
                            ' that mail is displayed or sent.
                            If SendEmail.HasFlag(MailType.office) Then
                                NeueEmailMitOutlookVersenden(tp_mails, "", "", report.EmailSettings.Subject, report.EmailSettings.Message, attachments, SendEmail.HasFlag(MailType.preview))
                            ElseIf SendEmail.HasFlag(MailType.standard) Then
                                ' Recipients are the same tp_mails array already assigned to
                                ' EmailSettings.
                                FastReport.Export.Email.MAPI.SendMail(Nothing, attachments, report.EmailSettings.Subject, report.EmailSettings.Message, report.EmailSettings.Recipients, report.EmailSettings.Recipients)
                            End If

                        End If
                    End If
                Else
                    report.Design()
                End If
                ' The last used report is recorded only when output finished without an exception.
                frmMain.LastUsedReport = report.FileName

            Catch ex As Exception
                MessageBox.Show(ml.getML("message074", {ReportFile, ex.Message}), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            ds = Nothing

        End Using
    End Sub
    ''' <summary>
    ''' Example: "SELECT key FROM tauschpartner" gives True, but a subquery mentioning kurzbez,
    ''' grouprelations or saldofilter gives False, and "5" gives False. Only the SELECT test ignores
    ''' case; the other three are case-sensitive.
    ''' </summary>
    Public Function IsAuswertungGegenAlleTP(tp_keys As String) As Boolean
        'Hier wird ermittlet ob eine unspezifische Auswertung gemacht wird.
        Dim t As Boolean = False
        If tp_keys.ToUpper().Contains("SELECT") AndAlso Not tp_keys.Contains("kurzbez") AndAlso Not tp_keys.Contains("grouprelations") AndAlso Not tp_keys.Contains("saldofilter") Then
            t = True
        End If
        Return t
    End Function
    Public Function IsAuswertungGegenEinenTP(tp_keys As String) As Boolean
        'Hier wird ermittlet ob gegen genau EINEN tp ausgewertet wird
        Dim t As Boolean = False
        ' The comma check rejects lists such as "1,2", which IsNumeric can accept as a decimal
        ' number under a culture that uses a comma separator.
        If IsNumeric(tp_keys) AndAlso Not tp_keys.Contains(",") Then
            t = True
        End If

        Return t
    End Function

    ''' <summary>
    ''' Recipients are joined with ";". A non-empty body goes in as HTML with CRLF turned into
    ''' &lt;br&gt;, while an empty one leaves the body untouched. The outer Catch handles failure to
    ''' create the COM application; the inner one handles composing and sending, reporting
    ''' Err.Description.
    ''' </summary>
    Public Sub NeueEmailMitOutlookVersenden(ByVal an() As String, ByVal cc As String, ByVal bcc As String, ByVal betreff As String,
                                   ByVal inhalt As String, ByVal anhang() As String, ByVal preview As Boolean)
        Dim oApp As Object, oMail As Object
        Try
            oApp = CreateObject("Outlook.application")
            oMail = oApp.createitem(0)
            'Versenden
            Try
                With oMail
                    .Subject = betreff 'Betreffzeile
                    .To = If(an Is Nothing, "", String.Join(";", an)) 'der Erst-Empfänger
                    .cc = cc 'Verteiler CC
                    .bcc = bcc 'Verteiler BCC

                    If Not inhalt = "" Then
                        .HTMLbody = inhalt.Replace(vbCrLf, "<br>") 'Text vorgeben
                    End If

                    For Each strAttach In anhang
                        .Attachments.Add(strAttach) 'Anlage Dokument
                    Next
                    If preview Then
                        .display() ' in Vorschau anzeigen
                    Else
                        .send() '  versendet die Mail
                    End If
                End With
                oApp = Nothing
                oMail = Nothing
            Catch ex As Exception
                MessageBox.Show(ml.getML("message088", {Err.Description}), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        Catch ex As Exception
            MessageBox.Show(ml.getML("message087"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Public Function GetReportFile() As String
        ' FileName is cleared first so that cancelling the dialog returns "" rather than a
        ' previous choice.
        frmMain.dlgRPRTopen.FileName = ""
        If My.MySettings.Default.analyspath <> "" Then
            ' The starting folder is used only when the setting names an existing directory;
            ' otherwise the dialog keeps its previous folder.
            If My.Computer.FileSystem.DirectoryExists(My.MySettings.Default.analyspath) Then
                frmMain.dlgRPRTopen.InitialDirectory = My.MySettings.Default.analyspath
            End If
        End If
        frmMain.dlgRPRTopen.Filter = "Report files (*.frx)|*.frx"
        frmMain.dlgRPRTopen.ShowDialog()
        Dim tt As String = frmMain.dlgRPRTopen.FileName
        Return tt
    End Function

End Module
