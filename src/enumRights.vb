''' <summary>
''' Both enums count up from zero by one, so their values work as indices rather than bit flags.
''' </summary>
Public Enum rightGroups
    ''' <summary>
    ''' The &amp; suffix makes each literal a Long, and each value still fits the enum's Integer
    ''' type.
    ''' </summary>
    rightGroupDocuments = 0&
    rightGroupDBlocking = 1&
    rightGroupTauschpartner = 2&
    rightGroupPalett = 3&
    rightGroupTransaction = 4&
    rightGroupAnalysis = 5&
    rightGroupSetup = 6&
    rightGroupGruppen = 7&
    rightGroupGruppenelemente = 8&
    rightGroupDBTools = 9&
    rightGroupValidate = 10&
    rightGroupMobileApp = 11&
    rightGroupMobileImport = 12
    rightGroupStock = 13&
    rightGroupBenutzerdaten = 14&
End Enum

Public Enum rights
    rightEdit = 0&
    rightCreate = 1&
    rightKill = 2&
    rightAccess = 3&
    rightEditCreate = 4
    rightEditKill = 5
End Enum
