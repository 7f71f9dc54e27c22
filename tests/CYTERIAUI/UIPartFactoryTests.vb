Imports Xunit
Imports CYTERIA.UI

Namespace CYTERIAUI

    ''' <summary>
    ''' Each code passed to GetPart must give the screen class named beside it, and a code with no
    ''' screen must give Nothing rather than an exception.
    ''' </summary>
    Public Class UIPartFactoryTests

        <Fact>
        Public Sub ACodeOpensItsScreenInAnyCaseAndAnUnknownCodeOpensNone()
            ' The school that the start reads from the general parameters (SQ's new sequence takes it).
            Csla.ApplicationContext.GlobalContext("SCHOOL") = CYTERIA.BO.GP.BlankGP()
            ' Lower-case "cd" and mixed-case "Cp" open the same classes as their upper-case forms,
            ' and two different codes, SQ and sn, both open SQNUI.
            Assert.IsType(Of CDUI)(UIPartFactory.GetPart("cd", Nothing))
            Assert.IsType(Of CPUI)(UIPartFactory.GetPart("Cp", Nothing))
            Assert.IsType(Of SQNUI)(UIPartFactory.GetPart("SQ", Nothing))
            Assert.IsType(Of SQNUI)(UIPartFactory.GetPart("sn", Nothing))
            ' HP and an invented code both give Nothing, so the factory returns no part instead of
            ' throwing for a code it does not map.
            Assert.Null(UIPartFactory.GetPart("HP", Nothing))
            Assert.Null(UIPartFactory.GetPart("NOSUCHCODE", Nothing))
        End Sub
    End Class

End Namespace
