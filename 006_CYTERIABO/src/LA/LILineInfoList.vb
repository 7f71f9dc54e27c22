' Keeps a read-only cached list of LILineInfo records per business entity, loaded through the CSLA
' data portal from velvatix_RFMSCs rows tagged "LIL". Lookups turn a code and line number into a
' key and search the cache. Subsets filtered by code pass journal lines into a JI sorted by import
' key, and a code range can be exported to XML. The shared _DTB ties the cache to
' velvatixContext.CurrentBECode, so switching entity causes a refetch.
Imports System.Text.RegularExpressions
Imports Csla
Imports Csla.Data
Imports velvatix.Helper.Context
Imports QDBO

Namespace LA
<Serializable()> _
Public Class LILineInfoList
  Inherits ReadOnlyListBase(Of LILineInfoList, LILineInfo)

  ''' <summary>
  ''' Holds the LookUp of the first line added by Get_LI_Set_ByCode.
  ''' </summary>
  Private _theSourceID As String = String.Empty
  Private Const _SUNTB = "LIL"

  ''' <summary>
  ''' Builds a new list, not the cache, holding lines whose LiCode equals LICode, sorted by LineNo.
  ''' A null or empty code gives an empty list.
  ''' </summary>
  Friend Shared Function Get_LI_Set_ByCode(ByVal LICode As String) As LILineInfoList
    Dim info As LILineInfo
    Dim Source As LILineInfoList = GetLILineInfoList()
    If String.IsNullOrEmpty(LICode) Then Return New LILineInfoList
    Dim List As New LILineInfoList
    List.RaiseListChangedEvents = False
    List.IsReadOnly = False
    For Each info In (From i As LILineInfo In Source Where i.LiCode.Equals(LICode) Order By i.LineNo Select i)
      List.Add(info)
      If String.IsNullOrEmpty(List._theSourceID) Then List._theSourceID = info.LookUp
    Next
    List.IsReadOnly = True
    List.RaiseListChangedEvents = True
    Return List
  End Function

  ''' <summary>
  ''' Each line adds its journal lines to the shared buffer and returns a count, which is summed
  ''' here. The buffer is then added to Journal sorted by _importkey. A Nothing Journal is created,
  ''' and the caller gets it back through ByRef.
  ''' </summary>
  Friend Function FillLedgerJournal(ByRef Journal As JI, ByVal KeyFrom As String, Optional ByVal KeyTo As String = "") As Integer

    If Journal Is Nothing Then Journal = JI.NewJI
    Dim Lines As New List(Of JILine)
    Dim Count As Integer = 0
    For Each LineInfo As LILineInfo In Me
      Count += LineInfo.FillLedgerJournal(Lines, KeyFrom, KeyTo)
    Next
    For Each line As JILine In From l As JILine In Lines Order By l._importkey
      Journal.AddLine(line)
    Next
    Return Count
  End Function

  ''' <summary>
  ''' Entity code the cached list was loaded for.
  ''' </summary>
  Private Shared _DTB As String = String.Empty
  Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
    Dim dt As New System.Data.DataTable(GetType(LILine).ToString)
    Dim ada As New ObjectAdapter
    For Each line In GetLILineInfoList
      ' Inclusive string range on Code.
      If line.Code >= Code_From AndAlso line.Code <= Code_To Then
        ada.Fill(dt, LILine.GetBO(line.ToString))
      End If
    Next
    ' Drops the CSLA state columns from the export. A failing removal is swallowed and the export
    ' goes on.
    Try
      dt.Columns.Remove("IsNew")
      dt.Columns.Remove("IsValid")
      dt.Columns.Remove("IsSavable")
      dt.Columns.Remove("IsDeleted")
      dt.Columns.Remove("IsDirty")
      dt.Columns.Remove("BrokenRulesCollection")
    Catch ex As Exception

    End Try
    For Each col As System.Data.DataColumn In dt.Columns
      ' Writes each value as an attribute of its row element instead of as a child element.
      col.ColumnMapping = MappingType.Attribute
    Next
    dt.WriteXml(FileName)
    Return dt.Rows.Count
  End Function
  Private Sub New()
    _DTB = velvatixContext.CurrentBECode
  End Sub
  Shared _list As LILineInfoList
  Public Shared Function GetLILineInfo(ByVal pLiCode As String, ByVal pLineNo As String) As LILineInfo
    Dim ID As String
    ' The placeholder is returned unchanged when its key has no match.
    Dim RetInfo As LILineInfo = LILineInfo.EmptyLILineInfo(pLiCode, pLineNo)
    ID = RetInfo.ToString
    ContainsID(ID, RetInfo)
    Return RetInfo
  End Function
  Public Shared Function GetLILineInfoList() As LILineInfoList
    ' Refetches when nothing is cached or the current entity differs from the one loaded.
    If _list Is Nothing OrElse Not _DTB = velvatixContext.CurrentBECode Then
      _DTB = velvatixContext.CurrentBECode
      _list = DataPortal.Fetch(Of LILineInfoList)(New FilterCriteria)
    End If
    Return _list
  End Function
  Public Shared Sub InvalidateCache()
    _list = Nothing
  End Sub
  Public Shared Function ContainsCode(ByVal pLiCode As String, ByVal pLineNo As String, Optional ByRef RetInfo As LILineInfo = Nothing) As Boolean
    Dim LI As LILineInfo = LILineInfo.EmptyLILineInfo(pLiCode, pLineNo)
    ' Returns the first entry with CompareTo equal to 0. On a miss, RetInfo receives the empty
    ' placeholder.
    For Each info As LILineInfo In GetLILineInfoList.Where(Function(r) r.CompareTo(LI) = 0)
      RetInfo = info
      Return True
    Next
    RetInfo = LI
    Return False
  End Function
  Public Shared Function ContainsID(ByVal ID As String, Optional ByRef RetInfo As LILineInfo = Nothing) As Boolean
    ' For "A1:10", the first match is "A1" and the next is "10". An ID with no colon yields an
    ' empty LineNo.
    Dim LiCode As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString
    Dim LineNo As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString
    Return ContainsCode(LiCode, LineNo, RetInfo)
  End Function
  <Serializable()> _
  Private Class FilterCriteria
    Public Sub New()

    End Sub
  End Class
  Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
    RaiseListChangedEvents = False
    IsReadOnly = False
    Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext

      ' Filters by the captured entity code and this list's table tag.
      For Each record In (From r In ctx.DataContext.velvatix_RFMSCs Where r.VELVATIX_DB = _DTB AndAlso r.VELVATIX_TB = _SUNTB)
        Dim info = LILineInfo.GetLILineInfo(record)
        Me.Add(info)
      Next
    End Using
    IsReadOnly = True
    RaiseListChangedEvents = True
  End Sub
End Class
End Namespace
