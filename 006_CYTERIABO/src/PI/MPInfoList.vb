' Keeps a shared, read-only list of MP items loaded through a stored procedure for the current BE
' code, and reloads it only when that code changes or the cache is cleared. Lookup helpers run a
' filtered view over the cached list to find an item by its trimmed code. One overload serves as a
' CSLA validation rule that reports unknown codes. TransferOut walks the same cached list, loads a
' full MP object for each code in a range, and writes them to an XML file.
Imports System.Data.SqlClient
Imports System.Data
Imports velvatix.Helper

Namespace PI
<Serializable()> _
Public Class MPInfoList
	Inherits Csla.ReadOnlyListBase(Of MPInfoList, MPInfo)

#Region " Shared Methods "

	Private Const STR_MP As String = "MP"

    Private Shared _list As MPInfoList
    Private Shared _DTB As String = String.Empty

    Public Shared Function TransferOut( _
            ByVal Code_From As String, ByVal Code_To As String, _
            ByVal FileName As String) As Integer

        Dim dt = New DataTable(GetType(MP).ToString)
        Dim oa = New Csla.Data.ObjectAdapter
        For Each miInfo As MPInfo In MPInfoList.GetMPInfoList
            ' Codes are compared as strings, inclusive at both ends: with From "A" and To "C", "B"
            ' and "C" are exported but "C1" is not, since it sorts after "C".
            If ( _
                    miInfo.ToString >= Code_From And _
                    miInfo.ToString <= Code_To _
            ) Then
                oa.Fill(dt, MP.GetBO(miInfo.ToString))
            End If
        Next
        ' The adapter copies these CSLA state properties into columns. Remove throws if a column
        ' is absent, and the catch then skips whatever removals are still left.
        Try
            dt.Columns.Remove("IsNew")
            dt.Columns.Remove("IsValid")
            dt.Columns.Remove("IsSavable")
            dt.Columns.Remove("IsDeleted")
            dt.Columns.Remove("IsDirty")
            dt.Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception
        End Try
        ' Writes every field as an attribute of its row element rather than as a child element.
        For Each col As DataColumn In dt.Columns
            col.ColumnMapping = MappingType.Attribute
        Next
        dt.WriteXml(FileName)

        Return dt.Rows.Count
    End Function

    Private Sub New()

        _DTB = Context.CurrentBECode

    End Sub

    Public Shared Function GetMPInfoList() As MPInfoList

        ' The list is cached per BE code: _DTB records the code the cache was loaded for, and it
        ' is set before the fetch because ExecuteFetch passes it as the @SUN_DB parameter.
        If _list Is Nothing Or _DTB <> Context.CurrentBECode Then

            _DTB = Context.CurrentBECode
            _list = Csla.DataPortal.Fetch(Of MPInfoList)(New FilterCriteria)
        End If
        Return _list
    End Function

    Public Shared Function GetFilteredMPInfoList() As Csla.FilteredBindingList(Of MPInfo)
        Return New Csla.FilteredBindingList(Of MPInfo)(GetMPInfoList)
    End Function

    Public Shared Sub InvalidateCache()

        _list = Nothing

    End Sub

    Public Shared Function GetMPInfo(ByVal MvmntType As String) As MPInfo

		' Starts from a blank item so callers get a non-null result when the code is not found;
		' ContainsCode replaces it through its ByRef argument on a match.
		Dim ret = CType(MPInfo.BlankMPInfo, MPInfo)
		ContainsCode(MvmntType, ret)
		Return ret

    End Function

    Public Shared Function GetDescription(ByVal MvmntType As String) As String
        Return MDInfoList.GetDescription(MvmntType)
    End Function

    Public Shared Function ContainsCode( _
            ByVal Code As String, _
            Optional ByRef RetInfo As MPInfo = Nothing _
    ) As Boolean

        Dim lst As Csla.FilteredBindingList(Of MPInfo) = _
                GetFilteredMPInfoList()
        ' The filter narrows the view first, then the loop confirms an exact trimmed match and
        ' returns the first one.
        lst.ApplyFilter("Code", Code.Trim)
        For Each mpinfo As MPInfo In lst
			If (mpinfo.ToString.Trim = Code.Trim) Then
				RetInfo = mpinfo
				Return True
			End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' CSLA rule-handler form: the property named by e.PropertyName is read late-bound, and on
    ''' failure the description is built from the NOSUCHITEM resource with the item label and the
    ''' value.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean

        ' get the value to validate
        Dim value As String = CType(CallByName(Target, e.PropertyName, CallType.Get), String)
		If ContainsCode(value, Nothing) Then
			Return True
		Else
			e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr(STR_MP), value)
			Return False
		End If

    End Function

#End Region

    ''' <summary>
    ''' Criteria.
    ''' </summary>
#Region " Criteria "

    <Serializable()> _
    Private Class FilterCriteria

    End Class

#End Region

#Region " Data Access "

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)

        ' Read-only is lifted and change events are muted only while rows are added, then both are
        ' restored so bound views see one finished list.
        RaiseListChangedEvents = False
        IsReadOnly = False

        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using

        IsReadOnly = True
        RaiseListChangedEvents = True

    End Sub

    Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)

        Using cmd As SqlCommand = cn.CreateCommand
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "velvatix_MPs_Select"
            cmd.Parameters.AddWithValue("@SUN_DB", _DTB)
            Using dr As New Csla.Data.SafeDataReader(cmd.ExecuteReader)
                While dr.Read
                    Dim info As MPInfo = MPInfo.GetMPInfo(dr)
                    Me.Add(info)
                End While
            End Using
        End Using
    End Sub

#End Region

End Class
End Namespace
