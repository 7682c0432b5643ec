''' <summary>
''' Holds the user on this form while no licence slot is free. Showing it resets GateOpen and starts
''' a timer; each tick fetches dead connections, shows the remaining wait, passes them to
''' Database.KillDeadCons with 180, then checks for a free slot. GateOpen is set only when a free
''' slot closes the form, so the exit button leaves it false for the caller.
''' </summary>
Public Class frmExpiredLicence
    Public GateOpen As Boolean = 0
    Private Sub frmExpiredLicence_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Stop polling so no tick runs against a closed form.
        tmrCheckDB.Enabled = 0
    End Sub

    Private Sub frmExpiredLicence_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ml.Language_Set(Me)
        lblExpiredLicenceInfo.Text = ml.getML("lblExpiredLicenceInfo", Licence.LicenceNo)
        tbUsedLicence.Text = GetLicenceInfo()
        lblUnlockInfo.Text = ""
    End Sub

    Private Sub btnexit_Click(sender As Object, e As EventArgs) Handles btnexit.Click
        Me.Close()
    End Sub

    Private Sub frmExpiredLicence_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        GateOpen = 0
        tmrCheckDB.Enabled = 1
    End Sub

    Private Sub CheckDBZugriffslizenzen()
        If Database.LicenceSlotFree Then
            GateOpen = 1
            Me.Close()
        End If
    End Sub

    Private Sub tmrCheckDB_Tick(sender As Object, e As EventArgs) Handles tmrCheckDB.Tick
        Dim rs As List(Of clsDBConnections) = Database.ConnectionsGetDead
        ' DBcheckIntervall is in seconds and Interval in milliseconds, so the first tick still
        ' uses the designer's interval.
        tmrCheckDB.Interval = Database.DBcheckIntervall * 1000
        Dim sUnlockMsg As String = ""
        If rs.Count > 0 Then
            ' Starts at 0, so a negative skippedseconds never becomes the maximum.
            Dim MaxSkippedSeconds As Int64
            For Each c In rs
                If MaxSkippedSeconds < c.skippedseconds Then
                    MaxSkippedSeconds = c.skippedseconds
                End If
            Next
            ' Shows the wait for the longest-stale connection, e.g. a maximum of 150 skipped
            ' seconds gives 30.
            sUnlockMsg &= ml.getML("lblUnlockInfo", 180 - MaxSkippedSeconds)
        End If
        lblUnlockInfo.Text = sUnlockMsg
        Database.KillDeadCons(rs, 180)
        CheckDBZugriffslizenzen()
    End Sub
End Class
