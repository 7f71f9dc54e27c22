' The access group screen of PS (DAUI), opened by its code as the main window opens it, against
' the SQL Server stand-in.
Imports Xunit
Imports velvatix.Helper
Imports velvatix.Security
Imports velvatix.UI
Imports CYTERIA.BO

Namespace CYTERIAUI.PS

    ''' <summary>
    ''' Runs serially with the other "SqlServer" classes and shares their fixture.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class AccessGroupScreenTests
        Implements IDisposable

        ''' <summary>
        ''' Logs out any earlier session and logs in as superuser, which the security objects below
        ''' need; Dispose logs out again.
        ''' </summary>
        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            DBO.VeryfyingAndRepair_All_DBOs()
            velvatixPrincipal.Logout()
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            velvatixPrincipal.Logout()
        End Sub

        <Fact>
        Public Sub RemoveTakesTheSelectedRoleOffTheGroup()
            ' Each role is created only if absent, then the cached role list is cleared so the
            ' group can find both.
            For Each role As String In {"CLK", "ACC"}
                If Not velvatix.Security.PS.OG.Exists(role) Then
                    Dim og As velvatix.Security.PS.OG = velvatix.Security.PS.OG.NewOG(role)
                    og.RoleName = role
                    og.Save()
                End If
            Next
            velvatix.Security.PS.OGInfoList.InvalidateCache()
            ' The group is not saved; the test only checks the in-memory list of roles.
            Dim group As velvatix.Security.PS.DA = velvatix.Security.PS.DA.NewDA("G01")
            group.AddDAOG("CLK")
            group.AddDAOG("ACC")
            Using host As New UI.PartHostForm
                Dim part As UIPart = Screens.Open(host, "DA", Nothing)
                Screens.SetMember(part, "_DA", group)
                ' The screen is given this group through "_DA", and its private BindBO is invoked
                ' so its binding sources point at it.
                part.GetType().GetMethod("BindBO", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(part, Nothing)

                ' Position 1 is "ACC", the second role added, so Remove must leave only "CLK".
                CType(Screens.Member(part, "OgBindingSource"), BindingSource).Position = 1
                Screens.Click(CType(Screens.Member(part, "btnRemove"), Control))

                Assert.Equal("CLK", Assert.Single(group.Og).RoleId)
            End Using
        End Sub

        <Fact>
        Public Sub AGroupCreatedIsExaminedAtOnce()
            Using host As New Global.CYTERIA.Tests.Screens.ScreenHost
                Dim part As UIPart = host.Open("DA", Nothing)
                ' Creates group G1 through the screen, then Examine looks it up by its code.
                Global.CYTERIA.Tests.Screens.OtherScreenTests.Run(part, "Create", "DagId=G1", "Name=NHOM 1")
                Global.CYTERIA.Tests.Screens.OtherScreenTests.Run(part, "Examine", "DagId=G1")
                ' A lookup that failed would leave a message containing "not exist".
                Assert.Empty(host.Messages.Where(Function(m) m.Contains("not exist")))
                Assert.Equal("NHOM 1", Global.CYTERIA.Tests.Screens.OtherScreenTests.Box(part, "Name").Text.Trim)
            End Using
        End Sub

        <Fact>
        Public Sub ARoleTakenOffAGroupJustSavedIsTakenOffTheStoredGroup()
            If Not velvatix.Security.PS.OG.Exists("CLK") Then
                Dim og As velvatix.Security.PS.OG = velvatix.Security.PS.OG.NewOG("CLK")
                og.RoleName = "CLK"
                og.Save()
                velvatix.Security.PS.OGInfoList.InvalidateCache()
            End If
            Dim group As velvatix.Security.PS.DA = velvatix.Security.PS.DA.NewDA("G02")
            group.Name = "NHOM 2"
            group.AddDAOG("CLK")
            ' Save returns the saved object, and the test keeps working on that returned group.
            group = group.Save()
            ' Removing the role from the saved group and saving again must also remove it from the
            ' stored group, read back here.
            group.RemoveDAOG("CLK")
            group.Save()
            Assert.Empty(velvatix.Security.PS.DA.GetDA("G02").Og)
        End Sub

        <Fact>
        Public Sub ARangeHoldingNoGroupIsTransferredOutEmpty()
            Dim file As String = IO.Path.GetTempFileName()
            ' No group codes fall in the range ZZZZ1 to ZZZZ2, so the count written is 0.
            Assert.Equal(0, velvatix.Security.PS.DAInfoList.TransferOut("ZZZZ1", "ZZZZ2", file))
            ' The temporary file is deleted only after the assertion passes.
            IO.File.Delete(file)
        End Sub
    End Class

End Namespace
