' Serves a read-only list of student info records for the current business entity, loaded through
' the CSLA data portal and cached in shared fields stamped with the BE code, so a change of entity
' triggers a reload. Each fetched student whose code StudentListHasFeeCollected reports is flagged
' as fee-collected. A code-keyed dictionary built from the cached list backs GetSTInfo,
' GetDescription and both ContainsCode overloads. The period-end factory runs its own query and
' bypasses the cache, while TransferOut exports a code range of full ST objects to XML.
Imports velvatix.Helper
Imports QDBO
Imports Csla
<Serializable()> _
Public Class STInfoList
    Inherits ReadOnlyListBase(Of STInfoList, STInfo)
    Implements IQueryWorkSheet
#Region " Shared Methods "
    ''' <summary>
    ''' Shared cache of the last full fetch, valid only while _listDTB equals the current BE code;
    ''' after a switch of business entity the next GetSTInfoList call refetches.
    ''' </summary>
    Private Shared _list As STInfoList
    Private Shared _DTB As String = String.Empty
    Private Shared _listDTB As String = String.Empty

    ''' <summary>
    ''' Walks the cached info list, loads the full ST for each code in range through ST.GetBO, and
    ''' lets the CSLA ObjectAdapter append one row per object to a table named after the ST type;
    ''' the return value is the number of rows written.
    ''' </summary>
    Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
        Dim ObjectName As String = GetType(ST).ToString
        Dim dt As New DataTable(ObjectName)
        Dim aDapter As New Csla.Data.ObjectAdapter
        For Each Student As STInfo In CYTERIA.BO.STInfoList.GetSTInfoList
            ' Bounds are inclusive and compared as strings, not numbers: with codes A1, B2 and C3
            ' and the range B to C, only B2 is exported, because C3 sorts after C.
            If Student.ToString >= Code_From And Student.ToString <= Code_To Then
                aDapter.Fill(dt, ST.GetBO(Student.ToString))
            End If
        Next
        ' These columns come from CSLA status properties. Remove throws when a column is absent;
        ' the first such throw skips the removals after it and is swallowed, so the file is still
        ' written.
        Try
            dt.Columns.Remove("IsNew")
            dt.Columns.Remove("IsValid")
            dt.Columns.Remove("IsSavable")
            dt.Columns.Remove("IsDeleted")
            dt.Columns.Remove("IsDirty")
            dt.Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception

        End Try


        dt.WriteXml(FileName)
        Return dt.Rows.Count

    End Function
    ''' <summary>
    ''' Returns a STInfoList based on the STCode
    ''' </summary>
    Public Shared Function GetSTInfoList() As STInfoList
        If (_list Is Nothing OrElse _listDTB <> velvatix.Helper.Context.velvatixContext.CurrentBECode()) Then
            _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode()
            _listDTB = _DTB
            _list = DataPortal.Fetch(Of STInfoList)(New FilterCriteria())
            'Ghi nhận học viên đã nộp tiền học phí
            For Each student As STInfo In _list
                ' Fee flags are set on the cached objects themselves, so they last until
                ' InvalidateCache or a BE change causes a refetch.
                If StudentListHasFeeCollected.ContainsStCode(student.Stcode) Then
                    student.MarkAsFeeCollected()
                End If
            Next

        End If
        Return _list
    End Function
    ''' <summary>
    ''' Checks that the period maps to at least one school year and that SchoolYear is among them
    ''' before running the balance query built for that school year and period.
    ''' </summary>
    Public Shared Function GetSTInfoListAtPeriodEndBySchoolYear(ByVal SchoolYear As String, ByVal _period As velvatix.Helper.SmartPeriod) As STInfoList
        Dim SchoolYears As String() = SYInfoList.Period2SY(_period)
        If SchoolYears Is Nothing Then
            velvatix.Helper.ExceptionThower.BusinessRuleStop(String.Format("Kỳ {0} không nằm trong niên khóa nào cả", _period.Text))
        End If
        If Not SchoolYears.Contains(SchoolYear) Then
            velvatix.Helper.ExceptionThower.BusinessRuleStop(String.Format("Kỳ {0} không thuộc niên khóa {1}", _period.Text, SchoolYear))
        End If
        ' Clearing the fee table first makes the flags below come from a fresh ledger read rather
        ' than one cached earlier.
        StudentListHasFeeCollected.InvalidateCache()
        Dim CmdText As String = QDFactory.Student.GetStudentBalanceByMonth_SchoolYear(SchoolYear, _period)
        Dim list As STInfoList = DataPortal.Fetch(Of STInfoList)(New FilterCriteria(CmdText))
        'Ghi nhận học viên đã nộp tiền học phí
        For Each student As STInfo In list
            If StudentListHasFeeCollected.ContainsStCode(student.Stcode) Then
                student.MarkAsFeeCollected()
            End If
        Next

        Return list
    End Function

    ''' <summary>
    ''' The dictionary is built from _list, so clearing only the list would leave GetSTDic serving
    ''' the old entries.
    ''' </summary>
    Public Shared Sub InvalidateCache()
        _list = Nothing
        StudentListHasFeeCollected.InvalidateCache()
        _stDic = Nothing
    End Sub
    Public Shared Function GetSTInfo(ByVal STCode As String) As STInfo
        Dim info As STInfo = STInfo.EmptySTInfo("")
        ContainsCode(STCode, info)
        Return info
    End Function
    Public Shared Function GetDescription(ByVal STCode As String) As String
        Return CStr(IIf(GetSTInfo(STCode) Is Nothing, String.Empty, GetSTInfo(STCode).Description))
    End Function
    ''' <summary>
    ''' Code is trimmed before the dictionary lookup, so " S01 " finds the entry for S01; a Nothing
    ''' code fails at Trim. RetInfo receives the match, or an empty STInfo when there is none.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Code As String, Optional ByRef RetInfo As STInfo = Nothing) As Boolean

        Code = Code.Trim
        If GetSTDic().ContainsKey(Code) Then
            RetInfo = GetSTDic().Item(Code)
            Return True
        End If

        RetInfo = STInfo.EmptySTInfo("")
        Return False
    End Function
    ''' <summary>
    ''' Signature fits a CSLA rule handler: reads the property named by e.PropertyName through late
    ''' binding and, when the code is unknown, fills e.Description from the NOSUCHITEM resource
    ''' format with the ST resource text and the code.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean

        Dim Code As String = CStr(CallByName(Target, e.PropertyName, CallType.Get))
        If ContainsCode(Code) Then
            Return True
        Else
            e.Description = String.Format(velvatix.Helper.SatResourceProxy.ResStr("NOSUCHITEM"), velvatix.Helper.SatResourceProxy.ResStr("ST"), Code)
            Return False
        End If

    End Function
#End Region

#Region " Constructors "

    Private Sub New()
        _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
    End Sub

#End Region

#Region " Data Access "

    <Serializable()> _
    Private Class FilterCriteria

        Public Sub New()
        End Sub
        Public Sub New(ByVal sqltext As String)
            _sqlText = sqltext
        End Sub
        Friend _sqlText As String = String.Empty

    End Class
    Private Shared _stDic As Generic.Dictionary(Of String, STInfo)
    Private Shared _stDicDTB As String = String.Empty
    ''' <summary>
    ''' Rebuilt from GetSTInfoList whenever missing or built for another BE code. The stamp is
    ''' written only after the loop, so if Add throws on a duplicate Stcode the next call starts
    ''' over.
    ''' </summary>
    Private Shared Function GetSTDic() As Generic.Dictionary(Of String, STInfo)
        If (_stDic Is Nothing OrElse _stDicDTB <> velvatix.Helper.Context.velvatixContext.CurrentBECode()) Then
            Dim dicCode As String = velvatix.Helper.Context.velvatixContext.CurrentBECode()
            _stDic = New Generic.Dictionary(Of String, STInfo)
            For Each info As STInfo In GetSTInfoList()
                _stDic.Add(info.Stcode, info)
            Next
            _stDicDTB = dicCode
        End If
        Return _stDic
    End Function

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        RaiseListChangedEvents = False
        IsReadOnly = False
        Using cn As New SqlClient.SqlConnection(velvatix.Helper.Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub

    Private Overloads Sub ExecuteFetch(ByVal cn As SqlClient.SqlConnection, ByVal criteria As FilterCriteria)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            ' SQL from the period-end factory runs as given with no parameters; an empty text
            ' selects the default psm_ST query bound to the current BE code.
            If String.IsNullOrEmpty(criteria._sqlText) Then
                cm.CommandType = CommandType.Text
                cm.CommandTimeout = velvatix.Helper.Context.velvatixContext.CommandTimeout
                cm.CommandText = <Script>SELECT * FROM [dbo].[psm_ST] WHERE [PSM_DB]=@PSM_DB</Script>.Value.Trim
                cm.Parameters.AddWithValue("@PSM_DB", velvatix.Helper.Context.velvatixContext.CurrentBECode())
            Else
                cm.CommandType = CommandType.Text
                cm.CommandTimeout = velvatix.Helper.Context.velvatixContext.CommandTimeout
                cm.CommandText = criteria._sqlText
            End If


            Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader)
                While dr.Read
                    Dim tmpSTInfo As STInfo = STInfo.GetSTInfo(dr)
                    Add(tmpSTInfo)
                End While
            End Using

        End Using
    End Sub
#End Region


    ''' <summary>
    ''' Expands sheet shortcuts, for example G to GenerateRevenue; any other string, such as X, is
    ''' returned unchanged.
    ''' </summary>
    Public Function CommandOf(ByVal shortcut As String) As String Implements IQueryWorkSheet.CommandOf
        Select Case shortcut
            Case "G"
                Return "GenerateRevenue"
            Case "P"
                Return "Post"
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
        Return "STInfoSelector"
    End Function

    Public Function myCommands() As String() Implements IQueryWorkSheet.myCommands
        Return New String() {"GenerateRevenue", "Post"}
    End Function

    Public Function myFullName() As String Implements IQueryWorkSheet.myFullName
        Return GetType(STInfoList).ToString
    End Function

    Public Function PostRevision(Optional ByVal zPostOption As Boolean = False) As Object Implements IQueryWorkSheet.PostRevision
        Return Nothing
    End Function

    Public Sub UnlockAll() Implements IQueryWorkSheet.UnlockAll

    End Sub



End Class
