Imports FlexCel
Imports FlexCel.XlsAdapter
Imports FlexCel.Report
Imports FlexCel.Core
Imports System.Drawing

Imports velvatix.Helper
Imports velvatix.BO.SQLBuilder
Imports velvatix.BO

''' <summary>
''' Produces Excel reports with FlexCel from DataTables, query definitions or object lists, using
''' per-user template and output folders under My Documents. When a template file is missing it
''' generates a starter workbook, and after a file run it can turn selected custom-function formulas
''' into fixed values.
''' </summary>
Public Class FlexelReporter
    
    ''' <summary>
    ''' Runs once, before the class is first used, so any XlsFile can evaluate TT_XLB_EB formulas
    ''' when it recalculates. The Global scope makes the registration hold for every XlsFile, not
    ''' just the temporary instance created here.
    ''' </summary>
    Shared Sub New()
        Dim xls As XlsFile = New XlsFile
        xls.AddUserDefinedFunction(TUserDefinedFunctionScope.[Global], TUserDefinedFunctionLocation.Internal, New TT_XLB_EB)
    End Sub
    ''' <summary>
    ''' When True, RuntoFile reopens the finished report and replaces TT_XLB_EB, AG_SMLK and
    ''' VISION_XLB_EB formulas with their computed results.
    ''' </summary>
    Public Shared _formular2Value As Boolean = True
    ''' <summary>
    ''' Shared folder that AutoDownloadTemplateIfNeeded copies templates from; left empty, no
    ''' template is ever copied and only local templates are used.
    ''' </summary>
    Public Shared _ServerReportTemplatesFolder As String = String.Empty
    ''' <summary>
    ''' When True, the server template is compared by last-write time on every run, even when a
    ''' local copy already exists.
    ''' </summary>
    Public Shared _AlwaysCheckNewTemplate As Boolean
    ''' <summary>
    ''' Chooses the preferred extension (.xlsx when True, .xls when False) for both template lookup
    ''' and report output file names.
    ''' </summary>
    Public Shared _XLSX As Boolean = True
    ''' <summary>
    ''' When True, null values in string columns are replaced for every table, without reading the
    ''' Null2Empty switch from the template's config sheet.
    ''' </summary>
    Public Shared _Null2EmptyText As Boolean
    ''' <summary>
    ''' Relative to My Documents; GetTemplateFolder creates the folder on demand.
    ''' </summary>
    Private Shared _templateFolder As String = "LanletecCSM\ReportTemplates"
    Private Shared _reportFolder As String = "LanletecCSM\Reports"
    ''' <summary>
    ''' Prefix of a user-table name that asks for a stored query definition; Load_UserTable strips
    ''' it to find the query name.
    ''' </summary>
    Const STR_VelvatixQD_ As String = "velvatixQD_"
    ''' <summary>
    ''' Prefix of a user-table name that asks for UTE data; the rest of the name is passed as the id
    ''' to UTEInfoList.GetDataTable.
    ''' </summary>
    Const STR_VelvatixUTD_ As String = "velvatixUTD_"

