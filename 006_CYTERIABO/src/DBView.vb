' Reads a view's structure the same way DBTable reads a table's: it looks up one name's columns
' and constraint columns through INFORMATION_SCHEMA, caches each list on first use, and renders
' schema and source XML. The shared methods list every view name found in sysobjects. Unlike the
' table version, the schema XML carries no key attribute, even though each DBColumn still gets its
' key flag set.
Imports velvatix.Helper

Public Class DBView

    Private _name As String = String.Empty
    Private _pkeys As List(Of String)
    Private _myColumns As List(Of DBColumn)

    Public Sub New(ByVal tableName As String)
        _name = tableName
    End Sub
    Private Function myConnection() As String
        Return velvatix.Helper.Database.LanletecConnection
    End Function

    ''' <summary>
    ''' Gathers column names from PRIMARY KEY and UNIQUE constraints whose TABLE_NAME equals this
    ''' name, in any schema. The result is built once and cached in _pkeys for later calls.
    ''' </summary>
    Public Function MyPrimaryKeys() As List(Of String)

        If _pkeys Is Nothing Then
            _pkeys = New List(Of String)
            ' An empty name caches an empty list, so this instance never queries afterwards.
            If String.IsNullOrEmpty(_name) Then Return _pkeys
            Dim str As String
            Dim strSQL As String
            str = <Script>
                  select kcu.TABLE_SCHEMA, kcu.TABLE_NAME, kcu.CONSTRAINT_NAME, tc.CONSTRAINT_TYPE, kcu.COLUMN_NAME, kcu.ORDINAL_POSITION 
                  from INFORMATION_SCHEMA.TABLE_CONSTRAINTS as tc 
                  join INFORMATION_SCHEMA.KEY_COLUMN_USAGE as kcu 
                     on kcu.CONSTRAINT_SCHEMA = tc.CONSTRAINT_SCHEMA 
                     and kcu.CONSTRAINT_NAME = tc.CONSTRAINT_NAME 
                     and kcu.TABLE_SCHEMA = tc.TABLE_SCHEMA 
                     and kcu.TABLE_NAME = tc.TABLE_NAME 
                     AND kcu.TABLE_NAME = '{@TableName}'	
                  where tc.CONSTRAINT_TYPE in ( 'PRIMARY KEY', 'UNIQUE' ) 
                  order by kcu.TABLE_SCHEMA, kcu.TABLE_NAME, tc.CONSTRAINT_TYPE, kcu.CONSTRAINT_NAME, kcu.ORDINAL_POSITION
                                  </Script>.Value.Trim
            ' Doubling single quotes keeps the name inside the SQL literal: a view called Bob's
            ' List becomes 'Bob''s List'.
            strSQL = str.Replace( _
                            "{@TableName}", _name.Replace("'", "''"))
            Dim dt As DataTable
            dt = velvatix.BO.SQLCommander.Extract(strSQL, "")
            If dt.Rows IsNot Nothing Then
                For Each r In dt.Rows
                    _pkeys.Add( _
                        velvatix.Helper.StrUtilities.DNz(r("COLUMN_NAME"), String.Empty))
                Next
            End If
        End If
        Return _pkeys
    End Function


    ''' <summary>
    ''' Builds one DBColumn per INFORMATION_SCHEMA.COLUMNS row, in ordinal order, and caches the
    ''' list. Repeated calls return the same list instance.
    ''' </summary>
    Public Function MyColumns() As List(Of DBColumn)
        If _myColumns Is Nothing Then
            _myColumns = New List(Of DBColumn)
            If String.IsNullOrEmpty(_name) Then Return _myColumns
            Dim str As String
            Dim strSQL As String
            str = <Script>
                  select COLUMN_NAME,DATA_TYPE,CHARACTER_MAXIMUM_LENGTH from INFORMATION_SCHEMA.COLUMNS
                  where [TABLE_NAME] = '{@TableName}' 
                  order by ORDINAL_POSITION
                                  </Script>.Value.Trim
            strSQL = str.Replace( _
                            "{@TableName}", _name.Replace("'", "''"))
            Dim dt As DataTable
            dt = velvatix.BO.SQLCommander.Extract(strSQL, "")
            If dt.Rows IsNot Nothing Then
                For Each r As DataRow In dt.Rows
                    Dim c As New DBColumn
                    c._colName = CStr(r("COLUMN_NAME"))
                    c._colType = velvatix.Helper.StrUtilities.DNz(r("DATA_TYPE"), String.Empty)
                    c._len = velvatix.Helper.StrUtilities.DNz(r("CHARACTER_MAXIMUM_LENGTH"), 0)
                    With c
                        ' The constraint list is fetched once and reused for every row. The name
                        ' match is exact and case-sensitive.
                        If MyPrimaryKeys.Contains(c._colName) Then
                            ._isPrimaryKey = True
                        End If
                    End With
                    _myColumns.Add(c)
                Next
            End If
        End If
        Return _myColumns
    End Function

    Public Function MySchemaText(Optional AliasCode As String = "") As String
        ' The alias defaults to the view name with spaces kept, unlike MySourceText, which turns
        ' "Sales View" into "Sales_View".
        If String.IsNullOrEmpty(AliasCode) Then AliasCode = _name
        Dim Doc As XElement = <Schema table=<%= _name %>/>
        ' No isPK attribute is written here, so the text needs none of the cleanup done in
        ' DBTable.MySchemaText.
        Doc.Add(From c As DBColumn In MyColumns Select <row table=<%= AliasCode %> node=<%= c._colName %> name=<%= c._colName.PascalConv %> type=<%= c.SchemaType %>/>)
        Return Doc.ToString
    End Function

    Public Function MySourceText(Optional AliasCode As String = "") As String
        ' Spaces become underscores in the default fromcode, while lookup carries the name as
        ' given to BoxBracket.
        If String.IsNullOrEmpty(AliasCode) Then AliasCode = _name.Replace(" ", "_")
        Dim sourceDoc As New XElement("Source")
        sourceDoc.Add(<row fromcode=<%= AliasCode %> lookup=<%= _name.BoxBracket %>/>)
        Return sourceDoc.ToString
    End Function

    Public Shared Function GetUsersViews() As List(Of String)
        Dim Views = GetUsersViewsInfo()
        ' Returns only the view names, sorted by Code.
        Return (From v In Views Order By v.Code Select v.Code).ToList
    End Function

    Public Shared Function GetUsersViewsInfo() As List(Of SimpleInfo)
        Dim Views As New List(Of SimpleInfo)
        ' sysobjects type 'V' selects views, already ordered by name. Each row is wrapped in a
        ' SimpleInfo with _Code set to that name.
        Dim Schema = <Script>SELECT [name] FROM dbo.sysobjects WHERE type = 'V' ORDER BY [name]</Script>
        Dim strSQL As String
        strSQL = Schema.Value.Trim
        Dim dt As DataTable
        dt = velvatix.BO.SQLCommander.Extract(strSQL, "")
        For Each r As DataRow In dt.Rows
            Views.Add(New SimpleInfo With { _
                          ._Code = r.Item("name").ToString})
        Next
        Return Views
    End Function

End Class
