' Stand-in for the context interfaces of the maker's import library (PktoImport and
' PktoImport.Vorschau), with exactly the members src/clsWebbestKontext.vb implements.
Imports Npgsql

Namespace PktoImport

    ''' <summary>Was ein Import vom Programm braucht: den Benutzer und sein Importrecht.</summary>
    Public Interface IImportKontext
        ReadOnly Property BenutzerName As String
        Function HatImportRecht() As Boolean
    End Interface

    ''' <summary>Lässt das Programm einen Beleg (Buchungskopf) anzeigen.</summary>
    Public Interface IBelegOeffnen
        Sub BelegOeffnen(kopfKey As Long)
    End Interface

End Namespace

Namespace PktoImport.Vorschau

    ''' <summary>
    ''' Was eine Vorschau vom Programm braucht. The connection is open and belongs to the context;
    ''' a preview uses it and leaves closing to the context.
    ''' </summary>
    Public Interface IVorschauKontext
        ReadOnly Property Verbindung As NpgsqlConnection
        ''' <summary>Die Schlüssel der im Programm gewählten Tauschpartner.</summary>
        ReadOnly Property Auswahl As IList(Of Long)
        ''' <summary>Ladungsträger der Vorschau; 0 = keiner.</summary>
        ReadOnly Property LtKey As Long
        ''' <summary>"" wenn die Datenbank passt, sonst der Grund.</summary>
        Function PruefeDatenbank() As String
        ReadOnly Property Rechtehinweis As String
        ReadOnly Property Datenbankhinweis As String
        ''' <summary>Lädt das Konto im Programm neu; False bei einem Fehler.</summary>
        Function KontoNeuLaden() As Boolean
    End Interface

End Namespace
