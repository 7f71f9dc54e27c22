Imports velvatix.Helper

''' <summary>
''' The subscriptions (SSLine) of students to service items of a school year, kept in
''' psm_Subscription and saved together.
''' </summary>
<Serializable()> _
Public Class SS
    Inherits Csla.BusinessListBase(Of SS, SSLine)

    Friend Shared _DTB As String = String.Empty

    Private Sub New()
        _DTB = Context.velvatixContext.CurrentBECode
    End Sub

    ''' <summary>
    ''' Every subscription of the school year; the caller keeps the students of its sites.
    ''' </summary>
    Public Shared Function GetSSBySchoolYear(ByVal schoolYear As String, ByVal sites As String) As SS
        Return Csla.DataPortal.Fetch(Of SS)(New Criteria(schoolYear, String.Empty))
    End Function

    ''' <summary>
    ''' The items that the student subscribes to and that are live, of every school year or only
    ''' of the current one.
    ''' </summary>
    Public Shared Function GetSubscribedItemOfStudent(ByVal stcode As String, ByVal currentYearOnly As Boolean) As List(Of PB.IRInfo)
        Dim lines As SS = Csla.DataPortal.Fetch(Of SS)(New Criteria(If(currentYearOnly, psmContext.CurrentShoolYear, String.Empty), stcode))
        Return (From line In lines Where line.Live Select line.ItemCode Distinct).Select(Function(code) PB.IRInfoList.GetIRinfo(code)).ToList
    End Function

    ''' <summary>
    ''' Subscribes each student to each item (services: codes separated by commas) for the school
    ''' year, or makes a cancelled subscription live again; msg gets one line per subscription.
    ''' </summary>
    Public Shared Sub Subscribe(ByVal schoolYear As String, ByVal stcodes As IEnumerable(Of String), ByVal services As String, ByRef msg As String)
        Dim list As SS = GetSSBySchoolYear(schoolYear, String.Empty)
        For Each stcode As String In stcodes
            For Each item As String In ItemCodes(services)
                Dim line As SSLine = list.Find(stcode, item)
                If line Is Nothing Then
                    line = SSLine.NewSSLine(schoolYear, stcode.Trim, item)
                    list.Add(line)
                End If
                line.Live = True
                msg &= String.Format("{0}: đăng ký {1} ({2}){3}", stcode.Trim, item, schoolYear, vbCrLf)
            Next
        Next
        list.Save()
    End Sub

    ''' <summary>
    ''' Removes the subscriptions of each student to each item for the school year.
    ''' </summary>
    Public Shared Sub UnSubscribe(ByVal schoolYear As String, ByVal stcodes As IEnumerable(Of String), ByVal services As String, ByRef msg As String)
        Dim list As SS = GetSSBySchoolYear(schoolYear, String.Empty)
        For Each stcode As String In stcodes
            For Each item As String In ItemCodes(services)
                Dim line As SSLine = list.Find(stcode, item)
                If line IsNot Nothing Then
                    list.Remove(line)
                    msg &= String.Format("{0}: hủy đăng ký {1} ({2}){3}", stcode.Trim, item, schoolYear, vbCrLf)
                End If
            Next
        Next
        list.Save()
    End Sub

    ''' <summary>
    ''' As UnSubscribe, deleting the rows in one script without reading them first.
    ''' </summary>
    Public Shared Sub UnSubscribe_RunScript(ByVal schoolYear As String, ByVal stcodes As IEnumerable(Of String), ByVal services As String, ByRef msg As String)
        _DTB = Context.velvatixContext.CurrentBECode
        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            For Each stcode As String In stcodes
                For Each item As String In ItemCodes(services)
                    Using cm As SqlClient.SqlCommand = cn.CreateCommand
                        cm.CommandText = "DELETE FROM [dbo].[psm_Subscription] WHERE [PSM_DB] = @PSM_DB AND [STCODE] = @STCODE AND [ITEM_CODE] = @ITEM_CODE AND [EFFECTIVE_FROM] = @EFFECTIVE_FROM"
                        cm.Parameters.AddWithValue("@PSM_DB", _DTB)
                        cm.Parameters.AddWithValue("@STCODE", stcode.Trim)
                        cm.Parameters.AddWithValue("@ITEM_CODE", item)
                        cm.Parameters.AddWithValue("@EFFECTIVE_FROM", schoolYear)
                        If cm.ExecuteNonQuery() > 0 Then msg &= String.Format("{0}: hủy đăng ký {1} ({2}){3}", stcode.Trim, item, schoolYear, vbCrLf)
                    End Using
                Next
            Next
        End Using
    End Sub

    Private Shared Function ItemCodes(ByVal services As String) As IEnumerable(Of String)
        Return From code In Nz(services, String.Empty).Split(","c) Where code.Trim <> String.Empty Select code.Trim
    End Function

    Private Function Find(ByVal stcode As String, ByVal itemCode As String) As SSLine
        Return Me.FirstOrDefault(Function(line) line.Stcode = stcode.Trim AndAlso line.ItemCode = itemCode)
    End Function

#Region " Data Access "

    <Serializable()> _
    Private Class Criteria
        Public ReadOnly SchoolYear, Stcode As String
        Public Sub New(ByVal schoolYear As String, ByVal stcode As String)
            Me.SchoolYear = schoolYear
            Me.Stcode = stcode
        End Sub
    End Class

    ''' <summary>
    ''' The entity's subscriptions, of one school year and one student where the criteria name them.
    ''' </summary>
    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
        RaiseListChangedEvents = False
        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            Using cm As SqlClient.SqlCommand = cn.CreateCommand
                cm.CommandText = "SELECT * FROM [dbo].[psm_Subscription] WHERE [PSM_DB] = @PSM_DB"
                cm.Parameters.AddWithValue("@PSM_DB", _DTB)
                If Not String.IsNullOrEmpty(criteria.SchoolYear) Then
                    cm.CommandText &= " AND [EFFECTIVE_FROM] = @EFFECTIVE_FROM"
                    cm.Parameters.AddWithValue("@EFFECTIVE_FROM", criteria.SchoolYear)
                End If
                If Not String.IsNullOrEmpty(criteria.Stcode) Then
                    cm.CommandText &= " AND [STCODE] = @STCODE"
                    cm.Parameters.AddWithValue("@STCODE", criteria.Stcode.Trim)
                End If
                Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader())
                    While dr.Read()
                        Me.Add(SSLine.GetSSLine(dr))
                    End While
                End Using
            End Using
        End Using
        RaiseListChangedEvents = True
    End Sub

    Protected Overrides Sub DataPortal_Update()
        RaiseListChangedEvents = False
        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            For Each line As SSLine In DeletedList
                line.DeleteSelf(cn, Me)
            Next
            DeletedList.Clear()
            For Each line As SSLine In Me
                If line.IsNew Then
                    line.Insert(cn, Me)
                Else
                    line.Update(cn, Me)
                End If
            Next
        End Using
        RaiseListChangedEvents = True
    End Sub

#End Region

End Class
