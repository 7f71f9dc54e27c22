' Keeps one shared list of CAInfo accounts for the current business entity, loaded through the
' CSLA data portal from SSRFACC rows. Rows are kept only if they match that entity's SUN_DB and
' pass the data-access-group check. GetCAInfoList reloads the list when it is cleared or when
' velvatixContext.CurrentBECode has changed since the last load. The lookups, the validation rules
' for properties that hold account codes, the memo-account string and the XML export all read from
' this cached list.
Imports System.Linq.Expressions
Imports Csla
Imports Csla.Data
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports velvatix.Security

Namespace LA
<Serializable()> _
Public Class CAInfoList
    Inherits ReadOnlyListBase(Of CAInfoList, CAInfo)

    ''' <summary>
    ''' Records which business-entity code the cached list was loaded for. It is compared against
    ''' the current one before the cache is reused.
    ''' </summary>
    Private Shared _DTB As String ' Database name 
    ''' <summary>
    ''' Exports accounts whose codes fall between Code_From and Code_To, both included, by string
    ''' comparison. Each full CA object is loaded into a DataTable, which is written as XML with
    ''' each column stored as an attribute. Returns the number of rows written.
    ''' </summary>
    Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
        Dim dt As DataTable = New DataTable(GetType(CA).ToString)
        Dim oa As ObjectAdapter = New ObjectAdapter()
        For Each Info As CAInfo In GetCAInfoList()
            If Info.Code >= Code_From AndAlso Info.Code <= Code_To Then
                oa.Fill(dt, CA.GetBO(Info.ToString))
            End If
        Next
        ' Drops CSLA state columns so only business fields are exported. All removals share one
        ' Try, so if any column is absent the removals after it are skipped without error.
        Try
            dt.Columns.Remove("IsNew")
            dt.Columns.Remove("IsValid")
            dt.Columns.Remove("IsSavable")
            dt.Columns.Remove("IsDeleted")
            dt.Columns.Remove("IsDirty")
            dt.Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception

        End Try
        For Each c As DataColumn In dt.Columns
            c.ColumnMapping = MappingType.Attribute
        Next
        dt.WriteXml(FileName)
        Return dt.Rows.Count
    End Function

    ''' <summary>
    ''' Builds a comma-separated list of quoted codes for accounts of type "M", e.g. 'M01','M02'.
    ''' When there are none it returns a single pair of quotes rather than an empty string.
    ''' </summary>
    Public Shared Function GetMemoAccounts() As String
        ' Clears the cache first, so the list is read fresh from the database.
        InvalidateCache()
        Dim accList As List(Of String) = (From info As CAInfo In GetCAInfoList _
                                                      Where info.AccntType.Equals("M") _
                                                      Select String.Format("'{0}'", info.AccntCode)).ToList
        If accList.Count = 0 Then
            Return "''"
        Else
            Return String.Join(",", accList.ToArray())
        End If
    End Function
#Region " Business Methods "
    Private Sub New()
        _DTB = velvatixContext.CurrentBECode()
    End Sub

    ''' <summary>
    ''' When the code is not found, ContainsCode replaces the pre-filled item with EmptyCAInfo(""),
    ''' so the returned item has a blank code, not CACode.
    ''' </summary>
    Public Shared Function GetCAInfo(ByVal CACode As String) As CAInfo
        Dim Ret As CAInfo = CAInfo.EmptyCAInfo(CACode)
        ContainsCode(CACode, Ret)
        Return Ret
    End Function

    Public Shared Function GetDescription(ByVal CACode As String) As String
        Return GetCAInfo(CACode).Description
    End Function

    Public Shared Function GetCAInfoList() As CAInfoList
        ' Reloads when nothing is cached or the current business entity differs from the one the
        ' cache was loaded for.
        If _list Is Nothing Or _DTB <> velvatixContext.CurrentBECode() Then
            _DTB = velvatixContext.CurrentBECode()
            _list = DataPortal.Fetch(Of CAInfoList)(New FilterCriteria)
        End If
        Return _list
    End Function

   Public Shared Sub InvalidateCache()
      _list = Nothing
      _caDic = Nothing
   End Sub

   ''' <summary>
   ''' Compares codes with both sides trimmed and returns the first match through RetInfo. On a
   ''' miss, RetInfo becomes an empty item with a blank code.
   ''' </summary>
   Public Shared Function ContainsCode(ByVal Code As String, Optional ByRef RetInfo As CAInfo = Nothing) As Boolean
      For Each info As CAInfo In GetCAInfoList.Where(Function(i) i.AccntCode.Trim.Equals(Code.Trim))
         RetInfo = info
         Return True
      Next
      RetInfo = CAInfo.EmptyCAInfo("")
      Return False
   End Function

   ' Validate the live CA code
   Public Shared Function ContainsLiveCode(ByVal Target As Object, ByVal e As Validation.RuleArgs) As Boolean

      Dim Code As String = CallByName(Target, e.PropertyName, CallType.Get)
      If String.IsNullOrEmpty(Code) Then
         Return True
      Else
         Dim Info As CAInfo = Nothing
         If ContainsCode(Code, Info) Then
            ' Status 1 (closed) is an error that stops further rules on the property. Status 2
            ' (suspended) fails only as a warning. Any other status passes.
            Select Case Info.Status
               Case 1
                  e.Description = String.Format(SatResourceProxy.ResStr("CLOSED"), SatResourceProxy.ResStr("CA"), Info.AccntCode)
                  e.Severity = Validation.RuleSeverity.Error
                  e.StopProcessing = True
                  Return False
               Case 2
                  e.Description = String.Format(SatResourceProxy.ResStr("SUSPENDED"), SatResourceProxy.ResStr("CA"), Info.AccntCode)
                  e.Severity = Validation.RuleSeverity.Warning
                  Return False
               Case Else
                  Return True
            End Select
         Else
            ' An unknown code fails with the rule's default severity.
            e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("CA"), Code)
            Return False
         End If
      End If
   End Function

   ''' <summary>
   ''' Same as ContainsLiveCode but without the status check: a blank value passes and any cached
   ''' code passes.
   ''' </summary>
   Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Validation.RuleArgs) As Boolean
      Dim Code As String = CallByName(Target, e.PropertyName, CallType.Get)
      If String.IsNullOrEmpty(Code) Then
         Return True
      Else
         If ContainsCode(Code) Then
            Return True
         Else
            e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("CA"), Code)
            Return False
         End If
      End If
   End Function

#End Region

#Region " Data Access "
    <Serializable()> _
    Private Class FilterCriteria

    End Class

    ''' <summary>
    ''' The list is unlocked while it is filled and locked again afterwards, with list-change events
    ''' off meanwhile. Only rows for the _DTB entity whose DataAccessGroup DAG.CanAccess allows are
    ''' added.
    ''' </summary>
    Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        RaiseListChangedEvents = False
        IsReadOnly = False


        Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
            Dim q = From row In ctx.DataContext.SSRFACCs Where row.SUN_DB = _DTB _
                   Select row
            For Each dr As SSRFACC In q
                Dim info = CAInfo.GetCAInfo(dr)
                'Check DataAccessGroup
                If DAG.CanAccess(info.DataAccessGroup) Then
                    Me.Add(info)
                End If
            Next
        End Using
        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub
#End Region

#Region "Ca Dictionary"
    ''' <summary>
    ''' Rebuilt under the same conditions as the list cache, keyed by AccntCode. Dictionary.Add
    ''' throws if two cached items share a code.
    ''' </summary>
    Private Shared Function GetCADic() As Dictionary(Of String, CAInfo)
        If _caDic Is Nothing OrElse _DTB <> velvatixContext.CurrentBECode() Then
            _caDic = New Dictionary(Of String, CAInfo)
            For Each item As CAInfo In GetCAInfoList()
                _caDic.Add(item.AccntCode, item)
            Next
        End If
        Return _caDic
    End Function

''' <summary>
''' Shared across all callers in the application domain, and cleared together with _caDic by
''' InvalidateCache.
''' </summary>
Private shared _list As CAInfoList
        Private Shared _caDic As Dictionary(Of String, CAInfo)
#End Region
End Class
End Namespace
