''' <summary>
''' Classifies evaluated values; Unknown, being zero, is the default for unset fields.
''' </summary>
Public Enum EvalType
    Unknown
    Number
    [Boolean]
    [String]
    [Date]
    [Object]
End Enum
