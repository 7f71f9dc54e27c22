Imports CYTERIA.BO
Imports Janus.Windows.GridEX
Imports velvatix.Helper
''' <summary>
''' Runs the context menu for a Janus GridEX. Setting TargetGrid attaches ContextMenuStrip1 to the
''' grid. Each time the menu opens, it rebuilds the stored-filter submenu, takes the grid's current
''' row and column, shows drill-down entries for recognised columns and relabels its items from the
''' satellite resources. Most clicks change the grid directly (grouping, filters, freezing, column
''' formatting, totals) or save and load its layout under a name taken from DataSource.ToString.
''' Navigation commands are not carried out here; they are raised through MenuItemSelected with a
''' command code and a payload for the host to act on. TargetGrid must be set before the menu is
''' used, because most handlers dereference _gridEx1.
''' </summary>
Public Class cmsGridEx

    ''' <summary>
    ''' Declared WithEvents so the class can handle the grid's events; it is assigned only through
    ''' TargetGrid.
    ''' </summary>
    Private WithEvents _gridEx1 As GridEX
    Public Property TargetGrid() As GridEX
        Get
            Return _gridEx1
        End Get
        Set(ByVal value As GridEX)
            ' The grid is stored before ContextMenuStrip1 is attached, so right-clicking the grid
            ' opens this menu from then on.
            _gridEx1 = value
            _gridEx1.ContextMenuStrip = ContextMenuStrip1
        End Set
    End Property
    Private _currentCol As GridEXColumn = Nothing
    ''' <summary>
    ''' A Nothing value is ignored, so the last non-null column is kept when the grid has no current
    ''' column.
    ''' </summary>
    Public Property CurrentCol() As GridEXColumn
        Get
            Return _currentCol
        End Get
        Set(ByVal value As GridEXColumn)
            If Not value Is Nothing Then
                ' The Tags are refreshed only when the column changes. ChangeCultureMenu later
                ' appends these captions to the item labels, so a column captioned "Amount" makes
                ' the freeze item read "<resource text>: Amount".
                If Not value.Equals(_currentCol) Then
                    _currentCol = value
                    cmnFreezeColumn.Tag = value.Caption
                    cmnColumnProperties.Tag = value.Caption
                    cmnFormatColumn.Tag = value.Caption
                End If
            End If
        End Set
    End Property

    Private _currentRow As GridEXRow = Nothing
    ''' <summary>
    ''' As with CurrentCol, Nothing never replaces a stored row, so CurrentRow can still refer to an
    ''' earlier row when the grid has none selected.
    ''' </summary>
    Public Property CurrentRow() As GridEXRow
        Get
            Return _currentRow
        End Get
        Set(ByVal value As GridEXRow)
            If Not value Is Nothing Then
                If Not value.Equals(_currentRow) Then
                    _currentRow = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decides which drill-down items to show. Each column key is passed through PascalConv and the
    ''' result is matched against known names; the current row's cell value, with trailing spaces
    ''' trimmed, is stored in the Tag of the matching item for its click handler to read.
    ''' </summary>
    Private Sub Load_Drill_Menu()
        If _gridEx1 Is Nothing Then Return
        If Me._gridEx1.RootTable Is Nothing Then Return
        If Me._gridEx1.RootTable.Columns Is Nothing Then Return

        ' Both properties are refreshed here, before the Opened handler enables items by
        ' CurrentCol and relabels them from their Tags.
        Me.CurrentRow = _gridEx1.CurrentRow
        Me.CurrentCol = _gridEx1.CurrentColumn

        ' Every drill item is hidden first, so only items whose columns exist in this grid become
        ' visible. Only cmnStudent's Tag is cleared, which removes a stale student code from its
        ' label.
        cmnDrillToJournal.Visible = False
        cmnDrillToItem.Visible = False
        cmnStudent.Visible = False
        cmnStudent.Tag = Nothing

        Try
            Dim lcEnu = From col As GridEXColumn In Me._gridEx1.RootTable.Columns Select col.Key
            Dim lcName As String
            Dim lcColumn As String
            For Each lcName In lcEnu
                lcColumn = velvatix.Helper.jalratoExtensions.PascalConv(lcName)
                Select Case lcColumn
                    Case "JrnalNo"
                        cmnDrillToJournal.Tag = CurrentRow.Cells(lcName).Value.ToString.TrimEnd
                        cmnDrillToJournal.Visible = True
                    Case "ItemCode"
                        cmnDrillToItem.Tag = CurrentRow.Cells(lcName).Value.ToString.TrimEnd
                        cmnDrillToItem.Visible = True
                    ' When several of these columns are present, the last one in column order
                    ' supplies the student code.
                    Case "Stcode", "StCode", "AnalT6"
                        cmnStudent.Visible = True
                        cmnStudent.Tag = CurrentRow.Cells(lcName).Value.ToString.TrimEnd
                End Select
            Next lcName


        Catch ex As Exception
            velvatix.Helper.TextLogger.Log(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: filters and drill data are built first, then items are enabled, and
    ''' labels are rewritten last so they include the Tags set just before.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuStrip1.Opened
        CreatePredefinedFiltersMenu()
        Load_Drill_Menu()


        If CurrentCol Is Nothing Then
            cmnFreezeColumn.Enabled = False
            cmnColumnProperties.Enabled = False
        Else
            cmnFreezeColumn.Enabled = True
            cmnColumnProperties.Enabled = True
        End If

        For Each lcItem As ToolStripItem In ContextMenuStrip1.Items
            ChangeCultureMenu(lcItem)
        Next
        ' The Format and Save submenus are relabeled separately, because the loop above covers
        ' only the top-level items.
        For Each lcItem As ToolStripItem In SubMenuFormat.Items
            ChangeCultureMenu(lcItem)
        Next
        For Each lcItem As ToolStripItem In SubMenuSave.Items
            ChangeCultureMenu(lcItem)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilt on each opening so that filters added or removed since the last opening appear. Each
    ''' item's Name holds the filter Key, which PredefinedFilterMenuClick uses to look the filter up
    ''' again.
    ''' </summary>
    Private Sub CreatePredefinedFiltersMenu()
        If _gridEx1.RootTable Is Nothing Then Return
        If _gridEx1.RootTable.StoredFilters Is Nothing Then Return
        cmnPreDefinedFilters.DropDownItems.Clear()
        For Each goFilter As GridEXStoredFilter In _gridEx1.RootTable.StoredFilters
            Dim catItem As ToolStripItem = cmnPreDefinedFilters.DropDownItems.Add(goFilter.Description, Nothing, AddressOf PredefinedFilterMenuClick)
            catItem.Name = goFilter.Key
        Next

    End Sub

    ''' <summary>
    ''' Items are localized by their Name. An untagged item gets text and image from resources,
    ''' while a tagged item keeps its image and shows "resource text: tag", for example the journal
    ''' number on cmnDrillToJournal.
    ''' </summary>
    Private Shared Sub ChangeCultureMenu(ByVal itm As ToolStripItem)
        If itm.Tag Is Nothing Then
            itm.Text = SatResourceProxy.ResStr(itm.Name)
            itm.Image = SatResourceProxy.ResImgOrEmpty(itm.Name)
        Else
            itm.Text = String.Format("{0}: {1}", SatResourceProxy.ResStr(itm.Name), itm.Tag.ToString)
        End If
    End Sub

    Private Sub cmnGridProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnProperties.Click
        ' The grid is wrapped in GridProxy, and that wrapper is shown in the generic properties
        ' dialog.
        Dim obj As Object = New GridProxy(Me._gridEx1)
        PropertiesDialog.ShowPropertiesOf(obj)
    End Sub

    Private Sub cmnColumnProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnColumnProperties.Click
        If CurrentCol Is Nothing Then Return
        Dim obj As Object = Me.CurrentCol
        PropertiesDialog.ShowPropertiesOf(obj)
        ' The same object is assigned back, so the CurrentCol setter sees an equal value and
        ' leaves the menu Tags unchanged.
        Me.CurrentCol = obj
    End Sub


    Private Sub cmnShowHiddenColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnShowHiddenColumn.Click
        Try
            FieldChooserDialog.ShowFieldList(Me._gridEx1)
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub

    Private Sub cmnExpandGroups_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnExpandGroups.Click
        Me._gridEx1.ExpandGroups()
    End Sub

    Private Sub cmnCollapseGroups_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnCollapseGroups.Click
        Me._gridEx1.CollapseGroups()
    End Sub

    Private Sub cmnFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnFilter.Click
        ' Works as a toggle. Enabling automatic filtering also sets every root column to a
        ' drop-down filter editor with an operator picker that defaults to Contains. Disabling
        ' sets only the mode, so those column settings stay in place.
        If Me._gridEx1.FilterMode = FilterMode.None Then
            Me._gridEx1.FilterMode = FilterMode.Automatic
            Me._cmnFilter.Checked = True
            If (Not Me._gridEx1 Is Nothing AndAlso Not Me._gridEx1.RootTable Is Nothing AndAlso Not Me._gridEx1.RootTable.Columns Is Nothing) Then
                For Each cName As GridEXColumn In Me._gridEx1.RootTable.Columns
                    cName.FilterEditType = FilterEditType.DropDownList
                    cName.FilterRowButtonStyle = FilterRowButtonStyle.ConditionOperatorDropDown
                    cName.FilterRowComparison = ConditionOperator.Contains
                Next cName
            End If
        Else
            Me._gridEx1.FilterMode = FilterMode.None
            Me._cmnFilter.Checked = False
        End If
    End Sub

    Private Sub cmnAddFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnAddFilter.Click
        If CurrentRow Is Nothing Then Return

        ' The stored filter is the condition currently applied to the current row's table; with no
        ' active filter there is nothing to save.
        Dim goCondition As GridEXFilterCondition = CurrentRow.Table.FilterApplied
        If goCondition Is Nothing Then Return
        Dim lcDesc As String = String.Empty
        ' Descriptor for the new custom filter 
        lcDesc = GetUserInput.GetInput(New String() {}, SatResourceProxy.ResStr("FilterName"))
        ' The key is the entered name with spaces removed: "Paid Only" becomes key "PaidOnly" with
        ' description "Paid Only". An empty or all-space entry cancels.
        Dim lcKey As String = lcDesc.Replace(" ", String.Empty)
        If String.IsNullOrEmpty(lcKey) Then Return

        Dim goFilter As GridEXStoredFilter
        goFilter = New GridEXStoredFilter
        goFilter.Key = lcKey
        ' The key for the stored filter generates from the user input and is unique.
        goFilter.Description = lcDesc
        ' The description for the new stored filter generates from the user input.
        goFilter.FilterCondition = goCondition.Clone()
        ' Clone the condition to create a GridEXFilterCondition from the method FilterApplied.
        CurrentRow.Table.StoredFilters.Add(goFilter)
    End Sub

    Private Sub cmnRemoveFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnRemoveFilter.Click
        If CurrentRow Is Nothing Then Return
        Dim lcKey As String = String.Empty
        ' The user is offered the existing keys. With no stored filters, the upper bound is -1,
        ' which gives an empty array.
        Dim goAns(CurrentRow.Table.StoredFilters.Count - 1) As String
        Dim index As Integer
        For index = 0 To CurrentRow.Table.StoredFilters.Count - 1
            goAns(index) = CurrentRow.Table.StoredFilters(index).Key
        Next
        ' Spaces are stripped in the same way as when a key is created, so a name typed with
        ' spaces still matches its stored key.
        lcKey = Replace(GetUserInput.GetInput(goAns, SatResourceProxy.ResStr("DeleteFilter")), " ", String.Empty)
        If lcKey IsNot Nothing Then lcKey = lcKey.Replace(" ", String.Empty)
        ' Delete the filter using the key.
        If String.IsNullOrEmpty(lcKey) Then Return
        ' Matches are gathered first and removed in a second loop so the StoredFilters collection
        ' is not changed while it is being enumerated. Every filter with the chosen key is
        ' removed.
        Dim glFilter As List(Of GridEXStoredFilter)
        glFilter = New List(Of GridEXStoredFilter)
        For Each lcFiler As GridEXStoredFilter In CurrentRow.Table.StoredFilters
            If lcFiler.Key = lcKey Then
                glFilter.Add(lcFiler)
            End If
        Next

        For Each lcFiler As GridEXStoredFilter In glFilter
            CurrentRow.Table.StoredFilters.Remove(lcFiler)
        Next

    End Sub

    Private Sub PredefinedFilterMenuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' sender is the menu item created in CreatePredefinedFiltersMenu, whose Name is the stored
        ' filter key.
        Dim item As ToolStripMenuItem = sender
        Dim lcKey As String = item.Name
        ' Get the key from the ToolStripMenuItem.
        Dim goFilter As GridEXFilterCondition = Me._gridEx1.RootTable.StoredFilters(lcKey).FilterCondition
        ' Get the filter condition from the selected stored filter by using the key.
        Me._gridEx1.RootTable.ApplyFilter(goFilter)
        ' Apply the new filter condition into the column.
        For Each lcItem As ToolStripMenuItem In cmnPreDefinedFilters.DropDownItems
            lcItem.Checked = False
        Next
        item.Checked = True
    End Sub


    ''' <summary>
    ''' The mode flag selects isolated storage or a FileRepository path. FileMode.Open throws when
    ''' no layout has been saved under viewCode; LoadLayout_Click swallows that exception.
    ''' </summary>
    Public Sub LoadLayout(ByVal viewCode As String)
        If SettingsProvider._isolatedStorageMode Then
            LoadLayoutFromIsolateFile(viewCode)
        Else
            Dim fr As New FileRepository()
            Using fs As New System.IO.FileStream(fr.FullFileName(viewCode), IO.FileMode.Open)
                _gridEx1.LoadLayoutFile(fs)
            End Using
        End If
    End Sub
    Private Sub LoadLayoutFromIsolateFile(ByVal viewCode As String)
        ' The store scope is User or Assembly, the same as in the save and reset code, so the file
        ' is found under the same viewCode name.
        Using iso As System.IO.IsolatedStorage.IsolatedStorageFile = System.IO.IsolatedStorage.IsolatedStorageFile.GetStore(System.IO.IsolatedStorage.IsolatedStorageScope.User Or System.IO.IsolatedStorage.IsolatedStorageScope.Assembly, Nothing, Nothing)
            'The file will be stored in same assembly where it is called
            Dim grids As New System.IO.IsolatedStorage.IsolatedStorageFileStream(viewCode, IO.FileMode.Open, iso)
            'The .xml contains information about column 
            Using grids
                _gridEx1.LoadLayoutFile(grids)
            End Using
        End Using
    End Sub

    Private Sub SaveLayout(ByVal viewCode As String)
        ' Layouts are never saved for this view code or for any data source whose string contains
        ' "BindingSource"; for these the click does nothing.
        If viewCode = "psm.BO.LQList" Then Return
        If viewCode.Contains("BindingSource") Then Return
        Try
            If SettingsProvider._isolatedStorageMode Then
                ' In isolated mode, SaveLayoutToFile reports its own errors through ConfirmDialog,
                ' so this catch only logs failures from the file-repository branch.
                SaveLayoutToFile(viewCode)
            Else
                Dim fr As New FileRepository()
                Using fs As New System.IO.FileStream(fr.FullFileName(viewCode), IO.FileMode.Create)
                    _gridEx1.SaveLayoutFile(fs)
                End Using
            End If
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shared, so it can be called without a menu instance. Deleting the stored layout makes the
    ''' next LoadLayout for this code fail to open a file. Any error, such as a missing file, is
    ''' silently ignored.
    ''' </summary>
    Public Shared Sub ResetLayout(ByVal viewCode As String)
        Try
            If String.IsNullOrEmpty(viewCode) Then Return
            If SettingsProvider._isolatedStorageMode Then
                If String.IsNullOrEmpty(viewCode) Then Return
                Dim iso As System.IO.IsolatedStorage.IsolatedStorageFile
                iso = System.IO.IsolatedStorage.IsolatedStorageFile.GetStore(System.IO.IsolatedStorage.IsolatedStorageScope.User Or System.IO.IsolatedStorage.IsolatedStorageScope.Assembly, Nothing, Nothing)
                'The file will be stored in same assembly where it is called
                iso.DeleteFile(viewCode)
            Else
                Dim fr As New FileRepository()
                My.Computer.FileSystem.DeleteFile(fr.FullFileName(viewCode))
            End If
        Catch ex As Exception

        End Try
    End Sub
    Public Sub SaveLayoutToFile(ByVal filename As String)
        Try
            If SettingsProvider._isolatedStorageMode Then
                Dim iso As System.IO.IsolatedStorage.IsolatedStorageFile
                iso = System.IO.IsolatedStorage.IsolatedStorageFile.GetStore(System.IO.IsolatedStorage.IsolatedStorageScope.User Or System.IO.IsolatedStorage.IsolatedStorageScope.Assembly, Nothing, Nothing)
                ' FileMode.Create overwrites an earlier layout with the same name.
                Dim iut As New System.IO.IsolatedStorage.IsolatedStorageFileStream(filename, IO.FileMode.Create, IO.FileAccess.Write, iso)
                Using iut
                    _gridEx1.SaveLayoutFile(iut)
                End Using
            Else
                Dim fr As New FileRepository()
                Using fs As New System.IO.FileStream(fr.FullFileName(filename), IO.FileMode.Create)
                    _gridEx1.SaveLayoutFile(fs)
                End Using
            End If
        Catch ex As Exception
            ConfirmDialog.ShowError(ex)
        End Try
    End Sub

    Private Sub SaveLayout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnSaveLayout.Click
        If Not _gridEx1.DataSource Is Nothing Then
            ' DataSource.ToString is the layout name, so grids bound to the same kind of source
            ' share one saved layout.
            Me.SaveLayout(_gridEx1.DataSource.ToString)
            RaiseEvent MenuItemSelected(sender, "cmnSaveLayout")
        End If
    End Sub

    Private Sub LoadLayout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnLoadLayout.Click
        If Not _gridEx1.DataSource Is Nothing Then
            Try
                Me.LoadLayout(_gridEx1.DataSource.ToString)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub cmnResetLayout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnResetLayout.Click
        If Not _gridEx1.DataSource Is Nothing Then
            ResetLayout(_gridEx1.DataSource.ToString)
        End If
        ' Unlike saving, this event is raised even when no data source is bound, so the host is
        ' notified in either case.
        RaiseEvent MenuItemSelected(sender, "cmnResetLayout")
    End Sub

    Private Sub cmnFreezeColumn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnFreezeColumn.Click
        If CurrentCol Is Nothing Then Return

        ' The frozen count is one more than the column's Position: a column at Position 2 gives
        ' FrozenColumns 3.
        Me._gridEx1.FrozenColumns = CurrentCol.Position + 1
        cmnFreezeColumn.Checked = True
    End Sub

    Private Sub cmnUnFreezeColumn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnUnFreezeColumn.Click
        Me._gridEx1.FrozenColumns = 0
        cmnFreezeColumn.Checked = False

    End Sub

    Private Sub cmnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnPrint.Click
        Dim lcPrint As GridEXExporter
        Try
            ' The regex takes the dot-separated segment that comes directly before "Info" plus
            ' "List" or "list"; for "A.BO.StudentInfoList" it yields "Student". That name is then
            ' looked up as a resource to form the export title. With no match, the lookup receives
            ' an empty string.
            Dim lcModuleCode As String = SatResourceProxy.ResStr(System.Text.RegularExpressions.Regex.Match(_gridEx1.DataSource.ToString(), "(?<=[\.]|^)[^\.]*(?=Info[l,L]ist)").Value.ToString())

            lcPrint = New GridEXExporter(lcModuleCode, String.Empty, Me._gridEx1)
            lcPrint.ExportToHTML()
        Catch ex As Exception
            ConfirmDialog.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all formatting items; the clicked item's Name selects the branch in
    ''' RouteCommand.
    ''' </summary>
    Private Sub cmnColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnColor.Click, cmnBackColor.Click, cmnFont.Click, cmnWrap.Click, cmnLeft.Click, cmnRight.Click, cmnCenter.Click, cmnSubTotal.Click, cmnTotal.Click, cmnValue.Click, cmnNumber.Click
        Dim item As ToolStripMenuItem = sender
        RouteCommand(item.Name)
    End Sub

    Private Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case cmnTotal.Name
                    ' The check mark is toggled before the column test, so it changes even when no
                    ' column is selected.
                    cmnTotal.Checked = Not cmnTotal.Checked
                    If CurrentCol Is Nothing Then Return
                    If cmnTotal.Checked Then
                        _gridEx1.TotalRow = InheritableBoolean.True
                        ' Turning the total on shows the grid's total row and sums this column.
                        ' Turning it off clears the column's aggregate but leaves the total row
                        ' visible.
                        CurrentCol.AggregateFunction = AggregateFunction.Sum
                    Else
                        CurrentCol.AggregateFunction = AggregateFunction.None
                    End If
                Case cmnSubTotal.Name
                    cmnSubTotal.Checked = Not cmnSubTotal.Checked
                    If cmnSubTotal.Checked Then
                        ' Group totals apply to the whole grid and need no current column.
                        _gridEx1.GroupTotals = GroupTotals.VisibleWheCollapsed
                    Else
                        _gridEx1.GroupTotals = GroupTotals.Never
                    End If

                Case cmnFont.Name
                    Dim fd As New System.Windows.Forms.FontDialog()
                    If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' The chosen font is set on RowFormatStyle, so it applies to rows across
                        ' the grid, not only to the current column.
                        _gridEx1.RowFormatStyle.Font = fd.Font
                    End If
                Case cmnBackColor.Name
                    If CurrentCol Is Nothing Then Return
                    Dim cc As New System.Windows.Forms.ColorDialog()
                    If cc.ShowDialog = Windows.Forms.DialogResult.OK Then
                        CurrentCol.CellStyle.BackColor = cc.Color
                    End If
                Case cmnColor.Name
                    If CurrentCol Is Nothing Then Return
                    Dim cc As New System.Windows.Forms.ColorDialog()
                    If cc.ShowDialog = Windows.Forms.DialogResult.OK Then
                        CurrentCol.CellStyle.ForeColor = cc.Color
                    End If
                Case cmnNumber.Name
                    If CurrentCol Is Nothing Then Return
                    ' The sections are positive;negative;zero. Here 1234.5 shows as "-1,234.50",
                    ' -1234.5 shows as "1,234.50" and 0 shows as "-".
                    CurrentCol.FormatString = "-#,###.00;#,###.00;-"
                    CurrentCol.TotalFormatString = "-#,###.00;#,###.00;-"
                    CurrentCol.TextAlignment = TextAlignment.Far
                    _gridEx1.TotalRow = InheritableBoolean.True
                Case cmnValue.Name
                    If CurrentCol Is Nothing Then Return
                    ' This is the usual sign layout: 1234.5 shows as "1,234.50", -1234.5 shows as
                    ' "-1,234.50" and 0 shows as "-".
                    CurrentCol.FormatString = "#,###.00;-#,###.00;-"
                    CurrentCol.TotalFormatString = "#,###.00;-#,###.00;-"
                    CurrentCol.TextAlignment = TextAlignment.Far
                    _gridEx1.TotalRow = InheritableBoolean.True
                Case cmnLeft.Name
                    If CurrentCol Is Nothing Then Return
                    Me.CurrentCol.TextAlignment = TextAlignment.Near
                Case cmnRight.Name
                    If CurrentCol Is Nothing Then Return
                    Me.CurrentCol.TextAlignment = TextAlignment.Far
                Case cmnCenter.Name
                    If CurrentCol Is Nothing Then Return
                    Me.CurrentCol.TextAlignment = TextAlignment.Center
                Case cmnWrap.Name
                    If CurrentCol Is Nothing Then Return
                    ' Wrapping allows up to five lines per cell; unwrapping goes back to a single
                    ' line.
                    cmnWrap.Checked = Not cmnWrap.Checked
                    If cmnWrap.Checked Then
                        Me.CurrentCol.WordWrap = True
                        Me.CurrentCol.MaxLines = 5
                    Else
                        Me.CurrentCol.WordWrap = False
                        Me.CurrentCol.MaxLines = 1
                    End If
            End Select
        Catch ex As Exception
            velvatix.Helper.TextLogger.Log(ex)
        End Try
    End Sub

    Private Sub cmnMovement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsMovement.Click
        ' The student code comes from the Tag that Load_Drill_Menu set from the current row. The
        ' host receives it as the event sender together with the command code.
        If String.IsNullOrEmpty(cmnStudent.Tag) Then Return
        RaiseEvent MenuItemSelected(Me.cmnStudent.Tag, "STMQUI") ' NHẬP/NGHỈ HỌC
    End Sub

    Private Sub cmnTransaction_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsTransaction.Click
        If String.IsNullOrEmpty(cmnStudent.Tag) Then Return
        RaiseEvent MenuItemSelected(Me.cmnStudent.Tag, "STLQUI")   'Công nợ
    End Sub

    Private Sub cmsCashReceipt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsCashReceipt.Click
        If String.IsNullOrEmpty(cmnStudent.Tag) Then Return
        RaiseEvent MenuItemSelected(Me.cmnStudent.Tag, "STCQUI")       'Phiếu thu
    End Sub

    Private Sub cmsServices_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsServices.Click
        If String.IsNullOrEmpty(cmnStudent.Tag) Then Return
        RaiseEvent MenuItemSelected(Me.cmnStudent.Tag, "STSSUI") 'Các đăng ký dịch vụ
    End Sub

    Private Sub cmsWebQuery_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsWebQuery.Click
        If String.IsNullOrEmpty(cmnStudent.Tag) Then Return
        Dim lcUrl As String
        Dim lcCode As String
        Try
            lcCode = StrUtilities.DNz(cmnStudent.Tag, String.Empty)
            If String.IsNullOrEmpty(lcCode) Then Return
            lcUrl = psmContext.WebAddress()
            If String.IsNullOrEmpty(lcUrl) Then
                ConfirmDialog.Confirm("Thông tin hệ thống chưa khai báo địa chỉ truy vấn Web")
            Else
                ' The web address from psmContext is a template. "##STCODE##" is replaced by the
                ' student code, and "##HC##" by the hash of the trimmed, upper-cased code. The
                ' result is opened with Process.Start.
                lcUrl = lcUrl.Replace("##STCODE##", lcCode)
                '### Ma xac thuc ####
                lcUrl = lcUrl.Replace("##HC##", lcCode.Trim.ToUpper.GetHashCode)
                Process.Start(lcUrl)
            End If
        Catch ex As Exception
            ConfirmDialog.Confirm("Không thể truy vấn thông tin học sinh {0} trên máy chủ trung tâm. Xem chi tiết vấn đề trên file log", Me.cmnStudent.Tag.ToString)
            TextLogger.Log(ex)

        End Try
    End Sub

    ' if you want your function in the Menu Event to do something then you must raise an 'Event' then the Delegate will use that event .
    Private Sub cmnDrillToJournal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnDrillToJournal.Click
        ' The journal number captured when the menu opened is passed to the host as the event
        ' sender with the code "JQ".
        If String.IsNullOrEmpty(cmnDrillToJournal.Tag) Then Return
        RaiseEvent MenuItemSelected(cmnDrillToJournal.Tag, "JQ")
    End Sub

    Private Sub cmnDrillToItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnDrillToItem.Click
        If String.IsNullOrEmpty(cmnDrillToItem.Tag) Then Return
        RaiseEvent MenuItemSelected(cmnDrillToItem.Tag, "IQ")
    End Sub
    Private Sub cmnDrillDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnDrillDown.Click
        If _currentRow Is Nothing Then Return
        ' Only data records are reported, so group headers and total rows are ignored.
        If _currentRow.RowType <> RowType.Record Then Return
        Dim goInfo As New Dictionary(Of String, String)
        For Each cell As GridEXCell In _currentRow.Cells
            ' Each non-Decimal column is added to the dictionary by its key, with null values
            ' turned into empty strings by DNz; Decimal columns are left out.
            If Not cell.Column.Type Is GetType(Decimal) Then goInfo.Add(cell.Column.Key, StrUtilities.DNz(cell.Value, String.Empty))
        Next
        RaiseEvent MenuItemSelected(goInfo, "cmnDrillDown")
    End Sub
    ''' <summary>
    ''' Carries every navigation and layout notification. The first argument is the payload (a
    ''' clicked item, a code string or a dictionary), and cmd names the action.
    ''' </summary>
    Public Event MenuItemSelected(ByVal sender As Object, ByVal cmd As String)

    Private Sub cmnConditionalFormat_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If CurrentCol Is Nothing Then Return
        Try
            ' The new condition is bound to the current column and edited in the properties
            ' dialog. It then gets a GUID key so that it never collides with existing keys in
            ' FormatConditions.
            Dim formatCond As New GridEXFormatCondition()
            formatCond.Column = CurrentCol
            Dim objformatCond As Object = formatCond
            PropertiesDialog.ShowPropertiesOf(objformatCond)
            formatCond = objformatCond
            formatCond.Key = Guid.NewGuid().ToString()
            _gridEx1.RootTable.FormatConditions.Add(formatCond)
        Catch ex As Exception
            ConfirmDialog.ShowError(ex)
        End Try
    End Sub

    Private Sub cmnFormatColumn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If CurrentCol Is Nothing Then Return

        Try
            'Format the column
            Dim fs As GridEXFormatStyle = CurrentCol.CellStyle
            Dim objfs As Object = fs
            PropertiesDialog.ShowPropertiesOf(objfs)
            fs = objfs
        Catch ex As Exception
            ConfirmDialog.ShowError(ex)
        End Try
    End Sub

    Private Sub cmnRemoveFormat_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Clears every format condition on the root table, including those added by
            ' cmnConditionalFormat_Click; column CellStyle settings are not affected.
            _gridEx1.RootTable.FormatConditions.Clear()
        Catch ex As Exception
            ConfirmDialog.ShowError(ex)
        End Try
    End Sub

End Class
