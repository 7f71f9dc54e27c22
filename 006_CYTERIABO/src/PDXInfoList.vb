' Keeps, in a shared field, the read-only list of PDX rows for the current business-entity code
' and answers lookups by key against it. GetPDXInfoList reloads through the data portal when no
' list is cached or the current code differs from the one loaded, and InvalidateCache forces the
' next call to reload. Lookups and the XML export all read that cached list, so they see rows only
' as of the last load.
Imports Csla
Imports Csla.Data
Imports velvatix.Helper

<Serializable()> _
Public Class PDXInfoList
    Inherits ReadOnlyListBase(Of PDXInfoList, PDXInfo)

    Private Const _SUNTB As String = ""
    Private Shared _list As PDXInfoList
    Private Shared _DTB As String = String.Empty

    ''' <summary>
    ''' Exports PDX rows whose number falls between Code_From and Code_To inclusive, compared as
    ''' strings. Each full PDX object is loaded through its id, the table is written as XML with
    ''' every column as an attribute, and the number of rows written is returned.
    ''' </summary>
    Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
        Dim table As New DataTable(GetType(PDX).ToString)
        Dim adapter As New ObjectAdapter

        For Each info As PDXInfo In GetPDXInfoList()
            If info.Code >= Code_From AndAlso info.Code <= Code_To Then
                adapter.Fill(table, PDX.GetBO(info.ToString))
            End If
        Next

        ' Drops the framework state columns the adapter adds from the business object; any
        ' exception here is ignored, so the export continues.
        Try
            table.Columns.Remove("IsNew")
            table.Columns.Remove("IsValid")
            table.Columns.Remove("IsSavable")
            table.Columns.Remove("IsDeleted")
            table.Columns.Remove("IsDirty")
            table.Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception
        End Try

        For Each col As DataColumn In table.Columns
            col.ColumnMapping = MappingType.Attribute
        Next

        table.WriteXml(FileName)
        Return table.Rows.Count
    End Function

    Private Sub New()
        _DTB = Context.velvatixContext.CurrentBECode
    End Sub

    ''' <summary>
    ''' Returns the matching row, or a key-only PDXInfo carrying the given keys when none matches.
    ''' </summary>
    Public Shared Function GetPDXInfo(ByVal pPdxNo As String, ByVal pSchoolid As String) As PDXInfo
        Dim id As String
        Dim info As PDXInfo = PDXInfo.EmptyPDXInfo(pPdxNo, pSchoolid)
        id = info.ToString
        Dim found As PDXInfo = Nothing
        If ContainsID(id, found) Then info = found
        Return info
    End Function

    Public Shared Function GetPDXInfoList() As PDXInfoList
        ' Keying the cache on the entity code means switching to another entity reloads the list
        ' rather than returning rows of the previous one.
        If _list Is Nothing OrElse _DTB <> Context.velvatixContext.CurrentBECode Then
            _DTB = Context.velvatixContext.CurrentBECode
            _list = DataPortal.Fetch(Of PDXInfoList)(New FilterCriteria())
        End If
        Return _list
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

    Public Shared Function ContainsCode(ByVal pPdxNo As String, ByVal pSchoolid As String, Optional ByRef RetInfo As PDXInfo = Nothing) As Boolean
        Dim emptyInfo As PDXInfo = PDXInfo.EmptyPDXInfo(pPdxNo, pSchoolid)
        ' Only the first match is taken; on no match RetInfo receives the key-only probe, so
        ' callers never get Nothing back.
        For Each info As PDXInfo In GetPDXInfoList().Where(Function(item As PDXInfo) item.CompareTo(emptyInfo) = 0)
            RetInfo = info
            Return True
        Next
        RetInfo = emptyInfo
        Return False
    End Function

    Public Shared Function ContainsID(ByVal ID As String, Optional ByRef RetInfo As PDXInfo = Nothing) As Boolean
        Dim emptyInfo As PDXInfo = PDXInfo.EmptyPDXInfo("", "")
        For Each info As PDXInfo In GetPDXInfoList().Where(Function(item As PDXInfo) item.CompareTo(ID) = 0)
            RetInfo = info
            Return True
        Next
        RetInfo = emptyInfo
        Return False
    End Function

    ''' <summary>
    ''' A school code of "00" loads every row of the current entity, and any other code keeps only
    ''' rows whose trimmed school ID equals it. List events are off, and the read-only flag is
    ''' lifted only while rows are added.
    ''' </summary>
    Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        RaiseListChangedEvents = False
        IsReadOnly = False
        Using ctx As ContextManager(Of SchoolDataContext) = ContextManager(Of SchoolDataContext).GetDataContext()
            Dim query = From _row In ctx.DataContext.psmPDXes Where _row.DTB = _DTB
            Dim schoolCode As String = psmContext.SchoolID()
            If schoolCode = "00" Then
                For Each row As psmPDX In query
                    Dim info As PDXInfo = PDXInfo.GetPDXInfo(row)
                    Add(info)
                Next
            Else
                For Each row As psmPDX In query
                    If row.SchoolID.Trim = schoolCode Then
                        Dim info As PDXInfo = PDXInfo.GetPDXInfo(row)
                        Add(info)
                    End If
                Next
            End If
        End Using
        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub

    <Serializable()> _
    Private Class FilterCriteria
        Public Sub New()
        End Sub
    End Class

End Class
