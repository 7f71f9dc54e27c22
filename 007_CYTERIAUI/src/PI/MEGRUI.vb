' Edits one stock movement document held in _m, with its lines shown in a Janus grid through the
' base sheet's _List. Button clicks and action bar commands all pass through RouteCommand. From
' there the user can create a movement of a chosen type, add item lines, split the document into
' components, hold it, post it, or report on it. BindBO must run whenever _m is replaced so the
' binding source, the line list and the Hold/Post buttons follow the new object. Posting checks
' for zero quantities and for sufficient stock before calling Post and closing the screen.
Imports velvatix.Helper

Namespace PI
''' <summary>
''' Quản lý nhập xuất tồn kho
''' </summary>
Partial Public Class MEGRUI
    Inherits UISheet

#Region " Construction "
    ''' <summary>
    ''' Grid column layout used by the fallback arrangement in the Load handler and by
    ''' DecorateMeWithLayout on every load; Quantity is tinted light yellow, and Quantity and Value1
    ''' use the business value format. DecorateCostBoxes also toggles Cost2, Value2, Cost3 and
    ''' Value3, which are not listed here.
    ''' </summary>
    Private Shared GridExCol_MEGR() As GridExDecor.GridExCol = New GridExDecor.GridExCol() _
                                    {New GridExDecor.GridExCol("LineNo", False) _
                                     , New GridExDecor.GridExCol("Location", True) _
                                    , New GridExDecor.GridExCol("ItemCode", True) _
                                    , New GridExDecor.GridExCol("Description", False) _
                                    , New GridExDecor.GridExCol("Quantity", String.Empty, velvatix.Helper.Context.velvatixContext.FormatStr_BusinessValue, 0, True) With {._backColor = Color.LightYellow} _
                                    , New GridExDecor.GridExCol("Cost1", True) _
                                    , New GridExDecor.GridExCol("Value1", String.Empty, velvatix.Helper.Context.velvatixContext.FormatStr_BusinessValue, 2, True) _
                                    , New GridExDecor.GridExCol("AnalM0", "M0", True) _
                                    , New GridExDecor.GridExCol("AnalM1", "M1", True) _
                                    , New GridExDecor.GridExCol("AnalM2", "M2", True) _
                                    , New GridExDecor.GridExCol("AnalM3", "M3", True) _
                                    , New GridExDecor.GridExCol("AnalM4", "M4", True) _
                                    , New GridExDecor.GridExCol("AnalM5", "M5", True) _
                                    , New GridExDecor.GridExCol("AnalM6", "M6", True) _
                                    , New GridExDecor.GridExCol("AnalM7", "M7", True) _
                                    , New GridExDecor.GridExCol("AnalM8", "M8", True) _
                                    , New GridExDecor.GridExCol("AnalM9", "M9", True)}
    ''' <summary>
    ''' SecurityKey is set before InitializeComponent, and _m starts from NewM() with no movement
    ''' type argument; the Load handler checks MvmntType for an empty value to decide whether the
    ''' header is locked.
    ''' </summary>
    Public Sub New()
        ' MUST HAVE : Name the screen
        SecurityKey = GetType(BO.PI.M).ToString

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _m = BO.PI.M.NewM()
        ' Writing through _Mlines stores the lines in the base class's _List, so base members work
        ' on the same collection as _m.
        _Mlines = _m.Mlines
    End Sub

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "Nhập nghiệp vụ kho"
        End Get
    End Property

    ''' <summary>
    ''' Returns the same text as IsolatedFileName, which the Load handler uses as the name of the
    ''' saved grid layout.
    ''' </summary>
    Public Overrides Function GetIdValue() As Object
        Return "MEGRUI"
    End Function

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return velvatix.Helper.SatResourceProxy.ResImg("MEUI")
        End Get
    End Property
    Public Overrides ReadOnly Property IsolatedFileName() As String
        Get
            Return "MEGRUI"
        End Get
    End Property
    ''' <summary>
    ''' A saved layout is tried first; if loading it throws, global grid properties and the column
    ''' arrangement are applied instead, and any error there is swallowed. The decoration, edit and
    ''' delete permissions and theme below run in either case.
    ''' </summary>
    Private Sub MEGRUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.CmsGridEx1.LoadLayout(IsolatedFileName)
        Catch ex As Exception
            Try
                With GridEX1
                    SetGridGlobalProperties(GridEX1)

                    ArrangeMyColumnsWithLayout(GridEX1, GridExCol_MEGR)
                End With

            Catch ex1 As Exception
            End Try
        End Try
        DecorateMeWithLayout(GridEX1, GridExCol_MEGR)
        GridEX1.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
        Me.GridEX1.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        SetKryptonThemes(GridEX1)
        ' The header panel stays read-only until a movement type exists; the Create command
        ' unlocks it through decorateBaseOnMD.
        If String.IsNullOrEmpty(_m.MvmntType) Then MovHeadPanel.ReadOnlyMode()
        UIReset()
    End Sub

#End Region

#Region " Public Command "
    Private _m As BO.PI.M
    ''' <summary>
    ''' Reads and writes the base _List; the CType cast throws if _List holds anything other than an
    ''' MLines.
    ''' </summary>
    Private Property _Mlines() As BO.PI.MLines
        Get
            Return CType(_List, BO.PI.MLines)
        End Get
        Set(ByVal Value As BO.PI.MLines)
            _List = Value
        End Set
    End Property


    ''' <summary>
    ''' The layout code comes from the movement type's DocFormat; when that is empty, the user picks
    ''' from the "ML" layouts, and an empty pick cancels with a message before the cursor changes.
    ''' Data comes from the given ref, or else from _m.Clone. "Print" is treated like "Report", and
    ''' RouteCommand resets the cursor afterwards.
    ''' </summary>
    Private Sub FlexcelOuput(ByVal cmd As String, Optional ByVal ref As String = "")
        Dim MDType As String = _m.MvmntTypeInfo.DocFormat
        Dim list As BO.RDInfoList = BO.RDInfoList.GetRDInfoList_ByLayoutType("ML")
        If String.IsNullOrEmpty(MDType) Then
            MDType = ValueSelector.SelectValue(list, SatResourceProxy.ResStr("Movement doesn't have a default layout. Please select one layout below"))
        End If
        If String.IsNullOrEmpty(MDType) Then
            SendMsg(SatResourceProxy.ResStr("Cancel preview report"))

            Return
        End If

        Cursor = Cursors.WaitCursor
        Dim Mdata As List(Of DataTable)
        If Not String.IsNullOrEmpty(ref) Then
            Mdata = BO.DataSetFactory.GetMQDataset(ref)
        Else
            Mdata = BO.DataSetFactory.GetMQDataset(_m.Clone)
        End If

        ' Bắt đầu dựng bảng biểu từ đây 

        Select Case cmd
            Case "Report", "Print"
                Dim prms As New RD_ParamsBag
                With prms
                    .RdCode = MDType
                    .Data = Mdata
                End With
                ' Report and Print hand the layout code and tables to the "DGUI" screen in a
                ' parameter bag instead of building the report here.
                Me.SendCmd("DGUI", prms)
            Case "Excel"
                BO.FlexelReporter.CreateReport(Mdata, MDType)
                ' The generated report file is opened with whatever program the shell associates
                ' with it.
                Process.Start(BO.FlexelReporter.GetReportFileName(MDType))
                Me.SendMsg(SatResourceProxy.ResStr("Movement data has been report to the Excel file {0}.xls. Openning {0}.xls ..."), MDType)
        End Select

        ' Kết thúc phần dựng bảng biểu

    End Sub

    ''' <summary>
    ''' Returns Retry only when some line has SQuantity 0 and the user confirms going back; every
    ''' other case returns None. For example, with quantities 5, 0, 3 the loop stops at the second
    ''' line and asks.
    ''' </summary>
    Private Function ZeroQuantityWarning() As DialogResult
        Dim hasZero As Boolean

        For Each i In _m.Mlines
            If i.SQuantity = 0 Then
                hasZero = True
                Exit For
            End If
        Next
        If hasZero Then
            ' Xem có ZERO Qty ko 
            If velvatix.Helper.ConfirmDialog.Confirm("Có vài dòng chưa có số lượng, quay lại kiểm tra và nhập số lượng ?") = Windows.Forms.DialogResult.OK Then
                Return Windows.Forms.DialogResult.Retry
            End If
            Return Windows.Forms.DialogResult.None
        End If
        Return Windows.Forms.DialogResult.None
    End Function

    ''' <summary>
    ''' Any exception from a command is shown through SendMsg, and the cursor is set back to Arrow
    ''' after the Select in every path that completes.
    ''' </summary>
    Protected Overrides Sub RouteCommand(ByVal command As String)
        Try
            Select Case command
                Case btnAddItems.Name
                    ' Item lines cannot be picked until a movement type has been chosen.
                    If String.IsNullOrEmpty(_m.MvmntType) Then velvatix.Helper.ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("Hãy chọn loại nghiệp vụ trước"))
                    ' Only non-service items are offered, sorted by ItemCode; the selected objects
                    ' are cast back to IRInfo and only their codes reach AddSelectedItems.
                    Dim list As List(Of BO.PB.IRInfo) = (From info As BO.PB.IRInfo In BO.PB.IRInfoList.GetIRInfoList() Where info.IsService = False Order By info.ItemCode).ToList
                    Dim objects As List(Of Object) = DiscretSelector.SelectList(list, "Đánh dấu các mục từ danh sách để chọn")
                    If Not objects Is Nothing AndAlso objects.Count > 0 Then
                        _m.AddSelectedItems((From info In objects Select CType(info, BO.PB.IRInfo).ItemCode).ToList)
                        ' Rebinding shows the new lines and enables Post now that the line count
                        ' is above zero.
                        BindBO()
                        GridExDecor.SetFirstCurrentCell(GridEX1)
                        GridEX1.ToEditMode()
                    End If
                Case btnCRItems.Name
                    If String.IsNullOrEmpty(_m.MvmntType) Then velvatix.Helper.ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("Hãy chọn loại nghiệp vụ trước"))
                    Dim frDate, toDate As String
                    frDate = String.Empty : toDate = String.Empty
                    RangeSelectorDate.SelectValue(frDate, toDate, "Chọn khoảng thời gian của phiếu thu")
                    ' The chosen date range limits which non-service receipt items are offered
                    ' from CJInfoList.
                    Dim list As List(Of BO.PI.CRItem) = BO.CJInfoList.GetNonServiceItemsByDate(frDate, toDate)
                    Dim objects As List(Of Object) = DiscretSelector.SelectList(list, "Đánh dấu các mục từ danh sách để chọn")

                    If Not objects Is Nothing AndAlso objects.Count > 0 Then
                        _m.AddCRItems((From info In objects Select CType(info, BO.PI.CRItem)).ToList)
                        BindBO()
                        GridExDecor.SetFirstCurrentCell(GridEX1)
                        GridEX1.ToEditMode()
                    End If
                Case "Create"
                    ' Create replaces _m with a movement of the selected type; an empty choice
                    ' resets the UI and leaves _m unchanged.
                    Dim mdtype As String = ValueSelector.SelectValue("MD", SatResourceProxy.ResStr("Chọn loại nghiệp vụ kho"), "")
                    If Not String.IsNullOrEmpty(mdtype) Then
                        _m = BO.PI.M.NewM(mdtype)
                        BindBO()
                        ' Must follow the assignment and BindBO, because it reads the new _m's
                        ' type information.
                        decorateBaseOnMD()
                    Else
                        UIReset()
                    End If
                Case "Post"
                    ' For an explodable document, accepting the split runs Explode and leaves
                    ' without posting, so the user must post the split document afterwards.
                    If _m.Explodable Then
                        If velvatix.Helper.ConfirmDialog.Confirm("Phiếu n/x kho có thể tách thành các thành phần con, tiến hành ?") = Windows.Forms.DialogResult.OK Then
                            Me.RouteCommand("Explode")
                            Exit Select
                        End If
                    End If

                    Cursor = Cursors.WaitCursor
                    Dim listOfAlert As String = String.Empty
                    ' Retry means the user chose to fix zero quantities, so nothing is posted and
                    ' the screen stays open.
                    If ZeroQuantityWarning() = Windows.Forms.DialogResult.Retry Then
                        ' Nếu có ZeroQuantities thì cho quay lại sửa chữa
                        Exit Select
                    End If
                    ' Insufficient stock can be posted only when CanOverrideInsufficientStock
                    ' allows it and the user confirms the negative-stock warning. Otherwise the
                    ' document stays open.
                    If Not _m.IsQuantityValid(listOfAlert) Then
                        ' Tồn kho không đủ thì  hỏi khả năng cho phép lưu 
                        ' Thông báo và cho phép SAVE 
                        ' Hoặc không cho phép SAVE 
                        If BO.PI.MI.CanOverrideInsufficientStock Then
                            If velvatix.Helper.ConfirmDialog.Confirm("Những nghiệp vụ bạn tải nhập sẽ làm số lượng kho bị âm sau khi lưu sổ." + vbCrLf + " Bạn muốn lưu sổ ?") = Windows.Forms.DialogResult.OK Then
                                SendMsg(SatResourceProxy.ResStr("BPOSTED"), _m.Post())
                            Else
                                SendMsg(SatResourceProxy.ResStr("Hủy lưu sổ"))
                                Exit Select
                            End If
                        Else
                            ' listOfAlert was filled by IsQuantityValid, and this message is the
                            ' only feedback when overriding is not allowed.
                            SendMsg(listOfAlert)
                            Exit Select
                        End If
                    Else
                        SendMsg(SatResourceProxy.ResStr("BPOSTED"), _m.Post())
                    End If
                    ' Reached only after Post has run; every Exit Select path above keeps the
                    ' screen open.
                    Me.Close()
                    Cursor = Cursors.Arrow
                Case "Hold"
                    Cursor = Cursors.WaitCursor
                    ' The result of Hold is passed into the BHELD message, and the screen then
                    ' closes.
                    SendMsg(SatResourceProxy.ResStr("BHELD"), _m.Hold())
                    Me.Close()
                    Cursor = Cursors.Arrow
                Case "Report", "Excel"
                    FlexcelOuput(command)
                Case "Explode"
                    ' BreakDown runs on a clone, and _m is replaced only if the user accepts the
                    ' preview; a False result is reported as already being at the component level.
                    Dim subM As BO.PI.M = _m.Clone
                    If subM.BreakDown() Then
                        Dim list As BO.PI.MLines = subM.Mlines
                        Using f As New ListSelector With {.IconID = "MEUI", .ListTitle = "Bạn đồng ý tách thành phiếu có nội dung bên dưới?", .LayoutCode = "MEGR_PREVIEW", ._theList = list, .GridExCol_Layout = MEUI.Preview_Layout}
                            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                _m = subM
                                BindBO()
                            End If
                        End Using
                    Else
                        SendMsg(SatResourceProxy.ResStr("Đang ở mức thành phần con"))
                    End If

                Case Else
                    ' Commands not handled here, such as "Exit" from btnCancel, go to the base
                    ' sheet.
                    MyBase.RouteCommand(command)
            End Select
        Catch ex As Exception
            Me.SendMsg(ex)
        End Try
        Me.Cursor = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' Hold is enabled whenever the movement is savable, and Post also needs at least one line. For
    ''' example, a savable movement with 0 lines gets Hold on and Post off.
    ''' </summary>
    Protected Overrides Sub BindBO()
        ' Binding now 
        MBindingSource.DataSource = _m
        ' Re-syncs the base _List, because commands such as Create and Explode replace _m with a
        ' different object.
        _Mlines = _m.Mlines

        MyBase.BindBO()
        If _m.IsSavable Then
            ActionBar1.EnableCommand("Hold")
        Else
            ActionBar1.DisableCommand("Hold")
        End If

        If _m.IsSavable AndAlso _m.Mlines.Count > 0 Then
            ActionBar1.EnableCommand("Post")
        Else
            ActionBar1.DisableCommand("Post")
        End If
    End Sub
    ''' <summary>
    ''' Switches to the header tab and unlocks the header while keeping the movement type read-only,
    ''' then shows only the cost columns and analysis boxes the new type uses.
    ''' </summary>
    Private Sub decorateBaseOnMD()
        Me.Navi.SelectedPage = tabHeader
        Me.MovHeadPanel.ToEditMode()
        Me.MvmntTypeTextBox.ReadOnlyMode()
        PeriodTextBox.Focus()
        DecorateCostBoxes()
        DecorateMBoxes(_m.MvmntType)
        With GridEX1
            UISheet_Amend(GridEX1)
        End With
    End Sub
    ''' <summary>
    ''' Shows or hides each of the three cost/value column pairs according to the movement type's
    ''' isVisibleCost flags.
    ''' </summary>
    Private Sub DecorateCostBoxes()
        Dim canView As Boolean = _m.MvmntTypeInfo.isVisibleCost1
        With GridEX1
            OnOffColumn(GridEX1, "Cost1", canView)
            OnOffColumn(GridEX1, "Value1", canView)
        End With
        canView = _m.MvmntTypeInfo.isVisibleCost2
        With GridEX1
            OnOffColumn(GridEX1, "Cost2", canView)
            OnOffColumn(GridEX1, "Value2", canView)
        End With
        canView = _m.MvmntTypeInfo.isVisibleCost3
        With GridEX1
            OnOffColumn(GridEX1, "Cost3", canView)
            OnOffColumn(GridEX1, "Value3", canView)
        End With
    End Sub

    ''' <summary>
    ''' The receipt reference box is shown, with RefDesc as its label, only when the type uses it.
    ''' Each analysis box M9 down to M0 is hidden, and its header value cleared, when the type does
    ''' not need it, so hidden codes are not kept on the document. An exception stops the remaining
    ''' boxes from updating and is swallowed.
    ''' </summary>
    Private Sub DecorateMBoxes(ByVal MType As String)
        Dim eachMDT As BO.PI.MDInfo = BO.PI.MDInfoList.GetMDinfo(MType)
        Dim CanView As Boolean
        Try
            CanView = eachMDT.ReceiptRef
            RecptRefTextBox.Visible = CanView
            RecptRefLabel.Visible = CanView
            If CanView Then
                RecptRefLabel.Values.Text = eachMDT.RefDesc
            End If

            CanView = eachMDT.NeedM("M9")
            AnalM9TextBox.Visible = CanView
            If Not CanView Then
                _m.AnalM9 = String.Empty
            End If
            CanView = eachMDT.NeedM("M8")
            AnalM8TextBox.Visible = CanView
            If Not CanView Then
                _m.AnalM8 = String.Empty
            End If
            CanView = eachMDT.NeedM("M7")
            AnalM7TextBox.Visible = CanView
            If Not CanView Then
                _m.AnalM7 = String.Empty
            End If
            CanView = eachMDT.NeedM("M6")
            AnalM6TextBox.Visible = CanView
            If Not CanView Then
                _m.AnalM6 = String.Empty
            End If
            CanView = eachMDT.NeedM("M5")
            AnalM5TextBox.Visible = CanView
            If Not CanView Then
                _m.AnalM5 = String.Empty
            End If
            CanView = eachMDT.NeedM("M4")
            AnalM4TextBox.Visible = CanView
            If Not CanView Then
                _m.AnalM4 = String.Empty
            End If
            CanView = eachMDT.NeedM("M3")
            AnalM3TextBox.Visible = CanView
            If Not CanView Then
                _m.AnalM3 = String.Empty
            End If
            CanView = eachMDT.NeedM("M2")
            AnalM2TextBox.Visible = CanView
            If Not CanView Then
                _m.AnalM2 = String.Empty
            End If
            CanView = eachMDT.NeedM("M1")
            AnalM1TextBox.Visible = CanView
            If Not CanView Then
                _m.AnalM1 = String.Empty
            End If
            CanView = eachMDT.NeedM("M0")
            AnalM0TextBox.Visible = CanView
            If Not CanView Then
                _m.AnalM0 = String.Empty
            End If

        Catch ex As Exception
        End Try
    End Sub
