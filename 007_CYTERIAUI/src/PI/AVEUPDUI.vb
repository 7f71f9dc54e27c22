' Shows one period's stock movement rows, either for every item or for a single item code, and
' lets the user step between item codes, change the period and movement-type filters, set unit
' costs by hand and run the receipt, transfer and issue cost calculations on the loaded list. Data
' enters through the constructor's arguments, is loaded by RefreshUIPart into _List and bound to
' the grid, and every action-bar command and header-button click is dispatched through
' RouteCommand. _navList caches the sorted item codes used for navigation and item selection; it
' must be set to Nothing whenever the period or movement filter changes so that it is rebuilt.
Imports velvatix.Helper
Imports CYTERIA.BO.PI
Imports CYTERIA.BO.PB
Imports velvatix
Imports velvatix.UI
Imports ComponentFactory.Krypton.Toolkit
Imports Janus.Windows.GridEX

Namespace PI
Public Class AVEUPDUI
    Inherits UISheet

#Region "GridExCol_AVE"
    ''' <summary>
    ''' Column layout for the movement grid, used by the Load handler to arrange and decorate the
    ''' columns; the cost columns use the business-value format, with LatCost averaged in the totals
    ''' row while Received, Issued and LatValue are summed.
    ''' </summary>
    Public Shared GridExCol_AVE As GridExDecor.GridExCol() = { _
     New GridExDecor.GridExCol("MvmntRef", False) _
    , New GridExDecor.GridExCol("ItemCode", False) _
    , New GridExDecor.GridExCol("Location", False) _
    , New GridExDecor.GridExCol("MvmntDate", False) _
    , New GridExDecor.GridExCol("RecptRef", True) _
    , New GridExDecor.GridExCol("AuditDate", True) _
    , New GridExDecor.GridExCol("Received", String.Empty, Context.velvatixContext.FormatStr_BusinessValue, AggregateFunction.Sum, False) _
    , New GridExDecor.GridExCol("Issued", String.Empty, Context.velvatixContext.FormatStr_BusinessValue, AggregateFunction.Sum, False) _
    , New GridExDecor.GridExCol("LatCost", String.Empty, Context.velvatixContext.FormatStr_BusinessValue, AggregateFunction.Average, True) With {._Caption = "Giá đv", ._backColor = Drawing.Color.LightYellow} _
    , New GridExDecor.GridExCol("LatValue", String.Empty, Context.velvatixContext.FormatStr_BusinessValue, AggregateFunction.Sum, True) With {._Caption = "Thành tiền"} _
    , New GridExDecor.GridExCol("Period", False) _
    , New GridExDecor.GridExCol("Site", "M0", False) _
    , New GridExDecor.GridExCol("AnalM1", "M1", True) _
    , New GridExDecor.GridExCol("AnalM2", "M2", True) _
    , New GridExDecor.GridExCol("AnalM3", "M3", True) _
    , New GridExDecor.GridExCol("AnalM4", "M4", True) _
    , New GridExDecor.GridExCol("AnalM5", "M5", True) _
    , New GridExDecor.GridExCol("AnalM6", "M6", True) _
    , New GridExDecor.GridExCol("AnalM7", "M7", True) _
    , New GridExDecor.GridExCol("AnalM8", "M8", True) _
    , New GridExDecor.GridExCol("AnalM9", "M9", True) _
    }
#End Region

    ''' <summary>
    ''' Item code filter for the loaded rows; an empty value means every item is loaded.
    ''' </summary>
    Private _itemCode As String = String.Empty
    Private _period As SmartPeriod = New SmartPeriod("C")
    ''' <summary>
    ''' Movement types that filter the query; an empty list is shown with the all label and applies
    ''' no type filter.
    ''' </summary>
    Private _mvmntTypes As List(Of String) = New List(Of String)
    Private WithEvents btnNextItem As New ButtonSpecHeaderGroup
    Private WithEvents btnPrevItem As New ButtonSpecHeaderGroup
    Private WithEvents btnItemCode As New ButtonSpecHeaderGroup
    Private WithEvents btnPeriod As New ButtonSpecHeaderGroup
    Private WithEvents btnMvmntType As New ButtonSpecHeaderGroup
    ''' <summary>
    ''' Set only from the constructor arguments, so a sheet opened for a given item keeps that
    ''' identity while _itemCode changes through navigation; GetIdValue, PartTitle and the Select
    ''' command all read it.
    ''' </summary>
    Private _id As String = String.Empty
    Sub New(ByVal Args As velvatixCmdArgs)
        MyBase.New()
        ' A non-empty ID takes priority; a BO of type IA is used only when there is no ID, and it
        ' also supplies the period.
        If (Not Args Is Nothing) AndAlso (Not String.IsNullOrEmpty(Args.ID)) Then
            _itemCode = Args.ID.Trim
            _id = _itemCode
        ElseIf (Not Args Is Nothing) AndAlso (Not Args.BO Is Nothing) AndAlso (TypeOf (Args.BO) Is IA) Then
            Dim bo As IA = Args.BO
            _itemCode = bo.ItemCode
            _period.Text = bo.Period
            _id = _itemCode
        End If
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        Part.ButtonSpecs.Clear()

        btnPrevItem.Style = PaletteButtonStyle.Standalone
        btnPrevItem.Type = PaletteButtonSpecStyle.Previous

        btnNextItem.Style = PaletteButtonStyle.Standalone
        btnNextItem.Type = PaletteButtonSpecStyle.Next
        Part.ButtonSpecs.Add(btnPrevItem)
        Part.ButtonSpecs.Add(btnItemCode)
        Part.ButtonSpecs.Add(btnNextItem)
        Part.ButtonSpecs.Add(btnPeriod)
        Part.ButtonSpecs.Add(btnMvmntType)
        Part.ButtonSpecs.Add(btnClose)

        ' Starts with an empty list; rows are loaded only when RefreshUIPart runs.
        _List = IAList.NewIAList
        SecurityKey = "psm.BO.PI.AVE"
    End Sub

    Public Overrides Function GetIdValue() As Object
        ' Makes the sheet identity specific to its opening item, for example "AVEUPDUI" plus "X01"
        ' gives "AVEUPDUIX01", and an empty id gives "AVEUPDUI".
        Return "AVEUPDUI" + _id
    End Function

    Public Overrides ReadOnly Property IsolatedFileName() As String
        Get
            Return "AVEUPDUI"
        End Get
    End Property

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            If (String.IsNullOrEmpty(_id)) Then Return "Tính giá bình quân cuối kỳ"
            Return _itemCode
        End Get
    End Property

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return SatResourceProxy.ResImg("AVE")
        End Get
    End Property

    ''' <summary>
    ''' Refreshes the header captions from the current filters, reloads _List for the item or for
    ''' all items, rebinds it and resets the grid before marking the sheet Ready.
    ''' </summary>
    Public Overrides Sub RefreshUIPart()
        Me.Cursor = Cursors.WaitCursor
        btnItemCode.Style = PaletteButtonStyle.Standalone
        btnItemCode.Text = "Mã HHDV:"
        If String.IsNullOrEmpty(_itemCode) Then
            btnItemCode.ExtraText = "Tất cả"
        Else
            btnItemCode.ExtraText = _itemCode
        End If

        btnPeriod.Style = PaletteButtonStyle.Standalone
        btnPeriod.Text = "Kỳ:"
        btnPeriod.ExtraText = _period.Text

        btnMvmntType.Style = PaletteButtonStyle.Standalone
        btnMvmntType.Text = "N.vụ:"
        If Not _mvmntTypes Is Nothing Then
            If _mvmntTypes.Count > 0 Then
                btnMvmntType.ExtraText = String.Join(",", _mvmntTypes.ToArray)
            Else
                btnMvmntType.ExtraText = "Tất cả"
            End If
        End If


        'Filter here
        If Not String.IsNullOrEmpty(_itemCode) Then
            _List = IAList.GetItemMvmntByPeriod(_itemCode, _period.toSunPeriod, _mvmntTypes)
        Else
            _List = IAList.GetMvmntByPeriod(_period.toSunPeriod, _mvmntTypes)
            ' When all items are loaded, the navigation cache is rebuilt from this same list, so
            ' GetNavList needs no second query; because _itemCode is empty here, the filter keeps
            ' only the non-empty codes.
            _navList = (From itm In CType(_List, IAList)
                       Order By itm.ItemCode
                       Where itm.ItemCode > _itemCode
                       Select itm.ItemCode).Distinct.ToList
        End If

        BindBO()
        GridEX1.UISheet_Reset()
        _uiStage = PartStages.Ready
        Me.Cursor = Cursors.Arrow
        GridEX1.ShowSelectColumn()
    End Sub

    Private Sub AVEUPDUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Any failure while setting up the action bar or loading the saved layout falls back to
        ' the grid's global properties and the default column arrangement.
        Try
            If Not Me.DesignMode Then
                ActionBar1.Cmds = New String() {}
                ActionBar1.AddCommand("AmendDetails")
                ActionBar1.AddCommand("Update")
                ActionBar1.AddCommand("Seperator")
                ActionBar1.AddCommand("CalculateRec")
                ActionBar1.AddCommand("CalculateTrn")
                ActionBar1.AddCommand("CalculateIss")
                ActionBar1.AddCommand("Seperator")
                ActionBar1.AddCommand("PostRevision")
                ActionBar1.MakeupMyButtons()
                btnQuery.Visible = True
            End If
            Me.CmsGridEx1.LoadLayout(IsolatedFileName)
        Catch ex As Exception
            Me.GridEX1.SetGridGlobalProperties()
            Me.GridEX1.ArrangeMyColumnsWithLayout(GridExCol_AVE)
        End Try

        ' Runs whether or not the saved layout loaded, so the column decoration is always applied
        ' over it.
        Me.GridEX1.DecorateMeWithLayout(GridExCol_AVE)

        Me.GridEX1.AddRowFormat_Base_On_Interfaced_Status

        Me.GridEX1.SetKryptonThemes()
        Me.GridEX1.RemoveAllFilters()
        Me.GridEX1.SetFirstCurrentCell()
        Me.GridEX1.UISheet_Reset()
    End Sub
    Private _navList As List(Of String)
    ''' <summary>
    ''' Lazily queries the period's movements under the current type filter and caches their
    ''' distinct, sorted, non-empty item codes; it re-queries only after the cache is set to
    ''' Nothing.
    ''' </summary>
    Private Function GetNavList() As List(Of String)
        If _navList Is Nothing Then
            Dim tmp As IAList = IAList.GetMvmntByPeriod(_period.toSunPeriod, _mvmntTypes)
            _navList = (From itm In tmp
                       Order By itm.ItemCode
                       Where itm.ItemCode > String.Empty
                       Select itm.ItemCode).Distinct.ToList
        End If
        Return _navList
    End Function
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case "Update"
                    ' Row selection happens before the prompt, so a sheet with no usable row stops
                    ' here without asking for a value.
                    Dim items = SelectedIAs()
                    Dim str = GetUserInputValue.GetStringMatchRegex("[0-9,\.]+", "", "Nhập giá trung bình:")
                    If Not String.IsNullOrEmpty(str) Then
                        ' The regex allows only digits, commas and dots; if CDec still cannot
                        ' convert the text, the outer Catch reports the error. The new cost is
                        ' written to the rows only after confirmation, and nothing is saved here.
                        Dim strAve = CDec(str)
                        If ConfirmDialog.Confirm("Cập nhật giá trung bình = '{0}' cho những dòng được chọn?", str) = Windows.Forms.DialogResult.OK Then
                            For Each itm In items
                                itm.LatCost = strAve
                            Next
                        End If
                    End If

                Case "Select"
                    ' In the all-items view it sends the current row to the "AVE" command; in a
                    ' single-item view reached without an opening id it returns to all items; a
                    ' sheet opened for an item does nothing.
                    If String.IsNullOrEmpty(_itemCode) Then
                        SendCmd("AVE", GetCurrentIA())
                    ElseIf String.IsNullOrEmpty(_id) Then
                        _itemCode = String.Empty
                        RefreshUIPart()
                    End If
                Case "CalculateRec"
                    ' The warning is only a message, and the receipt calculation still runs over
                    ' the whole list for the period.
                    If _uiStage = PartStages.Amend Then
                        SendMsg("Hãy ghi sổ những cập nhật trước khi tiến hành tính giá bình quân")
                    End If
                    Dim bo As IAList = _List
                    Me.Cursor = Cursors.WaitCursor
                    Dim msg As String = bo.CalculateRec(_period.toSunPeriod)
                    ' If the calculation changed rows, the base AmendDetails command puts the
                    ' sheet into amend mode.
                    If bo.IsDirty Then MyBase.RouteCommand("AmendDetails")
                    SendMsg(msg)
                Case "CalculateIss"
                    If _uiStage = PartStages.Amend Then
                        SendMsg("Hãy ghi sổ những cập nhật trước khi tiến hành tính giá bình quân")
                    Else
                        Dim bo As IAList = _List
                        Dim msg As String = String.Empty
                        ' For a single item one calculation runs; otherwise the item codes to
                        ' process are chosen by the confirmation below.
                        If Not String.IsNullOrEmpty(_itemCode) Then
                            Me.Cursor = Cursors.WaitCursor
                            msg = bo.CalculateIss(_period.toSunPeriod, _itemCode)
                        Else

                            ' Collects the items that have any line with a zero LatValue. For
                            ' example, with lines A(0), A(50) and B(20), only A is collected;
                            ' choosing OK recalculates only A, while Cancel, or an empty
                            ' collection, recalculates every code from GetNavList.
                            Dim items = (From line In bo Where line.LatValue = 0 Select line.ItemCode).Distinct.ToList
                            If items.Count <> 0 AndAlso ConfirmDialog.Confirm("Bỏ qua những mã HHDV đã được điền đầy đủ giá trị? OK - bỏ qua/ Cancel - Tính lại cho tất cả") = Windows.Forms.DialogResult.OK Then
                                Me.Cursor = Cursors.WaitCursor
                                For Each itm In items
                                    msg &= Environment.NewLine
                                    msg &= bo.CalculateIss(_period.toSunPeriod, itm)
                                    msg &= String.Format("Đã cập nhật giá tb cho {0}", itm)

                                Next
                                ConfirmDialog.Confirm(msg)
                            Else
                                Me.Cursor = Cursors.WaitCursor
                                For Each itm In GetNavList()
                                    msg &= Environment.NewLine
                                    msg &= bo.CalculateIss(_period.toSunPeriod, itm)
                                    msg &= String.Format("Đã cập nhật giá tb cho {0}", itm)
                                Next
                                ConfirmDialog.Confirm(msg)
                            End If
                        End If
                        SendMsg(msg)

                        Me.Cursor = Cursors.Arrow
                        ' Reloads the rows so the grid shows the costs the issue calculation
                        ' stored.
                        RefreshUIPart()
                    End If
                Case "CalculateTrn"
                    If _uiStage = PartStages.Amend Then
                        SendMsg("Hãy ghi sổ những cập nhật trước khi tiến hành tính giá bình quân")
                    End If
                    Dim bo As IAList = _List
                    Dim msg As String = String.Empty
                    ' Only items that have at least one transfer-type movement line are
                    ' recalculated.
                    Dim items = (From line In bo Where (line.MvmntTypeInfo.TransMvmnt) Select line.ItemCode).Distinct.ToList
                    If items.Count > 0 Then
                        Dim cfrm As Boolean = ConfirmDialog.Confirm("Tính lại giá xuất chuyển kho từ giá mua?") = Windows.Forms.DialogResult.OK
                        Me.Cursor = Cursors.WaitCursor
                        ' On confirmation, transfer issue costs are recomputed first and the list
                        ' is reloaded with the same query RefreshUIPart uses, so bo now points at
                        ' the fresh rows before CalculateTrn runs on them.
                        If cfrm Then

                            For Each itm In items
                                msg &= bo.CalculateTrnIss(_period.toSunPeriod, itm)
                            Next
                            If Not String.IsNullOrEmpty(_itemCode) Then
                                _List = IAList.GetItemMvmntByPeriod(_itemCode, _period.toSunPeriod, _mvmntTypes)
                            Else
                                _List = IAList.GetMvmntByPeriod(_period.toSunPeriod, _mvmntTypes)
                            End If

                            bo = _List

                            BindBO()
                        End If

                        ' Runs for every transfer item whether or not the confirmation was
                        ' accepted.
                        For Each itm In items
                            msg &= Environment.NewLine
                            msg &= bo.CalculateTrn(itm)
                        Next
                        If bo.IsDirty Then MyBase.RouteCommand("AmendDetails")
                        SendMsg(msg)
                    End If
                Case btnItemCode.UniqueName 'ID
                    ' The choices are limited to item master entries whose codes appear in the
                    ' navigation list for the current period and filter.
                    Dim itms = (From itm In IRInfoList.GetIRInfoList Where GetNavList.Contains(itm.ItemCode)).ToList
                    Dim selectedItem = ValueSelector.SelectValue(itms, "Chọn mã HHDV", "")

                    If Not String.IsNullOrEmpty(selectedItem) Then
                        _itemCode = selectedItem
                        RefreshUIPart()
                    ElseIf ConfirmDialog.Confirm("Xem tất cả HHDV ?") = Windows.Forms.DialogResult.OK Then
                        _itemCode = String.Empty
                        RefreshUIPart()
                    End If
                Case btnMvmntType.UniqueName 'ID
                    Dim itms = DiscretSelector.SelectList(MDInfoList.GetMDInfoList, "")
                    ' An empty or cancelled selection leaves the current type filter untouched; a
                    ' non-empty one replaces it and clears the navigation cache.
                    If Not itms Is Nothing AndAlso itms.Count > 0 Then
                        _mvmntTypes.Clear()
                        For Each itm As MDInfo In itms
                            _mvmntTypes.Add(itm.MovementType)
                        Next
                        _navList = Nothing
                        RefreshUIPart()
                    End If
                Case btnPeriod.UniqueName
                    Dim selectedItem = ValueSelector.SelectValue("Period", "Chọn kỳ để tạo doanh thu", "")
                    ' The sheet reloads only when a period is chosen and it differs from the current one.
                    If Not String.IsNullOrEmpty(selectedItem) AndAlso Not _period.Equals(selectedItem) Then
                        _period.Text = selectedItem
                        _navList = Nothing
                        RefreshUIPart()
                    End If
                Case btnNextItem.UniqueName 'ID
                    ' Moves to the next code after the current one in the sorted navigation list.
                    ' With [A01, B02, C03], B02 moves to C03, C03 stays put, and an empty code
                    ' moves to A01.
                    Dim itm = (From line In GetNavList() Where line > _itemCode Select line).Distinct.Take(1)
                    If itm.Count > 0 Then
                        _itemCode = itm(0)
                        RefreshUIPart()
                    End If
                Case btnPrevItem.UniqueName 'ID
                    ' Takes the largest code below the current one; from an empty code nothing is
                    ' smaller, so the view stays on all items.
                    Dim itm = (From line In GetNavList() Where line < _itemCode Order By line Descending Select line).Distinct.Take(1)
                    If itm.Count > 0 Then
                        _itemCode = itm(0)
                        RefreshUIPart()
                    End If
                Case "PostRevision"
                    MyBase.RouteCommand(cmd)
                    ' The select column is shown again after the base command has run.
                    GridEX1.ShowSelectColumn()
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            ' Every failure in a command, including business-rule stops from row selection, is
            ' reported as a message and the cursor is reset afterwards.
            SendMsg(ex)
        End Try
        Me.Cursor = Cursors.Arrow
    End Sub
    Private Sub btnSpec_Click(sender As System.Object, e As System.EventArgs) Handles btnNextItem.Click, btnItemCode.Click, btnPrevItem.Click, btnPeriod.Click, btnMvmntType.Click
        Dim btn = CType(sender, ButtonSpecHeaderGroup)
        ' All header buttons go through RouteCommand, keyed by their UniqueName, so they share its
        ' error handling and cursor reset.
        RouteCommand(btn.UniqueName)

    End Sub
    ''' <summary>
    ''' Returns the grid's current row as an IA; with no current data row it calls BusinessRuleStop
    ''' with a prompt to choose a row.
    ''' </summary>
    Private Function GetCurrentIA() As IA
        If Not GridEX1.CurrentRow Is Nothing AndAlso Not GridEX1.CurrentRow.DataRow Is Nothing Then
            Return GridEX1.CurrentRow.DataRow
        Else
            ExceptionThower.BusinessRuleStop("Chọn dòng n.vụ để xử lý")
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Prefers the checked IA rows and falls back to the current row only when none are checked; if
    ''' there is still no row, it calls BusinessRuleStop.
    ''' </summary>
    Private Function SelectedIAs() As List(Of IA)
        Dim rtn As New List(Of IA)
        For Each rw As GridEXRow In GridEX1.GetCheckedRows
            If Not rw.DataRow Is Nothing AndAlso (TypeOf (rw.DataRow) Is IA) Then
                rtn.Add(rw.DataRow)
            End If
        Next
        If rtn.Count = 0 Then

            If Not GridEX1.CurrentRow Is Nothing AndAlso Not GridEX1.CurrentRow.DataRow Is Nothing Then
                rtn.Add(GridEX1.CurrentRow.DataRow)
            End If
        End If
        If rtn.Count = 0 Then
            ExceptionThower.BusinessRuleStop("Chọn dòng n.vụ để xử lý")
        End If
        Return rtn
    End Function
End Class
End Namespace
