''' <summary>
''' Asks for a value that a regular expression matches whole (an empty expression takes any);
''' the hint shows while the value does not match. Cancel gives an empty string.
''' </summary>
Public Module GetUserInputValue
    Public Function GetStringMatchRegex(ByVal pattern As String, ByVal hint As String, ByVal prompt As String) As String
        Return GetUserInput.Ask(New String() {}, prompt, pattern, hint)
    End Function
End Module
