Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SQLite
Imports System.Net.Sockets
Imports System.Net
Imports System.Text
Imports System.IO

Module mdlMobile

    ''' <summary>
    ''' Returns True with ImportedTransactions = 0 when there is nothing to import.
    ''' </summary>
    Public Function ImportMobileBuchungen(Optional ByRef ImportedTransactions As Long = 0) As Boolean
        'Imports Buchungen from Mobile DB Table to working DB tables

        '============================================================================
        'ERRORCODES
        'returnvalue == State of process
        'ErrCode: = true    > Process OK
        'ErrCode: = false   > Process not OK
        'ImportedTransactions = -1  > Error during Import
        '============================================================================

        'Init of return parameters
        Dim info As String = ""

        'Log import start
        info = "Import mobile transactions, DB: " & Database.LongDBInfoString(False)
        ' Written before the transaction is opened, so it is not passed InTransaction.
        WriteToMobileLog(info)

        ImportedTransactions = 0
        Dim erg As Boolean = False

        'get buchungen from mobile db table
        Dim BuchungenMobile As New List(Of clsBuchungMobile)
        BuchungenMobile = GetMobileBuchungen()

        ' Nothing only comes from a failed read in GetMobileBuchungen and is reported as -1. An
        ' empty list is a successful run with 0 imported.
        If IsNothing(BuchungenMobile) = False Then
            If BuchungenMobile.Count > 0 Then

                Dim CurrentProcessCounter As Integer

                'Init of process
                erg = True
                CurrentProcessCounter = 0

                Dim DocPath As String = Database.GetDocumentPath()


                ' A missing document folder is not created. Photos are then skipped for the whole
                ' run, while the bookings are still imported.
                If Directory.Exists(DocPath) = False Then
                    DocPath = ""
                End If


                'open working-db-transaction
                Database.Transaction(True, False)

                Try
                    For Each Buchung As clsBuchungMobile In BuchungenMobile

                        CurrentProcessCounter += 1

                        'update prgressbar
                        If frmProgressbar.FillProgress(CurrentProcessCounter, BuchungenMobile.Count, ml.getML("mobileimportprogress"), frmMain, True) = False Then
                            'user interrupted import
                            info = ImportedTransactions & " User interrupted import-process" & vbNewLine
                            WriteToMobileLog(info, True)
                            ' After a cancel the cleanup and the closing of the transaction below
                            ' still run, and erg keeps its current value.
                            Exit For
                        End If

                        'IF there are any buchung in single buchung 
                        If Buchung.IsThereAnyBewegung() = True Then
                            'Buchungscontainer contains data
                            'Parameter for import of stuff
                            Dim CurrentBuchungImportState As Boolean = True

                            'import data to central/workingdb table
                            If Buchung.UpdateKopf(True) = True Then
                                'update of kopf succesfull

                                'update der bewegungen
                                If Buchung.UpdateBewegungen(True) = True Then
                                    'import of photos 
                                    If DocPath <> "" Then ImportPhotos(DocPath, Buchung)

                                Else
                                    'bewegung not jet updated
                                    CurrentBuchungImportState = False
                                End If
                            Else
                                'kopf not updated
                                CurrentBuchungImportState = False
                            End If

                            ' A failed booking stops the loop before KillBuchungMobile, so its mobile
                            ' rows are kept. Bookings handled earlier in this run have already been
                            ' removed inside the same transaction.
                            If CurrentBuchungImportState = False Then
                                'error during import -> write to log and exit all
                                info = "Error during import (ImportMobileBuchungen): " _
                                        & "Mobile-Buchung:" & Buchung.mobile_key _
                                        & " Mobile-Session:" & Buchung.mobile_session_id _
                                        & " Mobile-User:" & Buchung.create_user & vbNewLine
                                WriteToMobileLog(info, True)
                                erg = False

                                Exit For

                            Else
                                'Successfuly imported buchung
                                info = "Imported from Session:" & Buchung.mobile_session_id _
                                & ", mobil_key:" & Buchung.mobile_key _
                                & ", Bew:" & Buchung.bewegungen.Count _
                                & ", Signiert:" & IIf(Buchung.Signatur.IsSigniert = True, "True", "False")
                                WriteToMobileLog(info, True)

                                ImportedTransactions += 1
                            End If
                        Else
                            ' A booking without any Bewegung makes the result False, but the loop
                            ' continues and its mobile rows are still removed below.
                            erg = False
                        End If

                        'leeren der Mobilen tabellen
                        Buchung.KillBuchungMobile(True)

                    Next

                    ' Runs inside the same transaction, also after a cancel or an error.
                    Database.CleanVerwaisteKoepfe(True)
                    Database.CleanVerwaisteBewegungen(True)

                    'close working-db-transaction
                    Database.Transaction(False, False)
                Catch ex As Exception
                    ' Any exception, such as a photo that is no Base64, undoes the whole run, so
                    ' the mobile rows stay for the next one.
                    Database.Transaction(False, True)
                    WriteToMobileLog(PreLogTxt() & "Error during import (ImportMobileBuchungen): " & ex.Message & vbNewLine)
                    ImportedTransactions = 0
                    erg = False
                End Try

            Else
                'No data for import do nothing
                info = "No Data for import" & vbNewLine
                WriteToMobileLog(info, False)
                ImportedTransactions = 0
                erg = True
            End If

        Else
            'Big ERROR during process
            ImportedTransactions = -1
            erg = False
        End If

        If ImportedTransactions > 0 Then
            info = ImportedTransactions & " transactions imported" & vbNewLine
            WriteToMobileLog(info, False)

            ' Only called when at least one booking was imported.
            Database.CheckDBchangeState(True)
        End If

        Return erg
    End Function

    ''' <summary>
    ''' Called only after UpdateKopf and UpdateBewegungen succeeded, so kopf_key is the value
    ''' present after the head update. The counter restarts at 01 for every booking.
    ''' </summary>
    Public Sub ImportPhotos(DocPath As String, Buchung As clsBuchungMobile)

        If Buchung.Mobile_photos.Count < 1 Then Exit Sub
        If DocPath = "" Then Exit Sub

        Dim converter As New ImageConverter

        Dim counter As Long = 1

        For Each ImageData As String In Buchung.Mobile_photos

            'ximg - convert image string 
            Dim ximg As System.Drawing.Bitmap
            ' Each entry is a Base64 string; invalid Base64 throws and is not caught here.
            ximg = converter.ConvertFrom(Convert.FromBase64String(ImageData))

            'Add Overlayinformation
            Dim overlayinfo As String = Buchung.tp1.kurzbez & " : " & Buchung.tp2.kurzbez & vbNewLine & Buchung.create_time & vbNewLine & "#" & Buchung.kopf_key

            ' The overlay is drawn in white at the top-left corner over the photo itself before it
            ' is saved, with partners, create time and kopf_key on three lines.
            Dim gx As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(ximg)
            gx.SmoothingMode = Drawing2D.SmoothingMode.None
            gx.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
            Dim drawFont As New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            TextRenderer.DrawText(gx, overlayinfo, drawFont, New Point(0, 0), Color.White)
            gx.Dispose()



            Dim myEncoder As System.Drawing.Imaging.Encoder = System.Drawing.Imaging.Encoder.Quality
            Dim myEncoderParameters As New System.Drawing.Imaging.EncoderParameters(1)
            Dim ImageCodec As System.Drawing.Imaging.ImageCodecInfo = GetEncoderInfo(System.Drawing.Imaging.ImageFormat.Jpeg)
            ' JPEG quality 100, the highest setting.
            Dim myEncoderParameter As New System.Drawing.Imaging.EncoderParameter(myEncoder, 100L)
            myEncoderParameters.Param(0) = myEncoderParameter


            'DirectoryPath and filename
            Dim imgpath As String = "\transaction\" & Buchung.kopf_key.ToString
            ' Example: kopf_key 123, third photo gives DocPath\transaction\123\photo_123_03.jpg.
            ' From the 100th photo the number has three digits.
            Dim imgname As String = "photo_" & Buchung.kopf_key.ToString & "_" & Format(counter, "00") & ".jpg"

            Dim FullImageDir As String = DocPath & imgpath & "\"

            'Check and create directories
            System.IO.Directory.CreateDirectory(FullImageDir)

            'Save image
            ximg.Save(System.IO.Path.Combine(DocPath, "transaction", Buchung.kopf_key.ToString, imgname), ImageCodec, myEncoderParameters)

            counter += 1


        Next


    End Sub

    ''' <summary>
    ''' Returns Nothing when no installed encoder matches the format.
    ''' </summary>
    Private Function GetEncoderInfo(format As System.Drawing.Imaging.ImageFormat) As System.Drawing.Imaging.ImageCodecInfo

        'Returns the image encoder for the given format
        Dim codecArray() As System.Drawing.Imaging.ImageCodecInfo
        codecArray = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()

        For i As Integer = 0 To codecArray.Length - 1
            If codecArray(i).FormatID = format.Guid Then
                Return codecArray(i)
            End If
        Next i
        Return Nothing


    End Function

    ''' <summary>
    ''' Any exception returns Nothing, which the caller treats as a failed import, not as an empty
    ''' one.
    ''' </summary>
    Private Function GetMobileBuchungen() As List(Of clsBuchungMobile)
        'Gets list of mobil buchungen
        Dim info As String = ""


        '---------------------------------------------------------
        'Returnvalues exists of datatable
        Dim erg As New List(Of clsBuchungMobile)
        '---------------------------------------------------------


        Try
            'SQL for select bookings
            Dim SQL As String
            SQL = "SELECT key, session_id, belegnr, text, zeit, tp1_key, tp2_key, create_user, create_time, userfield1, userfield2, userfield3, signatur, signaturname "
            SQL &= "FROM mobil_bewegungen_kopf"

            Dim Dataset As DataTable = Database.DBSpecial.GetDataset(SQL, False).Tables("table")

            If Dataset.Rows.Count > 0 Then
                'convert datas in object

                For ind As Integer = 0 To Dataset.Rows.Count - 1
                    'Fill mobilen kopfantwort
                    Dim n_mobil_k As New clsBuchungMobile(Dataset.Rows(ind)("create_user").ToString & " (Mobil)", GetDateTimeFromString(Dataset.Rows(ind)("create_time").ToString))

                    n_mobil_k.mobile_key = CLng(Dataset.Rows(ind)("key"))
                    n_mobil_k.mobile_session_id = CStr(Dataset.Rows(ind)("session_id"))
                    n_mobil_k.belegnr = Dataset.Rows(ind)("belegnr").ToString
                    n_mobil_k.text = Dataset.Rows(ind)("text").ToString
                    n_mobil_k.zeit = GetDateTimeFromString(Dataset.Rows(ind)("zeit").ToString)
                    n_mobil_k.userfield1 = Dataset.Rows(ind)("userfield1").ToString
                    n_mobil_k.userfield2 = Dataset.Rows(ind)("userfield2").ToString
                    n_mobil_k.userfield3 = Dataset.Rows(ind)("userfield3").ToString
                    n_mobil_k.Signatur.SignaturImg = Dataset.Rows(ind)("signatur").ToString
                    n_mobil_k.Signatur.Signaturname = Dataset.Rows(ind)("signaturname").ToString

                    Dim _Tp1 As New clsTauschpartner()
                    _Tp1.Load(CInt(Dataset.Rows(ind)("tp1_key")))

                    Dim _Tp2 As New clsTauschpartner()
                    _Tp2.Load(CInt(Dataset.Rows(ind)("tp2_key")))

                    n_mobil_k.tp1 = _Tp1
                    n_mobil_k.tp2 = _Tp2

                    Dim WorkingBewegungen As New List(Of clsBewegung)
                    WorkingBewegungen = GetMobileBewegungen(n_mobil_k.mobile_key, n_mobil_k.mobile_session_id)

                    If WorkingBewegungen.Count > 0 Then
                        For Each b As clsBewegung In WorkingBewegungen
                            n_mobil_k.AddBewegung(b)
                        Next

                    End If

                    'set image
                    Dim WorkingPhotos As New List(Of String)
                    WorkingPhotos = GetMobilePhotos(n_mobil_k.mobile_key, n_mobil_k.mobile_session_id)

                    If IsNothing(WorkingPhotos) = False Then
                        If WorkingPhotos.Count > 0 Then
                            ' An empty photo list leaves Mobile_photos as the constructor set it.
                            n_mobil_k.Mobile_photos = WorkingPhotos

                        End If

                    End If


                    erg.Add(n_mobil_k) 'Fill return parameter

                Next


            End If

        Catch ex As Exception
            info = PreLogTxt() & "Error during import (GetMobileBuchungen): " & ex.Message & vbNewLine
            WriteToMobileLog(info)
            Return Nothing
        End Try

        Return erg

    End Function
    ''' <summary>
    ''' Rows are selected on key and session id together. A read error is logged and passed on, so
    ''' GetMobileBuchungen fails and no booking is imported without its photos.
    ''' </summary>
    Private Function GetMobilePhotos(kopf_key As Long, session_id As String) As List(Of String)
        'Gets list of mobil photos

        Dim info As String = ""


        '---------------------------------------------------------
        'Returnvalues exists of datatable
        Dim erg As New List(Of String)
        '---------------------------------------------------------


        Try
            'SQL for select bookings
            Dim SQL As String
            SQL = "SELECT photo "
            SQL &= "FROM mobil_photos "
            SQL &= "WHERE bewegungen_kopf_key = " & kopf_key & " "
            SQL &= "AND session_id = '" & SQLConform(session_id) & "'"

            Dim Dataset As DataTable = Database.DBSpecial.GetDataset(SQL, False).Tables("table")

            If Dataset.Rows.Count > 0 Then
                'convert datas in object

                For ind As Integer = 0 To Dataset.Rows.Count - 1

                    Dim CurPhoto As String = Dataset.Rows(ind)("photo").ToString

                    erg.Add(CurPhoto) 'Fill return parameter

                Next


            End If

        Catch ex As Exception
            info = PreLogTxt() & "Error during import (GetMobilePhotos): " & ex.Message & vbNewLine
            WriteToMobileLog(info)
            Throw
        End Try

        Return erg


    End Function
    Private Function GetMobileBewegungen(kopf_key As Long, session_id As String) As List(Of clsBewegung)
        'Gets list of mobil bewegungen

        Dim info As String = ""


        '---------------------------------------------------------
        'Returnvalues exists of datatable
        Dim erg As New List(Of clsBewegung)
        '---------------------------------------------------------


        Try
            'SQL for select bookings
            Dim SQL As String
            SQL = "SELECT lt_key, tp1_lt, tp2_lt, bemerkung "
            SQL &= "FROM mobil_bewegungen "
            SQL &= "WHERE bewegungen_kopf_key = " & kopf_key & " "
            SQL &= "AND session_id = '" & SQLConform(session_id) & "'"

            Dim Dataset As DataTable = Database.DBSpecial.GetDataset(SQL, False).Tables("table")

            If Dataset.Rows.Count > 0 Then
                'convert datas in object

                'Mobile Bewegungen zur Mobilen Buchung hinzufügen
                For ind As Integer = 0 To Dataset.Rows.Count - 1

                    Dim _ltKey As Long = CLng(Dataset.Rows(ind)("lt_key"))
                    Dim _tp1ltKey As Long = CLng(Dataset.Rows(ind)("tp1_lt"))
                    Dim tp2ltKey As Long = CLng(Dataset.Rows(ind)("tp2_lt"))
                    Dim bemerkung As String = Dataset.Rows(ind)("bemerkung").ToString

                    Dim _bewg As New clsBewegung(0, CInt(_ltKey), CInt(_tp1ltKey), 1, CInt(tp2ltKey), 1, bemerkung, 0)

                    erg.Add(_bewg) 'Fill return parameter

                Next


            End If

        Catch ex As Exception
            info = PreLogTxt() & "Error during import (GetMobileBewegungen): " & ex.Message & vbNewLine
            WriteToMobileLog(info)
            ' An error, such as a key too large for CInt, is passed on, so GetMobileBuchungen
            ' fails and the booking is not imported with fewer lines.
            Throw
        End Try

        Return erg

    End Function

    ''' <summary>
    ''' Sets lastcontact to the newest log time per token. Log tokens without a row in
    ''' mobil_connections change nothing.
    ''' </summary>
    Public Function MobilConRefreshLastContact() As Boolean
        '--------------------------------------------------------------------
        'Update Datetime of latest connection on table mobil_connections
        '--------------------------------------------------------------------

        Try
            Dim SQL As String

            'Get all tokens and datetime of latest entry of mobil log
            SQL = "SELECT max(datetime) as maxdate, token "
            SQL &= "FROM mobil_log "
            SQL &= "GROUP BY token"

            Dim DataSet As DataTable = Database.DBSpecial.GetDataset(SQL, False).Tables("table")

            If DataSet.Rows.Count > 0 Then
                'Open DB Transaction
                Database.Transaction(True, False)

                For ind As Integer = 0 To DataSet.Rows.Count - 1
                    'Update lastcontact in Mobil Connection table
                    SQL = "UPDATE mobil_connections "
                    SQL &= "SET lastcontact = '" & SQLConform(DataSet.Rows(ind)("maxdate").ToString) & "' "
                    SQL &= "WHERE token = '" & SQLConform(DataSet.Rows(ind)("token").ToString) & "'"

                    Database.DBSpecial.ExecuteNonQuery(SQL, -1, True, True)

                Next

                'Close BD Transaction
                Database.Transaction(False, False)

            End If

            Return True

        Catch ex As Exception
            'Do nothing
            Return False
        End Try


    End Function
    ''' <summary>
    ''' Entries written here always carry "###" as token. Pass True while a transaction from
    ''' Database.Transaction is open, as the import loop does.
    ''' </summary>
    Public Function WriteToMobileLog(LogText As String, Optional InTransaction As Boolean = False)
        'Post Log to mobil_log table
        Dim SQL As String = "INSERT INTO mobil_log (datetime, benutzer, token, action, version) VALUES (" _
        & "'" & GetDateStringFromDate2(Now, False) & "'," _
        & "'" & SQLConform(Database.DBBenutzer.benutzername) & "'," _
        & "'###'," _
        & "'" & SQLConform(LogText) & "'," _
        & "'" & Application.ProductVersion & "')"

        Database.DBSpecial.ExecuteNonQuery(SQL, -1, InTransaction, InTransaction)

    End Function
    ''' <summary>
    ''' Nothing is written or opened when the log is empty, and errors are ignored.
    ''' </summary>
    Public Sub OpenMobileLog()
        'Writes the entire log to a file and opens it
        Dim LogContent As String = ""

        Try
            'Get log
            Dim SQL As String = "SELECT mobil_log.key as key, datetime, benutzer, mobil_log.token, action, version " _
                & "FROM mobil_log " _
                & "ORDER BY mobil_log.key"


            Dim Dataset As DataTable = Database.DBSpecial.GetDataset(SQL, False).Tables("table")

            If Dataset.Rows.Count > 0 Then
                For ind As Integer = 0 To Dataset.Rows.Count - 1
                    Dim ZeitString As Date = GetDateTimeFromString(Dataset.Rows(ind)("datetime"))

                    LogContent &= Format(ZeitString, "yyyy-MM-dd HH:mm:ss") & " " _
                            & "User: " & Dataset.Rows(ind)("benutzer") & ", " _
                            & "Version: " & Dataset.Rows(ind)("version") & ", " _
                            & "Token: " & Dataset.Rows(ind)("token") & ", " _
                             & "Action: " & Dataset.Rows(ind)("action") & vbNewLine

                Next

                'Write and open logfile for User
                Dim WriteToFile As String = "Palettenkonto_MobilLog"    'Filename of LogFile
                WriteLog(WriteToFile, LogContent, False)       'Write to file None Translatet

                ' This path must match where WriteLog puts the file named WriteToFile.
                Dim AppPath As String = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\Palettenkonto_v3\Logfiles\"

                'open textfile with us
                Dim fileOpenProcInfo As New ProcessStartInfo()

                'programm file to open
                fileOpenProcInfo.Arguments = """" & AppPath & WriteToFile & """"
                fileOpenProcInfo.FileName = "notepad.exe"

                Process.Start(fileOpenProcInfo)

            End If

        Catch ex As Exception
            'DO nothing
        End Try

    End Sub
    Public Sub EraseMobileLog()
        'Asks user for confirmation and erases the entire log

        'ask usser ?
        If MessageBox.Show(ml.getML("message089"), My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

        ' Reached only after the user confirms; No is the default button.
        Try
            Dim SQL As String = "DELETE FROM mobil_log"
            Database.DBSpecial.ExecuteNonQuery(SQL, -1, False, False)

        Catch ex As Exception
            'Do nothing
        End Try

    End Sub

    Public Function ExistsMobilePhotos() As Boolean
        '-------------------------------------------------
        'Checks the existence of mobil Photoes
        '-------------------------------------------------
        Dim Sql As String = "SELECT COUNT(*) FROM mobil_photos"

        Dim DataSet As DataTable = Database.DBSpecial.GetDataset(Sql, False).Tables("table")
        ' COUNT(*) always returns exactly one row. Database errors are not caught here.
        If DataSet.Rows(0).Item(0) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GenerateShortURL(IP As String, Port As Integer, Token As String) As String
        '-------------------------------------------------
        'Generator for shortcode for mobile usage.
        'bytes(4hex) 1-8       = ip
        'short(2hex)  9-12      = port
        '4hex hex code      = 13 -16
        '-------------------------------------------------

        'Remove "http://" from code
        IP = IP.ToLower
        If IP.StartsWith("http://") Then
            IP = IP.Substring(7)
        End If

        Try
            '-------------
            'get ip-address
            Dim hostadress As System.Net.IPAddress

            ' A host name leaves hostadress as Nothing, and an IPv6 literal has another family;
            ' both go through DNS.
            System.Net.IPAddress.TryParse(IP, hostadress)

            'get address of host/domain
            If IsNothing(hostadress) OrElse hostadress.AddressFamily <> Sockets.AddressFamily.InterNetwork Then
                'no valid ipv4 address
                Dim IpList() As IPAddress =
            System.Net.Dns.GetHostAddresses(IP)

                'use 1. address for code
                If IpList.Length > 0 Then
                    ' Only the first DNS address is used; if that is IPv6, the dot split below
                    ' fails and "" is returned.
                    IP = IpList(0).ToString

                End If

            End If
            '------------------


            'encode ip-address
            Dim IPOktett = IP.Split("."c)
            Dim IPEncoded As Long = 0
            For ind As Integer = 0 To 3
                IPEncoded += CInt(IPOktett(ind)) * (256 ^ (3 - ind))

            Next

            ' PadLeft only pads and never truncates, so the IP part stays 8 digits only because an
            ' IPv4 value fits in 32 bits.
            Dim ipcode As String = Hex(IPEncoded).PadLeft(8, "0").ToLower

            'encode port
            Dim PortCode As String = Hex(Port).PadLeft(4, "0").ToLower

            'build return code
            Dim Erg As String = ""

            ' The port must be 0 to 65535; a larger port gives more than 4 hex digits, and
            ' DecodeShortURL rejects any code not exactly 16 long.
            Erg += ipcode

            ' The port part is transposed unless Licence.IsVersionLight. Example: "1f90" becomes
            ' "hvpg", so the first character is always g–v and DecodeShortURL can tell the two
            ' forms apart.
            Erg += IIf(Licence.IsVersionLight = False, TransponiereHex(PortCode), PortCode)

            ' A token shorter than 4 characters throws here, and the result is "".
            Erg += Token.Substring(0, 4).ToLower


            Return Erg

        Catch ex As Exception
            ' Every failure, including DNS lookup, yields an empty string instead of an exception.
            Return ""

        End Try

    End Function
    ''' <summary>
    ''' Maps 0–9 to g–p, a–f to q–v, A–F to Q–V and back. Applying it twice restores the input.
    ''' Characters outside these ranges are dropped, so the result can be shorter.
    ''' </summary>
    Private Function TransponiereHex(Hex As String) As String
        Dim erg As String = ""

        For ind As Integer = 0 To Hex.Length - 1
            Dim TmpChar As Integer = Asc(Hex.Substring(ind, 1))
            If TmpChar >= 48 AndAlso TmpChar <= 57 Then
                'aus 0 wird g
                erg &= Chr(Asc(Hex.Substring(ind, 1)) + 55)
            ElseIf TmpChar >= 97 AndAlso TmpChar <= 102 Then
                'aus a wird q
                erg &= Chr(Asc(Hex.Substring(ind, 1)) + 16)
            ElseIf TmpChar >= 65 AndAlso TmpChar <= 70 Then
                'aus A wird Q
                erg &= Chr(Asc(Hex.Substring(ind, 1)) + 16)

            ElseIf TmpChar >= 103 AndAlso TmpChar <= 112 Then
                'aus g wird 0
                erg &= Chr(Asc(Hex.Substring(ind, 1)) - 55)
            ElseIf TmpChar >= 113 AndAlso TmpChar <= 118 Then
                'aus q wird a
                erg &= Chr(Asc(Hex.Substring(ind, 1)) - 16)
            ElseIf TmpChar >= 81 AndAlso TmpChar <= 86 Then
                'aus Q wird A
                erg &= Chr(Asc(Hex.Substring(ind, 1)) - 16)
            End If

        Next

        Return erg
    End Function
    ''' <summary>
    ''' Looks only at the first character. A transposed code always starts with g–v, while plain hex
    ''' starts with 0–9 or a–f. Upper case counts too.
    ''' </summary>
    Private Function IsHexTransponiert(Hex As String) As Boolean
        For ind As Integer = Asc("g") To Asc("v")
            If Hex.ToLower.Substring(0, 1).Contains(Chr(ind)) = True Then Return True


        Next

        Return False


    End Function

    ''' <summary>
    ''' Token is returned exactly as given in the last four characters, without changing its case.
    ''' </summary>
    Public Function DecodeShortURL(ShortURL As String, ByRef IP As String, ByRef Port As Long, ByRef Token As String, ByRef demo As Boolean) As Boolean
        '-------------------------------------------------
        'Decode Shortcode for validating connection data (Direct call)

        'IP: decoded ip will be written here (ByRef)
        'Port: decoded port will be written here (ByRef)
        'Token: decoded token will be written here (ByRef)

        '-------------------------------------------------

        'Check length
        If ShortURL.Length <> 16 Then Return False

        Try
            Dim ipCode As String = ShortURL.Substring(0, 8)
            Dim PortCode As String = ShortURL.Substring(8, 4)
            Token = ""
            Token = ShortURL.Substring(12, 4)

            ' demo is True exactly when the port part was transposed.
            If IsHexTransponiert(PortCode) = True Then
                'umwandeln
                PortCode = TransponiereHex(PortCode)
                demo = True
            Else
                demo = False
            End If


            'Port
            Port = 0
            ' Throws on a non-hex port part; the catch then resets all outputs.
            Port = Convert.ToInt32(PortCode, 16)

            'IP
            IP = ""
            For ind As Integer = 0 To 3
                ' Two hex digits per octet, most significant first: "c0a8010a" gives 192.168.1.10.
                Dim Okt As String = ipCode.Substring(ind * 2, 2)
                IP &= Convert.ToInt32(Okt, 16).ToString

                If ind < 3 Then IP &= "."

            Next

            Return True

        Catch ex As Exception
            ' Every ByRef output is reset so a failed decode never leaves partial values behind.
            Token = ""
            Port = 0
            IP = ""
            demo = False
            Return False

        End Try

    End Function

End Module
