' Shows a caller-supplied list in a read-only grid as a modal picker and hands the chosen row back
' through RetObject and RetID with DialogResult OK, or returns Cancel on close. The caller fills
' _theList, and optionally LayoutCode, GridExCol_Layout, IconID, ListTitle and _refreshDelegate,
' before the form loads. Load binds the grid, picks a layout, then sizes and titles the window.
' Button, double-click, key and context-menu handlers pass string command names to RouteCommand,
' which performs selection, closing, layout save/reset and refresh in one place.
Imports Janus.Windows.GridEX
Imports velvatix.Helper
Imports velvatix.UI
Public Class ListSelector
    Public GridExCol_Layout() As GridExDecor.GridExCol = Nothing
    Private _iconID As String = String.Empty
    Private _listTitle As String = String.Empty
    Private _extendedDescription As String = String.Empty
    Private _layoutCode As String = String.Empty
    Private _retObject As Object = Nothing
    Private _retID As String = String.Empty
    ''' <summary>
    ''' Called by the Refresh command; while it is Nothing, Refresh does nothing.
    ''' </summary>
    Friend _refreshDelegate As Invalidate = Nothing
    ''' <summary>
    ''' Grid data source. If it is Nothing when Load runs, the form is left unconfigured.
    ''' </summary>
    Friend _theList As Object = Nothing


    Public Property IconID() As String
        Get
            Return _iconID
        End Get
        Set(ByVal value As String)
            _iconID = value
        End Set
    End Property
    Public Property ListTitle() As String
        Get
            Return _listTitle
        End Get
        Set(ByVal value As String)
            _listTitle = value
        End Set
    End Property
    Public Property ExtendedDescription() As String
        Get
            Return _extendedDescription
        End Get
        Set(ByVal value As String)
            _extendedDescription = value
        End Set
    End Property
    Public Property LayoutCode() As String
        Get
            Return _layoutCode
        End Get
        Set(ByVal value As String)
            _layoutCode = value
        End Set
    End Property
    Public ReadOnly Property RetObject() As Object
        Get
            Return _retObject
        End Get
    End Property
    Public ReadOnly Property RetID() As String
        Get
            Return _retID
        End Get
    End Property

    ''' <summary>
    ''' Also rerun by the Refresh command to rebind after the data changes. RetrieveStructure
    ''' rebuilds the grid columns from whatever _theList now holds.
    ''' </summary>
    Private Sub ListSelector_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If _theList IsNot Nothing Then
            GridEX1.DataSource = _theList
            GridEX1.RetrieveStructure()
            Localization.Localize(Me)
            Try
                ' A saved layout named by LayoutCode wins. If loading it throws, the default
                ' decoration plus GridExCol_Layout is used instead. With no code, only the default
                ' decoration applies.
                If Not String.IsNullOrEmpty(_layoutCode) Then
                    Try
                        CmsGridEx1.LoadLayout(_layoutCode)
                    Catch ex As Exception
                        GridExDecor.DecoratePreviewGrid(GridEX1)
                        If GridExCol_Layout IsNot Nothing Then
                            GridExDecor.ArrangeMyColumnsWithLayout(GridEX1, GridExCol_Layout)
                        End If
                    End Try
                Else
                    GridExDecor.DecoratePreviewGrid(GridEX1)
                End If
                If GridExCol_Layout IsNot Nothing Then GridExDecor.DecorateMeWithLayout(GridEX1, GridExCol_Layout)
                GridEX1.Select()
                Call GridExDecor.SetFirstCurrentCell(GridEX1)
            Catch ex As Exception
                ConfirmDialog.Confirm("There are problem when open Value Selector.{0} Details error: {0}{1}", vbCrLf, ex.Message)
            End Try
            ' Theme and the read-only, no-add/no-delete flags are set after the layout block, so
            ' they hold even when layout setup failed.
            GridExDecor.SetKryptonThemes(GridEX1)
            GridEX1.RowHeaders = InheritableBoolean.True
            GridEX1.AllowAddNew = InheritableBoolean.False
            GridEX1.AllowEdit = InheritableBoolean.False
            GridEX1.AllowDelete = InheritableBoolean.False

            ' Height comes from the "H" entry of the CSLA local context, with 400 passed to Nz as
            ' the fallback. Width spans the screen's working area. This conversion is outside the
            ' Try above, so a non-numeric "H" throws out of Load.
            Me.Height = CInt(StrUtilities.Nz(CStr(Csla.ApplicationContext.LocalContext.Item("H")), CStr(400)))
            Me.Width = My.Computer.Screen.WorkingArea.Size.Width
            Me.CenterToScreen()
            Me.Text = ListTitle
            If Not String.IsNullOrEmpty(IconID) Then
                Me.Icon = SatResourceProxy.ResIco(IconID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Command names not matched below are ignored. Any exception inside is shown to the user
    ''' rather than propagated.
    ''' </summary>
    Private Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case "cmnSaveLayout"
                    If Not String.IsNullOrEmpty(_layoutCode) Then CmsGridEx1.SaveLayoutToFile(_layoutCode)
                Case "cmnResetLayout"
                    If Not String.IsNullOrEmpty(_layoutCode) Then cmsGridEx.ResetLayout(_layoutCode)
                Case "Refresh"
                    If _refreshDelegate IsNot Nothing Then
                        Try
                            _refreshDelegate.Invoke()
                            ' Any error from the delegate or the reload is shown to the user. If the
                            ' delegate throws, the grid is not rebound.
                            ListSelector_Load(Nothing, Nothing)
                        Catch ex As Exception
                            ConfirmDialog.Confirm(ex.Message)
                        End Try
                    End If
                Case "Select"
                    ' Selecting needs a current row that has a data row. Otherwise nothing happens
                    ' and the picker stays open.
                    If GridEX1 IsNot Nothing AndAlso GridEX1.CurrentRow IsNot Nothing AndAlso GridEX1.CurrentRow.DataRow IsNot Nothing Then
                        _retObject = GridEX1.CurrentRow.DataRow
                        ' RetID is just the row object's ToString text, so its content depends on
                        ' that object's type.
                        _retID = _retObject.ToString
                        DialogResult = System.Windows.Forms.DialogResult.OK
                        Me.Close()
                    End If
                Case "Close"
                    DialogResult = System.Windows.Forms.DialogResult.Cancel
                    Me.Close()
            End Select
        Catch ex As Exception
            ConfirmDialog.Confirm(ex.Message)
        End Try
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        RouteCommand("Refresh")
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        RouteCommand("Select")
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RouteCommand("Close")
    End Sub

    Private Sub GridEX1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.DoubleClick
        RouteCommand("Select")
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        ' Enter selects and Escape cancels. Other keys fall through to the grid unchanged.
        If e.KeyCode = Keys.Enter Then RouteCommand("Select")
        If e.KeyCode = Keys.Escape Then RouteCommand("Close")
    End Sub

    Private Sub GridEX1_FormattingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX1.FormattingRow
        GridExDecor.GridEX1_GroupHeaderDescription(GridEX1, e)
    End Sub

    Private Sub CmsGridEx1_MenuItemSelected(ByVal sender As Object, ByVal cmd As String) Handles CmsGridEx1.MenuItemSelected
        Select Case cmd
            ' Only the two layout commands are forwarded from the grid menu. Other menu commands
            ' are dropped here.
            Case "cmnSaveLayout", "cmnResetLayout"
                RouteCommand(cmd)
        End Select
    End Sub
End Class
