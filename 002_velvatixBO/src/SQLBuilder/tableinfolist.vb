' Holds the cached catalog of schema tables: built-in tables parsed from the SCHEMALIST resource,
' plus tables contributed by add-ins. GetTableInfoList fetches once through a local DataPortal
' call, then briefly unlocks the read-only list to append the add-in entries. ContainsCode looks
' up tables by code, either directly or as a CSLA validation rule that reports a localized error.
' InvalidateCache drops the cache so the next request rebuilds both parts.
Imports Csla.Validation
Imports Csla
Imports System.Xml

Namespace SQLBuilder

<Serializable()> _
Public Class TableInfoList
    Inherits ReadOnlyListBase(Of TableInfoList, TableInfo)

    Private Const XML_Row As String = "row"
    Private Const _schemaCode As String = "SCHEMALIST"

    Private Shared _list As TableInfoList

    Private Sub New()
    End Sub

    Public Shared Function GetTableInfoList() As TableInfoList
        If _list Is Nothing Then
            _list = DataPortal.Fetch(Of TableInfoList)(New FilterCriteria())
            ' Add-in tables are appended only when the cache is first built; the list is unlocked
            ' around the Add calls and locked again afterwards.
            _list.IsReadOnly = False
            For Each tool As TableInfo In AddinSchema.GetAllAddinTableInfo()
                _list.Add(tool)
            Next

            _list.IsReadOnly = True
        End If

        Return _list
    End Function

    Public Overloads Shared Function ContainsCode(ByVal id As String, Optional ByRef RetField As TableInfo = Nothing) As Boolean
        For Each tool As TableInfo In GetTableInfoList()
            ' Matches on each entry's string form and the first match wins; RetField stays
            ' unchanged when nothing matches.
            If tool.ToString = id Then
                RetField = tool
                Return True
            End If
        Next
        Return False
    End Function

    Public Overloads Shared Function ContainsCode(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
        ' Performs a late-bound read of the validated property named in the rule arguments and
        ' converts it to String.
        Dim value As String = CStr(CallByName(Target, e.PropertyName, CallType.Get))
        ' perform the validaty checdk
        Dim RetTableInfo As TableInfo = Nothing
        If ContainsCode(value, RetTableInfo) Then Return True

        ' The message is the localized NOSUCHITEM format, filled with the localized word for table
        ' and the rejected value.
        e.Description = String.Format(velvatix.Helper.SatResourceProxy.ResStr("NOSUCHITEM"), velvatix.Helper.SatResourceProxy.ResStr("TABLE"), value)
        Return False
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

#Region " Criteria "

    <Serializable()> _
    Private Class FilterCriteria
 
        Public Sub New()

        End Sub

    End Class

#End Region

#Region " Data Access "

    <RunLocal()> _
    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        ' Change events are suppressed and the read-only lock is lifted only for the duration of
        ' the load.
        Me.RaiseListChangedEvents = False
        IsReadOnly = False

        ExecuteFetch(criteria)

        IsReadOnly = True
        Me.RaiseListChangedEvents = True
    End Sub


    Private Sub ExecuteFetch(ByVal criteria As FilterCriteria)
        Try
            Using xStringReader As New IO.StringReader(CStr(My.Resources.ResourceManager.GetObject(_schemaCode.ToUpper)))
                Using xmlr As New XmlTextReader(xStringReader)
                    While xmlr.Read
                        ' Each row element becomes one TableInfo, which reads its attributes at
                        ' the reader's current position.
                        If xmlr.NodeType = XmlNodeType.Element And xmlr.Name = XML_Row Then
                            Add(TableInfo.GetTableInfo(xmlr))
                        End If
                    End While
                End Using
            End Using
        Catch ex As Exception
            ' Any read or parse failure surfaces as an IOException naming the schema resource.
            Throw New IO.IOException("Can not read schema " & _schemaCode.ToUpper)
        End Try
    End Sub

#End Region

End Class
End Namespace
