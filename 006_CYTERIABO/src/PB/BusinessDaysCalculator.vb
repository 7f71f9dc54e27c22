Namespace PB
''' <summary>
''' Counts the working days (Monday to Friday) between two dates, as IRInfo.OverDue reads them.
''' </summary>
Public NotInheritable Class BusinessDaysCalculator

    ''' <summary>
    ''' The working days after fromDate up to and including toDate; negative when toDate comes
    ''' first. For example, Friday to the next Monday gives 1.
    ''' </summary>
    Public Shared Function CalculateDayDif(ByVal fromDate As Date, ByVal toDate As Date) As Integer
        If toDate < fromDate Then Return -CalculateDayDif(toDate, fromDate)
        Dim days As Integer = CInt((toDate.Date - fromDate.Date).TotalDays)
        Dim result As Integer = (days \ 7) * 5
        Dim d As Date = fromDate.Date
        For i As Integer = 1 To days Mod 7
            d = d.AddDays(1)
            If d.DayOfWeek <> DayOfWeek.Saturday AndAlso d.DayOfWeek <> DayOfWeek.Sunday Then result += 1
        Next
        Return result
    End Function

End Class
End Namespace
