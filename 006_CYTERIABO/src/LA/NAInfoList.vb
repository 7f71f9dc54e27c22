' NAInfoList holds every SSRFADD row for one BE code as NAInfo items, in a shared cache that all
' lookups reuse. GetNAInfoList reloads the cache when it is empty or the current BE code differs
' from the one it was loaded for, and InvalidateCache only clears it. The lookup helpers and the
' validation rule all read through that cache, while TransferOut exports a code range to XML by
' loading each full NA.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml.Linq

Imports Csla
Imports Csla.Data
Imports Csla.Validation

Imports velvatix.Helper
Imports velvatix.BO

Namespace LA
<Serializable()> Public Class NAInfoList
    Inherits ReadOnlyListBase(Of NAInfoList, NAInfo)

#Region " Shared Region "
    ''' <summary>
    ''' The cached list and the BE code it was loaded for; ExecuteFetch reads _DTB as its SUN_DB
    ''' filter.
    ''' </summary>
    Private Shared _list As NAInfoList
    Private Shared _DTB As String = String.Empty
    ''' <summary>
    ''' Selects codes by string comparison with both bounds included: From "A100" To "A199" takes
    ''' "A150" but not "A1" or "A2". Each selected code is loaded as a full NA, one query per code,
    ''' and added as a row by ObjectAdapter. The table is then written to FileName with every column
    ''' as an XML attribute, and the number of rows written is returned.
    ''' </summary>
    Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer

        Dim _dataTable As New DataTable(GetType(NA).ToString)
        Dim _objectAdapter As New ObjectAdapter
        For Each _Item As NAInfo In GetNAInfoList()
            If _Item.Code >= Code_From AndAlso _Item.Code <= Code_To Then
                _objectAdapter.Fill(_dataTable, NA.GetBO(_Item.Code))
            End If
        Next
        ' Removes the CSLA state columns from the export. If one is missing, Remove throws and the
        ' empty Catch skips the removals after it.
        Try
            _dataTable.Columns.Remove("IsNew")
            _dataTable.Columns.Remove("IsValid")
            _dataTable.Columns.Remove("IsSavable")
            _dataTable.Columns.Remove("IsDeleted")
            _dataTable.Columns.Remove("IsDirty")
            _dataTable.Columns.Remove("BrokenRulesCollection")

        Catch ex As Exception

        End Try
        For Each column As DataColumn In _dataTable.Columns
            column.ColumnMapping = MappingType.Attribute
        Next
        _dataTable.WriteXml(FileName)
        Return _dataTable.Rows.Count

    End Function

    ''' <summary>
    ''' The data portal constructs through here, so _DTB is also set here from the current BE code.
    ''' </summary>
    Private Sub New()
        _DTB = Context.velvatixContext.CurrentBECode
        ' prevent direct creation
    End Sub

    ''' <summary>
    ''' Does not fail for an unknown code: GetNAInfo then gives a placeholder whose Description is
    ''' built from empty fields.
    ''' </summary>
    Public Shared Function GetDescription(ByVal NACode As String) As String
        Return GetNAInfo(NACode).Description
    End Function
    Public Shared Function GetNAInfoList() As NAInfoList
        ' Reloads when no list is cached or the BE code has changed since the last load. _DTB is
        ' updated before the fetch because ExecuteFetch filters by it.
        If _list Is Nothing Or _DTB <> Context.velvatixContext.CurrentBECode Then
            _DTB = Context.velvatixContext.CurrentBECode
            _list = DataPortal.Fetch(Of NAInfoList)(New FilterCriteria())
        End If
        Return _list
    End Function

    Public Shared Function GetNAInfo(ByVal Code As String) As NAInfo
        Dim _result As NAInfo = NAInfo.EmptyNAInfo(Code)
        ContainsCode(Code, _result)
        Return _result
    End Function

    Public Shared Function GetMyNAInfo() As NAInfo
        ' Looks up the fixed code "0000000000", returning a placeholder with that code when it is
        ' absent.
        Dim _result As NAInfo = NAInfo.EmptyNAInfo("0000000000")
        ContainsCode("0000000000", _result)
        Return _result
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub


    ''' <summary>
    ''' Trims both the stored code and the argument, and returns on the first match with that item
    ''' put into RetInfo. RetInfo is left untouched when nothing matches.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Code As String, Optional ByRef RetInfo As NAInfo = Nothing) As Boolean
        For Each _info As NAInfo In (From _na In GetNAInfoList() Where _na.Code.Trim.Equals(Code.Trim))
            RetInfo = _info
            Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' A CSLA rule handler that reads the named property from Target by CallByName. An empty value
    ''' passes, while a non-empty code missing from the cache fails with the NOSUCHITEM message.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
        Dim _na As String = CallByName(Target, e.PropertyName, CallType.Get)
        If Not String.IsNullOrEmpty(_na) Then
            If Not ContainsCode(_na) Then
                e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("NA"), _na)
                Return False
            End If
        End If
        Return True
    End Function

#End Region

#Region " Data Access "

    <Serializable()> _
    Private Class FilterCriteria
    End Class

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)

        ' The list is unlocked and its change events muted only while items are added, then both
        ' are restored so callers get a read-only list.
        RaiseListChangedEvents = False
        IsReadOnly = False

        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using

        IsReadOnly = True
        RaiseListChangedEvents = True

    End Sub

    Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)

        Using _sqlCommand As SqlCommand = cn.CreateCommand
            _sqlCommand.CommandType = CommandType.Text
            ' Rows are ordered by ADD_CODE, so the cached list is in code order.
            _sqlCommand.CommandText = _
                <Script>SELECT * FROM SSRFADD WHERE SUN_DB =@SUN_DB ORDER BY [ADD_CODE]</Script>.Value
            _sqlCommand.Parameters.AddWithValue("@SUN_DB", If(_DTB, String.Empty))
            Using _sqlDataReader As New SafeDataReader(_sqlCommand.ExecuteReader)

                While _sqlDataReader.Read

                    Dim _na As NAInfo = NAInfo.GetNAInfo(_sqlDataReader)
                    Me.Add(_na)
                End While
            End Using
        End Using

    End Sub

#End Region

End Class
End Namespace
