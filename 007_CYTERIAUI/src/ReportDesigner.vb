' Builds a tool window that lists, in one tree, what a FlexCel report template can reference, and
' turns a dragged or copied node into the text to put in the template. The tree holds
' configuration tags, the fixed tag list, the extras tags and their functions, the passed data
' tables with their columns, and names read from the template's config sheet. Open stores the data
' and template code on a new form and shows it, so Load fills a first tree. It then clicks the
' open-template button, which rebuilds the whole tree from the template's config sheet and
' launches the template file. Each node carries a String array in Tag, and GetClipboardObj reads
' it by the node's ImageIndex to build the dropped text.
Imports FlexCel.Report
Imports FlexCel.Core
Imports FlexCel.XlsAdapter
Imports System.IO
Imports velvatix
Imports velvatix.Helper
Imports velvatix.UI

Public Class ReportDesigner

    ''' <summary>
    ''' Tables listed under the data-set node by LoadDataTables; it must not be Nothing when the
    ''' tree is filled, because For Each over Nothing throws.
    ''' </summary>
    Private _data As IEnumerable(Of DataTable)
    ''' <summary>
    ''' Names both the template file, through BO.FlexelReporter.GetTemplateName, and the data-set
    ''' root node; OpenFile does nothing while it is empty.
    ''' </summary>
    Private _templateCode As String = String.Empty


