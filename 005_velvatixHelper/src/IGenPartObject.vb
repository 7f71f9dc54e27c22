''' <summary>
''' Gives a command list, maps shortcut codes to commands, and supplies names, a query list and
''' objects fetched by string id.
''' </summary>
Public Interface IGenPartObject
    Function myCommands() As String()
    Function CommandOf(ByVal shortcut As String) As String   ' From Short Code to command
    Function myName() As String
    Function myFullName() As String
    Function myQueryList() As System.Collections.IList
    Function getBO(ByVal id As String) As Object
End Interface
