''' <summary>
''' Exposes one shared MultiLanguage instance to the whole program.
''' </summary>
Module Init
    Public ml As New MultiLanguage
End Module
