' Holds the editable list of ST objects for the current business entity, plus STSubInfo, a
' read-only record of one student in one school year. STList gates viewing and creation on
' permission keys, loads rows through a stored procedure using the BE code captured at
' construction, and saves by deleting removed items before inserting or updating the rest over one
' connection. STSubInfo is filled from one data reader row, keeps name and address text as read
' and converts it on each get, and identifies itself by code plus school year.
Imports System.Text.RegularExpressions
Imports velvatix.Helper
Imports System.Data.SqlClient
Imports QDBO
Imports Csla
<Serializable()> _
Public Class STList
    Inherits BusinessListBase(Of STList, ST)
    Implements IQueryWorkSheet

#Region " Business Methods "
    Friend _DTB As String = String.Empty
#End Region

#Region " Authorization Rules "

    ''' <summary>
    ''' Permission keys: viewing uses the STList type name itself, while add, edit and delete use
    ''' the ST type name followed by a dot and CREATE, AMEND or DELETE.
    ''' </summary>
    Public Shared Function CanGetObject() As Boolean
        Return velvatix.Security.Permission.isPermited(GetType(STList).ToString)
    End Function

    Public Shared Function CanAddObject() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(ST).ToString, "Create".ToUpper))
    End Function

    Public Shared Function CanEditObject() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(ST).ToString, "Amend".ToUpper))
    End Function

    Public Shared Function CanDeleteObject() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(ST).ToString, "Delete".ToUpper))
    End Function

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Private so instances come only from the factories or the data portal; the BE code is
    ''' captured here before any fetch runs.
    ''' </summary>
    Private Sub New()

        _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode

    End Sub

#End Region

#Region " Factory Methods "

    ''' <summary>
    ''' Creation requires the ST create permission; the returned list starts empty.
    ''' </summary>
    Public Shared Function NewSTList() As STList

        If Not CanAddObject() Then
            Throw New System.Security.SecurityException("User Not authorized to add a STList")
        End If
        Return New STList

    End Function

    ''' <summary>
    ''' Throws SecurityException before touching the data portal when view permission is missing.
    ''' </summary>
    Public Shared Function GetSTList() As STList

        If Not CanGetObject() Then
            Throw New System.Security.SecurityException("User Not authorized to view a STList")
        End If
        Return DataPortal.Fetch(Of STList)(New FilterCriteria())

    End Function



#End Region

