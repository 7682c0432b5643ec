Imports System.IO
Imports System.Text

''' <summary>
''' Analyses, vouchers and QR labels through mdlAuswertung into the report, mail and Outlook
''' stand-ins, read back from what they wrote into the temp folder.
''' </summary>
Public Class AuswertungTests

    ''' <summary>
    ''' The .frx report files are looked up in a Reports folder beside the test binaries.
    ''' </summary>
    Private Shared ReadOnly Reports As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Reports")

    ''' <summary>
    ''' The short name doubles as bez1, and the key is the one Update assigns.
    ''' </summary>
    Private Shared Function NewPartner(ByVal Kurzbez As String, Optional ByVal Email As String = "") As Integer
        Dim tp As New clsTauschpartner With {.kurzbez = Kurzbez, .bez1 = Kurzbez, .email = Email}
        Assert.True(tp.Update())
        Return tp.key
    End Function

    Private Shared Function NewCarrier() As Integer
        Dim lt As New clsLadungstraeger With {.kurzbez = "EUR", .bez1 = "Europalette"}
        Assert.True(lt.Update())
        Return lt.key
    End Function

    ''' <summary>
    ''' One booking of Menge units of carrier Lt between the two partners, dated now; the header key
    ''' is returned so filters and assertions can name it.
    ''' </summary>
    Private Shared Function Book(ByVal Tp1 As Integer, ByVal Tp2 As Integer, ByVal Lt As Integer, ByVal Menge As Integer) As Integer
        Dim b As New clsBuchung(Tp1, Tp2, Now, False)
        b.AddBewegung(0, Lt, Menge, 1, 0, 1, "")
        Assert.True(b.UpdateComplete())
        Return b.kopf_key
    End Function

    ''' <summary>
    ''' A snapshot of the temp folder, so NewFiles reports only the files a step wrote, even if
    ''' older mails or prints are lying there.
    ''' </summary>
    Private Shared Function TempFiles() As HashSet(Of String)
        Return New HashSet(Of String)(Directory.GetFiles(Path.GetTempPath()))
    End Function

    Private Shared Function NewFiles(ByVal Before As HashSet(Of String), ByVal Pattern As String) As List(Of String)
        ' Sorting by name puts the time-stamped Mail_ files in the order they were written.
        Return Directory.GetFiles(Path.GetTempPath(), Pattern).Where(Function(f) Not Before.Contains(f)).OrderBy(Function(f) f).ToList()
    End Function

    ''' <summary>
    ''' The header of a mail file; Pdf gets the text of its PDF attachment.
    ''' </summary>
    Private Shared Function ReadMail(ByVal Mail As String, ByRef Pdf As String) As String
        Dim text As String = File.ReadAllText(Mail)
        ' The PDF body starts after the blank line (two CRLF, hence +4) that follows its
        ' Content-Type line.
        Dim start As Integer = text.IndexOf(vbCrLf & vbCrLf, text.IndexOf("Content-Type: application/pdf")) + 4
        ' The base64 alphabet has no "-", so the first "--" after the start is the closing
        ' boundary, and the line breaks in between are ignored by FromBase64String. ISO-8859-1
        ' maps each byte to one character, keeping the PDF text searchable.
        Pdf = Encoding.GetEncoding("iso-8859-1").GetString(Convert.FromBase64String(text.Substring(start, text.IndexOf("--", start) - start)))
        ' Everything before the MIME preamble is the header block with To, Cc and Subject.
        Return text.Substring(0, text.IndexOf("This is a multi-part"))
    End Function

    Private Shared Sub SelectKeys(ByVal Grid As DataGridView, ParamArray Keys() As Integer)
        ' Clearing first deselects rows whose keys are not in Keys.
        Grid.ClearSelection()
        For Each r As DataGridViewRow In Grid.Rows
            r.Selected = Keys.Contains(CInt(r.Cells("key").Value))
        Next
    End Sub

    <Fact>
    Public Sub Filter_ReachesTheReport_MailedAsPdfToThePartners()
        ConnectNewSQLite()
        ' A is the own account without mail, while B and C get the mails.
        Dim a As Integer = NewPartner("A"), b As Integer = NewPartner("B", "b@example.org"), c As Integer = NewPartner("C", "c@example.org")
        Dim lt As Integer = NewCarrier()
        Book(a, b, lt, 4)
        ' k is the middle booking, and the filter below selects it alone by booking number.
        Dim k As Integer = Book(a, c, lt, 6)
        Book(a, c, lt, 8)
        Database.SystemSet("EmailSubject", "Kontoauszug")
        Dim f As New clsFilter
        f.Buchungnr = k.ToString
        f.EnableFilterField(FilterFelder.buchungnr)

        Dim before As HashSet(Of String) = TempFiles()
        ' One report for A against the selected partners B and C and the carrier, mailed once to
        ' both addresses.
        MakeAuswertung(a.ToString, b & "," & c, lt.ToString, f, False, Path.Combine(Reports, "Kontoauszug.frx"), False, MailType.standard)
        Dim mails As List(Of String) = NewFiles(before, "Mail_*.eml")
        Assert.Single(mails)
        Dim pdf As String = ""
        Dim head As String = ReadMail(mails(0), pdf)
        File.Delete(mails(0))
        Assert.Contains("b@example.org", head)
        Assert.Contains("c@example.org", head)
        Assert.Contains("Subject: Kontoauszug", head)

        ' Only the filtered booking; every partner and carrier; the filter as parameters.
        Assert.Contains("(Tabelle bewegungen \(1 Zeilen\))", pdf)
        Assert.Contains("(Tabelle tauschpartner \(3 Zeilen\))", pdf)
        Assert.Contains("(Tabelle ladungstraeger \(1 Zeilen\))", pdf)
        Assert.Contains("(  filteractive = True)", pdf)
        Assert.Contains("(  buchungnr = " & k & ")", pdf)
        ' The relations named in the report file are replaced, each once.
        For Each r As String In {"ladungstraeger: ladungstraeger\(key\) -> bewegungen\(lt_key\)",
                                 "tauschpartner_bewegungen1: tauschpartner\(key\) -> bewegungen\(selected_tp_key\)",
                                 "tauschpartner_bewegungen: tauschpartner\(key\) -> bewegungen\(main_tp_key\)",
                                 "bestaende: bestand\(tp_key, lt_key\) -> bewegungen\(main_tp_key, lt_key\)"}
            ' Escaping is needed because the text holds parentheses and backslashes, and Single
            ' fails on a missing or doubled replacement.
            Assert.Single(Text.RegularExpressions.Regex.Matches(pdf, Text.RegularExpressions.Regex.Escape("(  " & r & ")")).Cast(Of Object))
        Next
    End Sub

    <Fact>
    Public Sub AnalysisMenu_OneReportPerPartnerThroughOutlook_NoPartnerEndsAtTheCheck()
        Dim main As frmMain = OpenMain()
        Dim a As Integer = NewPartner("A"), b As Integer = NewPartner("B", "b@example.org"), c As Integer = NewPartner("C", "c@example.org")
        Dim lt As Integer = NewCarrier()
        Book(a, b, lt, 4)
        Book(a, c, lt, 6)
        Book(a, c, lt, 8)
        Database.mainkey = New List(Of Integer) From {a}
        ' This per-user setting switches the analysis to mail through the office program, which
        ' shows a preview.
        Database.SystemSet("analymode|benutzerkey_" & Database.DBBenutzer.key, "analymode_email_office")
        main.RefreshAll()
        ' This toggle turns on one report per partner; the second click further down switches it
        ' back to one report for all.
        main.SeperatetpToolStripMenuItem.PerformClick()
        main.DefaultanalysisToolStripMenuItem.PerformClick()
        main.LastUsedReport = Path.Combine(Reports, "Kontoauszug.frx")
        SelectKeys(main.grdTauschpartner, b, c)
        SelectKeys(main.grdLadungstraeger, lt)

        ' Outlook shows each mail (office with preview), which the answerer closes.
        Dim shown As New HashSet(Of Form)
        Dim before As HashSet(Of String) = TempFiles()
        ' The answerer records and closes each dialog that appears, so the HashSet counts distinct
        ' preview windows.
        Using New DialogAnswerer(Function(d)
                                     shown.Add(d)
                                     d.Close()
                                     Return True
                                 End Function)
            main.CallanalysisToolStripMenuItem.PerformClick()
        End Using
        Assert.Equal(2, shown.Count)
        Dim mails As List(Of String) = NewFiles(before, "Mail_*.eml")
        Assert.Equal(2, mails.Count)
        Dim rows As New Dictionary(Of String, String)
        For Each m As String In mails
            Dim pdf As String = ""
            Dim head As String = ReadMail(m, pdf)
            Assert.Contains("Content-Type: text/html", File.ReadAllText(m))
            File.Delete(m)
            ' Each PDF is keyed by the address found in its header, so a mail to both partners
            ' would give the key "bc" and the lookups below would fail.
            rows(If(head.Contains("b@example.org"), "b", "") & If(head.Contains("c@example.org"), "c", "")) = pdf
        Next
        Assert.Contains("(Tabelle bewegungen \(1 Zeilen\))", rows("b"))
        ' B has one booking with A, and C has two.
        Assert.Contains("(Tabelle bewegungen \(2 Zeilen\))", rows("c"))

        ' With no partner selected (one report for all), the analysis ends at MakeAuswertung's check.
        main.SeperatetpToolStripMenuItem.PerformClick()
        main.grdTauschpartner.ClearSelection()
        shown.Clear()
        before = TempFiles()
        Using New DialogAnswerer(Function(d)
                                     shown.Add(d)
                                     d.Close()
                                     Return True
                                 End Function)
            main.CallanalysisToolStripMenuItem.PerformClick()
            ' Pumping messages gives anything the click queued time to show before the answerer
            ' goes away.
            Pump(300)
        End Using
        Assert.Empty(shown)
        Assert.Empty(NewFiles(before, "Mail_*.eml"))
        ' No report output file may appear either, so the check stops the analysis before any
        ' report runs.
        Assert.Empty(NewFiles(before, "Kontoauszug*"))
    End Sub

    <Fact>
    Public Sub Booking_PrintsVoucherAndQrLabel_WithoutPrinterToFiles()
        OpenMain()
        Dim a As Integer = NewPartner("A"), b As Integer = NewPartner("B")
        Dim lt As Integer = NewCarrier()
        Dim settings = Palettenkonto_v3.My.MySettings.Default
        ' The report settings are saved here so the Finally block can restore them for other
        ' tests.
        Dim tbeleg As String = settings.standardtbeleg, qr As String = settings.qrcodebeleg
        settings.standardtbeleg = Path.Combine(Reports, "Tauschbeleg.frx")
        settings.qrcodebeleg = Path.Combine(Reports, "QR-Code.frx")

        Dim f As frmBuchung = Palettenkonto_v3.My.MyProject.Forms.frmBuchung
        Dim bu As New clsBuchung(a, b, Now, False)
        bu.AddBewegung(0, lt, 5, 1, 2, 1, "")
        f.buchung(0) = bu
        f.Show()
        Application.DoEvents()
        ' Both prints run without preview, so they go straight to the missing printer.
        f.cb_tbeleg.Checked = True
        f.cb_previewtbeleg.Checked = False
        f.cb_tagqr.Checked = True
        f.cb_previewtagqr.Checked = False

        ' No printer here: each print says which file it wrote instead.
        Dim shown As New HashSet(Of Form)
        Dim before As HashSet(Of String) = TempFiles()
        ' The form is closed and the settings restored even if the click throws.
        Try
            Using New DialogAnswerer(Function(d)
                                         shown.Add(d)
                                         d.Close()
                                         Return True
                                     End Function)
                f.btnok2.PerformClick()
            End Using
        Finally
            f.Close()
            settings.standardtbeleg = tbeleg
            settings.qrcodebeleg = qr
        End Try
        Assert.True(f.BuchungDone)
        ' One dialog per print reports the file written instead.
        Assert.Equal(2, shown.Count)
        For Each druck As List(Of String) In {NewFiles(before, "Tauschbeleg_Druck_*.txt"), NewFiles(before, "QR-Code_Druck_*.txt")}
            ' Assert.Single returns the one matching file, so each print must write exactly one.
            Dim lines() As String = File.ReadAllLines(Assert.Single(druck))
            File.Delete(druck(0))
            ' The parameter lines are written with two leading spaces, so the whole line must
            ' match.
            Assert.Contains("  buchungnr = " & bu.kopf_key, lines)
            Assert.Contains("Tabelle bewegungen (1 Zeilen)", lines)
            Assert.Contains("Tabelle tauschpartner (2 Zeilen)", lines)
        Next
    End Sub
End Class
