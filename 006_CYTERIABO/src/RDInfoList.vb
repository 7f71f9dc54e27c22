Imports velvatix.Helper

''' <summary>
''' The report definitions (velvatix_RDLCs_Select), shared by every business entity and cached
''' until InvalidateCache.
''' </summary>
<Serializable()> _
Public Class RDInfoList
    Inherits Csla.ReadOnlyListBase(Of RDInfoList, RDInfo)

    ''' <summary>
    ''' There is no entity code stored beside this cache. A change of business entity does not
    ''' refresh it; only InvalidateCache does.
    ''' </summary>
    Private Shared _list As RDInfoList

    Private Sub New()
    End Sub

    Public Shared Function GetRDInfoList() As RDInfoList
        ' Fetches on the first call and after InvalidateCache, then returns the same instance.
        If _list Is Nothing Then _list = Csla.DataPortal.Fetch(Of RDInfoList)(New FilterCriteria())
        Return _list
    End Function

    ''' <summary>
    ''' The report definitions of one layout type (ML, JL, IL ...).
    ''' </summary>
    Public Shared Function GetRDInfoList_ByLayoutType(ByVal layoutType As String) As RDInfoList
        ' Each call builds a new list from the cached items, and the cache itself stays
        ' unfiltered. IsReadOnly is lifted so that Add is allowed and is set back once the list is
        ' filled.
        Dim list As New RDInfoList
        list.RaiseListChangedEvents = False
        list.IsReadOnly = False
        For Each info As RDInfo In GetRDInfoList()
            ' The argument is trimmed and compared without case, but the stored LayoutType is not
            ' trimmed. For example, " il " matches "IL". A null layoutType becomes empty and
            ' matches only empty layout types.
            If info.LayoutType.Equals(Nz(layoutType, String.Empty).Trim, StringComparison.OrdinalIgnoreCase) Then list.Add(info)
        Next
        list.IsReadOnly = True
        list.RaiseListChangedEvents = True
        Return list
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

    ''' <summary>
    ''' An empty RDInfo when the report definition is not in the list.
    ''' </summary>
    Public Shared Function GetRDInfo(ByVal reportDefinition As String) As RDInfo
        Dim info As New RDInfo
        ContainsCode(reportDefinition, info)
        Return info
    End Function

    ''' <summary>
    ''' Gives the first definition equal to the trimmed code, with a case-sensitive comparison. For
    ''' example, "RPT1 " finds "RPT1" but "rpt1" does not. With no match, RetInfo is left alone, so
    ''' GetRDInfo returns the RDInfo it created.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Code As String, Optional ByRef RetInfo As RDInfo = Nothing) As Boolean
        For Each info As RDInfo In GetRDInfoList()
            If info.ReportDefinition = Nz(Code, String.Empty).Trim Then
                RetInfo = info
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' A blank code passes; any other must be a report definition in the list.
    ''' </summary>
    Public Shared Function LiveOrEmptyCode(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
        ' The property is read by the name in the rule arguments, so the rule can guard any
        ' property that holds a report code.
        Dim Code As String = CStr(CallByName(Target, e.PropertyName, CallType.Get))
        If String.IsNullOrEmpty(Code) OrElse ContainsCode(Code) Then Return True
        ' The failure text comes from the NOSUCHITEM resource, filled with the RD label and the
        ' rejected code.
        e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("RD"), Code)
        Return False
    End Function

    <Serializable()> _
    Private Class FilterCriteria
    End Class

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        RaiseListChangedEvents = False
        IsReadOnly = False
        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            Using cm As SqlClient.SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                ' The procedure takes no entity parameter, which matches a cache shared by all
                ' entities.
                cm.CommandText = "velvatix_RDLCs_Select"
                Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader())
                    While dr.Read()
                        Me.Add(RDInfo.GetRDInfo(dr))
                    End While
                End Using
            End Using
        End Using
        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub

End Class
