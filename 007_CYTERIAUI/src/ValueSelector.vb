' A modal picker form that shows a list in a grid and returns the chosen row's code or identity
' string. Callers use the shared SelectValue or SelectID functions. These either resolve a source
' code to a list through LinkSources or take a list directly, then build the form and show it as a
' dialog. On OK they read Code or ReturnID; otherwise they return the filter text that was passed
' in. Load binds the list, loads the saved layout, and then applies either the preset filter set
' or a quick filter built from the filter text. Every button, key and menu action goes through
' RouteCommand. The window size is kept in shared fields, so the next selector opens at the last
' size.
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports CYTERIA.BO
Imports velvatix, velvatix.Helper
Imports velvatix.UI
Imports CYTERIA.UI.GridexFilters

''' <summary>
''' საერთო
''' </summary>
Partial Public Class ValueSelector
#Region "Fields"
    ''' <summary>
    ''' The list bound to the grid. Load does nothing when it is Nothing, and FormClosing clears it.
    ''' </summary>
    Protected _list As IEnumerable
    ''' <summary>
    ''' These are shared by all instances, so the size is remembered between selectors for the life
    ''' of the process.
    ''' </summary>
    Private Shared _myWidth As Integer, _myHeight As Integer, _mySizeChanged As Boolean
