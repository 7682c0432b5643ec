''' <summary>
''' The shared rules of Allgemein and mdlDatenbank.
''' </summary>
Public Class AllgemeinTests

    <Fact>
    Public Sub CheckRight_AdminUserAndCombinedFlags()
        ' The SystemSet, user and right changes below act on the database this call connects,
        ' which starts without user control.
        ConnectNewSQLite()
        ' Without user control everybody may do everything.
        Database.DBBenutzer = New clsBenutzer(5, "hans")
        ' With user control off, a user whose group has no rights set still passes the check.
        Assert.True(CheckRight(rightGroups.rightGroupTauschpartner, rights.rightKill, False))

        Database.SystemSet("benutzersteuerung", "1")
        ' Once benutzersteuerung is "1", the answer comes from the user's right group, and a new
        ' user has no rightKill there.
        Assert.False(CheckRight(rightGroups.rightGroupTauschpartner, rights.rightKill, False))
        Database.DBBenutzer.Rechtgruppe.rightGroupTauschpartner.rightKill = True
        Assert.True(CheckRight(rightGroups.rightGroupTauschpartner, rights.rightKill, False))
        ' The combined flags are rights of their own, not the sum of the single ones.
        Assert.False(CheckRight(rightGroups.rightGroupTransaction, rights.rightEditKill, False))
        Database.DBBenutzer.Rechtgruppe.rightGroupTransaction.rightEditKill = True
        Assert.True(CheckRight(rightGroups.rightGroupTransaction, rights.rightEditKill, False))
        Database.DBBenutzer.Rechtgruppe.rightGroupStock.rightEditCreate = True
        Assert.True(CheckRight(rightGroups.rightGroupStock, rights.rightEditCreate, False))
        ' Setting rightEditCreate does not grant rightAccess in the same group.
        Assert.False(CheckRight(rightGroups.rightGroupStock, rights.rightAccess, False))
        ' A right the group does not have is refused.
        Assert.False(CheckRight(rightGroups.rightGroupStock, rights.rightKill, False))

        ' The test expects a user with key 0 named Admin to pass while user control is still on,
        ' even for a right no group here has.
        Database.DBBenutzer = New clsBenutzer(0, "Admin")
        Assert.True(CheckRight(rightGroups.rightGroupStock, rights.rightKill, False))
    End Sub

    <Fact>
    Public Sub Rights_SurviveTheDatabase()
        ConnectNewSQLite()
        Dim user As New clsBenutzer(0, "erna", "geheim")
        user.Rechtgruppe.rightGroupAnalysis.rightEditCreate = True
        Assert.True(user.Update())
        Dim users As New clsCOLBenutzer
        users.Load()
        ' Looking up "ERNA" finds the user saved as "erna", so the name match ignores case, while
        ' the password must match exactly.
        Dim loaded As clsBenutzer = users.GetBenutzer("ERNA", "geheim")
        Assert.NotNull(loaded)
        Assert.True(loaded.Rechtgruppe.rightGroupAnalysis.rightEditCreate)
        Assert.False(loaded.Rechtgruppe.rightGroupAnalysis.rightAccess)
        Assert.Null(users.GetBenutzer("erna", "falsch"))
    End Sub

    <Fact>
    Public Sub Timestamps_And_DateStrings_RoundTrip()
        ' A leap day with a time of day checks that both the numeric timestamp and its string form
        ' round-trip.
        Dim d As New DateTime(2024, 2, 29, 13, 45, 10)
        Assert.Equal(d, GetDateFromTimestamp(GetTimestamp(d)))
        Assert.Equal(d, GetDateFromTimestamp(GetTimestamp(d).ToString))
        ' A date in year 9870 gives a timestamp above Integer.MaxValue, so timestamps must not be
        ' narrowed to a 32-bit Integer.
        Assert.True(GetTimestamp(New DateTime(9870, 12, 31)) > Integer.MaxValue)
        ' GetDateStringFromDate drops the time, so only d.Date comes back, while
        ' GetDateStringFromDate2 with False keeps it to the second.
        Assert.Equal(d.Date, GetDateFromString(GetDateStringFromDate(d)))
        Assert.Equal(d, GetDateTimeFromString(GetDateStringFromDate2(d, False)))
    End Sub

    <Fact>
    Public Sub CodeString_RoundTrip_And_SQLConform()
        For Each withKey As Boolean In {True, False}
            ' Each key mode must change the text, drop the ampersand and restore the quotes and
            ' umlaut when decoded with the same mode.
            Dim coded As String = CodeString("Kennwort & 'ä'", True, False, withKey)
            Assert.NotEqual("Kennwort & 'ä'", coded)
            Assert.DoesNotContain("&", coded)
            Assert.Equal("Kennwort & 'ä'", CodeString(coded, False, False, withKey))
        Next
        ' SQLConform doubles single quotes, and Nothing becomes an empty string.
        Assert.Equal("O''Brien", SQLConform("O'Brien"))
        Assert.Equal("", SQLConform(Nothing))
    End Sub

    <Fact>
    Public Sub Licence_StaysLight_ForAnyCodedString()
        Dim lic As New clsLicence
        ' The empty, short and 400-character strings all load as an invalid light licence with
        ' number 0 and are kept unchanged in CodedString.
        For Each coded As String In {"", "ABCD-1234", New String("x"c, 400)}
            Palettenkonto_v3.My.MySettings.Default.Licence = coded
            lic.load()
            Assert.Equal(coded, lic.CodedString)
            Assert.False(lic.Valid)
            Assert.True(lic.IsVersionLight)
            Assert.False(lic.IsExpired)
            Assert.Equal(0, lic.LicenceNo)
        Next
        lic.Clean()
        Assert.Equal("", lic.CodedString)
        Assert.True(lic.IsVersionLight)
        Palettenkonto_v3.My.MySettings.Default.Licence = ""
        ' The light version connects to SQLite only.
        Palettenkonto_v3.My.MySettings.Default.DBType = CStr(clsDatenbank.DBTypes.PostgreSQL)
        Assert.Equal(clsDatenbank.DBTypes.SQLite, GetDBType())
        Assert.False(ConnectToDatabase(clsDatenbank.DBTypes.PostgreSQL, "x", "127.0.0.1", "pkto", "pkto", "5432", True))
        Palettenkonto_v3.My.MySettings.Default.DBType = CStr(clsDatenbank.DBTypes.SQLite)
    End Sub

    <Fact>
    Public Sub Wiedervorlage_SaveLoadRemove()
        ConnectNewSQLite()
        Dim wv As New clsWiedervorlage
        ' Key 0 is refused, while key 7 loads with entry Key 0 when nothing is stored yet, so Save
        ' must insert and assign a key.
        Assert.False(wv.Load(0))
        Assert.True(wv.Load(7))
        Assert.Equal(0, wv.Key)
        wv.wvtext = "Rückruf 'Lager'"
        wv.wvdatum = New Date(2025, 3, 4)
        Assert.True(wv.Save(False))
        Assert.NotEqual(0, wv.Key)

        Dim again As New clsWiedervorlage
        Assert.True(again.Load(7))
        Assert.Equal(wv.Key, again.Key)
        Assert.Equal("Rückruf 'Lager'", again.wvtext)
        Assert.Equal(New Date(2025, 3, 4), again.wvdatum)
        ' Save records the current database user as creator.
        Assert.Equal(Database.DBBenutzer.benutzername, again.Create_user)
        again.wvtext = "neu"
        Assert.True(again.Save(False))
        Assert.True(again.Remove())
        Dim gone As New clsWiedervorlage
        gone.Load(7)
        Assert.Equal(0, gone.Key)
        ' Removing an empty key list reports False.
        Assert.False(clsWiedervorlage.Remove(New List(Of Integer)))
    End Sub

    <Fact>
    Public Sub Benutzergruppen_SaveLoadRemove()
        ConnectNewSQLite()
        Dim col As New clsCOLBenutzergruppe
        Dim g As New clsBenutzergruppe(0, "Lager", Nothing)
        g.Rechtgruppe.rightGroupPalett.rightCreate = True
        col.Add(g)
        ' Adding a group marks the collection as changed, and Update gives the new group its key.
        Assert.True(col.Change)
        col.Update()
        Assert.NotEqual(0, g.Key)

        Dim loaded As New clsCOLBenutzergruppe
        loaded.Load()
        ' A freshly loaded collection starts unchanged.
        Assert.False(loaded.Change)
        Dim lg As clsBenutzergruppe = loaded.GetBenutzerGruppe(g.Key)
        Assert.Equal("Lager", lg.Groupname)
        Assert.True(lg.Rechtgruppe.rightGroupPalett.rightCreate)
        ' User groups are groups of type ug and no partner groups.
        Database.LoadGroups()
        ' The saved user group must not show up among the partner groups.
        Assert.Empty(Database.TPGruppen.Groupelements)

        loaded.Delete()
        loaded.Load()
        Assert.Empty(loaded.List)
    End Sub
End Class
