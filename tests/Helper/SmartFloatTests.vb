Imports Xunit
Imports velvatix.Helper

Namespace Helper

    Public Class SmartFloatTests

        <Fact>
        Public Sub AnAmountMayBeTypedAsAFormula()
            ' Text is evaluated as arithmetic with the usual precedence, so 2*3+1 gives 7 and the
            ' brackets make (2+3)*4 give 20.
            Assert.Equal(1.5D, SmartFloat.StringToFloat("1.5"))
            Assert.Equal(7D, SmartFloat.StringToFloat("2*3+1"))
            Assert.Equal(20D, SmartFloat.StringToFloat("(2+3)*4"))
        End Sub

        <Fact>
        Public Sub AFormulaMayHoldADecimalPointOrAMinus()
            ' Numbers inside a formula may have a decimal point, and a minus between terms
            ' subtracts, so 1.5*2 gives 3 and 10-3 gives 7.
            Assert.Equal(3D, SmartFloat.StringToFloat("1.5*2"))
            Assert.Equal(7D, SmartFloat.StringToFloat("10-3"))
        End Sub

        <Fact>
        Public Sub AddingOrSubtractingKeepsEveryDigitOfAnAmount()
            ' Adding or taking 0.01 from 1234567.89 must give the exact cent, and an empty
            ' SmartFloat or SmartInt32 subtracts as zero, leaving 5.
            Assert.Equal(1234567.9D, (New SmartFloat(1234567.89D) + 0.01D).Float)
            Assert.Equal(1234567.88D, (New SmartFloat(1234567.89D) - 0.01D).Float)
            Assert.Equal(5D, New SmartFloat(5D) - New SmartFloat())
            Assert.Equal(5, New SmartInt32(5) - New SmartInt32(True))
        End Sub

        <Fact>
        Public Sub TextThatIsNoNumberIsRefused()
            ' Text with no number in it throws ArgumentException instead of giving zero.
            Assert.Throws(Of ArgumentException)(Function() SmartFloat.StringToFloat("abc"))
        End Sub
    End Class

End Namespace