#End Region

    Public Shared Property MyWidth As Integer
        Get
            ' The width is never below 700: a stored 0 or 500 yields 700, while 900 yields 900.
            Return Math.Max(_myWidth, 700)
        End Get
        Set(ByVal value As Integer)
            ' Zero, negative and unchanged values are ignored, so the changed flag turns on only
            ' when a new size is stored.
            If (value > 0) AndAlso (value <> _myWidth) Then
                _myWidth = value
                _mySizeChanged = True
            End If
        End Set
    End Property
    Public Shared Property MyHeight As Integer
        Get
            ' The height is never below 450: a stored 300 yields 450, while 600 yields 600.
            Return Math.Max(_myHeight, 450)
        End Get
        Set(ByVal value As Integer)
            If (value > 0) AndAlso (value <> _myHeight) Then
                _myHeight = value
                _mySizeChanged = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' True once any width or height has been stored; nothing in this class sets it back to False.
    ''' </summary>
    Public Shared Function mySizeChanged() As Boolean
        Return _mySizeChanged
    End Function

    ''' <summary>
    ''' When set, Refresh reloads through LinkSources with this code instead of calling
    ''' InvalidateCache on the list by name.
    ''' </summary>
    Public _sourceCode As String = String.Empty
    ''' <summary>
    ''' Returned when the dialog is not confirmed. The shared helpers set it to the incoming filter,
    ''' so cancelling hands back what the caller already had.
    ''' </summary>
    Public oldValue As String = String.Empty
    Public Code As String = String.Empty
    Public LookUp As String = String.Empty
    Public Description As String = String.Empty
    Public ReturnID As String = String.Empty
    ''' <summary>
    ''' The position of the chosen row, set only when the row is an IInfo.
    ''' </summary>
    Public RetIndex As Integer = 0
    ''' <summary>
    ''' An optional callback that Refresh tries before any other way of reloading.
    ''' </summary>
    Public _invalidateSub As Invalidate = Nothing
    ''' <summary>
    ''' Text passed to Add_F5Filter on load, used only when no preset filters were applied.
    ''' </summary>
    Protected filterCode As String = String.Empty
    ''' <summary>
    ''' The preset filter set. When it is non-empty and applies without error, Load returns early
    ''' and skips the text filter and the expand or collapse step.
    ''' </summary>
    Protected _filters As GridexFilters = Nothing

    ''' <summary>
    ''' Set by the reset-layout menu command. Once it is True, no path saves the layout, so the
    ''' reset is not overwritten when the form closes.
    ''' </summary>
    Private _resetLayout As Boolean = False
    Friend Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' An empty filter leaves filterCode empty, so Load adds no quick filter.
    ''' </summary>
    Public Sub New(ByVal list As IEnumerable, Optional ByVal prompt As String = "", Optional ByVal filter As String = "")
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _list = list
        Text = prompt
        If Not String.IsNullOrEmpty(filter) Then filterCode = filter
        StartPosition = FormStartPosition.CenterParent
    End Sub

#Region "Form Events"
    Private Sub ValueSelector_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every way of closing, including the window's close box, so the layout is saved
        ' unless a reset was chosen.
        If Not _resetLayout Then CmsGridEx1.cmnSaveLayout.PerformClick()
        ' The size is stored through the shared setters so the next selector opens at it.
        MyWidth = Width
        MyHeight = Height
        _list = Nothing ' to recalculate values 
        _invalidateSub = Nothing
    End Sub
    Private Sub SelectorGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The designer constructor leaves _list as Nothing, so the form then shows without size,
        ' layout or data.
        If _list Is Nothing Then Exit Sub
        Width = MyWidth
        Height = MyHeight
        CenterToScreen()
        Localization.Localize(ConfirmPanel)
        Localization.Localize(GridEX1)

        Me.GridEX1.DataSource = _list
        ' Builds the columns from the bound list. It must follow the DataSource assignment and
        ' come before the layout load and column decoration.
        GridEX1.RetrieveStructure()
        Try

            DecorateInfoGrid(GridEX1)
            '
            CmsGridEx1.cmnLoadLayout.PerformClick()
            '
            DecorateColumnCaption(GridEX1, True)

            ' An exception while applying presets is swallowed, and Load falls through to the
            ' normal path below.
            If Not _filters Is Nothing AndAlso _filters.Count > 0 Then
                Try
                    _filters.ApplyMeFor(GridEX1)
                    SetFirstCurrentCell(GridEX1)
                    SetKryptonThemes(GridEX1)
                    GridEX1.Select()
                    Return
                Catch ex As Exception
                End Try
            End If

            If Not String.IsNullOrEmpty(filterCode) Then Add_F5Filter(GridEX1, filterCode)
            ' This toggles the grouping: collapsed groups are expanded, and any other mode is
            ' collapsed.
            If GridEX1.GroupMode = GroupMode.Collapsed Then GridEX1.ExpandRecords() Else GridEX1.CollapseRecords()

            SetFirstCurrentCell(GridEX1)

            SetKryptonThemes(GridEX1)
            GridEX1.Select()
        Catch ex As Exception
            ' The line break fills {0} and the exception message fills {1}.
            ConfirmDialog.Confirm("There are problem when open Value Selector.{0} Details error: {0}{1}", vbCrLf, ex.Message)
        End Try
    End Sub
    Private Sub GridEX1_FormattingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX1.FormattingRow
        GridEX1_GroupHeaderDescription(GridEX1, e)
    End Sub
#End Region

#Region "Commands"
    ''' <summary>
    ''' The central dispatcher for commands. Any exception is logged and the form is closed, so
    ''' callers then fall back to oldValue unless OK had already been set.
    ''' </summary>
    Protected Overridable Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case "Select"
                    ' With no row selected, Select still closes the form without setting OK, so
                    ' the caller gets oldValue.
                    If GridEX1.SelectedItems.Count > 0 Then
                        Dim info As Object = GridEX1.SelectedItems.Item(0).GetRow.DataRow
                        ' A Nothing row exits without closing, which keeps the dialog open.
                        If info Is Nothing Then Exit Sub
                        ' IInfo rows fill Code, LookUp, Description and ReturnID. Any other row
                        ' uses ToString for both Code and ReturnID, so a list of strings returns
                        ' the string itself.
                        If Not info Is Nothing AndAlso TypeOf info Is IInfo Then
                            RetIndex = GridEX1.SelectedItems.Item(0).Position
                            Code = CType(info, IInfo).Code
                            LookUp = CType(info, IInfo).LookUp
                            Description = CType(info, IInfo).Description
                            ReturnID = info.ToString
                        Else
                            Code = info.ToString
                            ReturnID = info.ToString
                        End If
                        Me.DialogResult = DialogResult.OK
                        If Not _resetLayout Then CmsGridEx1.cmnSaveLayout.PerformClick()
                    End If
                    Close()
                Case "Exit", "Close"
                    DialogResult = DialogResult.Cancel
                    If Not _resetLayout Then CmsGridEx1.cmnSaveLayout.PerformClick()
                    Close()
                Case "cmnResetLayout"
                    _resetLayout = True
                Case "Refresh"
                    ' Refresh tries one route in this order: the callback, then InvalidateCache on
                    ' the first row when it is an IInfo, then a reload by source code or a
                    ' late-bound InvalidateCache on the list. Errors from the callback and from
                    ' the late-bound call are swallowed.
                    If Not _invalidateSub Is Nothing Then
                        Try
                            _invalidateSub.Invoke()
                        Catch ex As Exception
                        End Try
                    ElseIf GridEX1.GetDataRows.Count > 0 AndAlso Not GridEX1.GetDataRows(0).DataRow Is Nothing AndAlso TypeOf GridEX1.GetDataRows(0).DataRow Is IInfo Then
                        CType(GridEX1.GetDataRows(0).DataRow, IInfo).InvalidateCache()
                    Else
                        If Not String.IsNullOrEmpty(_sourceCode) Then
                            LinkSources.DetectLinkSource(_sourceCode, _list, True)
                        Else
                            Try
                                If Not _list Is Nothing Then CallByName(_list, "InvalidateCache", CallType.Method)
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                    ' After any reload, the grid refetches its rows, drops all filters and moves
                    ' the cursor back to the first cell.
                    GridEX1.Refetch()
                    RemoveAllFilters(GridEX1)
                    SetFirstCurrentCell(GridEX1)
                    GridEX1.Focus()
            End Select
        Catch ex As Exception
            TextLogger.Log(ex)
            Close()
        End Try
    End Sub
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        RouteCommand("Select")
    End Sub
    Private Sub GridEx1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.DoubleClick
        RouteCommand("Select")
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RouteCommand("Exit")
    End Sub
    Private Sub Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvalidateCache.Click
        RouteCommand("Refresh")
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter : RouteCommand("Select")
            Case Keys.Escape : RouteCommand("Exit")
        End Select
    End Sub
    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape : RouteCommand("Exit")
            Case Keys.F5 : RouteCommand("Refresh")
        End Select
    End Sub
#End Region
#Region "Interface"
    ''' <summary>
    ''' Returns empty when the source code is empty or resolves to no list. Otherwise it returns
    ''' Code on OK and the unchanged filter on cancel; the filter also serves as the initial quick
    ''' filter.
    ''' </summary>
    Public Shared Function SelectValue(ByVal SourceCode As String _
        , Optional ByVal prompt As String = "" _
        , Optional ByVal filter As String = "" _
        ) As String
        If String.IsNullOrEmpty(SourceCode) Then Return String.Empty
        Dim lst As IEnumerable = Nothing

        LinkSources.DetectLinkSource(SourceCode, lst)
        If lst Is Nothing Then Return String.Empty
        Dim srg = New ValueSelector(lst, prompt, filter)
        srg.oldValue = filter
        Using srg
            SelectValue = filter
            If srg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                SelectValue = srg.Code
            Else
                SelectValue = srg.oldValue
            End If
        End Using
    End Function
    ''' <summary>
    ''' Works like the overload above, but the preset filters are assigned before ShowDialog so that
    ''' Load sees them and can skip the text filter.
    ''' </summary>
    Public Shared Function SelectValue(ByVal SourceCode As String _
        , ByVal filters As GridexFilters _
        , Optional ByVal prompt As String = "" _
        , Optional ByVal filter As String = "" _
        ) As String
        If String.IsNullOrEmpty(SourceCode) Then Return String.Empty
        Dim lst As IEnumerable = Nothing
        LinkSources.DetectLinkSource(SourceCode, lst)
        If lst Is Nothing Then Return String.Empty
        Dim srg = New ValueSelector(lst, prompt, filter)
        Using srg
            srg._filters = filters
            srg.oldValue = filter
            SelectValue = srg.oldValue
            If srg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                SelectValue = srg.Code
            Else
                SelectValue = srg.oldValue
            End If
        End Using
    End Function
    ''' <summary>
    ''' The filter is not passed to the constructor here, so it is only the fallback value and does
    ''' not filter the grid.
    ''' </summary>
    Public Shared Function SelectValue(ByVal infoList As System.Collections.IEnumerable _
        , Optional ByVal prompt As String = "" _
        , Optional ByVal filter As String = "" _
        ) As String
        If infoList Is Nothing Then Return String.Empty
        Using srg = New ValueSelector(infoList, prompt) With {.oldValue = filter}
            SelectValue = srg.oldValue
            If srg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                SelectValue = srg.Code
            Else
                SelectValue = srg.oldValue
            End If
        End Using
    End Function
    ''' <summary>
    ''' Works like SelectValue over a list, but returns ReturnID, the chosen row's ToString, and
    ''' also uses the filter as the quick filter.
    ''' </summary>
    Public Shared Function SelectID(ByVal InfoList As System.Collections.IEnumerable _
        , Optional ByVal prompt As String = "" _
        , Optional ByVal filter As String = "" _
        ) As String
        If InfoList Is Nothing Then Return String.Empty
        Using srg = New ValueSelector(InfoList, prompt, filter) With {.oldValue = filter}
            SelectID = srg.oldValue
            If srg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                SelectID = srg.ReturnID
            Else
                SelectID = srg.oldValue
            End If
        End Using
    End Function

    ''' <summary>
    ''' Only the reset-layout command is routed here; other menu commands are left to the menu
    ''' control.
    ''' </summary>
    Private Sub CmsGridEx1_MenuItemSelected(ByVal sender As Object, ByVal cmd As String) Handles CmsGridEx1.MenuItemSelected
        Select Case cmd
            Case "cmnResetLayout" : RouteCommand("cmnResetLayout")
        End Select
    End Sub
#End Region

End Class