#Region " Data Access "

    <Serializable()> _
        Private Class FilterCriteria
        Public Sub New()

        End Sub

    End Class



    Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)

        Me.RaiseListChangedEvents = False
        Using cn As New SqlConnection(velvatix.Helper.Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
        Me.RaiseListChangedEvents = True

    End Sub

    ''' <summary>
    ''' Each row returned by psm_STs_Select becomes a child through ST.GetST, in the order the
    ''' procedure returns them.
    ''' </summary>
    Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)

        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "psm_STs_Select"

            cm.Parameters.AddWithValue("@PSM_DB", _DTB)
            Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader)
                While dr.Read
                    Dim tmpST As ST = ST.GetST(dr)
                    Me.Add(tmpST)
                End While
            End Using
        End Using

    End Sub


    ''' <summary>
    ''' All writes share one connection, disposed in Finally. No transaction is opened here, so
    ''' statements already run stay applied if a later item throws.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()
        RaiseListChangedEvents = False
        Dim ptn As New SqlClient.SqlConnection(velvatix.Helper.Database.LanletecConnection)
        Try
            ptn.Open()
            For Each Grp As ST In DeletedList
                Grp.DeleteSelf(ptn)
            Next

            ' Clearing here keeps already-deleted items from being deleted again on a later save.
            DeletedList.Clear()
            ' This loop does not test IsDirty; each item goes to Insert when IsNew and to Update
            ' otherwise.
            For Each baseObj As ST In Me
                If baseObj.IsNew Then
                    baseObj.Insert(ptn)
                Else
                    baseObj.Update(ptn)
                End If
            Next
        Finally
            If ptn IsNot Nothing Then
                ptn.Dispose()
            End If
        End Try

        RaiseListChangedEvents = True

    End Sub
#End Region

    ''' <summary>
    ''' Shortcuts EC and S expand to EnrollToClass and Save; anything else passes through unchanged.
    ''' </summary>
    Public Function CommandOf(ByVal shortcut As String) As String Implements IQueryWorkSheet.CommandOf
        Select Case shortcut
            Case "EC"
                Return "EnrollToClass"
            Case "S"
                Return "Save"
            Case Else
                Return shortcut
        End Select
    End Function

    Public Function ExtendedDescriptn() As String Implements IQueryWorkSheet.ExtendedDescriptn
        Return String.Empty
    End Function

    Public Function IconName() As String Implements IQueryWorkSheet.IconName
        Return "ST"
    End Function

    Public Function IsolatedFileName() As String Implements IQueryWorkSheet.IsolatedFileName
        Return "STSelector"
    End Function

    Public Function myCommands() As String() Implements IQueryWorkSheet.myCommands
        Return New String() {"Amend", "PostRevision", "|", "Subscription", "EnrollToClass", "EnrollToSchool"}
    End Function

    Public Function myFullName() As String Implements IQueryWorkSheet.myFullName
        ' Returns a fixed string rather than the type's full name, unlike STInfoList.myFullName.
        Return "PSM.BO.ER"
    End Function

    ''' <summary>
    ''' NewSTList checks create permission, so posting also needs it. Callers get the number of
    ''' students saved, as the sheets count what they post.
    ''' </summary>
    Public Function PostRevision(Optional ByVal zPostOption As Boolean = False) As Object Implements IQueryWorkSheet.PostRevision
        ' The empty list from NewSTList serves only the permission check; the list returned by
        ' Save replaces it before counting.
        Dim postedList As STList = NewSTList()
        postedList = Save()
        Return postedList.Count


    End Function

    Public Sub UnlockAll() Implements IQueryWorkSheet.UnlockAll

    End Sub


End Class

