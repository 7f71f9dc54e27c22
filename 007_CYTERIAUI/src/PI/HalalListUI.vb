' Two query parts for stock movements. MLSUI builds a movement-listing query definition. On Excel,
' Report or Print it asks for a layout of type "ML", turns the query into a list of data tables,
' and then either writes and opens an Excel file or hands the tables and layout code to the "DGUI"
' part. MQUI shows the lines of one movement reference in a grid. Its Query command lets the user
' pick a reference, reloads _List and rebinds. Report and Excel build their data from that same
' reference, and Amend hands off to the base sheet and then re-locks columns according to the
' user's permissions.
Imports Janus.Data.v3.UIControls
Imports Janus.Windows.GridEX

Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports CYTERIA.BO
Imports CYTERIA.BO.PI
Imports CYTERIA.BO.ToolKit
Imports velvatix.Security


Namespace PI


Public Class MLSUI
    Inherits UIQueryPart

#Region " Events "



#End Region

    Public Sub New()
        MyBase.New()

        SecurityKey = "velvatix.BO.PI.ML"

        InitializeComponent()
        ' If building the query definition throws, the error is only reported through SendMsg, so
        ' the part is still constructed.
        Try
            _QD = QDFactory.Movement.BuildMovementListing()

        Catch ex As Exception
            SendMsg(ex)
        End Try

        _workingMode = WorkingMode.HideMyQueries
    End Sub

    Public Overrides Function GetIdValue() As Object
        Return "MLS"
    End Function

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "In phiếu xuất nhập kho-Chọn tiêu chí"

        End Get
    End Property

    ''' <summary>
    ''' Asks the user for a layout first, so cancelling costs no data fetch. Only then does it build
    ''' the data tables from _QD and route them by command.
    ''' </summary>
    Private Sub FlexcelOuput(ByVal cmd As String)
        Dim rdCode As String
        Dim layout As RDInfoList
        layout = RDInfoList.GetRDInfoList_ByLayoutType("ML")
        rdCode = ValueSelector.SelectValue(layout, ResStr("Please select one layout below"), "")

        ' An empty result from the selector is taken as a cancel; nothing is fetched or written.
        If String.IsNullOrEmpty(rdCode) Then
            SendMsg(ResStr("Cancel preview report"))
            Exit Sub
        End If

        ' The wait cursor is restored at the end on success. If anything below throws,
        ' RouteCommand's handler and its final line restore it instead.
        Cursor = Cursors.WaitCursor
        Dim ds As List(Of DataTable)
        ds = DataSetFactory.GetMLDataset(_QD)

        ' "Report" and "Print" share one path to the DGUI part, which receives both the tables and
        ' the chosen layout code.
        If cmd = "Excel" Then
            FlexelReporter.CreateReport(ds, rdCode)
            Process.Start(FlexelReporter.GetReportFileName(rdCode))
            ' rdCode fills both {0} placeholders, so a layout code ML01 names ML01.xls twice in
            ' the message.
            SendMsg(ResStr("Phiếu đã được ghi ra tệp Excel {0}.xls. Đang mở {0}.xls ..."), rdCode)
        ElseIf cmd = "Report" OrElse cmd = "Print" Then
            SendCmd("DGUI", New RD_ParamsBag With {.Data = ds, .RdCode = rdCode})
        End If


        Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Only the three output commands are handled here; every other command goes to the base part.
    ''' Exceptions are reported and the cursor is reset on every path.
    ''' </summary>
    Protected Overrides Sub RouteCommand(ByVal cmd As String)

        Try

            Select Case cmd

                Case "Excel", "Report", "Print"
                    FlexcelOuput(cmd)

                Case Else
                    MyBase.RouteCommand(cmd)

            End Select

        Catch ex As Exception
            SendMsg(ex)
            Cursor = Cursors.Arrow
        End Try
        Cursor = Cursors.Arrow
    End Sub

End Class

#Region ""
#End Region

#Region " Movement UI "
Public Class MQUI
    Inherits UISheet

