' Stand-in for FastReport's exports: ExportBase, the PDF export (writes a plain PDF of the prepared
' report text, Helvetica, as many A4 pages as needed) and MAPI.SendMail (hands the mail to the
' mail program the way a MAPI client would, here by writing an .eml file into the temp folder).
Imports System.Globalization
Imports System.Text

Namespace Global.FastReport.Export

    Public MustInherit Class ExportBase
        ''' <summary>Exportiert den vorbereiteten Bericht in die Datei.</summary>
        Public Sub Export(report As Report, fileName As String)
            Dim inhalt As Byte() = Erzeuge(report)
            File.WriteAllBytes(fileName, inhalt)
        End Sub

        Protected Friend MustOverride Function Erzeuge(report As Report) As Byte()
    End Class

End Namespace

Namespace Global.FastReport.Export.Pdf

    Public Class PDFExport
        Inherits ExportBase

        ' Der Bericht enthält nur Text; die Bild-Einstellungen werden angenommen, aber nicht gebraucht.
        Public Property JpegQuality As Integer = 90
        Public Property JpegCompression As Boolean = False

        Private Const SeitenBreite As Integer = 595   ' A4 in Punkt
        Private Const SeitenHoehe As Integer = 842
        Private Const Rand As Integer = 40
        Private Const Schriftgroesse As Integer = 8
        Private Const Zeilenabstand As Integer = 10

        Protected Friend Overrides Function Erzeuge(report As Report) As Byte()
            ' This export writes only the prepared report's text lines, passed through
            ' Report.Umbrechen with Report.Zeilenbreite and set in 8 pt Helvetica at 76 lines per
            ' page ((842 - 2 * 40) \ 10). FastReport's PDF export instead draws each prepared page
            ' with its own objects, positions and fonts.
            Dim zeilen As List(Of String) = Global.FastReport.Report.Umbrechen(report.PreparedLines, Global.FastReport.Report.Zeilenbreite)
            Dim proSeite As Integer = (SeitenHoehe - 2 * Rand) \ Zeilenabstand
            Dim seiten As New List(Of List(Of String))
            For i As Integer = 0 To zeilen.Count - 1 Step proSeite
                seiten.Add(zeilen.GetRange(i, Math.Min(proSeite, zeilen.Count - i)))
            Next
            If seiten.Count = 0 Then seiten.Add(New List(Of String))

            ' Objekte: 1 Katalog, 2 Seitenbaum, 3 Schrift, 4 Info, danach je Seite Seite und Inhalt.
            Dim ms As New MemoryStream
            Dim offsets As New List(Of Long)
            Dim schreibe = Sub(b As Byte()) ms.Write(b, 0, b.Length)
            Dim schreibeText = Sub(s As String) schreibe(Encoding.ASCII.GetBytes(s))
            Dim beginneObjekt = Sub(nr As Integer)
                                    offsets.Add(ms.Position)
                                    schreibeText(nr & " 0 obj" & vbLf)
                                End Sub

            schreibeText("%PDF-1.4" & vbLf)
            schreibe(New Byte() {AscW("%"c), &HE2, &HE3, &HCF, &HD3, 10})

            beginneObjekt(1)
            schreibeText("<< /Type /Catalog /Pages 2 0 R >>" & vbLf & "endobj" & vbLf)

            beginneObjekt(2)
            Dim kinder As New StringBuilder
            For s As Integer = 0 To seiten.Count - 1
                kinder.Append(5 + 2 * s).Append(" 0 R ")
            Next
            schreibeText("<< /Type /Pages /Kids [ " & kinder.ToString() & "] /Count " & seiten.Count &
                         " /MediaBox [0 0 " & SeitenBreite & " " & SeitenHoehe & "] >>" & vbLf & "endobj" & vbLf)

            beginneObjekt(3)
            schreibeText("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>" & vbLf & "endobj" & vbLf)

            beginneObjekt(4)
            schreibeText("<< /Title ")
            schreibe(PdfString(report.ReportName))
            schreibeText(" /CreationDate (D:" & Now.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture) & ") >>" & vbLf & "endobj" & vbLf)

            For s As Integer = 0 To seiten.Count - 1
                Dim inhalt As New MemoryStream
                Dim inhaltText = Sub(t As String)
                                     Dim b = Encoding.ASCII.GetBytes(t)
                                     inhalt.Write(b, 0, b.Length)
                                 End Sub
                inhaltText("BT" & vbLf & "/F1 " & Schriftgroesse & " Tf" & vbLf & Zeilenabstand & " TL" & vbLf &
                           Rand & " " & (SeitenHoehe - Rand) & " Td" & vbLf)
                For Each z In seiten(s)
                    Dim b = PdfString(z)
                    inhalt.Write(b, 0, b.Length)
                    inhaltText(" '" & vbLf)
                Next
                inhaltText("ET" & vbLf)
                Dim strom As Byte() = inhalt.ToArray()

                beginneObjekt(5 + 2 * s)
                schreibeText("<< /Type /Page /Parent 2 0 R /Resources << /Font << /F1 3 0 R >> >> /Contents " &
                             (6 + 2 * s) & " 0 R >>" & vbLf & "endobj" & vbLf)
                beginneObjekt(6 + 2 * s)
                schreibeText("<< /Length " & strom.Length & " >>" & vbLf & "stream" & vbLf)
                schreibe(strom)
                schreibeText(vbLf & "endstream" & vbLf & "endobj" & vbLf)
            Next

            Dim xref As Long = ms.Position
            Dim x As New StringBuilder
            x.Append("xref" & vbLf & "0 " & (offsets.Count + 1) & vbLf)
            x.Append("0000000000 65535 f " & vbLf)
            For Each o In offsets
                x.Append(o.ToString("D10", CultureInfo.InvariantCulture)).Append(" 00000 n " & vbLf)
            Next
            x.Append("trailer" & vbLf & "<< /Size " & (offsets.Count + 1) & " /Root 1 0 R /Info 4 0 R >>" & vbLf)
            x.Append("startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            schreibeText(x.ToString())
            Return ms.ToArray()
        End Function

        ''' <summary>Ein PDF-Textstring in WinAnsi-Kodierung, mit Klammern und Backslash maskiert.</summary>
        Private Shared Function PdfString(text As String) As Byte()
            Dim b As New List(Of Byte)
            b.Add(AscW("("c))
            For Each c As Char In If(text, "")
                Dim code As Integer = WinAnsi(c)
                If code = AscW("("c) OrElse code = AscW(")"c) OrElse code = AscW("\"c) Then b.Add(AscW("\"c))
                b.Add(CByte(code))
            Next
            b.Add(AscW(")"c))
            Return b.ToArray()
        End Function

        ' Zeichen 0x80-0x9F der Windows-1252-Kodierung (0 = nicht belegt).
        Private Shared ReadOnly Win1252 As Integer() = {&H20AC, 0, &H201A, &H192, &H201E, &H2026, &H2020, &H2021, &H2C6, &H2030, &H160, &H2039, &H152, 0, &H17D, 0,
                                                        0, &H2018, &H2019, &H201C, &H201D, &H2022, &H2013, &H2014, &H2DC, &H2122, &H161, &H203A, &H153, 0, &H17E, &H178}

        Private Shared Function WinAnsi(c As Char) As Integer
            Dim u As Integer = AscW(c)
            If u < 32 Then Return 32
            If u < 128 OrElse (u >= &HA0 AndAlso u <= &HFF) Then Return u
            Dim i As Integer = Array.IndexOf(Win1252, u)
            If i >= 0 Then Return &H80 + i
            Return AscW("?"c)
        End Function

    End Class

End Namespace

Namespace Global.FastReport.Export.Email

    Public Class MAPI
        Private Const MAPI_E_ATTACHMENT_NOT_FOUND As Integer = 11

        ''' <summary>Übergibt die Mail samt Anhängen dem Mailprogramm: hier als .eml-Datei im Temp-Ordner. 0 = Erfolg.</summary>
        Public Shared Function SendMail(hwnd As IntPtr, files As String(), subject As String, body As String, names As String(), addresses As String()) As Integer
            Dim anhaenge As String() = If(files, New String() {})
            For Each f In anhaenge
                If Not File.Exists(f) Then Return MAPI_E_ATTACHMENT_NOT_FOUND
            Next
            Dim an As New List(Of String)
            If addresses IsNot Nothing Then
                For i As Integer = 0 To addresses.Length - 1
                    Dim adresse As String = If(addresses(i), "").Trim()
                    If adresse = "" Then Continue For
                    Dim name As String = If(names IsNot Nothing AndAlso i < names.Length AndAlso names(i) IsNot Nothing, names(i).Trim(), "")
                    an.Add(EmlAblage.EmlDatei.Adresse(name, adresse))
                Next
            End If
            EmlAblage.EmlDatei.Schreibe(an, Nothing, Nothing, subject, body, False, anhaenge)
            Return 0
        End Function
    End Class

End Namespace