#Region "Static Reporting Methods"
    ''' <summary>
    ''' Every call checks the disk and creates the folder when absent, so callers never need to
    ''' create it first.
    ''' </summary>
    Private Shared Function GetTemplateFolder() As String
        With My.Computer.FileSystem
            Dim txt As String = .SpecialDirectories.MyDocuments
            txt = .CombinePath(txt, _templateFolder)
            If Not .DirectoryExists(txt) Then .CreateDirectory(txt)
            Return txt
        End With
    End Function
    ''' <summary>
    ''' Looks for "&lt;name&gt;.template.xls" in the local template folder; GetTemplateName uses it
    ''' together with the .xlsx check to pick an extension.
    ''' </summary>
    Private Shared Function IsExistLocal_Xls_Template(ByVal pTemplateName As String) As Boolean
        Return My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CombinePath(GetTemplateFolder(), pTemplateName & ".template.xls"))
    End Function
    Private Shared Function IsExistLocal_Xlsx_Template(ByVal pTemplateName As String) As Boolean
        Return My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CombinePath(GetTemplateFolder(), pTemplateName & ".template.xlsx"))
    End Function
    ''' <summary>
    ''' A name that already ends in .template.xls or .template.xlsx is used as the file name
    ''' directly. Otherwise an existing file with the preferred extension wins, then the other
    ''' extension. When neither exists, the path with the preferred extension is returned, and
    ''' ArrangeDataBeforeRun later creates a template at that path. Example: "GL01" with _XLSX True
    ''' and only GL01.template.xls on disk gives ...\ReportTemplates\GL01.template.xls.
    ''' </summary>
    Public Shared Function GetTemplateName(ByVal pTemplateName As String) As String
        Dim r As String = String.Empty

        If (velvatix.Helper.jalratoExtensions.MatchesRegExp(pTemplateName, "\.template\.xls$|\.template\.xlsx$", False)) Then
            r = pTemplateName
            Return My.Computer.FileSystem.CombinePath(GetTemplateFolder(), r)
        Else
            ' Both checks run before the branch, so the fallback to the other extension does not
            ' depend on the _XLSX setting.
            Dim e_xls As Boolean = IsExistLocal_Xls_Template(pTemplateName)
            Dim e_xlsx As Boolean = IsExistLocal_Xlsx_Template(pTemplateName)
            If (_XLSX) Then
                Return If(e_xlsx, My.Computer.FileSystem.CombinePath(GetTemplateFolder(), pTemplateName & ".template.xlsx"), _
                        If(e_xls, My.Computer.FileSystem.CombinePath(GetTemplateFolder(), pTemplateName & ".template.xls"), _
                        My.Computer.FileSystem.CombinePath(GetTemplateFolder(), pTemplateName & ".template.xlsx")))
            Else
                Return If(e_xls, My.Computer.FileSystem.CombinePath(GetTemplateFolder(), pTemplateName & ".template.xls"), _
                        If(e_xlsx, My.Computer.FileSystem.CombinePath(GetTemplateFolder(), pTemplateName & ".template.xlsx"), _
                        My.Computer.FileSystem.CombinePath(GetTemplateFolder(), pTemplateName & ".template.xls")))

            End If

        End If

    End Function

    ''' <summary>
    ''' Output folder under My Documents; like the template folder, it is created the first time it
    ''' is needed.
    ''' </summary>
    Public Shared Function GetReportFolder() As String
        With My.Computer.FileSystem
            Dim txt As String = .SpecialDirectories.MyDocuments
            txt = .CombinePath(txt, _reportFolder)
            If Not .DirectoryExists(txt) Then .CreateDirectory(txt)
            Return txt
        End With
    End Function
    ''' <summary>
    ''' Adds the extension chosen by _XLSX and puts the file in the report folder. Example: "Sales"
    ''' with _XLSX True gives ...\LanletecCSM\Reports\Sales.xlsx. The same report name therefore
    ''' always maps to the same file.
    ''' </summary>
    Public Shared Function GetReportFileName(ByVal ReportName As String) As String
        If (_XLSX) Then
            ReportName = ReportName & ".xlsx"
        Else
            ReportName = ReportName & ".xls"
        End If
        With My.Computer.FileSystem
            ReportName = .CombinePath(GetReportFolder(), ReportName)
            Return ReportName
        End With
    End Function
    ''' <summary>
    ''' Checks each image FlexCel is about to insert. If ImageConverter cannot turn the bytes into
    ''' an image, ImageData is cleared so that cell gets no picture and the run does not stop. Bytes
    ''' that convert are left untouched.
    ''' </summary>
    Private Sub _report_GetImageData(ByVal sender As Object, ByVal e As FlexCel.Report.GetImageDataEventArgs) Handles _report.GetImageData
        Try
            Dim myImageConverter As New ImageConverter
            Dim myImage As Object = myImageConverter.ConvertFrom(e.ImageData)
        Catch ex As Exception
            e.ImageData = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Parses a tag of the form "query;x;p1;p2;..." into a DataTable. Element 0 names the query,
    ''' element 1 is skipped, and each element from index 2 becomes a numbered parameter starting at
    ''' 1. Blank or whitespace-only parameters are sent as "!". Example: "Q;x;a; ;b" gives parameter
    ''' 1="a", 2="!" and 3="b".
    ''' </summary>
    Private Shared Function Tag2Datatable(ByVal tag As String) As DataTable
        Dim tbl As DataTable = Nothing
        Dim Elems() As String = Split(tag, ";")
        ' Fewer than two ';'-separated parts stops with a business-rule error, before any query
        ' object is built.
        If Elems.Count < 2 Then ExceptionThower.BusinessRuleStop("TT_XLB_EB needs atleast 2 parameters")

        Dim _QDTag As String
        Dim _QD_ As velvatix.BO.SQLBuilder.XLF2QD

        _QDTag = Elems(0)
        _QD_ = New XLF2QD(_QDTag)
        Dim p As String

        ' When the tag has exactly two parts the loop body never runs, so the query is extracted
        ' with no parameters.
        For i = 2 To Elems.Count - 1
            p = Elems(i).ToString
            p = If(Not String.IsNullOrEmpty(p) AndAlso Not String.IsNullOrEmpty(p.Trim), p, "!")
            ' i - 1 shifts the index so that the third element of the tag becomes parameter 1.
            _QD_.AddParameter(i - 1, p)
        Next

        tbl = _QD_.Extract()
        Return tbl
    End Function
    ''' <summary>
    ''' Called by FlexCel when a template asks for a table by name (e.Parameters). The prefix
    ''' branches are tested first; each one adds its own table and returns. Every other name must be
    ''' one of the fixed codes in the Select Case below, and anything else throws. The finished
    ''' table is registered under e.TableName so the template can bind to it.
    ''' </summary>
    Private Shared Sub Load_UserTable(ByVal sender As Object, ByVal e As FlexCel.Report.UserTableEventArgs) Handles _report.UserTable
        Dim t As DataTable = New DataTable(e.Parameters)
        Dim ElemName As String = e.Parameters
        If ElemName.StartsWith(STR_VelvatixQD_) Then
            ' Replace removes every occurrence of the prefix, not just the leading one.
            Dim name As String = ElemName.Replace(STR_VelvatixQD_, String.Empty)
            Dim realName As String = Nothing
            ' ExistsLike resolves the stored name into realName. When no match is found, control
            ' falls through to the Select Case, where the prefixed name matches no code and throws
            ' "Invalid parameter".
            If velvatix.BO.SQLBuilder.QD.ExistsLike(name, realName) Then
                Dim q As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.GetQD(realName)
                t = QD2Datatable(q)
                ' DoNotDispose means the report does not take ownership of the table and will not
                ' dispose it after the run.
                CType(sender, FlexCelReport).AddTable(e.TableName, t, TDisposeMode.DoNotDispose)
                Return
            End If
        ElseIf ElemName.StartsWith(STR_VelvatixUTD_) Then
            Dim utdid As String = ElemName.Replace(STR_VelvatixUTD_, String.Empty)
            ' The cache is invalidated first so the report reads current data rather than a cached
            ' list.
            CYTERIA.BO.TM.UTEInfoList.InvalidateCache()
            t = CYTERIA.BO.TM.UTEInfoList.GetDataTable(utdid)
            CType(sender, FlexCelReport).AddTable(e.TableName, t, TDisposeMode.DoNotDispose)
            Return

        ElseIf ElemName.StartsWith("""") Then
            Try
                t = Tag2Datatable(ElemName)
                CType(sender, FlexCelReport).AddTable(e.TableName, t, TDisposeMode.DoNotDispose)
            Catch ex As Exception
                ExceptionThower.BusinessRuleStop("Cannot evaluate Tag '{0}'", e.Parameters)

            End Try
            Return

        End If
        ' Each code loads one business list and flattens it into a DataTable with ObjectShredder.
        ' Most cases invalidate that list's cache first so every run sees fresh data; OD, ITV and
        ' DB read their lists without doing so.
        Select Case ElemName
            Case "PDX"
                PDXInfoList.InvalidateCache()
                Dim c As CYTERIA.BO.PDXInfoList = CYTERIA.BO.PDXInfoList.GetPDXInfoList
                Dim d As New ObjectShredder(Of PDXInfo)
                t = d.Shred(c, Nothing, LoadOption.OverwriteChanges)

            ' "ST" and "T8" are aliases and both produce the same ST list; the same holds for
            ' "T1"/"NA" and "T6"/"IR" below.
            Case "ST", "T8"
                STInfoList.InvalidateCache()
                Dim c As CYTERIA.BO.STInfoList = CYTERIA.BO.STInfoList.GetSTInfoList
                Dim d As New ObjectShredder(Of STInfo)
                t = d.Shred(c, Nothing, LoadOption.OverwriteChanges)
            Case "SY"
                SYInfoList.InvalidateCache()
                Dim c As CYTERIA.BO.SYInfoList = CYTERIA.BO.SYInfoList.GetSYInfoList
                Dim d As New ObjectShredder(Of SYInfo)
                t = d.Shred(c, Nothing, LoadOption.OverwriteChanges)
            Case "SC"
                SCInfoList.InvalidateCache()
                Dim c As CYTERIA.BO.SCInfoList = CYTERIA.BO.SCInfoList.GetSCInfoList
                Dim d As New ObjectShredder(Of SCInfo)
                t = d.Shred(c, Nothing, LoadOption.OverwriteChanges)
            Case "ND"
                CYTERIA.BO.LA.NDInfoList.InvalidateCache()
                Dim c As CYTERIA.BO.LA.NDInfoList = CYTERIA.BO.LA.NDInfoList.GetNDInfoList
                Dim d As New ObjectShredder(Of CYTERIA.BO.LA.NDInfo)
                t = d.Shred(c, Nothing, LoadOption.OverwriteChanges)
            ' All of these codes share the NC list. The code itself is passed as the category
            ' filter, so each one returns only its own category's rows.
            Case "T2", "T3", "T4", "T5", "T7", "T9", "A0", "A1", "A2", "A3", "A4", "A5", "A6", "A7", "A8", "A9", "F0", "F1", "F2", "F3", "F4", "F5", "F6", "F7", "F8", "F9", "I0", "I1", "I2", "I3", "I4", "I5", "I6", "I7", "I8", "I9", "M0", "M1", "M2", "M3", "M4", "M5", "M6", "M7", "M8", "M9", "C0", "C1", "C2", "C3", "C4", "C5", "C6", "C7", "C8", "C9", "Q0", "Q1", "Q2", "Q3", "Q4", "Q5", "Q6", "Q7", "Q8", "Q9", "S0", "S1", "S2", "S3", "S4", "S5", "S6", "S7", "S8", "S9"
                CYTERIA.BO.LA.NCInfoList.InvalidateCache()
                Dim c As Csla.FilteredBindingList(Of CYTERIA.BO.LA.NCInfo) = CYTERIA.BO.LA.NCInfoList.GetNCInfoListByCategory(ElemName)
                Dim d As New ObjectShredder(Of CYTERIA.BO.LA.NCInfo)
                t = d.Shred(c, Nothing, LoadOption.OverwriteChanges)
            Case "CA"
                CYTERIA.BO.LA.CAInfoList.InvalidateCache()
                Dim c As CYTERIA.BO.LA.CAInfoList = CYTERIA.BO.LA.CAInfoList.GetCAInfoList
                Dim d As New ObjectShredder(Of CYTERIA.BO.LA.CAInfo)
                t = d.Shred(c, Nothing, LoadOption.OverwriteChanges)
            Case "JD"
                CYTERIA.BO.LA.JDInfoList.InvalidateCache()
                Dim c As CYTERIA.BO.LA.JDInfoList = CYTERIA.BO.LA.JDInfoList.GetJDInfoList
                Dim d As New ObjectShredder(Of CYTERIA.BO.LA.JDInfo)
                t = d.Shred(c, Nothing, LoadOption.OverwriteChanges)
            Case "T1", "NA"
                CYTERIA.BO.LA.NAInfoList.InvalidateCache()
                Dim c As CYTERIA.BO.LA.NAInfoList = CYTERIA.BO.LA.NAInfoList.GetNAInfoList
                Dim d As New ObjectShredder(Of CYTERIA.BO.LA.NAInfo)
                t = d.Shred(c, Nothing, LoadOption.OverwriteChanges)
            Case "CL"
                CLInfoList.InvalidateCache()
                Dim c As CYTERIA.BO.CLInfoList = CYTERIA.BO.CLInfoList.GetCLInfoList
                Dim d As New ObjectShredder(Of CLInfo)
                t = d.Shred(c, Nothing, LoadOption.OverwriteChanges)
            Case "CN"
                CYTERIA.BO.LA.CNInfoList.InvalidateCache()
                Dim c As CYTERIA.BO.LA.CNInfoList = CYTERIA.BO.LA.CNInfoList.GetCNInfoList
                Dim d As New ObjectShredder(Of CYTERIA.BO.LA.CNInfo)
                t = d.Shred(c, Nothing, LoadOption.OverwriteChanges)
            Case "T6", "IR"
                CYTERIA.BO.PB.IRInfoList.InvalidateCache()
                Dim c As CYTERIA.BO.PB.IRInfoList = CYTERIA.BO.PB.IRInfoList.GetIRInfoList
                Dim d As New ObjectShredder(Of CYTERIA.BO.PB.IRInfo)
                t = d.Shred(c, Nothing, LoadOption.OverwriteChanges)
            Case "IB"
                CYTERIA.BO.PB.IBInfoList.InvalidateCache()
                Dim c As CYTERIA.BO.PB.IBInfoList = CYTERIA.BO.PB.IBInfoList.GetIBInfoList
                Dim d As New ObjectShredder(Of CYTERIA.BO.PB.IBInfo)
                t = d.Shred(c, Nothing, LoadOption.OverwriteChanges)
            Case "LO"
                CYTERIA.BO.PB.LOInfoList.InvalidateCache()
                Dim c As CYTERIA.BO.PB.LOInfoList = CYTERIA.BO.PB.LOInfoList.GetLOInfoList
                Dim d As New ObjectShredder(Of CYTERIA.BO.PB.LOInfo)
                t = d.Shred(c, Nothing, LoadOption.OverwriteChanges)
            Case "MD"
                CYTERIA.BO.PI.MDInfoList.InvalidateCache()
                Dim c As CYTERIA.BO.PI.MDInfoList = CYTERIA.BO.PI.MDInfoList.GetMDInfoList
                Dim d As New ObjectShredder(Of CYTERIA.BO.PI.MDInfo)
                t = d.Shred(c, Nothing, LoadOption.OverwriteChanges)
            Case "OD"
                Dim c As velvatix.Security.PS.ODInfoList = velvatix.Security.PS.ODInfoList.GetODInfoList
                Dim d As New ObjectShredder(Of velvatix.Security.PS.ODInfo)
                t = d.Shred(c, Nothing, LoadOption.OverwriteChanges)
            Case "ITV"
                Dim c As CYTERIA.BO.PB.ITVInfoList = CYTERIA.BO.PB.ITVInfoList.GetITVInfoList
                Dim d As New ObjectShredder(Of CYTERIA.BO.PB.ITVInfo)
                t = d.Shred(c, Nothing, LoadOption.OverwriteChanges)
            Case "DB"
                Dim c As CYTERIA.BO.PS.DBInfoList = CYTERIA.BO.PS.DBInfoList.GetDBInfoList
                Dim d As New ObjectShredder(Of CYTERIA.BO.PS.DBInfo)
                t = d.Shred(c, Nothing, LoadOption.OverwriteChanges)

            ' Any unrecognised name, including a QD name that could not be resolved, ends up here
            ' and aborts the report.
            Case Else
                Throw New Exception("Invalid parameter to user table: " & e.Parameters)
        End Select
        ' Reached only by the Select Case branches; each prefix branch has already added its table
        ' and returned.
        CType(sender, FlexCelReport).AddTable(e.TableName, t, TDisposeMode.DoNotDispose)
    End Sub
    ''' <summary>
    ''' WithEvents lets the Handles clauses above attach to this report's GetImageData and UserTable
    ''' events.
    ''' </summary>
    Private WithEvents _report As FlexCelReport
    ''' <summary>
    ''' Runs a query definition and returns its result as a DataTable named after the query id.
    ''' </summary>
    Public Shared Function QD2Datatable(ByVal pQD As velvatix.BO.SQLBuilder.QD) As DataTable
        Try
            Dim SQLString As String = String.Empty
            ' The SQL is built from the original definition, while ad-hoc parameter detection and
            ' filter lookups use a clone.
            Dim qdCopy As QD = pQD.Clone
            SQLString = pQD.BuildSQL("", "")
            ' Each detected ad-hoc token in the SQL text is replaced by the database form of the
            ' filter with the same code. The substitution is plain text replacement, so every
            ' occurrence of a token is replaced.
            Dim DetectedAdhoc As List(Of String) = qdCopy.DetectAdhocParams
            For Each adhoc As String In DetectedAdhoc
                SQLString = SQLString.Replace(adhoc, qdCopy.Filters.getFieldByCode(adhoc).FilterFromDBValue)
            Next

            Dim _table As DataTable = velvatix.BO.SQLCommander.Extract(SQLString, "")
            ' The table name goes through NormalizeTableName so it matches the tag names that
            ' BuildTemplate writes and the names used by AddTable.
            _table.TableName = NormalizeTableName(qdCopy.QdId)
            ' DecorateTable runs first, and AddFormularColumns then adds the formula columns to
            ' the same table.
            qdCopy.DecorateTable(_table)

            qdCopy.AddFormularColumns(_table)
            Return _table
        Catch ex As Exception
            ' Any failure in building, running or decorating the query is reported with the query
            ' id and description.
            ExceptionThower.BusinessRuleStop("Cannot run Query {0}-{1}", pQD.QdId, pQD.Description)
            TextLogger.Log(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Turns the query's filter fields into a "Parameters" table. Each row is one filter, and the
    ''' shredded columns supply MyCode, Description, FilterFrom and FilterTo for the parameters
    ''' sheet.
    ''' </summary>
    Public Shared Function QD2Parameters(ByVal pQD As velvatix.BO.SQLBuilder.QD) As DataTable
        Dim osh As New ObjectShredder(Of Field)
        Dim r As DataTable = osh.Shred(pQD.Filters, Nothing, LoadOption.OverwriteChanges)
        ' These six state columns are removed by name. DataColumnCollection.Remove throws if a
        ' named column is absent, so the shredded Field type must keep all six.
        r.Columns.Remove("BrokenRulesCollection")
        r.Columns.Remove("IsValid")
        r.Columns.Remove("IsDirty")
        r.Columns.Remove("IsNew")
        r.Columns.Remove("IsDeleted")
        r.Columns.Remove("IsSavable")
        ' BuildTemplate recognises this exact name and builds the dedicated parameters sheet for
        ' it instead of a generic data sheet.
        r.TableName = "Parameters"
        Return r
    End Function

#End Region
#Region "Static Helpers"
    ''' <summary>
    ''' Takes the Leaf of the name, then deletes hyphens, commas, slashes, backslashes, whitespace
    ''' and dots. Example: a leaf of "AP-Aged List.v2" becomes "APAgedListv2". The same normalized
    ''' name must be used for AddTable and in template tags, or FlexCel cannot find the table.
    ''' </summary>
    Public Shared Function NormalizeTableName(ByVal OriginalName As String) As String
        Dim r As String
        r = System.Text.RegularExpressions.Regex.Replace(OriginalName.Leaf, "[-,\/,\\,\s,\.]", String.Empty)
        Return r
    End Function
#End Region

#Region "Main Code"
    Private _reportName As String = String.Empty
    ''' <summary>
    ''' Used for the report file name and the "Name" report variable; while no non-empty name has
    ''' been set, it falls back to the template id.
    ''' </summary>
    Public Property ReportName() As String
        Get
            Return If(String.IsNullOrEmpty(_reportName), _templateID, _reportName)
        End Get
        Set(ByVal value As String)
            _reportName = StrUtilities.Nz(value, String.Empty)
        End Set
    End Property

    Private _templateID As String = String.Empty
    ''' <summary>
    ''' The id is passed through Nz with "NoTemplate" as the fallback. The FlexCelReport is created
    ''' here, so every run of this instance uses the same report object and its event handlers.
    ''' </summary>
    Sub New(ByVal pTemplateID As String)
        _templateID = StrUtilities.Nz(pTemplateID, "NoTemplate")
        _report = New FlexCelReport(True)
    End Sub

    ''' <summary>
    ''' Tables to report, filled by the caller before RuntoFile or RunInMemory. List order decides
    ''' sheet order in a generated template: the first table goes on sheet 2, the next on sheet 3,
    ''' and so on.
    ''' </summary>
    Public _dataTable As New List(Of DataTable)
    ''' <summary>
    ''' Writes a starter template into a new workbook. Sheet 1 becomes the "&lt;#Config&gt;" sheet,
    ''' with block titles in row 8 and column headings in row 9. Rows 10 to 12 hold the named
    ''' formats HeaderRow, AlternateRow and NormalRow, plus the AltFormat expression. Each table in
    ''' _dataTable then gets its own sheet. ArrangeDataBeforeRun later reads cells (10,13) and
    ''' (10,14) of this sheet for the Null2Empty switch.
    ''' </summary>
    Private Sub BuildTemplate(ByVal xls As XlsFile)
        If xls Is Nothing Then
            Return
        End If

        ' FlexCel sheets are 1-based, so sheet 1 is the config sheet and data sheets start at 2.
        xls.ActiveSheet = 1
        xls.SheetName = "<#Config>"
        xls.SetCellValue(1, 1, "Configuration Sheet")

        'line Data, Format, Expression
        Dim BockTitleFormat As TFlxFormat = xls.GetCellVisibleFormatDef(8, 1)
        ' GetCellVisibleFormatDef returns a format definition that is edited and then registered
        ' with AddFormat. Each SetCellFormat call gets the index of a newly added format.
        BockTitleFormat.Borders.Left.Style = TFlxBorderStyle.Thin
        BockTitleFormat.Borders.Left.Color = TExcelColor.Automatic

        BockTitleFormat.Borders.Right.Style = TFlxBorderStyle.Thin
        BockTitleFormat.Borders.Right.Color = TExcelColor.Automatic

        BockTitleFormat.Borders.Bottom.Style = TFlxBorderStyle.Thin
        BockTitleFormat.Borders.Bottom.Color = TExcelColor.Automatic

        BockTitleFormat.FillPattern.Pattern = TFlxPatternStyle.Solid
        BockTitleFormat.FillPattern.FgColor = Color.FromArgb(153, 204, 255)
        BockTitleFormat.FillPattern.BgColor = TExcelColor.Automatic

        xls.SetCellFormat(8, 1, xls.AddFormat(BockTitleFormat))
        xls.SetCellValue(8, 1, "Data")
        xls.SetCellFormat(8, 8, xls.AddFormat(BockTitleFormat))
        xls.SetCellValue(8, 8, "Format")
        xls.SetCellFormat(8, 11, xls.AddFormat(BockTitleFormat))
        xls.SetCellValue(8, 11, "Report Variables")
        xls.SetCellFormat(8, 13, xls.AddFormat(BockTitleFormat))
        xls.SetCellValue(8, 13, "Expressions")

        'data
        Dim ColumnNameFormat As TFlxFormat = xls.GetCellVisibleFormatDef(9, 1)
        ColumnNameFormat.Borders.Left.Style = TFlxBorderStyle.Thin
        ColumnNameFormat.Borders.Left.Color = TExcelColor.Automatic
        ColumnNameFormat.Borders.Right.Style = TFlxBorderStyle.Thin
        ColumnNameFormat.Borders.Right.Color = TExcelColor.Automatic
        ColumnNameFormat.Borders.Top.Style = TFlxBorderStyle.Thin
        ColumnNameFormat.Borders.Top.Color = TExcelColor.Automatic
        ColumnNameFormat.Borders.Bottom.Style = TFlxBorderStyle.Thin
        ColumnNameFormat.Borders.Bottom.Color = TExcelColor.Automatic
        ColumnNameFormat.FillPattern.Pattern = TFlxPatternStyle.Solid
        ColumnNameFormat.FillPattern.FgColor = Color.FromArgb(255, 255, 153)
        ColumnNameFormat.FillPattern.BgColor = TExcelColor.Automatic

        xls.SetCellFormat(9, 1, xls.AddFormat(ColumnNameFormat))
        xls.SetCellValue(9, 1, "Table Name")
        xls.SetCellFormat(9, 2, xls.AddFormat(ColumnNameFormat))
        xls.SetCellValue(9, 2, "Source Name")
        xls.SetCellFormat(9, 3, xls.AddFormat(ColumnNameFormat))
        xls.SetCellValue(9, 3, "Filter")
        ' WrapText stays set on this format definition, so every later use of ColumnNameFormat
        ' (columns 4, 8, 9, 11 and 14) also wraps.
        ColumnNameFormat.WrapText = True
        xls.SetCellFormat(9, 4, xls.AddFormat(ColumnNameFormat))
        xls.SetCellValue(9, 4, "Sort Fields " & ControlChars.Lf & "("","" Separated), ASC or DESC")

        'format
        xls.SetCellFormat(9, 8, xls.AddFormat(ColumnNameFormat))
        xls.SetCellValue(9, 8, "Format Name")
        xls.SetCellFormat(9, 9, xls.AddFormat(ColumnNameFormat))
        xls.SetCellValue(9, 9, "Format Def")

        ColumnNameFormat.WrapText = True
        xls.SetCellFormat(9, 11, xls.AddFormat(ColumnNameFormat))
        xls.SetCellValue(9, 11, "List of usable report variables. Only for design")
        xls.SetCellValue(9, 13, "Name")
        xls.SetCellFormat(9, 14, xls.AddFormat(ColumnNameFormat))
        xls.SetCellValue(9, 14, "Expression")


        ' The text in column 8 names the format, and the formatted cell next to it in column 9
        ' defines that format's look. Tags such as "<#format cell(HeaderRow)>" refer to the format
        ' by this name.
        xls.SetCellValue(10, 8, "HeaderRow")
        ' Dark fill with bold white Tahoma text, centered and wrapped, is the look applied to
        ' header rows through HeaderRow.
        Dim DataFormat As TFlxFormat = xls.GetCellVisibleFormatDef(10, 9)
        DataFormat.Font.Name = "Tahoma"
        DataFormat.Font.Color = Color.FromArgb(255, 255, 255)
        DataFormat.Font.Style = TFlxFontStyles.Bold
        DataFormat.Font.Family = 2

        DataFormat.FillPattern.Pattern = TFlxPatternStyle.Solid
        DataFormat.FillPattern.FgColor = Color.FromArgb(51, 51, 51)
        DataFormat.FillPattern.BgColor = TExcelColor.Automatic
        DataFormat.HAlignment = THFlxAlignment.center
        DataFormat.WrapText = True

        xls.SetCellFormat(10, 9, xls.AddFormat(DataFormat))
        xls.SetCellValue(10, 9, "Test")

        xls.SetCellValue(10, 13, "AltFormat")
        ' The expression picks a format from the row number. If row(A10) is odd, A10:E10 gets
        ' AlternateRow, otherwise NormalRow. For example, a row that lands on sheet row 11 gets
        ' AlternateRow and row 12 gets NormalRow, which produces banded rows.
        xls.SetCellValue(10, 14, "<#if(mod(row(A10),2)=1" & ";" & "<#format range(A10:E10" & ";" & "AlternateRow)>" & ";" & "<#format range(A10:E10" & ";" & "NormalRow)>)>")

        'alternate row

        xls.SetCellValue(11, 8, "AlternateRow(background;font)")
        'Đã thêm 250914
        DataFormat = xls.GetCellVisibleFormatDef(11, 9)
        ' AlternateRow has thin borders plus a pale yellow solid fill, which is what tells it
        ' apart from NormalRow.
        DataFormat.Borders.Left.Style = TFlxBorderStyle.Thin
        DataFormat.Borders.Left.Color = TExcelColor.Automatic
        DataFormat.Borders.Right.Style = TFlxBorderStyle.Thin
        DataFormat.Borders.Right.Color = TExcelColor.Automatic
        DataFormat.Borders.Top.Style = TFlxBorderStyle.Thin
        DataFormat.Borders.Top.Color = TExcelColor.Automatic
        DataFormat.Borders.Bottom.Style = TFlxBorderStyle.Thin
        DataFormat.Borders.Bottom.Color = TExcelColor.Automatic

        DataFormat.FillPattern.Pattern = TFlxPatternStyle.Solid
        DataFormat.FillPattern.FgColor = Color.FromArgb(255, 255, 204)
        DataFormat.FillPattern.BgColor = TExcelColor.Automatic
        xls.SetCellFormat(11, 9, xls.AddFormat(DataFormat))
        xls.SetCellValue(11, 9, "Test")
        'ket thuc da them 250914
        'normal row
        xls.SetCellValue(12, 8, "NormalRow(background;font)")
        'Đã thêm 250914
        DataFormat = xls.GetCellVisibleFormatDef(12, 9)
        ' NormalRow has thin borders but no fill change, so it keeps the cell's default
        ' background.
        DataFormat.Borders.Left.Style = TFlxBorderStyle.Thin
        DataFormat.Borders.Left.Color = TExcelColor.Automatic
        DataFormat.Borders.Right.Style = TFlxBorderStyle.Thin
        DataFormat.Borders.Right.Color = TExcelColor.Automatic
        DataFormat.Borders.Top.Style = TFlxBorderStyle.Thin
        DataFormat.Borders.Top.Color = TExcelColor.Automatic
        DataFormat.Borders.Bottom.Style = TFlxBorderStyle.Thin
        DataFormat.Borders.Bottom.Color = TExcelColor.Automatic

        'ket thuc da them 250914
        xls.SetCellFormat(12, 9, xls.AddFormat(DataFormat))
        xls.SetCellValue(12, 9, "Test")

        ' i starts at 1 and is raised before first use, so the first table goes on sheet 2.
        ' ArrangeDataBeforeRun creates 2 + table count sheets, so there is always one more sheet
        ' than this loop fills.
        Dim i As Integer = 1
        For Each ot As DataTable In _dataTable
            i = i + 1
            ' A table whose leaf name is "Parameters" (as built by QD2Parameters) gets a fixed
            ' layout with a header, database and ledger cells, and a repeating parameter row.
            If ot.TableName.Leaf = "Parameters" Then
                xls.ActiveSheet = i
                xls.SheetName = "Parameters"
                ' The name "__Parameters__" marks row 8, columns A to D, as the band that FlexCel
                ' repeats once per record of the Parameters table.
                Dim tn As New TXlsNamedRange("__Parameters__", 0, 2, 8, 1, 8, 1, 0, "='Parameters'!$A$8:$D$8")
                xls.SetNamedRange(tn)

                DataFormat = xls.GetCellVisibleFormatDef(2, 1)
                DataFormat.Font.Size20 = 16 * 20
                DataFormat.Font.Color = Color.FromArgb(51, 51, 51)
                DataFormat.Font.Style = TFlxFontStyles.Bold
                DataFormat.Font.Family = 2
                xls.SetCellFormat(2, 1, xls.AddFormat(DataFormat))
                ' The autofit tag inside the cell value makes FlexCel fit the row height when the
                ' report runs.
                xls.SetCellValue(2, 1, "Parameters" & "<#Row Height(Autofit)>")

                DataFormat = xls.GetCellVisibleFormatDef(6, 1)
                DataFormat.Font.Color = Color.FromArgb(51, 51, 51)
                DataFormat.Font.Style = TFlxFontStyles.Bold
                DataFormat.Font.Family = 2

                DataFormat.Borders.Left.Style = TFlxBorderStyle.Thin
                DataFormat.Borders.Left.Color = Color.FromArgb(0, 128, 128)

                DataFormat.Borders.Top.Style = TFlxBorderStyle.Thin
                DataFormat.Borders.Top.Color = Color.FromArgb(0, 128, 128)


                DataFormat.Borders.Bottom.Style = TFlxBorderStyle.Thin
                DataFormat.Borders.Bottom.Color = Color.FromArgb(0, 128, 128)

                ' One format is applied to the whole header block A7:D7.
                xls.SetCellFormat(7, 1, 7, 4, xls.AddFormat(DataFormat))
                xls.SetCellValue(7, 1, "Code")
                xls.SetCellValue(7, 2, "Description")
                xls.SetCellValue(7, 3, "From")
                xls.SetCellValue(7, 4, "To")
                DataFormat = xls.GetCellVisibleFormatDef(7, 1)
                DataFormat.Font.Color = Color.FromArgb(51, 51, 51)
                DataFormat.Font.Style = TFlxFontStyles.Bold
                DataFormat.Font.Family = 2

                xls.SetCellFormat(4, 1, 5, 2, xls.AddFormat(DataFormat))
                xls.SetCellValue(4, 1, "Database")
                ' <#DTB> and <#LDG> are filled from the report variables that ArrangeDataBeforeRun
                ' sets to the current database and ledger codes.
                xls.SetCellValue(4, 2, "<#DTB>")
                xls.SetCellValue(5, 1, "Ledger")
                xls.SetCellValue(5, 2, "<#LDG>")


                ' Each column tag also asks FlexCel to autofit that column's width after filling.
                xls.SetCellValue(8, 1, "<#Parameters.MyCode>" & "<#Column Width(Autofit)>")
                xls.SetCellValue(8, 2, "<#Parameters.Description>" & "<#Column Width(Autofit)>")
                xls.SetCellValue(8, 3, "<#Parameters.FilterFrom>" & "<#Column Width(Autofit)>")
                xls.SetCellValue(8, 4, "<#Parameters.FilterTo>" & "<#Column Width(Autofit)>")
            Else
                ' Any other table gets a sheet named after its leaf table name, with a title, a
                ' header row and one detail row bound to the table.
                xls.ActiveSheet = i
                xls.SheetName = ot.TableName.Leaf
                Dim ColCount As Integer = ot.Columns.Count
                ' The named range is built from the normalized table name and points at row 4,
                ' where the detail tag sits, so the report repeats that row for each record.
                Dim t2 As New TXlsNamedRange("__" & NormalizeTableName(ot.TableName) & "__X", 0, 2, 3, 1, 3, 17, 0, String.Format("='{0}'!$A$4:$A$4", xls.SheetName))
                xls.SetNamedRange(t2)



                ' A larger dark red font is applied to the title cell, which shows the "Name"
                ' report variable.
                Dim DetailFormat As TFlxFormat = xls.GetCellVisibleFormatDef(1, 1)
                DetailFormat.Font.Size20 = 18 * 20
                DetailFormat.Font.Color = Color.FromArgb(128, 0, 0)
                xls.SetCellFormat(1, 1, xls.AddFormat(DetailFormat))
                xls.SetCellValue(1, 1, "<#Name><#Row Height(Autofit)>")
                ' Row 3 uses the table's "**" tag with HeaderRow formatting; row 4 uses the "*"
                ' tag with NormalRow formatting inside the repeating band. The normalized name
                ' used here must match the name given to AddTable.
                xls.SetCellValue(3, 1, "<#" & NormalizeTableName(ot.TableName) & ".**>" & "<#format cell(HeaderRow)>" & "<#Row Height(Autofit)>")
                xls.SetCellValue(4, 1, "<#" & NormalizeTableName(ot.TableName) & ".*>" & "<#format cell(NormalRow)>" & "<#Column Width(Autofit)>")
                ' An autofilter is placed on the header row 3.
                xls.SetAutoFilter(3, 1, 1)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Refreshes the local template from _ServerReportTemplatesFolder. The copy happens when the
    ''' local file is missing, or when the server copy has a newer last-write time. Any failure is
    ''' only logged, so the run continues with whatever template exists locally.
    ''' </summary>
    Private Sub AutoDownloadTemplateIfNeeded()
        Try

            Dim annonymousKey As String = GetTemplateName(_templateID)
            ' With a local template present and _AlwaysCheckNewTemplate False, the server is never
            ' touched.
            If Not _AlwaysCheckNewTemplate AndAlso My.Computer.FileSystem.FileExists(annonymousKey) Then Return

            If Not String.IsNullOrEmpty(_ServerReportTemplatesFolder) Then
                ' The .template.xls name is the default source; when _XLSX is set and the server
                ' has a .template.xlsx file, that one is used instead.
                Dim StandarKey As String = My.Computer.FileSystem.CombinePath(_ServerReportTemplatesFolder, _templateID & ".template.xls")
                If _XLSX Then
                    Dim XLSXKey As String = My.Computer.FileSystem.CombinePath(_ServerReportTemplatesFolder, _templateID & ".template.xlsx")
                    If My.Computer.FileSystem.FileExists(XLSXKey) Then
                        StandarKey = XLSXKey
                    End If
                End If
                Dim newFi As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(StandarKey)
                If newFi.Exists Then
                    Dim oldFi As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(annonymousKey)
                    ' Copying with overwrite True replaces the local file in place, at the path
                    ' GetTemplateName returned.
                    If Not oldFi.Exists Then
                        My.Computer.FileSystem.CopyFile(StandarKey, annonymousKey, True)
                    Else
                        ' A server file that is only as new as the local one, or older, leaves the
                        ' local template unchanged, including any local edits.
                        If newFi.LastWriteTime > oldFi.LastWriteTime Then
                            My.Computer.FileSystem.CopyFile(StandarKey, annonymousKey, True)
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Prepares _report before a run. It refreshes the template, creates it with BuildTemplate if
    ''' it is still missing, and applies the null handling. It then registers every table, the
    ''' report variables and the custom functions. Both RuntoFile and RunInMemory call it first,
    ''' because the template path and table names must be in place before Run.
    ''' </summary>
    Private Sub ArrangeDataBeforeRun()
        AutoDownloadTemplateIfNeeded()
        Dim TemplateName As String = GetTemplateName(_templateID)
        Dim xls As New FlexCel.XlsAdapter.XlsFile

        ' A missing template is built from the current tables and saved. The report then runs on
        ' that new file, so its layout follows the table list of this first run.
        If Not My.Computer.FileSystem.FileExists(TemplateName) Then
            xls.NewFile(2 + _dataTable.Count)
            BuildTemplate(xls)
            xls.Save(TemplateName)
        Else
            ' An existing template is opened only so the config sheet can be read for the
            ' Null2Empty switch below.
            xls.Open(TemplateName)
        End If

        ' Set once the config sheet has enabled Null2Empty, so the config is not read again for
        ' the remaining tables.
        Dim doNull2Empty As Boolean = False
        For Each ot As DataTable In _dataTable
            If _Null2EmptyText OrElse doNull2Empty Then
                ot.ReplaceNullValuesOfStringColumns()
            Else
                'check Null2Empty config in config sheet
                Try
                    ' The switch is on when cell (10,13) matches "Null2Empty" and cell (10,14)
                    ' matches "Y". A missing config sheet or unreadable cell is ignored, and the
                    ' table keeps its nulls.
                    xls.ActiveSheetByName = "<#Config>"
                    Dim config As String = StrUtilities.DNz(xls.GetCellValue(10, 13), String.Empty).ToString.Trim
                    Dim value As String = StrUtilities.DNz(xls.GetCellValue(10, 14), String.Empty).ToString.Trim
                    If config.MatchesRegExp("Null2Empty", False) AndAlso value.MatchesRegExp("Y", False) Then
                        ot.ReplaceNullValuesOfStringColumns()
                        doNull2Empty = True
                    End If
                Catch ex As Exception
                End Try

            End If

            ' Tables are registered under their normalized names, which is what the generated tags
            ' and named ranges use.
            _report.AddTable(NormalizeTableName(ot.TableName), ot, TDisposeMode.DoNotDispose)
        Next
        ' These values are available to templates as <#Name>, <#UserID>, <#DTB> and <#LDG>.
        _report.SetValue("Name", ReportName)
        _report.SetValue("UserID", velvatix.Helper.Context.velvatixContext.CurrentUserCode)
        _report.SetValue("DTB", velvatix.Helper.Context.velvatixContext.CurrentBECode)
        _report.SetValue("LDG", velvatix.Helper.Context.velvatixContext.CurrentLDG)

        ' The address and contact variables below all come from the single NA entry with code
        ' "0000000000", fetched on every run.
        Dim pFD As CYTERIA.BO.LA.NAInfo = CYTERIA.BO.LA.NAInfoList.GetNAInfo("0000000000")
        _report.SetValue("Address1", pFD.Description)
        _report.SetValue("Address2", pFD.Address2)
        _report.SetValue("Address3", pFD.Address3)
        _report.SetValue("Address4", pFD.Address4)
        _report.SetValue("Address5", pFD.Address5)
        _report.SetValue("Address6", pFD.Address6)
        _report.SetValue("Contact", pFD.Contact)
        _report.SetValue("EMail", pFD.EMail)
        _report.SetValue("Telephone", pFD.Telephone)
        _report.SetValue("Telex", pFD.Telex)
        _report.SetValue("WebPage", pFD.WebPage)

        ' Custom functions are registered on this report instance, so templates can call them by
        ' these names in report expressions.
        _report.SetUserFunction("TT_XLB_EB", New TT_XLB_EB_Imp())
        _report.SetUserFunction("STR2VAL", New STR2VAL_Imp())
        _report.SetUserFunction("SUNDATE2DATE", New SUNDATE2DATE_Imp())
        _report.SetUserFunction("SDATE", New SDATE_Imp())
        _report.SetUserFunction("DATEOFFSET", New DATEOFFSET_Imp())
        _report.SetUserFunction("PERIOD2STR", New PERIOD2STR_Imp())
        _report.SetUserFunction("PERIODOFFSET", New PERIODOFFSET_Imp())
        _report.SetUserFunction("PERIODDIFF", New PERIODDIFF_Imp())
        _report.SetUserFunction("Read_EN", New Read_EN_Imp())
        _report.SetUserFunction("Read_VN", New Read_VN_Imp())
        _report.SetUserFunction("Unicode", New Unicode_Imp())
        _report.SetUserFunction("HSBC", New HSBCFormat_Imp())
        _report.SetUserFunction("MONTH2PERIOD", New MONTH2PERIOD_Imp())

        ' PA, PH and PN are registered both as functions and, further down, as values with the
        ' same names.
        _report.SetUserFunction("PA", New PA_Imp())
        _report.SetUserFunction("FP", New FP_Imp())
        _report.SetUserFunction("PE", New PE_Imp())
        _report.SetUserFunction("PH", New PH_Imp())
        _report.SetUserFunction("PN", New PN_Imp())

        _report.SetUserFunction("QAF", New QAF_Imp())
        _report.SetUserFunction("QAT", New QAT_Imp())
        _report.SetUserFunction("QEF", New QEF_Imp())
        _report.SetUserFunction("QET", New QET_Imp())
        _report.SetUserFunction("QHF", New QHF_Imp())
        _report.SetUserFunction("QHT", New QHT_Imp())
        _report.SetUserFunction("QNF", New QNF_Imp())
        _report.SetUserFunction("QNT", New QNT_Imp())
        _report.SetUserFunction("YEF", New YEF_Imp())
        _report.SetUserFunction("YH", New YH_Imp())
        ' PA is the text of the current period; PH and PN are the periods that
        ' SmartPeriod.StringToPeriod returns for "-1" and "+1".
        _report.SetValue("PA", velvatix.Helper.SmartPeriod.CurrentPeriod().Text)
        _report.SetValue("PH", velvatix.Helper.SmartPeriod.StringToPeriod("-1").Text)
        _report.SetValue("PN", velvatix.Helper.SmartPeriod.StringToPeriod("+1").Text)
    End Sub
    ''' <summary>
    ''' Writes the report to GetReportFileName(ReportName). When _formular2Value is set, it then
    ''' reopens the file and freezes the results of selected custom-function formulas.
    ''' </summary>
    Public Sub RuntoFile()
        ArrangeDataBeforeRun()
        _report.Run(GetTemplateName(_templateID), GetReportFileName(ReportName))
        Try
            If _formular2Value Then
                ' The True argument allows the reopened workbook to be saved over the existing
                ' report file.
                Dim m As New XlsFile(True)
                m.Open(GetReportFileName(ReportName))
                Dim ShCnt As Integer = m.SheetCount
                ' Every cell of every sheet is visited, including hidden sheets.
                For sh As Integer = 1 To ShCnt
                    m.ActiveSheet = sh
                    Dim RowC As Integer = m.RowCount

                    For r As Integer = 1 To RowC
                        ' ColCountInRow gives the number of stored cells in the row. The loop uses
                        ' index positions, and ColFromIndex maps each one back to its real column
                        ' number.
                        Dim cnt As Integer = m.ColCountInRow(r)
                        For c As Integer = 1 To cnt
                            Try
                                Dim _forv As Object = m.GetCellValueIndexed(r, c, 0)
                                If Not _forv Is Nothing AndAlso TypeOf (_forv) Is TFormula Then
                                    Dim forv As TFormula = _forv
                                    ' Writes must use the real column; the index c would point at
                                    ' the wrong cell in rows with gaps.
                                    Dim cn As Integer = m.ColFromIndex(r, c)
                                    ' The cached result replaces the formula, and the formula text
                                    ' is kept as a cell comment so the source stays visible.
                                    If forv.Text.StartsWith("=TT_XLB_EB") Then
                                        m.SetCellValue(r, cn, forv.Result)
                                        m.SetComment(r, cn, forv.Text)
                                    End If
                                    If forv.Text.StartsWith("=AG_SMLK") Then
                                        m.SetCellValue(r, cn, forv.Result)
                                        m.SetComment(r, cn, forv.Text)
                                    End If
                                    If forv.Text.StartsWith("=VISION_XLB_EB") Then
                                        m.SetCellValue(r, cn, forv.Result)
                                        m.SetComment(r, cn, forv.Text)
                                    End If
                                End If
                            Catch ex As Exception

                            End Try
                        Next
                    Next

                Next
                ' This loop leaves the first visible sheet active, so the saved file opens on a
                ' visible sheet rather than on whichever sheet the scan ended on.
                For sh As Integer = 1 To m.SheetCount
                    m.ActiveSheet = sh
                    If m.SheetVisible = TXlsSheetVisible.Visible Then
                        Exit For
                    End If
                Next
                m.Save(GetReportFileName(ReportName))
            End If
        Catch ex As Exception
            ' Any failure here is only logged, leaving the file exactly as Run wrote it, with its
            ' formulas intact.
            TextLogger.Log("Error when convert TT_XLB_EB, VISION formulars ... to value. this happens with xlsx file.")
        End Try

    End Sub

    ''' <summary>
    ''' Fills the template in memory and hands the filled workbook back through Output; no report
    ''' file is written.
    ''' </summary>
    Public Sub RunInMemory(ByRef Output As FlexCel.XlsAdapter.XlsFile)
        ArrangeDataBeforeRun()
        Dim xls As New FlexCel.XlsAdapter.XlsFile
        ' With overwriting off, the workbook cannot be saved over an existing file.
        xls.AllowOverwritingFiles = False

        ' The template is opened from the path that ArrangeDataBeforeRun has just refreshed or
        ' created.
        xls.Open(GetTemplateName(_templateID))
        _report.Run(xls)
        Output = xls
    End Sub

    ''' <summary>
    ''' Flattens any object list into one table with ObjectShredder and writes a report file from
    ''' the given template.
    ''' </summary>
    Public Shared Sub CreateReportForList(Of T)(ByVal List As IEnumerable(Of T), ByVal pTemplateID As String)
        Dim tbl As New DataTable(pTemplateID)

        Dim d2 As New ObjectShredder(Of T)
        ' The shredded table replaces the table created on the line above, so the shredded table's
        ' name is what the report uses.
        tbl = d2.Shred(List, Nothing, LoadOption.OverwriteChanges)

        Dim m As New FlexelReporter(pTemplateID)
        m._dataTable.Add(tbl)
        m.RuntoFile()
    End Sub

    ''' <summary>
    ''' Writes a report file from tables the caller has already prepared; list order sets sheet
    ''' order in a generated template.
    ''' </summary>
    Public Shared Sub CreateReport(ByVal pTable As List(Of DataTable), ByVal pTemplateID As String)
        Dim m As New FlexelReporter(pTemplateID)
        m._dataTable.AddRange(pTable)
        m.RuntoFile()
    End Sub
    ''' <summary>
    ''' Runs a query and reports its parameters and results, writing a file.
    ''' </summary>
    Public Shared Sub CreateReport(ByVal pQD As velvatix.BO.SQLBuilder.QD, Optional ByVal pTemplateID As String = Nothing)
        ' Without an explicit template id, the query id names the template, so each query can have
        ' its own template.
        If String.IsNullOrEmpty(pTemplateID) Then pTemplateID = pQD.QdId
        Dim m As New FlexelReporter(pTemplateID)
        ' The Parameters table is added before the result table, so a generated template has the
        ' parameters sheet on sheet 2 and the data on sheet 3.
        m._dataTable.Add(QD2Parameters(pQD))
        m._dataTable.Add(QD2Datatable(pQD))
        m.RuntoFile()
    End Sub
    ''' <summary>
    ''' In-memory version of CreateReport for prepared tables; the filled workbook is returned
    ''' through Output.
    ''' </summary>
    Public Shared Sub CreateReportInMemory(ByRef Output As FlexCel.XlsAdapter.XlsFile, ByVal pTable As List(Of DataTable), ByVal pTemplateID As String)
        Dim m As New FlexelReporter(pTemplateID)
        m._dataTable.AddRange(pTable)
        m.RunInMemory(Output)
    End Sub
    ''' <summary>
    ''' In-memory version of CreateReport for a query; tables are added in the same order, and the
    ''' template id defaults to the query id.
    ''' </summary>
    Public Shared Sub CreateReportInMemory(ByRef Output As FlexCel.XlsAdapter.XlsFile, ByVal pQD As velvatix.BO.SQLBuilder.QD, Optional ByVal pTemplateID As String = Nothing)
        If String.IsNullOrEmpty(pTemplateID) Then pTemplateID = pQD.QdId
        Dim m As New FlexelReporter(pTemplateID)
        m._dataTable.Add(QD2Parameters(pQD))
        m._dataTable.Add(QD2Datatable(pQD))
        m.RunInMemory(Output)
    End Sub
#End Region

End Class
