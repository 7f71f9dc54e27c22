' The PI and PB database objects through the program's own classes, against the SQL Server
' stand-in.
Imports Xunit
Imports velvatix.Helper
Imports CYTERIA.BO

Namespace Database

    ''' <summary>
    ''' Sharing the SqlServer collection keeps these tests from running at the same time as the
    ''' other database classes.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class PIDatabaseTests
        Private Const Entity As String = "ABC"

        ''' <summary>
        ''' Runs before each test and installs the general objects and those for entity ABC, with no
        ''' ledger definition or category seeded.
        ''' </summary>
        Public Sub New(ByVal server As SqlServerFixture)
            ' The program reads its connection string from the registry the first time it needs it.
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            DBO.VeryfyingAndRepair_All_DBOs()
            DBO.Install_Entity_DBOs_If_Needed(Entity)
        End Sub

        <Fact>
        Public Sub AnItemAndALocationAreSavedAndFetched()
            ' One item with a standard cost of 900 and one location are saved and then read back
            ' by their codes; both the text and the decimal cost must come back unchanged.
            Dim ir As PB.IR = PB.IR.NewIR("IT1")
            ir.Descriptn = "Bút bi xanh"
            ir.StdCost = 900D
            ir.Save()
            Dim lo As PB.LO = PB.LO.NewLO("KHO1")
            lo.Descriptn = "Kho chính"
            lo.Save()

            Assert.Equal("Bút bi xanh", PB.IR.GetIR("IT1").Descriptn)
            Assert.Equal(900D, PB.IR.GetIR("IT1").StdCost)
            Assert.Equal("Kho chính", PB.LO.GetLO("KHO1").Descriptn)
            Assert.Contains(PB.LOInfoList.GetLOInfoList(), Function(i As PB.LOInfo) i.LocationCode = "KHO1")
        End Sub

        <Fact>
        Public Sub TheStockSettingsKeepTheirDefaultLayoutOnceSaved()
            ' The stock settings are one record, fetched when it exists and created otherwise, so
            ' the test passes on a new database and on one already used.
            Dim settings As PI.BD = If(PI.BD.Exists(), PI.BD.GetBD(), PI.BD.NewBD())
            settings.MaxPeriod = "12"
            ' The current period is in the padded period/year text form, here period 1 of 2024.
            settings.CurrentPeriod = "001/2024"
            settings.RDDefaultLayout = "ML01"
            settings.Save()

            ' The record is read back fresh from the store, so the layout code must have been
            ' saved and not only set on the object in memory.
            Assert.Equal("ML01", PI.BD.GetBD().RDDefaultLayout)
        End Sub
    End Class

End Namespace
