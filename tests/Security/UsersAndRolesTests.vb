Imports Xunit
Imports velvatix.Helper
Imports velvatix.Security
Imports velvatix.BO

Namespace Security

    ''' <summary>
    ''' A role and a user made through the program's own OG and OD objects, stored by the
    ''' procedures of DBO.xml on the SQL Server stand-in, then the user's login.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class UsersAndRolesTests
        Implements IDisposable

        ''' <summary>
        ''' Installs the users table with its insert/update procedure and the OG and OD select and
        ''' delete procedures, then logs out.
        ''' </summary>
        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository().SaveToRepository("C1PSM", server.ConnectionString, True)
            DboScripts.Install("SSINSTAL", "velvatix_SSINSTAL_InsertUpdate", "velvatix_OG_Select", "velvatix_OGs_Select", "velvatix_OD_Select", "velvatix_OD_Delete")
            velvatixPrincipal.Logout()
        End Sub

        <Fact>
        Public Sub TheBootstrapUserLogsInBeforeTheUsersTableIsInstalled()
            ' A new database: the start logs in before it installs the database objects.
            SQLCommander.RunInsertUpdate("DROP TABLE SSINSTAL", "")
            ' SSINSTAL has just been dropped, yet the built-in user must log in. Finally
            ' reinstalls the table even when the Assert fails, so the later tests of the
            ' collection still find it.
            Try
                Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            Finally
                DboScripts.Install("SSINSTAL")
            End Try
        End Sub

        <Fact>
        Public Sub AUserMadeThroughODInARoleMadeThroughOGLogsIn()
            ' OG and OD are saved as the super user.
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            Dim og As PS.OG = PS.OG.NewOG("CLK")
            og.RoleName = "Thu ngân"
            og.Save()
            ' The role list cache is cleared so that OD's save finds the new role CLK.
            PS.OGInfoList.InvalidateCache()
            Dim od As PS.OD = PS.OD.NewOD("U01")
            od.Name = "Nguyễn Văn An"
            od.RoleId = "CLK"
            od.Password = "pw1"
            od.Save()

            Assert.Equal("Thu ngân", PS.OG.GetOG("CLK").RoleName)
            Assert.Equal("CLK", PS.OD.GetOD("U01").RoleId)
            Assert.Equal("Nguyễn Văn An", PS.OD.GetOD("U01").Name)
            velvatixPrincipal.Logout()
            ' The role given to the user must appear in its identity after login.
            Assert.False(velvatixPrincipal.Login("U01", "pw2"))
            Assert.True(velvatixPrincipal.Login("U01", "pw1"))
            Assert.True(Csla.ApplicationContext.User.IsInRole("CLK"))
        End Sub

        <Fact>
        Public Sub AUserOfAnUnknownRoleIsNotSaved()
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            ' The cache is cleared so the role check runs against the stored roles. NOROLE is not
            ' among them, so Save is expected to throw.
            PS.OGInfoList.InvalidateCache()
            Dim od As PS.OD = PS.OD.NewOD("U02")
            od.Name = "Trần Bình"
            od.RoleId = "NOROLE"
            Assert.ThrowsAny(Of Exception)(Function() od.Save())
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            velvatixPrincipal.Logout()
            ' Removes the two users and the role these tests may have stored.
            SQLCommander.RunInsertUpdate("DELETE FROM [SSINSTAL] WHERE [INS_TB] = 'POD' AND [INS_KEY] IN ('U01', 'U02') OR [INS_TB] = 'POG' AND [INS_KEY] = 'CLK'", "")
        End Sub
    End Class

End Namespace
