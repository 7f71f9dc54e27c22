' The rules that the jobs of the business objects directly under 006_CYTERIABO/src rest on.
Imports Xunit
Imports velvatix.Helper
Imports CYTERIA.BO

Namespace RootBO

    Public Class RootRulesTests

        <Fact>
        Public Sub ADateBecomesItsSunPeriodAndAnItemCodeTakesOrLosesItsFeeMark()
            ' The Sun period is the year followed by a three-digit month: 10 March 2015 gives
            ' "2015003".
            Assert.Equal("2015003", New Date(2015, 3, 10).ToSunPeriod)
            ' WithFee adds "F" only when the code does not already end with it. WithoutFee removes
            ' one trailing "F", so "AB1FF" becomes "AB1F".
            Assert.Equal("AB1F", "AB1".WithFee)
            Assert.Equal("AB1F", "AB1F".WithFee)
            Assert.Equal("AB1F", "AB1FF".WithoutFee)
        End Sub

        <Fact>
        Public Sub AmountsRoundHalfToEvenAtTheEntitysPlaces()
            ' RoundBA rounds to the "DEC" places (2) and RoundBV to the "BDEC" places (3), both
            ' read from LocalContext.
            Csla.ApplicationContext.LocalContext("DEC") = 2
            Csla.ApplicationContext.LocalContext("BDEC") = 3
            ' Halves go to the even digit: 2.345 gives 2.34, 2.355 gives 2.36, and 1.2345 gives
            ' 1.234.
            Assert.Equal(2.34D, 2.345D.RoundBA)
            Assert.Equal(2.36D, 2.355D.RoundBA)
            Assert.Equal(1.234D, 1.2345D.RoundBV)
        End Sub

        <Fact>
        Public Sub AFieldNameLeadsToTheCodeOfItsLinkSource()
            ' "ACCNT_CODE" maps to "CA" and "ANAL_T8" to "IR". "ANAL_Q5" keeps its suffix, a bare
            ' "T3" gives itself, and "REMARK" gives an empty string.
            Assert.Equal("CA", LinkSources.GetSourceCodeByKey("ACCNT_CODE"))
            Assert.Equal("IR", LinkSources.GetSourceCodeByKey("ANAL_T8"))
            Assert.Equal("Q5", LinkSources.GetSourceCodeByKey("ANAL_Q5"))
            Assert.Equal("T3", LinkSources.GetSourceCodeByKey("T3"))
            Assert.Equal(String.Empty, LinkSources.GetSourceCodeByKey("REMARK"))
            Assert.Contains("ChartOfAccounts=CA", LinkSources.LinkCode.GetMyConst)
        End Sub

        <Fact>
        Public Sub AnAllocationMarkChangeHasItsEffectOnTheAllocationBalance()
            ' Each argument is a two-character pair. Reversing "_Y" to "Y_" turns accumulating
            ' into removing. "_F" is allowed, while "FY" and "1F" are illegal.
            Assert.Equal(AMPairEffect.AccumulatToAllocBalance, NVL_AM_Combination.AM_ChangeEffect("_Y"))
            Assert.Equal(AMPairEffect.RemoveFromAllocBalance, NVL_AM_Combination.AM_ChangeEffect("Y_"))
            Assert.Equal(AMPairEffect.Allowed, NVL_AM_Combination.AM_ChangeEffect("_F"))
            Assert.Equal(AMPairEffect.Illegal, NVL_AM_Combination.AM_ChangeEffect("FY"))
            Assert.Equal(AMPairEffect.Illegal, NVL_AM_Combination.AM_ChangeEffect("1F"))
        End Sub

        <Fact>
        Public Sub AReportsPeriodTagNamesAPeriodOfItsQuarterOrYear()
            ' MNP is set to 12, and May 2015 ("2015005") is the input period.
            Csla.ApplicationContext.GlobalContext("MNP") = 12
            Dim may As Object() = {"2015005"}
            ' The results for 2015005 are 2015004 and 2015006 (the quarter's bounds), 2015001 and
            ' 2014012. MONTH2PERIOD with 3 gives 2015003.
            Assert.Equal(New SmartPeriod("2015004").Text, New QAF_Imp().Evaluate(may))
            Assert.Equal(New SmartPeriod("2015006").Text, New QAT_Imp().Evaluate(may))
            Assert.Equal(New SmartPeriod("2015001").Text, New QHF_Imp().Evaluate(may))
            Assert.Equal(New SmartPeriod("2014012").Text, New YH_Imp().Evaluate(may))
            Assert.Equal(New SmartPeriod("2015003").Text, New MONTH2PERIOD_Imp().Evaluate(New Object() {3, "2015005"}))
        End Sub

    End Class

End Namespace