#Region "Configuration Tags"
    'Images to use.
    Private Const imgExtras As Integer = 0
    ''' <summary>
    ''' Besides choosing the icon, each value marks the node's kind: GetClipboardObj chooses what a
    ''' drag produces by ImageIndex, so giving a node another constant changes what it yields. A
    ''' node whose kind is not handled there yields nothing.
    ''' </summary>
    Private Const imgDataset As Integer = 1
    Private Const imgTable As Integer = 2
    Private Const imgColumn As Integer = 3
    Private Const imgOneExtra As Integer = 4
    Private Const imgUserDefined As Integer = 5
    Private Const imgUserDefinedTable As Integer = 6
    Private Const imgUserDefinedColumn As Integer = 7
    Private Const imgReportVarList As Integer = 8
    Private Const imgReportVar As Integer = 9
    Private Const imgFullConfig As Integer = 10
    Private Const imgReportExpList As Integer = 11
    Private Const imgReportExp As Integer = 12
    Private Const imgReportFormatList As Integer = 13
    Private Const imgReportFormat As Integer = 14
    Private Const imgConfig As Integer = 15
    Private Const imgConfigTag As Integer = 16
    ''' <summary>
    ''' Each tag element becomes one node under "Tags". Its id is the node text, para is the
    ''' argument template appended to the id to form the dragged text, and tip is the tooltip.
    ''' </summary>
    Private Shared _velvatixTags As XElement
    ''' <summary>
    ''' Each id becomes one child of the configuration-tag node for enum value 5, and is dragged as
    ''' "USER TABLE(id)".
    ''' </summary>
    Private Shared _velvatixRefTables As XElement

    ''' <summary>
    ''' Runs once before the type is first used, so both XML lists are built one time and shared by
    ''' every form; the element order is the order the nodes appear in.
    ''' </summary>
    Shared Sub New()

        'Velvatix tags
        ''''''''''

        _velvatixTags = <velvatix>
                       <tag id="DTB" para="" tip="Current Database"/>
                       <tag id="LDG" para="" tip="Current Ledger"/>
                       <tag id="Name" para="" tip="Report Name"/>
                       <tag id="UserID" para="" tip="Current User"/>
                       <tag id="Address1" para="" tip="Company Address Line 1"/>
                       <tag id="Address2" para="" tip="Company Address Line 2"/>
                       <tag id="Address3" para="" tip="Company Address Line 3"/>
                       <tag id="Address4" para="" tip="Company Address Line 4"/>
                       <tag id="Address5" para="" tip="Company Address Line 5"/>
                       <tag id="Address6" para="" tip="Company Address Line 6"/>
                       <tag id="Contact" para="" tip="Company Contact"/>
                       <tag id="Email" para="" tip="Email"/>
                       <tag id="Telephone" para="" tip="Telephone"/>
                       <tag id="Telex" para="" tip="Telex"/>
                       <tag id="Webpage" para="" tip="Webpage"/>
                       <tag id="STR2VAL" para="(123)" tip="Convert text to Value"/>
                       <tag id="SUNDATE2DATE" para="(20011201)" tip="Convert to Excel Date"/>
                       <tag id="SDATE" para="(date;date_format)" tip="Format date"/>
                       <tag id="DATEOFFSET" para="(date;+/-offset)" tip="Calculate new date = +/- n from a date"/>
                       <tag id="PERIOD2STR" para="(2001001)" tip="Format period"/>
                       <tag id="Read_EN" para="(10;dollar;cent)" tip="Read number in English"/>
                       <tag id="Read_VN" para="(10;dollar;cent)" tip="Read number in Vietnamese"/>
                       <tag id="Unicode" para="(text)" tip="Convert VNI to Unicode"/>
                       <tag id="MONTH2PERIOD" para="(1;aPeriod_optional)" tip="Convert month to Period in the year defined in aPeriod"/>
                       <tag id="PA" para="(aPeriod_optional)" tip="Current Period"/>
                       <tag id="FP" para="(aPeriod_optional)" tip="First period of the year"/>
                       <tag id="YEF" para="(aPeriod_optional)" tip="First Period of the last year"/>
                       <tag id="YH" para="(aPeriod_optional)" tip="Year End Period of the last year"/>
                       <tag id="PE" para="(aPeriod_optional)" tip="Same period of the last year"/>
                       <tag id="PH" para="(aPeriod_optional)" tip="Last Period"/>
                       <tag id="PN" para="(aPeriod_optional)" tip="Next Period"/>
                       <tag id="QAF" para="(aPeriod_optional)" tip="Quarter From"/>
                       <tag id="QAT" para="(aPeriod_optional)" tip="Quarter To"/>
                       <tag id="QEF" para="(aPeriod_optional)" tip="Quarter From - Last year"/>
                       <tag id="QET" para="(aPeriod_optional)" tip="Quarter To - Last year"/>
                       <tag id="QHF" para="(aPeriod_optional)" tip="Last Quarter From"/>
                       <tag id="QHT" para="(aPeriod_optional)" tip="Last Quarter To"/>
                       <tag id="QNF" para="(aPeriod_optional)" tip="Next Quarter Period From"/>
                       <tag id="QNT" para="(aPeriod_optional)" tip="Next Quarter Period To"/>
                   </velvatix>

        'Lanletec Reference Tables
        '''''''''''''''''''''''''

        _velvatixRefTables = <velvatix>
                            <ut id="velvatixQD_YourQD"/>
                            <ut id="CA"/>
                            <ut id="NA"/>
                            <ut id="BK"/>
                            <ut id="LOC"/>
                            <ut id="EMP"/>
                            <ut id="LKU"/>
                            <ut id="ESR"/>
                            <ut id="ND"/>
                            <ut id="Analysis Table T0,T1..."/>
                            <ut id="JD"/>
                            <ut id="CL"/>
                            <ut id="CN"/>
                            <ut id="AR"/>
                            <ut id="AD"/>
                            <ut id="IR"/>
                            <ut id="ID"/>
                            <ut id="IB"/>
                            <ut id="LO"/>
                            <ut id="MD"/>
                            <ut id="OD"/>
                            <ut id="DB"/>
                            <ut id="CNT"/>
                            <ut id="CTR"/>
                            <ut id="PRO"/>
                            <ut id="PTI"/>
                            <ut id="RTP"/>
                            <ut id="MST"/>
                            <ut id="WBI"/>
                            <ut id="WBI_BI"/>
                            <ut id="WBI_NBI"/>
                            <ut id="BIV"/>
                            <ut id="FCA"/>
                            <ut id="FCV"/>
                            <ut id="Lookup Categories"/>
                        </velvatix>

    End Sub

