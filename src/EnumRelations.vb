''' <summary>
''' Two enums: a parent-choosing mode, and relation kinds where [null] is zero.
''' </summary>
Public Enum RelationModes
    GroupIsParent = 0
    TypeIsParent = 1
End Enum
Public Enum RelationTypes
    [null]
    tp
    lt
    ug
End Enum
