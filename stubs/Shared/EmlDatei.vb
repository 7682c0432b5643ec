' Shared by the stand-ins for FastReport's MAPI mail and for Outlook (compiled into both):
' writes a mail with its attachments as an unsent .eml file (MIME multipart, base64 attachments)
' into the temp folder, as a mail program would receive it to send.
Imports System.Globalization
Imports System.Text

Namespace Global.EmlAblage

    Friend Module EmlDatei

        ''' <summary>Schreibt die Mail und gibt den Pfad der .eml-Datei zurück.</summary>
        Friend Function Schreibe(an As IEnumerable(Of String), cc As IEnumerable(Of String), bcc As IEnumerable(Of String),
                                 betreff As String, text As String, istHtml As Boolean, anhaenge As IEnumerable(Of String)) As String
            Dim grenze As String = "----=_Teil_" & Guid.NewGuid().ToString("N")
            Dim sb As New StringBuilder
            sb.Append("X-Unsent: 1" & vbCrLf)
            Kopfzeile(sb, "To", an)
            Kopfzeile(sb, "Cc", cc)
            Kopfzeile(sb, "Bcc", bcc)
            sb.Append("Subject: " & Kodiert(If(betreff, "")) & vbCrLf)
            sb.Append("Date: " & Datum(DateTimeOffset.Now) & vbCrLf)
            sb.Append("MIME-Version: 1.0" & vbCrLf)
            sb.Append("Content-Type: multipart/mixed; boundary=""" & grenze & """" & vbCrLf)
            sb.Append(vbCrLf)
            sb.Append("This is a multi-part message in MIME format." & vbCrLf)

            sb.Append(vbCrLf & "--" & grenze & vbCrLf)
            sb.Append("Content-Type: " & If(istHtml, "text/html", "text/plain") & "; charset=utf-8" & vbCrLf)
            sb.Append("Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf)
            sb.Append(Base64(Encoding.UTF8.GetBytes(If(text, ""))) & vbCrLf)

            If anhaenge IsNot Nothing Then
                For Each pfad In anhaenge
                    Dim name As String = Kodiert(Dateiname(pfad), False)
                    sb.Append(vbCrLf & "--" & grenze & vbCrLf)
                    sb.Append("Content-Type: " & Inhaltstyp(pfad) & "; name=""" & name & """" & vbCrLf)
                    sb.Append("Content-Transfer-Encoding: base64" & vbCrLf)
                    sb.Append("Content-Disposition: attachment; filename=""" & name & """" & vbCrLf & vbCrLf)
                    sb.Append(Base64(File.ReadAllBytes(pfad)) & vbCrLf)
                Next
            End If
            sb.Append(vbCrLf & "--" & grenze & "--" & vbCrLf)

            Dim stempel As String = "Mail_" & DateTime.Now.ToString("yyyyMMdd_HHmmss_fff", CultureInfo.InvariantCulture)
            Dim datei As String = Path.Combine(Path.GetTempPath(), stempel & ".eml")
            Dim n As Integer = 1
            Do While File.Exists(datei)
                n += 1
                datei = Path.Combine(Path.GetTempPath(), stempel & "_" & n & ".eml")
            Loop
            File.WriteAllText(datei, sb.ToString(), New UTF8Encoding(False))
            Return datei
        End Function

        ''' <summary>Eine Adresse, mit Anzeigename, wenn er sich von der Adresse unterscheidet.</summary>
        Friend Function Adresse(name As String, mail As String) As String
            If name = "" OrElse String.Equals(name, mail, StringComparison.OrdinalIgnoreCase) Then Return mail
            If NurAscii(name) Then Return """" & name.Replace("""", "'") & """ <" & mail & ">"
            Return Kodiert(name) & " <" & mail & ">"
        End Function

        ''' <summary>Zerlegt eine Empfängerliste wie "a@x.de; b@y.de".</summary>
        Friend Function Liste(text As String) As List(Of String)
            Return If(text, "").Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) s.Trim()).Where(Function(s) s <> "").ToList()
        End Function

        Private Sub Kopfzeile(sb As StringBuilder, feld As String, adressen As IEnumerable(Of String))
            If adressen Is Nothing Then Exit Sub
            Dim liste As List(Of String) = adressen.Where(Function(a) a IsNot Nothing AndAlso a.Trim() <> "").ToList()
            If liste.Count = 0 Then Exit Sub
            sb.Append(feld & ": " & String.Join("," & vbCrLf & " ", liste) & vbCrLf)
        End Sub

        Private Function NurAscii(s As String) As Boolean
            Return s.All(Function(c) AscW(c) >= 32 AndAlso AscW(c) < 127)
        End Function

        ''' <summary>Kopfzeilentext; nicht-ASCII als kodierte Wörter (RFC 2047), für Kopfzeilen gefaltet.</summary>
        Private Function Kodiert(s As String, Optional falten As Boolean = True) As String
            If NurAscii(s) Then Return s
            If Not falten Then Return "=?utf-8?B?" & Convert.ToBase64String(Encoding.UTF8.GetBytes(s)) & "?="
            Dim teile As New List(Of String)
            Dim i As Integer = 0
            While i < s.Length
                Dim laenge As Integer = Math.Min(20, s.Length - i)
                If i + laenge < s.Length AndAlso Char.IsHighSurrogate(s(i + laenge - 1)) Then laenge -= 1
                teile.Add("=?utf-8?B?" & Convert.ToBase64String(Encoding.UTF8.GetBytes(s.Substring(i, laenge))) & "?=")
                i += laenge
            End While
            Return String.Join(vbCrLf & " ", teile)
        End Function

        Private Function Base64(b As Byte()) As String
            Return Convert.ToBase64String(b, Base64FormattingOptions.InsertLineBreaks)
        End Function

        Private Function Datum(d As DateTimeOffset) As String
            Dim versatz As TimeSpan = d.Offset
            Return d.ToString("ddd, dd MMM yyyy HH:mm:ss ", CultureInfo.InvariantCulture) &
                   If(versatz < TimeSpan.Zero, "-", "+") & Math.Abs(versatz.Hours).ToString("00") & Math.Abs(versatz.Minutes).ToString("00")
        End Function

        ''' <summary>Der Dateiname eines Anhangs, auch wenn der Pfad Backslashes enthält.</summary>
        Private Function Dateiname(pfad As String) As String
            Dim i As Integer = Math.Max(pfad.LastIndexOf("/"c), pfad.LastIndexOf("\"c))
            Return pfad.Substring(i + 1)
        End Function

        Private Function Inhaltstyp(pfad As String) As String
            Select Case Path.GetExtension(Dateiname(pfad)).ToLowerInvariant()
                Case ".pdf" : Return "application/pdf"
                Case ".txt" : Return "text/plain"
                Case ".jpg", ".jpeg" : Return "image/jpeg"
                Case ".png" : Return "image/png"
                Case Else : Return "application/octet-stream"
            End Select
        End Function

    End Module

End Namespace
