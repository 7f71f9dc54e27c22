' The school's cash journals as a user works them: a receipt started (CE), entered and posted or
' held (CED), found among the held ones (CH), listed (CJLS, CQ), printed (DGUI) and reversed (CER),
' each screen opened by its code in a host as the main window opens it, against the SQL Server
' stand-in.
Imports Xunit
Imports velvatix.Helper
Imports velvatix.Security
Imports velvatix.UI
Imports CYTERIA.BO
Imports CYTERIA.Tests.Screens

Namespace Jobs.Cash

    <Collection("SqlServer")>
    Public Class CashJournalTests
        Implements IDisposable

        Private Const Entity As String = "CSH"
        Private Const Student As String = "HS0101"
        Private ReadOnly _cp As Object = Csla.ApplicationContext.GlobalContext("CP")

        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            DBO.VeryfyingAndRepair_All_DBOs()
            velvatixPrincipal.Logout()
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            Csla.ApplicationContext.GlobalContext("CP") = "2024009"
            Csla.ApplicationContext.GlobalContext("MNP") = 12
            DBO.Install_Entity_DBOs_If_Needed(Entity)
            Dim school As GP = CType(GP.BlankGP(), GP)
            school.MySchoolID = "00"
            Csla.ApplicationContext.GlobalContext("SCHOOL") = school
            If Not SQN.Exists("PT") Then
                Dim sequence As SQN = SQN.NewSQN("PT")
                sequence.Description = "Số phiếu thu"
                sequence.Format = "PT{0:00000}"
                sequence.Save()
            End If
            If Not JS.Exists("PT") Then
                Dim type As JS = JS.NewJS("PT")
                type.JournalName = "Phiếu thu học phí"
                type.SequenceCode = "PT"
                type.Save()
            End If
            If Not ST.Exists(Student) Then
                Dim pupil As ST = ST.NewST(Student)
                pupil.StudentName = "Lê Văn"
                pupil.StudentFirstName = "Cường"
                pupil.Save()
            End If
            If Not PB.IR.Exists("HP01") Then
                Dim fee As PB.IR = PB.IR.NewIR("HP01")
                fee.Descriptn = "Học phí tháng"
                fee.BasePrice1 = 450000D
                fee.Save()
            End If
            JSInfoList.InvalidateCache()
            STInfoList.InvalidateCache()
            SQNInfoList.InvalidateCache()
            PB.IRInfoList.InvalidateCache()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Csla.ApplicationContext.GlobalContext("CP") = _cp
            velvatixPrincipal.Logout()
        End Sub

        ''' <summary>CE: the journal type typed and the student chosen, the start button sends the new receipt to CED.</summary>
        Private Shared Function Start(ByVal host As ScreenHost) As velvatixCmdArgs
            Dim part As UIPart = host.Open("CE", Nothing)
            Dim type As TextBox = CType(UI007.Screens.Member(part, "JrnalTypeTextBox"), TextBox)
            type.Text = "PT"
            type.DataBindings(0).WriteValue()
            part.GetType().GetMethod("JrnalTypeTextBox_Validated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(part, New Object() {Nothing, Nothing})
            Dim students As BindingSource = CType(UI007.Screens.Member(part, "STInfoListBindingSource"), BindingSource)
            students.Position = students.List.Cast(Of STInfo).ToList.FindIndex(Function(s) s.Stcode = Student)
            UI007.Screens.Click(CType(UI007.Screens.Member(part, "btnStartJournal"), Control))
            Assert.Empty(host.Errors)
            Return host.Launched.Last
        End Function

        ''' <summary>CED: one line of the fee typed into the grid's new row, then the command of the action bar.</summary>
        Private Shared Function Enter(ByVal host As ScreenHost, ByVal args As velvatixCmdArgs, ByVal quantity As Decimal, ByVal cmd As String) As CJH
            Dim part As UIPart = host.Open("CED", args)
            UI007.Screens.Route(part, "Amend")
            Dim grid As DataGridView = CType(UI007.Screens.Member(part, "GridEX1"), DataGridView)
            For Each cell As String In {"ItemCode=HP01", "Quantity=" & quantity}
                grid.CurrentCell = grid.Rows(0).Cells(cell.Split("="c)(0))
                Assert.True(grid.BeginEdit(True))
                grid.EditingControl.Text = cell.Split("="c)(1)
                Assert.True(grid.EndEdit())
                Application.DoEvents()
            Next
            UI007.Screens.Route(part, cmd)
            Assert.Empty(host.Errors)
            Return CType(UI007.Screens.Member(part, "_CJ"), CJH)
        End Function

        <Fact>
        Public Sub AReceiptStartedForAStudentIsPostedAndListedAndPrinted()
            Using host As New ScreenHost
                Dim args As velvatixCmdArgs = Start(host)
                Assert.Equal("CED", args.ShortCut)
                Dim receipt As CJH = Enter(host, args, 2D, "Post")
                Dim number As Integer = CInt(Text.RegularExpressions.Regex.Match(Assert.Single(host.Messages), "[0-9]+").Value)
                Dim posted As CJH = CJH.GetCJH(number, "00")
                Assert.Equal(Student, posted.Stcode)
                Assert.Equal(900000D, posted.Lines.Sum(Function(l As CJDLine) l.Value04))

                host.Launched.Clear()
                Dim selection As UIPart = host.Open("CJLS", Nothing)
                UI007.Screens.Route(selection, "Extract")
                Dim listing As UIPart = host.Open("CQ", Assert.Single(host.Launched))
                Dim rows As DataTable = CType(CType(UI007.Screens.Member(listing, "BindingSource1"), BindingSource).DataSource, DataTable)
                Assert.Contains(rows.Rows.Cast(Of DataRow), Function(r) r("STCODE").ToString.Trim = Student)
                Assert.Empty(host.Errors)

                host.Launched.Clear()
                Dim preview As UIPart = host.Open("DGUI", New velvatixCmdArgs("DGUI", CObj(New CYTERIA.UI.RD_ParamsBag With {.RdCode = "PHIEUTHU", .Data = posted})))
                Assert.NotNull(UI007.Screens.Member(preview, "_xls"))
                Assert.Empty(host.Errors)
            End Using
        End Sub

        <Fact>
        Public Sub AHeldReceiptIsFoundAmongTheHeldOnesAndPostedFromThere()
            Using host As New ScreenHost
                Enter(host, Start(host), 1D, "Hold")
                host.Launched.Clear()
                Dim held As UIPart = host.Open("CH", Nothing)
                Dim list As CJInfoList = CType(UI007.Screens.Member(held, "_List"), CJInfoList)
                Assert.Contains(list.Cast(Of CJInfo), Function(j) j.Stcode = Student AndAlso j.Total = 450000D)
                UI007.Screens.Route(held, "Amend")
                Dim args As velvatixCmdArgs = Assert.Single(host.Launched)
                Dim editor As UIPart = host.Open("CED", args)
                UI007.Screens.Route(editor, "Post")
                Assert.Empty(host.Errors)
                Assert.DoesNotContain(CJInfoList.GetHoldCJInfoList().Cast(Of CJInfo), Function(j) j.JrnalNo = CType(args.BO, CJH).JrnalNo)
            End Using
        End Sub
    End Class

End Namespace
