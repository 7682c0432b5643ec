''' <summary>
''' The main window as the program starts it.
''' </summary>
Public Class FrmMainTests

    <Fact>
    Public Sub Start_AutoconnectsAndFillsTheGrids()
        ' ConnectNewSQLite lets any open main window release its database first, then creates and
        ' connects a fresh file; the returned path is checked against DBName once the new window
        ' has connected.
        Dim file As String = ConnectNewSQLite()
        Dim tp As New clsTauschpartner With {.kurzbez = "Kunde"}
        tp.Update()
        Dim lt As New clsLadungstraeger With {.kurzbez = "EUR"}
        lt.Update()
        SaveAutoconnect()
        ' Database is cleared after the autoconnect data is saved, so only the new window's start
        ' path can set it again, and the loop below waits for exactly that.
        Database = Nothing
        Dim settings = Palettenkonto_v3.My.MySettings.Default
        settings.DBAutoconnect = True

        ' A fresh window, as at the program's start.
        Palettenkonto_v3.My.MyProject.Forms.frmMain.Close()
        ' The old default instance was closed just before, so this access to My.Forms creates a
        ' new form and Load and Shown run again as at a real start.
        Dim main As frmMain = Palettenkonto_v3.My.MyProject.Forms.frmMain
        main.Show()
        ' Shown comes through the message loop after Load.
        For i As Integer = 1 To 100
            ' The loop polls up to 100 times with 50 ms sleeps, about five seconds, and leaves as
            ' soon as Database is set; if it is never set, the asserts below fail.
            If Not IsNothing(Database) Then Exit For
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Next
        Try
            Assert.NotNull(Database)
            Assert.Equal(file, Database.DBName)
            Assert.Equal(1, main.grdTauschpartner.Rows.Count)
            Assert.Equal(1, main.grdLadungstraeger.Rows.Count)
            Assert.Equal("Kunde", main.grdTauschpartner.Rows(0).Cells("kurzbez").Value)
            Assert.True(main.webbest_menu.Enabled)
            ' A count of one shows the start connected once and did not open a second connection.
            Assert.Equal(1, Database.ConnectionsGet().Count)

            ' A partner added by another client appears with the next refresh.
            Dim tp2 As New clsTauschpartner With {.kurzbez = "Lieferant"}
            ' Saved directly through Database, the partner reaches the grid only through
            ' RefreshAll, as a change from another client would.
            tp2.Update()
            main.RefreshAll()
            Assert.Equal(2, main.grdTauschpartner.Rows.Count)
        Finally
            ' The Finally block resets the setting so later tests' windows do not autoconnect, and
            ' closes the window even when an assert fails.
            settings.DBAutoconnect = False
            main.Close()
        End Try
        ' Closing disconnects and frees the seat.
        Assert.Null(Database)
    End Sub

    <Fact>
    Public Sub CarrierGrid_ShowsTheCarriersPicture()
        Dim main As frmMain = OpenMain()
        Dim lt As New clsLadungstraeger With {.kurzbez = "EUR"}
        ' A 40×40 all-red JPEG is stored as Base64; JPEG compression shifts red only slightly,
        ' which is why the colour check below uses thresholds.
        Using bild As New Bitmap(40, 40), g As Graphics = Graphics.FromImage(bild), ms As New IO.MemoryStream
            g.Clear(Color.Red)
            bild.Save(ms, Imaging.ImageFormat.Jpeg)
            lt.image = Convert.ToBase64String(ms.ToArray)
        End Using
        Assert.True(lt.Update())
        main.RefreshAll()

        ' The picture fills the row header beside the current-row mark.
        Dim grid As DataGridView = main.grdLadungstraeger
        Using shot As New Bitmap(grid.Width, grid.Height)
            grid.DrawToBitmap(shot, New Rectangle(0, 0, grid.Width, grid.Height))
            Dim row As Rectangle = grid.GetRowDisplayRectangle(0, False)
            ' x = 24 lies in the row header and y is the middle of the first row; for example, Y
            ' 22 and Height 22 give 22 + 11 = 33.
            Dim p As Color = shot.GetPixel(24, row.Y + row.Height \ 2)
            ' If the check fails, the colour's text becomes the failure message.
            Assert.True(p.R > 200 And p.G < 60 And p.B < 60, p.ToString)
        End Using
    End Sub

    <Fact>
    Public Sub EditBooking_KeepsTheCurrentRow()
        Dim main As frmMain = OpenMain()
        Dim a As New clsTauschpartner With {.kurzbez = "A"}, b As New clsTauschpartner With {.kurzbez = "B"}
        Dim eur As New clsLadungstraeger With {.kurzbez = "EUR"}, git As New clsLadungstraeger With {.kurzbez = "GIT"}
        ' And, unlike AndAlso, runs all four Updates even when one of them fails.
        Assert.True(a.Update() And b.Update() And eur.Update() And git.Update())
        Database.mainkey = New List(Of Integer) From {a.key}
        Dim first As New clsBuchung(a.key, b.key, Now, False), second As New clsBuchung(a.key, b.key, Now, False)
        first.AddBewegung(0, eur.key, 1, 1, 0, 1, "")
        first.AddBewegung(0, git.key, 1, 1, 0, 1, "")
        second.AddBewegung(0, eur.key, 2, 1, 0, 1, "")
        Assert.True(first.UpdateComplete() And second.UpdateComplete())
        ' The second booking's number is also the key of the first booking's second movement.
        Assert.Equal(first.bewegungen(1).bewegung_key, second.kopf_key)
        main.RefreshAll(b.key)
        main.grdLadungstraeger.SelectAll()
        ' The refresh names partner B and the second booking's movement key as the row to be
        ' current, after every carrier row has been selected.
        main.RefreshAll(b.key, 0, New List(Of Integer), second.bewegungen(0).bewegung_key)

        ' The answerer closes the edit dialog as soon as it opens modally, so PerformClick
        ' returns.
        Using New DialogAnswerer(Function(d)
                                     d.Close()
                                     Return True
                                 End Function)
            main.mnubewedit.PerformClick()
        End Using
        ' The row is checked by kopf_key: a row chosen by the movement key would be the first
        ' booking's row, because the same number names one of its movements.
        Assert.Equal(second.kopf_key, main.grdKonto.CurrentRow.Cells("kopf_key").Value)
        Assert.Equal(1, main.grdKonto.SelectedRows.Count)
    End Sub
End Class