#End Region

    ''' <summary>
    ''' Builds a first tree without the config-sheet entries; OpenFile later clears it and builds it
    ''' again in full.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Keeps the designer above the template window that btnOpenLocalTemplate launches, so
        ' nodes can be dragged into it.
        Me.TopMost = True

        Me.Text = Helper.SatResourceProxy.ResStr(Me.Text)
        Localization.Localize(Me.btnOpenLocalTemplate)

        FillBasicListView(Nothing)
        ' Added after FillBasicListView, so the data-set root sits below the tag and configuration
        ' roots.
        LoadDataTables(_templateCode, _data)

    End Sub

    ''' <summary>
    ''' Entry point: makes a new designer for the given tables, shows it, then opens the template.
    ''' TemplateCode defaults to "ReportData".
    ''' </summary>
    Public Shared Sub Open(ByVal data As IEnumerable(Of DataTable), Optional ByVal TemplateCode As String = "ReportData")

        Dim fo As New ReportDesigner

        ' Both fields are set before Show, because Show raises Load, which reads them to fill the
        ' tree.
        fo._data = data
        fo._templateCode = TemplateCode

        Try
            fo.Show()
        Catch ex As Exception
            ConfirmDialog.ShowError(ex)
        End Try

        ' Runs even when Show threw and the error was shown. It rebuilds the tree with
        ' config-sheet entries and opens the template file.
        fo.btnOpenLocalTemplate.PerformClick()

    End Sub

    Private Sub btnOpenLocalTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenLocalTemplate.Click
        Try
            ' OpenFile catches its own errors, so the template file is still started when reading
            ' its config sheet failed.
            OpenFile()
            ' Starting the template path opens it in the program associated with the file type,
            ' beside this window.
            Process.Start(BO.FlexelReporter.GetTemplateName(_templateCode))
        Catch ex As Exception
            ConfirmDialog.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' F1 opens help for the selected node. For example, with DTB under "Tags" selected, the topic
    ''' becomes "FlexCel.Tags\DTB" (FullPath joins node texts with the tree's path separator). With
    ''' nothing selected it is just "FlexCel".
    ''' </summary>
    Private Sub ReportDesigner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.F1 Then

            Dim topic As String = "FlexCel"

            If tvFields.SelectedNode IsNot Nothing Then
                topic = String.Format("{0}.{1}", topic, tvFields.SelectedNode.FullPath)
            End If

            ' Ctrl+F1 goes to the help writer only when HelpWriter.isPermited is set; otherwise,
            ' or without Ctrl, the viewer shows the topic.
            If e.Control AndAlso HelpWriter.isPermited Then
                HelpWriter.ShowTopic(topic)
            Else
                HelpViewer.ShowTopic(topic)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears the tree and adds the Config, Tags and Extras roots in that order. FormatCellNode is
    ''' a one-slot out array: when given, the Extras node of value type 13 is stored in slot 0 so
    ''' OpenConfig can hang format entries under it. Pass Nothing when no config sheet will be read.
    ''' </summary>
    Private Sub FillBasicListView(ByVal FormatCellNode() As TreeNode)


        Dim sOpen As String = ReportTag.StrOpen
        Dim sClose As String = ReportTag.StrClose
        Dim sSeparator As String = ReportTag.DbSeparator
        Dim sOpenParen As String = ReportTag.StrOpenParen.ToString
        Dim sParamDelim As String = ReportTag.ParamDelim.ToString
        Dim sCloseParen As String = ReportTag.StrCloseParen.ToString

        ' Every rebuild starts from an empty tree, so OpenFile must call this before OpenConfig
        ' and LoadDataTables add their roots.
        tvFields.Nodes.Clear()

        'Config
        Dim iConfig As TreeNode = tvFields.Nodes.Add(FldMessages.GetString(FldMsg.strConfig))
        iConfig.ImageIndex = imgConfig
        iConfig.SelectedImageIndex = iConfig.ImageIndex

        'Full Config
        Dim iFull As TreeNode = iConfig.Nodes.Add(FldMessages.GetString(FldMsg.strConfig))
        iFull.ImageIndex = imgFullConfig
        iFull.SelectedImageIndex = iFull.ImageIndex

        For Each ct As ConfigTagEnum In [Enum].GetValues(GetType(ConfigTagEnum))

            Dim ctNode As TreeNode
            Dim ctText As String = ReportTag.ConfigTag(ct)
            ' Each configuration tag is shown upper-case. Tag element 0 is that text with the
            ' tag's parameter template appended and is what a drag copies; element 1 is the bare
            ' text.
            ctNode = iConfig.Nodes.Add(ctText.ToUpper)

            Dim ctParam As String = ReportTag.ConfigTagParams(ct)
            Dim ctTag() As String = {ctNode.Text & ctParam, ctNode.Text}
            ctNode.ImageIndex = imgConfigTag
            ctNode.SelectedImageIndex = ctNode.ImageIndex
            ctNode.Tag = ctTag

            'velvatix
            If ct = CType(5, ConfigTagEnum) Then
                FillLanletecRefTables(ctNode)
            End If

        Next

        FillLanletecTag()

        'Extras
        Dim ie As TreeNode = tvFields.Nodes.Add(FldMessages.GetString(FldMsg.strExtras))
        ie.ImageIndex = imgExtras
        ie.SelectedImageIndex = ie.ImageIndex

        For Each k As String In ReportTag.TagTableKeys
            ' Extras keys are shown lower-case, and the dragged text uses that lower-case form.
            Dim tNode As TreeNode = ie.Nodes.Add(k.ToLower)

            Dim sParam As String = String.Empty
            Dim pCount As Integer
            ' pCount keeps its default 0 when the key has no parameters, which leaves sParam
            ' empty.
            ReportTag.TryGetTagParams(k, pCount)
            If pCount > 0 Then
                ' Opening paren followed by pCount-1 copies of the first delimiter character, then
                ' the closing paren. For example, with pCount 3 the result is the open paren, two
                ' delimiters and the close paren, one slot per argument.
                sParam = sOpenParen.PadRight(sOpenParen.Length + pCount - 1, sParamDelim(0)) & sCloseParen
            End If

            ' Unlike configuration tags, extras are wrapped in StrOpen and StrClose here, so
            ' GetClipboardObj copies element 0 as it is.
            Dim ttNode() As String = {sOpen & tNode.Text & sParam & sClose, tNode.Text}
            tNode.ImageIndex = imgOneExtra
            tNode.SelectedImageIndex = tNode.ImageIndex
            tNode.Tag = ttNode

            Dim vt As TValueType
            ReportTag.TryGetTag(k, vt)

            ' The tag whose value type is 5 gets the FlexCel function list as children.
            If vt = CType(5, TValueType) Then FillIfListView(tNode)
            ' Only one node is kept; if several keys had value type 13, the last one would win.
            If vt = CType(13, TValueType) AndAlso FormatCellNode IsNot Nothing Then
                FormatCellNode(0) = tNode
            End If

        Next

    End Sub

    ''' <summary>
    ''' Lists every function FlexCel implements under the given node, each with an argument template
    ''' built from FlexCel's own token strings. Dragging one copies its name with that template.
    ''' </summary>
    Private Sub FillIfListView(ByVal IfNode As TreeNode)
        Dim sOpen As String = TFormulaMessages.TokenString(CType(11, TFormulaToken))
        Dim sClose As String = TFormulaMessages.TokenString(CType(12, TFormulaToken))

        Dim bif As New TImplementedFunctionList
        For Each v As TImplementedFunction In bif.Values

            Dim fNode As TreeNode = IfNode.Nodes.Add(v.FunctionName.ToLower)

            Dim sParam As String = String.Empty
            Dim minAc As Integer = v.MinArgCount
            ' A function taking no arguments is still given one empty slot.
            If minAc <= 0 Then minAc = 1
            Dim maxAc As Integer = v.MaxArgCount
            Dim param3Dots As String = If(maxAc > minAc, "...", "")
            ' For example, a function with MinArgCount 2 and MaxArgCount 3 gets the open token,
            ' one argument separator, "..." and the close token; "..." only appears when more
            ' arguments than the minimum are allowed.
            sParam = sOpen.PadRight(sOpen.Length + minAc - 1, TFormulaMessages.TokenChar(CType(6, TFormulaToken))) & param3Dots & sClose

            Dim fTag() As String = {fNode.Text & sParam}
            fNode.ImageIndex = imgOneExtra
            fNode.SelectedImageIndex = fNode.ImageIndex
            fNode.Tag = fTag

        Next

    End Sub

    ''' <summary>
    ''' Adds the "Tags" root from _velvatixTags. Children use imgReportExp, so a drag wraps element
    ''' 0 in StrOpen and StrClose; for STR2VAL that gives StrOpen &amp; "STR2VAL(123)" &amp;
    ''' StrClose.
    ''' </summary>
    Private Sub FillLanletecTag()
        Dim lanletecNode As TreeNode = tvFields.Nodes.Add("Tags")
        lanletecNode.ImageIndex = imgReportExpList
        lanletecNode.SelectedImageIndex = lanletecNode.ImageIndex

        For Each tag As XElement In _velvatixTags.Descendants(XName.Get("tag", ""))
            ' Node text is the raw id; only the tooltip carries the description.
            Dim info As TreeNode = lanletecNode.Nodes.Add(tag.@id)

            Dim tVar() As String = {info.Text & tag.@para, info.Text}
            info.ImageIndex = imgReportExp
            info.SelectedImageIndex = info.ImageIndex
            info.Tag = tVar
            info.ToolTipText = tag.@tip
        Next
    End Sub

    ''' <summary>
    ''' Adds one child per reference table under the given configuration-tag node. With
    ''' imgReportFormat a drag copies element 0 unchanged, for example "USER TABLE(CA)".
    ''' </summary>
    Private Sub FillLanletecRefTables(ByVal parent As TreeNode)
        For Each tag As XElement In _velvatixRefTables.Descendants(XName.Get("ut", ""))
            ' Only the displayed text goes through the resource lookup; the tag and tooltip keep
            ' the raw id.
            Dim info As TreeNode = parent.Nodes.Add(Helper.SatResourceProxy.ResStr(tag.@id))

            Dim tVar() As String = {String.Format("USER TABLE({0})", tag.@id), info.Text}
            info.ImageIndex = imgReportFormat
            info.SelectedImageIndex = info.ImageIndex
            info.Tag = tVar
            info.ToolTipText = tag.@id
        Next
    End Sub

    'Report tags
    '''''''''''''

    Private Sub LoadDataTables(ByVal SetName As String, ByVal dts As IEnumerable(Of DataTable))

        ' The root is named after the template code and has no Tag, so dragging it yields nothing.
        Dim r As TreeNode = tvFields.Nodes.Add(SetName)
        r.ImageIndex = imgDataset
        r.SelectedImageIndex = r.ImageIndex

        For Each dt As DataTable In dts
            AddTable(r, dt, dt.TableName, imgTable, imgColumn)
        Next

    End Sub

    ''' <summary>
    ''' Adds one field node under a table node. Tag holds table name, column name and caption, which
    ''' GetClipboardObj joins into a field reference. The tooltip is a localised description for the
    ''' four pseudo-columns and the localised column name otherwise.
    ''' </summary>
    Private Sub AddDsNode(ByVal dataTableNode As TreeNode, ByVal TableName As String, ByVal ColumnName As String, ByVal ColumnCaption As String, ByVal ColumnImageIndex As Integer)

        Dim nColumn As TreeNode = dataTableNode.Nodes.Add(Convert.ToString(ColumnName))
        Dim sColumn() As String = {TableName, ColumnName, ColumnCaption}

        nColumn.Tag = sColumn
        nColumn.ImageIndex = ColumnImageIndex
        nColumn.SelectedImageIndex = nColumn.ImageIndex

        Select Case ColumnName
            Case ReportTag.StrFullDs
                nColumn.ToolTipText = Helper.SatResourceProxy.ResStr("All column")
            Case ReportTag.StrFullDsCaptions
                nColumn.ToolTipText = Helper.SatResourceProxy.ResStr("All column headers")
            Case ReportTag.StrRowPosColumn
                nColumn.ToolTipText = Helper.SatResourceProxy.ResStr("Row position start from 0")
            Case ReportTag.StrRowCountColumn
                nColumn.ToolTipText = Helper.SatResourceProxy.ResStr("Number of Rows")
            Case Else
                nColumn.ToolTipText = Helper.SatResourceProxy.ResStr(ColumnName)
        End Select

    End Sub

    ''' <summary>
    ''' Adds a table node whose Tag holds only the name, which a drag turns into a row-range tag.
    ''' The four pseudo-columns come first, then the real columns in DataTable order.
    ''' </summary>
    Private Sub AddTable(ByVal ParentNode As TreeNode, ByVal dt As DataTable, ByVal TableName As String, ByVal TableImageIndex As Integer, ByVal ColumnImageIndex As Integer)
        Dim nTable As TreeNode = ParentNode.Nodes.Add(Convert.ToString(TableName))
        Dim sTable() As String = {TableName}

        nTable.Tag = sTable
        nTable.ImageIndex = TableImageIndex
        nTable.SelectedImageIndex = nTable.ImageIndex

        AddDsNode(nTable, TableName, ReportTag.StrFullDs, ReportTag.StrFullDs, ColumnImageIndex)
        AddDsNode(nTable, TableName, ReportTag.StrFullDsCaptions, ReportTag.StrFullDsCaptions, ColumnImageIndex)
        AddDsNode(nTable, TableName, ReportTag.StrRowCountColumn, ReportTag.StrRowCountColumn, ColumnImageIndex)
        AddDsNode(nTable, TableName, ReportTag.StrRowPosColumn, ReportTag.StrRowPosColumn, ColumnImageIndex)

        For Each dc As DataColumn In dt.Columns

            ' Real columns pass their Caption, which GetClipboardObj prepends as a header line
            ' when Alt is held.
            AddDsNode(nTable, TableName, dc.ColumnName, dc.Caption, ColumnImageIndex)

        Next

    End Sub

#Region "Configuration Tags"


    'Loading and guessing configuration settings from the template.
    Private ReadOnly FirstConfigRow As Integer = 10
    Private ReadOnly ConfigColTableName As Integer = 1
    Private ReadOnly ConfigColSourceName As Integer = 2
    Private ReadOnly ConfigColVarName As Integer = 11
    Private ReadOnly ConfigColExpName As Integer = 13
    Private ReadOnly ConfigColFormatName As Integer = 8


    Private ReadOnly RowXsd As Integer = 6
    Private ReadOnly ColXsd As Integer = 2

    ''' <summary>
    ''' Reads the active sheet, which OpenFile sets to the config sheet, from FirstConfigRow down to
    ''' the last used row. It adds roots for user-defined tables, report variables and report
    ''' expressions, plus format entries under the node in FormatCellNode(0). Each column is read on
    ''' its own, so one row can feed several lists. Empty cells become "" through Convert.ToString
    ''' and are skipped.
    ''' </summary>
    Private Sub OpenConfig(ByVal Workbook As ExcelFile, ByVal FormatCellNode() As TreeNode)

        Dim iDs As TreeNode = tvFields.Nodes.Add(FldMessages.GetString(FldMsg.strUserDefined))
        iDs.ImageIndex = imgUserDefinedTable
        iDs.SelectedImageIndex = iDs.ImageIndex
        Dim vNode As TreeNode = tvFields.Nodes.Add(FldMessages.GetString(FldMsg.strReportVars))
        ' GetClipboardObj does not handle imgReportVarList, so this heading node drags nothing.
        vNode.ImageIndex = imgReportVarList
        vNode.SelectedImageIndex = vNode.ImageIndex
        ' Expression nodes use imgReportExp, so a drag wraps the name in StrOpen and StrClose.
        Dim ExpNode As TreeNode = tvFields.Nodes.Add(FldMessages.GetString(FldMsg.strReportExpressions))
        ExpNode.ImageIndex = imgReportExpList
        ExpNode.SelectedImageIndex = ExpNode.ImageIndex

        ' Rows before FirstConfigRow are not read; a sheet with fewer rows adds only the empty
        ' roots.
        For iRow As Integer = FirstConfigRow To Workbook.RowCount
            Dim iVar As String = Convert.ToString(Workbook.GetCellValue(iRow, ConfigColVarName))
            If iVar.Length > 0 Then
                Dim vcarNode As TreeNode = vNode.Nodes.Add(iVar)
                vcarNode.ImageIndex = imgReportVar
                vcarNode.SelectedImageIndex = vcarNode.ImageIndex
                Dim sVar As String() = New String() {iVar}
                vcarNode.Tag = sVar
            End If

            Dim iExp As String = Convert.ToString(Workbook.GetCellValue(iRow, ConfigColExpName))
            If iExp.Length > 0 Then
                Dim vExpNode As TreeNode = ExpNode.Nodes.Add(iExp)
                vExpNode.ImageIndex = imgReportExp
                vExpNode.SelectedImageIndex = vExpNode.ImageIndex
                Dim sExp As String() = New String() {iExp}
                vExpNode.Tag = sExp
            End If

            Dim iTable As String = Convert.ToString(Workbook.GetCellValue(iRow, ConfigColTableName))

            ' Skipped when the name equals, ignoring case, the configuration tag for enum value 1.
            ' Other names get the four pseudo-columns only, since the sheet gives no column list.
            If iTable.Length > 0 AndAlso Not iTable.Equals(ReportTag.ConfigTag(CType(1, ConfigTagEnum)), StringComparison.OrdinalIgnoreCase) Then
                Dim cNode As TreeNode = iDs.Nodes.Add(iTable)
                ' With imgUserDefinedTable, dragging this node yields the row-full range tag for the
                ' table.
                cNode.ImageIndex = imgUserDefinedTable
                cNode.SelectedImageIndex = cNode.ImageIndex

                Dim sTable() As String = New String() {iTable}
                cNode.Tag = sTable

                ' These use imgColumn, so dragging one builds the same field reference as a real
                ' data-table column.
                AddDsNode(cNode, iTable, ReportTag.StrFullDs, ReportTag.StrFullDs, imgColumn)
                AddDsNode(cNode, iTable, ReportTag.StrFullDsCaptions, ReportTag.StrFullDsCaptions, imgColumn)
                AddDsNode(cNode, iTable, ReportTag.StrRowCountColumn, ReportTag.StrRowCountColumn, imgColumn)
                AddDsNode(cNode, iTable, ReportTag.StrRowPosColumn, ReportTag.StrRowPosColumn, imgColumn)
            End If

            Dim iFormat As String = Convert.ToString(Workbook.GetCellValue(iRow, ConfigColFormatName))
            If iFormat.Length > 0 Then
                ' Format entries are dropped when no format node was found by FillBasicListView.
                If FormatCellNode IsNot Nothing AndAlso FormatCellNode(0) IsNot Nothing Then
                    Dim sNode As TreeNode = FormatCellNode(0).Nodes.Add(iFormat)
                    ' Takes the first run of characters that are not parentheses. For example,
                    ' "Money(#,##0)" gives "Money", and "(#,##0)" gives "#,##0".
                    Dim m As String = System.Text.RegularExpressions.Regex.Match(iFormat, "[^\(\)]+").Value

                    ' Element 1 of the format node's Tag is its lower-case key. The dragged text
                    ' becomes StrOpen, that key, the extracted name in parentheses, then StrClose.
                    sNode.Tag = New String() {ReportTag.StrOpen & CType(FormatCellNode(0).Tag, String())(1) & ReportTag.StrOpenParen & m & ReportTag.StrCloseParen & ReportTag.StrClose}
                    sNode.ImageIndex = imgReportFormat
                    sNode.SelectedImageIndex = sNode.ImageIndex
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree from the template's config sheet; the order matters.
    ''' FillBasicListView clears the tree and fills the format slot, OpenConfig reads that slot, and
    ''' the data tables come last. An error is shown and leaves whatever part of the tree was
    ''' already built.
    ''' </summary>
    Private Sub OpenFile()
        Try

            If String.IsNullOrEmpty(_templateCode) Then
                Return
            End If

            Dim wrk As XlsFile
            wrk = New XlsFile
            wrk.Open(BO.FlexelReporter.GetTemplateName(_templateCode))

            ' The config sheet's name is the config-sheet tag wrapped in StrOpen and StrClose; the
            ' XlsFile throws if the template has no such sheet, which ends the rebuild.
            wrk.ActiveSheetByName = ReportTag.StrOpen & ReportTag.StrConfigSheet & ReportTag.StrClose
            ' One-element array used as an out slot, filled by FillBasicListView and read by
            ' OpenConfig.
            Dim FormatCellNode(0) As TreeNode

            FillBasicListView(FormatCellNode)
            OpenConfig(wrk, FormatCellNode)
            LoadDataTables(_templateCode, _data)

        Catch ex As Exception
            ConfirmDialog.ShowError(ex)
        End Try
    End Sub

#End Region

#Region "tReeview"

    Private Sub tvFields_NodeMouseHover(ByVal sender As Object, ByVal e As TreeNodeMouseHoverEventArgs) Handles tvFields.NodeMouseHover
        ' Hovering selects the node, so F1 help and the copy menu act on the node under the
        ' pointer.
        tvFields.SelectedNode = e.Node
    End Sub
    Private Sub tvFields_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles tvFields.ItemDrag
        Try
            ' Filled only when the full-config node is dragged. It must outlive DoDragDrop, which
            ' blocks until the drop ends, so it is closed in Finally afterwards.
            Dim xlsStream As MemoryStream = Nothing
            Dim cbmObj As Object = Nothing
            Try
                cbmObj = GetClipboardObj(CType(e.Item, TreeNode), xlsStream)
                If cbmObj IsNot Nothing Then DoDragDrop(cbmObj, DragDropEffects.Copy)
            Finally
                If xlsStream IsNot Nothing Then xlsStream.Close()
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a String for ordinary nodes, a DataObject for the full-config node, or Nothing when
    ''' the node has no String-array Tag or its image is not handled. xlsStream is set only for the
    ''' full-config case, and the caller must close it.
    ''' </summary>
    Private Function GetClipboardObj(ByVal aNode As TreeNode, ByRef xlsStream As MemoryStream) As Object

        If aNode Is Nothing Then Return Nothing

        ' Checked before the Tag, because that node has none.
        If aNode.ImageIndex = imgFullConfig Then
            Return GetConfigSheet(xlsStream)
        End If

        Dim sTag As String() = TryCast(aNode.Tag, String())
        If sTag IsNot Nothing Then
            Dim Cmd As String = String.Empty
            Select Case aNode.ImageIndex
                Case imgColumn, imgUserDefinedColumn
                    ' Builds the field from the second Tag element, which AddDsNode fills with the
                    ' column name. For the four pseudo-columns the caption equals the name.
                    Cmd = ReportTag.StrOpen & sTag(0) & ReportTag.DbSeparator & sTag(1) & ReportTag.StrClose
                    ' With Alt held, the caption (Tag element 2) goes on a line above the field,
                    ' giving a header and value pair in one drop.
                    If (ModifierKeys And Keys.Alt) <> 0 Then
                        Cmd = sTag(2) & Environment.NewLine & Cmd
                    End If
                Case imgTable, imgUserDefinedTable
                    ' The table name placed between RowFull1 and RowFull2 forms the row-range tag.
                    Cmd = ReportTag.RowFull1 & sTag(0) & ReportTag.RowFull2
                ' These nodes already hold their finished text in element 0.
                Case imgOneExtra, imgReportFormat, imgConfigTag
                    Cmd = sTag(0)
                Case imgReportVar, imgReportExp
                    Cmd = ReportTag.StrOpen & sTag(0) & ReportTag.StrClose
            End Select
            If Cmd.Length > 0 Then
                Return Cmd
            End If
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Loads the workbook embedded as the Config resource and copies its used cells to the
    ''' clipboard formats in memory. The returned DataObject holds the FlexCel Excel97 stream and
    ''' plain text, so the target can take either form. On error it shows the message and returns
    ''' Nothing.
    ''' </summary>
    Private Function GetConfigSheet(ByRef xlsStream As MemoryStream) As Object
        xlsStream = Nothing
        Try
            Dim Wkb As New XlsFile
            Dim config As Byte() = My.Resources.Config
            Using Sr As Stream = New MemoryStream(config)
                Wkb.Open(Sr)
            End Using
            Dim dat As New System.Text.StringBuilder

            xlsStream = New MemoryStream

            If True Then
                Wkb.CopyToClipboard(dat, xlsStream)
                ' CopyToClipboard leaves the stream at its end; rewinding lets the drop target
                ' read it from the start.
                xlsStream.Position = 0
                Dim dataObject As New DataObject
                dataObject.SetData(FlexCelDataFormats.Excel97, xlsStream)
                dataObject.SetData(DataFormats.Text, dat.ToString())
                Return dataObject
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Return Nothing
    End Function

#End Region
    ''' <summary>
    ''' Copies only String results; the full-config DataObject is built but not placed on the
    ''' clipboard, and its stream is still closed.
    ''' </summary>
    Private Sub mnuCopyTag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyTag.Click
        If tvFields.SelectedNode IsNot Nothing Then
            Try
                Dim xlsStream As MemoryStream = Nothing
                Dim cbmObj As Object = Nothing
                Try
                    cbmObj = GetClipboardObj(tvFields.SelectedNode, xlsStream)
                    If cbmObj IsNot Nothing Then
                        If TypeOf (cbmObj) Is String Then My.Computer.Clipboard.SetText(cbmObj.ToString())
                    End If
                Finally
                    If xlsStream IsNot Nothing Then xlsStream.Close()
                End Try
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    Private Sub CloseMe()
        Me.Close()
        Me.DestroyHandle()
    End Sub
End Class
