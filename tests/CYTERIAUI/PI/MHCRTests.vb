' The held credit returns (MHCR), opened by its code in a host as the main window opens it, against
' the SQL Server stand-in. Nothing in the program marks a held line 'CR': the test marks them as an
' import or another program would.
Imports Xunit
Imports velvatix.Helper
Imports velvatix.Security
Imports velvatix.BO
Imports velvatix.UI
Imports CYTERIA.BO
Imports CYTERIA.BO.PI
Imports Janus.Windows.GridEX

Namespace CYTERIAUI.PI

    ''' <summary>
    ''' Runs serially with the other "SqlServer" classes and shares their fixture.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class MHCRTests
        Implements IDisposable

        ''' <summary>
        ''' This entity code differs from the ones the other test classes here use, so their held
        ''' and posted movements stay apart.
        ''' </summary>
        Private Const Entity As String = "MCR"
        ''' <summary>
        ''' Field initialisers run before the constructor body, so this captures the current period
        ''' before the constructor overwrites "CP"; Dispose puts it back.
        ''' </summary>
        Private ReadOnly _cp As Object = Csla.ApplicationContext.GlobalContext("CP")

        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            DBO.VeryfyingAndRepair_All_DBOs()
            velvatixPrincipal.Logout()
            ' The superuser login must succeed before anything is saved; if it fails the assertion
            ' stops the setup.
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            Csla.ApplicationContext.GlobalContext("CP") = "2024001"
            DBO.Install_Entity_DBOs_If_Needed(Entity)
            Dim school As GP = CType(GP.BlankGP(), GP)
            school.MySchoolID = "00"
            Csla.ApplicationContext.GlobalContext("SCHOOL") = school
            ' Unlike MovementScreenTests, the period definition and values are saved without an
            ' Exists check.
            Dim definition As BD = BD.NewBD()
            definition.MaxPeriod = "12"
            definition.CurrentPeriod = "001/2024"
            definition.Save()
            Dim values As MV = MV.NewMV()
            values.Value1 = "STD"
            values.Value2 = "C1"
            values.Value3 = "AVE"
            values.Save()
            Dim lo As CYTERIA.BO.PB.LO = CYTERIA.BO.PB.LO.NewLO("KCR")
            lo.Descriptn = "Kho"
            lo.Save()
            ' CR1 and CR2 are the only items the held movement uses.
            For Each item As String In {"CR1", "CR2"}
                Dim ir As CYTERIA.BO.PB.IR = CYTERIA.BO.PB.IR.NewIR(item)
                ir.Descriptn = item
                ir.Save()
            Next
            ' "NR" is a receipt type ("R") with cost control on, which the held movement below is
            ' built from.
            Dim type As MD = MD.NewMD("NR")
            type.Descriptn = "Nhập trả"
            type.Rit = "R"
            type.PhBalance = True
            type.Cost1Ctrl = "Y"
            type.Save()
        End Sub

        ''' <summary>
        ''' Restores the period captured in _cp and logs out, so the next test class starts from the
        ''' same context.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Csla.ApplicationContext.GlobalContext("CP") = _cp
            velvatixPrincipal.Logout()
        End Sub

        <Fact>
        Public Sub ApprovalPostsTheCheckedCreditReturnsUnderTheTypedReferenceAndCancelClearsTheRest()
            Dim m As M = M.NewM("NR")
            m.Period = "001/2024"
            m.MvmntRef = "PT1"
            m.MvmntDate = "20240120"
            m.Location = "KCR"
            ' Three lines, CR1 twice, so the grid order CR1, CR2, CR1 can be checked and one CR1
            ' is left after approval.
            m.AddSelectedItems({"CR1", "CR2", "CR1"})
            For Each line As MLine In m.Mlines
                line.Quantity = "2"
                line.Cost1 = 3D
            Next
            ' Holding the movement leaves its lines in the held table that the next statement
            ' updates.
            m.Hold()
            ' With no WHERE clause, every held row in this entity's table is marked 'CR', which is
            ' what lets MHCR list them.
            SQLCommander.RunInsertUpdate("UPDATE SMMFMOH" & Entity & " SET ID_ALLOC = 'CR'", "")

            Using host As New Global.CYTERIA.Tests.Screens.ScreenHost
                Dim part As UIPart = host.Open("MHCR", Nothing)
                part.RefreshUIPart()
                ' Reads the "IC" menu XML from the resources and takes the one node whose cmd is
                ' MHCR; Single throws if there is none or more than one.
                Dim node As XElement = XElement.Parse(New Resources.ResourceManager("CYTERIA.Resources", GetType(CYTERIA.LanletecSM).Assembly).GetString("IC")).Descendants("node").Single(Function(n) n.@cmd = "MHCR")
                Assert.Equal(part.SecurityKey, node.@tag)
                ' The screen's security key must be among the permission rows of role "RCR".
                Assert.Contains(part.SecurityKey, velvatix.Security.PS.OP.NewOP("RCR", Entity).OPDList.Select(Function(r) r.Id))
                Dim grid As GridEX = CType(Screens.Member(part, "GridEX1"), GridEX)
                ' A function rather than a list, because the grid's rows change after Approval and
                ' StudentCancel and must be read again each time; only rows bound to an IA are
                ' counted.
                Dim lines As Func(Of GridEXRow()) = Function() grid.GetRows().Where(Function(r) TypeOf r.DataRow Is IA).ToArray
                Assert.Equal({"CR1", "CR2", "CR1"}, lines().Select(Function(r) CType(r.DataRow, IA).ItemCode.Trim))

                ' Checks the first CR1 and CR2, leaving the second CR1 unchecked.
                lines()(0).CheckState = RowCheckState.Checked
                lines()(1).CheckState = RowCheckState.Checked
                ' The handler is armed before Approval is routed, because the input dialog blocks
                ' until closed; "BK9" typed there becomes the receipt reference.
                SelectorTests.WhenOpen(Of CYTERIA.UI.GetUserInput)(
                    Sub(dlg)
                        dlg.Controls.OfType(Of ComboBox).Single().Text = "BK9"
                        dlg.AcceptButton.PerformClick()
                    End Sub, Sub() Screens.Route(part, "Approval"))
                ' The message names the posted batch: "Nghiệp vụ kho số n đã được ghi sổ".
                Dim posted As IAList = IAList.GetIAListByBatchNo(host.Messages.Last.Split(" "c)(4))
                ' Only the two checked lines are posted, each under the typed reference BK9.
                Assert.Equal({"CR1:BK9", "CR2:BK9"}, posted.Select(Function(l As IA) l.ItemCode.Trim & ":" & l.RecptRef.Trim))
                ' The unchecked second CR1 is the only row left.
                Dim rest As GridEXRow = Assert.Single(lines())

                ' Explode works on the current row, so the grid is moved to the remaining line
                ' first.
                grid.Row = rest.RowIndex
                Screens.Route(part, "Explode")
                Assert.Equal("CR1 không có thành phần con", host.Messages.Last)
                rest.CheckState = RowCheckState.Checked
                ' Cancel acts on checked rows, so the last line is checked first; afterwards
                ' neither the grid nor the stored MHCR list holds any line.
                Screens.Route(part, "StudentCancel")
                Assert.Equal("1 nghiệp vụ kho được hủy", host.Messages.Last)
                Assert.Empty(lines())
                Assert.Empty(IAList.GetMHCRList())
                Assert.Empty(host.Errors)
            End Using
        End Sub
    End Class

End Namespace
