Imports System.IO

''' <summary>
''' Bookings through frmBuchung's and mdlMobile's own save paths and the balances they leave.
''' </summary>
Public Class BuchungTests

    Private Shared Function NewPartner(ByVal Kurzbez As String) As Integer
        Dim tp As New clsTauschpartner With {.kurzbez = Kurzbez, .bez1 = Kurzbez}
        tp.Update()
        Return tp.key
    End Function

    ''' <summary>
    ''' The stock of the main account against a partner for one carrier, as the sum grid shows it.
    ''' </summary>
    Private Shared Function Bestand(ByVal Main As Integer, ByVal Partner As Integer, ByVal Lt As Integer, Optional ByVal Column As String = "Bestand") As Integer
        Dim dt As DataTable = Database.DBSpecial.GetDataset(mdlSQL.GetKontoSaldoSQL(Main, Partner, Lt, "", "", True), False).Tables("table")
        Return dt.Rows(0)(Column)
    End Function

    Private Shared Function CountKoepfe() As Integer
        Return Database.DBSpecial.GetDataset("SELECT COUNT(*) FROM bewegungen_kopf", False).Tables("table").Rows(0)(0)
    End Function

    ''' <summary>
    ''' frmBuchung as the main window opens it, saved with its OK button; Edit types into each page.
    ''' </summary>
    Private Shared Function Book(ByVal b0 As clsBuchung, Optional ByVal b1 As clsBuchung = Nothing, Optional ByVal Edit As Action(Of frmBuchung) = Nothing) As Boolean
        ' Takes the project's default frmBuchung instance, the one the main window opens, so the
        ' pages set here are the ones its OK handler saves.
        Dim f As frmBuchung = Palettenkonto_v3.My.MyProject.Forms.frmBuchung
        f.buchung(0) = b0
        ' Leaving buchung(1) as Nothing makes a single-page booking; no chain step and no second
        ' Edit call follow.
        f.buchung(1) = b1
        f.Show()
        Application.DoEvents()
        If Not IsNothing(Edit) Then Edit(f)
        ' With a second booking, the chain button moves to its page before saving. Edit therefore
        ' runs once per page, and callers tell the pages apart by f.page.
        If Not IsNothing(b1) Then f.btnchainforward.PerformClick()
        If Not IsNothing(Edit) AndAlso Not IsNothing(b1) Then Edit(f)
        f.btnok2.PerformClick()
        ' BuchungDone is read before Close. It is what tells a refused save, which writes nothing,
        ' from a booked one.
        Dim done As Boolean = f.BuchungDone
        f.Close()
        Return done
    End Function

    <Fact>
    Public Sub Booking_Chain_Edit_Validate_Unlock()
        Dim main As frmMain = OpenMain()
        Dim a As Integer = NewPartner("A"), b As Integer = NewPartner("B"), c As Integer = NewPartner("C")
        Dim lt As New clsLadungstraeger With {.kurzbez = "EUR", .bez1 = "Europalette"}
        lt.Update()
        ' Partner A gets an opening stock of 100 on this carrier. Every Bestand asserted against B
        ' and C below is built on it.
        Database.AnfangsbestandSet(a, lt.key, 100)
        ' Makes A the main account, so the main window's grids show A's side of each booking.
        Database.mainkey = New List(Of Integer) From {a}

        ' A booking with no quantity is not saved.
        Assert.False(Book(New clsBuchung(a, b, Now, False)))
        ' The refused empty booking leaves no header behind.
        Assert.Equal(0, CountKoepfe())

        Dim first As New clsBuchung(a, b, Now, False)
        first.AddBewegung(0, lt.key, 10, 1, 4, 1, "")
        Assert.True(Book(first))
        ' The opening 100, plus the first booking's 10, minus its 4, gives 106.
        Assert.Equal(106, Bestand(a, b, lt.key))

        ' The chained booking goes back with the quantities swapped.
        Dim chained As New clsBuchung(a, b, Now, False)
        chained.AddBewegung(0, lt.key, 5, 1, 0, 1, "")
        ' The second page is A against C. Saving both pages writes two headers, so the count
        ' reaches 3 together with the first booking.
        Assert.True(Book(chained, New clsBuchung(a, c, Now, False)))
        Assert.Equal(3, CountKoepfe())
        ' The chained first page adds its 5 to the 106 against B, giving 111.
        Assert.Equal(111, Bestand(a, b, lt.key))
        ' Against C the same 5 goes the other way from A's opening 100, leaving 95.
        Assert.Equal(95, Bestand(a, c, lt.key))

        ' Edit the first booking from the account grid.
        main.RefreshAll(b, lt.key)
        ' Against B, the grid holds the first booking and the chained booking's first page.
        Assert.Equal(2, main.grdKonto.Rows.Count)
        ' Passing the movement key selects that row, which is the row the edit menu opens.
        main.RefreshAll(b, lt.key, Nothing, first.bewegungen(0).bewegung_key)
        Using New DialogAnswerer(Function(d)
                                     Dim fb As frmBuchung = TryCast(d, frmBuchung)
                                     If IsNothing(fb) Then Return False
                                     ' The first booking had 10 and 4. Setting its tp2_lt to 9
                                     ' takes 5 off the balance, so the 111 drops back to 106.
                                     fb.buchung(0).bewegungen(0).tp2_lt = 9
                                     fb.btnok2.PerformClick()
                                     Return True
                                 End Function)
            main.mnubewedit.PerformClick()
        End Using
        Assert.Equal(106, Bestand(a, b, lt.key))

        ' Validate and un-validate the selected rows.
        Dim keys As List(Of Integer) = GetAllKeys(main.grdKonto, "key")
        main.RefreshAll(b, lt.key, keys)
        Using New DialogAnswerer(Function(d)
                                     Dim fv As frmValidate = TryCast(d, frmValidate)
                                     If IsNothing(fv) Then Return False
                                     fv.tbbemerkung.Text = "geprüft"
                                     fv.btnok.PerformClick()
                                     Return True
                                 End Function)
            main.mnubewvalidateadd.PerformClick()
        End Using
        Dim valid As String = "SELECT COUNT(*) FROM bewegungen WHERE valid_key > 0"
        ' Both movements against B now carry a validation key. After SelectAll, the remove item
        ' clears both again.
        Assert.Equal(2, Database.DBSpecial.GetDataset(valid, False).Tables("table").Rows(0)(0))
        main.grdKonto.SelectAll()
        main.mnubewvalidateremove.PerformClick()
        Assert.Equal(0, Database.DBSpecial.GetDataset(valid, False).Tables("table").Rows(0)(0))

        ' Unlock a booking left locked.
        Database.LockRecord("bewegungen_kopf", New List(Of Integer) From {first.kopf_key}, True)
        main.RefreshAll(b, lt.key, keys)
        ' Points the context menu's Tag at the account grid, the grid the unlock item is to act on
        ' here.
        main.cmnu_grid2.Tag = main.grdKonto
        main.mnuunlock.PerformClick()
        Dim check As New clsBuchung
        ' Loads the header afresh from the database, so the lock flag checked is the stored one.
        check.Load(first.kopf_key)
        Assert.False(check.lock)
    End Sub

    <Fact>
    Public Sub Booking_PickedDateTime_And_ChainHeaders_AreSaved()
        OpenMain()
        Dim a As Integer = NewPartner("A"), b As Integer = NewPartner("B"), c As Integer = NewPartner("C")
        Dim lt As New clsLadungstraeger With {.kurzbez = "EUR", .bez1 = "Europalette"}
        lt.Update()
        Dim first As New clsBuchung(a, b, Now, False), second As New clsBuchung(a, c, Now, False)
        first.AddBewegung(0, lt.key, 5, 1, 0, 1, "")
        ' Date and time picked on the first page, each page's own header typed in.
        Assert.True(Book(first, second, Sub(f)
                                             If f.page = 0 Then
                                                 ' The date is taken from here, while the hour and
                                                 ' minute come from dtpzeit. The saved zeit must
                                                 ' therefore read 10 December 2026, 9:30.
                                                 f.dtpdatum.Value = New Date(2026, 12, 10, f.dtpdatum.Value.Hour, f.dtpdatum.Value.Minute, 0)
                                                 f.dtpzeit.Value = f.dtpzeit.Value.Date.AddHours(9).AddMinutes(30)
                                             End If
                                             ' Page 0 gets B0 and T0, page 1 gets B1 and T1. Read
                                             ' back in key order, they give B0T0 and B1T1 only if
                                             ' each page keeps its own header.
                                             f.tbbelegnr.Text = "B" & f.page
                                             f.tbtext.Text = "T" & f.page
                                         End Sub))
        Dim koepfe As DataTable = Database.DBSpecial.GetDataset("SELECT key, belegnr, text FROM bewegungen_kopf ORDER BY key", False).Tables("table")
        Assert.Equal({"B0T0", "B1T1"}, koepfe.Rows.Cast(Of DataRow).Select(Function(r) r("belegnr") & r("text")).ToArray)
        Dim saved As New clsBuchung
        saved.Load(koepfe.Rows(0)("key"))
        Assert.Equal(New Date(2026, 12, 10, 9, 30, 0), saved.zeit)
    End Sub

    <Fact>
    Public Sub BookingForm_ShowsEveryFieldButtonAndTheGrid()
        OpenMain()
        ' Turns user field 1 on, so cbuserfield1 is shown and laid out with the rest.
        Database.SystemSet("userfield1_active", "1")
        Dim f As frmBuchung = Palettenkonto_v3.My.MyProject.Forms.frmBuchung
        f.buchung(0) = New clsBuchung(NewPartner("A"), NewPartner("B"), Now, False)
        f.Show()
        Application.DoEvents()
        ' Each control lies wholly inside every panel and box around it, so none is cut off.
        For Each c As Control In {f.dtpdatum, f.dtpzeit, f.tbbelegnr, f.tbtext, f.cbuserfield1, f.grdBuchung, f.cb_ltstatus, f.btnok2, f.btnexit}
            Dim r As Rectangle = c.Bounds
            Dim p As Control = c.Parent
            ' Walks up from each control to the form, moving its rectangle into each parent's
            ' coordinates. For example, a box at (5,5) inside a panel at (10,20) is next checked
            ' at (15,25) against the panel's parent.
            Do Until p Is f
                Assert.True(p.ClientRectangle.Contains(r), c.Name & " cut off by " & p.Name)
                r.Offset(p.Location)
                p = p.Parent
            Loop
        Next
        f.Close()
    End Sub

    ''' <summary>
    ''' Types a value into a cell of the main window's sum grid as a user would.
    ''' </summary>
    Private Shared Sub TypeSum(ByVal main As frmMain, ByVal Column As String, ByVal Value As String)
        ' Makes the cell current, types through the editing control and ends the edit. The value
        ' is committed as a user's edit rather than written straight into the cell.
        With main.grdKontoSumme
            .CurrentCell = .Rows(0).Cells(Column)
            .EditingControl.Text = Value
            .EndEdit()
        End With
    End Sub

    <Fact>
    Public Sub Stock_OpeningAndMinimum_ShowTheAlarm()
        Dim main As frmMain = OpenMain()
        Dim a As Integer = NewPartner("A"), b As Integer = NewPartner("B")
        Dim lt As New clsLadungstraeger With {.kurzbez = "EUR", .bez1 = "Europalette"}
        lt.Update()
        Dim git As New clsLadungstraeger With {.kurzbez = "GIT", .bez1 = "Gitterbox"}
        git.Update()
        Dim first As New clsBuchung(a, b, Now, False)
        first.AddBewegung(0, lt.key, 10, 1, 4, 1, "")
        ' The second carrier, GIT, gets 3 and 0 and no opening stock.
        first.AddBewegung(0, git.key, 3, 1, 0, 1, "")
        Assert.True(Book(first))
        Database.mainkey = New List(Of Integer) From {a}
        main.RefreshAll(b, lt.key)
        ' The stock is kept against all partners.
        main.grdTauschpartner.SelectAll()
        main.grdLadungstraeger.SelectAll()
        ' Pump lets the selection handlers refresh the sum grid before it is read.
        Pump()
        ' A carrier without opening stock has its balance as stock.
        Assert.Equal(3, CInt(main.grdKontoSumme.Rows(1).Cells("Bestand").Value))

        ' The stock typed in is the balance; the opening stock is worked back from it.
        TypeSum(main, "Bestand", "50")
        ' After typing 50, the stored figures reproduce a stock of exactly 50.
        Assert.Equal(50, Bestand(a, b, lt.key))
        TypeSum(main, "minvalue", "60")
        ' A minimum of 60 above the stock of 50 colours the stock cell red.
        Assert.Equal(Color.Red, main.grdKontoSumme.Rows(0).Cells("Bestand").Style.BackColor)
        ' Mono's grid keeps its horizontal scroll when emptied on disconnect and cannot paint then.
        main.grdKontoSumme.CurrentCell = main.grdKontoSumme(0, 0)
    End Sub

    <Fact>
    Public Sub Reminder_OnALaterDate_IsNotYetDue()
        ConnectNewSQLite()
        ' As EditWiedervorlage opens it, behind the licence check.
        Dim f As frmWiedervorlageEdit = Palettenkonto_v3.My.MyProject.Forms.frmWiedervorlageEdit
        f.wv = New clsWiedervorlage
        ' Loads reminder 7, the one edited and then read back below.
        f.wv.Load(7)
        f.Show()
        f.dtp_wvdatum.Value = Today.AddDays(3)
        f.btnok.PerformClick()
        Database.RefreshCountWV()
        ' With the date three days ahead, the due count stays 0.
        Assert.Equal(0, Database.CountWiedervorlage)
        Dim saved As New clsWiedervorlage
        saved.Load(7)
        Assert.Equal(Today.AddDays(3), saved.wvdatum)
    End Sub

    <Fact>
    Public Sub MobileBookings_AreImportedWithPhotos()
        Dim main As frmMain = OpenMain()
        Dim a As Integer = NewPartner("A"), b As Integer = NewPartner("B")
        Dim lt As New clsLadungstraeger With {.kurzbez = "EUR", .bez1 = "Europalette"}
        lt.Update()
        ' A fresh GUID-named folder means only photos written by this import can pass the
        ' File.Exists checks.
        Dim docs As String = Path.Combine(Folder, "docs" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(docs)
        Database.SystemSet("DocPath", docs)

        ' The mobile server writes its bookings into the mobil_* tables.
        Dim photo As String
        Using bmp As New Bitmap(40, 30), ms As New MemoryStream
            bmp.Save(ms, Imaging.ImageFormat.Jpeg)
            ' The base64 text of a real 40 by 30 JPEG stands in the photo column.
            photo = Convert.ToBase64String(ms.ToArray)
        End Using
        ' Writes one pending mobile booking under key k and session S1: a header from A to B, one
        ' movement with tp1_lt 0 and tp2_lt 7, and one photo.
        Dim AddMobile As Action(Of Integer, String) = Sub(k, Foto)
            Dim p As New Dictionary(Of String, Object) From {{"@k", k}, {"@tp1", a}, {"@tp2", b}, {"@lt", lt.key}, {"@photo", Foto}}
            Database.DBSpecial.ExecuteNonQuery("INSERT INTO mobil_bewegungen_kopf (key, session_id, belegnr, text, zeit, tp1_key, tp2_key, create_user, create_time, userfield1, userfield2, userfield3, signatur, signaturname) " &
                                               "VALUES (@k, 'S1', 'M' || @k, 'mobil', '2026-12-01 10:00:00', @tp1, @tp2, 'fahrer', '2026-12-01 10:05:00', '', '', '', '', '')", -1, False, False, p)
            Database.DBSpecial.ExecuteNonQuery("INSERT INTO mobil_bewegungen (bewegungen_kopf_key, session_id, lt_key, tp1_lt, tp2_lt, bemerkung) VALUES (@k, 'S1', @lt, 0, 7, '')", -1, False, False, p)
            Database.DBSpecial.ExecuteNonQuery("INSERT INTO mobil_photos (bewegungen_kopf_key, session_id, photo) VALUES (@k, 'S1', @photo)", -1, False, False, p)
        End Sub
        ' Runs the main window's mobile import, closing any dialog it raises.
        Dim ImportMobile As Action = Sub()
            Using New DialogAnswerer(Function(d)
                                         d.Close()
                                         Return True
                                     End Function)
                main.MnumobileimportToolStripMenuItem.PerformClick()
            End Using
        End Sub
        AddMobile(1, photo)
        AddMobile(2, photo)
        Database.RefreshCountMobileBuchungen()
        ' The count is refreshed from the mobil_* tables and finds both bookings.
        Assert.Equal(2, Database.CountMobileBuchungen)

        ImportMobile()
        Assert.Equal(0, Database.CountMobileBuchungen)
        Dim koepfe As DataTable = Database.DBSpecial.GetDataset("SELECT key, create_user FROM bewegungen_kopf ORDER BY key", False).Tables("table")
        Assert.Equal(2, koepfe.Rows.Count)
        ' The imported header keeps the driver's user name with " (Mobil)" appended.
        Assert.Equal("fahrer (Mobil)", koepfe.Rows(0)("create_user"))
        ' Two bookings of 0 and 7 each give a plain balance of -14.
        Assert.Equal(-14, Bestand(a, b, lt.key, "Saldo"))
        For Each r As DataRow In koepfe.Rows
            ' Each photo lands as photo_<key>_01.jpg under transaction/<key> in the document path.
            Assert.True(File.Exists(Path.Combine(docs, "transaction", r("key").ToString, "photo_" & r("key").ToString & "_01.jpg")))
        Next

        ' A photo cut off in transfer undoes the whole run; the mobile booking stays for the next one.
        AddMobile(3, photo.Substring(0, 10))
        ImportMobile()
        ' The truncated booking is still pending, and no header was added: the count stays 2.
        Assert.Equal(1, Database.CountMobileBuchungen)
        Assert.Equal(2, CountKoepfe())
    End Sub
End Class
