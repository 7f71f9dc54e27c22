' The stock jobs of PI and PB (LO, MD, MV, AS; MED with MQ and IQ; MEGR with MH; NQ with NQUI),
' opened by their codes in a host as the main window opens them and used as a user does, against
' the SQL Server stand-in.
Imports Xunit
Imports velvatix.Helper
Imports velvatix.Security
Imports velvatix.UI
Imports CYTERIA.BO
Imports CYTERIA.BO.PI

Namespace Jobs.PI

    ''' <summary>
    ''' Tests in the "SqlServer" collection share the SqlServerFixture and xUnit runs them one at a
    ''' time, so the DTB, CP and login set here are not changed by another test while one runs.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class StockJobTests
        Implements IDisposable

        Private Const Entity As String = "JPI"
        ''' <summary>
        ''' The screens and M take the period as "001/2024"; the constructor writes the same period
        ''' to CP as "2024001", year first.
        ''' </summary>
        Private Const Period As String = "001/2024"
        ''' <summary>
        ''' A field initializer runs before the constructor body overwrites CP, so this keeps the
        ''' value left by whatever ran before, and Dispose puts it back.
        ''' </summary>
        Private ReadOnly _cp As Object = Csla.ApplicationContext.GlobalContext("CP")

        ''' <summary>
        ''' The entity is chosen and its DBOs installed before any seed record is saved. Each seed
        ''' step checks Exists first, so a database already seeded by an earlier test keeps its
        ''' records and nothing is saved twice.
        ''' </summary>
        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            DBO.VeryfyingAndRepair_All_DBOs()
            velvatixPrincipal.Logout()
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            Csla.ApplicationContext.GlobalContext("CP") = "2024001"
            DBO.Install_Entity_DBOs_If_Needed(Entity)
            Dim school As GP = CType(GP.BlankGP(), GP)
            school.MySchoolID = "00"
            Csla.ApplicationContext.GlobalContext("SCHOOL") = school
            If Not BD.Exists() Then
                Dim definition As BD = BD.NewBD()
                definition.MaxPeriod = "12"
                definition.CurrentPeriod = Period
                definition.Save()
            End If
            If Not MV.Exists() Then
                Dim values As MV = MV.NewMV()
                values.Value1 = "STD"
                values.Value2 = "C1"
                values.Value3 = "AVE"
                values.Save()
            End If
            If Not CYTERIA.BO.PB.LO.Exists("KJ1") Then
                Dim lo As CYTERIA.BO.PB.LO = CYTERIA.BO.PB.LO.NewLO("KJ1")
                lo.Descriptn = "Kho J"
                lo.Save()
            End If
            ' Each entry is "code:level". Splitting on ':' gives JT1 with assembly level "1" and
            ' JT2 with "2", and the whole entry becomes the description.
            For Each item As String In {"JT1:1", "JT2:2"}
                If CYTERIA.BO.PB.IR.Exists(item.Split(":"c)(0)) Then Continue For
                Dim ir As CYTERIA.BO.PB.IR = CYTERIA.BO.PB.IR.NewIR(item.Split(":"c)(0))
                ir.Descriptn = item
                ir.AssemblyLevel = item.Split(":"c)(1)
                ir.Save()
            Next
            If Not MD.Exists("NJ") Then
                Dim type As MD = MD.NewMD("NJ")
                type.Descriptn = "Nhập"
                type.Rit = "R"
                type.PhBalance = True
                type.Cost1Ctrl = "Y"
                type.Save()
            End If
            ' Runs whether or not NJ was saved just now, so screens opened later read the MD list
            ' again instead of one cached before.
            MDInfoList.InvalidateCache()
        End Sub

        ''' <summary>
        ''' Only CP and the login are undone; DTB, SCHOOL and the seed records stay for the next
        ''' test.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Csla.ApplicationContext.GlobalContext("CP") = _cp
            velvatixPrincipal.Logout()
        End Sub

        ''' <summary>Boxes typed as "Name=value;Name=value", each written to the object as leaving the box writes it.</summary>
        Private Shared Sub Type(ByVal part As UIPart, ByVal typed As String)
            ' Empty pieces, as from a trailing ';', are skipped. Only the text between the first
            ' and second '=' is typed, and "Descriptn=Kho phụ" goes to DescriptnTextBox.
            For Each pair As String In typed.Split(";"c).Where(Function(p) p <> "")
                Dim tb As TextBox = Box(part, pair.Split("="c)(0))
                tb.Text = pair.Split("="c)(1)
                ' WriteValue pushes the text into the bound property at once; an unbound or
                ' read-only box keeps the text on screen only.
                If tb.DataBindings.Count > 0 AndAlso Not tb.ReadOnly Then tb.DataBindings(0).WriteValue()
            Next
        End Sub

        Private Shared Function Box(ByVal part As UIPart, ByVal name As String) As TextBox
            Return CType(CYTERIAUI.Screens.Member(part, name & "TextBox"), TextBox)
        End Function

        ''' <summary>A command of the action bar, then the keys and the data typed, each confirmed with F7.</summary>
        Private Shared Sub Run(ByVal part As UIPart, ByVal cmd As String, ByVal keys As String, ByVal data As String)
            ' An empty keys or data string is skipped together with its F7, so the MV row, which
            ' has no keys, presses F7 once.
            CYTERIAUI.Screens.Route(part, cmd)
            For Each typed As String In {keys, data}.Where(Function(t) t <> "")
                Type(part, typed)
                part.KeyDownHandler(part, New KeyEventArgs(Windows.Forms.Keys.F7))
            Next
        End Sub

        ''' <summary>
        ''' The first host saves. A second host reopens the screen, examines the record by its keys
        ''' when there are any, and reads the box, so the value must come back from the database
        ''' rather than from the first screen. Trailing blanks are trimmed before comparing.
        ''' </summary>
        <Theory>
        <InlineData("LO", "Create", "LocationCode=KJ2", "Descriptn=Kho phụ", "Descriptn", "Kho phụ")>
        <InlineData("MD", "Create", "MovementType=XJ", "Descriptn=Xuất;Rit=I", "Rit", "I")>
        <InlineData("MV", "Amend", "", "Value1Name=Giá vốn", "Value1Name", "Giá vốn")>
        <InlineData("AS", "Create", "ItemCode=JT1;Page=1", "ItemCodeL1=JT2;LocationL1=KJ1;QuantityL1=2", "ItemCodeL1", "JT2")>
        Public Sub AStockSettingIsSavedOnItsScreenAndShownThereAgain(ByVal code As String, ByVal cmd As String, ByVal keys As String, ByVal data As String, ByVal field As String, ByVal value As String)
            Using host As New Screens.ScreenHost
                Run(host.Open(code, Nothing), cmd, keys, data)
                Assert.Empty(host.Errors)
            End Using
            Using host As New Screens.ScreenHost
                Dim part As UIPart = host.Open(code, Nothing)
                If keys <> "" Then Run(part, "Examine", keys, "")
                Assert.Equal(value, Box(part, field).Text.Trim)
                Assert.Empty(host.Errors)
            End Using
        End Sub

        ''' <summary>
        ''' ME's start button launches MED, which is opened with the first launched entry's
        ''' arguments. Two lines under PJ1 are posted once, then a new host opens MQ for PJ1 and IQ
        ''' for JT2. Each MQ line reads item, received quantity, value: 10 at cost 5 gives "JT1 10
        ''' 50", and 4 at cost 2 gives "JT2 4 8".
        ''' </summary>
        <Fact>
        Public Sub AMovementOfTwoLinesEnteredInMEDIsPostedAndListedByItsReferenceAndItsItem()
            Using host As New Screens.ScreenHost
                Dim memd As UIPart = host.Open("ME", Nothing)
                Type(memd, "MvmntType=NJ;Period=" & Period)
                CYTERIAUI.Screens.Click(CType(CYTERIAUI.Screens.Member(memd, "btnStartMovement"), Control))
                Dim med As UIPart = host.Open("MED", host.Launched(0))
                For Each line As String In {"ItemCode=JT1;Quantity=10;Cost1=5", "ItemCode=JT2;Quantity=4;Cost1=2"}
                    CYTERIAUI.Screens.Route(med, "Create")
                    ' The header is typed again with every line, so both lines carry reference PJ1
                    ' and location KJ1.
                    Type(med, "MvmntRef=PJ1;MvmntDate=20240115;Location=KJ1;" & line)
                    ' Tab leaves the cost through the line's value box, which writes back what it shows.
                    Box(med, "Value1").DataBindings(0).WriteValue()
                    med.KeyDownHandler(med, New KeyEventArgs(Keys.F7))
                Next
                CYTERIAUI.Screens.Route(med, "Post")
                Assert.Empty(host.Errors)
            End Using
            Using host As New Screens.ScreenHost
                Dim byReference As IAList = CType(CYTERIAUI.Screens.Member(host.Open("MQ", New velvatixCmdArgs("MQ", "PJ1")), "_List"), IAList)
                Assert.Equal({"JT1 10 50", "JT2 4 8"}, byReference.Select(Function(l) String.Format("{0} {1:0} {2:0}", l.ItemCode.Trim, l.Received, l.LatValue)).ToArray)
                Dim byItem As IAList = CType(CYTERIAUI.Screens.Member(host.Open("IQ", New velvatixCmdArgs("IQ", "JT2")), "_List"), IAList)
                Assert.Contains("PJ1", byItem.Select(Function(l) l.MvmntRef.Trim))
                Assert.Empty(host.Errors)
            End Using
        End Sub

        ''' <summary>
        ''' The selection dialogs are not shown. Instead an M built in code is put into MEGR's
        ''' private field _m by reflection, and Hold saves it. In a new host, Assert.Single requires
        ''' exactly one MH row for PJ2. Amend on that row launches one entry, opened as MED, whose M
        ''' must hold two lines, one per item added.
        ''' </summary>
        <Fact>
        Public Sub AMovementHeldOnMEGRIsHeldOnceAndMHOpensItInMED()
            Using host As New Screens.ScreenHost
                Dim megr As UIPart = host.Open("MEGR", Nothing)
                ' What Create and Add items (two selection dialogs) and the header leave on the screen.
                Dim m As M = M.NewM("NJ")
                m.Period = Period
                m.MvmntRef = "PJ2"
                m.MvmntDate = "20240116"
                m.Location = "KJ1"
                m.AddSelectedItems({"JT1", "JT2"})
                megr.GetType().GetField("_m", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(megr, m)
                CYTERIAUI.Screens.Route(megr, "Hold")
                Assert.Empty(host.Errors)
            End Using
            Using host As New Screens.ScreenHost
                Dim mh As UIPart = host.Open("MH", Nothing)
                Dim grid As Janus.Windows.GridEX.GridEX = CType(CYTERIAUI.Screens.Member(mh, "GridEX1"), Janus.Windows.GridEX.GridEX)
                ' The TypeOf check passes over rows whose DataRow is not an MInfo before MvmntRef
                ' is read.
                Dim held As List(Of Janus.Windows.GridEX.GridEXRow) = grid.GetRows().Where(Function(r) TypeOf r.DataRow Is MInfo AndAlso CType(r.DataRow, MInfo).MvmntRef.Trim = "PJ2").ToList
                grid.Row = Assert.Single(held).RowIndex
                CYTERIAUI.Screens.Route(mh, "Amend")
                Dim editor As UIPart = host.Open("MED", Assert.Single(host.Launched))
                Assert.Equal(2, CType(CYTERIAUI.Screens.Member(editor, "_m"), M).Mlines.Count)
                Assert.Empty(host.Errors)
            End Using
        End Sub

        ''' <summary>
        ''' The same Post of 9999 of JT2 from KJ1 runs first as the super user and then as clerk
        ''' K01. Either way the screen must stay open with a message and no error, and no line may
        ''' be stored for PJ5.
        ''' </summary>
        <Fact>
        Public Sub AMovementShortOfStockOnMEGRStaysOpenUnpostedWhenTheUserDeclinesOrMayNotOverride()
            If Not MD.Exists("XK") Then
                Dim type As MD = MD.NewMD("XK")
                type.Descriptn = "Xuất"
                type.Rit = "I"
                type.PhBalance = True
                type.Save()
                MDInfoList.InvalidateCache()
            End If
            Security.SecurityTests.AddUser("K01", "CLERK", "pw")
            Try
                ' Each entry is "user:password". For each user the login is redone, DTB is set
                ' again and the permission cache is cleared, so this user's rights are the ones
                ' read.
                For Each user As String In {"VELVATIX:SUPERUSER_PASSWORD", "K01:pw"}
                    velvatixPrincipal.Logout()
                    Assert.True(velvatixPrincipal.Login(user.Split(":"c)(0), user.Split(":"c)(1)))
                    Csla.ApplicationContext.GlobalContext("DTB") = Entity
                    Permission.InvalidateCache()
                    Using host As New Screens.ScreenHost
                        Dim megr As UIPart = host.Open("MEGR", Nothing)
                        Dim m As M = M.NewM("XK")
                        m.Period = Period
                        m.MvmntRef = "PJ5"
                        m.MvmntDate = "20240118"
                        m.Location = "KJ1"
                        m.AddSelectedItems({"JT2"})
                        m.Mlines(0).Quantity = "9999"
                        megr.GetType().GetField("_m", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(megr, m)
                        ' The super user is asked and answers Cancel; the clerk may not override and is not asked.
                        Dim answers() As System.Action(Of Form) = If(user.StartsWith("VELVATIX"), {New System.Action(Of Form)(Sub(dlg) dlg.DialogResult = DialogResult.Cancel)}, {})
                        School.SchoolYearTests.Answering(Sub() CYTERIAUI.Screens.Route(megr, "Post"), answers)
                        Assert.Empty(host.Errors)
                        Assert.Empty(host.Closed)
                        Assert.NotEmpty(host.Messages)
                    End Using
                    ' Checked after the host is disposed, and it must hold for both users.
                    Assert.Equal(0, M.GetLastLineOfMvmntRef("PJ5"))
                Next
            Finally
                ' This is in Finally, so K01's POD row is deleted even when an assertion fails.
                velvatix.BO.SQLCommander.RunInsertUpdate("DELETE FROM [SSINSTAL] WHERE [INS_TB] = 'POD' AND [INS_KEY] = 'K01'", "")
            End Try
        End Sub

        ''' <summary>
        ''' Posted on M directly, without a screen, in Period, the period CP holds. NQ's Extract
        ''' launches one entry, opened as NQUI, whose list is refreshed before PJ3 is looked for in
        ''' it.
        ''' </summary>
        <Fact>
        Public Sub TheInventoryInquiryListsTheCurrentPeriodsMovements()
            Dim m As M = M.NewM("NJ")
            m.Period = Period
            m.MvmntRef = "PJ3"
            m.MvmntDate = "20240117"
            m.Location = "KJ1"
            m.AddSelectedItems({"JT1"})
            m.Mlines(0).Quantity = "3"
            m.Post()
            Using host As New Screens.ScreenHost
                CYTERIAUI.Screens.Route(host.Open("NQ", Nothing), "Extract")
                Dim inquiry As UIPart = host.Open("NQUI", Assert.Single(host.Launched))
                inquiry.RefreshUIPart()
                Assert.Contains("PJ3", CType(CYTERIAUI.Screens.Member(inquiry, "_List"), IAList).Select(Function(l) l.MvmntRef.Trim))
                Assert.Empty(host.Errors)
            End Using
        End Sub
    End Class

End Namespace
