' The objects directly under 006_CYTERIABO/src that keep their data in the database, against the
' SQL Server stand-in.
Imports System.Security.Principal
Imports Xunit
Imports velvatix.Helper
Imports CYTERIA.BO

Namespace RootBO

    <Collection("SqlServer")>
    Public Class RootDatabaseTests
        Private Const Entity As String = "REV"

        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            Csla.ApplicationContext.User = New GenericPrincipal(New GenericIdentity("VELVATIX"), New String() {})
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            DBO.VeryfyingAndRepair_All_DBOs()
            DBO.Install_Entity_DBOs_If_Needed(Entity)
        End Sub

        <Fact>
        Public Sub TheAuditSettingsAreKeptAndReadByKindOfObject()
            Dim settings As AUD = AUD.GetAUD()
            ' Only AudIr and AudJline are switched on. The object from PB.IR.NewIR is expected to
            ' be audited, and the one from PB.LO.NewLO is not.
            settings.AudIr = True
            settings.AudJline = True
            settings.Save()

            Assert.True(AUDInfo.GetAUDInfo().Audit(PB.IR.NewIR("AUDIT1")))
            Assert.False(AUDInfo.GetAUDInfo().Audit(PB.LO.NewLO("AUDIT1")))
            Assert.True(AUDInfo.GetAUDInfo().AudJline)
        End Sub

        <Fact>
        Public Sub StudentsAreSubscribedToServicesAndUnsubscribed()
            Dim msg As String = String.Empty
            ' Subscribes S001 and S002 to both HP and BT. One of S001's and one of S002's are then
            ' removed, by the two different unsubscribe calls.
            SS.Subscribe("2015", New String() {"S001", "S002"}, "HP,BT", msg)
            SS.UnSubscribe("2015", New String() {"S001"}, "HP", msg)
            SS.UnSubscribe_RunScript("2015", New String() {"S002"}, "BT", msg)

            ' Only lines still marked Live are counted, and they are sorted so the comparison does
            ' not depend on the order they come back in.
            Dim left = From line In SS.GetSSBySchoolYear("2015", "ALL") Where line.Live Select line.Stcode & ":" & line.ItemCode
            Assert.Equal(New String() {"S001:BT", "S002:HP"}, left.OrderBy(Function(s) s).ToArray)
            ' Nothing was subscribed for 2016, so that year's list is empty.
            Assert.Empty(SS.GetSSBySchoolYear("2016", "ALL"))
        End Sub

    End Class

End Namespace
