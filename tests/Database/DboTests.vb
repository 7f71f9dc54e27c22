' The program's integrity check of its database objects, against the SQL Server
' stand-in.
Imports Xunit
Imports velvatix.Helper
Imports CYTERIA.BO

Namespace Database

    <Collection("SqlServer")>
    Public Class DboTests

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
        Public Sub AnEntitysObjectsAreInstalledOnce()
            DBO.VeryfyingAndRepair_All_DBOs()
            Csla.ApplicationContext.GlobalContext("DTB") = "XYZ"
            DBO.Install_Entity_DBOs_If_Needed("XYZ")
            Assert.Equal(String.Empty, DBO.Install_Entity_DBOs_If_Needed("XYZ"))
            Assert.Equal(0, velvatix.BO.SQLCommander.GetScalarInteger("SELECT COUNT(*) FROM psmSTMOVXYZ", ""))
        End Sub
    End Class

End Namespace
