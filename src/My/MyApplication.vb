' Holds the splash screen at least two seconds, then at startup keeps any command-line argument
' ending in a fixed suffix in a public field.
Namespace My

Partial Class MyApplication

    ''' <summary>
    ''' Stays Nothing if no argument matches.
    ''' </summary>
    Public NEWLICENCEFILE As String

    Protected Overrides Function OnInitialize(commandLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String)) As Boolean
        ' The value is in milliseconds.
        MyBase.MinimumSplashScreenDisplayTime = 2000
        Return MyBase.OnInitialize(commandLineArgs)
    End Function

    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        HandleCommandLine(e.CommandLine)
    End Sub

    Private Sub HandleCommandLine(ByVal CommandLine As System.Collections.ObjectModel.ReadOnlyCollection(Of String))

        Dim p = "licpkt3"

        For Each t In CommandLine

            ' The match ignores case, and when several arguments match, the last one wins.
            If t.ToLower.EndsWith(p) Then
                NEWLICENCEFILE = t
            End If

        Next

    End Sub

End Class

End Namespace
