' The screens outside the ledger SY, ST, RD, OP, ITV, IR and ME, and the school's editors SC, CL and
' SQ, opened by their codes in a host as the main window opens them, against the SQL Server stand-in.
Imports Xunit
Imports velvatix.Helper
Imports velvatix.Security
Imports velvatix.UI
Imports CYTERIA.BO

Namespace Screens

    ''' <summary>
    ''' Tests in the SqlServer collection do not run alongside each other, and each one receives the
    ''' server the collection shares. xUnit builds a new instance for every test, so the constructor
    ''' below runs before each test and Dispose runs after it.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class OtherScreenTests
        Implements IDisposable

        ''' <summary>
        ''' Each test works in this entity. The OP cases type Dtb=OTH so that the role they create
        ''' lands in it.
        ''' </summary>
        Private Const Entity As String = "OTH"
        Private Const Period As String = "001/2024"
        Private Const SunPeriod As String = "2024001"
        ''' <summary>
        ''' Field initializers run before the constructor body, so this holds the period that was
        ''' current before the constructor overwrote it. Dispose puts it back.
        ''' </summary>
        Private ReadOnly _cp As Object = Csla.ApplicationContext.GlobalContext("CP")

        Public Sub New(ByVal server As SqlServerFixture)
            ' The fixture's connection string is registered before the DBO checks and the login,
            ' so they run against the fixture's database.
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            DBO.VeryfyingAndRepair_All_DBOs()
            velvatixPrincipal.Logout()
            ' Logging out first means that a principal left over from an earlier test cannot
            ' decide the outcome. The assert makes a failed login stop the test here rather than
            ' on a screen.
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            Csla.ApplicationContext.GlobalContext("CP") = SunPeriod
            ' The entity's objects are installed only after DTB names the entity, and the
            ' installer receives the same name.
            DBO.Install_Entity_DBOs_If_Needed(Entity)
            ' A blank GP whose school id is 00 is stored as SCHOOL, so any screen that reads the
            ' current school finds one.
            Dim school As GP = CType(GP.BlankGP(), GP)
            school.MySchoolID = "00"
            Csla.ApplicationContext.GlobalContext("SCHOOL") = school
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' The saved period is restored, and the superuser session ends, so the next test
            ' starts from its own constructor.
            Csla.ApplicationContext.GlobalContext("CP") = _cp
            velvatixPrincipal.Logout()
        End Sub

        ''' <summary>Boxes typed as "Name=value;Name=value", each written to the object as leaving the box writes it.</summary>
        Friend Shared Sub Type(ByVal part As UIPart, ByVal typed As String)
            ' Each pair must hold an '='. The value is the text after the first '=' up to any
            ' second one, so a typed value can contain neither ';' nor '='. For example,
            ' "Format=BL{0:0000}" gives the box Format and the text BL{0:0000}.
            For Each pair As String In typed.Split(";"c)
                Dim tb As TextBox = Box(part, pair.Split("="c)(0))
                tb.Text = pair.Split("="c)(1)
                ' Only a bound box that is not read-only pushes its text into the object. A
                ' read-only box keeps the typed text on screen alone, as leaving it would.
                If tb.DataBindings.Count > 0 AndAlso Not tb.ReadOnly Then tb.DataBindings(0).WriteValue()
            Next
        End Sub

        Friend Shared Function Box(ByVal part As UIPart, ByVal name As String) As TextBox
            ' A field name maps to its box by the TextBox suffix. For example, "Descriptn" finds
            ' DescriptnTextBox.
            Return CType(CYTERIAUI.Screens.Member(part, name & "TextBox"), TextBox)
        End Function

        ''' <summary>A command of the action bar, its keys typed, then the data typed, each confirmed with F7.</summary>
        Friend Shared Sub Run(ByVal part As UIPart, ByVal cmd As String, ByVal keys As String, Optional ByVal data As String = "")
            ' The command is routed before any typing, so the key boxes are the ones the command
            ' makes editable.
            CYTERIAUI.Screens.Route(part, cmd)
            Type(part, keys)
            ' The first F7 confirms the keys alone, which is where Create or Examine looks the
            ' record up.
            part.KeyDownHandler(part, New KeyEventArgs(Windows.Forms.Keys.F7))
            ' With no data, Run stops after the key step. Examine uses this, and so does a Create
            ' whose key already exists.
            If data = "" Then Return
            Type(part, data)
            ' The second F7 saves the typed data.
            part.KeyDownHandler(part, New KeyEventArgs(Windows.Forms.Keys.F7))
        End Sub

        ''' <summary>
        ''' Each row gives a screen code, its key boxes, the data it types, and one of those data
        ''' fields with the value expected back when the record is examined.
        ''' </summary>
        <Theory>
        <InlineData("SY", "Code=Y2024", "Descriptn=Năm học 2024;StartPeriod=009/2024;EndPeriod=005/2025", "Descriptn", "Năm học 2024")>
        <InlineData("ST", "Stcode=HS0001", "StudentName=Nguyễn Văn;StudentFirstName=An;Gender=M", "StudentFirstName", "An")>
        <InlineData("RD", "ReportDefinition=PHIEUNK", "Descriptn=Phiếu nhập kho;LayoutType=ML", "LayoutType", "ML")>
        <InlineData("OP", "RoleId=KT;Dtb=OTH", "DefaultPermission=N", "DefaultPermission", "N")>
        <InlineData("IR", "ItemCode=VPP01", "Descriptn=Vở học sinh;UnitStock=QUYEN", "UnitStock", "QUYEN")>
        <InlineData("SC", "SchoolID=03", "Descriptn=Trường Tây Lộc;Address=5 Lê Duẩn", "Address", "5 Lê Duẩn")>
        <InlineData("CL", "ClassID=2B", "Descriptn=Lớp 2B;SchoolID=03;TeacherID=GV02", "TeacherID", "GV02")>
        <InlineData("SQ", "Code=BL", "Description=Biên lai;Format=BL{0:0000};Mode=A", "Format", "BL{0:0000}")>
        Public Sub AnEditorCreatesARecordUnderTheKeysTypedAndExaminesItAgain(ByVal code As String, ByVal keys As String, ByVal data As String, ByVal field As String, ByVal value As String)
            Using host As New ScreenHost
                Dim part As UIPart = host.Open(code, Nothing)
                Run(part, "Create", keys, data)
                ' A Create that succeeds leaves no error, and the screen returns to Ready.
                Assert.Empty(host.Errors)
                Assert.Equal(PartStages.Ready, CYTERIAUI.Screens.Stage(part))
            End Using
            ' A second host opens a new screen, so the value read back comes from the stored
            ' record and not from the first screen's object.
            Using host As New ScreenHost
                Dim part As UIPart = host.Open(code, Nothing)
                Run(part, "Examine", keys)
                ' The box text is trimmed before the comparison.
                Assert.Equal(value, Box(part, field).Text.Trim)
                Assert.Empty(host.Errors)
            End Using
        End Sub

        <Fact>
        Public Sub AnItemKeyedAgainOnCreateIsAmendedAsTheRecordItsKeyNames()
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("IR", Nothing)
                Run(part, "Create", "ItemCode=VPP02", "Descriptn=Bút bi;UnitStock=CAY")
                ' After the save, the rate box shows 0 although no rate was typed.
                Assert.Equal("0", Box(part, "OverDueRate").Text)
            End Using
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("IR", Nothing)
                ' The key VPP02 is typed again on Create with no data, so Run returns after the
                ' key step. The screen is left on the record that already exists.
                Run(part, "Create", "ItemCode=VPP02")
                ' Amend then edits that record in place, and only the description is typed.
                CYTERIAUI.Screens.Route(part, "Amend")
                Type(part, "Descriptn=Bút bi xanh")
                part.KeyDownHandler(part, New KeyEventArgs(Windows.Forms.Keys.F7))
                Assert.Empty(host.Errors)
            End Using
            ' The record is read back from the database. The description holds the amended text,
            ' and the unit typed at creation is unchanged, so the amend did not blank the fields
            ' it left alone.
            Dim back As PB.IR = PB.IR.GetIR("VPP02")
            Assert.Equal("Bút bi xanh", back.Descriptn)
            Assert.Equal("CAY", back.UnitStock)
        End Sub

        <Fact>
        Public Sub AnEditorStepsToTheNextAndThePreviousRecordWithNoEndOfListMessage()
            ' The two items are added only when they are missing, so the test can run again
            ' against the same database.
            For Each item As String In {"NAV1", "NAV2"}
                If PB.IR.Exists(item) Then Continue For
                Dim ir As PB.IR = PB.IR.NewIR(item)
                ir.Descriptn = item
                ir.Save()
            Next
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("IR", Nothing)
                ' Navigation starts from NAV1, examined by its key. The test expects Next to reach
                ' NAV2 and Previous to return to NAV1.
                Run(part, "Examine", "ItemCode=NAV1")
                CYTERIAUI.Screens.Route(part, "Next")
                Assert.Equal("NAV2", Box(part, "ItemCode").Text.Trim)
                CYTERIAUI.Screens.Route(part, "Previous")
                Assert.Equal("NAV1", Box(part, "ItemCode").Text.Trim)
                ' The messages are looked up through the resource proxy, so they are compared in
                ' the same text the host collected.
                Assert.DoesNotContain(SatResourceProxy.ResStr("End of the list, no more record"), host.Messages)
                Assert.DoesNotContain(SatResourceProxy.ResStr("Begin of the list, no more record"), host.Messages)
                Assert.Empty(host.Errors)
            End Using
        End Sub

        <Fact>
        Public Sub AnItemValueTakesTheNextNumberAndOpensOnTheNumberItsCallerSends()
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("ITV", Nothing)
                ' The key typed is ValueId=0, and the saved record must carry a number above 0
                ' once it is stored.
                Run(part, "Create", "ValueId=0", "ItemCode=HP91;Descriptn=Học phí học kỳ 1;FromDate=20240901;ToDate=20241231;Value1=1500000")
                Assert.Empty(host.Errors)
            End Using
            ' The saved value is found by its item code, and Single requires exactly one value
            ' with HP91.
            Dim saved As PB.ITVInfo = PB.ITVInfoList.GetITVInfoList.Cast(Of PB.ITVInfo).Single(Function(v) v.ItemCode = "HP91")
            Assert.True(CInt(saved.ValueId) > 0)
            Using host As New ScreenHost
                ' The screen is opened with the number in its arguments, as a caller opens it, so
                ' no key is typed. The description must already be on screen.
                Dim part As UIPart = host.Open("ITV", New velvatixCmdArgs("ITV", saved.ValueId))
                Assert.Equal("Học phí học kỳ 1", Box(part, "Descriptn").Text)
                Assert.Empty(host.Errors)
            End Using
        End Sub

        <Fact>
        Public Sub AnItemValueKeepsTheSignOfItsValuesThroughItsBoxes()
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("ITV", Nothing)
                Run(part, "Create", "ValueId=0")
                ' Typing starts on a screen already in Create, with a new value number, and the
                ' values include a fraction and a negative number.
                Type(part, "ItemCode=HP92;FromDate=20261201;ToDate=20261231;Value1=5.5;Value2=7;Value3=-3")
                ' The boxes are left a second time, as tabbing back through them leaves them.
                Type(part, String.Join(";", {"Value1", "Value2", "Value3"}.Select(Function(n) n & "=" & Box(part, n).Text)))
                part.KeyDownHandler(part, New KeyEventArgs(Windows.Forms.Keys.F7))
                Assert.Empty(host.Errors)
            End Using
            Dim saved As PB.ITVInfo = PB.ITVInfoList.GetITVInfoList.Cast(Of PB.ITVInfo).Single(Function(v) v.ItemCode = "HP92")
            ' After the two passes, the stored values must still be 5.5, 7 and -3.
            Assert.Equal({5.5D, 7D, -3D}, {saved.Value1, saved.Value2, saved.Value3})
            Using host As New ScreenHost
                ' The reopened screen must show the same three values, formatted without trailing
                ' zeros.
                Dim part As UIPart = host.Open("ITV", New velvatixCmdArgs("ITV", saved.ValueId))
                Assert.Equal({"5.5", "7", "-3"}, {Box(part, "Value1").Text, Box(part, "Value2").Text, Box(part, "Value3").Text})
            End Using
        End Sub

        <Fact>
        Public Sub AStudentsCommandsOpenTheSheetsOfThatStudent()
            ' The student is added only when missing.
            If Not ST.Exists("HS0002") Then
                Dim student As ST = ST.NewST("HS0002")
                student.StudentName = "Trần Thị"
                student.StudentFirstName = "Bình"
                student.Save()
            End If
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("ST", Nothing)
                Run(part, "Examine", "Stcode=HS0002")
                ' Each command is routed in turn on the examined student, and each one adds its
                ' launch to host.Launched.
                For Each cmd As String In {"Movement", "Transaction", "CashReceipt", "Services"}
                    CYTERIAUI.Screens.Route(part, cmd)
                Next
                ' The order of launches follows the order of commands: Movement opens STMQUI,
                ' Transaction opens STLQUI, CashReceipt opens STCQUI and Services opens STSSUI.
                ' Every launch carries the student code as its ID.
                Assert.Equal({"STMQUI:HS0002", "STLQUI:HS0002", "STCQUI:HS0002", "STSSUI:HS0002"},
                             host.Launched.Select(Function(a) a.ShortCut & ":" & a.ID).ToArray)
                Assert.Empty(host.Errors)
            End Using
        End Sub

        <Fact>
        Public Sub APermissionChangedInTheGridIsSavedWithTheRole()
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("OP", Nothing)
                ' The role TV is created in entity OTH with default permission Y, and the test
                ' then amends it in the same screen.
                Run(part, "Create", "RoleId=TV;Dtb=OTH", "DefaultPermission=Y")
                CYTERIAUI.Screens.Route(part, "Amend")
                Dim grid As DataGridView = CType(CYTERIAUI.Screens.Member(part, "OPDGridView"), DataGridView)
                ' The grid must have at least one row, or there would be no permission to change.
                Assert.True(grid.Rows.Count > 0)
                grid.CurrentCell = grid.Rows(0).Cells("PermissionColumn")
                ' BeginEdit returns True only when the cell opened for editing.
                Assert.True(grid.BeginEdit(True))
                grid.EditingControl.Text = "Y"
                ' EndEdit commits the editing control's text to the cell, and this must happen
                ' before F7 saves.
                Assert.True(grid.EndEdit())
                part.KeyDownHandler(part, New KeyEventArgs(Windows.Forms.Keys.F7))
                Assert.Empty(host.Errors)
            End Using
            ' The role is read back by role and entity, and the first line of its permission list
            ' holds the edited Y.
            Assert.Equal("Y", velvatix.Security.PS.OP.GetOP("TV", "OTH").OPDList(0).Permission)
        End Sub

        <Fact>
        Public Sub AnItemShowsItsAssemblyAndOpensItsQuery()
            ' Each entry is a code and an assembly level joined by ':'. ASM1 gets level 1 and PRT1
            ' gets level 2. Either one is added only when missing.
            For Each item As String In {"ASM1:1", "PRT1:2"}
                If PB.IR.Exists(item.Split(":"c)(0)) Then Continue For
                Dim ir As PB.IR = PB.IR.NewIR(item.Split(":"c)(0))
                ir.Descriptn = item.Split(":"c)(0)
                ir.AssemblyLevel = item.Split(":"c)(1)
                ir.Save()
            Next
            If Not PI.ASTInfoList.ContainsCode("ASM1") Then
                ' The assembly ASM1 at level 1 takes two PRT1 as its first-level part.
                Dim ast As PI.AST = PI.AST.NewAST("ASM1", 1)
                ast.ItemCodeL1 = "PRT1"
                ast.QuantityL1 = "2"
                ast.Save()
            End If
            Using host As New ScreenHost
                ' The item screen opens directly on ASM1 through its arguments.
                Dim part As UIPart = host.Open("IR", New velvatixCmdArgs("IR", "ASM1"))
                Dim tree As TreeView = CType(CYTERIAUI.Screens.Member(part, "TreeView1"), TreeView)
                ' The tree must hold a single root with a single child whose name is PRT1.
                Assert.Equal("PRT1", Assert.Single(Assert.Single(tree.Nodes.Cast(Of TreeNode)).Nodes.Cast(Of TreeNode)).Name)
                ' The IQ command launches exactly one screen, and that launch carries ASM1 as its
                ' ID.
                CYTERIAUI.Screens.Route(part, "IQ")
                Assert.Equal("ASM1", Assert.Single(host.Launched).ID)
                Assert.Empty(host.Errors)
            End Using
        End Sub

        <Fact>
        Public Sub AMovementStartsOnTheTypeAndPeriodChosenAndOpensInTheMovementEditor()
            ' The definition is written only when none exists, with the test's current period.
            If Not PI.BD.Exists() Then
                Dim definition As PI.BD = PI.BD.NewBD()
                definition.MaxPeriod = "12"
                definition.CurrentPeriod = Period
                definition.Save()
            End If
            ' The movement type NK is added only when missing, with R and an M1 analysis.
            If Not PI.MD.Exists("NK") Then
                Dim type As PI.MD = PI.MD.NewMD("NK")
                type.Descriptn = "Nhập kho"
                type.Rit = "R"
                type.AnalM1 = "M1"
                type.Save()
            End If
            ' The type list cache is cleared, so the screen lists NK even when the cache was
            ' filled before NK was saved.
            PI.MDInfoList.InvalidateCache()
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("ME", Nothing)
                ' The boxes are typed with no command routed first, since this screen starts
                ' movements from its button.
                Type(part, "MvmntType=NK;Period=" & Period & ";AnalM1=K1")
                CYTERIAUI.Screens.Click(CType(CYTERIAUI.Screens.Member(part, "btnStartMovement"), Control))
                ' The launch must carry the new movement itself as its BO, with the type, the
                ' period and the analysis taken from the boxes.
                Dim started As PI.M = CType(Assert.Single(host.Launched).BO, PI.M)
                Assert.Equal("MED", host.Launched(0).ShortCut)
                Assert.Equal({"NK", Period, "K1"}, {started.MvmntType, started.Period, started.AnalM1})
                Dim editor As UIPart = host.Open("MED", host.Launched(0))
                ' Assert.Same shows that the editor works on the very object that was launched,
                ' not on a copy or a reload.
                Assert.Same(started, CYTERIAUI.Screens.Member(editor, "_m"))
                Assert.Empty(host.Errors)
            End Using
        End Sub
    End Class

End Namespace