#Region " Member "
    ''' <summary>
    ''' Column layout used in two ways. Load falls back to it when no saved layout loads, and Load
    ''' always decorates the grid with it. The numeric format has positive;negative;zero sections,
    ''' so 1234.5 shows "1,234.5", -2 shows "-2", and 0 shows "-". Received, Issued and SValue2 are
    ''' summed, while LatCost is averaged.
    ''' </summary>
    Public Shared GridExCol_MQ As GridExDecor.GridExCol() = _
        New GridExDecor.GridExCol() {New GridExDecor.GridExCol("MvmntDate", False), _
                New GridExDecor.GridExCol("MvmntLine", False), _
                New GridExDecor.GridExCol("ItemCode", False), _
                New GridExDecor.GridExCol("Descriptn", False), _
                New GridExDecor.GridExCol("RecptRef", True), _
                New GridExDecor.GridExCol("Location", False), _
                New GridExDecor.GridExCol("AuditDate", True), _
                New GridExDecor.GridExCol("Received", String.Empty, "#,###.#####;-#,###.#####;-", AggregateFunction.Sum, False), _
                New GridExDecor.GridExCol("Issued", String.Empty, "#,###.#####;-#,###.#####;-", AggregateFunction.Sum, False), _
                New GridExDecor.GridExCol("LatCost", String.Empty, velvatixContext.FormatStr_BusinessValue, AggregateFunction.Average, True), _
                New GridExDecor.GridExCol("SValue2", String.Empty, velvatixContext.FormatStr_BusinessValue, AggregateFunction.Sum, True), _
                New GridExDecor.GridExCol("Period", False), _
                New GridExDecor.GridExCol("Mvmnt_Type", False), _
                New GridExDecor.GridExCol("AnalM0", "M0", True), _
                New GridExDecor.GridExCol("AnalM1", "M1", True), _
                New GridExDecor.GridExCol("AnalM2", "M2", True), _
                New GridExDecor.GridExCol("AnalM3", "M3", True), _
                New GridExDecor.GridExCol("AnalM4", "M4", True), _
                New GridExDecor.GridExCol("AnalM5", "M5", True), _
                New GridExDecor.GridExCol("AnalM6", "M6", True), _
                New GridExDecor.GridExCol("AnalM7", "M7", True), _
                New GridExDecor.GridExCol("AnalM8", "M8", True), _
                New GridExDecor.GridExCol("AnalM9", "M9", True)}

    ''' <summary>
    ''' Reference of the movement on screen. An empty value means the sheet holds a new, empty list
    ''' rather than a loaded one.
    ''' </summary>
    Dim _movRef As String = String.Empty


    Const STR_MINFOTABLE = "MINFOTABLE"

#End Region


#Region " Constructor "
    ''' <summary>
    ''' A missing argument or a blank ID opens an empty list. Otherwise the trimmed ID becomes the
    ''' reference whose lines are loaded.
    ''' </summary>
    Public Sub New(ByVal Args As velvatixCmdArgs)
        MyBase.New()


        InitializeComponent()

        If Not (Args Is Nothing) AndAlso Not String.IsNullOrEmpty(Args.ID) Then
            _movRef = Args.ID.Trim
            _List = IAList.GetIAListByMvmntRef(_movRef)
        Else
            _List = IAList.NewIAList

        End If
        SecurityKey = "psm.BO.PI.MQ"

    End Sub

    Public Overrides Function GetIdValue() As Object
        Return "MQUI"

    End Function


#End Region

