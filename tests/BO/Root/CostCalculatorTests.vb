' The average cost that a stock receipt brings to its item (CostCalculator, as MLine calls it when
' the movement is posted), against the SQL Server stand-in.
Imports Xunit
Imports velvatix.Helper
Imports CYTERIA.BO
Imports CYTERIA.BO.PI

Namespace RootBO

    <Collection("SqlServer")>
    Public Class CostCalculatorTests
        Private Const Entity As String = "AVC"
        Private Const Period As String = "001/2024"
        Private Const Store As String = "KHO1"

        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            DBO.VeryfyingAndRepair_All_DBOs()
            DBO.Install_Entity_DBOs_If_Needed(Entity)
            Dim school As GP = CType(GP.BlankGP(), GP)
            school.MySchoolID = "00"
            Csla.ApplicationContext.GlobalContext("SCHOOL") = school
            ' If the BD record exists, the whole setup is skipped. The type, store and item are
            ' therefore saved only together with BD on the first run, and later runs assume they
            ' are already there.
            If BD.Exists() Then Return
            Dim definition As BD = BD.NewBD()
            definition.MaxPeriod = "12"
            definition.CurrentPeriod = Period
            definition.Save()
            Dim values As MV = MV.NewMV()
            values.Value1 = "STD"
            values.Value2 = "C1"
            values.Value3 = "AVE"
            values.Save()
            Dim receipt As MD = MD.NewMD("NK")
            receipt.Descriptn = "NK"
            receipt.Rit = "R"
            receipt.PhBalance = True
            receipt.Cost1Ctrl = "Y"
            receipt.Save()
            Dim lo As PB.LO = PB.LO.NewLO(Store)
            lo.Descriptn = "Kho chính"
            lo.Save()
            Dim ir As PB.IR = PB.IR.NewIR("CC1")
            ir.Descriptn = "CC1"
            ir.Save()
        End Sub

        ''' <summary>
        ''' Builds an unposted receipt with one line for CC1. It always uses the reference "NK01"
        ''' and the date 2024-01-15.
        ''' </summary>
        Private Shared Function Receipt(ByVal quantity As Decimal, ByVal cost As Decimal) As M
            Dim movement As M = M.NewM("NK")
            movement.Period = Period
            movement.MvmntDate = New SmartDate(New Date(2024, 1, 15)).Text
            movement.MvmntRef = "NK01"
            movement.Location = Store
            movement.AddSelectedItems({"CC1"})
            movement.Mlines(0).Quantity = quantity.ToString(Globalization.CultureInfo.InvariantCulture)
            movement.Mlines(0).Cost1 = cost
            Return movement
        End Function

        <Fact>
        Public Sub AReceiptAveragesItsCostWithTheStockInHand()
            ' Posts 10 units at 3, so the stock in hand is 10 at 3.
            Receipt(10D, 3D).Post()
            Dim second As M = Receipt(10D, 5D)

            ' The second receipt of 10 at 5 is not posted. Averaging it with the stock gives (10 ×
            ' 3 + 10 × 5) / 20 = 4.
            Assert.Equal(4D, CostCalculator.CalculateNewAVE(second.Mlines(0), second.Mlines))
        End Sub

    End Class

End Namespace
