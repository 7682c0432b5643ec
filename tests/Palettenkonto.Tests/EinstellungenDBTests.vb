Imports System.IO

''' <summary>
''' The database settings dialog's jobs through the dialog and clsEinstellungenDB, the user and
''' group collections, the trash and the archive functions.
''' </summary>
Public Class EinstellungenDBTests

    Private Shared Function NewPartner(ByVal Kurzbez As String) As Integer
        Dim tp As New clsTauschpartner With {.kurzbez = Kurzbez, .bez1 = Kurzbez}
        ' Asserts the save succeeded, so later steps never run with key 0.
        Assert.True(tp.Update())
        Return tp.key
    End Function

    Private Shared Function Loaded() As clsEinstellungenDB
        ' A new object loaded from the database: reading through it proves a value was stored, not
        ' just kept in memory.
        Dim s As New clsEinstellungenDB
        s.Load()
        Return s
    End Function

    ''' <summary>
    ''' The dialog as the main window's menu opens it, shown without the modal loop.
    ''' </summary>
    Private Shared Sub WithDialog(ByVal Job As Action(Of frmEinstellungenDB))
        ' Uses the default instance. Disposing it in Finally closes the dialog even when the job
        ' fails, and the next access builds a fresh form.
        Dim f As frmEinstellungenDB = Palettenkonto_v3.My.MyProject.Forms.frmEinstellungenDB
        f.Show()
        Try
            Job(f)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Settings_SavedAndReadBack()
        ConnectNewSQLite()
        Dim s As clsEinstellungenDB = Loaded()
        s.BuchungOhneZeit = True
        s.userfield_name(2) = "Lieferschein"
        s.Userfield_FillType(2) = clsEinstellungenDB.UserfieldFillTypes.Userlist
        s.DBPort = 9871
        s.colTransactionInfosForDoublecheck(0).Checked = True
        s.AutonumberField = s.colAutonumfields(clsEinstellungenDB.AutonumFields.belegnr)
        ' Each edit above marks the object changed, which UpdateAll then writes.
        Assert.True(s.Changed)
        s.UpdateAll()

        Dim r As clsEinstellungenDB = Loaded()
        Assert.True(r.BuchungOhneZeit)
        Assert.Equal("Lieferschein", r.userfield_name(2))
        ' The default property r(2) returns user field 2's fill type, the value set through
        ' Userfield_FillType.
        Assert.Equal(clsEinstellungenDB.UserfieldFillTypes.Userlist, r(2))
        Assert.Equal(9871, r.DBPort)
        Assert.True(r.colTransactionInfosForDoublecheck(0).Checked)
        ' The combo box of the dialog lists colAutonumfields and selects the very entry.
        Assert.Same(r.colAutonumfields(clsEinstellungenDB.AutonumFields.belegnr), r.AutonumberField)
    End Sub

    ''' <summary>
    ''' The list of a user field as OpenUserlist shows it, without the modal loop.
    ''' </summary>
    <Fact>
    Public Sub Userlist_EntryAddedAndSaved()
        ConnectNewSQLite()
        ' UserfieldNo picks the list of user field 2. Controls.Find searches nested controls by
        ' name.
        Dim f As New frmUserlist With {.UserfieldNo = 2}
        f.Show()
        ' The add button starts a new row, whose editing control receives the typed entry.
        DirectCast(f.Controls.Find("btnadduserlistdata", True)(0), Button).PerformClick()
        Dim grd As DataGridView = f.Controls.Find("grdUserlist", True)(0)
        grd.EditingControl.Text = "Gitterbox"
        grd.EndEdit()
        DirectCast(f.Controls.Find("btnok", True)(0), Button).PerformClick()
        ' Single also asserts that the list holds exactly one entry.
        Assert.Equal("Gitterbox", New clsUserlist(2).Data.Single.value)
    End Sub

    ''' <summary>
    ''' Take-over saves and reloads the same object; a check removed afterwards must be saved too.
    ''' </summary>
    <Fact>
    Public Sub Reload_ThenUncheck_IsSaved()
        ConnectNewSQLite()
        Dim s As clsEinstellungenDB = Loaded()
        s.colTransactionInfosForMandatory(1).Checked = True
        s.UpdateAll()
        s.Load()
        s.colTransactionInfosForMandatory(1).Checked = False
        s.UpdateAll()
        Assert.Equal("", Database.SettingsGetString("MandatoryFields"))
        ' Still 5 entries after Load and a second UpdateAll, so reloading rebuilt the collection
        ' rather than appending to it.
        Assert.Equal(5, s.colTransactionInfosForMandatory.Count)
    End Sub

    <Fact>
    Public Sub UserInGroup_WithLimitedRights_IsRefused()
        ConnectNewSQLite()
        Dim s As clsEinstellungenDB = Loaded()
        ' The group has only the edit right on partners. It gets a real key only when saved.
        Dim grp As New clsBenutzergruppe(0, "Lager", Nothing)
        grp.Rechtgruppe.rightGroupTauschpartner.rightEdit = True
        s.MyBenutzergruppe.BenutzerGruppe.Add(grp)
        Dim user As New clsBenutzer(0, "lager1", "geheim", grp.Rechtgruppe)
        s.MyBenutzer.Benutzer.add(user)
        s.Benutzersteuerung = True
        s.Adminkennwort = "chef123"
        ' The grouping dialog asks to save new users and groups first and reloads.
        s.UpdateAll()
        s.Load()
        Dim p As New clsParent2(grp.Key, RelationModes.GroupIsParent, s.RelUserGruppen)
        ' Before being added, the user is listed among the elements outside the group.
        Assert.Contains(p.OutElements, Function(el) el.Key = user.key)
        p.AddElement(user.key)
        s.UpdateAll()

        Dim r As clsEinstellungenDB = Loaded()
        Assert.Equal("chef123", r.Adminkennwort)
        Assert.Equal("Lager", New clsParent2(user.key, RelationModes.TypeIsParent, r.RelUserGruppen).InElements.Single.Name)
        ' The user saved as lager1 is found under LAGER1 with its password.
        Database.DBBenutzer = r.MyBenutzer.Benutzer.GetBenutzer("LAGER1", "geheim")
        ' The group grants editing partners, but neither deleting them nor access to the setup.
        Assert.True(CheckRight(rightGroups.rightGroupTauschpartner, rights.rightEdit, False))
        Assert.False(CheckRight(rightGroups.rightGroupTauschpartner, rights.rightKill, False))
        Assert.False(CheckRight(rightGroups.rightGroupSetup, rights.rightAccess, False))

        ' A removed group no longer holds the user.
        r.MyBenutzergruppe.KilledBenutzerGruppe.Add(r.MyBenutzergruppe.BenutzerGruppe.GetBenutzerGruppe(grp.Key))
        r.UpdateAll()
        Assert.Empty(New clsParent2(user.key, RelationModes.TypeIsParent, Loaded().RelUserGruppen).InElements)
    End Sub

    <Fact>
    Public Sub TrashedPartner_IsRestored()
        ConnectNewSQLite()
        Dim key As Integer = NewPartner("Alt")
        Dim trash As String = "SELECT key FROM tauschpartner WHERE killed = 1"
        ' True moves the partner to the trash and False takes it out again, as the two counts
        ' show.
        Assert.True(Database.killRecord("tauschpartner", New List(Of Integer) From {key}, True))
        Assert.Equal(1, Database.DBSpecial.GetDataset(trash, False).Tables("table").Rows.Count)
        Assert.True(Database.killRecord("tauschpartner", New List(Of Integer) From {key}, False))
        Assert.Equal(0, Database.DBSpecial.GetDataset(trash, False).Tables("table").Rows.Count)
    End Sub

    <Fact>
    Public Sub OldBookings_Archived_And_Compressed()
        Dim file As String = ConnectNewSQLite()
        Dim a As Integer = NewPartner("A"), b As Integer = NewPartner("B")
        Dim lt As New clsLadungstraeger With {.kurzbez = "EUR", .bez1 = "Europalette"}
        Assert.True(lt.Update())
        Database.AnfangsbestandSet(a, lt.key, 100)
        ' Three bookings fall in 2020, the last at 18:00 on 31 December, and one falls in 2023.
        ' The second runs from B to A.
        Dim booked As New List(Of clsBuchung) From {
            New clsBuchung(a, b, New Date(2020, 1, 10), False), New clsBuchung(b, a, New Date(2020, 2, 10), False),
            New clsBuchung(a, b, New Date(2020, 12, 31, 18, 0, 0), False), New clsBuchung(a, b, New Date(2023, 5, 1), False)}
        For i As Integer = 0 To booked.Count - 1
            ' The quantities run 10, 11, 12 and 13, each against 3.
            booked(i).AddBewegung(0, lt.key, 10 + i, 1, 3, 1, "")
            Assert.True(booked(i).UpdateKopf() And booked(i).UpdateBewegungen())
        Next
        Dim saldo = Function() Database.DBSpecial.GetDataset(mdlSQL.GetKontoSaldoSQL(a, b, lt.key, "", "", True), False).Tables("table").Rows(0)
        ' The balances before archiving, to compare with those after compressing.
        Dim before As DataRow = saldo()
        Dim koepfe = Function(sql As String) CInt(Database.DBSpecial.GetDataset("SELECT COUNT(*) FROM bewegungen_kopf" & sql, False).Tables("table").Rows(0)(0))
        Dim docs As String = Path.Combine(Path.GetDirectoryName(file), "docs" & a)
        Database.SystemSet("DocPath", docs)
        Directory.CreateDirectory(Path.Combine(docs, "transaction", booked(0).kopf_key.ToString))
        IO.File.WriteAllText(Path.Combine(docs, "transaction", booked(0).kopf_key.ToString, "beleg.txt"), "x")

        Dim folder As String = Path.Combine(Path.GetDirectoryName(file), "archiv" & a)
        Directory.CreateDirectory(folder)
        Using owner As New Form
            ' With the cut-off on 31 December 2020, the 18:00 booking of that day is archived too,
            ' which gives the 3 headers asserted below.
            Assert.True(ArchivateDatabase(folder, New Date(2020, 12, 31), owner))
            Assert.True(CopyTransactionDocuments(folder, New Date(2020, 12, 31), owner))
            Assert.True(CompressTransactions(New Date(2020, 12, 31), True, "Übertrag", owner))
        End Using

        Dim archive As New clsDBSQLite(Directory.GetFiles(folder, "*.db").Single)
        ' The archive file reports itself as an archive and refuses the delete.
        Assert.Equal("IsArchive", archive.TestConnection())
        Assert.Equal(3, archive.GetDataset("SELECT COUNT(*) FROM bewegungen_kopf").Tables("table").Rows(0)(0))
        Assert.False(archive.ExecuteNonQuery("DELETE FROM bewegungen_kopf"))
        Assert.True(IO.File.Exists(Path.Combine(folder, "transaction", booked(0).kopf_key.ToString, "beleg.txt")))

        ' One carried-forward booking at the end of the day replaces the three old ones.
        Assert.Equal(1, koepfe(" WHERE zeit < " & GetTimestamp(New Date(2021, 1, 1))))
        Assert.Equal(2, koepfe(""))
        Dim after As DataRow = saldo()
        For Each c As String In {"Eingang", "Ausgang", "Saldo", "Bestand"}
            ' Inflow, outflow, balance and stock are unchanged by compressing.
            Assert.Equal(CInt(before(c)), CInt(after(c)))
        Next
    End Sub

    ''' <summary>
    ''' Documents of erased bookings go only when they were copied into an archive: a ticked
    ''' documents box stays ticked, though disabled, when the archive is unticked again.
    ''' </summary>
    <Fact>
    Public Sub Erase_WithoutArchive_KeepsTheDocuments()
        Dim file As String = ConnectNewSQLite()
        Dim a As Integer = NewPartner("A"), b As Integer = NewPartner("B")
        Dim lt As New clsLadungstraeger With {.kurzbez = "EUR", .bez1 = "Europalette"}
        Assert.True(lt.Update())
        Dim old As New clsBuchung(a, b, New Date(2020, 1, 10), False)
        old.AddBewegung(0, lt.key, 10, 1, 3, 1, "")
        Assert.True(old.UpdateComplete())
        Dim docs As String = Path.Combine(Path.GetDirectoryName(file), "docs" & a)
        Database.SystemSet("DocPath", docs)
        Dim beleg As String = Path.Combine(docs, "transaction", old.kopf_key.ToString, "beleg.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(beleg))
        IO.File.WriteAllText(beleg, "x")

        WithDialog(Sub(f)
                       ' Ticking archive, then documents, then unticking archive leaves the
                       ' documents box ticked while no archive is made.
                       f.cb_makearchive.Checked = True
                       f.cb_savedocuments.Checked = True
                       f.cb_makearchive.Checked = False
                       f.dtparchdate.Value = New Date(2020, 12, 31)
                       Assert.True(f.EraseTransactions())
                   End Sub)
        Assert.Equal(0, CInt(Database.DBSpecial.GetDataset("SELECT COUNT(*) FROM bewegungen_kopf WHERE key = " & old.kopf_key, False).Tables("table").Rows(0)(0)))
        ' The booking is erased, but its document stays on disk.
        Assert.True(IO.File.Exists(beleg))
    End Sub

    ''' <summary>
    ''' Mono validates every field on closing: an untouched dialog closes without the question
    ''' about lost changes, and OK saves no address or port nobody typed.
    ''' </summary>
    <Fact>
    Public Sub UntouchedDialog_ClosesWithoutQuestion_AndSavesNothing()
        ConnectNewSQLite()
        Dim asked As Boolean = False
        Using New DialogAnswerer(Function(d)
                                     ' Any dialog shown while either instance of the dialog runs
                                     ' sets asked.
                                     asked = True
                                     d.Close()
                                     Return True
                                 End Function)
            WithDialog(Sub(f) f.btnexit.PerformClick())
            WithDialog(Sub(f) f.btnok.PerformClick())
        End Using
        Assert.False(asked)
        Database.LoadSystemSettings()
        ' After OK on the untouched dialog, no address or port appears in the reloaded settings.
        Assert.Equal("", Database.SettingsGetString("DBIP2"))
        Assert.Equal(0, Database.SettingsGetInt("DBPort"))
    End Sub

    <Fact>
    Public Sub IntervalLabel_FollowsTheTrackBar()
        ConnectNewSQLite()
        WithDialog(Sub(f)
                       f.tbDBIntervall.Value = f.tbDBIntervall.Maximum
                       ' At the track bar's maximum, the label shows that maximum as text.
                       Assert.Equal(f.tbDBIntervall.Maximum.ToString, f.lblDBIntervallInfo.Text)
                   End Sub)
    End Sub

    ''' <summary>
    ''' Under Mono a label lower than its text draws nothing.
    ''' </summary>
    <Fact>
    Public Sub Labels_AreHighEnoughForTheirText()
        ConnectNewSQLite()
        WithDialog(Sub(f)
                       Dim all As New List(Of Control) From {f}
                       Dim i As Integer = 0
                       ' The list grows as it is walked, so every nested control is reached in
                       ' breadth-first order.
                       Do While i < all.Count
                           all.AddRange(all(i).Controls.Cast(Of Control))
                           i += 1
                       Loop
                       ' Names every label whose height is below its preferred height, so a
                       ' failure lists them.
                       Assert.Empty(all.OfType(Of Label).Where(Function(l) l.Height < l.PreferredHeight).Select(Function(l) l.Name))
                   End Sub)
    End Sub

    ''' <summary>
    ''' A deleted group lets its members go, so ticking a right of another group, which merges
    ''' the rights of every grouped user, finds no missing group.
    ''' </summary>
    <Fact>
    Public Sub DeletedGroup_LetsItsMembersGo()
        ConnectNewSQLite()
        Dim s As clsEinstellungenDB = Loaded()
        s.MyBenutzergruppe.BenutzerGruppe.Add(New clsBenutzergruppe(0, "Lager", Nothing))
        s.MyBenutzergruppe.BenutzerGruppe.Add(New clsBenutzergruppe(0, "Buero", Nothing))
        Dim user As New clsBenutzer(0, "lager1", "geheim")
        s.MyBenutzer.Benutzer.add(user)
        s.UpdateAll()
        s.Load()
        Dim lager As clsBenutzergruppe = s.MyBenutzergruppe.BenutzerGruppe.List.Single(Function(g) g.Groupname = "Lager")
        ' Puts the user into Lager only. Buero has no members.
        Call New clsParent2(lager.Key, RelationModes.GroupIsParent, s.RelUserGruppen).AddElement(user.key)
        s.UpdateAll()

        WithDialog(Sub(f)
                       f.tabSetup.SelectedTab = f._setupUser
                       f.tabUserGroups.SelectedTab = f._tabuggroup
                       ' Selects Lager's node, found by its key as node name, for the delete
                       ' button.
                       f.tvGruppen.SelectedNode = f.tvGruppen.Nodes(lager.Key.ToString)
                       ' Behind the licence the dialog enables the group tab and, for a selected
                       ' group, its delete button.
                       f.tabUserGroups.Enabled = True
                       f.btnkillusergroup.Enabled = True
                       f.btnkillusergroup.PerformClick()
                       ' After the delete, only Buero's node is left.
                       Dim buero As TreeNode = f.tvGruppen.Nodes.Cast(Of TreeNode).Single
                       ' Ticks the first right under Buero. This merges the rights of every
                       ' grouped user.
                       buero.Nodes.Cast(Of TreeNode).First(Function(n) n.Name.StartsWith("rightGroup")).Nodes(0).Checked = True
                       ' The dialog's working copy no longer lists the user in any group.
                       Assert.Empty(New clsParent2(user.key, RelationModes.TypeIsParent, f.tmpEinstellungen.RelUserGruppen).InElements)
                   End Sub)
    End Sub

    <Fact>
    Public Sub FillFromSelection_CompletesTheBookingsUserfield()
        ConnectNewSQLite()
        Dim s As clsEinstellungenDB = Loaded()
        s.userfield_active(1) = True
        s(1) = clsEinstellungenDB.UserfieldFillTypes.Userlist
        s.Userfield_FillFromSelection(1) = True
        s.UpdateAll()
        ' Reloads the system settings so the booking form reads the new user-field setup.
        Database.LoadSystemSettings()
        Dim f As frmBuchung = Palettenkonto_v3.My.MyProject.Forms.frmBuchung
        f.buchung(0) = New clsBuchung(NewPartner("A"), NewPartner("B"), Now, False)
        f.Show()
        Pump()
        Try
            ' User field 1, filled from its list and completing from the selection, takes its
            ' suggestions from the list items and appends them.
            Assert.Equal(AutoCompleteSource.ListItems, f.cbuserfield1.AutoCompleteSource)
            Assert.Equal(AutoCompleteMode.Append, f.cbuserfield1.AutoCompleteMode)
        Finally
            f.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A mobile device without a usable address is refused before it is saved.
    ''' </summary>
    <Fact>
    Public Sub MobileDevice_WithoutAddress_IsNotSaved()
        ConnectNewSQLite()
        Dim s As clsEinstellungenDB = Loaded()
        ' A mobile user exists, but no device address is entered.
        s.MyBenutzer.Benutzer.add(New clsBenutzer(0, "fahrer", "geheim"))
        s.UpdateAll()
        Using New DialogAnswerer(Function(d)
                                     d.Close()
                                     Return True
                                 End Function)
            WithDialog(Sub(f)
                           f.tabSetup.SelectedTab = f._setupMobile
                           f.cb_mobileuser.SelectedIndex = 0
                           f.btnaddmobile.PerformClick()
                       End Sub)
        End Using
        ' The refused device was never saved.
        Assert.Empty(Database.MobilConLoadAll)
    End Sub

End Class
