Imports Xunit
Imports velvatix.Helper

Namespace Helper

    ''' <summary>
    ''' The current period is 2009/11 in a year of twelve periods.
    ''' </summary>
    Public Class SmartPeriodTests

        ''' <summary>
        ''' Each test gets twelve periods a year and current period 2009011, which is year 2009,
        ''' period 11, in the year*1000+period form that DBValue also uses.
        ''' </summary>
        Public Sub New()
            Csla.ApplicationContext.GlobalContext("MNP") = 12
            Csla.ApplicationContext.GlobalContext("CP") = "2009011"
        End Sub

        <Theory>
        <InlineData("2009/3", 2009, 3)>
        <InlineData("3/2009", 2009, 3)>
        <InlineData("2009003", 2009, 3)>
        <InlineData("3", 2009, 3)>
        <InlineData("cp", 2009, 11)>
        <InlineData("YF", 2009, 1)>
        <InlineData("L", 2009, 12)>
        <InlineData("+2", 2010, 1)>
        Public Sub TextReadsAsYearAndPeriod(text As String, year As Integer, period As Integer)
            ' Examples: "3" takes the current year; cp gives the current period 11; YF and L give
            ' the first and last periods; and +2 counts on from 11 past 12 to period 1 of 2010.
            Dim p As SmartPeriod = SmartPeriod.StringToPeriod(text)
            Assert.Equal(year, p.Year)
            Assert.Equal(period, p.Period)
        End Sub

        <Fact>
        Public Sub EmptyTextAndZeroAreEmpty()
            ' Empty text and "0" both give an empty period whose DBValue is 0.
            Assert.True(SmartPeriod.StringToPeriod("").IsEmpty)
            Assert.True(New SmartPeriod("0").IsEmpty)
            Assert.Equal(0, New SmartPeriod("0").DBValue)
        End Sub

        <Fact>
        Public Sub UnreadableTextThrowsThePeriodError()
            ' The exception message is the key ERRORPERIOD rather than a sentence.
            Dim ex = Assert.ThrowsAny(Of Exception)(Function() SmartPeriod.StringToPeriod("X/Y"))
            Assert.Equal("ERRORPERIOD", ex.Message)
        End Sub

        <Fact>
        Public Sub TextAndDBValueCarryTheYearAndPaddedPeriod()
            ' Text puts the period padded to three digits before the year, so 2009/3 shows as
            ' 003/2009 and is stored as 2009*1000+3.
            Dim p As New SmartPeriod("2009/3")
            Assert.Equal("003/2009", p.Text)
            Assert.Equal(2009003, p.DBValue)
        End Sub

        <Fact>
        Public Sub APeriodShownAsAnObjectShowsItsText()
            ' Formatting the object directly gives the same text as its Text property.
            Assert.Equal("003/2009", String.Format("{0}", New SmartPeriod("2009/3")))
        End Sub

        <Fact>
        Public Sub ComparisonOrdersAcrossTheYear()
            ' Period 12 of 2009 sorts before period 1 of 2010, and both text orders name the same
            ' period; CompareTo accepts the stored-form text but throws for a bare integer.
            Assert.True(New SmartPeriod("2009/12") < New SmartPeriod("2010/1"))
            Assert.True(New SmartPeriod("2009/3") = New SmartPeriod("3/2009"))
            Assert.Equal(0, New SmartPeriod("2009/3").CompareTo("2009003"))
            Assert.ThrowsAny(Of Exception)(Function() New SmartPeriod("2009/3").CompareTo(3))
        End Sub

        <Fact>
        Public Sub ArithmeticRollsOverTheYearAndCountsInclusively()
            ' 11 + 3 passes 12 and rolls over to period 2 of 2010; the difference counts both
            ' ends, so 2009/11 to 2010/2 is 4 (11, 12, 1, 2), and taking 3 away returns to
            ' 011/2009.
            Dim p As SmartPeriod = New SmartPeriod("2009/11") + 3
            Assert.Equal("002/2010", p.Text)
            Assert.Equal(4, p - New SmartPeriod("2009/11"))
            Assert.Equal("011/2009", (p - 3).Text)
        End Sub
    End Class

End Namespace
