' Stand-in for the maker's plug-in contract (Norbenex.ImportPluginInterface): what a host needs to
' list an import plug-in and start it with its import context.
Imports PktoImport

Namespace Norbenex.ImportPluginInterface

    ''' <summary>
    ''' Ein Import-Plug-in. A host creates it through its public parameterless constructor.
    ''' </summary>
    Public Interface IImportPlugin
        ''' <summary>Anzeigename, z. B. für einen Menüeintrag.</summary>
        ReadOnly Property Name As String
        Sub Starte(kontext As IImportKontext, besitzer As IWin32Window)
    End Interface

End Namespace
