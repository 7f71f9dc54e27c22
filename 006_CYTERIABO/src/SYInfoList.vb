' Loads school-year records for the current context BE code, caches them, and answers lookups by
' code, date or period against that cache. GetSYInfoList is the single entry point: it re-fetches
' through the data portal when nothing is cached or the context code has changed since the last
' load. DataPortal_Fetch reads rows whose PSM_DB equals the stored code and whose PSM_TB is "PSY",
' unpacking each row's fields from PSM_DATA. InvalidateCache forces the next call to reload.
' TransferOut writes a code range of full year objects to XML.
Imports Csla
Imports Csla.Data
Imports Csla.Validation
Imports System.Collections.Generic
Imports velvatix.Helper
Imports System.Data.Linq.SqlClient
Imports System.Linq
Imports System.ComponentModel

<Serializable()> _
Public Class SYInfoList
    Inherits ReadOnlyListBase(Of SYInfoList, SYInfo)

    ''' <summary>
    ''' One list is shared by every caller. A reload replaces it as a whole.
    ''' </summary>
    Private Shared _list As SYInfoList
    ''' <summary>
    ''' The BE code the cached list was loaded for. GetSYInfoList compares it with the current
    ''' context, and the fetch filters rows by it.
    ''' </summary>
    Private Shared _DTB As String = String.Empty

    ''' <summary>
    ''' 将学年导出到XML文件。返回导出的行数。
    ''' </summary>
    Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
        ' Each year in range is appended as a row by ObjectAdapter, which builds the columns from
        ' the business object's properties.
        Dim dt As New DataTable(GetType(SY).ToString)
        Dim oda As New ObjectAdapter
        For Each info As SYInfo In GetSYInfoList()
            ' Inclusive string comparison, not numeric. A code "9" is greater than a code "10".
            If info.ToString >= Code_From And info.ToString <= Code_To Then
                oda.Fill(dt, SY.GetBO(info.ToString))
            End If
        Next

        ' Drops the framework state columns. If any Remove throws, the rest are skipped silently
        ' and the export still runs.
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

    Private Sub New()
        _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
    End Sub

    Public Shared Function GetSYInfoList() As SYInfoList
        ' The context code is refreshed before Fetch because DataPortal_Fetch filters on _DTB.
        If _list Is Nothing OrElse _DTB <> velvatix.Helper.Context.velvatixContext.CurrentBECode Then
            _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
            _list = DataPortal.Fetch(Of SYInfoList)(New FilterCriteria())
        End If
        Return _list
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

    ''' <summary>
    ''' When no code matches, a blank SYInfo is returned rather than Nothing.
    ''' </summary>
    Public Shared Function GetSYInfo(ByVal SYCode As String) As SYInfo
        Dim info As New SYInfo()
        ContainsCode(SYCode, info)
        Return info
    End Function

    Public Shared Function GetDescription(ByVal SYCode As String) As String
        Return CStr(IIf(GetSYInfo(SYCode) Is Nothing, String.Empty, GetSYInfo(SYCode).Description))
    End Function

    Public Shared Function ContainsCode(ByVal Code As String, Optional ByRef RetInfo As SYInfo = Nothing) As Boolean
        For Each info As SYInfo In GetSYInfoList()
            ' Both sides are trimmed, so padded codes still match. The first match is returned
            ' through RetInfo.
            If info.ToString.Trim = Code.Trim Then
                RetInfo = info
                Return True
            End If
        Next
        Return False
    End Function

    Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
        ' Rule handler: reads the named property by late binding. On a miss it fills e.Description
        ' from the NOSUCHITEM resource text, using the SY label and the value.
        Dim value As String = CStr(CallByName(Target, e.PropertyName, CallType.Get))
        Dim code As String = value
        Dim info As SYInfo = Nothing
        If ContainsCode(code, info) Then
            Return True
        Else
            e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("SY"), value)
            Return False
        End If
    End Function

    <Serializable()> _
    Private Class FilterCriteria
        Public Sub New()
        End Sub
    End Class

    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        ' The list is unlocked and change events are muted while Add runs. Both are restored after
        ' the loop, so the list is read-only again.
        RaiseListChangedEvents = False
        IsReadOnly = False


        Using dbx As ContextManager(Of SchoolDataContext) = ContextManager(Of SchoolDataContext).GetDataContext
            Dim Q As IQueryable(Of psm_RFMSC) = From _sy In dbx.DataContext.psm_RFMSCs Where _
            _sy.PSM_DB = _DTB AndAlso _sy.PSM_TB = "PSY"

            For Each row As psm_RFMSC In Q
                Dim info As New SYInfo()
                With info
                    ' Only trailing spaces are removed from the key.
                    .Code = row.KEY_FIELDS.TrimEnd()
                    .LookUp = row.LOOKUP
                    ' Each field is cut from the packed PSM_DATA string using the SCHEMASY layout.
                    .Description = TableSchema.GetSubData("SCHEMASY", "_descriptn", row.PSM_DATA).Trim()
                    .StartPeriod = TableSchema.GetSubData("SCHEMASY", "_startPeriod", row.PSM_DATA).Trim()
                    .EndPeriod = TableSchema.GetSubData("SCHEMASY", "_endPeriod", row.PSM_DATA).Trim()
                    ._closed = TableSchema.GetSubData("SCHEMASY", "_closed", row.PSM_DATA).Trim()
                End With
                Me.Add(info)
            Next

        End Using

        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub

#Region "查找"

    ''' <summary>
    ''' 按照输入学期获取必要学期号列表
    ''' </summary>
    Public Shared Function Period2SY(ByVal period As SmartPeriod) As String()
        ' Keeps a year when its start and end DB values enclose the period's value, inclusive. The
        ' list order is preserved.
        Dim sylist As IEnumerable(Of String) = From info As SYInfo In SYInfoList.GetSYInfoList() Let info0 As SYInfo = _
        If(info.StartPeriodDBValue <= period.toSunPeriod AndAlso info.EndPeriodDBValue >= period.toSunPeriod, info, Nothing) _
        Where info0 IsNot Nothing _
        Select info.Code

        Return sylist.ToArray()
    End Function

    Public Shared Function Period2FirstSY(ByVal period As SmartPeriod) As String
        Dim aSY() As String = SYInfoList.Period2SY(period)
        ' Returns the first overlapping year, or an empty string when none matches.
        If aSY IsNot Nothing AndAlso aSY.Count > 0 Then Return aSY(0)
        Return String.Empty
    End Function

    Public Shared Function Date2SY(ByVal pDate As Date) As String()
        ' Builds a seven-character value from the four-digit year, a literal 0 and the two-digit
        ' month.
        Dim period As New SmartPeriod(String.Format("{0:yyyy0MM}", pDate))
        Return SYInfoList.Period2SY(period)
    End Function

    Public Shared Function Date2FirstSYCode(ByVal pDate As Date) As String
        Dim period As New SmartPeriod(String.Format("{0:yyyy0MM}", pDate))
        ' Same as Period2FirstSY, but for a date.
        Dim aSY() As String = SYInfoList.Period2SY(period)
        If aSY IsNot Nothing AndAlso aSY.Count > 0 Then Return aSY(0)
        Return String.Empty
    End Function
#End Region

End Class
