' Renders the root table of a Janus GridEX grid into a standalone HTML page, writes it to a file
' and can open it in a browser. ExportToHTML picks the target file, then chooses BuildColumnLayout
' or BuildColumnSetLayout from the grid's cell layout mode. Both builders write header HTML, an
' optional filter table, the data table and footer HTML into one StringBuilder. Each cell is a
' TableCell styled by ExtractStyle, which merges several GridEX format styles into BGCOLOR and
' inline CSS. Header and footer text pass through DecoratePresetParams, which fills {TOKEN}
' placeholders from report fields and the current context.
Imports System.Text
Imports System.Web
Imports velvatix.Helper

Public Class GridEXExporter

#Region "TableCell class"
    ''' <summary>
    ''' HtmlTableCell used only to hold cell properties. HTMLOutput writes the TD markup as a string
    ''' itself, so the control is never rendered.
    ''' </summary>
    Public Class TableCell
        Inherits System.Web.UI.HtmlControls.HtmlTableCell

        ''' <summary>
        ''' The text given here is what HTMLOutput writes between the tags. Callers therefore pass
        ''' text that is already HTML-encoded, or "&amp;nbsp;" for an empty cell.
        ''' </summary>
        Public Sub New(ByVal InnerText As String)
            MyBase.New()
            Me.InnerText = InnerText
        End Sub

        ''' <summary>
        ''' Adds an attribute only when it differs from the HtmlTableCell default: spans above 1,
        ''' NoWrap true, or non-empty strings. Values are unquoted. Example: ColSpan 3, Align
        ''' "RIGHT" and one style entry COLOR=#000000 give &lt;TD COLSPAN=3 ALIGN=RIGHT
        ''' STYLE="COLOR: #000000; "&gt;text&lt;/TD&gt;.
        ''' </summary>
        Public Function HTMLOutput() As String
            Dim result As String = vbTab & vbTab & vbTab & vbTab & "<TD"

            ' A span of 1, or the -1 that GetRecordStyle can copy from a column, is left out. The
            ' browser then uses its default span of one.
            If ColSpan > 1 Then result &= " COLSPAN=" & ColSpan
            If RowSpan > 1 Then result &= " ROWSPAN=" & RowSpan
            If NoWrap Then result &= " NOWRAP"
            If Not IsNothing(Align) AndAlso Align.Length > 0 Then result &= " ALIGN=" & Align
            If Not IsNothing(VAlign) AndAlso VAlign.Length > 0 Then result &= " VALIGN=" & VAlign
            If Not IsNothing(Width) AndAlso Width.Length > 0 Then result &= " WIDTH=" & Width
            If Not IsNothing(Height) AndAlso Height.Length > 0 Then result &= " HEIGHT=" & Height
            If Not IsNothing(BgColor) AndAlso BgColor.Length > 0 Then result &= " BGCOLOR=" & BgColor

            ' Every Style entry becomes "key: value; " inside a single STYLE attribute. Insertion
            ' order comes from the style collection's keys.
            If Me.Style.Count > 0 Then
                result &= " STYLE="""

                Dim k As String
                For Each k In Me.Style.Keys
                    result &= k & ": " & Me.Style.Item(k) & "; "
                Next

                result &= """"
            End If

            ' Each cell ends with a line break so the generated file stays readable. The cells sit
            ' four tabs deep, one level below the rows.
            result &= ">" & Me.InnerText & "</TD>" & vbCrLf

            Return result
        End Function

    End Class
#End Region

    ''' <summary>
    ''' Row delimiters are indented three tabs, so rows nest one level under the TABLE tag and cells
    ''' sit one level deeper.
    ''' </summary>
    Private Const OpenRow As String = vbTab & vbTab & vbTab & "<TR>" & vbCrLf
    Private Const CloseRow As String = vbTab & vbTab & vbTab & "</TR>" & vbCrLf

    ''' <summary>
    ''' Header and footer templates set by the caller. When non-empty they win over the query
    ''' definition's text and the built-in defaults. Both builders always append
    ''' &lt;/BODY&gt;&lt;/HTML&gt;, so a replacement header has to open the HTML and BODY elements
    ''' itself.
    ''' </summary>
    Public _headerHtml As String = String.Empty
    Public _footerHtml As String = String.Empty

    ''' <summary>
    ''' Shared by every exporter instance. This is the command that opens the written file. When it
    ''' is empty, the open command registered for the "htmlfile" class is used instead.
    ''' </summary>
    Public Shared _Open_Html_With As String = String.Empty
    ''' <summary>
    ''' _RName feeds ReportName, which supplies the page title and {REPORT_NAME}. _RSubName feeds
    ''' {SUB_NAME}.
    ''' </summary>
    Public _RName As String = String.Empty
    Public _RSubName As String = String.Empty
    ''' <summary>
    ''' _QD is set only by the second constructor. It supplies the report code, the header and
    ''' footer text and the filters for the parameters table. Every reader checks it for Nothing
    ''' first.
    ''' </summary>
    Private _GridEx As Janus.Windows.GridEX.GridEX
    Private _QD As velvatix.BO.SQLBuilder.QD
    ''' <summary>
    ''' When true, both builders skip rows that are not selected.
    ''' </summary>
    Private _SelectionOnly As Boolean

    ''' <summary>
    ''' Constructor for a grid without a query definition. The parameters table, the report code and
    ''' the header and footer text taken from the definition all stay empty.
    ''' </summary>
    Public Sub New(ByVal RName As String, ByVal RSubName As String, ByRef aGridEx As Janus.Windows.GridEX.GridEX)
        _RName = RName
        _RSubName = RSubName
        _GridEx = aGridEx
    End Sub

    ''' <summary>
    ''' The report name is taken from the query definition's Description. aQD must not be Nothing,
    ''' because Description is read without a check.
    ''' </summary>
    Public Sub New(ByRef aGridEx As Janus.Windows.GridEX.GridEX, ByRef aQD As velvatix.BO.SQLBuilder.QD)
        _GridEx = aGridEx
        _QD = aQD
        _RName = aQD.Description
    End Sub

    ''' <summary>
    ''' Resolves the target path, builds the whole page in memory, writes it in one call, then
    ''' optionally opens it. Cancelling the dialog writes nothing. A failed write returns before any
    ''' launch.
    ''' </summary>
    Public Sub ExportToHTML(Optional ByVal OutputFile As String = Nothing, Optional ByVal LaunchBrowser As Boolean = True)
        ' Without a path, the user picks one. The filter and AddExtension settings make a typed
        ' name end in .htm.
        If IsNothing(OutputFile) Then
            Dim f As New SaveFileDialog
            With f
                .Filter = "Web Pages (*.htm; *.html)|*.htm;*.html"
                .DefaultExt = "htm"
                .AddExtension = True

                If .ShowDialog = DialogResult.OK Then
                    OutputFile = .FileName
                Else
                    Exit Sub
                End If
            End With
        End If

        Dim sb As New StringBuilder

        ' The layout mode decides only how data rows and column headers are laid out. Both
        ' builders share the same header, parameters section and footer.
        Select Case _GridEx.RootTable.CellLayoutMode
            Case Janus.Windows.GridEX.CellLayoutMode.DefaultLayout
                BuildColumnLayout(sb)
            Case Janus.Windows.GridEX.CellLayoutMode.CustomLayout
                BuildColumnSetLayout(_RName, _GridEx.RootTable, sb, _SelectionOnly, _headerHtml)
        End Select

        Try
            ' The False argument overwrites an existing file rather than appending to it. Any
            ' write error is shown as a message box and ends the export.
            My.Computer.FileSystem.WriteAllText(OutputFile, sb.ToString, False)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        ' The configured program is tried first. If that launch throws, the user is asked whether
        ' to use the registry default instead. Errors from that second attempt are shown and
        ' logged, not rethrown.
        If LaunchBrowser Then
            Try
                If Not String.IsNullOrEmpty(_Open_Html_With) Then
                    ' The file path is wrapped in quotes so a path containing spaces reaches the
                    ' program as one argument.
                    Shell(_Open_Html_With & " """ & OutputFile & """", AppWinStyle.MaximizedFocus)
                Else
                    Shell(GetLauncherPath("htmlfile") & " """ & OutputFile & """", AppWinStyle.MaximizedFocus)
                End If
            Catch ex As Exception
                If ConfirmDialog.Confirm("Cannot open file {0} with program {1}. Opening with default browser ?", OutputFile, _Open_Html_With) = DialogResult.OK Then
                    Try
                        Shell(GetLauncherPath("htmlfile") & " """ & OutputFile & """", AppWinStyle.MaximizedFocus)
                    Catch exx As Exception
                        ConfirmDialog.ShowError(exx)
                        TextLogger.Log(exx)
                    End Try
                End If
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Only the query-definition constructor provides a code. Otherwise the result is empty, so
    ''' {REPORT_CODE} is replaced by nothing.
    ''' </summary>
    Private Function ReportCode() As String
        If Not IsNothing(_QD) Then
            Return _QD.QdId
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Falls back in order: the explicit report name, then the root table's caption, then an empty
    ''' string. The result is used for the page title and {REPORT_NAME}.
    ''' </summary>
    Private Function ReportName() As String
        If Not String.IsNullOrEmpty(_RName) Then
            Return _RName
        ElseIf Not IsNothing(_GridEx) AndAlso Not IsNothing(_GridEx.RootTable) Then
            Return _GridEx.RootTable.Caption
        End If

        Return String.Empty
    End Function

    Private Function ReportSubName() As String
        Return _RSubName
    End Function

    ''' <summary>
    ''' Precedence is the _headerHtml field, then the query definition's HeaderText, then a built-in
    ''' skeleton. The skeleton opens HTML, HEAD with the title and BODY, then appends the
    ''' QuickReportHeader resource. Every branch goes through DecoratePresetParams, so tokens work
    ''' inside the resource too.
    ''' </summary>
    Private Function HeaderHTML() As String
        If Not String.IsNullOrEmpty(_headerHtml) Then
            Return DecoratePresetParams(_headerHtml)
        ElseIf Not IsNothing(_QD) AndAlso Not String.IsNullOrEmpty(_QD.HeaderText) Then
            Return DecoratePresetParams(_QD.HeaderText)
        Else
            Dim result As String = String.Empty

            result &= String.Format("<HTML>{0}{1}<HEAD>{0}", vbCrLf, vbTab)
            ' The report name is HTML-encoded so characters such as < or & in it cannot break the
            ' TITLE element.
            result &= String.Format("{2}{2}<TITLE>{0}</TITLE>{1}", HttpUtility.HtmlEncode(ReportName), vbCrLf, vbTab)
            result &= String.Format("{1}</HEAD>{0}{1}<BODY>{0}", vbCrLf, vbTab)
            result &= My.Resources.QuickReportHeader

            Return DecoratePresetParams(result)
        End If
    End Function

    ''' <summary>
    ''' Same precedence as HeaderHTML. The built-in footer adds a line break, then a small Arial
    ''' line in silver italics. That line shows the weekday name, the short date and the long time
    ''' at the moment of export.
    ''' </summary>
    Private Function FooterHTML() As String
        If Not String.IsNullOrEmpty(_footerHtml) Then
            Return DecoratePresetParams(_footerHtml)
        ElseIf Not IsNothing(_QD) AndAlso Not String.IsNullOrEmpty(_QD.FooterText) Then
            Return DecoratePresetParams(_QD.FooterText)
        Else
            Dim result As String = String.Empty

            result &= String.Format("{1}{1}<BR>{0}{1}{1}<FONT FACE=""ARIAL"" SIZE=""1"">", vbCrLf, vbTab)
            result &= String.Format("<i><span style='color:silver'> Exported on {0}, {1} at {2}</span></i>", Now.DayOfWeek, Now.ToShortDateString, Now.ToLongTimeString)

            Return DecoratePresetParams(result)
        End If
    End Function

    ''' <summary>
    ''' Replaces the known placeholders one by one, then strips every remaining brace. Example:
    ''' "{REPORT_NAME} - {FOO}" with report name "Sales" becomes "Sales - FOO". If any lookup
    ''' throws, the text is returned with only the replacements made so far, and its braces are left
    ''' in place.
    ''' </summary>
    Private Function DecoratePresetParams(ByVal originalText As String) As String
        Try
            ' Company name and address tokens come from one NAInfo record, looked up by the fixed
            ' code passed here.
            Dim naInfos As CYTERIA.BO.LA.NAInfo = CYTERIA.BO.LA.NAInfoList.GetNAInfo("0000000000")
            originalText = originalText.Replace("{MY_COMPANY_NAME}", naInfos.Address1)
            originalText = originalText.Replace("{MY_ADDR_2}", naInfos.Address2)
            originalText = originalText.Replace("{MY_ADDR_3}", naInfos.Address3)
            originalText = originalText.Replace("{MY_ADDR_4}", naInfos.Address4)
            originalText = originalText.Replace("{MY_ADDR_5}", naInfos.Address5)
            originalText = originalText.Replace("{MY_ADDR_6}", naInfos.Address6)

            originalText = originalText.Replace("{HOME_PAGE}", StrUtilities.Nz(naInfos.WebPage, "http://www.vendor.example"))

            ' Report-level tokens are filled from ReportName, ReportSubName and ReportCode, so
            ' they follow those methods' fallbacks.
            originalText = originalText.Replace("{REPORT_NAME}", ReportName())
            originalText = originalText.Replace("{SUB_NAME}", ReportSubName())
            originalText = originalText.Replace("{REPORT_CODE}", ReportCode())

            '' Inject selection criterias
            originalText = originalText.Replace("{DTB}", Context.velvatixContext.CurrentBECode)
            ' {DTB} was replaced before this line without touching {DTB_NAME}, because each match
            ' includes the closing brace.
            originalText = originalText.Replace("{DTB_NAME}", Context.velvatixContext.CurrentBusinessEntity.Description)
            originalText = originalText.Replace("{LDG}", Context.velvatixContext.CurrentLDG)
            originalText = originalText.Replace("{CP}", SmartPeriod.CurrentPeriod.Text)
            originalText = originalText.Replace("{USER}", Context.velvatixContext.CurrentUserCode)
            ' Today and Now are formatted with ToString, so the current culture decides how they
            ' look.
            originalText = originalText.Replace("{TODAY}", Today.ToString)
            originalText = originalText.Replace("{NOW}", Now.ToString)

            ' Any token not handled above survives as a bare word. Literal braces in a template,
            ' such as CSS rule blocks, are removed as well.
            originalText = originalText.Replace("{", String.Empty)
            originalText = originalText.Replace("}", String.Empty)
        Catch ex As Exception

        End Try

        Return originalText
    End Function


#Region "GridCellLayoutMode.DefaultLayout"
    ''' <summary>
    ''' Writes the page for the default layout, with one HTML column per visible grid column. Every
    ''' data row spans VisibleColumnCount + Groups.Count cells: one indentation cell per group
    ''' level, then the visible columns in screen order.
    ''' </summary>
    Private Sub BuildColumnLayout(ByRef HTMLStream As StringBuilder)
        Dim cel As Janus.Windows.GridEX.GridEXCell
        Dim col As Janus.Windows.GridEX.GridEXColumn
        Dim flagFirstColumn As Boolean
        Dim grp As Janus.Windows.GridEX.GridEXGroup
        Dim i, j As Integer
        Dim row As Janus.Windows.GridEX.GridEXRow
        Dim tbl As Janus.Windows.GridEX.GridEXTable = _GridEx.RootTable
        Dim VisibleColumnCount As Long = 0

        ' A column counts as visible when it is Visible and has a non-negative Position. The
        ' header and data loops use the same test, so the spans computed from this count match the
        ' cells actually written.
        For Each col In _GridEx.RootTable.Columns
            If Not IsNothing(col) AndAlso col.Visible And col.Position >= 0 Then
                VisibleColumnCount += 1
            End If
        Next

        ' The page is assembled in this order: header HTML, parameters table, data table, footer
        ' HTML, closing BODY and HTML tags.
        HTMLStream.Append(HeaderHTML)

        WriteParametersSection(HTMLStream)

        'process column tbl
        HTMLStream.Append(String.Format("{2}{2}<TABLE CELLSPACING=0 CELLPADDING=2 BORDER=1PX BORDERCOLOR={0} STYLE=""BORDER-COLLAPSE: COLLAPSE;"">{1}", ExtractColorString(tbl.GridEX.GridLineColor), vbCrLf, vbTab))


        ' Column headers are written only when the grid shows them. The first visible header cell
        ' is widened across the group indentation columns, so no separate indent cells are needed
        ' in this row.
        If tbl.GridEX.ColumnHeaders Then
            HTMLStream.Append(OpenRow)
            flagFirstColumn = True

            ' Columns are walked by position rather than collection order, so the HTML order
            ' matches the on-screen order. Positions that return Nothing are skipped.
            For i = 0 To tbl.Columns.Count - 1
                col = tbl.Columns.GetColumnInPosition(i)
                If Not IsNothing(col) AndAlso col.Visible And col.Position >= 0 Then
                    HTMLStream.Append(GetHeaderStyle(col, flagFirstColumn).HTMLOutput)
                    flagFirstColumn = False
                End If
            Next

            HTMLStream.Append(CloseRow)
            ' A 2-pixel white spacer row spans the whole table. Example: 5 visible columns and 2
            ' groups give COLSPAN=7.
            HTMLStream.Append(String.Format("{2}{2}{2}<TR>{1}{2}{2}{2}{2}<TD COLSPAN={0} HEIGHT=2 BGCOLOR=#FFFFFF></TD>{1}{2}{2}{2}</TR>{1}", VisibleColumnCount + tbl.Groups.Count, vbCrLf, vbTab))
        End If

        ' Walks the grid's row list, in which group headers, records, group footers and total rows
        ' appear as separate rows. Rows whose table key is not the root table's are ignored.
        For i = 0 To tbl.GridEX.RowCount - 1
            row = tbl.GridEX.GetRow(i)
            If _SelectionOnly AndAlso Not row.Selected Then Continue For

            If row.Table.Key = tbl.Key Then
                Select Case row.RowType
                    ' Group header layout: one blank indent cell for each outer group, then this
                    ' group's own indent cell with a right border. A caption cell fills the rest
                    ' of the width.
                    Case Janus.Windows.GridEX.RowType.GroupHeader
                        HTMLStream.Append(OpenRow)

                        For Each grp In row.Table.Groups
                            If grp.Index < row.Group.Index Then HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", True, False).HTMLOutput)
                        Next

                        HTMLStream.Append(GetGroupStyle(row.Group, "&nbsp;", True, True).HTMLOutput)
                        ' The caption spans the deeper group levels plus all visible columns.
                        ' Example: 3 groups, this group at index 1 and 4 visible columns give 1
                        ' outer indent + 1 own indent + a caption spanning 3-1-1+4 = 5, for 7
                        ' cells of width in total.
                        HTMLStream.Append(GetGroupStyle(row.Group, HttpUtility.HtmlEncode(row.Group.HeaderCaption & ": " & row.GroupCaption), False, False, row.Table.Groups.Count - row.Group.Index - 1 + VisibleColumnCount).HTMLOutput)
                        HTMLStream.Append(CloseRow)
                    ' A record row starts with one bottom-bordered blank cell per group level,
                    ' then one cell per visible column in position order.
                    Case Janus.Windows.GridEX.RowType.Record
                        HTMLStream.Append(OpenRow)

                        For Each grp In row.Table.Groups
                            HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", True).HTMLOutput)
                        Next

                        For j = 0 To row.Table.Columns.Count - 1
                            cel = row.Cells.Item(row.Table.Columns.GetColumnInPosition(j))
                            If Not IsNothing(cel) AndAlso cel.Column.Visible And cel.Column.Position >= 0 Then HTMLStream.Append(GetRecordStyle(cel).HTMLOutput)
                        Next

                        HTMLStream.Append(CloseRow)

                        ' A visible preview line becomes an extra row: the same indent cells, then
                        ' one cell spanning all visible columns.
                        If row.PreviewRowVisible Then
                            HTMLStream.Append(OpenRow)

                            For Each grp In row.Table.Groups
                                HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", True).HTMLOutput)
                            Next


                            HTMLStream.Append(GetPreviewRowStyle(row, VisibleColumnCount).HTMLOutput)
                            HTMLStream.Append(CloseRow)
                        End If
                    ' In a group footer, groups up to and including this one get indent cells;
                    ' only outer groups get a bottom border. Deeper levels are filled with blank
                    ' total-styled cells. The first cell is passed only for its styling, and
                    ' NoData keeps its text out.
                    Case Janus.Windows.GridEX.RowType.GroupFooter
                        HTMLStream.Append(OpenRow)

                        For Each grp In row.Table.Groups
                            If grp.Index <= row.Group.Index Then
                                HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", (grp.Index < row.Group.Index)).HTMLOutput)
                            Else
                                HTMLStream.Append(GetGroupTotalStyle(row.Cells(0), True).HTMLOutput)
                            End If
                        Next

                        For j = 0 To row.Table.Columns.Count - 1
                            cel = row.Cells.Item(row.Table.Columns.GetColumnInPosition(j))
                            If Not IsNothing(cel) AndAlso cel.Column.Visible And cel.Column.Position >= 0 Then HTMLStream.Append(GetGroupTotalStyle(cel).HTMLOutput)
                        Next

                        HTMLStream.Append(CloseRow)
                    ' The grand total is preceded by a 4-pixel gray bar across the full width. The
                    ' first total cell then takes the group colspan in place of indent cells.
                    Case Janus.Windows.GridEX.RowType.TotalRow
                        HTMLStream.Append(String.Format("{2}{2}{2}<TR>{1}{2}{2}{2}{2}<TD COLSPAN={0} HEIGHT=4 BGCOLOR=#C0C0C0></TD>{1}{2}{2}{2}</TR>{1}", VisibleColumnCount + row.Table.Groups.Count, vbCrLf, vbTab))

                        HTMLStream.Append(OpenRow)
                        flagFirstColumn = True

                        For j = 0 To row.Table.Columns.Count - 1
                            cel = row.Cells.Item(row.Table.Columns.GetColumnInPosition(j))
                            If Not IsNothing(cel) AndAlso cel.Column.Visible And cel.Column.Position >= 0 Then
                                HTMLStream.Append(GetTotalStyle(cel, flagFirstColumn).HTMLOutput)
                                flagFirstColumn = False
                            End If
                        Next

                        HTMLStream.Append(CloseRow)
                End Select
            End If
        Next i

        ' The data table is closed before the footer, so footer HTML is placed after the table
        ' inside BODY.
        HTMLStream.Append(vbTab & vbTab & "</TABLE>" & vbCrLf)

        HTMLStream.Append(FooterHTML)
        HTMLStream.Append(String.Format("{0}{1}</BODY>{0}</HTML>", vbCrLf, vbTab))
    End Sub

    ''' <summary>
    ''' Writes a three-column table of the query definition's filters. It is written only when a
    ''' definition with at least one filter exists and the grid has a root table. The empty branches
    ''' act as guards that write nothing.
    ''' </summary>
    Private Sub WriteParametersSection(ByRef HTMLStream As StringBuilder)
        If _QD Is Nothing OrElse _QD.Filters Is Nothing OrElse _QD.Filters.Count = 0 Then

        ElseIf _GridEx Is Nothing OrElse _GridEx.RootTable Is Nothing Then

        Else
            Dim tbl As Janus.Windows.GridEX.GridEXTable = _GridEx.RootTable
            Dim col As velvatix.BO.SQLBuilder.QDFields = _QD.Filters

            HTMLStream.Append(String.Format("{2}{2}<TABLE CELLSPACING=0 CELLPADDING=2 BORDER=1PX BORDERCOLOR={0} STYLE=""BORDER-COLLAPSE: COLLAPSE;"">{1}", ExtractColorString(tbl.GridEX.GridLineColor), vbCrLf, vbTab))

            HTMLStream.Append(OpenRow)
            ' The three header labels are localized with SatResourceProxy.ResStr and styled like
            ' grid column headers.
            HTMLStream.Append(GetParametersStyle(SatResourceProxy.ResStr("Parameters"), tbl).HTMLOutput)
            HTMLStream.Append(GetParametersStyle(SatResourceProxy.ResStr("FROM"), tbl).HTMLOutput)
            HTMLStream.Append(GetParametersStyle(SatResourceProxy.ResStr("TO"), tbl).HTMLOutput)

            HTMLStream.Append(CloseRow)
            ' The spacer spans 3, the fixed column count of this table.
            HTMLStream.Append(String.Format("{2}{2}{2}<TR>{1}{2}{2}{2}{2}<TD COLSPAN={0} HEIGHT=2 BGCOLOR=#FFFFFF></TD>{1}{2}{2}{2}</TR>{1}", 3, vbCrLf, vbTab))

            HTMLStream.Append(OpenRow)
            ' The first data row pairs the localized DB label with the current business-entity
            ' code from the context.
            HTMLStream.Append(GetParametersValueStyle(SatResourceProxy.ResStr("DB"), tbl).HTMLOutput)
            HTMLStream.Append(GetParametersValueStyle(Context.velvatixContext.CurrentBECode, tbl).HTMLOutput)
            HTMLStream.Append(CloseRow)


            ' Each filter becomes one row holding its code and its from and to values. All three
            ' pass through ResStr, like the labels.
            For Each f As velvatix.BO.SQLBuilder.Field In col
                HTMLStream.Append(OpenRow)
                HTMLStream.Append(GetParametersValueStyle(SatResourceProxy.ResStr(f.MyCode), tbl).HTMLOutput)
                HTMLStream.Append(GetParametersValueStyle(SatResourceProxy.ResStr(f.FilterFrom), tbl).HTMLOutput)
                HTMLStream.Append(GetParametersValueStyle(SatResourceProxy.ResStr(f.FilterTo), tbl).HTMLOutput)
                HTMLStream.Append(CloseRow)
            Next

            HTMLStream.Append(vbTab & vbTab & "</TABLE>" & vbCrLf)
            ' The line break separates the parameters table from the data table written next.
            HTMLStream.Append(vbTab & vbTab & "<br/>" & vbCrLf)
        End If
    End Sub
#End Region

#Region "GridCellLayoutMode.CustomLayout"
    ''' <summary>
    ''' Writes the page for the custom layout. Here columns sit in column sets, each a grid of
    ''' ColumnSetRowCount lines by ColumnCount slots, and one column may cover several slots. Each
    ''' grid record becomes ColumnSetRowCount HTML rows, and the columns' ROWSPAN and COLSPAN
    ''' rebuild the arrangement.
    ''' </summary>
    Private Sub BuildColumnSetLayout(ByVal ReportName As String, ByRef tbl As Janus.Windows.GridEX.GridEXTable, ByRef HTMLStream As StringBuilder, Optional ByVal SelectionOnly As Boolean = False, Optional ByVal HTMLHeader As String = "")
        Dim cel As Janus.Windows.GridEX.GridEXCell
        Dim col As Janus.Windows.GridEX.GridEXColumn
        Dim colSet As Janus.Windows.GridEX.GridEXColumnSet = Nothing
        Dim flagFirstColumnSet As Boolean
        Dim grp As Janus.Windows.GridEX.GridEXGroup
        Dim i, j As Integer
        Dim row As Janus.Windows.GridEX.GridEXRow
        Dim VisibleColumnCount As Long = 0

        ' The total HTML width is the slot count summed over visible sets. Example: visible sets
        ' of 3 and 2 slots give 5, plus one indentation cell per group in each row.
        For Each colSet In tbl.ColumnSets
            If Not IsNothing(colSet) AndAlso colSet.Visible And colSet.Position >= 0 Then
                VisibleColumnCount += colSet.ColumnCount
            End If
        Next

        HTMLStream.Append(HeaderHTML)

        WriteParametersSection(HTMLStream)

        'process column tbl
        HTMLStream.Append(String.Format("{2}{2}<TABLE CELLSPACING=0 CELLPADDING=2 BORDER=1PX BORDERCOLOR={0} STYLE=""BORDER-COLLAPSE: COLLAPSE;"">{1}", ExtractColorString(tbl.GridEX.GridLineColor), vbCrLf, vbTab))

        ' The header has one row of set captions, each spanning its ColumnCount, then one row per
        ' set line holding the column captions.
        If tbl.GridEX.ColumnHeaders Then
            flagFirstColumnSet = True
            HTMLStream.Append(OpenRow)

            For i = 0 To tbl.ColumnSets.Count - 1
                colSet = tbl.ColumnSets.GetColumnSetInPosition(i)
                If Not IsNothing(colSet) AndAlso colSet.Visible And colSet.Position >= 0 Then
                    HTMLStream.Append(GetColumnSetHeaderStyle(colSet, flagFirstColumnSet).HTMLOutput)
                    flagFirstColumnSet = False
                End If
            Next


            HTMLStream.Append(CloseRow)

            For j = 0 To tbl.ColumnSetRowCount - 1
                flagFirstColumnSet = True

                HTMLStream.Append(OpenRow)
                For i = 0 To tbl.ColumnSets.Count - 1
                    colSet = tbl.ColumnSets.GetColumnSetInPosition(i)
                    If Not IsNothing(colSet) AndAlso colSet.Visible And colSet.Position >= 0 Then

                        For k As Integer = 0 To colSet.ColumnCount - 1
                            col = colSet.item(j, k)

                            ' A column is written only at its top-left slot: not the same column
                            ' as the slot to its left, nor as the slot above. Example: a column
                            ' filling slots (0,0), (0,1), (1,0) and (1,1) is written once at
                            ' (0,0); its spans cover the other three.
                            If k = 0 OrElse col IsNot colSet.item(j, k - 1) Then
                                If j = 0 OrElse col IsNot colSet.Item(j - 1, k) Then
                                    HTMLStream.Append(GetHeaderStyle(col, flagFirstColumnSet).HTMLOutput)
                                    flagFirstColumnSet = False
                                End If
                            End If
                        Next
                    End If
                Next
                HTMLStream.Append(CloseRow)
            Next

            HTMLStream.Append(String.Format("{2}{2}{2}<TR>{1}{2}{2}{2}{2}<TD COLSPAN={0} HEIGHT=2 BGCOLOR=#FFFFFF></TD>{1}{2}{2}{2}</TR>{1}", VisibleColumnCount + tbl.Groups.Count, vbCrLf, vbTab))
        End If

        ' Keeps every row when SelectionOnly is false, and only selected rows when it is true.
        For i = 0 To tbl.GridEX.RowCount - 1
            row = tbl.GridEX.GetRow(i)
            If Not SelectionOnly Or (SelectionOnly And row.Selected) Then
                If row.Table.Key = tbl.Key Then
                    Select Case row.RowType
                        Case Janus.Windows.GridEX.RowType.GroupHeader
                            HTMLStream.Append(OpenRow)

                            For Each grp In row.Table.Groups
                                If grp.Index < row.Group.Index Then HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", True, False).HTMLOutput)
                            Next

                            HTMLStream.Append(GetGroupStyle(row.Group, "&nbsp;", True, True).HTMLOutput)
                            HTMLStream.Append(GetGroupStyle(row.Group, HttpUtility.HtmlEncode(row.Group.HeaderCaption & ": " & row.GroupCaption), False, False, row.Table.Groups.Count - row.Group.Index - 1 + VisibleColumnCount).HTMLOutput)
                            HTMLStream.Append(CloseRow)
                        Case Janus.Windows.GridEX.RowType.Record
                            ' The line count is read through colSet, which still holds the set
                            ' left by an earlier loop.
                            For j = 0 To colSet.Table.ColumnSetRowCount - 1
                                HTMLStream.Append(OpenRow)

                                For Each grp In row.Table.Groups
                                    HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", True).HTMLOutput)
                                Next

                                ' Sets are walked by position. Each pass writes only the columns
                                ' that start on line j, using the same top-left slot rule as the
                                ' header.
                                For k As Integer = 0 To row.Table.ColumnSets.Count - 1
                                    colSet = row.Table.ColumnSets.GetColumnSetInPosition(k)
                                    If Not IsNothing(colSet) AndAlso colSet.Visible And colSet.Position >= 0 Then

                                        For l As Integer = 0 To colSet.ColumnCount - 1
                                            col = colSet.item(j, l)
                                            ' Empty slots hold Nothing and produce no cell, so the
                                            ' spans of neighbouring columns must cover them.
                                            If Not IsNothing(col) Then
                                                cel = row.Cells.Item(col)

                                                If l = 0 OrElse col IsNot colSet.Item(j, l - 1) Then
                                                    If j = 0 OrElse col IsNot colSet.Item(j - 1, l) Then
                                                        HTMLStream.Append(GetRecordStyle(cel).HTMLOutput)
                                                    End If
                                                End If
                                            End If

                                        Next
                                    End If
                                Next

                                HTMLStream.Append(CloseRow)
                            Next

                            If row.PreviewRowVisible Then
                                HTMLStream.Append(OpenRow)

                                For Each grp In row.Table.Groups
                                    HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", True).HTMLOutput)
                                Next


                                HTMLStream.Append(GetPreviewRowStyle(row, VisibleColumnCount).HTMLOutput)
                                HTMLStream.Append(CloseRow)
                            End If
                        ' A group footer also spans every set line. Indent cells for outer groups,
                        ' and for all lines but the last, get a bottom edge drawn in their own
                        ' background color. Deeper levels get blank total cells with the same
                        ' bottom-edge rule.
                        Case Janus.Windows.GridEX.RowType.GroupFooter
                            For j = 0 To colSet.Table.ColumnSetRowCount - 1
                                HTMLStream.Append(OpenRow)

                                For Each grp In row.Table.Groups
                                    If grp.Index <= row.Group.Index Then
                                        HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", grp.Index < row.Group.Index Or j < row.Table.ColumnSetRowCount - 1).HTMLOutput)
                                    Else
                                        HTMLStream.Append(GetGroupTotalStyle(row.Cells.Item(0), True, (j < row.Table.ColumnSetRowCount - 1)).HTMLOutput)
                                    End If
                                Next

                                For k As Integer = 0 To row.Table.ColumnSets.Count - 1
                                    colSet = row.Table.ColumnSets.GetColumnSetInPosition(k)
                                    If Not IsNothing(colSet) AndAlso colSet.Visible And colSet.Position >= 0 Then

                                        For l As Integer = 0 To colSet.ColumnCount - 1
                                            col = colSet.item(j, l)
                                            If Not IsNothing(col) Then cel = row.Cells.Item(col)


                                            If Not IsNothing(col) AndAlso (l = 0 OrElse col IsNot colSet.Item(j, l - 1)) Then
                                                If j = 0 OrElse col IsNot colSet.Item(j - 1, l) Then
                                                    HTMLStream.Append(GetGroupTotalStyle(cel, False, col.ColumnSetRow + col.RowSpan < col.Table.ColumnSetRowCount).HTMLOutput)
                                                End If
                                            End If

                                        Next
                                    End If
                                Next

                                HTMLStream.Append(CloseRow)
                            Next
                        ' Totals follow the gray bar, one HTML row per set line. The first cell
                        ' written on each line takes the extra group colspan.
                        Case Janus.Windows.GridEX.RowType.TotalRow
                            HTMLStream.Append(String.Format("{2}{2}{2}<TR>{1}{2}{2}{2}{2}<TD COLSPAN={0} HEIGHT=4 BGCOLOR=#C0C0C0></TD>{1}{2}{2}{2}</TR>{1}", VisibleColumnCount + row.Table.Groups.Count, vbCrLf, vbTab))

                            For j = 0 To colSet.Table.ColumnSetRowCount - 1
                                flagFirstColumnSet = True

                                HTMLStream.Append(OpenRow)
                                For k As Integer = 0 To row.Table.ColumnSets.Count - 1
                                    colSet = row.Table.ColumnSets.GetColumnSetInPosition(k)
                                    If Not IsNothing(colSet) AndAlso colSet.Visible And colSet.Position >= 0 Then

                                        For l As Integer = 0 To colSet.ColumnCount - 1
                                            col = colSet.item(j, l)
                                            If Not IsNothing(col) Then cel = row.Cells.Item(col)

                                            If Not IsNothing(col) AndAlso (l = 0 OrElse col IsNot colSet.Item(j, l - 1)) Then
                                                If j = 0 OrElse col IsNot colSet.Item(j - 1, l) Then
                                                    HTMLStream.Append(GetTotalStyle(cel, flagFirstColumnSet).HTMLOutput)
                                                    flagFirstColumnSet = False
                                                End If
                                            End If

                                        Next
                                    End If
                                Next
                                HTMLStream.Append(CloseRow)
                            Next
                    End Select
                End If
            End If
        Next

        ' The data table is closed, then the footer and the closing BODY and HTML tags follow, as
        ' in the default layout.
        HTMLStream.Append(vbTab & vbTab & "</TABLE>" & vbCrLf)

        HTMLStream.Append(FooterHTML)
        HTMLStream.Append(String.Format("{0}{1}</BODY>{0}</HTML>", vbCrLf, vbTab))
    End Sub
#End Region

    ''' <summary>
    ''' Converts a color to #RRGGBB and drops alpha. An ARGB value of 0, which Color.Empty gives,
    ''' maps to white. Example: R=10, G=200, B=3 give Hex values "A", "C8", "3", padded to
    ''' "#0AC803".
    ''' </summary>
    Private Shared Function ExtractColorString(ByVal c As System.Drawing.Color) As String
        If c.ToArgb = "0" Then Return "#FFFFFF" Else Return "#" & Hex(c.R).ToString.PadLeft(2, "0") & Hex(c.G).ToString.PadLeft(2, "0") & Hex(c.B).ToString.PadLeft(2, "0")
    End Function

    ''' <summary>
    ''' Builds the caption cell of one column set. Its style merges the grid header style, the table
    ''' header style and the set's own header style, later ones winning.
    ''' </summary>
    Private Shared Function GetColumnSetHeaderStyle(ByRef cs As Janus.Windows.GridEX.GridEXColumnSet, Optional ByVal FirstColumnSet As Boolean = False) As TableCell
        Dim result As New TableCell(HttpUtility.HtmlEncode(cs.Caption))

        Dim tblFormatStyle As Janus.Windows.GridEX.GridEXFormatStyle

        tblFormatStyle = ExtractStyle(cs.Table.GridEX, result, False, cs.Table.GridEX.HeaderFormatStyle, cs.Table.HeaderFormatStyle, cs.HeaderStyle)


        Select Case cs.HeaderAlignment
            Case Janus.Windows.GridEX.TextAlignment.Center
                result.Align = "CENTER"

            Case Janus.Windows.GridEX.TextAlignment.Far
                ' Alignment is mirrored for right-to-left grids: Far means right in left-to-right
                ' and left in right-to-left. Default is treated like Near.
                result.Align = IIf(cs.Table.GridEX.RightToLeft, "LEFT", "RIGHT")

            Case Janus.Windows.GridEX.TextAlignment.Near
                result.Align = IIf(cs.Table.GridEX.RightToLeft, "RIGHT", "LEFT")

            Case Janus.Windows.GridEX.TextAlignment.Default, Janus.Windows.GridEX.TextAlignment.Default Or Janus.Windows.GridEX.TextAlignment.Empty
                result.Align = IIf(cs.Table.GridEX.RightToLeft, "RIGHT", "LEFT")
        End Select


        With result
            ' The first visible set also spans the group indentation columns. Example: 3 slots and
            ' 2 groups give COLSPAN=5.
            .ColSpan = cs.ColumnCount + IIf(FirstColumnSet, cs.Table.Groups.Count, 0)
            .NoWrap = False
            ' A RowHeight of -1 is replaced by 15 before multiplying by HeaderLines. Example: -1
            ' with 2 header lines gives HEIGHT=30.
            .Height = IIf(cs.Table.RowHeight = -1, 15, cs.Table.RowHeight) * cs.Table.HeaderLines
        End With

        Return result
    End Function

    ''' <summary>
    ''' Header-styled, left-aligned cell for the parameters table. Without a table it returns an
    ''' empty cell with no styling.
    ''' </summary>
    Private Shared Function GetParametersStyle(ByVal Content As String, ByVal tbl As Janus.Windows.GridEX.GridEXTable) As TableCell
        If tbl Is Nothing Then Return New TableCell("")
        Dim result As New TableCell(HttpUtility.HtmlEncode(Content))

        Dim tblFormatStyle As Janus.Windows.GridEX.GridEXFormatStyle

        tblFormatStyle = ExtractStyle(tbl.GridEX, result, False, tbl.GridEX.HeaderFormatStyle, tbl.HeaderFormatStyle)

        result.Align = "LEFT"

        With result
            .ColSpan = 1
            .RowSpan = 1
            .NoWrap = False
        End With

        Return result
    End Function

    ''' <summary>
    ''' Data-styled cell for the parameters table, using only the grid's row format style. It is
    ''' always left-aligned with single spans.
    ''' </summary>
    Private Shared Function GetParametersValueStyle(ByVal Content As String, ByVal tbl As Janus.Windows.GridEX.GridEXTable) As TableCell
        If tbl Is Nothing Then Return New TableCell("")
        Dim result As New TableCell(HttpUtility.HtmlEncode(Content))

        Dim tblFormatStyle As Janus.Windows.GridEX.GridEXFormatStyle

        tblFormatStyle = ExtractStyle(tbl.GridEX, result, False, tbl.GridEX.RowFormatStyle)

        result.Align = "LEFT"

        With result
            .ColSpan = 1
            .RowSpan = 1
            .NoWrap = False
        End With

        Return result
    End Function

    ''' <summary>
    ''' Builds a column header cell. The style merges the grid, table and column header styles, and
    ''' alignment follows the same right-to-left mirroring as the other cells.
    ''' </summary>
    Private Shared Function GetHeaderStyle(ByRef col As Janus.Windows.GridEX.GridEXColumn, Optional ByVal FirstColumn As Boolean = False) As TableCell
        If col Is Nothing Then Return New TableCell("")
        Dim result As New TableCell(HttpUtility.HtmlEncode(col.Caption))

        Dim tblFormatStyle As Janus.Windows.GridEX.GridEXFormatStyle
        tblFormatStyle = ExtractStyle(col.GridEX, result, False, col.GridEX.HeaderFormatStyle, col.Table.HeaderFormatStyle, col.HeaderStyle)

        Select Case col.HeaderAlignment
            Case Janus.Windows.GridEX.TextAlignment.Center
                result.Align = "CENTER"

            Case Janus.Windows.GridEX.TextAlignment.Far
                result.Align = IIf(col.GridEX.RightToLeft, "LEFT", "RIGHT")

            Case Janus.Windows.GridEX.TextAlignment.Near
                result.Align = IIf(col.GridEX.RightToLeft, "RIGHT", "LEFT")

            Case Janus.Windows.GridEX.TextAlignment.Default, Janus.Windows.GridEX.TextAlignment.Default Or Janus.Windows.GridEX.TextAlignment.Empty
                result.Align = IIf(col.GridEX.RightToLeft, "RIGHT", "LEFT")
        End Select

        With result
            ' The first header cell absorbs the group indentation. Example: ColSpan -1, Width 100
            ' and 2 groups give COLSPAN=3 and WIDTH=140, which is 20 per group level.
            .ColSpan = IIf(col.ColSpan = -1, 1, col.ColSpan) + IIf(FirstColumn, col.Table.Groups.Count, 0)
            .RowSpan = IIf(col.RowSpan = -1, 1, col.RowSpan)
            .NoWrap = False
            .Width = IIf(FirstColumn, col.Width + 20 * col.Table.Groups.Count, col.Width)
            .Height = IIf(col.Table.RowHeight = -1, 15, col.Table.RowHeight) * col.Table.HeaderLines
        End With

        Return result
    End Function

    ''' <summary>
    ''' Builds a data cell from the cell's display text. Styles merge in this order, later non-empty
    ''' properties winning: grid row style, table row style, matching format condition, column cell
    ''' style, then the cell's own style. The background defaults to white.
    ''' </summary>
    Private Shared Function GetRecordStyle(ByRef cell As Janus.Windows.GridEX.GridEXCell) As TableCell
        Dim result As New TableCell(HtmlText(cell.Text))

        Dim tdFormatStyle As Janus.Windows.GridEX.GridEXFormatStyle

        tdFormatStyle = ExtractStyle(cell.Row.GridEX, result, True, cell.Row.GridEX.RowFormatStyle, cell.Row.Table.RowFormatStyle, GetConditionFormatStyle(cell), cell.Column.CellStyle, cell.FormatStyle)


        Select Case cell.Column.TextAlignment
            Case Janus.Windows.GridEX.TextAlignment.Center
                result.Align = "CENTER"

            Case Janus.Windows.GridEX.TextAlignment.Far
                result.Align = IIf(cell.Row.GridEX.RightToLeft, "LEFT", "RIGHT")

            Case Janus.Windows.GridEX.TextAlignment.Near
                result.Align = IIf(cell.Row.GridEX.RightToLeft, "RIGHT", "LEFT")

            Case Janus.Windows.GridEX.TextAlignment.Default, Janus.Windows.GridEX.TextAlignment.Default Or Janus.Windows.GridEX.TextAlignment.Empty
                result.Align = IIf(cell.Row.GridEX.RightToLeft, "RIGHT", "LEFT")
        End Select

        With result
            If cell.Row.Table.RowHeight > -1 Then .Height = cell.Row.Table.RowHeight
            .NoWrap = Not cell.Column.WordWrap
            ' The column spans are plain numbers, never null, so NVL passes them through. A -1
            ' reaches the TableCell and HTMLOutput leaves it out.
            .ColSpan = NVL(cell.Column.ColSpan, 1)
            .RowSpan = NVL(cell.Column.RowSpan, 1)

            ' When the row shows a preview line and the table's layout mode equals 0, the bottom
            ' edge is drawn in the cell's own background color.
            If cell.Row.PreviewRowVisible And cell.Row.Table.CellLayoutMode = 0 Then
                .Style.Add("BORDER-BOTTOM", ExtractColorString(tdFormatStyle.BackColor) & " 1px solid")
            End If
        End With

        Return result
    End Function

    ''' <summary>
    ''' Builds the preview cell spanning the visible columns. The condition style is applied first,
    ''' and the grid and table preview styles then override any property they set.
    ''' </summary>
    Private Shared Function GetPreviewRowStyle(ByRef row As Janus.Windows.GridEX.GridEXRow, Optional ByVal VisibleColumnCount As Integer = 1) As TableCell
        Dim result As New TableCell(HtmlText(row.PreviewRowText))

        Dim tdFormatStyle As Janus.Windows.GridEX.GridEXFormatStyle

        tdFormatStyle = ExtractStyle(row.GridEX, result, True, GetConditionFormatStyle(row.Cells.Item(0), True), row.GridEX.PreviewRowFormatStyle, row.Table.PreviewRowFormatStyle)

        With result
            If row.Table.RowHeight > -1 Then .Height = row.Table.RowHeight
            .ColSpan = VisibleColumnCount
            .NoWrap = False
        End With

        Return result
    End Function

    ''' <summary>
    ''' Builds a group indent or caption cell, styled from the grid and table group-row styles and
    ''' the grouped column's group-row style. It never wraps.
    ''' </summary>
    Private Shared Function GetGroupStyle(ByRef grp As Janus.Windows.GridEX.GridEXGroup, ByVal InnerText As String, Optional ByVal BorderBottom As Boolean = False, Optional ByVal BorderRight As Boolean = False, Optional ByVal ColSpan As Integer = 1) As TableCell
        Dim result As New TableCell(InnerText)

        Dim fs As Janus.Windows.GridEX.GridEXFormatStyle
        fs = ExtractStyle(grp.Table.GridEX, result, False, grp.Table.GridEX.GroupRowFormatStyle, grp.Table.GroupRowFormatStyle, grp.Column.GroupRowStyle)

        With result
            .ColSpan = ColSpan
            If grp.Table.RowHeight > -1 Then .Height = grp.Table.RowHeight
            .NoWrap = True

            ' The optional bottom and right edges use the cell's own resolved background color.
            ' Drawing the border in the background color hides the grid line there, so
            ' neighbouring indent cells read as one band.
            If BorderBottom Then
                result.Style.Add("BORDER-BOTTOM", ExtractColorString(fs.BackColor) & " 1px solid")
            End If

            If BorderRight Then
                result.Style.Add("BORDER-RIGHT", ExtractColorString(fs.BackColor) & " 1px solid")
            End If
        End With


        Return result
    End Function

    ''' <summary>
    ''' Builds a group-footer cell. With NoData it shows "&amp;nbsp;" and never reads the cell's
    ''' text. A right edge in the background color is always added; the bottom edge is optional.
    ''' </summary>
    Private Shared Function GetGroupTotalStyle(ByRef cell As Janus.Windows.GridEX.GridEXCell, Optional ByVal NoData As Boolean = False, Optional ByVal BorderBottom As Boolean = False) As TableCell
        Dim result As New TableCell(IIf(NoData, "&nbsp;", HtmlText(cell.Text)))

        Dim fs As Janus.Windows.GridEX.GridEXFormatStyle
        fs = ExtractStyle(cell.Row.GridEX, result, False, cell.Row.GridEX.GroupTotalRowFormatStyle, cell.Row.Table.GroupTotalRowFormatStyle, cell.Row.Group.Column.GroupRowStyle)

        Select Case cell.Column.TextAlignment
            Case Janus.Windows.GridEX.TextAlignment.Center
                result.Align = "CENTER"

            Case Janus.Windows.GridEX.TextAlignment.Far
                result.Align = IIf(cell.Row.GridEX.RightToLeft, "LEFT", "RIGHT")

            Case Janus.Windows.GridEX.TextAlignment.Near
                result.Align = IIf(cell.Row.GridEX.RightToLeft, "RIGHT", "LEFT")

            Case Janus.Windows.GridEX.TextAlignment.Default, Janus.Windows.GridEX.TextAlignment.Default Or Janus.Windows.GridEX.TextAlignment.Empty
                result.Align = IIf(cell.Row.GridEX.RightToLeft, "RIGHT", "LEFT")
        End Select

        With result
            If cell.Row.Table.RowHeight > -1 Then .Height = cell.Row.Table.RowHeight
            .NoWrap = Not cell.Column.WordWrap
            .ColSpan = NVL(cell.Column.ColSpan, 1)
            .RowSpan = NVL(cell.Column.RowSpan, 1)
            result.Style.Add("BORDER-RIGHT", ExtractColorString(fs.BackColor) & " 1px solid")
            If BorderBottom Then
                result.Style.Add("BORDER-BOTTOM", ExtractColorString(fs.BackColor) & " 1px solid")
            End If
        End With

        Return result
    End Function

    ''' <summary>
    ''' Builds a grand-total cell. The grid's group-total style is merged last, so it overrides the
    ''' total-row styles wherever it sets a property.
    ''' </summary>
    Private Shared Function GetTotalStyle(ByRef cell As Janus.Windows.GridEX.GridEXCell, Optional ByVal FirstColumn As Boolean = False) As TableCell
        Dim result As New TableCell(HtmlText(cell.Text))

        Dim fs As Janus.Windows.GridEX.GridEXFormatStyle
        fs = ExtractStyle(cell.Row.GridEX, result, True, cell.Row.GridEX.TotalRowFormatStyle, cell.Row.Table.TotalRowFormatStyle, cell.Row.GridEX.GroupTotalRowFormatStyle)

        Select Case cell.Column.TextAlignment
            Case Janus.Windows.GridEX.TextAlignment.Center
                result.Align = "CENTER"

            Case Janus.Windows.GridEX.TextAlignment.Far
                result.Align = IIf(cell.Row.GridEX.RightToLeft, "LEFT", "RIGHT")

            Case Janus.Windows.GridEX.TextAlignment.Near
                result.Align = IIf(cell.Row.GridEX.RightToLeft, "RIGHT", "LEFT")

            Case Janus.Windows.GridEX.TextAlignment.Default, Janus.Windows.GridEX.TextAlignment.Default Or Janus.Windows.GridEX.TextAlignment.Empty
                result.Align = IIf(cell.Row.GridEX.RightToLeft, "RIGHT", "LEFT")
        End Select

        With result
            If cell.Row.Table.RowHeight > -1 Then .Height = cell.Row.Table.RowHeight
            ' Same span rule as GetHeaderStyle: -1 counts as 1, and the first cell adds one span
            ' per group level.
            .ColSpan = IIf(cell.Column.ColSpan = -1, 1, cell.Column.ColSpan) + IIf(FirstColumn, cell.Column.Table.Groups.Count, 0)
            .RowSpan = IIf(cell.Column.RowSpan = -1, 1, cell.Column.RowSpan)
            .NoWrap = Not cell.Column.WordWrap
        End With

        Return result
    End Function

    ''' <summary>
    ''' Merges the given styles in order into a new style. A property is copied only when the source
    ''' sets it: non-zero ARGB, non-empty font name, a TriState other than Empty, a positive size,
    ''' or a non-Nothing Font. Unset properties then get defaults. The merged style is written onto
    ''' tc as BGCOLOR plus CSS and returned, so callers can reuse its BackColor for borders.
    ''' </summary>
    Private Shared Function ExtractStyle(ByRef Grid As Janus.Windows.GridEX.GridEX, ByRef tc As TableCell, ByVal UseWhiteBackColor As Boolean, ByVal ParamArray Styles() As Janus.Windows.GridEX.GridEXFormatStyle) As Janus.Windows.GridEX.GridEXFormatStyle
        Dim result As New Janus.Windows.GridEX.GridEXFormatStyle
        Dim fs As Janus.Windows.GridEX.GridEXFormatStyle

        ' Tim kiem va merge cac thuoc tinh tu cac thanh phan.
        For Each fs In Styles
            If Not IsNothing(fs) Then
                If fs.BackColor.ToArgb() <> "0" Then result.BackColor = fs.BackColor
                If fs.ForeColor.ToArgb() <> "0" Then result.ForeColor = fs.ForeColor
                If Not String.IsNullOrEmpty(fs.FontName) Then result.FontName = fs.FontName
                If fs.FontItalic <> Janus.Windows.GridEX.TriState.Empty Then result.FontItalic = fs.FontItalic
                If fs.FontBold <> Janus.Windows.GridEX.TriState.Empty Then result.FontBold = fs.FontBold
                If fs.FontStrikeout <> Janus.Windows.GridEX.TriState.Empty Then result.FontStrikeout = fs.FontStrikeout
                If fs.FontUnderline <> Janus.Windows.GridEX.TriState.Empty Then result.FontUnderline = fs.FontUnderline
                If fs.FontSize > 0 Then result.FontSize = fs.FontSize
                If Not IsNothing(fs.Font) Then result.Font = fs.Font
            End If
        Next

        ' Gan cac gia tri mac dinh.
        If result.BackColor.ToArgb() = "0" Then result.BackColor = IIf(UseWhiteBackColor, Color.White, Control.DefaultBackColor)
        ' The line above makes the background white or the control default, depending on
        ' UseWhiteBackColor. The remaining unset properties take the control's default font and
        ' colors.
        If result.ForeColor.ToArgb() = "0" Then result.ForeColor = Control.DefaultForeColor
        If result.FontItalic = Janus.Windows.GridEX.TriState.Empty Then result.FontItalic = Control.DefaultFont.Italic
        If result.FontBold = Janus.Windows.GridEX.TriState.Empty Then result.FontBold = Control.DefaultFont.Bold
        If result.FontStrikeout = Janus.Windows.GridEX.TriState.Empty Then result.FontStrikeout = Control.DefaultFont.Strikeout
        If result.FontUnderline = Janus.Windows.GridEX.TriState.Empty Then result.FontUnderline = Control.DefaultFont.Underline
        If result.FontSize <= 0 Then result.FontSize = Control.DefaultFont.Size
        ' A font name missing from every style is taken from the merged Font object first, then
        ' from the control default font.
        If result.FontName = "" AndAlso Not result.Font Is Nothing Then result.FontName = result.Font.Name
        If result.FontName = "" Then result.FontName = Control.DefaultFont.Name

        ' Set the table cell
        tc.BgColor = ExtractColorString(result.BackColor)
        tc.Style.Add("COLOR", ExtractColorString(result.ForeColor))

        If result.FontBold Then tc.Style.Add("FONT-WEIGHT", "BOLD")
        If result.FontItalic Then tc.Style.Add("FONT-STYLE", "ITALIC")
        If result.FontStrikeout Then tc.Style.Add("TEXT-DECORATION", "LINE-THROUGH")
        If result.FontUnderline Then tc.Style.Add("TEXT-DECORATION", "UNDERLINE")

        tc.Style.Add("FONT-FAMILY", "'" & result.FontName & "'")
        ' Decimal commas from some cultures become dots so the CSS value parses. Example: 8,25
        ' becomes "8.25pt".
        tc.Style.Add("FONT-SIZE", result.FontSize.ToString.Replace(",", ".") & "pt")

        Return result
    End Function

    ''' <summary>
    ''' Returns the format style of the table condition that matches this row, or Nothing.
    ''' ExtractStyle skips a Nothing style. Conditions are checked in order, and a later match
    ''' replaces an earlier one.
    ''' </summary>
    Private Shared Function GetConditionFormatStyle(ByRef cell As Janus.Windows.GridEX.GridEXCell, Optional ByVal isPreviewRow As Boolean = False) As Janus.Windows.GridEX.GridEXFormatStyle
        Dim fcs As Janus.Windows.GridEX.GridEXFormatCondition
        Dim fs As Janus.Windows.GridEX.GridEXFormatStyle = Nothing
        Dim condCell As Janus.Windows.GridEX.GridEXCell
        Dim sCellValue As String

        For Each fcs In cell.Row.Table.FormatConditions
            ' For preview rows, only conditions with no target column apply. Otherwise a targeted
            ' condition applies only to its own column.
            If Not IsNothing(fcs.TargetColumn) And isPreviewRow Then Continue For
            If Not IsNothing(fcs.TargetColumn) AndAlso cell.Column IsNot fcs.TargetColumn Then Continue For

            ' The value tested is the condition column's value in the same row, which may be a
            ' different column from the cell being styled.
            condCell = cell.Row.Cells(fcs.Column.Key)

            ' A null or DBNull value matches only IsNull and IsEmpty. Every other operator is
            ' skipped for it.
            If IsNothing(condCell.Value) Or IsDBNull(condCell.Value) Then
                Select Case fcs.ConditionOperator
                    Case Janus.Windows.GridEX.ConditionOperator.IsNull, Janus.Windows.GridEX.ConditionOperator.IsEmpty
                        fs = fcs.FormatStyle
                End Select
            Else
                ' Values are compared as strings, not numbers. Example: "10" > "9" is false, so
                ' GreaterThan with Value1 = 9 does not match a cell holding 10.
                sCellValue = CStr(condCell.Value)

                Select Case fcs.ConditionOperator
                    Case Janus.Windows.GridEX.ConditionOperator.BeginsWith
                        If sCellValue.StartsWith(fcs.Value1) Then fs = fcs.FormatStyle
                    Case Janus.Windows.GridEX.ConditionOperator.Between
                        If sCellValue >= fcs.Value1 And sCellValue <= fcs.Value2 Then fs = fcs.FormatStyle
                    Case Janus.Windows.GridEX.ConditionOperator.Contains
                        If sCellValue.IndexOf(fcs.Value1) > -1 Then fs = fcs.FormatStyle
                    Case Janus.Windows.GridEX.ConditionOperator.EndsWith
                        If sCellValue.EndsWith(fcs.Value1) Then fs = fcs.FormatStyle
                    Case Janus.Windows.GridEX.ConditionOperator.Equal
                        If sCellValue.Equals(fcs.Value1) Then fs = fcs.FormatStyle
                    Case Janus.Windows.GridEX.ConditionOperator.GreaterThan
                        If sCellValue > fcs.Value1 Then fs = fcs.FormatStyle
                    Case Janus.Windows.GridEX.ConditionOperator.GreaterThanOrEqualTo
                        If sCellValue >= fcs.Value1 Then fs = fcs.FormatStyle
                    Case Janus.Windows.GridEX.ConditionOperator.IsEmpty
                        If sCellValue.Length = 0 Then fs = fcs.FormatStyle
                    Case Janus.Windows.GridEX.ConditionOperator.LessThan
                        If sCellValue < fcs.Value1 Then fs = fcs.FormatStyle
                    Case Janus.Windows.GridEX.ConditionOperator.LessThanOrEqualTo
                        If sCellValue <= fcs.Value1 Then fs = fcs.FormatStyle
                    Case Janus.Windows.GridEX.ConditionOperator.NotBetween
                        If Not (sCellValue >= fcs.Value1 And sCellValue <= fcs.Value2) Then fs = fcs.FormatStyle
                    Case Janus.Windows.GridEX.ConditionOperator.NotContains
                        If Not sCellValue.IndexOf(fcs.Value1) > -1 Then fs = fcs.FormatStyle
                    Case Janus.Windows.GridEX.ConditionOperator.NotEqual
                        If Not sCellValue.Equals(fcs.Value1) Then fs = fcs.FormatStyle
                    Case Janus.Windows.GridEX.ConditionOperator.NotIsNull
                        ' NotIsNull matches every value that reaches this branch, since null
                        ' values were handled above.
                        fs = fcs.FormatStyle
                    Case Janus.Windows.GridEX.ConditionOperator.NotIsEmpty
                        If sCellValue.Length > 0 Then fs = fcs.FormatStyle
                End Select
            End If
        Next

        Return fs
    End Function

    ''' <summary>
    ''' Reads the default value of the registry key ClassesRoot\&lt;class&gt;\shell\open\command and
    ''' removes the %1 placeholder. The caller appends the quoted file path. Example: a command
    ''' "app.exe %1" becomes "app.exe ".
    ''' </summary>
    Private Shared Function GetLauncherPath(ByVal ClassName As String) As String
        Dim f As Microsoft.Win32.RegistryKey
        f = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(ClassName & "\\shell\\open\\command", False)
        Dim result As String = f.GetValue("")
        result = result.Replace("%1", "")
        f.Close()

        Return result
    End Function

    ''' <summary>
    ''' Returns ValueIfNull when the expression is Nothing or DBNull, otherwise the expression
    ''' unchanged.
    ''' </summary>
    Private Shared Function NVL(ByVal Expression As Object, Optional ByVal ValueIfNull As Object = Nothing) As Object
        Return IIf(IsDBNull(Expression) OrElse IsNothing(Expression), ValueIfNull, Expression)
    End Function

    ''' <summary>
    ''' Encodes a cell value for HTML. Nothing and DBNull become "&amp;nbsp;" so the cell still
    ''' renders.
    ''' </summary>
    Private Shared Function HtmlText(ByVal Expression As Object) As String
        If IsDBNull(Expression) OrElse IsNothing(Expression) Then Return "&nbsp;"
        Return HttpUtility.HtmlEncode(CStr(Expression))
    End Function

End Class
