
''' <summary>
''' Partners and load carriers through their dialogs' save paths, seen on the main window.
''' </summary>
Public Class PartnerTests

    ''' <summary>
    ''' Fills the partner dialog as a user would and presses OK; the refused case answers the message.
    ''' </summary>
    Private Shared Function SavePartner(ByVal Key As Integer, ByVal Kurzbez As String, ByVal Bez1 As String, Optional ByVal Inaktiv As Boolean = False) As Integer
        ' f is the default instance; it is closed at the end, so each call gets a fresh form.
        Dim f As frmTauschpartner = Palettenkonto_v3.My.MyProject.Forms.frmTauschpartner
        ' A fresh TP object starts unloaded when Key is 0, so OK saves a new partner; otherwise
        ' Load fills it for an edit.
        f.TP = New clsTauschpartnerWithGroup
        If Key <> 0 Then f.TP.Load(Key)
        f.Show()
        f.tbkurzbez.Text = Kurzbez
        f.tbbez1.Text = Bez1
        f.cb_inactive.Checked = Inaktiv
        ' The answerer closes any modal message OK raises, such as the refusal of an empty short
        ' name; a refused save leaves TP.key at 0, and that is what is returned.
        Using New DialogAnswerer(Function(d)
                                     d.Close()
                                     Return True
                                 End Function)
            f.btnok.PerformClick()
        End Using
        ' The key is read before Close, while the form still holds TP.
        Dim saved As Integer = f.TP.key
        f.Close()
        Return saved
    End Function

    Private Shared Function Names(ByVal grid As DataGridView) As String
        ' The short names are sorted and joined with commas, so asserts do not depend on grid
        ' order; an empty grid gives "".
        Return String.Join(",", grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("kurzbez").Value.ToString).OrderBy(Function(n) n))
    End Function

    <Fact>
    Public Sub Partners_NewEditFilterMainAndChain()
        Dim main As frmMain = OpenMain()
        ' An empty short name is refused where the dialog checks it.
        Assert.Equal(0, SavePartner(0, "", "Kunde Ost"))
        Dim kunde As Integer = SavePartner(0, "KUNDE", "Kunde Ost")
        Dim lieferant As Integer = SavePartner(0, "LIEF", "Lieferant Süd", True)
        Assert.NotEqual(0, kunde)
        ' Saving over an existing key returns that same key, so the dialog edits the partner
        ' instead of adding one.
        Assert.Equal(kunde, SavePartner(kunde, "KUNDE-O", "Kunde Ost"))
        main.RefreshAll(kunde)
        ' Only active partners by default.
        Assert.Equal("KUNDE-O", Names(main.grdTauschpartner))

        ' Indeterminate shows active and inactive partners, Unchecked only inactive ones, and the
        ' default only active ones.
        main.cb_tpstatus.CheckState = CheckState.Indeterminate
        Assert.Equal("KUNDE-O,LIEF", Names(main.grdTauschpartner))
        ' Inactive partners are greyed.
        Assert.Equal({Color.Empty, Color.Gray}, main.grdTauschpartner.Rows.Cast(Of DataGridViewRow).OrderBy(Function(r) r.Cells("kurzbez").Value.ToString).Select(Function(r) r.DefaultCellStyle.ForeColor).ToArray)
        main.cb_tpstatus.CheckState = CheckState.Unchecked
        Assert.Equal("LIEF", Names(main.grdTauschpartner))
        main.cb_tpstatus.CheckState = CheckState.Indeterminate
        main.tbFilterTP.Text = "kun"
        ' The grid is read only after Pump has run the message loop for 700 ms, giving the
        ' filter's handling time to reach the grid.
        Pump()
        Assert.Equal("KUNDE-O", Names(main.grdTauschpartner))
        ' The erase button clears the text filter; the status is still Indeterminate, so both
        ' partners return.
        main.btnerasetpfilter.PerformClick()
        Pump()
        Assert.Equal("KUNDE-O,LIEF", Names(main.grdTauschpartner))

        ' The selected partner becomes the main account, another one the chain partner.
        main.RefreshAll(kunde)
        ' The partner made current by RefreshAll(kunde) becomes the main account, and the button
        ' then shows its short name.
        main.btnmakemain.PerformClick()
        Assert.Equal(kunde, Database.mainkey(0))
        Assert.Equal("KUNDE-O", main.btnmakemain.Text)
        main.RefreshAll(lieferant)
        main.mnuchainadd.PerformClick()
        Assert.Equal(lieferant, Database.ChainKey)
        main.mnuchainerase.PerformClick()
        Assert.Equal(0, Database.ChainKey)
        main.btnerasemain.PerformClick()
        Assert.Equal(0, Database.mainkey(0))
    End Sub

    <Fact>
    Public Sub Carriers_NewEditAndFilter()
        Dim main As frmMain = OpenMain()
        ' The carrier dialog is filled without an answerer, because a valid entry is expected to
        ' raise no message.
        Dim f As frmLadungstraeger = Palettenkonto_v3.My.MyProject.Forms.frmLadungstraeger
        f.LT = New clsLadungstraegerWithGroup
        f.Show()
        f.tbkurzbez.Text = "EUR"
        f.tbbez1.Text = "Europalette"
        f.btnok.PerformClick()
        Dim eur As Integer = f.LT.key
        Assert.NotEqual(0, eur)
        ' The second carrier is saved directly instead of through the dialog; both are active.
        Dim box As New clsLadungstraegerWithGroup With {.kurzbez = "GIT", .bez1 = "Gitterbox"}
        box.Update()

        main.RefreshAll(0, eur)
        Assert.Equal("EUR,GIT", Names(main.grdLadungstraeger))
        main.tbFilterLT.Text = "gi"
        Pump()
        Assert.Equal("GIT", Names(main.grdLadungstraeger))
        main.btneraseltfilter.PerformClick()
        Pump()
        ' Unchecked shows only inactive carriers, and neither is inactive, so the list is empty;
        ' Checked brings both back.
        main.cb_ltstatus.CheckState = CheckState.Unchecked
        Assert.Equal("", Names(main.grdLadungstraeger))
        main.cb_ltstatus.CheckState = CheckState.Checked
        Assert.Equal("EUR,GIT", Names(main.grdLadungstraeger))
    End Sub

    <Fact>
    Public Sub Partner_Grouped_GroupFilterClosedInLight()
        Dim main As frmMain = OpenMain()
        Database.TPGruppen.Add("Nord", 0, True)
        ' The group must be written and reloaded before GetElementByName can return it with a
        ' database key.
        Assert.True(Database.TPGruppen.WriteToDB())
        Database.LoadGroups()
        Dim nord As Long = Database.TPGruppen.GetElementByName("Nord").Key
        Dim tp As New clsTauschpartnerWithGroup With {.kurzbez = "KUNDE", .bez1 = "Kunde"}
        tp.Groups.AddKey(nord)
        Assert.True(tp.Update())
        Dim loaded As New clsTauschpartnerWithGroup
        loaded.Load(tp.key)
        ' The key comes back as Long, so it is converted to Integer to compare with colInKey.
        Assert.Equal({CInt(nord)}, loaded.Groups.colInKey.ToArray)

        ' The light version shows its message and keeps all groups.
        main.SetDBStatus(True)
        Using New DialogAnswerer(Function(d)
                                     d.Close()
                                     Return True
                                 End Function)
            ' In this mode, choosing group index 1 raises a message, which the answerer closes,
            ' and the combo box falls back to index 0.
            main.cb_groupTP.SelectedIndex = 1
        End Using
        Assert.Equal(0, main.cb_groupTP.SelectedIndex)
    End Sub

    <Fact>
    Public Sub PostgreSQL_PartnersCarriersBooking_FillTheAccount()
        Dim main As frmMain = OpenMain()
        ' The window lets go of the SQLite database before Database is replaced by the PostgreSQL
        ' one.
        main.SetDBStatus(False)
        Dim name As String = ConnectNewPostgreSQL()
        Try
            main.SetDBStatus(True)
            ' Partners and carriers saved through the main window's Neu buttons.
            For Each n As String In {"A", "B", "EUR", "GIT"}
                Using New DialogAnswerer(Function(d)
                                             ' Modal forms without tbkurzbez get False and are
                                             ' left alone; only a partner or carrier dialog is
                                             ' filled and confirmed.
                                             Dim kurzbez As TextBox = d.Controls.Find("tbkurzbez", True).FirstOrDefault
                                             If IsNothing(kurzbez) Then Return False
                                             kurzbez.Text = n
                                             d.Controls.Find("tbbez1", True)(0).Text = n
                                             DirectCast(d.Controls.Find("btnok", True)(0), Button).PerformClick()
                                             Return True
                                         End Function)
                    ' One-letter names go through the partner dialog, longer ones through the
                    ' carrier dialog.
                    If n.Length = 1 Then main.btnTauschpartnerNew.PerformClick() Else main.btnLadungstraegerNew.PerformClick()
                End Using
            Next
            ' Sorting the keys in ascending order gives tp(0) and tp(1) fixed roles as main
            ' account and counterpart.
            Dim tp As Integer() = GetAllKeys(main.grdTauschpartner).OrderBy(Function(k) k).ToArray
            Dim lt As Integer() = GetAllKeys(main.grdLadungstraeger).OrderBy(Function(k) k).ToArray
            Assert.Equal(2, lt.Length)
            Dim beleg As New clsBuchung(tp(0), tp(1), Now, False)
            ' The movement carries 10 and 4, and the sum row's Saldo asserted below is their
            ' difference, 6.
            beleg.AddBewegung(0, lt(0), 10, 1, 4, 1, "")
            Assert.True(beleg.UpdateComplete())

            Database.mainkey = New List(Of Integer) From {tp(0)}
            main.RefreshAll(tp(1), lt(0))
            Assert.Equal(1, main.grdKonto.Rows.Count)
            ' The expected header is read from the language file that InitLanguage loaded.
            Assert.Equal(ml.getML("grdKontoColumnltinput"), main.grdKonto.Columns("Eingang").HeaderText)
            Assert.Equal(6, CInt(main.grdKontoSumme.Rows(0).Cells("Saldo").Value))
        Finally
            ' The window disconnects before DropPostgreSQL clears the pools and force-drops the
            ' database.
            main.SetDBStatus(False)
            DropPostgreSQL(name)
        End Try
    End Sub

    <Fact>
    Public Sub DocumentFolders_OfDeletedPartners_AreRemoved()
        ConnectNewSQLite()
        Dim tp As New clsTauschpartner With {.kurzbez = "A", .bez1 = "A"}
        tp.Update()
        ' A unique folder name keeps this test apart from earlier runs in the shared temp folder.
        Dim docs As String = IO.Path.Combine(Folder, "tpdocs" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(docs, tp.key.ToString))
        IO.Directory.CreateDirectory(IO.Path.Combine(docs, "999"))
        ' The folder named after the saved partner's key stays, and 999 is removed, since no
        ' partner in the fresh database has that key.
        Database.KillDocumentsOfType(docs, "tauschpartner", "key")
        Assert.True(IO.Directory.Exists(IO.Path.Combine(docs, tp.key.ToString)))
        Assert.False(IO.Directory.Exists(IO.Path.Combine(docs, "999")))
    End Sub
End Class