''' <summary>
''' Read-only snapshot of one student for one school year, filled from a reader row; only this
''' assembly can set values, through the Friend setters and FetchObject.
''' </summary>
<Serializable()> _
Public Class STSubInfo
    Inherits ReadOnlyBase(Of STSubInfo)
    Private _DTB As String = String.Empty
    Private _stcode As String = String.Empty


    ''' <summary>
    ''' Marked as the key field for data binding; Code returns the same value.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public Property Stcode() As String
        Get
            Return _stcode
        End Get
        Friend Set(ByVal value As String)
            _stcode = value
        End Set
    End Property
    Private _studentName As String = String.Empty
    Private _studentFirstName As String = String.Empty
    Public ReadOnly Property Code() As String
        Get
            Return _stcode
        End Get
    End Property
    ''' <summary>
    ''' Names are stored as read and converted by VNI2UniCode on each get, so the setter takes
    ''' unconverted text.
    ''' </summary>
    Public Property StudentName() As String
        Get
            Return velvatix.Helper.StrUtilities.VNI2UniCode(_studentName)
        End Get
        Friend Set(ByVal value As String)
            _studentName = value
        End Set
    End Property


    Public Property StudentFirstName() As String
        Get
            Return velvatix.Helper.StrUtilities.VNI2UniCode(_studentFirstName)
        End Get
        Friend Set(ByVal value As String)
            _studentFirstName = value
        End Set
    End Property


    Public ReadOnly Property Description() As String

        Get
            ' Joins first name and name with one space before converting, so an empty first name
            ' leaves a leading space.
            Return velvatix.Helper.StrUtilities.VNI2UniCode(String.Format("{0} {1}", _studentFirstName, _studentName))
        End Get

    End Property

    Public ReadOnly Property LookUp() As String

        Get
            ' Shows school and class, for example 5 - 10A; with both empty it yields " - ".
            Return String.Format("{0} - {1}", _currentSchoolId, _currentClassId)
        End Get

    End Property
    Private _dob As velvatix.Helper.SmartDate
    ''' <summary>
    ''' Backed by SmartDate text; FetchObject feeds it the integer DOB column converted to a string.
    ''' </summary>
    Public Property Dob() As String
        Get
            Return _dob.Text
        End Get
        Friend Set(ByVal Value As String)
            _dob.Text = Value
        End Set
    End Property


    Private _gender As String = String.Empty
    Public Property Gender() As String
        Get
            Return _gender
        End Get
        Friend Set(ByVal value As String)
            _gender = value
        End Set
    End Property

    Private _address As String = String.Empty
    Public Property Address() As String
        Get
            Return velvatix.Helper.StrUtilities.VNI2UniCode(_address)
        End Get
        Friend Set(ByVal value As String)
            _address = value
        End Set
    End Property

    Private _currentSchoolId As String = String.Empty
    Public Property SchoolId() As String
        Get
            Return _currentSchoolId
        End Get
        Friend Set(ByVal value As String)
            _currentSchoolId = value
        End Set
    End Property

    Private _currentClassId As String = String.Empty
    Public Property ClassId() As String
        Get
            Return _currentClassId
        End Get
        Friend Set(ByVal value As String)
            _currentClassId = value
        End Set
    End Property

    Public ReadOnly Property ClassGroup() As String
        Get
            ' Leading one or two digits of the class id: 10A3 gives 10, 123B gives 12, and A1
            ' gives an empty string because a failed match has an empty Value.
            Return Regex.Match(_currentClassId, "^[0-9]{1,2}").Value
        End Get
    End Property

    Private _status As String = String.Empty
    Public Property Status() As String
        Get
            Return _status
        End Get
        Friend Set(ByVal value As String)
            _status = value
        End Set
    End Property

    Public ReadOnly Property Live() As Boolean
        Get
            ' A student is live unless status is exactly C or S; any other value, including empty,
            ' counts as live.
            Return Not (_status = "C" OrElse _status = "S")
        End Get
    End Property


    Private _analS0 As String = String.Empty
    Public Property AnalS0() As String
        Get
            Return _analS0
        End Get
        Friend Set(ByVal value As String)
            _analS0 = value
        End Set
    End Property

    Private _analS1 As String = String.Empty
    Public Property AnalS1() As String
        Get
            Return _analS1
        End Get
        Friend Set(ByVal value As String)
            _analS1 = value
        End Set
    End Property

    Private _analS2 As String = String.Empty
    Public Property AnalS2() As String
        Get
            Return _analS2
        End Get
        Friend Set(ByVal value As String)
            _analS2 = value
        End Set
    End Property

    Private _analS3 As String = String.Empty
    Public Property AnalS3() As String
        Get
            Return _analS3
        End Get
        Friend Set(ByVal value As String)
            _analS3 = value
        End Set
    End Property

    Private _analS4 As String = String.Empty
    Public Property AnalS4() As String
        Get
            Return _analS4
        End Get
        Friend Set(ByVal value As String)
            _analS4 = value
        End Set
    End Property

    Private _analS5 As String = String.Empty
    Public Property AnalS5() As String
        Get
            Return _analS5
        End Get
        Friend Set(ByVal value As String)
            _analS5 = value
        End Set
    End Property

    Private _analS6 As String = String.Empty
    Public Property AnalS6() As String
        Get
            Return _analS6
        End Get
        Friend Set(ByVal value As String)
            _analS6 = value
        End Set
    End Property

    Private _analS7 As String = String.Empty
    Public Property AnalS7() As String
        Get
            Return _analS7
        End Get
        Friend Set(ByVal value As String)
            _analS7 = value
        End Set
    End Property

    Private _analS8 As String = String.Empty
    Public Property AnalS8() As String
        Get
            Return _analS8
        End Get
        Friend Set(ByVal value As String)
            _analS8 = value
        End Set
    End Property

    Private _analS9 As String = String.Empty
    Public Property AnalS9() As String
        Get
            Return _analS9
        End Get
        Friend Set(ByVal value As String)
            _analS9 = value
        End Set
    End Property

    Private _schoolYear As String = String.Empty
    Public Property SchoolYear() As String
        Get
            Return _schoolYear
        End Get
        Friend Set(ByVal value As String)
            _schoolYear = value
        End Set
    End Property

    Protected Overrides Function GetIdValue() As Object
        ' Identity is code and school year joined by a colon, for example S01:Y1; CompareTo parses
        ' the same format.
        Return String.Format("{0}:{1}", _stcode, _schoolYear)
    End Function


    ''' <summary>
    ''' Splits ID at the first colon: for S01:Y1 the first match is S01 at the start and the next is
    ''' Y1 after the colon; with no colon, as in S01, the school year part comes out empty. Orders
    ''' by code, then by school year, using string comparison.
    ''' </summary>
    Public Function CompareTo(ByVal ID As String) As Integer

        Dim anotherStudentId As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString
        Dim anotherSchoolYear As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString

        If _stcode < anotherStudentId Then Return -1
        If _stcode > anotherStudentId Then Return 1
        If _schoolYear < anotherSchoolYear Then Return -1
        If _schoolYear > anotherSchoolYear Then Return 1
        Return 0
    End Function

    ''' <summary>
    ''' Set only through the Friend setter; FetchObject leaves it at False.
    ''' </summary>
    Private _RevenueGenerated As Boolean
    Public Property RevenueGenerated() As Boolean
        Get
            Return _RevenueGenerated
        End Get
        Friend Set(ByVal value As Boolean)
            _RevenueGenerated = value
        End Set
    End Property

    'Mục đích: Nhóm thêm trường xe nhân vào kết quả
    Private _services As String = String.Empty
    Public ReadOnly Property Services() As String
        Get
            Return _services
        End Get
    End Property
    'Mục đích: Hàm tính xe nhân
    Friend Sub concatService(ByVal ItemCode As String)
        ' Appends a comma and the item: with _services holding A, adding B gives A,B; starting
        ' from empty it gives ,B.
        _services = String.Format("{0},{1}", _services, ItemCode)
    End Sub

#Region " Factory Methods "

    ''' <summary>
    ''' Builds an instance holding only the student code, with every other field at its initial
    ''' value.
    ''' </summary>
    Friend Shared Function EmptySTSubInfo(Optional ByVal StudentCode As String = "") As STSubInfo

        Return New STSubInfo(StudentCode)

    End Function
    Friend Shared Function GetSTSubInfo(ByVal dr As Csla.Data.SafeDataReader) As STSubInfo

        Return New STSubInfo(dr)

    End Function

#End Region

#Region " Data Access "

    Private Sub New(ByVal dr As Csla.Data.SafeDataReader)

        Fetch(dr)

    End Sub

    Private Sub New(ByVal StudentID As String)

        _stcode = velvatix.Helper.StrUtilities.Nz(StudentID, String.Empty)

    End Sub

    Private Sub Fetch(ByVal dr As Csla.Data.SafeDataReader)

        FetchObject(dr)

    End Sub


    Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)

        ' Every text column is trimmed except GENDER; ITEM_CODE seeds _services, which
        ' concatService extends.
        _stcode = dr.GetString("STCODE").Trim
        _studentName = dr.GetString("STUDENT_NAME").Trim
        _studentFirstName = dr.GetString("STUDENT_FIRST_NAME").Trim


        ' DOB is read as an integer and its decimal text is handed to SmartDate.
        _dob.Text = CStr(dr.GetInt32("DOB"))

        _gender = dr.GetString("GENDER")
        _address = dr.GetString("ADDRESS").Trim
        _currentSchoolId = dr.GetString("CURRENT_SCHOOL_ID").Trim
        _currentClassId = dr.GetString("CURRENT_CLASS_ID").Trim
        _status = dr.GetString("STATUS").Trim
        _analS0 = dr.GetString("ANAL_S0").Trim
        _analS1 = dr.GetString("ANAL_S1").Trim
        _analS2 = dr.GetString("ANAL_S2").Trim
        _analS3 = dr.GetString("ANAL_S3").Trim
        _analS4 = dr.GetString("ANAL_S4").Trim
        _analS5 = dr.GetString("ANAL_S5").Trim
        _analS6 = dr.GetString("ANAL_S6").Trim
        _analS7 = dr.GetString("ANAL_S7").Trim
        _analS8 = dr.GetString("ANAL_S8").Trim
        _analS9 = dr.GetString("ANAL_S9").Trim

        _schoolYear = dr.GetString("SCHOOL_YEAR").Trim
        _services = dr.GetString("ITEM_CODE").Trim
    End Sub

#End Region
End Class