#Region " Override "

    ''' <summary>
    ''' Also the key passed to CmsGridEx1.LoadLayout, so a saved grid layout is tied to this name.
    ''' </summary>
    Public Overrides ReadOnly Property IsolatedFileName() As String
        Get
            Return "MQUI"
        End Get
    End Property

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "Truy vấn theo số phiếu"
        End Get

    End Property
    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return ResImg("ME")
        End Get
    End Property


    Public Overrides ReadOnly Property ExtendedDescriptn() As String
        Get
            ' Before any reference is picked, this reads as the label followed by an empty value.
            Return String.Format("{0}: {1}", "Tham chiếu lưu chuyển kho", _movRef)
        End Get

    End Property

    ''' <summary>
    ''' In the designer nothing runs. When loading the saved layout throws, the grid gets global
    ''' properties and the GridExCol_MQ arrangement, and errors in that fallback are ignored.
    ''' Decoration and filters below apply in both cases.
    ''' </summary>
    Private Sub MLSUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.DesignMode Then Exit Sub

        Try ' Menu and Toolbar
            ActionBar1.AddCommand("PostReversal")

            ActionBar1.AddCommand("|")

            ActionBar1.AddCommand("Report")


            ActionBar1.AddCommand("SendData")
            ActionBar1.MakeupMyButtons()

            CmsGridEx1.LoadLayout(IsolatedFileName)

        Catch ex As Exception
            Try
                GridExDecor.SetGridGlobalProperties(GridEX1)
                GridExDecor.ArrangeMyColumnsWithLayout(GridEX1, GridExCol_MQ)

            Catch ex2 As Exception

            End Try
        End Try

        ' Decor
        GridExDecor.DecorateMeWithLayout(GridEX1, GridExCol_MQ)

        ' Existing filters are cleared first, so the unallocated filter is the only one left on
        ' the grid.
        GridExDecor.RemoveAllFilters(GridEX1)
        GridExDecor.Add_UnAllocatedFilter(GridEX1)
        GridExDecor.SetFirstCurrentCell(GridEX1)


        btnQuery.Visible = True

        GridExDecor.SetKryptonThemes(GridEX1)
    End Sub


    ' Disable Command bases on Security
    Private Sub ApplyMQAmendingPermission()
        ' For each missing right, the matching columns become read-only, lose their header image
        ' and get their cell style reset. Standard, latest and average cost each lock their cost
        ' and value column as a pair.
        Try

            Dim col As Janus.Windows.GridEX.GridEXColumn

            If Not Permission.isPermited("velvatix.BO.PI.MQ.SetSTDCost") Then
                col = GridEX1.RootTable.Columns("StdCost")
                col.EditType = EditType.NoEdit
                col.HeaderImage = Nothing
                col.CellStyle.Reset()

                col = Nothing

                col = GridEX1.RootTable.Columns("StdValue")
                col.EditType = EditType.NoEdit
                col.HeaderImage = Nothing
                col.CellStyle.Reset()

                col = Nothing

            End If

            If Not Permission.isPermited("velvatix.BO.PI.MQ.SetLATCost") Then
                col = GridEX1.RootTable.Columns("LatCost")
                col.EditType = EditType.NoEdit
                col.HeaderImage = Nothing
                col.CellStyle.Reset()

                col = Nothing

                col = GridEX1.RootTable.Columns("LatValue")
                col.EditType = EditType.NoEdit
                col.HeaderImage = Nothing
                col.CellStyle.Reset()

                col = Nothing

            End If

            If Not Permission.isPermited("velvatix.BO.PI.MQ.SetAVECost") Then
                col = GridEX1.RootTable.Columns("AveCost")
                col.EditType = EditType.NoEdit
                col.HeaderImage = Nothing
                col.CellStyle.Reset()

                col = Nothing

                col = GridEX1.RootTable.Columns("AveValue")
                col.EditType = EditType.NoEdit
                col.HeaderImage = Nothing
                col.CellStyle.Reset()

                col = Nothing

            End If

            ' One right per analysis column: for i = 3, lacking "velvatix.BO.PI.MQ.AmendM3" locks
            ' AnalM3.
            For i As Integer = 0 To 9
                If Not Permission.isPermited("velvatix.BO.PI.MQ.AmendM" & i) Then
                    col = GridEX1.RootTable.Columns("AnalM" & i)
                    col.EditType = EditType.NoEdit
                    col.HeaderImage = Nothing
                    col.CellStyle.Reset()

                    col = Nothing
                End If
            Next


        Catch ex As Exception
            SendMsg(ex)

        End Try
    End Sub


#End Region

