' The start path and security objects through the program's own classes, against the SQL Server
' stand-in. Left out of the build (Tests.vbproj) until 006_CYTERIABO compiles and is referenced.
Imports Xunit
Imports velvatix.Helper
Imports velvatix.Security
Imports CYTERIA.BO

Namespace Database

    <Collection("SqlServer")>
    Public Class SecurityDatabaseTests

        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
        End Sub

        <Fact>
        Public Sub TheIntegrityCheckInstallsEveryObjectOnce()
            DBO.VeryfyingAndRepair_All_DBOs()
            ' A second check finds nothing missing: every object installed, and each is a table or a procedure.
            Assert.Equal(String.Empty, DBO.VeryfyingAndRepair_All_DBOs())
        End Sub

        <Fact>
        Public Sub TheBootstrapUserMakesARoleAndAUserWhoThenLogsIn()
            DBO.VeryfyingAndRepair_All_DBOs()
            velvatixPrincipal.Logout()
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))

            Dim og As PS.OG = PS.OG.NewOG("CLERK")
            og.RoleName = "Thu ngân"
            og.Save()
            PS.OGInfoList.InvalidateCache()
            Dim op As PS.OP = PS.OP.NewOP("CLERK", "")
            op.DefaultPermission = "Y"
            op.Save()
            Dim od As PS.OD = PS.OD.NewOD("JOHN")
            od.Name = "John Smith"
            od.RoleId = "CLERK"
            od.Password = "secret"
            od.Save()

            velvatixPrincipal.Logout()
            Assert.False(velvatixPrincipal.Login("JOHN", "wrong"))
            Assert.True(velvatixPrincipal.Login("JOHN", "secret"))
            Assert.True(Csla.ApplicationContext.User.IsInRole("CLERK"))
            Permission.InvalidateCache()
            ' The role's default permission, read through velvatix_Permission for any database.
            Assert.True(Permission.isPermited(String.Empty))
        End Sub
    End Class

End Namespace
