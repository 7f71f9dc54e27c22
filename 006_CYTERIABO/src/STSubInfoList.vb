' Keeps one shared, cached read-only list of student subscription rows for an entity code and
' school year, and answers lookups by student code from it. GetSTSubInfoList reloads through the
' CSLA data portal only when the cache is empty or the key has changed. DataPortal_Fetch then
' opens the connection, and ExecuteFetch folds the rows into one entry per student and year.
' InvalidateCache clears this cache together with the fee-collection list's cache.
Imports velvatix.Helper

<Serializable()> _
Public Class STSubInfoList
    Inherits Csla.ReadOnlyListBase(Of STSubInfoList, STSubInfo)
    Implements IQueryWorkSheet

#Region "Authorization Rules"
#End Region

#Region "Business Methods"
    ''' <summary>
    ''' Shared by every caller. _DTB and _schoolYear record the key the cached list was loaded for.
    ''' </summary>
    Private Shared _list As STSubInfoList
    Private Shared _DTB As String = String.Empty
    Private Shared _schoolYear As String = String.Empty

#Region "Utilities"

    Private Sub New()
        ' Constructing any instance, including a blank list, overwrites the shared entity code
        ' used by the cache check, dropping the cached list if that code has changed.
        If _DTB <> velvatix.Helper.context.currentBECode Then _list = Nothing
        _DTB = velvatix.Helper.context.currentBECode
    End Sub

    Public Shared Function BlankSTSubInfoList() As STSubInfoList
        Return New STSubInfoList
    End Function

    ''' <summary>
    ''' Returns the cached instance when the entity code and the year both match the last load.
    ''' Otherwise the new key is recorded before the fetch runs.
    ''' </summary>
    Public Shared Function GetSTSubInfoList(ByVal SchoolYear As String) As STSubInfoList
        If _list Is Nothing _
            OrElse _DTB <> velvatix.Helper.context.currentBECode _
            OrElse _schoolYear <> SchoolYear _
            Then
            _DTB = velvatix.Helper.context.currentBECode
            _schoolYear = SchoolYear

            Dim strSQL As String = String.Empty

            ' School ID "00" passes "ALL" as the second query argument, and every other school
            ' passes an empty string.
            If cyteriaContext.SchoolID = "00" Then
                strSQL = QDFactory.Student.GetSTSubInfoList(SchoolYear, "ALL")
            Else
                strSQL = QDFactory.Student.GetSTSubInfoList(SchoolYear, "")
            End If

            Dim crit As New FilterCriteria
            crit._sqlText = strSQL

            _list = Csla.DataPortal.Fetch(Of STSubInfoList)(crit)
        End If
        Return _list
    End Function

    Public Shared Function GetSTSubInfoListByStCode(ByVal StCode As String) As STSubInfoList
        Dim strSQL As String

        strSQL = QDFactory.Student.GetSubInfoListByStudent(StCode)

        Dim crit As New FilterCriteria
        crit._sqlText = strSQL

        ' Returns this student's rows without touching the shared cached list.

        Return Csla.DataPortal.Fetch(Of STSubInfoList)(crit)
    End Function

    ''' <summary>
    ''' The next GetSTSubInfoList call refetches, and StudentListHasFeeCollected's cache is cleared
    ''' at the same time.
    ''' </summary>
    Public Shared Sub InvalidateCache()
        _list = Nothing
        Call StudentListHasFeeCollected.InvalidateCache()
    End Sub

#End Region

#Region "Convenient Interfaces"

    ''' <summary>
    ''' Starts from an empty placeholder that ContainsCode overwrites only on a match, so an unknown
    ''' code returns the placeholder.
    ''' </summary>
    Public Shared Function GetSTSubInfo(ByVal STCode As String) As STSubInfo
        Dim ret As STSubInfo
        ret = STSubInfo.EmptySTSubInfo("")
        Call ContainsCode(STCode, ret)

        Return ret

    End Function

    ''' <summary>
    ''' IIf evaluates both branches, so GetSTSubInfo, and the lookup behind it, runs twice per call.
    ''' </summary>
    Public Shared Function GetDescription(ByVal STCode As String) As String
        Return IIf(GetSTSubInfo(STCode) Is Nothing, String.Empty, _
                   GetSTSubInfo(STCode).Description)
    End Function

    ''' <summary>
    ''' Searches the list for the year of the most recent GetSTSubInfoList call. The filter compares
    ''' trimmed, upper-cased codes, but the inner check also needs the stored Stcode to equal the
    ''' normalized code exactly, so a stored " ab" passes the filter and is still skipped. RetInfo
    ''' is assigned only when True is returned.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Code As String, Optional ByRef RetInfo As STSubInfo = Nothing) As Boolean

        Code = Code.Trim.ToUpper
        For Each IR As STSubInfo In GetSTSubInfoList(_schoolYear).Where(Function(info) info.Stcode.Trim.ToUpper = Code)
            If IR.Stcode = Code Then
                RetInfo = IR
                Return True
            End If
        Next
        Return False
    End Function

#End Region

#Region "DB Area"

    <Serializable()> _
    Private Class FilterCriteria
        Friend _sqlText As String = String.Empty
    End Class

#Region " Data Access "

    ''' <summary>
    ''' The read-only lock and list-change events are suspended only while rows are added, and both
    ''' are restored after the connection closes.
    ''' </summary>
    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        RaiseListChangedEvents = False
        IsReadOnly = False
        Using cn As New SqlClient.SqlConnection(LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub

    Private Sub ExecuteFetch(ByVal cn As SqlClient.SqlConnection, ByVal criteria As FilterCriteria)

        Using cmd As SqlClient.SqlCommand = cn.CreateCommand
            cmd.CommandType = CommandType.Text
            cmd.CommandText = criteria._sqlText
            cmd.CommandTimeout = velvatix.Helper.Context.velvatixContext.CommandTimeout

            Using dr As New Csla.Data.SafeDataReader(cmd.ExecuteReader)
                Dim STInfoData As STSubInfo = STSubInfo.EmptySTSubInfo("")

                ' Rows must arrive ordered by student and year. A row with the same STCODE and
                ' SCHOOL_YEAR as the previous entry only appends its ITEM_CODE to it, and any
                ' other row starts a new entry. For example, rows (S1,Y1,A), (S1,Y1,B), (S2,Y1,A)
                ' give two entries, S1 holding A and B.
                Do While dr.Read()
                    If Not (STInfoData.Stcode = dr.GetString("STCODE").Trim() AndAlso STInfoData.SchoolYear = dr.GetString("SCHOOL_YEAR").Trim()) Then
                        STInfoData = STSubInfo.GetSTSubInfo(dr)
                        Me.Add(STInfoData)
                    Else
                        STInfoData.concatService(dr.GetString("ITEM_CODE").Trim())
                    End If
                Loop
            End Using
        End Using
    End Sub

#End Region

#End Region


#End Region

#Region "IQueryWorkSheet Members"

    ''' <summary>
    ''' Maps "A" and "R" to the two names returned by myCommands, and any other shortcut comes back
    ''' unchanged.
    ''' </summary>
    Public Function CommandOf(ByVal shortcut As String) As String Implements IQueryWorkSheet.CommandOf
        Select Case shortcut
            Case "A"
                Return "AddService"
            Case "R"
                Return "RemoveService"
        End Select
        Return shortcut
    End Function

    Public Function ExtendedDescriptn() As String Implements IQueryWorkSheet.ExtendedDescriptn
        Return String.Empty
    End Function

    Public Function IconName() As String Implements IQueryWorkSheet.IconName
        Return "ST"
    End Function

    Public Function IsolatedFileName() As String Implements IQueryWorkSheet.IsolatedFileName
        Return "STSubInfoSelector"
    End Function

    Public Function myCommands() As String() Implements IQueryWorkSheet.myCommands
        Dim ret(1) As String
        ret(0) = "AddService"
        ret(1) = "RemoveService"
        Return ret
    End Function

    Public Function myFullName() As String Implements IQueryWorkSheet.myFullName
        Return GetType(STSubInfoList).ToString
    End Function

    Public Function PostRevision(Optional ByVal zPostOption As Boolean = False) As Object Implements IQueryWorkSheet.PostRevision
        Return Nothing
    End Function

    Public Sub UnlockAll() Implements IQueryWorkSheet.UnlockAll

    End Sub

#End Region

End Class
