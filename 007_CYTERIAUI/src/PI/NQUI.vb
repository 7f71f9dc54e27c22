' Shows the results of an inventory movement inquiry in a grid and handles the commands that act
' on those results. The constructor takes the query definition (QD) from its command arguments.
' RefreshUIPart runs that query into an IAList and binds it. Load shapes the grid from a saved
' layout, or from the shared GridExCol_NQ definitions when the layout fails. RouteCommand uses the
' bound list and _QD to print, split a row, amend or export, and when amending it locks columns
' the user has no permission to change.
Imports CYTERIA.BO
Imports velvatix.Helper

Namespace PI
Public Class NQUI
    Inherits UISheet

    ''' <summary>
    ''' In each format string the three sections cover positive, negative and zero values. For
    ''' example, 1234.5 shows as "1,234.5", -2 shows as "-2" and 0 shows as "-". Received, Issued
    ''' and SValue2 are totalled, while LatCost is averaged. The captions M0 to M9 match the AmendM0
    ''' to AmendM9 permissions checked in ApplyIQAmendingPermission.
    ''' </summary>
    Public Shared GridExCol_NQ() As GridExDecor.GridExCol = _
        {
        New GridExDecor.GridExCol("MvmntDate", False), _
        New GridExDecor.GridExCol("Location", False), _
        New GridExDecor.GridExCol("ItemCode", False), _
        New GridExDecor.GridExCol("Descriptn", False), _
        New GridExDecor.GridExCol("Mvmnt_Type", False), _
        New GridExDecor.GridExCol("MvmntRef", False), _
        New GridExDecor.GridExCol("MvmntLine", False), _
        New GridExDecor.GridExCol("RecptRef", True), _
        New GridExDecor.GridExCol("AuditDate", True), _
        New GridExDecor.GridExCol("Received", String.Empty, "#,###.#####;-#,###.#####;-", Janus.Windows.GridEX.AggregateFunction.Sum, False), _
        New GridExDecor.GridExCol("Issued", String.Empty, "#,###.#####;-#,###.#####;-", Janus.Windows.GridEX.AggregateFunction.Sum, False), _
        New GridExDecor.GridExCol("LatCost", String.Empty, velvatix.Helper.Context.velvatixContext.FormatStr_BusinessValue, Janus.Windows.GridEX.AggregateFunction.Average, True), _
        New GridExDecor.GridExCol("SValue2", String.Empty, velvatix.Helper.Context.velvatixContext.FormatStr_BusinessValue, Janus.Windows.GridEX.AggregateFunction.Sum, True), _
        New GridExDecor.GridExCol("Period", False), _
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
    ''' This is set only in the constructor. When it is Nothing, refresh shows an empty list and
    ''' Print uses the title and ExtendedDescriptn in place of query details.
    ''' </summary>
    Private _QD As velvatix.BO.SQLBuilder.QD

    Public Sub New(ByVal Args As velvatix.Helper.velvatixCmdArgs)
        ' Missing arguments, or a BO of any other type, leave _QD as Nothing without raising an
        ' error.
        If Not Args Is Nothing AndAlso Not Args.BO Is Nothing AndAlso TypeOf Args.BO Is velvatix.BO.SQLBuilder.QD Then
            Me._QD = CType(Args.BO, velvatix.BO.SQLBuilder.QD)
        End If
        ' _List holds an empty list before the designer code runs, so it is not Nothing from
        ' construction on.
        Me._List = CYTERIA.BO.PI.IAList.NewIAList
        InitializeComponent()
        Me.SecurityKey = "cyteria.BO.PI.NQ"
    End Sub

    Public Overrides Function GetIdValue() As Object
        Return "NQUI"
    End Function

    ''' <summary>
    ''' This also serves as the key for the saved grid layout loaded in NQUI_Load.
    ''' </summary>
    Public Overrides ReadOnly Property IsolatedFileName() As String
        Get
            Return "NQUI"
        End Get
    End Property

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return velvatix.Helper.SatResourceProxy.ResStr("Inventory Inquiry")
        End Get
    End Property

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return velvatix.Helper.SatResourceProxy.ResImg("IC")
        End Get
    End Property

    Public Overrides Sub RefreshUIPart()
        ' Finally restores the cursor even when the query throws. The exception itself is not
        ' caught here and goes on to the caller.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Try
        If Not Me._QD Is Nothing Then
            ' Each refresh replaces the whole list with a new query result, and BindBO then
            ' rebinds the grid to it.
            Me._List = CYTERIA.BO.PI.IAList.GetIAListByQD(Me._QD)
        Else
            Me._List = CYTERIA.BO.PI.IAList.NewIAList
        End If
        Me.BindBO()
        Finally
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        End Try
    End Sub

    Private Sub NQUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Me.DesignMode Then Exit Sub

        Try
            Me.ActionBar1.BOFullName = Me.SecurityKey
            Me.ActionBar1.AddCommand("AmendAllocation")
            Me.ActionBar1.MakeupMyButtons()
            ' If loading the saved layout or decorating fails, the grid is rebuilt from
            ' GridExCol_NQ: global properties first, then column order, then decoration.
            Me.CmsGridEx1.LoadLayout(Me.IsolatedFileName)
            GridExDecor.DecorateMeWithLayout(Me.GridEX1, GridExCol_NQ)
        Catch ex As Exception
            Try
                GridExDecor.SetGridGlobalProperties(Me.GridEX1)
                GridExDecor.ArrangeMyColumnsWithLayout(Me.GridEX1, GridExCol_NQ)
                GridExDecor.DecorateMeWithLayout(Me.GridEX1, GridExCol_NQ)
            Catch exx As Exception
            End Try
        End Try

        ' These steps run after either path, so the sheet always opens unfiltered with a current
        ' cell set.
        GridExDecor.RemoveAllFilters(Me.GridEX1)
        GridExDecor.SetFirstCurrentCell(Me.GridEX1)
        btnQuery.Visible = False
        GridExDecor.SetKryptonThemes(Me.GridEX1)
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try

            Select Case cmd
                Case "Print"
                    Dim _Exporter As GridEXExporter
                    ' With a query definition the exporter is built from the grid and _QD, and the
                    ' title becomes the report name.
                    If Not Me._QD Is Nothing Then
                        _Exporter = New GridEXExporter(Me.GridEX1, Me._QD)
                        _Exporter._RName = Me.PartTitle
                    Else
                        _Exporter = New GridEXExporter(Me.PartTitle, Me.ExtendedDescriptn, Me.GridEX1)
                    End If

                    _Exporter.ExportToHTML(Nothing, True)
                Case "Select"
                    GridExDecor.ShowSelectColumn(Me.GridEX1)

                Case "Split"
                    ' Split works only on a current row that carries a data row, and that row must
                    ' be an IA.
                    If Not Me.GridEX1.CurrentRow Is Nothing AndAlso Not Me.GridEX1.CurrentRow.DataRow Is Nothing Then
                        Dim _ia As CYTERIA.BO.PI.IA = CType(Me.GridEX1.CurrentRow.DataRow, CYTERIA.BO.PI.IA)

                        ' The regex allows only digits, dots and commas. If the text still fails
                        ' to convert, CDec throws and the outer Catch reports the error.
                        Dim _quantity As Decimal = CDec(GetUserInputValue.GetStringMatchRegex("[0-9,\.,\,]{1,}", SatResourceProxy.ResStr("Enter a decimal number only"), SatResourceProxy.ResStr("Enter spliting quantity")))
                        _ia.Split(_quantity)
                    End If

                Case "Amend"
                    ' Permissions are applied after amending is enabled, so they can take editing
                    ' away from the columns the user may not change.
                    GridExDecor.UISheet_Amend(GridEX1)
                    ApplyIQAmendingPermission()
                Case "AmendAllocation"
                    Exit Select
                Case "TransferOut"
                    ' An empty name, such as a cancelled dialog, skips the export. Otherwise the
                    ' Export result and the file name go into the result message.
                    Dim _fn As String = velvatix.Helper.FileName.AskSaveAsFileName("Lanletec Movement File", "*.xml", "Select / enter the file name to save data into", "")
                    If Not String.IsNullOrEmpty(_fn) Then
                        Me.SendMsg(SatResourceProxy.ResStr("ResultTransferOut"), CType(Me._List, CYTERIA.BO.PI.IAList).Export(_fn), _fn)
                    End If
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Private Sub ApplyIQAmendingPermission()
        Try
            ' Each permission covers a cost column together with its value column. Without it,
            ' both become read-only, lose their header image and have their cell style reset.
            If Not velvatix.Security.Permission.isPermited("velvatix.BO.PI.NQ.AmendSTD") Then
                With Me.GridEX1.RootTable.Columns("StdCost")
                    .EditType = Janus.Windows.GridEX.EditType.NoEdit
                    .HeaderImage = Nothing
                    .CellStyle.Reset()
                End With
                With Me.GridEX1.RootTable.Columns("StdValue")
                    .EditType = Janus.Windows.GridEX.EditType.NoEdit
                    .HeaderImage = Nothing
                    .CellStyle.Reset()
                End With
            End If

            If Not velvatix.Security.Permission.isPermited("velvatix.BO.PI.NQ.AmendLAT") Then
                With Me.GridEX1.RootTable.Columns("LatCost")
                    .EditType = Janus.Windows.GridEX.EditType.NoEdit
                    .HeaderImage = Nothing
                    .CellStyle.Reset()
                End With
                With Me.GridEX1.RootTable.Columns("LatValue")
                    .EditType = Janus.Windows.GridEX.EditType.NoEdit
                    .HeaderImage = Nothing
                    .CellStyle.Reset()
                End With
            End If

            If Not velvatix.Security.Permission.isPermited("velvatix.BO.PI.NQ.AmendAVE") Then
                With Me.GridEX1.RootTable.Columns("AveCost")
                    .EditType = Janus.Windows.GridEX.EditType.NoEdit
                    .HeaderImage = Nothing
                    .CellStyle.Reset()
                End With
                With Me.GridEX1.RootTable.Columns("AveValue")
                    .EditType = Janus.Windows.GridEX.EditType.NoEdit
                    .HeaderImage = Nothing
                    .CellStyle.Reset()
                End With
            End If

            ' The permission name and the column name share the same index; for example, i = 3
            ' checks AmendM3 and locks AnalM3.
            For i As Integer = 0 To 9
                If Not velvatix.Security.Permission.isPermited("velvatix.BO.PI.NQ.AmendM" & i) Then
                    With Me.GridEX1.RootTable.Columns("AnalM" & i)
                        .EditType = Janus.Windows.GridEX.EditType.NoEdit
                        .HeaderImage = Nothing
                        .CellStyle.Reset()
                    End With
                End If
            Next
        Catch ex As Exception
            ' An error is reported here rather than passed up to RouteCommand, and columns after
            ' the failing one are left as they were.
            SendMsg(ex)
        End Try
    End Sub

End Class
End Namespace
