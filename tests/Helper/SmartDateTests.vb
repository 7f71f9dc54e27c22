Imports Xunit
Imports velvatix.Helper

Namespace Helper

    Public Class SmartDateTests

        <Theory>
        <InlineData("19780505")>
        <InlineData("1978/05/05")>
        Public Sub DigitsReadAsYearMonthDay(text As String)
            ' Eight plain digits and the slashed year/month/day form both read as 5 May 1978.
            Assert.Equal(New Date(1978, 5, 5), SmartDate.StringToDate(text))
        End Sub

        <Fact>
        Public Sub ShortcutsFollowToday()
            Dim today As Date = Date.Today
            ' Shortcuts are read in any case: fm and LM give the first and last day of this month,
            ' FY and LY those of this year, a bare 5 the fifth of this month, and +3 the date
            ' three days after today.
            Assert.Equal(New Date(today.Year, today.Month, 1), SmartDate.StringToDate("fm"))
            Assert.Equal(New Date(today.Year, today.Month, Date.DaysInMonth(today.Year, today.Month)), SmartDate.StringToDate("LM"))
            Assert.Equal(New Date(today.Year, 1, 1), SmartDate.StringToDate("FY"))
            Assert.Equal(New Date(today.Year, 12, 31), SmartDate.StringToDate("LY"))
            Assert.Equal(New Date(today.Year, today.Month, 5), SmartDate.StringToDate("5"))
            ' .Date drops any time of day the +3 result may carry, so only the day is compared.
            Assert.Equal(today.AddDays(3), SmartDate.StringToDate("+3").Date)
        End Sub

        <Theory>
        <InlineData("")>
        <InlineData("0")>
        <InlineData("-")>
        Public Sub BlankZeroAndDashAreEmpty(text As String)
            ' Blank, "0" and "-" all make an empty SmartDate; when False is passed, the empty case
            ' reads as Date.MaxValue yet still shows as empty text.
            Assert.True(New SmartDate(text).IsEmpty)
            Assert.Equal(Date.MaxValue, SmartDate.StringToDate(text, False))
            Assert.Equal(String.Empty, New SmartDate(text, False).Text)
        End Sub

        <Fact>
        Public Sub UnreadableTextGivesTheMinimumDate()
            ' Text that cannot be read does not throw; it gives Date.MinValue.
            Assert.Equal(Date.MinValue, SmartDate.StringToDate("no date"))
        End Sub

        <Fact>
        Public Sub TheFixedShortDateFormatOrdersTheDigits()
            ' With the day-first format set in the local context, 5/6/2010 reads as 5 June; the
            ' Finally removes the key so later tests use the default order.
            Csla.ApplicationContext.LocalContext("velvatixDF") = "dd/MM/yyyy"
            Try
                Assert.Equal(New Date(2010, 6, 5), SmartDate.StringToDate("5/6/2010"))
            Finally
                Csla.ApplicationContext.LocalContext.Remove("velvatixDF")
            End Try
        End Sub

        <Fact>
        Public Sub ComparisonTreatsEveryEmptyAsEqualAndOrdersDates()
            ' Two empty dates are equal whatever flag built them; the = operator reads a string as
            ' a date, but CompareTo given a string boxed as Object throws ArgumentException.
            Assert.True(New SmartDate(True) = New SmartDate(False))
            Assert.True(New SmartDate("19780505") < New SmartDate("19780506"))
            Assert.True(New SmartDate("19780505") = "1978/05/05")
            Assert.Throws(Of ArgumentException)(Function() New SmartDate("19780505").CompareTo(CObj("19780505")))
        End Sub
    End Class

End Namespace
