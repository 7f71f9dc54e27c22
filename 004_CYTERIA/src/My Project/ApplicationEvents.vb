Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' "--register CONNECTIONSTRING", as the start command passes it, keeps the connection
        ''' string, encrypted, where velvatixSettings reads it, before anything reads it.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            If e.CommandLine.Count = 2 AndAlso e.CommandLine(0) = "--register" Then
                Call New velvatix.Helper.RegRepository().SaveToRepository("C1PSM", e.CommandLine(1), True)
            End If
        End Sub
    End Class

End Namespace
