''' <summary>
''' Column kinds used within the assembly; undef is zero, the default value.
''' </summary>
Friend Enum ColType
    undef
    Text
    Numeric
End Enum
