' Stand-in for FastReport's preview settings (PreviewButtons, EnvironmentSettings.PreviewSettings).
' As in the library, the preview settings are global: every EnvironmentSettings shares them.

Namespace Global.FastReport

    ''' <summary>Die Schaltflächen des Vorschaufensters.</summary>
    <Flags>
    Public Enum PreviewButtons
        None = 0
        Print = 1
        Edit = 2
        All = Print Or Edit
    End Enum

    Public Class PreviewSettings
        Public Property Buttons As PreviewButtons = PreviewButtons.All
    End Class

    Public Class EnvironmentSettings
        Friend Shared ReadOnly Vorschau As New PreviewSettings

        Public ReadOnly Property PreviewSettings As PreviewSettings
            Get
                Return Vorschau
            End Get
        End Property
    End Class

End Namespace
