' The school objects through the program's own classes, against the SQL Server stand-in.
Imports System.Security.Principal
Imports Xunit
Imports velvatix.Helper
Imports CYTERIA.BO

Namespace Database

    ''' <summary>
    ''' This class is in the same serial collection as the other database tests.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class SchoolDatabaseTests
        ''' <summary>
        ''' A third entity code, so the school rows sit apart from those of ABC and CSH.
        ''' </summary>
        Private Const Entity As String = "REV"

        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            ' The current user is set to a named identity with no roles before anything below is
            ' saved.
            Csla.ApplicationContext.User = New GenericPrincipal(New GenericIdentity("VELVATIX"), New String() {})
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            DBO.VeryfyingAndRepair_All_DBOs()
            DBO.Install_Entity_DBOs_If_Needed(Entity)
            ' GP is fetched only after the entity objects are installed, and the result is stored
            ' under SCHOOL in the context.
            Csla.ApplicationContext.GlobalContext("SCHOOL") = GP.GetGP()
        End Sub

        <Fact>
        Public Sub ASchoolAClassAndAStudentAreSavedAndFetched()
            ' The class names school 01 through SchoolID, and that school is saved just before the
            ' class.
            Dim sc As SC = SC.NewSC("01")
            sc.Descriptn = "Trường chính"
            sc.Address = "12 Lê Lợi"
            sc.Save()
            Dim cl As CL = CL.NewCL("1A")
            cl.Descriptn = "Lớp 1A"
            cl.SchoolID = "01"
            cl.Save()
            Dim st As ST = ST.NewST("S001")
            st.StudentName = "Nguyễn"
            st.StudentFirstName = "An"
            st.Save()

            Assert.Equal("12 Lê Lợi", SC.GetSC("01").Address)
            Assert.Equal("01", CL.GetCL("1A").SchoolID)
            Assert.Equal("Nguyễn", ST.GetST("S001").StudentName)
        End Sub

        <Fact>
        Public Sub AStudentMovementGetsItsLineNumberFromTheDatabase()
            ' No line number is given; the object returned by Save carries the number the database
            ' assigned, which is why sm is replaced by it.
            Dim sm As SM = SM.NewSM()
            sm.Stcode = "S002"
            sm.MvmntType = "I"
            sm.SchoolYear = "2015"
            sm.RegDate = "01/09/2015"
            sm.StartDate = "01/09/2015"
            sm.Descriptn = "Nhập học"
            sm = sm.Save()

            ' A positive LineNo shows the database assigned a number, and that number is then used
            ' as the key to fetch the movement.
            Assert.True(sm.LineNo > 0)
            ' TrimEnd is used because the description reads back padded with trailing spaces.
            Assert.Equal("Nhập học", SM.GetSM(sm.LineNo).Descriptn.TrimEnd)
        End Sub
    End Class

End Namespace
