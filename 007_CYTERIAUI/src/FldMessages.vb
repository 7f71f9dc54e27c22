Public NotInheritable Class FldMessages

    Private Sub New()
        ' No one should be able to instantiate this class
    End Sub

    Public Shared Function GetString(ByVal ResName As FldMsg, ByVal ParamArray args() As Object) As String
        ' With no args the name loses its leading "str": strNoValue gives "NoValue".
        If args.Length = 0 Then Return Text.RegularExpressions.Regex.Replace(ResName.ToString, "^str", String.Empty)
        ' With args, the full name, prefix included, is used as the format.
        Return String.Format(ResName.ToString, args)
    End Function

End Class
