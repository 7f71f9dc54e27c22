Imports System.Xml.Linq
Imports System.Text.RegularExpressions
Imports Csla
Imports Csla.Validation

Imports velvatix.Helper

Namespace SQLBuilder

   <Serializable()> Partial Public Class QD
      Inherits BusinessBase(Of QD)
      Implements Helper.IGenPartObject

#Region " Business Methods "
      Private Const STR_ORDERBY As String = "ORDER BY "
      ''' <summary>
      ''' Serves both as the element name that NewQDs searches for in transfer XML and as the name
      ''' myName returns.
      ''' </summary>
      Private Const STR_QD As String = "QD"
      ''' <summary>
      ''' Resource key for the message in the SecurityException that DeleteQD throws when the caller
      ''' is neither the owner nor the superuser.
      ''' </summary>
      Private Const STR_YOUARENOTOWNER As String = "YOUARENOTOWNER"
      ''' <summary>
      ''' Resource key for the message AnalQ0Validator reports when neither SQLText nor AnalQ0 is
      ''' set.
      ''' </summary>
      Private Const STR_SourceCodeIsEmpty As String = "SourceCodeIsEmpty"

      ''' <summary>
      ''' Each Build* method resets and refills one of these clause buffers. GetMySQLText joins them
      ''' right after calling the builders, so a buffer holds current text only just after a
      ''' rebuild.
      ''' </summary>
      Dim SelectClause As String = String.Empty
      Dim FromClause As String = String.Empty
      Dim GroupByClause As String = String.Empty
      Dim WhereClause As String = String.Empty
      Dim OrderByClause As String = String.Empty
      ''' <summary>
      ''' Holds the last text GetMySQLText generated. It is reused only when GetMySQLText is called
      ''' with QDChanged False and the cache is not empty.
      ''' </summary>
      Dim _cachedSQLText As String = String.Empty
      ''' <summary>
      ''' When True, DoGrouping returns False, so BuildGROUPBY emits nothing.
      ''' </summary>
      Dim _noGrouping As Boolean = False
      ''' <summary>
      ''' When True, BuildSELECT names each output column with the field's MyAlias instead of its
      ''' MyCode.
      ''' </summary>
      Public _Description_As_Output_Alias As Boolean
      ''' <summary>
      ''' MyDedicatedConStr fills this on first use. Nothing means it has not been looked up, and
      ''' changing AnalQ0 resets it to Nothing.
      ''' </summary>
      Dim _dedicatedConStr As String = Nothing
      Friend _DTB As String = String.Empty


      Private _qdId As String = String.Empty
      ''' <summary>
      ''' SaveQD_As_SYSTM sets this on the system copy to the code of the query it was copied from.
      ''' </summary>
      Public _originalQdId As String = String.Empty
      Private _descriptn As String = String.Empty
      Private _owner As String = String.Empty
      ''' <summary>
      ''' Stored together with the owner in the OWNER column: the owner takes the first five
      ''' characters and this value takes the rest.
      ''' </summary>
      Private _dag As String = String.Empty
      Private _share As Boolean = False
      Private _layout As String = String.Empty
      ''' <summary>
      ''' Used as the query's source: AnalQ0Validator checks it, DetectAdhocParams looks up join
      ''' text by it, and MyDedicatedConStr resolves a connection string from it.
      ''' </summary>
      Private _analQ0 As String = String.Empty
      Private _analQ9 As String = String.Empty
      Private _analQ8 As String = String.Empty
      Private _analQ7 As String = String.Empty
      Private _analQ6 As String = String.Empty
      Private _analQ5 As String = String.Empty
      Private _analQ4 As String = String.Empty
      Private _analQ3 As String = String.Empty
      Private _analQ2 As String = String.Empty
      Private _analQ1 As String = String.Empty

      ''' <summary>
      ''' The constructor arguments 0 and 100 match the _FieldID_Start_No values that FetchChildren
      ''' assigns after loading: 0 for selections, 100 for filters.
      ''' </summary>
      Private _selected As QDFields = QDFields.NewQDFields(0)
      Private _filters As QDFields = QDFields.NewQDFields(100)
      ''' <summary>
      ''' A non-empty value replaces the generated SQL entirely. GetMySQLText returns it as is,
      ''' IsValidForSQL then checks only the filters, and AnalQ0Validator passes without checking
      ''' the source.
      ''' </summary>
      Private _SQLText As String = String.Empty
      Private _HeaderText As String = String.Empty
      Private _FooterText As String = String.Empty

      ''' <summary>
      ''' Danh dau la doi tuong nay la du lieu cu, duoc nap tu database
      ''' Thuong dung sau khi Transfer in
      ''' </summary>
      Public Sub IamOld()

         ' Every filter and selected field is marked old first. MarkOld then clears the object's
         ' new and dirty flags, so a later save treats the whole graph as an existing record.
         For Each f As Field In Filters
            f.IamOld()
         Next

         For Each f1 As Field In Selected
            f1.IamOld()
         Next
         MarkOld()
      End Sub

      ''' <summary>
      ''' Builds an unsaved query from one QD element of transfer XML. Each attribute is read
      ''' through DNz with String.Empty as the fallback, then filters and selections are added from
      ''' Filter and Selection descendants in document order.
      ''' </summary>
      Public Shared Function NewQD(ByVal pXElement As XElement) As QD
         ' Creation runs through the data portal with the Code attribute. The constructor
         ' therefore sets _DTB and _owner from the current context, not from the XML.
         Dim myQD As QD = NewQD(StrUtilities.DNz(pXElement.@Code, String.Empty))
         myQD.Descriptn = StrUtilities.DNz(pXElement.@Descriptn, String.Empty)
         myQD.AnalQ0 = StrUtilities.DNz(pXElement.@AnalQ0, String.Empty)
         myQD.AnalQ1 = StrUtilities.DNz(pXElement.@AnalQ1, String.Empty)
         myQD.AnalQ2 = StrUtilities.DNz(pXElement.@AnalQ2, String.Empty)
         myQD.AnalQ3 = StrUtilities.DNz(pXElement.@AnalQ3, String.Empty)
         myQD.AnalQ4 = StrUtilities.DNz(pXElement.@AnalQ4, String.Empty)
         myQD.AnalQ5 = StrUtilities.DNz(pXElement.@AnalQ5, String.Empty)
         myQD.AnalQ6 = StrUtilities.DNz(pXElement.@AnalQ6, String.Empty)
         myQD.AnalQ7 = StrUtilities.DNz(pXElement.@AnalQ7, String.Empty)
         myQD.AnalQ8 = StrUtilities.DNz(pXElement.@AnalQ8, String.Empty)
         myQD.AnalQ9 = StrUtilities.DNz(pXElement.@AnalQ9, String.Empty)
         myQD.Layout = StrUtilities.DNz(pXElement.@Layout, String.Empty)

         Dim d As String = StrUtilities.DNz(pXElement.@SQLText, String.Empty)
         ' Handwritten SQL is imported only when the current user code is the superuser code. For
         ' any other user, a non-empty SQLText attribute leads to BusinessRuleStop instead of
         ' importing the text.
         If Not String.IsNullOrEmpty(d) Then
            If Context.velvatixContext.CurrentUserCode = "VELVATIX" Then
               myQD.SQLText = d
            Else
               Helper.ExceptionThower.BusinessRuleStop("Only SuperUser can transfer in SQL query")
            End If
         End If
         myQD.HeaderText = StrUtilities.DNz(pXElement.@HeaderText, String.Empty)
         myQD.FooterText = StrUtilities.DNz(pXElement.@FooterText, String.Empty)

         ' Descendants searches the whole subtree under this QD element. Each Filter's FilterFrom
         ' and FilterTo become the bounds of the new filter.
         Dim al As IEnumerable(Of XElement) = (From element In pXElement.Descendants(XName.Get("Filter")) Select element)
         For Each elFilter As XElement In al
            myQD.AddFilter(elFilter.@Code, elFilter.@FType,
                           elFilter.@FilterFrom, elFilter.@FilterTo)
         Next

         Dim allSelection As IEnumerable(Of XElement) = (From element In pXElement.Descendants(XName.Get("Selection")) Select element)
         For Each elColumn As XElement In allSelection
            ' Each Selection element becomes a new Field built from its Agregate, Code,
            ' Description and FType attributes, before the sub-field and expression values are
            ' applied.
            Dim myField As Field = New Field(elColumn.@Agregate,
                                             elColumn.@Code,
                                             elColumn.@Description,
                                             elColumn.@FType, False)

            ' A missing SubFieldStart or SubFieldLen falls back to 0 through Nz, and a missing
            ' Expression falls back to an empty string.
            myField.SubFieldStart = StrUtilities.Nz(elColumn.@SubFieldStart, 0)
            myField.SubFieldLen = StrUtilities.Nz(elColumn.@SubFieldLen, 0)
            myField.Expression = StrUtilities.Nz(elColumn.@Expression, String.Empty)

            myQD.AddSelectedField(myField)
         Next
         Return myQD
      End Function

      ''' <summary>
      ''' Builds the query the same way as NewQD, then checks the rules and marks the query and its
      ''' fields old, so the result looks like a record fetched from storage.
      ''' </summary>
      Public Shared Function GetQD(ByVal element As XElement) As QD
         Dim myQD As QD = NewQD(element)
         myQD.ValidationRules.CheckRules()
         myQD.IamOld() ' vi laf GetQD tu xml must be old field
         Return myQD
      End Function

      ''' <summary>
      ''' Returns an empty list when the document is Nothing. Otherwise it imports each QD element.
      ''' A failure on any one element raises a new exception carrying that element's Code and the
      ''' original message, and the partly filled list is not returned.
      ''' </summary>
      Friend Shared Function NewQDs(ByVal pXDoc As XDocument) As List(Of QD)
         Dim ochildren As New List(Of QD)
         If pXDoc Is Nothing Then Return ochildren
         Dim al As IEnumerable(Of XElement) = (From element In pXDoc.Descendants(XName.Get(STR_QD)) Select element)
         For Each elQD As XElement In al
            Try
               Dim importedQD As QD = NewQD(elQD)
               If Not importedQD Is Nothing Then
                  ochildren.Add(importedQD)
               End If
            Catch ex As Exception
               Throw New Exception(String.Concat("Import query ", elQD.@Code, " failed. ", ex.Message))
            End Try
         Next
         Return ochildren
      End Function

      ''' <summary>
      ''' Checks that the name is not empty and that the file exists before loading it as XML.
      ''' Parsing and importing are left to NewQDs(XDocument).
      ''' </summary>
      Public Shared Function NewQDs(ByVal IFileName As String) As List(Of QD)
         If String.IsNullOrEmpty(IFileName) Then ExceptionThower.BusinessRuleStop("File name is empty")
         If Not My.Computer.FileSystem.FileExists(IFileName) Then
            ExceptionThower.BusinessRuleStop("File Not Found")
         End If
         Dim pXDoc As XDocument = XDocument.Load(IFileName)
         Return QD.NewQDs(pXDoc)
      End Function

