Imports velvatix.Helper

''' <summary>
''' The classes of the current business entity (psm_CLs_Select), cached until InvalidateCache or
''' a change of entity.
''' </summary>
<Serializable()> _
Public Class CLInfoList
    Inherits Csla.ReadOnlyListBase(Of CLInfoList, CLInfo)

    ''' <summary>
    ''' Shared by every caller in the process, so all screens see one list; it is only valid for the
    ''' entity code held in _DTB.
    ''' </summary>
    Private Shared _list As CLInfoList
    Private Shared _DTB As String = String.Empty

    Private Sub New()
    End Sub

    Public Shared Function GetCLInfoList() As CLInfoList
        ' A reload happens after InvalidateCache, or when the current business entity differs from
        ' the one cached.
        If _list Is Nothing OrElse _DTB <> Context.velvatixContext.CurrentBECode Then
            ' Updated before the fetch because the empty FilterCriteria carries no entity and
            ' DataPortal_Fetch reads this field.
            _DTB = Context.velvatixContext.CurrentBECode
            _list = Csla.DataPortal.Fetch(Of CLInfoList)(New FilterCriteria())
        End If
        Return _list
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

    Public Shared Function ContainsCode(ByVal Code As String, Optional ByRef RetInfo As CLInfo = Nothing) As Boolean
        For Each info As CLInfo In GetCLInfoList()
            ' The code is turned from Nothing into an empty string and trimmed before the compare,
            ' so " A1 " matches ClassID "A1"; the first match wins, and RetInfo is left unchanged
            ' when nothing matches.
            If info.ClassID = Nz(Code, String.Empty).Trim Then
                RetInfo = info
                Return True
            End If
        Next
        Return False
    End Function

    Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
        ' The value is read by late binding from the property named in the rule arguments, so the
        ' rule can be attached to any property that holds a class code.
        Dim Code As String = CStr(CallByName(Target, e.PropertyName, CallType.Get))
        ' An empty code passes, so this rule only rejects codes that are not in the list.
        If String.IsNullOrEmpty(Code) OrElse ContainsCode(Code) Then Return True
        e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("CL"), Code)
        Return False
    End Function

    <Serializable()> _
    Private Class FilterCriteria
    End Class

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        RaiseListChangedEvents = False
        ' The list is made writable only while it loads.
        IsReadOnly = False
        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            Using cm As SqlClient.SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "psm_CLs_Select"
                cm.Parameters.AddWithValue("@PSM_DB", _DTB)
                Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader())
                    While dr.Read()
                        Me.Add(CLInfo.GetCLInfo(dr))
                    End While
                End Using
            End Using
        End Using
        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub

End Class
