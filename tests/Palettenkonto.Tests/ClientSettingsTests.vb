Imports System.IO

''' <summary>
''' The settings of this workstation, AutoSort's QR codes and the document browser.
''' </summary>
Public Class ClientSettingsTests

    <Fact>
    Public Sub ClientSettings_SurviveRestart()
        ' UpdateAll rewrites the first line of the language file, so it works on a copy.
        Directory.CreateDirectory(Folder)
        Dim langFile As String = Path.Combine(Folder, "Language.txt")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Language.txt"), langFile, True)
        ml.setFile(langFile, True)
        Dim s As New clsEinstellungenCLient
        s.Load()
        ' Writing back the values shown (as Mono's bindings do on validating) is no change.
        s.IsDBTypeSQLite = True
        s.GSexe = s.GSexe
        Assert.False(s.Changed)
        s.DBautoconnect = True
        s.DoubleClickSelectsMainkey = True
        s.IsDBTypePostgreSQL = True
        s.standardTBeleg = "/rep/Tauschbeleg.frx"
        s.standardQRCodeBeleg = "/rep/QR-Code.frx"
        s.analyspath = "/rep"
        s.GSexe = "/usr/bin/gs"
        s.Language = "English"
        s.UpdateAll()

        ' The next start reads the stored settings and the language file again.
        Palettenkonto_v3.My.MySettings.Default.Reload()
        ml.setFile(langFile, True)
        Dim t As New clsEinstellungenCLient
        t.Load()
        Assert.True(t.DBautoconnect And t.DoubleClickSelectsMainkey)
        Assert.Equal({"/rep/Tauschbeleg.frx", "/rep/QR-Code.frx", "/rep", "/usr/bin/gs", "English"}, {t.standardTBeleg, t.standardQRCodeBeleg, t.analyspath, t.GSexe, t.Language})
        ' PostgreSQL is stored, but the light licence keeps SQLite.
        Assert.Equal(CStr(clsDatenbank.DBTypes.PostgreSQL), Palettenkonto_v3.My.MySettings.Default.DBType)
        Assert.True(t.IsDBTypeSQLite)
        Assert.False(t.Licence.Valid)

        t.DBautoconnect = False
        t.DoubleClickSelectsMainkey = False
        t.UpdateAll()
        InitLanguage()
    End Sub

    ''' <summary>
    ''' A one-page PDF holding a QR code, made with Ghostscript from a JPEG.
    ''' </summary>
    Private Shared Function Scan(ByVal Name As String, ByVal QRText As String) As String
        Dim jpg As String = Path.Combine(Folder, Name & ".jpg")
        GetQRCode(QRText).Save(jpg, Drawing.Imaging.ImageFormat.Jpeg)
        Dim pdf As String = Path.Combine(Folder, Name & ".pdf")
        Process.Start(New ProcessStartInfo("gs", "-q -dNOPAUSE -dBATCH -sDEVICE=pdfwrite -sOutputFile=" & pdf & " --permit-file-read=" & Folder & "/ viewjpeg.ps -c ""(" & jpg & ") << /PageSize 2 index viewJPEGgetsize 2 array astore >> setpagedevice viewJPEG""") With {.UseShellExecute = False}).WaitForExit()
        Return pdf
    End Function

    <Fact>
    Public Sub AutoSort_FilesBookingQrPdf_IntoItsDocumentFolder()
        ConnectNewSQLite()
        Dim docs As String = Path.Combine(Folder, "docs")
        Directory.CreateDirectory(docs)
        Database.SystemSet("DocPath", docs)
        Dim a As New clsTauschpartner With {.kurzbez = "A", .bez1 = "A"}
        a.Update()
        Dim b As New clsTauschpartner With {.kurzbez = "B", .bez1 = "B"}
        b.Update()
        Dim buchung As New clsBuchung(a.key, b.key, Now, False)
        buchung.UpdateKopf()
        ' The code as the document browser makes it; a code with another creation time is refused.
        Dim qr As String = "&key=" & buchung.kopf_key & "&ct=" & GetTimestamp(buchung.create_time)
        Dim good As String = Scan("good", qr)
        Dim wrong As String = Scan("wrong", qr & "1")

        Palettenkonto_v3.My.MySettings.Default.GSexe = "/usr/bin/gs"
        Dim f As New frmAutoSort
        f.Show()
        For Each pdf As String In {good, wrong}
            f.lv_jobs.Items.Add(New ListViewItem(pdf) With {.Tag = pdf})
        Next
        f.btnsortstartend.PerformClick()
        Assert.True(File.Exists(Path.Combine(docs, "transaction", buchung.kopf_key.ToString, "good.pdf")), f.tb_log.Text)
        Assert.True(File.Exists(wrong))
        Assert.Equal(1, f.lv_jobs.Items.Count)
        f.Close()

        Dim d As New frmDocBrowser With {.DocType = EnumDoctype.bewegungen, .DocKey = buchung.kopf_key}
        d.Show()
        Application.DoEvents()
        Assert.Equal({"good.pdf"}, d.lst_docs.Items.Cast(Of String))
        d.Close()
    End Sub
End Class