#Region "Save to xml"
      ''' <summary>
      ''' Writes the same attribute names that NewQD(XElement) reads, so the element can be imported
      ''' again. SQLText is written for any user, but importing it back is allowed only for the
      ''' superuser.
      ''' </summary>
      Public Function ToXElement() As XElement
         Dim XFilters As XElement = <QD Code=<%= Me.QdId %>
                                       Descriptn=<%= Me.Descriptn %>
                                       AnalQ0=<%= Me.AnalQ0 %>
                                       AnalQ1=<%= Me.AnalQ1 %>
                                       AnalQ2=<%= Me.AnalQ2 %>
                                       AnalQ3=<%= Me.AnalQ3 %>
                                       AnalQ4=<%= Me.AnalQ4 %>
                                       AnalQ5=<%= Me.AnalQ5 %>
                                       AnalQ6=<%= Me.AnalQ6 %>
                                       AnalQ7=<%= Me.AnalQ7 %>
                                       AnalQ8=<%= Me.AnalQ8 %>
                                       AnalQ9=<%= Me.AnalQ9 %>
                                       Layout=<%= Me.Layout %>
                                       SQLText=<%= Me.SQLText %>
                                       HeaderText=<%= Me.HeaderText %>
                                       FooterText=<%= Me.FooterText %>>
                                       <%= From f As Field In Filters
                                          Select <Filter Code=<%= f.Code %>
                                                    Description=<%= f.Description %>
                                                    FType=<%= f.FType %>
                                                    FilterFrom=<%= f.FilterFrom %>
                                                    FilterTo=<%= f.FilterTo %>/> %>
                                       <%= From f As Field In Selected
                                          Select <Selection Code=<%= f.Code %>
                                                    Description=<%= f.Description %>
                                                    FType=<%= f.FType %>
                                                    SubFieldStart=<%= f.SubFieldStart %>
                                                    SubFieldLen=<%= f.SubFieldLen %>
                                                    Agregate=<%= f.Agregate %>
                                                    Expression=<%= f.Expression %>/> %>
                                    </QD>
         Return XFilters

      End Function
#End Region
#Region "Validate"
      ''' <summary>
      ''' Builds one string from three parts in order: a line for a missing selection, each broken
      ''' rule as its property name followed directly by its description with no separator, then the
      ''' filters' own messages.
      ''' </summary>
      Public Function GetBrokenRuleMessage() As String
         Dim MyRuleMessage As String = String.Empty
         If Selected Is Nothing OrElse Selected.Count = 0 Then
            MyRuleMessage &= ResStr("Selection for output is not defined") & Environment.NewLine
         End If
         For Each br As BrokenRule In BrokenRulesCollection
            MyRuleMessage &= String.Format("{0}{1}", br.Property, br.Description)
         Next
         If Not Filters Is Nothing Then MyRuleMessage &= Filters.GetBrokenRuleMessage
         Return MyRuleMessage
      End Function
