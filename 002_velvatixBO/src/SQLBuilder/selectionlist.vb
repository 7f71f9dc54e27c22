' Builds and caches the list of selectable fields for one schema table, reading row definitions
' from XML held in resources or, failing that, in an add-in record. GetSelectionList compares the
' shared cache with the requested table and the current BE code, and otherwise runs a local
' DataPortal fetch. That fetch resets the visited-table set and calls GetTableByCode, which reads
' rows through ReadTableXML and recurses into sub-node rows so that fields of linked tables follow
' their parent. Only one table is cached at a time, and InvalidateCache forces the next call to
' rebuild it.
Imports velvatix.BO.SQLBuilder.Aliases
Imports velvatix.BO.SQLBuilder.AddinSchema

Namespace SQLBuilder

<Serializable()> _
Public Class SelectionList
    Inherits Csla.ReadOnlyListBase(Of SelectionList, Field)

    Private Const STR_Table As String = "table"
    Private Const STR_Node As String = "node"
    Private Const STR_Name As String = "name"
    Private Const STR_Type As String = "type"

    Private Const STR_SUM As String = "SUM"
    Private Const STR_COUNT As String = "COUNT"
    Private Const STR_MAX As String = "MAX"

    Private Const STR_isNumber As String = "N"
    Private Const STR_isCOUNTABLE As String = "N2"
    Private Const STR_isMAXMIN As String = "N3"
    Private Const STR_isSubNode As String = "S"


    ''' <summary>
    ''' Shared cache holding only the most recently requested table, together with the table name
    ''' and BE code it was built for.
    ''' </summary>
    Private Shared _list As SelectionList
    Private Shared _DTB As String = String.Empty
    Private Shared _tableName As String = String.Empty

    Private _theList As List(Of Field)
    ''' <summary>
    ''' Table codes already expanded during the current fetch, so recursive sub-node expansion
    ''' cannot loop or repeat a table.
    ''' </summary>
    Private Shared _AddedTables As List(Of String)

    Private Sub New()
        ' Preventing class instantiation
    End Sub

    Public Shared Function GetSelectionList(ByVal TableName As String) As List(Of Field)

        If String.IsNullOrEmpty(TableName) Then
            Throw New Exception("Table name is empty")
        End If

        ' Rebuilds when nothing is cached, when the table differs, or when the current BE code has
        ' changed since the last fetch, so a context switch does not serve the previous code's
        ' fields.
        If _list Is Nothing OrElse TableName <> _tableName.Trim OrElse _DTB <> Helper.Context.velvatixContext.CurrentBECode Then
            ' reload the database name
            _DTB = Helper.Context.velvatixContext.CurrentBECode
            _tableName = TableName
            _list = Csla.DataPortal.Fetch(Of SelectionList)(New FilterCriteria(TableName))
        End If

        ' Returns the inner field list, whose Field objects were also added to the read-only list
        ' itself.
        Return _list._theList
    End Function

    ''' <summary>
    ''' Searches the table's fields in order by their string form; the first match is written to
    ''' RetField, which is left untouched when nothing matches.
    ''' </summary>
    Public Shared Function ContainsField(ByVal Table As String, ByVal id As String, Optional ByRef RetField As Field = Nothing) As Boolean
        For Each item As Field In GetSelectionList(Table)
            If item.ToString = id Then
                RetField = item
                Return True
            End If
        Next
        Return False
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

#Region " Criteria "

    <Serializable()> _
    Private Class FilterCriteria
        Public _tableName As String

        Public Sub New(ByVal tableName As String)
            _tableName = tableName
        End Sub
    End Class

#End Region

