''' <summary>
''' Numbers the three document kinds from one, so zero matches none of them.
''' </summary>
Public Enum EnumDoctype
    lt = 1
    tp = 2
    bewegungen = 3
End Enum