#End Region

      ''' <summary>
      ''' With handwritten SQLText, only the filters must be valid because selections are not used
      ''' to build text. Otherwise filters and selections must both be valid and at least one field
      ''' must be selected.
      ''' </summary>
      Public ReadOnly Property IsValidForSQL As Boolean
         Get

            If Not String.IsNullOrEmpty(_SQLText) Then
               Return _filters.IsValid
            End If

            If _selected Is Nothing OrElse _filters Is Nothing Then Return False
            Return _filters.IsValid AndAlso _selected.IsValid AndAlso _selected.Count > 0
         End Get
      End Property


      ''' <summary>
      ''' Emits one line per selected field that is neither an expression nor adhoc: two spaces,
      ''' AgregateMe, then the alias or the code, then a comma. Expression fields are added later as
      ''' computed table columns by AddFormularColumns.
      ''' </summary>
      Private Function BuildSELECT() As String

         SelectClause = String.Empty
         Dim sbfSelection As New Text.StringBuilder
         If _selected.Count <= 0 Then Return String.Empty ' ne duoc tao khong chua field ComingQD.Selected.Add(field)
         sbfSelection.Append("SELECT ")
         sbfSelection.Append(Environment.NewLine)

         For x As Integer = 0 To _selected.Count - 1
            If Not (_selected(x).isExpression OrElse _selected(x).isAdhoc) Then
               sbfSelection.AppendFormat("{0}{1}{2}{3}{4}", "  ",
                                         _selected(x).AgregateMe(),
                                         If(_Description_As_Output_Alias, _selected(x).MyAlias, _selected(x).MyCode), ",",
                                         Environment.NewLine)
            End If
         Next

         ' Trimming first makes the last comma the final character, so the pattern [\,]$ replaces
         ' only that trailing comma with a newline.
         SelectClause = System.Text.RegularExpressions.Regex.Replace(sbfSelection.ToString.Trim, "[\,]$", Environment.NewLine)
         ' The replacement applies to every occurrence of "*," in the clause. A star column that
         ' ends up last has already lost its comma and is left as a bare star.
         SelectClause = SelectClause.Replace("*,", "COUNT(*) AS LINE_COUNT,")
         Return SelectClause
      End Function

      ''' <summary>
      ''' Merges the non-expression, non-adhoc fields of selections and then filters into a list
      ''' sorted by Code. Each field appends its MyJoinClause in that order, receiving the previous
      ''' field's MyFamily and one shared joinned list.
      ''' </summary>
      Function BuildFROM() As String
         FromClause = String.Empty
         Dim FieldsAndFilters As New Generic.SortedList(Of String, Field)
         For Each f As Field In _selected
            If Not (f.isExpression OrElse f.isAdhoc) Then
               ' ContainsValue compares Field objects, not codes. If a different Field with the
               ' same Code is already present, SortedList.Add throws ArgumentException.
               If Not FieldsAndFilters.ContainsValue(f) Then FieldsAndFilters.Add(f.Code, f)
            End If
         Next
         For Each f As Field In _filters
            If Not (f.isExpression OrElse f.isAdhoc) Then
               If Not FieldsAndFilters.ContainsValue(f) Then FieldsAndFilters.Add(f.Code, f)
            End If
         Next

         Dim sbf As New Text.StringBuilder(" FROM " & Environment.NewLine)
         Dim joinned As New List(Of String)
         Dim prevFamily As String = String.Empty
         ' The sorted Code order fixes the order of the join text and which family counts as
         ' previous for each field.
         For x As Integer = 0 To FieldsAndFilters.Count - 1
            sbf.Append(FieldsAndFilters.Values(x).MyJoinClause(prevFamily, joinned))
            prevFamily = FieldsAndFilters.Values(x).MyFamily
         Next
         FromClause = sbf.ToString

         Return FromClause
      End Function


      ''' <summary>
      ''' Groups filters, ordered by Code, into parenthesised blocks joined by AND. A filter whose
      ''' ToString equals the current block's ToString is ORed into that block unless its _forcedAND
      ''' is set. For example, A1 and A2 with the same ToString followed by a different B give:
      ''' WHERE ( A1 OR A2 ) AND ( B ).
      ''' </summary>
      Function BuildWhere() As String
         WhereClause = String.Empty
         Dim sbfWhere As New System.Text.StringBuilder
         Dim previousLogicWord As String = String.Empty

         Dim filtersListOrdered As List(Of Field) = (From t As Field In Me._filters Where Not (t.isExpression OrElse t.isAdhoc) Order By t.Code).ToList

         For ctr As Integer = 0 To filtersListOrdered.Count - 1
            Dim fieldOnQuestion As String = filtersListOrdered(ctr).MyWhereClause
            ' A filter with an empty MyWhereClause adds nothing and leaves previousLogicWord
            ' unchanged, so the next filter is compared with the last filter that did add text.
            If Not String.IsNullOrEmpty(fieldOnQuestion) Then
               ' Opens a new block unless this filter has the same ToString as the block being
               ' built and is not forced to AND. The first block has no leading ") AND (".
               If Not (previousLogicWord = filtersListOrdered(ctr).ToString() AndAlso (filtersListOrdered(ctr)._forcedAND = False)) Then
                  If sbfWhere.Length = 0 Then
                     sbfWhere.Append("  " & fieldOnQuestion & Environment.NewLine)
                  Else
                     sbfWhere.Append("  " & ")" & Environment.NewLine &
                                     "  " & "AND (" & Environment.NewLine &
                                     "  " & fieldOnQuestion & Environment.NewLine)
                  End If
                  previousLogicWord = filtersListOrdered(ctr).ToString
               Else
                  sbfWhere.Append("  " & " OR " & fieldOnQuestion & Environment.NewLine)
               End If
            End If

         Next
         ' No usable filters returns an empty string, and WhereClause stays empty from the reset
         ' above.
         If sbfWhere.Length = 0 OrElse sbfWhere.ToString.Trim.Length = 0 Then
            Return String.Empty
         Else
            ' The outer "(" and the final ")" close the first and last blocks, which the loop
            ' leaves open.
            sbfWhere.Insert(0, " WHERE " & Environment.NewLine & " (" & Environment.NewLine)
            sbfWhere.Append(")" & Environment.NewLine)
            WhereClause = sbfWhere.ToString
            Return WhereClause
         End If
      End Function

      ''' <summary>
      ''' Runs only when DoGrouping returns True, which can raise a business rule error for text or
      ''' image fields. Lists FormatMe for each selected plain field that has no aggregate and a
      ''' non-empty MyCode.
      ''' </summary>
      Private Function BuildGROUPBY() As String
         GroupByClause = String.Empty
         If Not DoGrouping() Then Return String.Empty
         Dim sbf As New Text.StringBuilder
         For x As Integer = 0 To _selected.Count - 1
            If Not (_selected(x).isExpression OrElse _selected(x).isAdhoc) Then
               ' The empty Then branch skips aggregated fields and fields with no code, so only
               ' plain columns are grouped.
               If Not String.IsNullOrEmpty(_selected(x).Agregate) OrElse String.IsNullOrEmpty(_selected(x).MyCode) Then
               Else
                  sbf.Append("  " & _selected(x).FormatMe & "," & Environment.NewLine)
               End If
            End If
         Next
         If sbf.Length = 0 Then
            Return String.Empty
         End If

         sbf.Insert(0, " GROUP BY  " & Environment.NewLine)
         GroupByClause = sbf.ToString
         ' As in BuildSELECT, the clause is trimmed and then its final comma becomes a newline.
         GroupByClause = System.Text.RegularExpressions.Regex.Replace(GroupByClause.Trim, "[\,]$", Environment.NewLine)
         Return GroupByClause
      End Function

      Private Function BuildORDERBY() As String
         OrderByClause = String.Empty
         Dim sbf As New Text.StringBuilder
         For x As Integer = 0 To _selected.Count - 1
            If Not (_selected(x).isExpression OrElse _selected(x).isAdhoc) Then
               If Not String.IsNullOrEmpty(_selected(x).Sort) Then
                  sbf.Append("  " & _selected(x).FormatMe & "," & Environment.NewLine)
               End If
            End If
         Next
         If sbf.Length = 0 Then
            Return String.Empty
         End If
         sbf.Insert(0, "ORDER BY  " & Environment.NewLine)
         OrderByClause = sbf.ToString
         OrderByClause = System.Text.RegularExpressions.Regex.Replace(OrderByClause.Trim, "[\,]$", Environment.NewLine)
         Return OrderByClause
      End Function

      ''' <summary>
      ''' Every XXX in the text becomes DBCode, or the current BE code when DBCode is empty. Every
      ''' LLL becomes the ledger code with every A changed to L; for example, A5 becomes L5. The
      ''' replacements are case-sensitive and apply anywhere in the text, including inside literals.
      ''' </summary>
      Function BuildSQL(Optional ByVal DBCode As String = "", Optional LedgerCode As String = "") As String
         ' Called with the default QDChanged True, so the generated text is rebuilt on every call
         ' instead of coming from the cache.
         Dim strSql As String = GetMySQLText()
         If String.IsNullOrEmpty(DBCode) Then
            strSql = strSql.Replace("XXX", Context.velvatixContext.CurrentBECode)
         Else
            strSql = strSql.Replace("XXX", DBCode)
         End If
         If String.IsNullOrEmpty(LedgerCode) Then
            strSql = strSql.Replace("LLL", Context.velvatixContext.CurrentLDG.Replace("A", "L"))
         Else
            strSql = strSql.Replace("LLL", LedgerCode.Replace("A", "L"))
         End If
         Return strSql
      End Function

      ''' <summary>
      ''' Returns an empty string when IsValidForSQL is False, and handwritten SQLText as is when
      ''' present. Otherwise it rebuilds SELECT, FROM, WHERE and GROUP BY, stores the result in
      ''' _cachedSQLText, and returns it. With QDChanged False, a non-empty cache is returned
      ''' without rebuilding.
      ''' </summary>
      Function GetMySQLText(Optional ByVal QDChanged As Boolean = True) As String
         Dim QDText As String = String.Empty
         If IsValidForSQL Then
            If Not String.IsNullOrEmpty(_SQLText) Then Return _SQLText
            If String.IsNullOrEmpty(_cachedSQLText) OrElse QDChanged Then
               BuildSELECT()
               BuildFROM()
               BuildWhere()
               BuildGROUPBY()
               ' Parts are joined with single spaces. An empty WHERE or GROUP BY leaves only extra
               ' spaces in the text.
               QDText = String.Format("{0} {1} {2} {3}", SelectClause, FromClause, WhereClause, GroupByClause)
               _cachedSQLText = QDText
            Else
               QDText = _cachedSQLText
            End If
         End If
         Return QDText
      End Function

      ''' <summary>
      ''' Setting True also clears Agregate on every selected field. Setting False again does not
      ''' bring those aggregates back.
      ''' </summary>
      Public Property NoGrouping As Boolean
         Get
            Return _noGrouping
         End Get
         Set(value As Boolean)
            If Not _noGrouping = value Then
               _noGrouping = value
            End If
            If _noGrouping Then
               For Each f As Field In Selected
                  f.Agregate = String.Empty
               Next
            End If
         End Set
      End Property

      ''' <summary>
      ''' Returns False when NoGrouping is set. Otherwise it returns True if any selected field has
      ''' an aggregate. If such a field coexists with a field whose FType matches txt, txtu or
      ''' image, BusinessRuleStop is called first.
      ''' </summary>
      Private Function DoGrouping() As Boolean
         If _noGrouping Then Return False
         Dim hasTextField As Boolean = Selected.Where(Function(t) t.FType.MatchesRegExp("txt|txtu|image", False)).Count > 0
         Dim hasAggregate As Boolean = Selected.Where(Function(t) Not String.IsNullOrEmpty(t.Agregate)).Count > 0
         If hasTextField AndAlso hasAggregate Then
            ExceptionThower.BusinessRuleStop("Aggregate Query cannot contains text/image fields")
            Return False
         Else
            Return hasAggregate
         End If
      End Function
