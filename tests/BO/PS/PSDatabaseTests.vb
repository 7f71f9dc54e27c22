' The business entities (DB, CD) and the tracking of signed-in users (UTR) against the SQL Server
' stand-in.
Imports System.Security.Principal
Imports Xunit
Imports velvatix.Helper
Imports velvatix.BO
Imports CYTERIA.BO

Namespace PSBO

    <Collection("SqlServer")>
    Public Class PSDatabaseTests
        Private Const Entity As String = "PS1"

        ''' <summary>
        ''' Unlike the other database classes here, this constructor does not install the entity's
        ''' objects; the tests create and switch to their own entities.
        ''' </summary>
        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            Csla.ApplicationContext.User = New GenericPrincipal(New GenericIdentity("VELVATIX"), New String() {})
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            DBO.VeryfyingAndRepair_All_DBOs()
        End Sub

        Private Shared Sub SaveEntity(ByVal code As String)
            Dim db As PS.DB = PS.DB.NewDB(code)
            db.Description = "Trường " & code
            ' The decimal separator is "," and the thousands separator is ".". The entity-change
            ' test checks the thousands separator after switching.
            db.DecimalSeparator = ","
            db.ThousandSeparator = "."
            db.Save()
        End Sub

        <Fact>
        Public Sub ANewBusinessEntityGetsItsTablesAndBecomesCurrentWithItsSeparators()
            SaveEntity("XY1")
            ' Saving the entity is expected to create a table named "psmSTMOV" followed by the
            ' code, counted in sysobjects.
            Assert.Equal(1, SQLCommander.GetScalarInteger("SELECT COUNT(*) FROM sysobjects WHERE name = 'psmSTMOVXY1'", ""))

            CD.ChangeDB("XY1")
            Assert.Equal("XY1", Context.velvatixContext.CurrentBECode())
            Dim current As PS.DBInfo = CType(Context.velvatixContext.CurrentBusinessEntity(), PS.DBInfo)
            Assert.Equal("Trường XY1", current.Description)
            Assert.Equal(".", current.ThousandSeparator)
            ' Switching to a code that was never saved is expected to throw.
            Assert.ThrowsAny(Of Exception)(Sub() CD.ChangeDB("NO1"))
        End Sub

        <Fact>
        Public Sub ABusinessEntityHoldingRecordsIsNotDeleted()
            SaveEntity("XY2")
            ' A row in SSRFMSC that carries SUN_DB 'XY2' is expected to block the delete. Once the
            ' row is removed, the same delete succeeds.
            SQLCommander.RunInsertUpdate("INSERT INTO [SSRFMSC] ([SUN_DB], [SUN_TB], [KEY_FIELDS], [LOOKUP], [UPDATED], [SUN_DATA]) VALUES ('XY2', 'LOC', 'K1', '', '', '')", "")
            Assert.ThrowsAny(Of Exception)(Sub() PS.DB.DeleteDB("XY2"))

            SQLCommander.RunInsertUpdate("DELETE FROM [SSRFMSC] WHERE [SUN_DB] = 'XY2'", "")
            PS.DB.DeleteDB("XY2")
            ' The list cache is cleared before Exists, so the check cannot rest on a list read
            ' before the delete.
            PS.DBInfoList.InvalidateCache()
            Assert.False(PS.DB.Exists("XY2"))
        End Sub

        <Fact>
        Public Sub ASignedInUserIsTrackedUntilClearedAndRefusedFromAnotherWorkstation()
            PS.UTR.WriteLoginEvent("T01")
            ' A second login from the same workstation is expected to pass without error.
            PS.UTR.WriteLoginEvent("T01")
            PS.UTR.WriteActivityEvent("T01", "LO")
            Assert.Equal("LO", PS.UTRInfoList.GetUTRInfo("T01").Description)
            ' The stored workstation is this machine's name.
            Assert.Equal(My.Computer.Name, PS.UTR.GetUTR("T01").WorkStation)

            Dim other As PS.UTR = PS.UTR.NewUTR("T02")
            ' The record for T02 names another workstation, so a login for T02 from this machine
            ' is expected to throw.
            other.WorkStation = "OTHER-PC"
            other.Save()
            Assert.ThrowsAny(Of Exception)(Sub() PS.UTR.WriteLoginEvent("T02"))

            PS.UTR.ClearUsers("T01")
            Assert.False(PS.UTR.Exists("T01"))
        End Sub
    End Class

End Namespace
