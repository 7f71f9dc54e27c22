Imports System.Data.SqlClient
Imports Xunit
Imports velvatix.Helper
Imports velvatix.Security
Imports velvatix.BO

Namespace Security

    ''' <summary>
    ''' The login on the SQL Server stand-in. The users are the POD rows of SSINSTAL that OD writes,
    ''' laid out by the schemaOD resource; the table is made here when nothing has made it yet.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class LoginTests
        Implements IDisposable

        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository().SaveToRepository("C1PSM", server.ConnectionString, True)
            If SQLCommander.GetScalarInteger("SELECT COUNT(*) FROM sys.objects WHERE name = 'SSINSTAL'", "") = 0 Then
                SQLCommander.RunInsertUpdate("CREATE TABLE [dbo].[SSINSTAL] ([INS_TB] char(3) NOT NULL, [INS_KEY] char(61) NOT NULL, [SUN_DATA] char(960) NOT NULL, PRIMARY KEY ([INS_TB], [INS_KEY]))", "")
            End If
            velvatixPrincipal.Logout()
        End Sub

        ''' <summary>Stores a user as OD does: the record's fields placed by schemaOD, the password hashed.</summary>
        Private Shared Sub AddUser(ByVal userId As String, ByVal roleId As String, ByVal password As String)
            Dim data As String = String.Empty
            Str.Fill(data, 1, 6, "POD" & userId, " "c)
            TableSchema.SetSubData("schemaOD", "_roleId", roleId, data)
            TableSchema.SetSubData("schemaOD", "_password", StrUtilities.Hash(password), data)
            Using cn As New SqlConnection(Database.LanletecConnection)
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
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            AddUser("VELVATIX", "ADMIN", "secret")
            velvatixPrincipal.Logout()
            Assert.False(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            velvatixPrincipal.Logout()
            Assert.True(velvatixPrincipal.Login("VELVATIX", "secret"))
            Assert.True(Csla.ApplicationContext.User.IsInRole("ADMIN"))
        End Sub

        <Fact>
        Public Sub AStoredUserNeedsItsOwnPasswordAndHasThreeTries()
            AddUser("T01", "CLERK", "pw1")
            Assert.False(velvatixPrincipal.Login("T01", "pw2"))
            Assert.False(velvatixPrincipal.Login("T01", "pw3"))
            Assert.True(velvatixPrincipal.Login("T01", "pw1"))
            Assert.ThrowsAny(Of Exception)(Function() velvatixPrincipal.Login("T01", "pw1"))
        End Sub

        <Fact>
        Public Sub BeforeADatabaseIsChosenOnlyTheSuperUserPassesOutsideSecurity()
            AddUser("T02", "CLERK", "pw")
            Assert.True(velvatixPrincipal.Login("T02", "pw"))
            Assert.False(Permission.isPermited("CYTERIA.BO.LA.CA"))
            velvatixPrincipal.Logout()
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            Assert.True(Permission.isPermited("CYTERIA.BO.LA.CA"))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            velvatixPrincipal.Logout()
            SQLCommander.RunInsertUpdate("DELETE FROM [SSINSTAL] WHERE [INS_TB] = 'POD'", "")
        End Sub
    End Class

End Namespace