#Region "Drill Down"

      ''' <summary>
      ''' Returns a deep copy with a fresh GUID code, so the original query and its fields are not
      ''' changed. For each selected plain field whose MyCode has a non-empty value in dic, that
      ''' value becomes the field's FilterFrom, and filters with the same MyCode are replaced by its
      ''' CloneDrillDownFilter. For example, dic CUST=C01 appends " CUST-C01" to the description.
      ''' </summary>
      Function GetDrillDownQD(ByVal dic As Generic.Dictionary(Of String, String)) As QD
         Dim tempQD As QD = Clone()
         tempQD._qdId = Guid.NewGuid.ToString
         Dim cdadded As String = String.Empty
         For Each f As Field In tempQD.Selected
            ' A field is eligible only if it is not an expression, has no aggregate, has
            ' SubFieldStart and SubFieldLen both 0, and its Code contains at most one slash or
            ' backslash.
            If Not ((f.isExpression OrElse Not String.IsNullOrEmpty(f.Agregate)) OrElse (f.SubFieldLen <> 0 OrElse f.SubFieldStart <> 0) OrElse Regex.Matches(f.Code, "\\|\/").Count > 1) Then
               If dic.ContainsKey(f.MyCode) AndAlso Not String.IsNullOrEmpty(dic(f.MyCode)) Then
                  f.FilterFrom = dic(f.MyCode)
                  ' Matching filters are collected first and removed after the loop, because
                  ' removing items from Filters while iterating it would break the For Each
                  ' enumeration.
                  Dim tobedeleted As List(Of Field) = New List(Of Field)
                  For Each ft As Field In tempQD.Filters
                     If ft.MyCode = f.MyCode Then tobedeleted.Add(ft)
                  Next

                  For Each ft As Field In tobedeleted
                     tempQD.Filters.Remove(ft)
                  Next
                  tempQD.Filters.AddField(f.CloneDrillDownFilter)
                  cdadded &= String.Format(" {0}-{1}", f.MyCode.Trim, f.FilterFrom.Trim)
               End If
            End If
         Next
         tempQD.Descriptn &= cdadded
         Return tempQD
      End Function
#End Region

      ''' <summary>
      ''' For each expression field, adds a computed column built from Field.Expression: Decimal
      ''' when FType is N, String otherwise. The column is moved to the field's index in Selected.
      ''' On any failure, a writable String column with that name replaces any existing one, and the
      ''' error text goes into the first row only.
      ''' </summary>
      Sub AddFormularColumns(ByRef _Table As DataTable)
         If _Table Is Nothing Then Exit Sub
         For Each field As Field In Selected
            If field.isExpression Then
               Try
                  Dim newColumn As DataColumn
                  Select Case field.FType
                     Case "N"
                        newColumn = New DataColumn(field.MyCode, GetType(Decimal), field.Expression)
                     Case Else
                        newColumn = New DataColumn(field.MyCode, GetType(String), field.Expression)
                  End Select
                  _Table.Columns.Add(newColumn)
                  ' SetOrdinal throws when the index is beyond the column count. That also lands
                  ' in the Catch, which removes the column it just added.
                  newColumn.SetOrdinal(Selected.IndexOf(field))
               Catch ex As Exception
                  Dim existingName As DataColumn = Nothing
                  For Each dc As DataColumn In _Table.Columns
                     ' The name comparison ignores case, matching how DataTable column names are
                     ' resolved.
                     If dc.ColumnName.ToUpper = field.MyCode.ToUpper Then
                        existingName = dc
                        Exit For
                     End If
                  Next
                  If Not existingName Is Nothing Then _Table.Columns.Remove(existingName)
                  Dim dcError As New DataColumn(field.MyCode)
                  dcError.DataType = GetType(String)
                  dcError.ReadOnly = False
                  _Table.Columns.Add(dcError)
                  For Each dr As DataRow In _Table.Rows
                     dr(field.MyCode) = ex.Message
                     Exit For
                  Next
               End Try
            End If
         Next
      End Sub
#Region "Deal with adhoc"

      Function DetectAdhocParams() As List(Of String)
         Dim tempSQL As String = String.Empty
         If Not String.IsNullOrEmpty(_SQLText) Then
            tempSQL = _SQLText
         Else
            tempSQL = Joins.GetJoins.Value(AnalQ0)
         End If
         Dim l As List(Of String) = New List(Of String)
         If String.IsNullOrEmpty(tempSQL) Then Return l
         For Each p As Match In Regex.Matches(tempSQL, "[@]{1}[A-Za-z0-9,_]+")
            If Not l.Contains(p.Value) Then l.Add(p.Value)
         Next
         Return l
      End Function

      Sub InsertAdhocParameters()

         For Each pr As String In DetectAdhocParams()
            Dim ftype As String = String.Empty
            If pr.MatchesRegExp("PERIOD|_PERIOD", False) Then
               ftype = "SP"
            ElseIf pr.MatchesRegExp("_DATE", False) Then
               ftype = "SD"
            End If
            If Not Filters.ContainsID(pr) Then
               Filters.AddField(New Field(String.Empty, pr, pr, ftype, False).CloneFilter)
            End If
         Next
      End Sub

