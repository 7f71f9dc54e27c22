' Keeps a shared, lazily loaded list of LIInfo entries for velvatix_RFMSC rows whose VELVATIX_TB
' is "PLI" and whose VELVATIX_DB equals the current BE code. GetLIInfoList fetches through
' DataPortal when nothing is cached or the BE code has changed, and InvalidateCache forces a
' refetch. GetLIInfo, GetDescription and both ContainsCode overloads search that cached list, and
' the RuleArgs overload acts as a validation rule. TransferOut writes a range of codes to an XML
' file through LI business objects.
Option Strict Off
Imports System.Collections.Generic
Imports System.Linq.Expressions
Imports velvatix.Helper
Imports velvatix.Fox.QueryDBO
Imports velvatix.Helper.Context
Imports Csla
Imports Csla.Data
Imports Csla.Core
Imports Csla.Validation
Imports System.Data.SqlClient

Namespace LA

<Serializable()> Public Class LIInfoList
  Inherits ReadOnlyListBase(Of LIInfoList, LIInfo)

#Region "    Fields, Private Variables    "

  Private Const _SUNTB As String = "PLI"
  ''' <summary>
  ''' Holds the BE code the cached list was loaded for. DataPortal_Fetch also uses it as its row
  ''' filter.
  ''' </summary>
  Private Shared _DTB As String = String.Empty
  Private Shared _list As LIInfoList

#End Region

#Region "    Methods    "

  Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer

    Dim retDt As New DataTable(GetType(LI).ToString())
    Dim objAdapter As New ObjectAdapter()

    For Each rowInfo As LIInfo In GetLIInfoList()
      ' Uses string comparison with an inclusive range, so From "A" To "C" takes "B7" but not
      ' "C1", because "C1" sorts after "C".
      If rowInfo.Code >= Code_From AndAlso rowInfo.Code <= Code_To Then
        objAdapter.Fill(retDt, LI.GetBO(rowInfo.ToString()))
      End If
    Next
    'remove unneeded columns
    Try
      retDt.Columns.Remove("IsNew")
      retDt.Columns.Remove("IsValid")
      retDt.Columns.Remove("IsSavable")
      retDt.Columns.Remove("IsDeleted")
      retDt.Columns.Remove("IsDirty")
      retDt.Columns.Remove("BrokenRulesCollection")
    Catch ex As Exception
    End Try

    'make columns as attributes
    For Each col As DataColumn In retDt.Columns
      ' Makes WriteXml write each field as an attribute of its row element instead of as a child
      ' element.
      col.ColumnMapping = MappingType.Attribute
    Next

    retDt.WriteXml(FileName)

    ' Returns 0 when no code falls in the range, though the file is still written.
    Return retDt.Rows.Count
  End Function

  Private Sub New()
    _DTB = velvatixContext.CurrentBECode()
  End Sub

#End Region

#Region "    Overrides, Shared   "

  Public Shared Function GetLIInfo(ByVal pLiCode As String) As LIInfo
    ' A placeholder is built first, so an unknown code still returns an object holding that code.
    Dim retobj As LIInfo = LIInfo.EmptyLIInfo(pLiCode)
    LIInfoList.ContainsCode(pLiCode, retobj)
    Return retobj
  End Function

  Public Shared Function GetDescription(ByVal pLiCode As String) As String
    Return GetLIInfo(pLiCode).Descriptn
  End Function

  Public Shared Function GetLIInfoList() As LIInfoList
    ' Or evaluates both sides. A refetch happens when nothing is cached or the BE code has changed
    ' since the last load.
    If _list Is Nothing Or _DTB <> velvatixContext.CurrentBECode() Then
      _DTB = velvatixContext.CurrentBECode()
      _list = DataPortal.Fetch(Of LIInfoList)(New FilterCriteria)
    End If
    Return _list
  End Function

  Public Shared Sub InvalidateCache()
    _list = Nothing
  End Sub

  Public Shared Function ContainsCode(ByVal pLiCode As String,
                     Optional ByRef RetInfo As LIInfo = Nothing) As Boolean

    ' Matching goes through CompareTo, so trimmed codes are compared. The loop returns the first
    ' match.
    Dim qresult = From LI In LIInfoList.GetLIInfoList Where LI.CompareTo(pLiCode) = 0
    Dim retValue As LIInfo = LIInfo.EmptyLIInfo(pLiCode)
    For Each singleLI As LIInfo In qresult
      RetInfo = singleLI
      Return True
    Next
    RetInfo = retValue
    Return False


  End Function

  Public Shared Function ContainsCode(Target As Object, e As Validation.RuleArgs) As Boolean

    ' Reads the property named in the RuleArgs by late binding. An empty or Nothing value passes,
    ' which makes the code optional.
    Dim pLICODE As String = CallByName(Target, e.PropertyName, CallType.Get)
    If String.IsNullOrEmpty(pLICODE) Then Return True
    If ContainsCode(pLICODE) Then Return True

    e.Description = String.Format(velvatix.Helper.SatResourceProxy.ResStr("NOSUCHITEM"), velvatix.Helper.SatResourceProxy.ResStr("LI"), pLICODE)
    Return False
  End Function

#End Region

#Region "    Criteria    "

  <Serializable()> Private Class FilterCriteria
  End Class
#End Region

#Region "    Data Access "

  Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
    ' List events are held back and the read-only flag is lifted while rows are added. Both are
    ' restored afterwards.
    Me.RaiseListChangedEvents = False
    IsReadOnly = False

    Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
      Dim _velvatix =
        From _row As velvatix_RFMSC In ctx.DataContext.velvatix_RFMSCs _
        Where _row.VELVATIX_DB = _DTB _
          AndAlso _row.VELVATIX_TB = _SUNTB

      For Each _row As velvatix_RFMSC In _velvatix
        Dim _r As LIInfo = LIInfo.GetLIInfo(_row)
        Me.Add(_r)
      Next
    End Using


    IsReadOnly = True
    Me.RaiseListChangedEvents = True
  End Sub

#End Region


End Class
End Namespace
