Imports velvatix.Helper

''' <summary>
''' The schools of the current business entity (psm_SCs_Select), cached until InvalidateCache or
''' a change of entity.
''' </summary>
<Serializable()> _
Public Class SCInfoList
    Inherits Csla.ReadOnlyListBase(Of SCInfoList, SCInfo)

    ''' <summary>
    ''' The cached schools. They are read again when this is cleared or when the entity differs from
    ''' _DTB.
    ''' </summary>
    Private Shared _list As SCInfoList
    Private Shared _DTB As String = String.Empty

    ''' <summary>
    ''' The constructor leaves _DTB alone. GetSCInfoList sets it before each fetch.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Shared Function GetSCInfoList() As SCInfoList
        ' The list is fetched again on the first call, after InvalidateCache, or when the current
        ' entity differs from the one it was read for.
        If _list Is Nothing OrElse _DTB <> Context.velvatixContext.CurrentBECode Then
            _DTB = Context.velvatixContext.CurrentBECode
            _list = Csla.DataPortal.Fetch(Of SCInfoList)(New FilterCriteria())
        End If
        Return _list
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

    ''' <summary>
    ''' An empty SCInfo when the school is not in the list.
    ''' </summary>
    Public Shared Function GetSCInfo(ByVal schoolID As String) As SCInfo
        ' Starts from the empty info. ContainsCode replaces it only when a school matches, so an
        ' unknown or null id returns the empty one.
        Dim info As SCInfo = SCInfo.EmptySCInfo
        ContainsCode(schoolID, info)
        Return info
    End Function

    Public Shared Function ContainsCode(ByVal Code As String, Optional ByRef RetInfo As SCInfo = Nothing) As Boolean
        For Each info As SCInfo In GetSCInfoList()
            ' The argument is trimmed and compared case-sensitively with SchoolID. A null code
            ' becomes empty and matches only a blank SchoolID.
            If info.SchoolID = Nz(Code, String.Empty).Trim Then
                RetInfo = info
                Return True
            End If
        Next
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
                cm.CommandText = "psm_SCs_Select"
                ' _DTB was set by GetSCInfoList just before this fetch, so the rows belong to the
                ' current entity.
                cm.Parameters.AddWithValue("@PSM_DB", _DTB)
                Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader())
                    While dr.Read()
                        Me.Add(SCInfo.GetSCInfo(dr))
                    End While
                End Using
            End Using
        End Using
        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub

End Class