#End Region

      ''' <summary>
      ''' Stores the result of CloneFilter in the filters collection, not the Field passed in.
      ''' </summary>
      Public Sub AddFilter(ByVal filter As Field)
         _filters.AddField(filter.CloneFilter)
      End Sub

      ''' <summary>
      ''' Creates a filter with an empty description; FValue and TValue become its FilterFrom and
      ''' FilterTo before it is added through CloneFilter.
      ''' </summary>
      Public Sub AddFilter(ByVal FilterCode As String, Optional ByVal filterType As String = "",
                            Optional ByVal FValue As String = "", Optional ByVal TValue As String = "")
         Dim newFilter As New Field(String.Empty, FilterCode, String.Empty, filterType, False)
         newFilter.FilterFrom = FValue
         newFilter.FilterTo = TValue
         _filters.AddField(newFilter.CloneFilter)
      End Sub

      Public Sub AddSelectedField(ByVal FCode As String)
         Dim newField As New Field(String.Empty, FCode, String.Empty, String.Empty, False)
         AddSelectedField(newField)
      End Sub
      ''' <summary>
      ''' The new field's FType is always N, whatever the aggregated column holds.
      ''' </summary>
      Public Sub AddSelectedAgregatedField(ByVal AgregateFunction As String, ByVal FCode As String)
         Dim newField As New Field(AgregateFunction, FCode, String.Empty, "N", False)
         AddSelectedField(newField)
      End Sub

      Public Sub AddSelectedField(ByVal selectedField As Field)
         _selected.AddField(selectedField)
      End Sub

      ''' <summary>
      ''' The lookup runs when the cached value is Nothing. If QDAInfo returns Nothing, the next
      ''' call looks it up again.
      ''' </summary>
      Function MyDedicatedConStr() As String
         If _dedicatedConStr Is Nothing Then
            _dedicatedConStr = QDAInfo.GetDedicatedConStr(_analQ0)
         End If
         Return _dedicatedConStr
      End Function

      ''' <summary>
      ''' The extraction path runs in this order: the validity check, BuildSQL with the context
      ''' codes, replacement of each @ token with its filter's FilterFromDBValue, running the text
      ''' through SQLCommander.Extract, then DecorateTable, and AddFormularColumns last.
      ''' </summary>
      Public Overridable Function Extract() As DataTable
         If Not IsValid Then ExceptionThower.BusinessRuleStop("Query Designer {0} is not valid for excecution", QdId)
         Dim sSQL As String = String.Empty
         sSQL = BuildSQL()
         For Each s As String In DetectAdhocParams()
            ' Tokens are replaced in the order DetectAdhocParams found them. A filter must exist
            ' for every token, as InsertAdhocParameters adds.
            sSQL = sSQL.Replace(s, _filters.getFieldByCode(s).FilterFromDBValue)
         Next
         ' Returns Nothing without running anything when the built text is blank.
         If String.IsNullOrEmpty(sSQL.Trim) Then Return Nothing
         Try
            Dim xTable As DataTable = SQLCommander.Extract(sSQL, "")
            DecorateTable(xTable)
            AddFormularColumns(xTable)
            Return xTable
         Catch ex As Exception
            ' Any execution or decoration failure is rethrown as a Csla ValidationException whose
            ' message includes the SQL text, with the cause attached.
            Throw New Csla.Validation.ValidationException(String.Concat("can not excecute: ", sSQL), ex)
         End Try
      End Function

      ''' <summary>
      ''' Works in two stages, each with its own empty Catch. An error stops only that stage and
      ''' Extract still returns the table. An empty or missing table is left untouched.
      ''' </summary>
      Sub DecorateTable(ByRef _Table As DataTable)
         If _Table Is Nothing OrElse _Table.Rows.Count = 0 Then Exit Sub
         Try
            For Each f As Field In _selected
               ' For each selected field whose FType contains SD, adds a date column named "txt"
               ' plus the field's code, filled by SmartDate.StringToDate from the source column.
               If f.FType.Contains("SD") Then
                  Dim NewName As DataColumn = New DataColumn("txt" & f.MyCode, Today.GetType)
                  _Table.Columns.Add(NewName)
                  For Each dr As DataRow In _Table.Rows
                     dr(NewName) = Helper.SmartDate.StringToDate(CStr(dr(f.MyCode)))
                  Next
               End If
            Next
         Catch ex As Exception
         End Try

         Try
            ' A missing V2U entry in LocalContext converts to False, so the VNI2UniCode conversion
            ' of every String cell runs only when the flag is explicitly set.
            If CBool(ApplicationContext.LocalContext("V2U")) Then
               For Each dr As DataRow In _Table.Rows
                  For ct As Integer = 0 To _Table.Columns.Count - 1
                     If TypeOf dr(ct) Is String Then
                        dr(ct) = StrUtilities.VNI2UniCode(dr(ct).ToString)
                     End If
                  Next
               Next
            End If
         Catch ex As Exception
         End Try
      End Sub

      ''' <summary>
      ''' Returns Nothing when no layout is stored. Otherwise it decompresses the layout and returns
      ''' it as UTF-8 bytes in a new stream positioned at 0.
      ''' </summary>
      Function GridLayout() As IO.MemoryStream
         If String.IsNullOrEmpty(_layout) Then Return Nothing
         Dim l As String = Compressor.Decompress(_layout)
         Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(l)
         Return New IO.MemoryStream(bytes)
      End Function

      ''' <summary>
      ''' Does nothing for a query not yet in the database or for an empty stream. Otherwise it
      ''' reads the whole stream into _layout without marking the object dirty and writes the
      ''' compressed text straight to the database. Disposing the StreamReader also closes the
      ''' caller's stream.
      ''' </summary>
      Sub SaveLayout(ByRef LayoutStream As IO.Stream)
         If Not Exists(_qdId) Then Exit Sub
         If LayoutStream.Length = 0 Then
            Exit Sub
         End If
         Using LayoutReader As New IO.StreamReader(LayoutStream)
            LayoutReader.BaseStream.Position = 0
            _layout = LayoutReader.ReadToEnd
         End Using
         SQLCommander.RunInsertUpdate(ScriptFactory.Layouts.UpdateQDLayout(_qdId, Compressor.Compress(_layout)), "")
      End Sub
      ''' <summary>
      ''' Writes an empty layout to the database directly. The loaded _layout field is not changed.
      ''' </summary>
      Sub ResetLayout()
         SQLCommander.RunInsertUpdate(ScriptFactory.Layouts.UpdateQDLayout(_qdId, String.Empty), "")
      End Sub

