' The items, their values by date range and their description records (PB) against the SQL Server
' stand-in.
Imports System.Security.Principal
Imports Xunit
Imports velvatix.Helper
Imports CYTERIA.BO

Namespace PBBO

    <Collection("SqlServer")>
    Public Class PBDatabaseTests
        ''' <summary>
        ''' The entity code put under "DTB" in the constructor; every test class in this document
        ''' uses a different one (PB1, MVT, PS1, AVC, REV, TM1).
        ''' </summary>
        Private Const Entity As String = "PB1"

        ''' <summary>
        ''' xUnit builds a new instance for each test, so this runs before every test. It registers
        ''' the fixture's connection string, puts the user and entity code in the application
        ''' context, then verifies the shared database objects and installs this entity's objects
        ''' only when they are missing.
        ''' </summary>
        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            Csla.ApplicationContext.User = New GenericPrincipal(New GenericIdentity("VELVATIX"), New String() {})
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            DBO.VeryfyingAndRepair_All_DBOs()
            DBO.Install_Entity_DBOs_If_Needed(Entity)
        End Sub

        ''' <summary>
        ''' Saves one value row for an item over a date range and returns the object that Save gives
        ''' back. The fetch test reads ValueId from that returned object. Dates are yyyyMMdd text
        ''' and the value is text in Value1.
        ''' </summary>
        Private Shared Function SaveItemValue(ByVal itemCode As String, ByVal fromDate As String, ByVal toDate As String, ByVal value As String) As PB.ITV
            Dim itv As PB.ITV = PB.ITV.NewITV(0)
            itv.ItemCode = itemCode
            itv.Descriptn = "Học phí " & fromDate
            itv.FromDate = fromDate
            itv.ToDate = toDate
            itv.Value1 = value
            Return itv.Save()
        End Function

        <Fact>
        Public Sub AServiceOfGroupOneIsPricedByTheValueOpenOnTheStartDateElseByItsPrices()
            Dim ir As PB.IR = PB.IR.NewIR("HP01")
            ir.Descriptn = "Học phí"
            ir.AnalI1 = "Y"
            ir.AnalI3 = "1"
            ir.BasePrice1 = 100000D
            ir.BasePrice2 = 10000D
            ir.Save()
            ' The item gets the value 95000 for 20240901 to 20250531. Its base prices of 100000
            ' and 10000 stay as the fallback.
            SaveItemValue("HP01", "20240901", "20250531", "95000")

            Dim subscription As New Subscription(Nothing)
            subscription.StartDate = "20241001"
            ' The start date 20241001 falls inside the saved range, so the expected revenue is the
            ' range's 95000, not a base price.
            Assert.Equal(95000D, PB.IRInfoList.GetIRinfo("HP01").CalRevenue(subscription))
            subscription.StartDate = "20250701"
            ' The start date 20250701 lies after 20250531, so no saved value is open. The expected
            ' 110000 is BasePrice1 100000 plus BasePrice2 10000.
            Assert.Equal(110000D, PB.IRInfoList.GetIRinfo("HP01").CalRevenue(subscription))
            ' An unknown code is expected to return an info object whose base price is 0, not to
            ' throw.
            Assert.Equal(0D, PB.IRInfoList.GetIRinfo("NOSUCH").BasePrice1)
        End Sub

        <Fact>
        Public Sub AnItemValueIsFetchedAndDeletedByItsNumber()
            Dim saved As PB.ITV = SaveItemValue("HP02", "20240901", "20241231", "1500")

            Assert.Equal("HP02", PB.ITV.GetITV(saved.ValueId).ItemCode)
            ' KeyDuplicated answers by ValueId alone. It is true right after the save and false
            ' once DeleteITV has run.
            Assert.True(PB.ITV.KeyDuplicated(saved.ValueId))
            PB.ITV.DeleteITV(saved.ValueId)
            Assert.False(PB.ITV.KeyDuplicated(saved.ValueId))
        End Sub

        <Fact>
        Public Sub AnItemValueEndingBeforeItStartsIsInvalidUntilTheEndMoves()
            Dim itv As PB.ITV = PB.ITV.BlankITV()
            itv.ItemCode = "HP03"
            itv.ToDate = "20241231"
            ' ToDate is set before FromDate, so the range 20250101 to 20241231 ends before it
            ' starts. Moving ToDate to 20250131 must make the object valid again, so the rule is
            ' checked again when the end changes.
            itv.FromDate = "20250101"
            Assert.False(itv.IsValid)
            itv.ToDate = "20250131"
            Assert.True(itv.IsValid)
        End Sub

        <Fact>
        Public Sub ADescriptionRecordKeepsItsKeysAndLongDescriptionThroughTheSchema()
            Dim rec As PB.ID = PB.ID.NewID("IT9", "1")
            ' The text is 61 characters long, so the trailing "y" shows whether anything beyond 60
            ' characters survives the save and read.
            rec.Descriptn = New String("x"c, 60) & "y"
            rec.AdditionalCode = "ALT9"
            rec.Save()

            Dim back As PB.ID = PB.ID.GetID("IT9", "1")
            Assert.Equal(New String("x"c, 60) & "y", back.Descriptn)
            Assert.Equal("ALT9", back.AdditionalCode)
            ' The info list finds the record by its two keys joined with a colon, "IT9:1".
            Assert.True(PB.IDInfoList.ContainsID("IT9:1"))
        End Sub
    End Class

End Namespace
