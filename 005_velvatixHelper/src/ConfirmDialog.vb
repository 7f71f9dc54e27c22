''' <summary>
''' Asks the user to confirm a message, or shows an error, in a message box.
''' </summary>
Public Module ConfirmDialog
    ''' <summary>
    ''' The message is formatted only when args are given, so a plain message may hold braces.
    ''' </summary>
    Public Function Confirm(ByVal message As String, ByVal ParamArray args() As Object) As DialogResult
        If args IsNot Nothing AndAlso args.Length > 0 Then message = String.Format(message, args)
        Return MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
    End Function

    Public Sub ShowError(ByVal ex As Exception)
        Dim msg As String = String.Empty
        Context.velvatixContext.FillExceptionMsg(ex, msg)
        MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
End Module