#Region " Properties and Methods "

      ''' <summary>
      ''' The value can be changed only while IsNew; on an existing record the setter ignores it.
      ''' Nothing is stored as an empty string, and a change is reported only when the value
      ''' differs.
      ''' </summary>
      <System.ComponentModel.DataObjectField(True, False)> _
      Public Property QdId() As String
         Get
            CanReadProperty("QdId", True)
            Return _qdId
         End Get
         Set(ByVal value As String)
            If IsNew Then
               CanWriteProperty("QdId", True)
               If value Is Nothing Then value = String.Empty
               If Not _qdId.Equals(value) Then
                  _qdId = value
                  PropertyHasChanged("QdId")
               End If
            End If
         End Set
      End Property


      ''' <summary>
      ''' Returns Descriptn passed through VNI2UniCode for display. Descriptn stays the stored form.
      ''' </summary>
      ReadOnly Property Description() As String
         Get
            Return StrUtilities.VNI2UniCode(_descriptn)
         End Get
      End Property

      ''' <summary>
      ''' Nothing is stored as empty. The StringRequired rule added in AddSharedCommonRules breaks
      ''' when the value is empty.
      ''' </summary>
      Public Property Descriptn() As String
         Get
            CanReadProperty("Descriptn", True)
            Return _descriptn
         End Get
         Set(ByVal value As String)
            CanWriteProperty("Descriptn", True)
            If value Is Nothing Then value = String.Empty
            If Not _descriptn.Equals(value) Then
               _descriptn = value
               PropertyHasChanged("Descriptn")
            End If
         End Set
      End Property

      Public Property Owner() As String
         Get
            CanReadProperty("Owner", True)
            Return _owner
         End Get
         Set(ByVal value As String)
            CanWriteProperty("Owner", True)
            If value Is Nothing Then value = String.Empty
            If Not _owner.Equals(value) Then
               _owner = value
               PropertyHasChanged("Owner")
            End If
         End Set
      End Property

      ''' <summary>
      ''' Saved in the last five characters of the OWNER column, after the owner. SaveQD_As_SYSTM
      ''' sets it to SYSTM.
      ''' </summary>
      Public Property DAG() As String
         Get
            CanReadProperty("DAG", True)
            Return _dag
         End Get
         Set(ByVal value As String)
            CanWriteProperty("DAG", True)
            If value Is Nothing Then value = String.Empty
            If Not _dag.Equals(value) Then
               _dag = value
               PropertyHasChanged("DAG")
            End If
         End Set
      End Property

      Public Property Share() As Boolean
         Get
            CanReadProperty("Share", True)
            Return _share
         End Get
         Set(ByVal value As Boolean)
            CanWriteProperty("Share", True)
            If Not _share.Equals(value) Then
               _share = value
               PropertyHasChanged("Share")
            End If
         End Set
      End Property

      ''' <summary>
      ''' Changing the layout through this property marks the object dirty, unlike SaveLayout, which
      ''' writes to the database directly.
      ''' </summary>
      Public Property Layout() As String
         Get
            CanReadProperty("Layout", True)
            Return _layout
         End Get
         Set(ByVal value As String)
            CanWriteProperty("Layout", True)
            If value Is Nothing Then value = String.Empty
            If Not _layout.Equals(value) Then
               _layout = value
               PropertyHasChanged("Layout")
            End If
         End Set
      End Property


      ''' <summary>
      ''' A change clears the cached dedicated connection string, so MyDedicatedConStr looks it up
      ''' again for the new source.
      ''' </summary>
      Public Property AnalQ0() As String
         Get
            CanReadProperty("AnalQ0", True)
            Return _analQ0
         End Get
         Set(ByVal value As String)
            CanWriteProperty("AnalQ0", True)
            If value Is Nothing Then value = String.Empty
            If Not _analQ0.Equals(value) Then
               _analQ0 = value
               _dedicatedConStr = Nothing
               PropertyHasChanged("AnalQ0")
            End If
         End Set
      End Property

      ''' <summary>
      ''' AnalQ9 through AnalQ1 follow one pattern: Nothing is stored as empty, and a change is
      ''' reported only when the value differs.
      ''' </summary>
      Public Property AnalQ9() As String
         Get
            CanReadProperty("AnalQ9", True)
            Return _analQ9
         End Get
         Set(ByVal value As String)
            CanWriteProperty("AnalQ9", True)
            If value Is Nothing Then value = String.Empty
            If Not _analQ9.Equals(value) Then
               _analQ9 = value
               PropertyHasChanged("AnalQ9")
            End If
         End Set
      End Property
      Public Property AnalQ8() As String
         Get
            CanReadProperty("AnalQ8", True)
            Return _analQ8
         End Get
         Set(ByVal value As String)
            CanWriteProperty("AnalQ8", True)
            If value Is Nothing Then value = String.Empty
            If Not _analQ8.Equals(value) Then
               _analQ8 = value
               PropertyHasChanged("AnalQ8")
            End If
         End Set
      End Property
      Public Property AnalQ7() As String
         Get
            CanReadProperty("AnalQ7", True)
            Return _analQ7
         End Get
         Set(ByVal value As String)
            CanWriteProperty("AnalQ7", True)
            If value Is Nothing Then value = String.Empty
            If Not _analQ7.Equals(value) Then
               _analQ7 = value
               PropertyHasChanged("AnalQ7")
            End If
         End Set
      End Property
      Public Property AnalQ6() As String
         Get
            CanReadProperty("AnalQ6", True)
            Return _analQ6
         End Get
         Set(ByVal value As String)
            CanWriteProperty("AnalQ6", True)
            If value Is Nothing Then value = String.Empty
            If Not _analQ6.Equals(value) Then
               _analQ6 = value
               PropertyHasChanged("AnalQ6")
            End If
         End Set
      End Property
      Public Property AnalQ5() As String
         Get
            CanReadProperty("AnalQ5", True)
            Return _analQ5
         End Get
         Set(ByVal value As String)
            CanWriteProperty("AnalQ5", True)
            If value Is Nothing Then value = String.Empty
            If Not _analQ5.Equals(value) Then
               _analQ5 = value
               PropertyHasChanged("AnalQ5")
            End If
         End Set
      End Property
      Public Property AnalQ4() As String
         Get
            CanReadProperty("AnalQ4", True)
            Return _analQ4
         End Get
         Set(ByVal value As String)
            CanWriteProperty("AnalQ4", True)
            If value Is Nothing Then value = String.Empty
            If Not _analQ4.Equals(value) Then
               _analQ4 = value
               PropertyHasChanged("AnalQ4")
            End If
         End Set
      End Property
      Public Property AnalQ3() As String
         Get
            CanReadProperty("AnalQ3", True)
            Return _analQ3
         End Get
         Set(ByVal value As String)
            CanWriteProperty("AnalQ3", True)
            If value Is Nothing Then value = String.Empty
            If Not _analQ3.Equals(value) Then
               _analQ3 = value
               PropertyHasChanged("AnalQ3")
            End If
         End Set
      End Property
      Public Property AnalQ2() As String
         Get
            CanReadProperty("AnalQ2", True)
            Return _analQ2
         End Get
         Set(ByVal value As String)
            CanWriteProperty("AnalQ2", True)
            If value Is Nothing Then value = String.Empty
            If Not _analQ2.Equals(value) Then
               _analQ2 = value
               PropertyHasChanged("AnalQ2")
            End If
         End Set
      End Property
      Public Property AnalQ1() As String
         Get
            CanReadProperty("AnalQ1", True)
            Return _analQ1
         End Get
         Set(ByVal value As String)
            CanWriteProperty("AnalQ1", True)
            If value Is Nothing Then value = String.Empty
            If Not _analQ1.Equals(value) Then
               _analQ1 = value
               PropertyHasChanged("AnalQ1")
            End If
         End Set
      End Property


      ''' <summary>
      ''' Returns the live collection. FetchChildren replaces the whole collection when the query is
      ''' loaded.
      ''' </summary>
      Public ReadOnly Property Selected As QDFields
         Get
            Return _selected
         End Get
      End Property
      Public ReadOnly Property Filters As QDFields
         Get
            Return _filters
         End Get
      End Property

      ''' <summary>
      ''' Because of the dependant property registered in AddSharedCommonRules, changing SQLText
      ''' rechecks the AnalQ0 rule.
      ''' </summary>
      Public Property SQLText() As String
         Get
            CanReadProperty("SQLText", True)
            Return _SQLText
         End Get
         Set(ByVal value As String)
            CanWriteProperty("SQLText", True)
            If value Is Nothing Then value = String.Empty
            If Not _SQLText.Equals(value) Then
               _SQLText = value
               PropertyHasChanged("SQLText")
            End If
         End Set
      End Property

      Public Property HeaderText() As String
         Get
            Return _HeaderText
         End Get
         Set(ByVal value As String)
            CanWriteProperty("HeaderText", True)
            If value Is Nothing Then value = String.Empty
            If Not _HeaderText.Equals(value) Then
               _HeaderText = value
               PropertyHasChanged("HeaderText")
            End If
         End Set
      End Property

      Public Property FooterText() As String
         Get
            Return _FooterText
         End Get
         Set(ByVal value As String)
            CanWriteProperty("FooterText", True)
            If value Is Nothing Then value = String.Empty
            If Not _FooterText.Equals(value) Then
               _FooterText = value
               PropertyHasChanged("FooterText")
            End If
         End Set
      End Property

      ''' <summary>
      ''' The query is valid only if its own rules and both field collections are valid.
      ''' </summary>
      Public Overrides ReadOnly Property IsValid() As Boolean
         Get
            Return MyBase.IsValid AndAlso _filters.IsValid AndAlso _selected.IsValid
         End Get
      End Property

      ''' <summary>
      ''' Reports a change in either child collection as well, so Save accepts a query whose only
      ''' edits are to fields.
      ''' </summary>
      Public Overrides ReadOnly Property IsDirty() As Boolean
         Get
            If MyBase.IsDirty OrElse _filters.IsDirty OrElse _selected.IsDirty Then
               Return True
            End If
            Return False
         End Get
      End Property

      ''' <summary>
      ''' Csla uses this value as the object's identity, so two QD objects with the same code count
      ''' as equal.
      ''' </summary>
      Protected Overrides Function GetIdValue() As Object
         Return _qdId
      End Function
      ''' <summary>
      ''' Target is typed Object, so SQLText and analQ0 are resolved late at run time, and VB
      ''' matches analQ0 to the AnalQ0 property ignoring case. With SQLText set the rule passes.
      ''' Otherwise an empty source fails, and a non-empty one is checked by
      ''' TableInfoList.ContainsCode.
      ''' </summary>
      Private Shared Function AnalQ0Validator(ByVal Target As Object, ByVal arg As RuleArgs) As Boolean
         If String.IsNullOrEmpty(Target.SQLText) Then
            If String.IsNullOrEmpty(Target.analQ0) Then
               arg.Description = ResStr(STR_SourceCodeIsEmpty)
               Return False
            Else
               Return TableInfoList.ContainsCode(Target, arg)
            End If
         End If
         Return True
      End Function

      Private Sub AddSharedCommonRules()
         ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "QdId")
         ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Descriptn")
         ValidationRules.AddRule(AddressOf AnalQ0Validator, "AnalQ0")
         ' Registers SQLText so that changing it reruns the rules for AnalQ0.
         ValidationRules.AddDependantProperty("SQLText", "AnalQ0")
      End Sub
#End Region

#Region " Data Access (Shared) "
      Protected Overrides Sub AddBusinessRules()
         AddSharedCommonRules()
         MyBase.AddBusinessRules()
      End Sub

      ''' <summary>
      ''' No authorization rules are registered, so CanReadProperty and CanWriteProperty in the
      ''' accessors place no role limits.
      ''' </summary>
      Protected Overrides Sub AddAuthorizationRules()
      End Sub

      ''' <summary>
      ''' True only when the current user code is the superuser code, the same check NewQD(XElement)
      ''' applies before importing SQL text.
      ''' </summary>
      Public Shared Function CanWriteSQL() As Boolean
         Return Context.velvatixContext.CurrentUserCode = "VELVATIX"
      End Function

      ''' <summary>
      ''' Every instance takes its BE code and owner from the context at construction. Rules are
      ''' checked at once, so a blank instance already has QdId and Descriptn broken.
      ''' </summary>
      Protected Sub New()
         ' Prevent direct creation
         _DTB = Context.velvatixContext.CurrentBECode
         _owner = Context.velvatixContext.CurrentUserCode
         ValidationRules.CheckRules()
      End Sub
      ''' <summary>
      ''' Sinh mới một doi tuong, can check xem no da ton tai hay chua trong transfertrue
      ''' </summary>
      Public Shared Function BlankQD(Optional ByVal qdId As String = "") As QD
         ' Bypasses the data portal and sets the code without rechecking rules, so the QdId rule
         ' checked in the constructor still reflects an empty code.
         Dim nDT As QD = New QD
         nDT._qdId = qdId
         Return nDT
      End Function
      Public Shared Function NewQD(ByVal qdId As String) As QD
         ' Runs DataPortal_Create, which stores the code and rechecks rules on the caller's side.
         Return DataPortal.Create(Of QD)(New Criteria(qdId))
      End Function
      Public Shared Function SysNewQD(ByVal qdId As String) As QD
         Return DataPortal.Create(Of QD)(New Criteria(qdId))
      End Function
      Public Shared Function NewBO(ByVal ID As String) As QD
         Return NewQD(ID)
      End Function
      ''' <summary>
      ''' Stops with a business rule error for an empty code or a code missing from the current BE,
      ''' then fetches through the data portal.
      ''' </summary>
      Public Shared Function GetQD(ByVal qdId As String) As QD
         If String.IsNullOrEmpty(qdId) Then ExceptionThower.BusinessRuleStop("Query Code is empty")
         If Not Exists(qdId) Then
            ExceptionThower.BusinessRuleStop("Query {0} doesn't exists", qdId)
         End If

         Return DataPortal.Fetch(Of QD)(New Criteria(qdId))
      End Function

      Public Shared Function GetBO(ByVal ID As String) As QD
         Return GetQD(ID)
      End Function
      ''' <summary>
      ''' Loads the query to read its Owner. Only that owner or the superuser may delete; anyone
      ''' else gets a SecurityException.
      ''' </summary>
      Public Shared Sub DeleteQD(ByVal qdId As String)
         Dim getQDinfo As QD = GetQD(qdId)
         If getQDinfo.Owner <> Context.velvatixContext.CurrentUserCode AndAlso Context.velvatixContext.CurrentUserCode <> "VELVATIX" Then
            Throw New System.Security.SecurityException(ResStr(STR_YOUARENOTOWNER))
         End If
         DataPortal.Delete(New Criteria(qdId))
      End Sub

      ''' <summary>
      ''' Rejects a clean object or an unsavable one with explicit messages before Csla's own
      ''' checks. It then clears the cached query list so later list reads reload, and commits any
      ''' open edit before saving.
      ''' </summary>
      Public Overrides Function Save() As QD
         If Not IsDirty Then Throw New ValidationException(ResStr("NOTDIRTY"))
         If Not IsSavable Then Throw New ValidationException(String.Format(ResStr("INVALID"), ResStr("QD")))
         QDInfoList.InvalidateCache()
         ApplyEdit()
         Return MyBase.Save
      End Function
#Region "Clone"
      ''' <summary>
      ''' The copy takes the new code and is marked old along with its fields, so a save treats it
      ''' as an existing record.
      ''' </summary>
      Public Function CloneOldQD(ByVal ClonningCode As String) As QD
         Dim myClone As QD = MyBase.Clone()
         myClone._qdId = ClonningCode
         myClone.IamOld()
         Return myClone
      End Function
      ''' <summary>
      ''' The copy takes the new code and the current user as owner. It and all its fields are
      ''' marked new, so saving inserts a separate query; rules are rechecked for the new code.
      ''' </summary>
      Public Function CloneQD(ByVal ClonningCode As String) As QD
         Dim myClone As QD = MyBase.Clone()
         myClone._qdId = ClonningCode
         myClone._owner = Context.velvatixContext.CurrentUserCode
         myClone.MarkNew()
         For Each f As Field In myClone.Filters
            f.MarkMeAsNew()
         Next

         For Each f As Field In myClone.Selected
            f.MarkMeAsNew()
         Next
         myClone.ValidationRules.CheckRules()
         Return myClone
      End Function
      ''' <summary>
      ''' Saves a system copy under the base code followed by #nn. Codes of 10 or more characters
      ''' are refused first.
      ''' </summary>
      Public Function SaveQD_As_SYSTM(ByVal pDesc As String) As QD

         Dim ID As String = _qdId
         If _qdId.Length >= 10 Then
            ExceptionThower.BusinessRuleStop("Mã truy vấn dài hơn 10 ký tự không thể tạo truy vấn riêng cho người sử dụng")
         End If
         ' Keeps the text before the first #, so SALES#03 gives SALES.
         ID = Text.RegularExpressions.Regex.Match(ID, "^[^\#]*", System.Text.RegularExpressions.RegexOptions.RightToLeft).Value
         ' Single quotes are doubled because the codes are pasted into SQL string literals.
         Dim safeID As String = Replace(ID, "'", "''")
         Dim safeDTB As String = Replace(_DTB, "'", "''")
         ' The OWNER pattern of five wildcards followed by SYSTM matches the packed owner and DAG
         ' of system copies. Keeping only the longest codes makes #10 beat #9, which plain MAX on
         ' strings would not. For example, SALES#9 and SALES#10 leave SALES#10.
         Dim sSQL As String = New XElement("script",
                                           vbLf & "SELECT MAX(QD_ID) FROM velvatix_QD WHERE [OWNER] LIKE '_____SYSTM' AND QD_ID LIKE '", safeID, "#%' AND DTB = '", safeDTB, "'",
                                           vbLf & "AND len(QD_ID) IN (select max(len(QD_ID)) FROM velvatix_QD WHERE [OWNER] LIKE '_____SYSTM' AND QD_ID LIKE '", safeID, "#%' AND DTB = '", safeDTB, "')" & vbLf).Value
         Dim MaxSystemQDCode As String = SQLCommander.GetScalarString(sSQL, "")
         ' With no existing copy the first code is the base code plus #01; otherwise
         ' Str.GuessNextString derives the next code from the largest one found.
         If String.IsNullOrEmpty(MaxSystemQDCode) Then
            MaxSystemQDCode = ID & "#01"
         Else
            MaxSystemQDCode = Str.GuessNextString(MaxSystemQDCode)
         End If

         Dim newqd As QD = CloneQD(MaxSystemQDCode)
         ' Fields are set directly, without change notification, because the clone is already new
         ' and its save is an insert.
         newqd._descriptn = pDesc
         newqd._dag = "SYSTM"
         newqd._originalQdId = _qdId
         newqd.ApplyEdit()
         Return newqd.Save()
      End Function
#End Region

      ''' <summary>
      ''' RunLocal keeps creation on the calling side. It only stores the code and rechecks rules,
      ''' with no database access.
      ''' </summary>
      <RunLocal()> _
      Private Sub DataPortal_Create(ByVal criteria As Criteria)
         _qdId = criteria.QdId
         ValidationRules.CheckRules()
      End Sub


      Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
         Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
         End Using
      End Sub

      Private Sub ExecuteFetch(ByVal cn As SqlClient.SqlConnection, ByVal criteria As Criteria)
         Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_QD_Select"
            cm.Parameters.AddWithValue("@DTB", _DTB)
            cm.Parameters.AddWithValue("@QD_ID", criteria.QdId)
            Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader())
               FetchObject(dr)
               ValidationRules.CheckRules()
               FetchChildren(dr)
            End Using
         End Using
      End Sub

      Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)
         ' Value properties

         dr.Read()
         ' Values are trimmed on load. Layout is only trimmed at the end, so its leading
         ' characters are kept.
         _qdId = dr.GetString("QD_ID").Trim
         _descriptn = dr.GetString("DESCRIPTN").Trim
         Dim bCode = dr.GetString("OWNER")
         ' Splits the packed OWNER value: up to five leading letters or digits are the owner, and
         ' everything after the fifth character is the DAG. For example, "AB   SYSTM" gives owner
         ' AB and DAG SYSTM.
         _owner = Text.RegularExpressions.Regex.Match(bCode, "^[A-Za-z0-9]{0,5}").Value.Trim
         _dag = Text.RegularExpressions.Regex.Match(bCode, "(?<=^[A-Za-z0-9\s]{5}).*").Value.Trim
         _share = dr.GetBoolean("SHARED")
         _layout = dr.GetString("LAYOUT").TrimEnd()
         _analQ0 = dr.GetString("ANAL_Q0").Trim
         _analQ9 = dr.GetString("ANAL_Q9").Trim
         _analQ8 = dr.GetString("ANAL_Q8").Trim
         _analQ7 = dr.GetString("ANAL_Q7").Trim
         _analQ6 = dr.GetString("ANAL_Q6").Trim
         _analQ5 = dr.GetString("ANAL_Q5").Trim
         _analQ4 = dr.GetString("ANAL_Q4").Trim
         _analQ3 = dr.GetString("ANAL_Q3").Trim
         _analQ2 = dr.GetString("ANAL_Q2").Trim
         _analQ1 = dr.GetString("ANAL_Q1").Trim
         _SQLText = dr.GetString("SQL_TEXT").Trim

         _HeaderText = dr.GetString("HEADER_TEXT").Trim
         _FooterText = dr.GetString("FOOTER_TEXT").Trim

      End Sub
      ''' <summary>
      ''' Relies on the result set order from velvatix_QD_Select and replaces both collections,
      ''' resetting their start numbers to 0 and 100.
      ''' </summary>
      Private Sub FetchChildren(ByVal dr As Csla.Data.SafeDataReader)
         dr.NextResult()
         _selected = QDFields.GetQDFields(dr)
         _selected._FieldID_Start_No = 0
         dr.NextResult()
         _filters = QDFields.GetQDFields(dr)
         _filters._FieldID_Start_No = 100
      End Sub

      ''' <summary>
      ''' Writes the header and then both field collections over one open connection.
      ''' </summary>
      Protected Overrides Sub DataPortal_Insert()
         Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteInsert(cn)
            UpdateChildren(cn)
         End Using
      End Sub

      Private Sub ExecuteInsert(ByVal cn As SqlClient.SqlConnection)
         Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_QD_InsertUpdate"
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()
         End Using
      End Sub


      ''' <summary>
      ''' Insert and update share these parameters and one stored procedure. The OWNER value is the
      ''' owner and the DAG, each fitted to five characters by FitRight, which is what FetchObject
      ''' splits apart.
      ''' </summary>
      Private Sub AddInsertParameters(ByVal cm As SqlClient.SqlCommand)
         cm.Parameters.AddWithValue("@DTB", _DTB)
         cm.Parameters.AddWithValue("@QD_ID", _qdId)
         cm.Parameters.AddWithValue("@DESCRIPTN", _descriptn)
         Dim bCode As String = Str.FitRight(_owner, 5, " "c) & Str.FitRight(_dag, 5, " "c)
         cm.Parameters.AddWithValue("@OWNER", bCode)
         cm.Parameters.AddWithValue("@SHARED", _share)
         cm.Parameters.AddWithValue("@LAYOUT", _layout)
         cm.Parameters.AddWithValue("@ANAL_Q0", _analQ0)
         cm.Parameters.AddWithValue("@ANAL_Q9", _analQ9)
         cm.Parameters.AddWithValue("@ANAL_Q8", _analQ8)
         cm.Parameters.AddWithValue("@ANAL_Q7", _analQ7)
         cm.Parameters.AddWithValue("@ANAL_Q6", _analQ6)
         cm.Parameters.AddWithValue("@ANAL_Q5", _analQ5)
         cm.Parameters.AddWithValue("@ANAL_Q4", _analQ4)
         cm.Parameters.AddWithValue("@ANAL_Q3", _analQ3)
         cm.Parameters.AddWithValue("@ANAL_Q2", _analQ2)
         cm.Parameters.AddWithValue("@ANAL_Q1", _analQ1)
         cm.Parameters.AddWithValue("@SQL_TEXT", _SQLText)
         cm.Parameters.AddWithValue("@HEADER_TEXT", _HeaderText)
         cm.Parameters.AddWithValue("@FOOTER_TEXT", _FooterText)
      End Sub

      ''' <summary>
      ''' The header row is rewritten only when the object's own fields changed. Both field
      ''' collections are always given the chance to save their changes.
      ''' </summary>
      Protected Overrides Sub DataPortal_Update()
         Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            If MyBase.IsDirty Then
               ExecuteUpdate(cn)
            End If
            UpdateChildren(cn)
         End Using
      End Sub


      Private Sub ExecuteUpdate(ByVal cn As SqlClient.SqlConnection)
         Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_QD_InsertUpdate"
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()
         End Using
      End Sub

      ''' <summary>
      ''' Selections are saved before filters, on the caller's connection.
      ''' </summary>
      Private Sub UpdateChildren(ByVal cn As SqlClient.SqlConnection)
         _selected.Update(cn, Me)
         _filters.Update(cn, Me)
      End Sub

      Protected Overrides Sub DataPortal_DeleteSelf()
         DataPortal_Delete(New Criteria(_qdId))
      End Sub

      Private Sub DataPortal_Delete(ByVal criteria As Criteria)
         Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteDelete(cn, criteria)
         End Using
      End Sub

      ''' <summary>
      ''' Removes the header row and then its detail rows in velvatix_QDD, both keyed by code and
      ''' this instance's _DTB.
      ''' </summary>
      Private Sub ExecuteDelete(ByVal cn As SqlClient.SqlConnection, ByVal criteria As Criteria)

         Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text
            cm.Parameters.AddWithValue("@QD_ID", criteria.QdId)
            cm.Parameters.AddWithValue("@DTB", _DTB)
            cm.CommandText = "DELETE FROM [dbo].[velvatix_QD] WHERE [QD_ID] = @QD_ID AND [DTB] = @DTB"
            cm.ExecuteNonQuery()
            cm.CommandText = "DELETE FROM velvatix_QDD WHERE (DTB = @DTB) AND (QD_ID = @QD_ID)"
            cm.ExecuteNonQuery()
         End Using
      End Sub

      ''' <summary>
      ''' Removes hyphens, slashes, backslashes, whitespace, dots and commas from OriginalName.Leaf.
      ''' </summary>
      Private Shared Function NormalizeTableName(ByVal OriginalName As String) As String
         Return System.Text.RegularExpressions.Regex.Replace(OriginalName.Leaf, "[-,\/,\\,\s,\.]", String.Empty)
      End Function


      ''' <summary>
      ''' Clears the list cache so the scan sees current data. It compares each stored code,
      ''' normalized, with pQDID exactly as passed, and returns the first matching stored code
      ''' through RealQDID.
      ''' </summary>
      Public Shared Function ExistsLike(ByVal pQDID As String, ByRef RealQDID As String) As Boolean
         QDInfoList.InvalidateCache()
         For Each q As QDinfo In QDInfoList.GetQDInfoList
            If NormalizeTableName(q.QdId) = pQDID Then
               RealQDID = q.QdId
               Return True
            End If
         Next
         Return False
      End Function

      ''' <summary>
      ''' Counts rows with this code in the current BE, with quotes doubled for the SQL literal. Any
      ''' count above zero means the query exists.
      ''' </summary>
      Public Shared Function Exists(ByVal qdId As String) As Boolean
         Dim sSQL As String = New XElement("Script", "SELECT COUNT(*) FROM [dbo].[velvatix_QD] WHERE [QD_ID]='", Replace(qdId, "'", "''"), "' AND [DTB]='", Replace(Context.velvatixContext.CurrentBECode, "'", "''"), "'").Value.Trim
         Return (SQLCommander.GetScalarInteger(sSQL, "") > 0)
      End Function


