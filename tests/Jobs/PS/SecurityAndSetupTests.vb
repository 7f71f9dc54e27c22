' The security and setup screens as a user works them: a role (OG) and a user (OD) made on their
' screens, the user's own password set on CP and kept when the user is amended; a business entity
' (BE) made and chosen (CD); the ledger's current period (LD) and a new one (NP); the general
' parameters (GP); the weeks of the calendar (D2W). Each screen is opened by its code in a host as
' the main window opens it, against the SQL Server stand-in.
Imports Xunit
Imports velvatix.Helper
Imports velvatix.Security
Imports velvatix.UI
Imports velvatix.BO
Imports CYTERIA.BO
Imports CYTERIA.Tests.Screens

Namespace Jobs.PS

    ''' <summary>
    ''' Shares the SqlServerFixture with the stock tests and runs one at a time with them.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class SecurityAndSetupTests
        Implements IDisposable

        Private Const Entity As String = "PS3"
        ''' <summary>
        ''' Read before the constructor body runs; Dispose puts it back, which matters because the
        ''' LD test changes CP.
        ''' </summary>
        Private ReadOnly _cp As Object = Csla.ApplicationContext.GlobalContext("CP")

        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            DBO.VeryfyingAndRepair_All_DBOs()
            velvatixPrincipal.Logout()
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Csla.ApplicationContext.GlobalContext("CP") = _cp
            velvatixPrincipal.Logout()
            ' And binds tighter than Or, so this deletes POD rows keyed U05, POG rows keyed R05
            ' and every PGP row whatever its key. The entity XY3 and the new periods are not
            ' removed.
            SQLCommander.RunInsertUpdate("DELETE FROM [SSINSTAL] WHERE [INS_TB] = 'POD' AND [INS_KEY] = 'U05' OR [INS_TB] = 'POG' AND [INS_KEY] = 'R05' OR [INS_TB] = 'PGP'", "")
        End Sub

        Private Shared Sub Click(ByVal part As UIPart, ByVal button As String)
            CYTERIAUI.Screens.Click(CType(CYTERIAUI.Screens.Member(part, button), Control))
        End Sub

        ''' <summary>
        ''' Sets Text by the full member name with no write-back, unlike OtherScreenTests.Type, and
        ''' "txtOldPass=" clears the box. Pieces are not filtered, so the string must not end in
        ''' ';'.
        ''' </summary>
        Private Shared Sub Fill(ByVal part As UIPart, ByVal typed As String)
            For Each pair As String In typed.Split(";"c)
                CType(CYTERIAUI.Screens.Member(part, pair.Split("="c)(0)), TextBox).Text = pair.Split("="c)(1)
            Next
        End Sub

        ''' <summary>
        ''' U05 first logs in with an empty password and sets its own on CP. The super user then
        ''' amends only Lang. Afterwards the empty password must fail and the new one must work, so
        ''' saving the user must keep the stored password.
        ''' </summary>
        <Fact>
        Public Sub AUserMadeOnODInARoleMadeOnOGSetsAPasswordOnCPAndKeepsItWhenAmended()
            Using host As New ScreenHost
                OtherScreenTests.Run(host.Open("OG", Nothing), "Create", "RoleId=R05", "RoleName=Thủ quỹ")
            End Using
            Using host As New ScreenHost
                OtherScreenTests.Run(host.Open("OD", Nothing), "Create", "UserId=U05", "Name=Phạm Văn Nam;RoleId=R05")
                Assert.Empty(host.Errors)
            End Using
            velvatixPrincipal.Logout()
            Assert.True(velvatixPrincipal.Login("U05", ""))
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("CP", Nothing)
                ' The SHA-1 of bob2026 holds a 00 byte, so its stored hash holds a U+0000.
                Fill(part, "txtOldPass=;txtNewPass=bob2026;txtNewPass2=bob2026")
                Click(part, "btnChangePassword")
                Assert.Empty(host.Errors)
            End Using
            velvatixPrincipal.Logout()
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("OD", Nothing)
                OtherScreenTests.Run(part, "Examine", "UserId=U05")
                CYTERIAUI.Screens.Route(part, "Amend")
                OtherScreenTests.Type(part, "Lang=VI")
                part.KeyDownHandler(part, New KeyEventArgs(Keys.F7))
                Assert.Empty(host.Errors)
            End Using
            velvatixPrincipal.Logout()
            Assert.False(velvatixPrincipal.Login("U05", ""))
            Assert.True(velvatixPrincipal.Login("U05", "bob2026"))
            Assert.Equal("VI", velvatix.Security.PS.OD.GetOD("U05").Lang)
        End Sub

        ''' <summary>
        ''' The second host opens DB, not BE, to find XY3 again. Choosing XY3 on CD must make it the
        ''' current entity and launch a single "Reload".
        ''' </summary>
        <Fact>
        Public Sub ABusinessEntityMadeOnBEIsFoundAgainAndChosenOnCD()
            Using host As New ScreenHost
                OtherScreenTests.Run(host.Open("BE", Nothing), "Create", "DbId=XY3", "Description=Trường XY3")
                Assert.Empty(host.Errors)
            End Using
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("DB", Nothing)
                OtherScreenTests.Run(part, "Examine", "DbId=XY3")
                Assert.Equal("Trường XY3", OtherScreenTests.Box(part, "Description").Text)
            End Using
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("CD", Nothing)
                Fill(part, "DbIdTextBox=XY3")
                Click(part, "btnCD")
                Assert.Equal("XY3", Context.velvatixContext.CurrentBECode())
                Assert.Equal("Reload", Assert.Single(host.Launched).ShortCut)
            End Using
        End Sub

        ''' <summary>
        ''' The period typed as "012/2026" must appear in CP as "2026012", year first. NP shows it
        ''' in TextCP and moves to "001/2027". The ledger then holds 2027001, and the max period
        ''' typed as "12" reads back as "012".
        ''' </summary>
        <Fact>
        Public Sub TheCurrentPeriodSetOnLDMovesOnNP()
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("LD", Nothing)
                CYTERIAUI.Screens.Route(part, "Amend")
                OtherScreenTests.Type(part, "CurrentPeriod=012/2026;MaxPeriod=12")
                part.KeyDownHandler(part, New KeyEventArgs(Keys.F7))
                Assert.Equal("2026012", CStr(Csla.ApplicationContext.GlobalContext("CP")))
            End Using
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("NP", Nothing)
                Assert.Equal("012/2026", CType(CYTERIAUI.Screens.Member(part, "TextCP"), TextBox).Text)
                Fill(part, "TextNP=001/2027")
                Click(part, "btnNP")
                Assert.Empty(host.Errors)
            End Using
            Assert.Equal(2027001, LA.LDInfo.CurrentPeriod.DBValue)
            Assert.Equal("012", LA.LD.GetLD().MaxPeriod)
        End Sub

        ''' <summary>
        ''' Reopening GP in a new host reads the values back after the save; Dispose then deletes
        ''' every PGP row.
        ''' </summary>
        <Fact>
        Public Sub TheGeneralParametersAmendedOnGPAreFoundAgain()
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("GP", Nothing)
                CYTERIAUI.Screens.Route(part, "Amend")
                OtherScreenTests.Type(part, "MySchoolID=01;MyAddress=12 Lê Lợi;SchoolYear=2024")
                part.KeyDownHandler(part, New KeyEventArgs(Keys.F7))
                Assert.Empty(host.Errors)
            End Using
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("GP", Nothing)
                Assert.Equal("12 Lê Lợi", OtherScreenTests.Box(part, "MyAddress").Text)
                Assert.Equal("2024", OtherScreenTests.Box(part, "SchoolYear").Text)
            End Using
        End Sub

        ''' <summary>
        ''' Each listed row is "first cell=second cell", and the expected first day is built through
        ''' SmartDate so its text matches the grid's. The span typed covers seven days inclusive, so
        ''' exactly seven rows must end in "=1".
        ''' </summary>
        <Fact>
        Public Sub TheWeeksSavedOnD2WAreListedForTheirMonth()
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("D2W", Nothing)
                Fill(part, "FromTextBox=20241202;ToTextBox=20241208;WeekTextBox=1")
                Click(part, "btnSave")
                Assert.Empty(host.Errors)
                Dim grid As DataGridView = CType(CYTERIAUI.Screens.Member(part, "KryptonDataGridView1"), DataGridView)
                Dim listed = grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).FormattedValue) & "=" & CStr(r.Cells(1).FormattedValue)).ToList
                Assert.Contains(New SmartDate(New Date(2024, 12, 2)).Text & "=1", listed)
                Assert.Equal(7, listed.Where(Function(s) s.EndsWith("=1")).Count())
            End Using
        End Sub
    End Class

End Namespace
