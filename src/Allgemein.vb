Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Allgemeine Hilfsfunktionen und globale Objekte des Programms
''' </summary>
Public Module Allgemein

    ''' <summary>
    ''' Die Namen werden in groups.type gespeichert und dürfen sich nicht ändern.
    ''' </summary>
    Public Enum Elementtypes
        ''' <summary>
        ''' [null] = 0 is the value an unassigned Elementtypes variable holds, so it marks "no type"
        ''' rather than a stored kind; the members after it take 1, 2 and 3 in declaration order.
        ''' </summary>
        [null] = 0
        tp
        lt
        ug
    End Enum

    ''' <summary>
    ''' group: der Parent ist eine Gruppe, type: der Parent ist ein Tauschpartner oder Ladungsträger
    ''' </summary>
    Public Enum ParentTypes
        ''' <summary>
        ''' As with Elementtypes, [null] = 0 is the default of an unset variable, so it stands for
        ''' "no parent" and not for either real parent kind.
        ''' </summary>
        [null] = 0
        group
        type
    End Enum

    ''' <summary>
    ''' Both objects are created once, when the module is first touched, and are shared by the whole
    ''' program; GetLicenceInfo and GetDBType fall back to this Licence.
    ''' </summary>
    Public Licence As New clsLicence
    Public VersionHistory As New clsVersionHistory

    ''' <summary>
    ''' The epoch is a DateTime of unspecified kind, so GetTimestamp and GetDateFromTimestamp add
    ''' and subtract seconds on clock values without any time zone conversion; it is also the
    ''' fallback date for unreadable timestamps.
    ''' </summary>
    Private ReadOnly TimestampNull As New DateTime(1970, 1, 1, 0, 0, 0)

