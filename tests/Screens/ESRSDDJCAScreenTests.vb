' The ledger screens ESR, SDD and JCA, opened by their codes in a host as the main window opens
' them, against the SQL Server stand-in.
Imports Xunit
Imports velvatix.Helper
Imports velvatix.UI
Imports CYTERIA.Tests.Jobs.School

Namespace Screens

    Partial Public Class LAScreenTests

        ''' <summary>
        ''' Each row gives a screen code, its key boxes as name=value pairs for Run, and one text
        ''' box whose value must survive saving, examining and amending.
        ''' </summary>
        <Theory>
        <InlineData("ESR", "AccntCodeKrypton=111;JrnalNoKrypton=5;JrnalLineKrypton=2;TreferenceKrypton=PT0005", "ExtDescriptn1Krypton")>
        <InlineData("SDD", "SdCodeKrypton=HP", "Desc1Krypton")>
        Public Sub ARecordIsCreatedRefusedTwiceExaminedAmendedAndDeleted(ByVal code As String, ByVal typed As String, ByVal field As String)
            Using host As New ScreenHost
                Dim part As UIPart = host.Open(code, Nothing)
                ' The box is read again on each call, since it shows whichever record the screen
                ' holds at that moment.
                Dim text As Func(Of String) = Function() CType(CYTERIAUI.Screens.Member(part, field & "TextBox"), TextBox).Text
                Run(part, "Create", typed)
                Type(part, field, "Tháng 9")
                part.KeyDownHandler(part, New KeyEventArgs(Keys.F7))
                ' Creating under the same keys again must be refused with the Create_AlreadyExists
                ' message, built from the screen's own resource name.
                Run(part, "Create", typed)
                Assert.Contains(String.Format(SatResourceProxy.ResStr("Create_AlreadyExists"), SatResourceProxy.ResStr(code)), host.Messages)
                CYTERIAUI.Screens.Route(part, "Escape")
                Run(part, "Examine", typed)
                Assert.Equal("Tháng 9", text())
                CYTERIAUI.Screens.Route(part, "Amend")
                Type(part, field, "Tháng 10")
                part.KeyDownHandler(part, New KeyEventArgs(Keys.F7))
                Run(part, "Examine", typed)
                Assert.Equal("Tháng 10", text())
                ' Delete asks for confirmation and is answered OK. Examine must then report the
                ' record gone with the NotExists message.
                SchoolYearTests.Answering(Sub() Run(part, "Delete", typed), SchoolYearTests.OK)
                Run(part, "Examine", typed)
                Assert.Contains(String.Format(SatResourceProxy.ResStr("NotExists"), SatResourceProxy.ResStr(code), "Examine"), host.Messages)
                Assert.Empty(host.Errors)
            End Using
        End Sub

        <Fact>
        Public Sub TheCorrespondentAccountFieldIsSavedAndRunFillsItOnThePostedJournals()
            ' Two balanced journals are posted directly, and their numbers bound the range given
            ' to Run below.
            Dim first As Integer = PostJournal("PT", 70D)
            Dim last As Integer = PostJournal("PT", 30D)
            Try
                Using host As New ScreenHost
                    Dim part As UIPart = host.Open("JCA", Nothing)
                    Type(part, "AccountHolderKrypton", "T5")
                    ' The OK click asks a question, which is answered OK before the settings are
                    ' saved.
                    SchoolYearTests.Answering(Sub() CYTERIAUI.Screens.Click(CType(CYTERIAUI.Screens.Member(part, "btnOK"), Control)), SchoolYearTests.OK)
                    Assert.Contains(SatResourceProxy.ResStr("Correspondent Account Settings are saved"), host.Messages)
                    ' The screen is opened again so that Run works from the saved setting rather
                    ' than from the first screen's state.
                    part = host.Open("JCA", Nothing)
                    ' The Run click opens a range dialog. The handler fills its from and to boxes
                    ' with the two journal numbers and closes it with OK.
                    SchoolYearTests.Answering(Sub() CYTERIAUI.Screens.Click(CType(CYTERIAUI.Screens.Member(part, "btnRun"), Control)),
                                              Sub(range)
                                                  CType(CYTERIAUI.Screens.Member(range, "_from"), TextBox).Text = first.ToString
                                                  CType(CYTERIAUI.Screens.Member(range, "_to"), TextBox).Text = last.ToString
                                                  range.DialogResult = DialogResult.OK
                                              End Sub, SchoolYearTests.OK)
                    Assert.Empty(host.Errors)
                    For n As Integer = first To last
                        ' The last message is checked for every n, so it must name each processed
                        ' journal. Each line then carries the other line's account in AnalT5: 111
                        ' gets 131 and 131 gets 111.
                        Assert.Contains("JCA processed journal " & n, host.Messages.Last)
                        Dim lines As CYTERIA.BO.LA.LQList = CYTERIA.BO.LA.LQList.GetByJournalNo(n)
                        Assert.Equal({"111:131", "131:111"}, lines.Select(Function(l As CYTERIA.BO.LA.LQ) l.AccntCode.Trim & ":" & l.AnalT5.Trim).ToArray)
                    Next
                End Using
            Finally
                ' The field holds for every journal posted after, so it is set back to none.
                Dim setting As New CYTERIA.BO.LA.JCA With {.AccountHolder = ""}
                CYTERIA.BO.LA.JCA.Save()
            End Try
        End Sub

    End Class

End Namespace