#Region " Data Access "

    <Csla.RunLocal()> _
    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        ' Change events are suppressed and the read-only lock is lifted only while the fields are
        ' added.
        Me.RaiseListChangedEvents = False
        IsReadOnly = False

        ExecuteFetch(criteria)

        IsReadOnly = True
        Me.RaiseListChangedEvents = True
    End Sub

    Private Sub ExecuteFetch(ByVal criteria As FilterCriteria)
        Try

            _AddedTables = New List(Of String)
            ' The visited set is reset before the top-level call; this code is upper-cased, but
            ' nested node codes are passed exactly as read from the XML.
            _theList = GetTableByCode(criteria._tableName.ToUpper)

            For Each fieldDef As Field In _theList
                Add(fieldDef)
            Next
        Catch ex As Exception
            Throw New Exception("Can not read schema " & _tableName.ToUpper)
        End Try
    End Sub

#End Region

    Private Shared Function ReadTableXML(ByVal table As String) As List(Of XElement)
        Dim lngXml As String = String.Empty

        ' Built-in schemas are resource strings keyed by table code; the add-in list is consulted
        ' only when no resource exists.
        lngXml = My.Resources.ResourceManager.GetString(table)
        Dim isAddin As Boolean = False
        If String.IsNullOrEmpty(lngXml) Then
            ' search in Addin
            Dim qdaInfoAddin As QDAInfo = QDAInfo.EmptyQDAInfo("")
            If QDAInfoList.ContainsCode(table, qdaInfoAddin) Then
                lngXml = qdaInfoAddin.FieldText
                isAddin = True
            End If
        End If

        Try
            Dim db As XElement = XElement.Parse(lngXml)
            Dim query As List(Of XElement) = (From ele In db.Descendants(XName.Get("row")) Select ele).ToList
            ' Add-in rows are tagged addin=Y so that GetTableByCode can flag their fields.
            If isAddin Then
                For Each item As XElement In query
                    'mark the item as AddIN to not be modified . 
                    item.SetAttributeValue(XName.Get("addin"), "Y")
                Next
            End If
            Return query
        Catch ex As Exception
            ' A schema found nowhere leaves lngXml empty, so Parse fails, the text is logged and
            ' an empty row list is returned instead of throwing.
            Helper.TextLogger.Log("Error when parsing {0}:{1}", table, lngXml)
        End Try
        Return New List(Of XElement)
    End Function


    Private Shared Function GetTableByCode(ByVal table As String) As List(Of Field)
        Dim JProductsList As New List(Of Field)

        ' A second visit to a table in the same fetch contributes no fields.
        If _AddedTables.Contains(table) Then
            Return JProductsList
        End If

        _AddedTables.Add(table)
        ' An alias is resolved to its origin table for reading and filtering rows, while field
        ' paths keep the code that was passed in.
        Dim tablefile As String = GetOriginFromAlias(table)

        For Each element As XElement In ReadTableXML(tablefile)
            If element.@table = tablefile Then
                Dim node As String = element.@node
                Dim name As String = element.@name
                Dim type As String = Helper.StrUtilities.DNz(element.@type, String.Empty)
                Dim isAddin As Boolean = Helper.StrUtilities.DNz(element.@addin, String.Empty).Equals("Y")
                Dim fn As String = String.Empty

                ' Only plain numeric fields (type N) get a default SUM aggregate; every other type
                ' starts with no function.
                Select Case type
                    Case STR_isNumber
                        fn = STR_SUM
                End Select


                ' Example: expanding A with a row whose node is B and type is S adds field A\B,
                ' then each field of B with A added as its parent. If B has a sub-node row
                ' pointing back to A, that row is skipped because A was already visited, and the
                ' recursive call returns nothing.
                If type <> STR_isSubNode OrElse Not _AddedTables.Contains(node) Then
                    JProductsList.Add(New Field(fn, table & "\" & node, name, type, isAddin))
                End If

                If type = STR_isSubNode Then
                    'See if it is a table or table alias
                    For Each fld As Field In GetTableByCode(node)
                        fld.AddMeToParent(table)
                        JProductsList.Add(fld)
                    Next
                End If
            End If
        Next

        Return JProductsList
    End Function

End Class

End Namespace
