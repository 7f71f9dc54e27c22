' Custom FlexCel report functions, each overriding Evaluate to read the tag's parameters from the
' template and return a value for the cell. One function turns text into an ASCII-only form, one
' takes the difference between two periods, and one shifts a period by a whole number. Each one
' catches every exception and returns its message as the cell value, so a bad tag shows up as text
' in the report instead of stopping it.
Imports System.Text.RegularExpressions
Imports FlexCel.Core
Imports FlexCel.Report
Imports velvatix.Helper
Imports velvatix.Helper.StrUtilities

Public Class HSBCFormat_Imp
    Inherits TFlexCelUserFunction

    Public Overrides Function Evaluate(ByVal parameters As Object()) As Object
        Try
            ' Exactly one argument is required; a Nothing argument fails in ToString and the error
            ' text becomes the result.
            If parameters Is Nothing OrElse parameters.Length <> 1 Then _
                Throw New ArgumentException("eBankingFormat tag accept only one parameter as text")

            Return VNI2eBanking(parameters(0).ToString)
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    Private Function VNI2eBanking(ByVal VniText As String) As String
        ' Nothing is treated as an empty string, and outer spaces are trimmed before any mapping.
        VniText = Nz(VniText, String.Empty).Trim()
        ' Commas become the literal token "@COMMA@" so that no raw comma reaches the output.
        VniText = VniText.Replace(",", "@COMMA@")

        ' Characters in these two sets are removed, not replaced, so the output can be shorter
        ' than the input.
        VniText = Regex.Replace(VniText, "â|ê|ø|ù|õ|ï|û|à|á|ä|å|ã|è|é|ë|ú|ü", String.Empty)
        VniText = Regex.Replace(VniText, "Â|Ê|Ø|Ù|Û|Õ|Ï|À|Á|Å|Ã|Ä|È|É|Ú|Ü|Ë", String.Empty)

        ' The remaining listed characters map one-to-one to a plain ASCII letter, with upper and
        ' lower case handled by separate patterns.
        VniText = Regex.Replace(VniText, "ì|í|æ|ó|ò", "i")
        VniText = Regex.Replace(VniText, "Ì|Í|Æ|Ó|Ò", "I")
        VniText = Regex.Replace(VniText, "î", "y")
        VniText = Regex.Replace(VniText, "Î", "Y")
        VniText = Regex.Replace(VniText, "ô", "o")
        VniText = Regex.Replace(VniText, "Ô", "O")
        VniText = Regex.Replace(VniText, "ö", "u")
        VniText = Regex.Replace(VniText, "Ö", "U")
        VniText = Regex.Replace(VniText, "ñ", "d")
        VniText = Regex.Replace(VniText, "Ñ", "D")


        Return VniText

    End Function

End Class


Public Class PERIODDIFF_Imp
    Inherits TFlexCelUserFunction

    Public Overrides Function Evaluate(ByVal parameters() As Object) As Object

        Try
            ' Both period strings are required; each is parsed by SmartPeriod, and a parse failure
            ' is returned as the message text.
            If parameters Is Nothing OrElse parameters.Length <> 2 Then _
                Throw New ArgumentException("PERIODDIFF Accept 2 parameters")

            Dim period1 As New SmartPeriod(CStr(parameters(0)))
            Dim period2 As New SmartPeriod(CStr(parameters(1)))

            ' The later period comes first, so the result is positive when the second argument is
            ' after the first.
            Return (period2 - period1)
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function


End Class

Public Class PERIODOFFSET_Imp
    Inherits TFlexCelUserFunction

    Public Overrides Function Evaluate(ByVal parameters() As Object) As Object

        Try
            ' The first argument is the start period and the second is a signed whole-number
            ' offset.
            If parameters Is Nothing OrElse parameters.Length <> 2 Then _
                Throw New ArgumentException("PERIODOFFSET Accept 2 parameters")

            Dim offsetString As String = parameters(1).ToString
            ' The pattern accepts only digits and signs, such as "3", "-2" or "+12"; a string that
            ' passes but cannot convert, such as "1-2", throws in CInt and is returned as a
            ' message.
            If offsetString.MatchesRegExp("^[0-9\-\+]{1,}$", False) Then
                Dim result As New SmartPeriod(CStr(parameters(0)))
                ' The shifted period is returned as its Text form, not as a SmartPeriod object.
                Return (result + CInt(offsetString)).Text
            End If
            Throw New ArgumentException("second parameters must be integer")
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

End Class