#End Region

    Private Sub btnAddItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddItems.Click
        RouteCommand(btnAddItems.Name)
    End Sub

    ''' <summary>
    ''' A reference of "+" or "?" is replaced with TakeTreference(True) or TakeTreference(False)
    ''' respectively; other values are kept as typed, and Check_MReference then runs on the result.
    ''' </summary>
    Private Sub MvmntRefTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MvmntRefTextBox.Validated
        Try

            Dim cBO As BO.PI.M = MBindingSource.Current
            If Not cBO Is Nothing Then
                If cBO.MvmntRef = "+" Then
                    cBO.MvmntRef = _m.TakeTreference(True)
                ElseIf cBO.MvmntRef = "?" Then
                    cBO.MvmntRef = _m.TakeTreference(False)
                End If
                Check_MReference()
            End If
        Catch ex As Exception
            Me.SendMsg(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Skips the "#_Auto_#" placeholder and any reference with no existing lines
    ''' (GetLastLineOfMvmntRef returns 0). Otherwise it asks whether to append to that document, and
    ''' declining refocuses the box with its text selected for editing.
    ''' </summary>
    Private Sub Check_MReference()
        Dim mreference As String = MvmntRefTextBox.Text.TrimEnd
        If mreference = "#_Auto_#" Then Return
        If BO.PI.M.GetLastLineOfMvmntRef(mreference) = 0 Then Return
        If velvatix.Helper.ConfirmDialog.Confirm(String.Format("Bạn muốn thêm nghiệp vụ vào phiếu số {0} ", mreference)) = Windows.Forms.DialogResult.OK Then
            SendMsg("Nghiệp vụ được ghi thêm vào phiếu số {0} ?", mreference)
        Else
            MvmntRefTextBox.Focus()
            MvmntRefTextBox.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Jumps to the analysis tab only when DecorateMBoxes has left at least one analysis box
    ''' visible.
    ''' </summary>
    Private Sub LocationTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles LocationTextBox.Validated

        If AnalM9TextBox.Visible OrElse AnalM8TextBox.Visible OrElse AnalM7TextBox.Visible OrElse AnalM6TextBox.Visible OrElse AnalM5TextBox.Visible OrElse AnalM4TextBox.Visible OrElse AnalM3TextBox.Visible OrElse AnalM2TextBox.Visible OrElse AnalM1TextBox.Visible OrElse AnalM0TextBox.Visible Then
            Navi.SelectedPage = tabAnalysis
        End If
    End Sub

    ''' <summary>
    ''' This is one confirmation before posting; the Post command may still ask about exploding,
    ''' zero quantities or negative stock.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If velvatix.Helper.ConfirmDialog.Confirm("Ghi sổ lưu chuyển kho ?") = Windows.Forms.DialogResult.OK Then
            RouteCommand("Post")
        End If
    End Sub

    ''' <summary>
    ''' "Exit" is not handled in this RouteCommand and falls through to the base sheet.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RouteCommand("Exit")
    End Sub

    Private Sub btnCRItems_Click(sender As System.Object, e As System.EventArgs) Handles btnCRItems.Click
        RouteCommand(btnCRItems.Name)
    End Sub
End Class
End Namespace
