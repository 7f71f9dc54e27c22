' Keeps one shared, read-only list of subscription rows for the current CurrentBECode value and
' answers lookups from it. GetSSInfoList loads the list through the CSLA data portal on first use,
' or when CurrentBECode no longer matches _DTB. InvalidateCache makes the next call reload.
' GetSSInfo, ContainsCode, GetDescription and GetSSInfoBySTCode all read that cached list. The
' fetch filters rows by the PSM_DB column using the same shared _DTB.
Imports velvatix
Imports velvatix.Helper

<Serializable()> _
Public Class SSInfoList
    Inherits Csla.ReadOnlyListBase(Of SSInfoList, SSInfo)

    ''' <summary>
    ''' Shared by all callers; _DTB records which CurrentBECode value the cached _list was loaded
    ''' for.
    ''' </summary>
    Private Shared _list As SSInfoList
    Private Shared _DTB As String = String.Empty

    Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
        Throw New Exception("Transfer out is  Not Supported")
    End Function

#Region "Factory Methods"
    Private Sub New()
        ' Any construction, including the lists built by GetSSInfoBySTCode, drops the cache if
        ' CurrentBECode has changed since it was loaded.
        If _DTB <> Context.velvatixContext.CurrentBECode Then _list = Nothing
        _DTB = Context.velvatixContext.CurrentBECode
    End Sub


    Public Shared Function GetSSInfoList() As SSInfoList
        If _list Is Nothing OrElse _DTB <> Context.velvatixContext.CurrentBECode Then  ''Force the refresh if change DB.
            ' _DTB is set before the fetch because ExecuteFetch reads it as the query parameter.
            _DTB = Context.velvatixContext.CurrentBECode
            _list = Csla.DataPortal.Fetch(Of SSInfoList)(New FilterCriteria())
        End If
        Return _list
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub
    Public Shared Function GetSSInfo(ByVal SSCode As String) As SSInfo
        Dim RetVal As SSInfo = Nothing
        ContainsCode(SSCode, RetVal)
        Return RetVal
    End Function

    Public Shared Function GetSSInfoBySTCode(ByVal STCode As String) As SSInfoList
        If String.IsNullOrEmpty(STCode) Then _
            Return New SSInfoList

        ' Results go into a new list and the shared cache is left untouched. Matching is trimmed
        ' and case-insensitive, so " s1" finds "S1".
        Dim List As New SSInfoList
        'iterate through the items and adds items in readonly mode.
        List.RaiseListChangedEvents = False
        List.IsReadOnly = False
        For Each Info As SSInfo In From i As SSInfo In GetSSInfoList _
                                    Where i.Stcode.Trim.Equals(STCode.Trim, StringComparison.OrdinalIgnoreCase)
            List.Add(Info)
        Next
        List.IsReadOnly = True
        List.RaiseListChangedEvents = True
        Return List

    End Function

    ''' <summary>
    ''' Get description of an item.
    ''' </summary>
    ''' <param name="SSCode">SS code is the unique key to SS Item.</param>
    ''' <returns>String.Empty if SS not found</returns>
    Public Shared Function GetDescription(ByVal SSCode As String) As String
        Return If(GetSSInfo(SSCode) Is Nothing, String.Empty, GetSSInfo(SSCode).ToString)
    End Function

    Public Shared Function ContainsCode(ByVal Code As String, Optional ByRef RetInfo As SSInfo = Nothing) As Boolean
        ' Matches on student code only, trimmed and case-sensitive, and returns the first hit. The
        ' item code plays no part, so when a student has several items RetInfo is whichever comes
        ' first in the cached list.
        For Each info As SSInfo In From i As SSInfo In GetSSInfoList _
            Where i.Stcode.Trim.Equals(Code.Trim)
            RetInfo = info
            Return True
        Next
        Return False
    End Function

    Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
        ' Serves as a CSLA rule handler: it reads the property named in the rule arguments from
        ' the target by late binding, and sets the broken-rule text when that code is not found.
        Dim Code As String = CallByName(Target, e.PropertyName, CallType.Get)

        If ContainsCode(Code) Then
            Return True
        Else
            e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("SS"), Code)
            Return False
        End If
    End Function


#Region " Data Access "

    <Serializable()> _
   Private Class FilterCriteria
    End Class

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        ' Events are muted and the read-only lock is lifted so rows can be added; both are
        ' restored afterwards.
        RaiseListChangedEvents = False
        IsReadOnly = False

        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub


    Private Overloads Sub ExecuteFetch(ByVal cn As SqlClient.SqlConnection, ByVal criteria As FilterCriteria)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text
            cm.CommandText = <Script>SELECT * FROM [dbo].[psm_Subscription] WHERE [PSM_DB]=@PSM_DB</Script>.Value.Trim
            cm.Parameters.AddWithValue("@PSM_DB", _DTB)
            cm.CommandTimeout = Context.velvatixContext.CommandTimeout
            Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader())
                While dr.Read()
                    Me.Add(SSInfo.GetSSInfo(dr))
                End While
            End Using
        End Using
    End Sub

#End Region
#End Region
End Class
