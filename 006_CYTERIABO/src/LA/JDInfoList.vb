' A cached, read-only CSLA list of JDInfo entries for the current business-entity code, with
' lookup, validation and export helpers built on it. GetJDInfoList fetches the list through
' DataPortal and keeps it in shared fields, fetching again only when CurrentBECode changes or
' InvalidateCache clears it. Every other member reads that cached list, directly or through a
' dictionary built from it. TransferOut exports a range of codes to an XML file.
Imports Csla
Imports System.Data
Imports System.Data.SqlClient
Imports CYTERIA.BO.SSM
Imports velvatix.Helper
Imports velvatix.Helper.Context

Namespace LA

<Serializable()> _
Public Class JDInfoList
    Inherits ReadOnlyListBase(Of JDInfoList, JDInfo)

#Region " Business Methods "
    ''' <summary>
    ''' Selects codes with inclusive string comparison against both bounds. Each match is reloaded
    ''' as a full JD through JD.GetBO, and ObjectAdapter adds it as a row. The return value is the
    ''' number of rows written.
    ''' </summary>
    Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
        Dim dt As New DataTable(GetType(JD).ToString)
        Dim oa As New Csla.Data.ObjectAdapter

        For Each c As JDInfo In GetJDInfoList()
            If c.Code >= Code_From AndAlso c.Code <= Code_To Then
                oa.Fill(dt, JD.GetBO(c.Code))
            End If
        Next

        ' Drops the CSLA status columns so that only data fields are exported. If a column is
        ' missing, removal stops there and the export still goes ahead.
        Try
            dt.Columns.Remove("IsNew")
            dt.Columns.Remove("IsValid")
            dt.Columns.Remove("IsSavable")
            dt.Columns.Remove("IsDeleted")
            dt.Columns.Remove("IsDirty")
            dt.Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception

        End Try

        ' Attribute mapping writes each row as a single element with its values as attributes.
        For Each dc As DataColumn In dt.Columns
            dc.ColumnMapping = MappingType.Attribute
        Next
        dt.WriteXml(FileName)

        Return dt.Rows.Count
    End Function

#End Region

#Region " Factory Methods "

    Private Shared _list As JDInfoList
    Private Shared _DTB As String = String.Empty

    ''' <summary>
    ''' Records the business-entity code in the shared _DTB field, which DataPortal_Fetch uses as
    ''' its filter.
    ''' </summary>
    Private Sub New()
        _DTB = velvatixContext.CurrentBECode
    End Sub

    ''' <summary>
    ''' Returns a read only list of all <see cref="JDInfo"></see> 
    ''' </summary>
    Public Shared Function GetJDInfoList() As JDInfoList
        ' Fetches again when nothing is cached or the business-entity code has changed since the
        ' last fetch, so each code gets its own list.
        If _list Is Nothing Or Not _DTB = velvatixContext.CurrentBECode Then
            _DTB = velvatixContext.CurrentBECode
            _list = DataPortal.Fetch(Of JDInfoList)(New FilterCriteria())
        End If

        Return _list
    End Function

    ''' <summary>
    ''' Builds a new list that shares the cached JDInfo objects but leaves out entries that suppress
    ''' journal entry. Read-only is lifted for the adds and then restored, and list events stay off
    ''' while filling.
    ''' </summary>
    Public Shared Function GetJDInfoListForJE() As JDInfoList
        Dim ds = From info In GetJDInfoList() Where Not info.SuppressJournalEntry

        Dim jdlist As New JDInfoList()
        jdlist.RaiseListChangedEvents = False
        jdlist.IsReadOnly = False

        For Each info In ds
            jdlist.Add(info)
        Next
        jdlist.RaiseListChangedEvents = True
        jdlist.IsReadOnly = True

        Return jdlist
    End Function

    Public Shared Function GetJDInfoListForAA() As JDInfoList
        Dim ds = From info In GetJDInfoList() Where Not info.SuppressAccountAllocation

        Dim jdlist As New JDInfoList()
        jdlist.RaiseListChangedEvents = False
        jdlist.IsReadOnly = False

        For Each info In ds
            jdlist.Add(info)
        Next
        jdlist.RaiseListChangedEvents = True
        jdlist.IsReadOnly = True

        Return jdlist
    End Function

    ''' <summary>
    ''' Clears both caches, so the next lookup or list call fetches again from the data portal.
    ''' </summary>
    Public Shared Sub InvalidateCache()
        _list = Nothing
        _jdDic = Nothing
    End Sub

    Private Shared _jdDic As Dictionary(Of String, JDInfo)
    Private Shared _jdDicDTB As String = String.Empty

    ''' <summary>
    ''' The dictionary is keyed by JournalType, not Code, and tracks its own business-entity code. A
    ''' duplicate JournalType makes Add throw.
    ''' </summary>
    Private Shared Function GetJDDic() As Dictionary(Of String, JDInfo)
        If _jdDic Is Nothing OrElse _jdDicDTB <> velvatixContext.CurrentBECode Then
            _jdDicDTB = velvatixContext.CurrentBECode
            _jdDic = New Dictionary(Of String, JDInfo)
            For Each info As JDInfo In GetJDInfoList()
                _jdDic.Add(info.JournalType, info)
            Next
        End If
        Return _jdDic
    End Function

    ''' <summary>
    ''' The code is trimmed first. "SYSTM" returns a built-in entry without a lookup. When there is
    ''' no match, RetInfo is set to EmptyJDInfo and the function returns False.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Code As String, Optional ByRef RetInfo As JDInfo = Nothing) As Boolean
        Code = Code.Trim

        If Code = "SYSTM" Then
            RetInfo = JDInfo.SYSTMJDInfo()
            Return True
        End If

        If GetJDDic().ContainsKey(Code) Then
            RetInfo = GetJDDic()(Code)
            Return True
        End If

        RetInfo = JDInfo.EmptyJDInfo
        Return False
    End Function

    ''' <summary>
    ''' A CSLA validation rule that reads the named property by late binding. A null value is looked
    ''' up as an empty string. On failure it sets a localized "no such item" description.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Validation.RuleArgs) As Boolean
        Dim Code As String = CallByName(Target, e.PropertyName, CallType.Get)
        If ContainsCode(If(Code, String.Empty)) Then
            Return True
        Else
            e.Description = String.Format(SATResourceProxy.ResStr("NOSUCHITEM"), SATResourceProxy.ResStr("JD"), Code)
            Return False
        End If
    End Function
    ''' <summary>
    ''' A null or empty value passes, which makes the property optional. Any other value must exist.
    ''' </summary>
    Public Shared Function ContainsLiveCode(ByVal Target As Object, ByVal e As Validation.RuleArgs) As Boolean
        Dim Code As String = CallByName(Target, e.PropertyName, CallType.Get)
        If String.IsNullOrEmpty(Code) Then Return True
        Return ContainsCode(Target, e)
    End Function

    ''' <summary>
    ''' Checks exact, untrimmed Code matches only. When nothing matches, the function ends without a
    ''' Return and gives the Boolean default, False.
    ''' </summary>
    Public Shared Function AssetRequired(ByVal JDCode As String) As Boolean
        If String.IsNullOrEmpty(JDCode) Then
            Return False
        Else
            For Each info As JDInfo In GetJDInfoList()
                If info.Code = JDCode AndAlso info.AssetEntry Then
                    Return True
                End If
            Next
        End If
    End Function

    Public Shared Function IsMCJournalType(ByVal JDCode As String) As Boolean
        If String.IsNullOrEmpty(JDCode) Then
            Return False
        Else
            For Each info As JDInfo In GetJDInfoList()
                If info.Code = JDCode AndAlso info.Conversion Then
                    Return True
                End If
            Next
        End If
    End Function


    ''' <summary>
    ''' Returns EmptyJDInfo for unknown codes, so callers such as GetDescription never receive
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetJDInfo(ByVal JDCode As String) As JDInfo
        Dim AR As JDInfo = JDInfo.EmptyJDInfo
        JDInfoList.ContainsCode(JDCode, AR)
        Return AR
    End Function

    Public Shared Function GetDescription(ByVal JDCode As String) As String
        Return GetJDInfo(JDCode).Description
    End Function

#End Region

#Region " Data Access "

    <Serializable()> _
    Private Class FilterCriteria
    End Class

    ''' <summary>
    ''' Loads reference rows whose SUN_DB matches _DTB and whose SUN_TB is "AJD". Only entries whose
    ''' Dag passes the DAG access check are kept, so the cached list reflects access at fetch time.
    ''' </summary>
    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        Me.RaiseListChangedEvents = False
        Me.IsReadOnly = False
        Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext()
            Dim ds = From _JD In ctx.DataContext.SSRFMSCs Where _JD.SUN_DB = _DTB AndAlso _JD.SUN_TB = "AJD"
            For Each _JD In ds
                Dim info = JDInfo.GetJDInfo(_JD)
                If velvatix.Security.DAG.CanAccess(info.Dag) Then
                    Me.Add(info)
                End If
            Next
        End Using
        Me.IsReadOnly = True
        Me.RaiseListChangedEvents = True
    End Sub

#End Region

End Class

End Namespace
