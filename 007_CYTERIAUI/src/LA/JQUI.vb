Imports Janus.Windows.GridEX
Imports CYTERIA.BO

Namespace LA
''' <summary>
''' Journal query (JQ): the posted lines of one journal of the ledger, opened on the journal a
''' grid drills to. The lines' details and allocations are amended and posted as revisions; the
''' journal is reversed into a period, recalled while rough posted, reported, and the ledger's
''' journals are stepped through in number order.
''' </summary>
Public Class JQUI
    Inherits UISheet

    ''' <summary>
    ''' The columns of a journal's lines, posted (LQ) or still in entry (JLine, JILine), in every
    ''' grid and preview that shows them.
    ''' </summary>
    Public Shared GridExCol_JQ() As GridExDecor.GridExCol = {
        New GridExDecor.GridExCol("JrnalLine", String.Empty, "000;000;-", AggregateFunction.Count),
        New GridExDecor.GridExCol("AccntCode", "CA"),
        New GridExDecor.GridExCol("Descriptn", True),
        New GridExDecor.GridExCol("Debit", String.Empty, Context.velvatixContext.FormatStr_FinanceAmount, AggregateFunction.Sum),
        New GridExDecor.GridExCol("Credit", String.Empty, Context.velvatixContext.FormatStr_FinanceAmount, AggregateFunction.Sum),
        New GridExDecor.GridExCol("Period", False),
        New GridExDecor.GridExCol("TransDate", String.Empty, Context.velvatixContext.FormatStr_Date),
        New GridExDecor.GridExCol("DueDate", String.Empty, Context.velvatixContext.FormatStr_Date, True),
        New GridExDecor.GridExCol("Treference", False),
        New GridExDecor.GridExCol("JrnalType", False),
        New GridExDecor.GridExCol("Allocation", False),
        New GridExDecor.GridExCol("AnalT0", "T0", True),
        New GridExDecor.GridExCol("AnalT1", "T1", True),
        New GridExDecor.GridExCol("AnalT2", "T2", True),
        New GridExDecor.GridExCol("AnalT3", "T3", True),
        New GridExDecor.GridExCol("AnalT4", "T4", True),
        New GridExDecor.GridExCol("AnalT5", "T5", True),
        New GridExDecor.GridExCol("AnalT6", "T6", True),
        New GridExDecor.GridExCol("AnalT7", "T7", True),
        New GridExDecor.GridExCol("AnalT8", "T8", True),
        New GridExDecor.GridExCol("AnalT9", "T9", True)}

    ''' <summary>
    ''' Zero means no journal. Load then skips the first refresh, and Report and Excel do nothing.
    ''' </summary>
    Protected _jrnalNo As Integer = 0

    ''' <summary>
    ''' Args.ID is the journal number, as the grids' drill to journal sends it.
    ''' </summary>
    Public Sub New(ByVal Args As velvatixCmdArgs)
        ' TryParse writes 0 when the ID is not a whole number, e.g. "12a" gives 0, so a bad
        ' argument opens an empty sheet instead of failing.
        If Args IsNot Nothing Then Integer.TryParse(Args.ID, _jrnalNo)
        ' An empty list lets the grid bind before any journal has been loaded.
        _List = BO.LA.LQList.EmptyLQList
        InitializeComponent()
        SecurityKey = "CYTERIA.BO.LA.JQ"
    End Sub

    Public Overrides Function GetIdValue() As Object
        Return "JQ"
    End Function

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return SatResourceProxy.ResStr("JQUI")
        End Get
    End Property

    Public Overrides ReadOnly Property IsolatedFileName() As String
        Get
            ' Gives "JQUI", the name the grid layout is saved and loaded under.
            Return GetIdValue() & "UI"
        End Get
    End Property

    ''' <summary>
    ''' The ledger whose journals are shown: the current one.
    ''' </summary>
    Protected Overridable ReadOnly Property Ledger() As String
        Get
            Return Context.velvatixContext.CurrentLDG
        End Get
    End Property

    Private Sub JQUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If DesignMode Then Exit Sub
        ActionBar1.Cmds = {"AmendDetails", "PostRevision", "|", "PostReversal", "Recall", "|", "Report", "Excel"}
        ActionBar1.MakeupMyButtons()
        ' The journal is loaded only when a number above zero came in the arguments.
        If _jrnalNo > 0 Then RouteCommand("Refresh")
        ' If the saved layout fails to load or apply, the grid falls back to the built-in Decor_JQ
        ' decoration instead of failing the load.
        Try
            CmsGridEx1.LoadLayout(IsolatedFileName)
            GridExDecor.DecorateMeWithLayout(GridEX1, GridExCol_JQ)
        Catch ex As Exception
            GridExDecor.Decor_JQ(GridEX1)
        End Try
        GridExDecor.SetKryptonThemes(GridEX1)
        ' The ledger's journal table (JInfoTable) is the current ledger's, so stepping through
        ' journals is offered only there.
        Dim stepping As Boolean = (Ledger = Context.velvatixContext.CurrentLDG)
        btnFirst.Visible = stepping
        btnPrevious.Visible = stepping
        btnNext.Visible = stepping
        btnLast.Visible = stepping
        btnQuery.Visible = True
    End Sub

    Public Overrides Sub RefreshUIPart()
        ' The lines are fetched by journal number and ledger and rebound, the first cell is
        ' selected, and the header shows the number.
        _List = BO.LA.LQList.GetByJournalNoInLedger(_jrnalNo.ToString, Ledger)
        BindBO()
        GridExDecor.SetFirstCurrentCell(GridEX1)
        Part.ValuesPrimary.Description = String.Format("{0} {1}", SatResourceProxy.ResStr("JRNAL_NO"), _jrnalNo)
    End Sub

    Private Sub ShowJournal(ByVal jrnalNo As Integer)
        _jrnalNo = jrnalNo
        RefreshUIPart()
    End Sub

    ''' <summary>
    ''' Journals of the ledger to pick from, one entry a journal number.
    ''' </summary>
    Private Function JournalsOfLedger() As List(Of SimpleInfo)
        ' Two placeholders in the query text are replaced: {XXX} by the current business entity
        ' code, and {LLL} by the ledger with every "A" turned into "L".
        Dim sql As String = QDFactory.Ledger.JInfoList().Replace("{XXX}", Context.velvatixContext.CurrentBECode).Replace("{LLL}", Ledger.Replace("A", "L"))
        Dim journals As New List(Of SimpleInfo)
        For Each r As DataRow In velvatix.BO.SQLCommander.Extract(sql, "").Rows
            ' Rows that repeat a journal number are skipped, so the first row of each number
            ' supplies its reference, period and type.
            If journals.Exists(Function(j) j._Code = r("JRNAL_NO").ToString) Then Continue For
            journals.Add(New SimpleInfo With {._Code = r("JRNAL_NO").ToString, ._LookUp = r("TREFERENCE").ToString.Trim,
                                              ._Description = String.Format("{0} {1}", r("PERIOD"), r("JRNAL_TYPE")).Trim})
        Next
        Return journals
    End Function

    Private Sub FlexcelOuput(ByVal cmd As String)
        ' The whole journal is loaded to find its type's report definition. If there is none, the
        ' user picks a JL layout, and an empty pick cancels with a message.
        Dim pJ As BO.LA.J = BO.LA.J.GetJ(_jrnalNo, Ledger)
        Dim rdCode As String = pJ.JrnalTypeInfo.ReportDefinition
        If String.IsNullOrEmpty(rdCode) Then
            rdCode = ValueSelector.SelectValue(RDInfoList.GetRDInfoList_ByLayoutType("JL"), SatResourceProxy.ResStr("Journal doesn't have a default layout. Please select one layout below"), "")
        End If
        If String.IsNullOrEmpty(rdCode) Then
            SendMsg(SatResourceProxy.ResStr("Cancel preview report"))
            Return
        End If
        Dim dsl = DataSetFactory.GetJQDataset(pJ)
        ' Report hands the layout code and dataset to DGUI. Excel writes the report file and opens
        ' it with the program the system associates with that file.
        If cmd = "Report" Then
            SendCmd("DGUI", New RD_ParamsBag() With {.RdCode = rdCode, .Data = dsl})
        Else
            FlexelReporter.CreateReport(dsl, rdCode)
            Process.Start(FlexelReporter.GetReportFileName(rdCode))
        End If
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                ' First and Last come from the journal table's bounds, and Next and Previous are
                ' taken relative to the journal now shown.
                Case "First" : ShowJournal(BO.LA.JInfoTable.LowestJournal)
                Case "Last" : ShowJournal(BO.LA.JInfoTable.HighestJournal)
                Case "Next" : ShowJournal(BO.LA.JInfoTable.NextJournal(_jrnalNo))
                Case "Previous" : ShowJournal(BO.LA.JInfoTable.PreviousJournal(_jrnalNo))
                Case "Query"
                    Dim picked As Integer
                    ' A cancelled or non-numeric pick leaves the current journal on screen.
                    If Integer.TryParse(ValueSelector.SelectValue(JournalsOfLedger(), PartTitle, ""), picked) Then ShowJournal(picked)
                Case "Refresh"
                    RefreshUIPart()
                Case "PostReversal"
                    Dim lines As BO.LA.LQList = CType(_List, BO.LA.LQList)
                    ' With no lines there is nothing to reverse. The first line's period seeds the
                    ' period prompt, and a Nothing answer means the user cancelled.
                    If lines.Count = 0 Then Exit Select
                    Dim period As SmartPeriod = ReversalPeriod.GetPeriod(New SmartPeriod(lines(0).Period))
                    If period Is Nothing Then Exit Select
                    ' PostReversalJ returns the new journal's number, which is shown in the
                    ' message before the sheet reloads.
                    Dim reversal As Integer = BO.LA.J.PostReversalJ(_jrnalNo, period, Ledger)
                    SendMsg(String.Format(SatResourceProxy.ResStr("JPOSTED"), reversal))
                    RefreshUIPart()
                Case "Recall"
                    ' Whatever Recall returns is passed to the journal entry screen as its
                    ' argument.
                    SendCmd("JED", BO.LA.J.Recall(_jrnalNo))
                Case "Report", "Excel"
                    If _jrnalNo > 0 Then FlexcelOuput(cmd)
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            ' Errors from any command are reported through SendMsg rather than raised.
            SendMsg(ex)
        End Try
    End Sub
End Class
End Namespace
