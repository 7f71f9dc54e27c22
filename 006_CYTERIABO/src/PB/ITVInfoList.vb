Imports Csla
Imports velvatix.Helper

Namespace PB
''' <summary>
''' The item values of the current business entity, cached until InvalidateCache or until the
''' business entity changes.
''' </summary>
<Serializable()> _
Public Class ITVInfoList
    Inherits ReadOnlyListBase(Of ITVInfoList, ITVInfo)

    ''' <summary>
    ''' Holds one list for the whole process. GetITVInfoList reads it again from the database only
    ''' when it has been cleared or the current business entity has changed.
    ''' </summary>
    Private Shared _list As ITVInfoList
    ''' <summary>
    ''' The entity code that the cached list was read for. It is the filter that DataPortal_Fetch
    ''' applies to DTB.
    ''' </summary>
    Private Shared _DTB As String = String.Empty

    Private Sub New()
        _DTB = Context.velvatixContext.CurrentBECode()
    End Sub

    Public Shared Function GetITVInfoList() As ITVInfoList
        ' _DTB is updated before the fetch because DataPortal_Fetch reads it as its filter. For
        ' example, after a switch from entity A to B, the condition is true and only B's rows are
        ' loaded.
        If _list Is Nothing OrElse _DTB <> Context.velvatixContext.CurrentBECode() Then
            _DTB = Context.velvatixContext.CurrentBECode()
            _list = DataPortal.Fetch(Of ITVInfoList)(New FilterCriteria())
        End If
        Return _list
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

    ''' <summary>
    ''' Scans the cached list, which may trigger a fetch, and returns the first value whose
    ''' CompareTo with the id gives 0. When nothing matches, RetInfo keeps whatever the caller
    ''' passed in.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal pValueId As Integer, Optional ByRef RetInfo As ITVInfo = Nothing) As Boolean
        For Each info As ITVInfo In GetITVInfoList()
            If info.CompareTo(pValueId) = 0 Then
                RetInfo = info
                Return True
            End If
        Next
        Return False
    End Function

    <Serializable()> _
    Private Class FilterCriteria
    End Class

    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        RaiseListChangedEvents = False
        IsReadOnly = False
        Using mgr As ContextManager(Of PBDataContext) = ContextManager(Of PBDataContext).GetDataContext
            ' Rows are ordered by VALUE_ID, so the list follows the value id.
            For Each row In From _ITV In mgr.DataContext.cyteria_ITEM_VALUEs Where _ITV.DTB = _DTB Order By _ITV.VALUE_ID
                Add(ITVInfo.GetITVInfo(row))
            Next
        End Using
        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub

End Class
End Namespace
