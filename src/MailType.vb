''' <summary>
''' Mail kinds as combinable bit flags, with [null] as the empty zero set.
''' </summary>
<Flags>
Public Enum MailType
    [null] = 0
    standard = 1
    office = 2
    preview = 4
End Enum
