Option Strict Off

Public NotInheritable Class SplashScreen

#Region "Ereignisprozeduren und -methoden"
    ''' <summary>
    ''' Runs once when the form loads, before it is shown, so every label already holds its final
    ''' text at first paint.
    ''' </summary>
    Private Sub SplashScreen1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Legt die Texte, die im Splash-Fenster angezeigt werden, so fest, 
        ' dass sie den Informationen im Versionsinfos-Dialogfeld der Anwendung entsprechen.

        ' Version anzeigen
        Version.Text = "Version " & My.Application.Info.Version.Major.ToString &
            "." & My.Application.Info.Version.Minor.ToString &
            "." & My.Application.Info.Version.Build.ToString &
            IIf(My.Application.Info.Version.Revision <> 0, "." & My.Application.Info.Version.Revision.ToString, "")

        ' Copyright-Information anzeigen
        Copyright.Text = My.Application.Info.Copyright &
                            " " & DateAndTime.Year(Now).ToString

        ' Sonstige Informationen
        lblAuthor.Text = "FenveVex - Software & IT-Beratung" & vbNewLine &
            "Max Mustermann" & vbNewLine &
            "Musterstraße 1" & vbNewLine &
            "D 12345 Musterstadt" & vbNewLine &
            vbNewLine &
            "Mobil +49(0)000 000 00 00" & vbNewLine
        llblMail.Text = "info@produkt.example"
        llblWeb.Text = "http://produkt.example"
        lblInfo1.Text = "Iconset by Yusuke Kamiyamane"
        llblInfo2.Text = "http://p.yusukekamiyamane.com"
        lblInfo3.Text = "zXing.NET Barcode Bibliothek (Apache License 2.0)"
        llblInfo4.Text = "http://www.apache.org/licenses"

    End Sub

#End Region

#Region "Dekor-Elemente"

    ''' <summary>
    ''' Reading sender.text is late-bound on an Object and compiles only because Option Strict is
    ''' Off; the shown address is prefixed with mailto: so the shell hands it to the mail client.
    ''' </summary>
    Private Sub llblMail_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblMail.LinkClicked
        'Öffnet Standardmailclient und hinterlegt EMail Adresse als Empfänger
        Process.Start("mailto:" & sender.text)
    End Sub

    ''' <summary>
    ''' Process.Start opens the label's visible text with whatever handler the system associates
    ''' with it.
    ''' </summary>
    Private Sub llblWeb_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblWeb.LinkClicked
        'Öffnet Standardbrowser und zeigt die URL an
        Process.Start(sender.text)
    End Sub

    Private Sub llblInfo2_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblInfo2.LinkClicked
        'Öffnet Standardbrowser und zeigt die URL an
        Process.Start(sender.text)
    End Sub

    Private Sub llblInfo4_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblInfo4.LinkClicked
        'Öffnet Standardbrowser und zeigt die URL an
        Process.Start(sender.text)
    End Sub

    Private Sub ShowLogo(sender As Object, e As System.EventArgs) Handles picLogo.MouseEnter, lblAuthor.MouseEnter
        Dim img As New PictureBox
        img.Image = My.Resources.logo_fenvevex
        img.BorderStyle = BorderStyle.None
        img.SizeMode = PictureBoxSizeMode.AutoSize
        ' This name is the only link to MoveLogo and HideLogo, which look the control up by it.
        img.Name = "logopic"
        ' It stays hidden until the first MouseMove has positioned it.
        img.Visible = False
        img.Parent = Me
        Me.Controls.Add(img)
    End Sub

    Private Sub MoveLogo(sender As Object, e As MouseEventArgs) Handles picLogo.MouseMove, lblAuthor.MouseMove
        If IsNothing(Me.Controls("logopic")) Then Exit Sub
        Me.Controls("logopic").BringToFront()
        ' The logo sits just below picLogo, with its right edge aligned to the right edge of the
        ' Version label.
        Me.Controls("logopic").Top = picLogo.Top + picLogo.Height
        Me.Controls("logopic").Left = Version.Left + Version.Width - Me.Controls("logopic").Width
        Me.Controls("logopic").Visible = True
    End Sub

    Private Sub HideLogo(sender As Object, e As System.EventArgs) Handles lblAuthor.MouseLeave, picLogo.MouseLeave
        If IsNothing(Me.Controls("logopic")) Then Exit Sub
        ' The image is disposed before its control; disposing the control removes it from
        ' Controls, so later lookups return Nothing and the handlers exit early.
        If CType(Me.Controls("logopic"), PictureBox).Image IsNot Nothing Then CType(Me.Controls("logopic"), PictureBox).Image.Dispose()
        Me.Controls("logopic").Dispose()
    End Sub

#End Region

End Class