#End Region


#Region "Implement IObject"
      Public Function CommandOf(shortcut As String) As String Implements Helper.IGenPartObject.CommandOf
         Return Helper.Action.CommandOf(shortcut)
      End Function
      Private Function IContextObject_getBO(id As String) As Object Implements Helper.IGenPartObject.getBO
         Return GetQD(id)
      End Function
      ''' <summary>
      ''' Adds the extract, report and Excel commands after the standard reference commands, then
      ''' Design, each group separated by "|".
      ''' </summary>
      Public Function myCommands() As String() Implements Helper.IGenPartObject.myCommands
         Dim commandCollection = Helper.Action.StandardReferenceCommands.ToList
         commandCollection.Add("|")
         commandCollection.Add("Extract")
         commandCollection.Add("Report")
         commandCollection.Add("Excel")
         commandCollection.Add("|")
         commandCollection.Add("Design")
         Return commandCollection.ToArray
      End Function
      Public Function myFullName() As String Implements Helper.IGenPartObject.myFullName
         Return Me.GetType.ToString
      End Function

      Public Function myName() As String Implements Helper.IGenPartObject.myName
         Return STR_QD
      End Function

      Public Function myQueryList() As System.Collections.IList Implements Helper.IGenPartObject.myQueryList
         Return QDInfoList.GetQDInfoList()
      End Function
#End Region

#End Region

   End Class

End Namespace
