Imports System.Data.SqlClient
Imports Xunit
Imports velvatix.Helper
Imports velvatix.Security
Imports velvatix.BO

Namespace Security

    ''' <summary>
    ''' The login and the permissions on the SQL Server stand-in, with the objects of DBO.xml they
    ''' read. The users are the POD rows of SSINSTAL that OD writes, laid out by schemaOD.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class SecurityTests
        Implements IDisposable

        ''' <summary>
        ''' Only the users table, its insert/update procedure, the OP select and the permission
        ''' object are installed. Logging out after that makes each test begin with no user.
        ''' </summary>
        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository().SaveToRepository("C1PSM", server.ConnectionString, True)
            DboScripts.Install("SSINSTAL", "velvatix_SSINSTAL_InsertUpdate", "velvatix_OP_Select", "velvatix_Permission")
            velvatixPrincipal.Logout()
        End Sub

        ''' <summary>Stores a user as OD does: the record's fields placed by schemaOD, the password hashed.</summary>
        Friend Shared Sub AddUser(ByVal userId As String, ByVal roleId As String, ByVal password As String)
            ' Str.Fill fills the first six positions with "POD" & userId, padded with spaces;
            ' "T01" gives "PODT01". SetSubData then places the role and the hashed password where
            ' schemaOD puts them, so Login reads the record as if OD had written it.
            Dim data As String = String.Empty
            Str.Fill(data, 1, 6, "POD" & userId, " "c)
            TableSchema.SetSubData("schemaOD", "_roleId", roleId, data)
            TableSchema.SetSubData("schemaOD", "_password", StrUtilities.Hash(password), data)
            ' The row is inserted directly into SSINSTAL, with INS_TB 'POD' and the user id as
            ' key, so these tests do not depend on OD's save.
            Using cn As New SqlConnection(velvatix.Helper.Database.LanletecConnection)
                cn.Open()
                Using cm As New SqlCommand("INSERT INTO [SSINSTAL] ([INS_TB], [INS_KEY], [SUN_DATA]) VALUES ('POD', @key, @data)", cn)
                    cm.Parameters.AddWithValue("@key", userId)
                    cm.Parameters.AddWithValue("@data", data)
                    cm.ExecuteNonQuery()
                End Using
            End Using
        End Sub

        <Fact>
        Public Sub TheBootstrapPasswordServesOnlyUntilTheSuperUserIsStored()
            ' No VELVATIX row is stored yet, so the built-in password is accepted.
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            AddUser("VELVATIX", "ADMIN", "secret")
            velvatixPrincipal.Logout()
            ' Once a VELVATIX row exists, its hashed password decides and the built-in one is
            ' refused.
            Assert.False(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            velvatixPrincipal.Logout()
            Assert.True(velvatixPrincipal.Login("VELVATIX", "secret"))
            ' The role comes from the stored record.
            Assert.True(Csla.ApplicationContext.User.IsInRole("ADMIN"))
        End Sub

        <Fact>
        Public Sub AStoredUserNeedsItsOwnPasswordAndHasThreeTries()
            AddUser("T01", "CLERK", "pw1")
            ' Each wrong password is counted as a failed try.
            Assert.False(velvatixPrincipal.Login("T01", "pw2"))
            Assert.False(velvatixPrincipal.Login("T01", "pw3"))
            Assert.True(velvatixPrincipal.Login("T01", "pw1"))
            ' The test expects the next call to throw even with the right password, so a success
            ' does not reset the count of tries.
            Assert.ThrowsAny(Of Exception)(Function() velvatixPrincipal.Login("T01", "pw1"))
        End Sub

        <Fact>
        Public Sub BeforeADatabaseIsChosenOnlyTheSuperUserPassesOutsideSecurity()
            AddUser("T02", "CLERK", "pw")
            Assert.True(velvatixPrincipal.Login("T02", "pw"))
            ' No DTB is set yet, so a stored user is refused the key.
            Assert.False(Permission.isPermited("CYTERIA.BO.LA.CA"))
            velvatixPrincipal.Logout()
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            ' The super user is granted the same key.
            Assert.True(Permission.isPermited("CYTERIA.BO.LA.CA"))
        End Sub

        <Fact>
        Public Sub AnActionTakesTheRolesCharacterForItOrForItsNearestFamily()
            ' Role R1 in database T1: default N, row 0 (the LA family) Y, row 1 (the PI family) N.
            Dim op As PS.OP = PS.OP.NewOP("R1", "T1")
            op.DefaultPermission = "N"
            op.OPDList(0).Permission = "Y" ' CYTERIA.BO.LA
            op.OPDList(1).Permission = "N" ' CYTERIA.BO.PI
            op.Save()
            ' These checks show that each OP keeps its own OPDList. The fetched one keeps the
            ' saved Y, and a blank and a new one take their own changes. Reloading R1 at the GetOP
            ' call does not overwrite the new OP's row.
            Dim fetched As PS.OP = PS.OP.GetOP("R1", "T1")
            Dim blank As PS.OP = CType(PS.OP.BlankOP(), PS.OP)
            blank.OPDList(2).Permission = "Y"
            Dim created As PS.OP = PS.OP.NewOP("R3", "T1")
            Assert.Equal("Y", fetched.OPDList(0).Permission)
            Assert.Equal("Y", blank.OPDList(2).Permission)
            created.OPDList(1).Permission = "Y"
            PS.OP.GetOP("R1", "T1")
            Assert.Equal("Y", created.OPDList(1).Permission)
            AddUser("T03", "R1", "pw")
            Assert.True(velvatixPrincipal.Login("T03", "pw"))
            ' DTB is set after the login and the cache is cleared, so the permissions are read for
            ' T03 in T1.
            Csla.ApplicationContext.GlobalContext("DTB") = "T1"
            Permission.InvalidateCache()

            ' CREATE under LA.CA has no row of its own and takes Y from LA. PI.IA takes N from PI.
            ' The OD key and the empty key are refused.
            Assert.True(Permission.isPermited("CYTERIA.BO.LA.CA.CREATE"))
            Assert.False(Permission.isPermited("CYTERIA.BO.PI.IA"))
            Assert.False(Permission.isPermited("velvatix.Security.PS.OD"))
            Assert.False(Permission.isPermited(String.Empty))
        End Sub

        <Fact>
        Public Sub TheCostKeysOfIQAndMQAndTheHelpWriterTakeTheRolesCharacterForTheirOwnRows()
            Dim op As PS.OP = PS.OP.NewOP("R2", "T1")
            op.DefaultPermission = "N"
            For Each row As PS.OPD In op.OPDList
                ' Rows are picked by Id, not by index. AmendLAT is refused explicitly, and every
                ' other row falls to the default N.
                If {"velvatix.BO.PI.IQ.AmendSTD", "velvatix.BO.PI.MQ.SetLATCost", "HelpWriter"}.Contains(row.Id) Then row.Permission = "Y"
                If row.Id = "velvatix.BO.PI.IQ.AmendLAT" Then row.Permission = "N"
            Next
            op.Save()
            AddUser("T04", "R2", "pw")
            Assert.True(velvatixPrincipal.Login("T04", "pw"))
            Csla.ApplicationContext.GlobalContext("DTB") = "T1"
            Permission.InvalidateCache()

            Assert.True(Permission.isPermited("velvatix.BO.PI.IQ.AmendSTD"))
            Assert.False(Permission.isPermited("velvatix.BO.PI.IQ.AmendLAT"))
            Assert.True(Permission.isPermited("velvatix.BO.PI.MQ.SetLATCost"))
            ' HelpWriter checks its own row, which was granted above.
            Assert.True(CYTERIA.UI.HelpWriter.isPermited())
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            velvatixPrincipal.Logout()
            ' AND binds tighter than OR, so users and roles are matched separately. A POP key is
            ' the role padded to five characters and then the database code: R1 gives "R1   T1".
            SQLCommander.RunInsertUpdate("DELETE FROM [SSINSTAL] WHERE [INS_TB] = 'POD' AND [INS_KEY] IN ('VELVATIX', 'T01', 'T02', 'T03', 'T04') OR [INS_TB] = 'POP' AND [INS_KEY] IN ('R1   T1', 'R2   T1')", "")
        End Sub
    End Class

End Namespace