#Region "Rechte"
    ''' <summary>
    ''' Prüft ein Recht des angemeldeten Benutzers. Ohne Benutzersteuerung und für den Admin ist
    ''' alles erlaubt.
    ''' </summary>
    Public Function CheckRight(ByVal RightGroup As rightGroups, ByVal Right As rights, Optional ByVal ShowMessage As Boolean = True, Optional ByVal Message As String = "") As Boolean
        ' Without an open database or a logged-in user every right is denied, and no message is
        ' shown in that case.
        If IsNothing(Database) OrElse IsNothing(Database.DBBenutzer) Then Return False
        ' Only the exact string "1" turns user control on; any other value lets every right
        ' through, just as the admin flag does.
        If Database.SettingsGetString("benutzersteuerung") <> "1" Or Database.DBBenutzer.IsAdmin Then Return True

        Dim ret As Boolean = False
        Try
            ' Late binding ties the enum names to property names: the name of RightGroup selects a
            ' property of the user's Rechtgruppe, and the name of Right then selects a property on
            ' that group object, which CBool must be able to convert.
            Dim group As Object = CallByName(Database.DBBenutzer.Rechtgruppe, [Enum].GetName(GetType(rightGroups), RightGroup), CallType.Get)
            ret = CBool(CallByName(group, [Enum].GetName(GetType(rights), Right), CallType.Get))
        Catch
            ' A name with no matching property, or a group property that is Nothing, throws inside
            ' CallByName; that counts as not granted.
            ret = False
        End Try

        If Not ret And ShowMessage Then
            ' An empty Message falls back to the general language text message001.
            MessageBox.Show(IIf(Message = "", ml.getML("message001"), Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Liest die Rechte aus dem String, den GenerateRightString schreibt:
    ''' "rightGroupX.rightY=1;..." Fehlende Einträge bleiben False.
    ''' </summary>
    Public Function GetRightsFromString(ByVal RightString As String) As clsRechtgruppe
        Dim ret As New clsRechtgruppe
        ' A Nothing string returns the fresh clsRechtgruppe unchanged; an empty string does too,
        ' because its single empty entry fails the split checks.
        If IsNothing(RightString) Then Return ret
        For Each entry As String In RightString.Split(";"c)
            Dim parts() As String = entry.Split("="c)
            ' Entries without exactly one "=" are skipped, e.g. "a.b" or "a.b=1=2".
            If parts.Length <> 2 Then Continue For
            Dim names() As String = parts(0).Split("."c)
            ' The left side must be exactly "group.right"; flat or deeper names are skipped.
            If names.Length <> 2 Then Continue For
            Try
                ' The group object is read from ret and its right property is then set; only "1"
                ' grants, so "0", "true" or any other text stores False. Names that the class does
                ' not have throw and are swallowed, so strings with rights that no longer exist
                ' still load.
                CallByName(CallByName(ret, names(0), CallType.Get), names(1), CallType.Set, parts(1) = "1")
            Catch
            End Try
        Next
        Return ret
    End Function

    Public Function GenerateRightString(ByVal Rechtgruppe As clsRechtgruppe) As String
        Dim ret As New List(Of String)
        ' Nothing becomes "", which GetRightsFromString reads back as the default group.
        If IsNothing(Rechtgruppe) Then Return ""
        ' Every public property of Rechtgruppe and every public property of each non-Nothing group
        ' value is written, so each right property must be convertible by CBool or the call
        ' throws.
        For Each groupProperty As Reflection.PropertyInfo In Rechtgruppe.GetType.GetProperties
            Dim group As Object = groupProperty.GetValue(Rechtgruppe, Nothing)
            If IsNothing(group) Then Continue For
            For Each rightProperty As Reflection.PropertyInfo In group.GetType.GetProperties
                ' Both states are written, e.g. "A.B=1" or "A.B=0", so a round trip through
                ' GetRightsFromString restores False rights explicitly as well.
                ret.Add(groupProperty.Name & "." & rightProperty.Name & "=" & IIf(CBool(rightProperty.GetValue(group, Nothing)), "1", "0"))
            Next
        Next
        ' Joined without a trailing ";", which matches the split in GetRightsFromString.
        Return String.Join(";", ret)
    End Function
#End Region

#Region "Datum und Zeit"
    ''' <summary>
    ''' Sekunden seit dem 1.1.1970 (Ortszeit)
    ''' </summary>
    Public Function GetTimestamp(ByVal Datum As DateTime) As Long
        ' DateDiff counts whole seconds from the epoch; 1970-01-01 00:01:00 gives 60, and dates
        ' before 1970 give negative values.
        Return DateDiff(DateInterval.Second, TimestampNull, Datum)
    End Function

    Public Function GetDateFromTimestamp(ByVal Timestamp As Object) As DateTime
        ' DBNull and non-numeric values return the epoch itself, so callers get 1970-01-01 instead
        ' of an exception.
        If IsDBNull(Timestamp) OrElse Not IsNumeric(Timestamp) Then Return TimestampNull
        ' CLng rounds a fractional numeric value to whole seconds before they are added.
        Return TimestampNull.AddSeconds(CLng(Timestamp))
    End Function

    ''' <summary>
    ''' Liest Datum und Uhrzeit aus einem Text, z.B. "2024-05-17 13:45:10"
    ''' </summary>
    Public Function GetDateTimeFromString(ByVal DateString As String) As DateTime
        Dim ret As DateTime
        ' The exact formats are tried with the invariant culture first, so these layouts parse the
        ' same way whatever the user's regional settings are.
        If DateTime.TryParseExact(DateString, {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.fff", "yyyy-MM-ddTHH:mm:ss", "yyyyMMddHHmmss", "yyyyMMdd"},
                                  Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, ret) Then
            Return ret
        End If
        ' Text that matches none of the formats goes to DateTime.Parse under the current culture,
        ' which throws FormatException if that fails as well, and ArgumentNullException for
        ' Nothing.
        Return DateTime.Parse(DateString)
    End Function

    ''' <summary>
    ''' "yyyyMMdd" wie GetDateStringFromDate
    ''' </summary>
    Public Function GetDateFromString(ByVal DateString As String) As Date
        ' Anything other than eight digits that form a real date, e.g. "20240231", throws
        ' FormatException.
        Return DateTime.ParseExact(DateString, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Function GetDateStringFromDate(ByVal Datum As Date) As String
        ' The invariant culture keeps Gregorian digits whatever the user's settings are; 17 May
        ' 2024 gives "20240517".
        Return Datum.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Sortierbarer Text mit Uhrzeit, mit Millisekunden wenn WithMilliseconds
    ''' </summary>
    Public Function GetDateStringFromDate2(ByVal Datum As Date, ByVal WithMilliseconds As Boolean) As String
        ' The fixed-width order from year to second makes text order match time order, so these
        ' strings sort correctly as plain text.
        Return Datum.ToString(IIf(WithMilliseconds, "yyyy-MM-dd HH:mm:ss.fff", "yyyy-MM-dd HH:mm:ss"), Globalization.CultureInfo.InvariantCulture)
    End Function
#End Region

#Region "Texte"
    ''' <summary>
    ''' Umkehrbare Kodierung von Kennwörtern und QR-Daten. Encode True kodiert, False dekodiert.
    ''' Reverse dreht die Zeichenfolge zusätzlich um, WithKey mischt den Programmschlüssel ein
    ''' (für Werte, die nur dieses Programm wieder liest).
    ''' </summary>
    Public Function CodeString(ByVal Text As String, ByVal Encode As Boolean, ByVal Reverse As Boolean, ByVal WithKey As Boolean) As String
        ' Nothing and "" give "" in both directions, without touching Base64.
        If IsNothing(Text) OrElse Text = "" Then Return ""
        ' The key bytes come from fixed text, so the same input always encodes to the same output
        ' and decoding needs no stored state.
        Dim key() As Byte = Encoding.UTF8.GetBytes("Palettenkonto_v3")
        Try
            Dim data() As Byte
            If Encode Then
                ' Encoding reverses the characters first, then takes UTF-8, XOR and Base64;
                ' decoding runs those steps backwards, so both sides must use the same Reverse and
                ' WithKey flags.
                data = Encoding.UTF8.GetBytes(IIf(Reverse, StrReverse(Text), Text))
            Else
                ' Text that is not valid Base64 throws here and ends in the Catch.
                data = Convert.FromBase64String(Text)
            End If
            If WithKey Then
                For i As Integer = 0 To data.Length - 1
                    ' The index wraps with Mod, so the key repeats over data longer than itself;
                    ' XOR with the same key undoes itself, which is why one loop serves both
                    ' directions.
                    data(i) = data(i) Xor key(i Mod key.Length)
                Next
            End If
            If Encode Then Return Convert.ToBase64String(data)
            Text = Encoding.UTF8.GetString(data)
            Return IIf(Reverse, StrReverse(Text), Text)
        Catch
            ' Any failure returns "", which callers cannot tell apart from an empty input.
            Return ""
        End Try
    End Function

    Public Function GetNullable(Of T)(ByVal Value As Object, ByVal DefaultValue As T) As T
        ' Nothing and DBNull both map to DefaultValue; any other value goes through CType, which
        ' throws if it cannot convert to T.
        If IsNothing(Value) OrElse IsDBNull(Value) Then Return DefaultValue
        Return CType(Value, T)
    End Function

    ''' <summary>
    ''' Für KeyPress: True heißt, das Zeichen wird nicht angenommen.
    ''' </summary>
    Public Function IsInputNumber(ByVal KeyChar As Char, ByVal MinusAllowed As Boolean, ByVal SeparatorAllowed As Boolean) As Boolean
        ' Digits and control characters such as Backspace are always accepted (False means
        ' accept).
        If Char.IsDigit(KeyChar) Or Char.IsControl(KeyChar) Then Return False
        ' Only the comma counts as decimal separator, whatever the culture is; since single keys
        ' are checked, a comma or minus can still be typed several times or anywhere in the text.
        If SeparatorAllowed And KeyChar = "," Then Return False
        If MinusAllowed And KeyChar = "-" Then Return False
        Return True
    End Function

    Public Function RealyLooseChanges() As Boolean
        ' True only when the user answers Yes.
        Return MessageBox.Show(ml.getML("message003"), My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
    End Function

    Public Function RemoveMultiplePathSlashes(ByVal Path As String) As String
        Dim prefix As String = ""
        ' Ein UNC-Pfad behält seine beiden führenden Backslashes.
        If Path.StartsWith("\\") Then prefix = "\\" : Path = Path.Substring(2)
        ' Replace works on pairs without overlap, so three backslashes shrink to two in one pass;
        ' the loop repeats until none are doubled, e.g. "C:\\\a" becomes "C:\\a" and then "C:\a".
        Do While Path.Contains("\\")
            Path = Path.Replace("\\", "\")
        Loop
        ' Doubled forward slashes shrink the same way, independently of backslashes.
        Do While Path.Contains("//")
            Path = Path.Replace("//", "/")
        Loop
        Return prefix & Path
    End Function

    Public Function GetUniqueKey(ByVal Length As Integer) As String
        Const chars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789"
        ' Length 0 gives an empty array and so an empty string.
        Dim data(Length - 1) As Byte
        Using rng As New RNGCryptoServiceProvider
            rng.GetBytes(data)
        End Using
        Dim ret As New StringBuilder(Length)
        For Each b As Byte In data
            ' Each random byte picks one of the 62 characters by its remainder, e.g. byte 70 gives
            ' 70 Mod 62 = 8, which is "I".
            ret.Append(chars(b Mod chars.Length))
        Next
        Return ret.ToString
    End Function

    Public Function BuildUrlparams(ByVal Params As Dictionary(Of String, String)) As String
        ' Keys and values are percent-encoded and a Nothing value becomes empty, e.g. {"a", "x y"}
        ' gives "a=x%20y".
        Return String.Join("&", Params.Select(Function(p) Uri.EscapeDataString(p.Key) & "=" & Uri.EscapeDataString(If(p.Value, ""))))
    End Function

    ''' <summary>
    ''' True, wenn Version kleiner als CompareVersion ist. Parts: Anzahl der verglichenen Stellen,
    ''' 0 = alle.
    ''' </summary>
    Public Function IsVersionSmaller(ByVal Version As String, ByVal CompareVersion As String, ByVal Parts As Integer) As Boolean
        ' Nothing is treated as empty; parts that are missing or not numeric count as 0 below, so
        ' "3.1" and "3.1.0" compare equal.
        Dim v() As String = If(Version, "").Trim.Split(".")
        Dim c() As String = If(CompareVersion, "").Trim.Split(".")
        Dim count As Integer = Math.Max(v.Length, c.Length)
        ' Parts limits the comparison to the leading parts: "3.1.5" against "3.2.0" is False with
        ' Parts 1 (3 vs 3) and True with Parts 0 (1 < 2 in the second part).
        If Parts > 0 Then count = Math.Min(count, Parts)
        For i As Integer = 0 To count - 1
            Dim a As Integer = If(i < v.Length AndAlso IsNumeric(v(i)), CInt(v(i)), 0)
            Dim b As Integer = If(i < c.Length AndAlso IsNumeric(c(i)), CInt(c(i)), 0)
            If a < b Then Return True
            If a > b Then Return False
        Next
        ' Equal versions are not smaller.
        Return False
    End Function
#End Region

#Region "Lizenz"
    Public Function GetLicenceInfo(Optional ByVal Lic As clsLicence = Nothing) As String
        ' Without an argument the global Licence is described.
        If IsNothing(Lic) Then Lic = Licence
        ' An invalid licence gives only the light text, without a number or date.
        If Not Lic.Valid Then Return ml.getML("licenceinfo_light")
        ' An EndDate equal to Nothing (the default date) is shown as "-".
        Return ml.getML("licenceinfo", Lic.LicenceNo, IIf(Lic.EndDate = Nothing, "-", Lic.EndDate.ToShortDateString))
    End Function
#End Region

#Region "Steuerelemente"
    ''' <summary>
    ''' Füllt die Auswahlliste eines Benutzerfeldes: aus der Benutzerliste oder aus den bisherigen
    ''' Buchungen (des Tauschpartnerpaares oder aller).
    ''' </summary>
    Public Sub Fill_Userfield(ByVal UserfieldNo As Integer, ByVal cb As ComboBox, ByVal tp1_key As Integer, ByVal tp2_key As Integer)
        Dim sql As String = ""
        ' Only the two fill types below build a query; any other value leaves sql empty, so the
        ' list is just cleared.
        Select Case Database(UserfieldNo)
            Case clsEinstellungenDB.UserfieldFillTypes.Userlist
                sql = "SELECT value FROM userlist WHERE userfield_number = @no ORDER BY value"
            Case clsEinstellungenDB.UserfieldFillTypes.AutoFill
                ' The field number is built into the column name, and only distinct non-empty
                ' values are offered.
                sql = "SELECT DISTINCT userfield" & UserfieldNo & " AS value FROM bewegungen_kopf WHERE userfield" & UserfieldNo & " <> ''"
                If Database.Userfield_AutofillType(UserfieldNo) = clsEinstellungenDB.UserfieldAutoFillTypes.FillFromTP Then
                    ' The pair matches in either order, so bookings from A to B and from B to A
                    ' both supply values.
                    sql &= " AND ((tp1_key = @tp1 AND tp2_key = @tp2) OR (tp1_key = @tp2 AND tp2_key = @tp1))"
                End If
                sql &= " ORDER BY value"
        End Select

        ' The typed text is kept across Items.Clear and set back at the end, so refilling does not
        ' wipe what the user entered.
        Dim text As String = cb.Text
        cb.Items.Clear()
        If sql <> "" Then
            ' All three parameters are always passed, even when the query uses only some of them.
            Dim dt As DataTable = Database.DBSpecial.GetDataset(sql, False, New Dictionary(Of String, Object) From {{"@no", UserfieldNo}, {"@tp1", tp1_key}, {"@tp2", tp2_key}}).Tables("table")
            For Each r As DataRow In dt.Rows
                cb.Items.Add(r("value").ToString)
            Next
        End If
        cb.Text = text
    End Sub

    ''' <summary>
    ''' Füllt eine Gruppenauswahl; der erste Eintrag (Key 0) steht für alle. Die Auswahl bleibt
    ''' erhalten, ohne dass der Handler dabei läuft.
    ''' </summary>
    Public Sub Fill_GroupCombo(ByVal cb As ComboBox, ByVal Gruppen As clsCOLGruppenelemete, ByVal Handler As EventHandler)
        ' The handler is detached while items and selection are rebuilt, so the SelectedIndex
        ' changes below do not fire it, and it is attached again at the end.
        RemoveHandler cb.SelectedIndexChanged, Handler
        Dim selectedKey As Long = 0
        ' SelectedItem is late bound through Key, so every item must expose a Key property; the
        ' first entry uses 0.
        If Not IsNothing(cb.SelectedItem) Then selectedKey = cb.SelectedItem.Key
        cb.Items.Clear()
        cb.DisplayMember = "name"
        cb.Items.Add(New clsGruppenelement With {.name = ml.getML("allgroups"), .Key = 0})
        ' "All groups" stays selected when the previous key is no longer in the list.
        cb.SelectedIndex = 0
        If Not IsNothing(Gruppen) Then
            For Each g As clsGruppenelement In Gruppen.Groupelements
                cb.Items.Add(g)
                ' Matching by key restores the previous selection, even though the items are new
                ' objects.
                If g.Key = selectedKey Then cb.SelectedItem = g
            Next
        End If
        AddHandler cb.SelectedIndexChanged, Handler
    End Sub

    Public Function ResizeImage(ByVal Img As Image, ByVal MaxSize As Size, ByVal KeepAspectRatio As Boolean) As Image
        Dim w As Integer = MaxSize.Width
        Dim h As Integer = MaxSize.Height
        If KeepAspectRatio Then
            ' The smaller of the two ratios makes the image fit inside MaxSize: 400x200 into
            ' 100x100 gives factor 0.25 and so 100x50; factors above 1 enlarge, and Max(1) keeps
            ' at least one pixel. Without KeepAspectRatio the image is stretched to exactly
            ' MaxSize.
            Dim factor As Double = Math.Min(MaxSize.Width / Img.Width, MaxSize.Height / Img.Height)
            w = Math.Max(1, CInt(Img.Width * factor))
            h = Math.Max(1, CInt(Img.Height * factor))
        End If
        ' The new bitmap belongs to the caller; Img is left as it is.
        Dim ret As New Bitmap(w, h)
        Using g As Graphics = Graphics.FromImage(ret)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(Img, 0, 0, w, h)
        End Using
        Return ret
    End Function

    Public Function GetQRCode(ByVal Text As String) As Bitmap
        ' Fixed 300x300 pixels with a one-module quiet zone.
        Dim writer As New ZXing.BarcodeWriter With {
            .Format = ZXing.BarcodeFormat.QR_CODE,
            .Options = New ZXing.Common.EncodingOptions With {.Width = 300, .Height = 300, .Margin = 1}}
        Return writer.Write(Text)
    End Function
#End Region

#Region "Log"
    Public Function PreLogTxt() As String
        ' Used as the prefix of log entries, with a trailing space before the text.
        Return Format(Now, "yyyy-MM-dd HH:mm:ss") & " "
    End Function

    ''' <summary>
    ''' Schreibt Content in CommonApplicationData\Palettenkonto_v3\Logfiles\FileName; mit Translate
    ''' ist Content ein Schlüssel der Sprachdatei.
    ''' </summary>
    Public Sub WriteLog(ByVal FileName As String, ByVal Content As String, ByVal Translate As Boolean)
        Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Palettenkonto_v3", "Logfiles")
        ' CreateDirectory does nothing if the folder already exists.
        Directory.CreateDirectory(folder)
        ' WriteAllText replaces the whole file, so each call leaves only its own content, unlike
        ' the DB error log, which is appended to.
        File.WriteAllText(Path.Combine(folder, FileName), IIf(Translate, ml.getML(Content), Content))
    End Sub
#End Region

End Module
