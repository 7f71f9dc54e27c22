''' <summary>
''' Holds one member, normal, which is therefore also the default zero value.
''' </summary>
Public Enum VariableComplexity
    normal
End Enum
