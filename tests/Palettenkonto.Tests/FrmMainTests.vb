''' <summary>
''' The main window as the program starts it.
''' </summary>
Public Class FrmMainTests

    <Fact>
    Public Sub Start_AutoconnectsAndFillsTheGrids()
        Dim file As String = ConnectNewSQLite()
        Dim tp As New clsTauschpartner With {.kurzbez = "Kunde"}
        tp.Update()
        Dim lt As New clsLadungstraeger With {.kurzbez = "EUR"}
        lt.Update()
        SaveAutoconnect()
        Database = Nothing
        Dim settings = Palettenkonto_v3.My.MySettings.Default
        settings.DBAutoconnect = True

        ' A fresh window, as at the program's start.
        Palettenkonto_v3.My.MyProject.Forms.frmMain.Close()
        Dim main As frmMain = Palettenkonto_v3.My.MyProject.Forms.frmMain
        main.Show()
        ' Shown comes through the message loop after Load.
        For i As Integer = 1 To 100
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
            Assert.Equal(1, Database.ConnectionsGet().Count)

            ' A partner added by another client appears with the next refresh.
            Dim tp2 As New clsTauschpartner With {.kurzbez = "Lieferant"}
            tp2.Update()
            main.RefreshAll()
            Assert.Equal(2, main.grdTauschpartner.Rows.Count)
        Finally
            settings.DBAutoconnect = False
            main.Close()
        End Try
        ' Closing disconnects and frees the seat.
        Assert.Null(Database)
    End Sub
End Class
