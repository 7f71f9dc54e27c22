' Lists journal records produced by a query definition object: it runs that object's SQL and binds
' the resulting table to a Janus GridEX with a saved or default column layout. The constructor
' takes the query object from the command arguments. Load then sets up the action bar, loads the
' data, applies the layout and hides the navigation buttons. Action bar commands, short action-box
' codes and grid context-menu items all go through RouteCommand, which prints or exports the
' current row's journal, sends checked journals, refreshes, or saves and resets the layout. Two
' small bag classes at the end pair a journal header with another business object.
Imports Janus.Windows.GridEX
Imports System.Windows.Forms
Imports velvatix.BO.SQLBuilder
Imports velvatix.Helper
Imports System.Linq
Imports velvatix.BO
Public Class CQUI
    Inherits velvatix.UI.UIPart
    ''' <summary>
    ''' Column specs that drive positioning and decoration of the grid. The VALUE_04 format has
    ''' positive, negative and zero sections, so 1500000 shows "1,500,000", -2000 shows "-2,000" and
    ''' 0 shows "-". JRNAL_NO is counted, and its "00000" format pads 42 to "00042".
    ''' </summary>
    Friend Shared GridExCol_CJH() As GridExDecor.GridExCol = _
    {New GridExDecor.GridExCol("JRNAL_TYPE", False), _
     New GridExDecor.GridExCol("TREFERENCE", False), _
     New GridExDecor.GridExCol("TRANS_DATE", False), _
     New GridExDecor.GridExCol("VALUE_04", "", "#,##0;-#,##0;-", AggregateFunction.Sum, False) With {._Caption = "Số tiền", ._backColor = Color.LightYellow}, _
     New GridExDecor.GridExCol("STCODE", "ST", False), _
     New GridExDecor.GridExCol("STUDENT_NAME", False), _
     New GridExDecor.GridExCol("STUDENT_FIRST_NAME", False), _
     New GridExDecor.GridExCol("JRNAL_NO", String.Empty, "00000;00000;-", AggregateFunction.Count, False), _
     New GridExDecor.GridExCol("PERIOD", False), _
     New GridExDecor.GridExCol("ANAL_T0", "SC", False), _
     New GridExDecor.GridExCol("ANAL_T1", "CL", False), _
     New GridExDecor.GridExCol("TRANS_DATE", False), _
     New GridExDecor.GridExCol("DESCRIPTN", False), _
     New GridExDecor.GridExCol("ENTRY_BY", False)}
    ''' <summary>
    ''' Serves as the key under which the grid layout is loaded and saved.
    ''' </summary>
    Public Overrides Function GetIdValue() As Object
        Return "CRLIST"
    End Function
    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return SatResourceProxy.ResImg("CJLUI")
        End Get
    End Property

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return SatResourceProxy.ResStr("CashReceiptListing")
        End Get
    End Property
    Protected Overridable Sub GridEX1_FormattingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX1.FormattingRow
        GridExDecor.GridEX1_GroupHeaderDescription(GridEX1, e)
    End Sub
    ''' <summary>
    ''' When the arguments carry no business object, or one that is not a QD, the constructor
    ''' returns after InitializeComponent, so the form still builds but keeps the blank default _QD.
    ''' </summary>
    Sub New(ByVal Args As velvatixCmdArgs)
        SecurityKey = "PSM.BO.CQ"
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        If Args Is Nothing Then
            'PROT-378, only show CJ created by SM
        ElseIf Args.BO Is Nothing Then
            Return
        ElseIf Not TypeOf (Args.BO) Is QD Then
            Return
        Else
            _QD = Args.BO
            ActionBar1.BOFullName = "PSM.BO.CQ"
        End If
        ' Add code to initialize the UI state.
    End Sub
    ''' <summary>
    ''' Always grants access; no permission check is made here.
    ''' </summary>
    Public Overrides Function isPermited() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Any failure while setting up the action bar is swallowed, so the data and grid setup below
    ''' still runs.
    ''' </summary>
    Private Sub CQUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ActionBar1.AddCommand("Print")
            ActionBar1.SpecCmd1 = "Refresh"
            ActionBar1.SpecCmd2 = "SendData"
            ActionBar1.MakeupMyButtons()
        Catch ex As Exception
        End Try
        Try
            'Hide drill down command for "Select..." SQLText (User's select command)
            If Not String.IsNullOrEmpty(_QD.SQLText) Then CmsGridEx1.cmnDrillDown.Visible = False
            LoadDataFromQD(_QD)
            GridEX1.RetrieveStructure()
            ' If loading the stored layout throws, a default layout is built instead: base
            ' decoration, a total row for the Sum and Count aggregates, then column positioning
            ' and decoration.
            Try
                CmsGridEx1.LoadLayout(GetIdValue)
                GridExDecor.DecorateMeWithLayout(GridEX1, GridExCol_CJH)
            Catch ex As Exception
                GridExDecor.DecorQDEXGrid(GridEX1)
                GridEX1.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
                GridExDecor.PositioningColumns(GridEX1, GridExCol_CJH)
                GridExDecor.DecorateMeWithLayout(GridEX1, GridExCol_CJH)
            End Try
            ' Runs after either layout path, so filters kept in a saved layout never hide rows on
            ' open.
            GridExDecor.RemoveAllFilters(GridEX1)
            GridExDecor.SetFirstCurrentCell(GridEX1)
            GridExDecor.SetKryptonThemes(GridEX1)
            ' The listing shows every row of the query at once, so record navigation and query
            ' buttons are hidden.
            btnFirst.Visible = False
            btnLast.Visible = False
            btnNext.Visible = False
            btnPrevious.Visible = False
            btnQuery.Visible = False
            GridExDecor.ShowSelectColumn(GridEX1)
        Catch ex As Exception
            SendMsg(ex)
        End Try

    End Sub

    ''' <summary>
    ''' An empty built SQL only shows a message and leaves the current binding untouched. An
    ''' execution failure is rethrown with the SQL text, and callers report it through SendMsg.
    ''' </summary>
    Private Sub LoadDataFromQD(ByVal _QD As QD)
        Dim sqlCmd As String = _QD.BuildSQL
        If String.IsNullOrEmpty(sqlCmd.Trim) Then
            SendMsg(SatResourceProxy.ResStr("NoDataFound"))
        Else
            Try
                Dim dt As DataTable = SQLCommander.Extract(sqlCmd)
                _QD.DecorateTable(dt)
                BindingSource1.DataSource = dt
            Catch ex As Exception
                Throw New Exception("can not excecute: " & Environment.NewLine & sqlCmd)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns quietly when there is no query object. The first cell is reset because rebinding
    ''' replaces the rows.
    ''' </summary>
    Public Overrides Sub RefreshUIPart()
        Try
            If _QD Is Nothing Then Return
            LoadDataFromQD(_QD)
            GridExDecor.SetFirstCurrentCell(GridEX1)
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Every command source ends here. Unknown commands fall through to the base class, and any
    ''' exception is shown as a message instead of propagating.
    ''' </summary>
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            If "Exit" = cmd Then
                ' Saves the layout on close unless a reset has cleared the flag.
                If _SaveLayoutOnClose Then CmsGridEx1.SaveLayoutToFile(GetIdValue)
                Me.Close()
            ElseIf cmd = "cmnSaveLayout" Then
                CmsGridEx1.SaveLayoutToFile(GetIdValue)
            ElseIf "cmnResetLayout" = cmd Then
                cmsGridEx.ResetLayout(GetIdValue)
                ' Stops the close handler from saving the layout again over the reset.
                _SaveLayoutOnClose = False
            ElseIf cmd = "Excel" Then
                ' A journal is identified by its JRNAL_NO and ANAL_T0 values, and the number is
                ' converted with CInt before the header is fetched.
                If GridEX1.CurrentRow Is Nothing OrElse GridEX1.CurrentRow.DataRow Is Nothing Then Exit Sub
                Dim jn As String = GridEX1.CurrentRow.DataRow("JRNAL_NO")
                Dim ay As String = GridEX1.CurrentRow.DataRow("ANAL_T0")
                Dim cjh As CYTERIA.BO.CJH = CYTERIA.BO.CJH.GetCJH(CInt(jn), ay)
                Dim Report As String = cjh.JrnalTypeInfo.ReportDefinition
                ' If the journal type defines no report, the user picks one. An empty choice, such
                ' as a cancel, ends the command.
                If String.IsNullOrEmpty(Report) Then Report = ValueSelector.SelectValue("RD", "Chọn định dạng in phiếu", "")
                If String.IsNullOrEmpty(Report) Then Return

                ' Excel writes the report file and opens it through the shell, while Print hands
                ' the same data to another part.
                Dim dst As List(Of Data.DataTable) = CJUI.CJ2Dataset(cjh)
                CYTERIA.BO.FlexelReporter.CreateReport(dst, Report)
                Process.Start(CYTERIA.BO.FlexelReporter.GetReportFileName(Report))
            ElseIf cmd = "Print" Then
                If GridEX1.CurrentRow Is Nothing OrElse GridEX1.CurrentRow.DataRow Is Nothing Then Exit Sub
                Dim n As String = GridEX1.CurrentRow.DataRow("JRNAL_NO")
                Dim ay As String = GridEX1.CurrentRow.DataRow("ANAL_T0")
                Dim cjh As CYTERIA.BO.CJH = CYTERIA.BO.CJH.GetCJH(CInt(n), ay)
                Dim Report As String = cjh.JrnalTypeInfo.ReportDefinition
                If String.IsNullOrEmpty(Report) Then Report = ValueSelector.SelectValue("RD", "Chọn định dạng in phiếu", "")
                If String.IsNullOrEmpty(Report) Then Return
                Dim dst As List(Of Data.DataTable) = CJUI.CJ2Dataset(cjh)
                ' Passes the report code and data tables to the "DGUI" part through SendCmd.
                SendCmd("DGUI", New RD_ParamsBag With {.RdCode = Report, .Data = dst})
            ElseIf "SendData" = cmd Then
                ' Only journals whose SendData returns a positive value are counted. For example,
                ' three checked rows with two positive results report 2, after which the list is
                ' reloaded.
                Dim rs As Janus.Windows.GridEX.GridEXRow() = GridEX1.GetCheckedRows
                If rs.Count = 0 Then
                    SendMsg("Chọn các nhật ký bạn muốn gửi")
                    Return
                End If
                Dim result As Integer = 0
                For Each rw As Janus.Windows.GridEX.GridEXRow In rs
                    If rw IsNot Nothing AndAlso rw.DataRow IsNot Nothing Then
                        Dim jn As String = rw.DataRow("JRNAL_NO")
                        Dim ay As String = rw.DataRow("ANAL_T0")
                        If BO.CJH.SendData(jn, ay) > 0 Then result += 1
                    End If
                Next
                SendMsg("{0} phiếu thu/chi của trường {1} được gửi đi", result, BO.psmContext.SchoolID)
                RefreshUIPart()
            ElseIf "Escape" = cmd Then
                ActionBar1.FocusActionBox(True)
            ElseIf "Refresh" = cmd Then
                RefreshUIPart()
            Else
                MyBase.RouteCommand(cmd)
            End If
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Layout commands are handled here; any other item is forwarded with the sender's text as its
    ''' argument.
    ''' </summary>
    Private Sub CmsGridEx1_MenuItemSelected(ByVal sender As Object, ByVal cmd As String) Handles CmsGridEx1.MenuItemSelected
        Select Case cmd
            Case "cmnSaveLayout", "cmnResetLayout"
                RouteCommand(cmd)
            Case Else
                SendCmd(cmd, sender.ToString)
        End Select
    End Sub
    ''' <summary>
    ''' "i", "re" and "x" map to Print, Refresh and Exit. Any other code is uppercased and passed to
    ''' RouteCommand.
    ''' </summary>
    Private Sub ActionBar1_ActionBoxCommand(ByVal Shortcommand As String) Handles ActionBar1.ActionBoxCommand
        Select Case Shortcommand.ToLower
            Case "i"
                RouteCommand("Print")
            Case "re"
                RouteCommand("Refresh")
            Case "x"
                RouteCommand("Exit")
            Case Else
                RouteCommand(Shortcommand.ToUpper)
        End Select
    End Sub

    Private Sub ActionBar1_BarCommand(ByVal command As String) Handles ActionBar1.BarCommand
        RouteCommand(command)
    End Sub
    ''' <summary>
    ''' Starts as a blank query so Load can read SQLText even when the constructor received no
    ''' usable object.
    ''' </summary>
    Private _QD As QD = QD.BlankQD("")
    ''' <summary>
    ''' Dùng thay thế khi muốn bỏ hẳn Layout (ResetLayout)
    ''' </summary>
    ''' <remarks></remarks>
    Private _SaveLayoutOnClose As Boolean = True
End Class

''' <summary>
''' Plain holder that carries a list and a journal header together and has no behavior.
''' </summary>
Public Class LQ_CR_Bag
    Public _LQList As BO.LA.LQList
    Public _CJH As BO.CJH
End Class
''' <summary>
''' Plain holder that pairs an SM object with a journal header.
''' </summary>
Public Class SM_CR_Bag
    Public _SM As BO.SM
    Public _CJH As BO.CJH
End Class
