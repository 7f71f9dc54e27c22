''' <summary>
''' Looks up a variable by name and returns it as an iEvalValue carrying its value and type.
''' </summary>
Public Interface iVariableBag
    Function GetVariable(ByVal varname As String) As iEvalValue
End Interface