#Region " Method "

    ''' <summary>
    ''' The layout comes from the first line whose movement type is not "SYSTM", via that type's
    ''' DocFormat. The user is asked only when no such line exists or its DocFormat is empty. For
    ''' example, with a SYSTM line followed by a receipt line, the receipt's format is used.
    ''' </summary>
    Private Sub FlexcelOuput(ByVal cmd As String)
        Dim rdCode As String = String.Empty
        For Each ml As IA In CType(_List, IAList)
            If Not ml.MvmntType = "SYSTM" Then
                rdCode = ml.MvmntTypeInfo.DocFormat
                Exit For
            End If
        Next
        Dim layout As RDInfoList
        layout = RDInfoList.GetRDInfoList_ByLayoutType("ML")

        If String.IsNullOrEmpty(rdCode) Then
            rdCode = ValueSelector.SelectValue(layout, "Hãy chọn mẫu báo cáo bên dưới", "")
        End If

        If String.IsNullOrEmpty(rdCode) Then
            SendMsg("Hủy tác vụ")
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        Dim ds As List(Of DataTable)
        ' The data is rebuilt from the movement reference, not from the lines already bound in
        ' _List.
        ds = DataSetFactory.GetMQDataset(_movRef, "")

        ' The wait cursor is not reset here; RouteCommand's last line does it.
        If cmd = "Report" Then
            SendCmd("DGUI", New RD_ParamsBag With {.RdCode = rdCode, .Data = ds})
        ElseIf cmd = "Excel" Then
            FlexelReporter.CreateReport(ds, rdCode)
            Process.Start(FlexelReporter.GetReportFileName(rdCode))
            SendMsg(ResStr("Dữ liệu được ghi ra tệp Excel {0}.xls. Đang mở {0}.xls ..."), rdCode)
        End If


    End Sub

    ''' <summary>
    ''' Reloads from _movRef with the same rule as the constructor, then rebinds the grid to the new
    ''' list.
    ''' </summary>
    Public Overrides Sub RefreshUIPart()
        Cursor = Cursors.WaitCursor

        If Not String.IsNullOrEmpty(_movRef) Then
            _List = IAList.GetIAListByMvmntRef(_movRef)
        Else
            _List = IAList.NewIAList
        End If

        BindBO()
        Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' The movements that MQSelector lists, one entry a movement, by its reference. The table is
    ''' built anew, so movements posted since the last pick are listed.
    ''' </summary>
    Private Shared Function MovementsOfLedger() As List(Of SimpleInfo)
        MQSelector.InvalidateCache()
        ' Each row becomes one entry keyed by the trimmed MVMNT_REF, with BATCH_NO as the lookup.
        ' The description joins period, type and location with spaces and is trimmed, so PERIOD
        ' "7", MVMNT_TYPE "RC" and an empty LOCATION give "7 RC".
        Return (From r As DataRow In MQSelector.GetMQSelector().Rows
                Select New SimpleInfo With {._Code = r("MVMNT_REF").ToString.Trim, ._LookUp = r("BATCH_NO").ToString.Trim,
                                            ._Description = String.Format("{0} {1} {2}", r("PERIOD"), r("MVMNT_TYPE"), r("LOCATION")).Trim}).ToList
    End Function

    ''' <summary>
    ''' Query, Report, Excel and Amend are handled here and the rest go to the sheet. Any exception
    ''' is reported, and the cursor is reset afterwards in every case.
    ''' </summary>
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case "Query"
                    Dim picked As String = ValueSelector.SelectValue(MovementsOfLedger(), PartTitle, "")
                    ' Cancelling keeps the current movement and its lines.
                    If String.IsNullOrEmpty(picked) Then Exit Select
                    _movRef = picked
                    ' The picked code becomes the reference, so the refresh loads that movement's
                    ' lines and the grid is rebound to them.
                    RefreshUIPart()
                Case "Report", "Excel"
                    FlexcelOuput(cmd)
                Case "Amend"
                    ' The sheet's Amend opens the columns, then the role's rights lock them again.
                    MyBase.RouteCommand(cmd)
                    ApplyMQAmendingPermission()
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Cursor = Cursors.Arrow
    End Sub

#End Region
End Class

#End Region

End Namespace
