' Shows, for one item code, the IA records returned by IAList in a Janus GridEX grid, and routes
' the sheet's toolbar commands against them. The constructor and RefreshUIPart both load the list
' from the shared _itemCode, and RefreshUIPart rebinds the grid through BindBO. The Load handler
' sets up the action bar, the saved or default grid layout, filters and theme. RouteCommand
' handles querying a new item, splitting a line, amending under per-column permissions, allocating
' an issuing line and exporting to XML, and passes any other command to the base sheet.
Imports velvatix.Helper
Imports CYTERIA.BO.PI
Imports Janus.Windows.GridEX
Imports velvatix.Helper.Context
Imports System.Text
Imports Csla

Namespace PB
Partial Public Class IQUI
    Inherits UISheet

    ''' <summary>
    ''' Column set used in two places on load: as the default arrangement when the saved layout
    ''' cannot be read, and by DecorateMeWithLayout every time. The Received and Issued format has
    ''' positive, negative and zero sections, so 1234.5 shows as 1,234.5 and 0 shows as "-". Both
    ''' are summed in the footer, while LatCost is averaged. The AnalM0 to AnalM9 names match the
    ''' ones built in the permission loop.
    ''' </summary>
    Public Shared GridExCol_IQ() As GridExDecor.GridExCol = _
        { _
        New GridExDecor.GridExCol("MvmntRef", False), _
        New GridExDecor.GridExCol("MvmntLine", False), _
        New GridExDecor.GridExCol("Location", False), _
        New GridExDecor.GridExCol("MvmntDate", False), _
        New GridExDecor.GridExCol("RecptRef", True), _
        New GridExDecor.GridExCol("AuditDate", True), _
        New GridExDecor.GridExCol("Received", String.Empty, "#,###.#####;-#,###.#####;-", AggregateFunction.Sum, False), _
        New GridExDecor.GridExCol("Issued", String.Empty, "#,###.#####;-#,###.#####;-", AggregateFunction.Sum, False), _
        New GridExDecor.GridExCol("LatCost", String.Empty, velvatixContext.FormatStr_BusinessValue(), AggregateFunction.Average, True), _
        New GridExDecor.GridExCol("SValue2", String.Empty, velvatixContext.FormatStr_BusinessValue(), AggregateFunction.Sum, True), _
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
    ''' Item code being queried. It is set trimmed by the constructor and as selected by the Query
    ''' command. An empty value means the sheet shows a new, empty IAList.
    ''' </summary>
    Dim _itemCode As String = String.Empty


    Public Overrides Function GetIdValue() As Object
        Return "IQUI"
    End Function

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "Truy vấn theo mã hàng"
        End Get
    End Property

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return SatResourceProxy.ResImg("IQ")
        End Get
    End Property

    Public Overrides ReadOnly Property ExtendedDescriptn() As String
        Get
            ' With item code "A1" this gives "<Item Code label>: A1-<description from
            ' IRInfoList>".
            Return String.Format("{0}: {1}-{2}", SatResourceProxy.ResStr("Item Code"), _itemCode, CYTERIA.BO.PB.IRInfoList.GetDescription(_itemCode))
        End Get
    End Property

    ''' <summary>
    ''' Used by the Load handler as the key for the saved grid layout.
    ''' </summary>
    Public Overrides ReadOnly Property IsolatedFileName() As String
        Get
            Return "IQUI"
        End Get
    End Property

    ''' <summary>
    ''' A missing Args or a blank ID leaves _itemCode empty and starts with an empty list. The list
    ''' is loaded before InitializeComponent, and SecurityKey is later copied to the action bar on
    ''' load.
    ''' </summary>
    Public Sub New(ByVal Args As velvatixCmdArgs)
        If Args IsNot Nothing AndAlso Not String.IsNullOrEmpty(Args.ID) Then
            _itemCode = Args.ID.Trim
            _List = IAList.GetIAListByItemCode(_itemCode)
        Else
            _List = IAList.NewIAList
        End If
        InitializeComponent()
        SecurityKey = "cyteria.BO.PB.IQ"
    End Sub

    Public Overrides Sub RefreshUIPart()

        ' The Finally restores the arrow cursor even when the fetch throws. The exception still
        ' reaches the caller, where RouteCommand shows it through SendMsg.
        Me.Cursor = Cursors.WaitCursor
        Try

        If Not String.IsNullOrEmpty(_itemCode) Then
            _List = IAList.GetIAListByItemCode(_itemCode)
        Else
            _List = IAList.NewIAList
        End If


        ' Rebinds the grid to the freshly fetched list, so edits not yet saved in the old list are
        ' no longer shown.
        BindBO()
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    Private Sub IQUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Stops the designer from running action bar, layout and grid code.
        If DesignMode Then Exit Sub

        Try
            ActionBar1.BOFullName = SecurityKey
            ActionBar1.MakeupMyButtons()
            ' Tries the stored layout first. If that throws, the grid gets global properties and
            ' the default column arrangement instead, and any error in that fallback is ignored.
            CmsGridEx1.LoadLayout(IsolatedFileName)
        Catch ex As Exception
            Try
                GridExDecor.SetGridGlobalProperties(GridEX1)
                GridExDecor.ArrangeMyColumnsWithLayout(GridEX1, GridExCol_IQ)
            Catch
            End Try
        End Try


        ' These steps run whichever layout path was taken, so filters and theme are always
        ' reapplied after loading.
        GridExDecor.DecorateMeWithLayout(Me.GridEX1, GridExCol_IQ)
        GridExDecor.RemoveAllFilters(GridEX1)
        GridExDecor.Add_UnAllocatedFilter(GridEX1)
        GridExDecor.SetFirstCurrentCell(GridEX1)
        btnQuery.Visible = True
        GridExDecor.SetKryptonThemes(GridEX1)

    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        ' Any exception raised by a command is caught here and reported through SendMsg instead of
        ' leaving the sheet.
        Try
            Select Case cmd
                Case "Select"
                    GridExDecor.ShowSelectColumn(GridEX1)
                Case "Query"
                    Dim sid As String = ValueSelector.SelectValue("IR", SatResourceProxy.ResStr("Select Item Code for Querying"), "")
                    ' Cancelling the selector, or returning an empty value, keeps the current item
                    ' and grid unchanged.
                    If String.IsNullOrEmpty(sid) Then Exit Select
                    _itemCode = sid
                    RefreshUIPart()
                Case "Split"
                    If GridEX1.CurrentRow IsNot Nothing AndAlso GridEX1.CurrentRow.DataRow IsNot Nothing Then
                        Dim ia As IA = CType(GridEX1.CurrentRow.DataRow, IA)
                        ' Input is limited to digits, dots and commas. The current row's IA is
                        ' then split by that quantity, and the grid is not reloaded afterwards.
                        Dim qty As Decimal = GetUserInputValue.GetStringMatchRegex("[0-9,\.,\,]{1,}", _
                                                                                   SatResourceProxy.ResStr("Enter a decimal number only"), _
                                                                                   SatResourceProxy.ResStr("Enter spliting quantity"))
                        ia.Split(qty)
                    End If
                Case "Amend"
                    GridExDecor.UISheet_Amend(GridEX1)
                    ' Runs after UISheet_Amend so that the permission checks override the
                    ' editability that call sets.
                    ApplyIQAmendingPermission()
                Case "AmendAllocation"

                Case "ItemAllocation"
                    If GridEX1.CurrentRow IsNot Nothing AndAlso GridEX1.CurrentRow.DataRow IsNot Nothing Then
                        Dim selectedLine As IA = CType(GridEX1.CurrentRow.DataRow, IA)
                        ' Only lines whose RiInd is "I", compared case-insensitively, can be
                        ' allocated. Status "80" or "00" counts as completed.
                        If Not selectedLine.RiInd.Equals("I", System.StringComparison.OrdinalIgnoreCase) Then
                            SendMsg(SatResourceProxy.ResStr("Please select an issuing line before to process item allocation"))
                        ElseIf selectedLine.Status = "80" OrElse selectedLine.Status = "00" Then
                            SendMsg(SatResourceProxy.ResStr("The selected line is completed. No allocation required"))
                        Else

                            Dim sb As New StringBuilder
                            Dim rplscol As IAList = IAList.NewIAList
                            ' AllocateMe writes its message into sb and puts the records to save
                            ' into rplscol. With no records the message is only shown. Otherwise
                            ' the user must confirm before the edits are applied and saved.
                            selectedLine.AllocateMe(sb, rplscol)
                            If rplscol.Count = 0 Then
                                SendMsg(sb.ToString)
                            ElseIf ConfirmDialog.Confirm(sb.ToString) = System.Windows.Forms.DialogResult.OK Then
                                rplscol.ApplyEdit()
                                rplscol.Save()
                            End If
                        End If
                        ' Reloads in every branch once a row was current, so saved allocations
                        ' appear in the grid.
                        RefreshUIPart()
                    End If
                Case "TransferOut"
                    Dim fname As String = FileName.AskSaveAsFileName("Lanletec Movement File", _
                                                                     "*.xml", _
                                                                     "Select / enter the file name to save data into", "")
                    If Not String.IsNullOrEmpty(fname) Then
                        ' The message shows Export's return value together with the chosen file
                        ' name. Nothing happens when no file name is given.
                        SendMsg(SatResourceProxy.ResStr("ResultTransferOut"), CType(_List, IAList).Export(fname), fname)
                    End If

                Case Else
                    MyBase.RouteCommand(cmd)
            End Select

        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    ''' <summary>
    ''' For each permission the user lacks, the matching columns become read-only, lose their header
    ''' image and get a reset cell style. Cost and value columns are handled in pairs. All the
    ''' checks share one Try, so an error stops the remaining checks and is shown through SendMsg.
    ''' </summary>
    Private Sub ApplyIQAmendingPermission()
        Try
            If Not velvatix.Security.Permission.isPermited("velvatix.BO.PI.IQ.AmendSTD") Then
                With GridEX1.RootTable.Columns("StdCost")
                    .EditType = EditType.NoEdit
                    .HeaderImage = Nothing
                    .CellStyle.Reset()
                End With
                With GridEX1.RootTable.Columns("StdValue")
                    .EditType = EditType.NoEdit
                    .HeaderImage = Nothing
                    .CellStyle.Reset()
                End With
            End If

            If Not velvatix.Security.Permission.isPermited("velvatix.BO.PI.IQ.AmendLAT") Then
                With GridEX1.RootTable.Columns("LatCost")
                    .EditType = EditType.NoEdit
                    .HeaderImage = Nothing
                    .CellStyle.Reset()
                End With
                With GridEX1.RootTable.Columns("LatValue")
                    .EditType = EditType.NoEdit
                    .HeaderImage = Nothing
                    .CellStyle.Reset()
                End With
            End If

            If Not velvatix.Security.Permission.isPermited("velvatix.BO.PI.IQ.AmendAVE") Then
                With GridEX1.RootTable.Columns("AveCost")
                    .EditType = EditType.NoEdit
                    .HeaderImage = Nothing
                    .CellStyle.Reset()
                End With
                With GridEX1.RootTable.Columns("AveValue")
                    .EditType = EditType.NoEdit
                    .HeaderImage = Nothing
                    .CellStyle.Reset()
                End With
            End If

            ' Builds permission suffixes M0 to M9 and column names AnalM0 to AnalM9, so each of
            ' the ten analysis columns has its own permission.
            For MnCount As Integer = 0 To 9
                If Not velvatix.Security.Permission.isPermited("velvatix.BO.PI.IQ.AmendM" & MnCount) Then
                    With GridEX1.RootTable.Columns("AnalM" & MnCount)
                        .EditType = EditType.NoEdit
                        .HeaderImage = Nothing
                        .CellStyle.Reset()
                    End With
                End If
            Next


        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

End Class
End Namespace
