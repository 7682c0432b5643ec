''' <summary>
''' Filter fields as distinct powers of two, so masks combine with Or.
''' </summary>
Public Enum FilterFelder
    abdatum = 1
    bisdatum = 2
    buchungnr = 4
    belegnr = 8
    comment = 16
    text = 32
    userfield1 = 64
    userfield2 = 128
    userfield3 = 256
    create_user = 512
    edit_user = 1024
End Enum
