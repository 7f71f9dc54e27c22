' Shows a bound list in a read-only grid so the user can pick one row, which is handed back
' through public fields and the dialog result. Preview_Load binds _list to GridEX1 and tries to
' load a saved layout. Only if that load throws are the preselected columns, localization and
' themes applied. OK, double-click and Enter all lead to Commit, which fills _ReturnID and
' _ReturnBO from the current row and closes with OK. Refresh closes with Retry instead, and the
' context menu saves or resets the layout under the same name.
Imports ComponentFactory.Krypton.Toolkit
Imports velvatix.Helper
Imports Csla
Imports Janus.Windows.GridEX
Imports velvatix.UI

Public Class PreviewGrid

    Protected _list As Object
    Protected _layoutFileName As String = "PreviewDefault"

    ''' <summary>
    ''' Names of the columns to show, in display order. When it is empty, ShowPreSelectedColumns
    ''' changes nothing, and _HiddenColumns is not applied either.
    ''' </summary>
    Public _ShowingColumns() As String = {}
    Public _HiddenColumns() As String = {}
    ''' <summary>
    ''' When it is not empty, Commit builds _ReturnID for a DataRowView by joining these columns'
    ''' values with colons.
    ''' </summary>
    Public KeyColumns() As String = {}

    Public _ReturnID As String = ""
    Public _ReturnBO As Object = Nothing
    Public _ReturnSelectedLine As New List(Of Object)

    Private _iconID As String = ""
    Public Property IconID() As String
        Get
            Return _iconID
        End Get
        Set(ByVal value As String)
            _iconID = value
        End Set
    End Property

    Private _listTitle As String = ""
    Public Property ListTitle() As String
        Get
            Return _listTitle
        End Get
        Set(ByVal value As String)
            _listTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Any LayoutFileName passed in replaces the PreviewDefault value, even the empty default.
    ''' </summary>
    Friend Sub New(ByVal list As Object, _
                   Optional ByVal LayoutFileName As String = "", Optional ByVal prompt As String = "")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _list = list
        _listTitle = prompt
        _layoutFileName = LayoutFileName
    End Sub

    Friend Sub New(ByVal list As Object, ByVal ShowingColums As String(), _
                   Optional ByVal LayoutFileName As String = "")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _list = list
        _ShowingColumns = ShowingColums
        _layoutFileName = LayoutFileName
    End Sub

    Friend Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Preview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Without a list the form stays unbound and unsized.
        If _list Is Nothing Then Exit Sub

        ' Height comes from the local context entry H, or 400 if that is missing. Width spans the
        ' screen's working area.
        Me.Height = StrUtilities.Nz(ApplicationContext.LocalContext.Item("H"), 400) 'bigger screen for grouping data!
        Me.Width = My.Computer.Screen.WorkingArea.Size.Width
        Me.CenterToScreen()
        Me.Text = ListTitle

        If Not String.IsNullOrEmpty(IconID) Then
            Me.Icon = SatResourceProxy.ResIco(IconID)
        End If

        GridEX1.DataSource = _list
        GridEX1.RetrieveStructure()

        GridEX1.ColumnHeaders = InheritableBoolean.True

        Me.WindowState = FormWindowState.Normal
        GridEX1.Select()

        ' A successful layout load skips column selection, localization and theming, because those
        ' run only in the Catch branch.
        Try
            CmsGridEx1.LoadLayout(_layoutFileName)

        Catch ex As Exception
            If Not Me.DesignMode Then
                ShowPreSelectedColumns()
                Localization.Localize(GridEX1)
                Localization.Localize(ListPanel)
                GridExDecor.SetKryptonThemes(GridEX1)
            End If
        End Try
        GridExDecor.DecorateColumnCaption(GridEX1, True)
        GridExDecor.SetFirstCurrentCell(GridEX1)
        ' These are set after both branches, so the grid is read-only whether or not a layout was
        ' loaded.
        GridEX1.AllowAddNew = InheritableBoolean.False
        GridEX1.AllowDelete = InheritableBoolean.False
        GridEX1.AllowEdit = InheritableBoolean.False
    End Sub

    Private Sub ShowPreSelectedColumns()
        Try
            ' With no preselected columns, every retrieved column stays visible.
            If _ShowingColumns.Length = 0 Then Exit Sub
            For Each c As GridEXColumn In GridEX1.RootTable.Columns
                c.Visible = False
            Next

            For Each col As String In _ShowingColumns
                If GridEX1.RootTable.Columns.Contains(col) Then
                    GridEX1.RootTable.Columns(col).Visible = True
                    ' Position is the name's index in _ShowingColumns. For example,
                    ' {"Code","Name"} puts Name at 1. A name missing from the grid still uses up
                    ' an index.
                    GridEX1.RootTable.Columns(col).Position = Array.IndexOf(_ShowingColumns, col)
                    ' Columns formatted as "c" get the application's finance amount format
                    ' instead.
                    If GridEX1.RootTable.Columns(col).FormatString = "c" Then GridEX1.RootTable.Columns(col).FormatString = Context.velvatixContext.FormatStr_FinanceAmount
                End If
            Next

            'Ẩn những column được yêu cầu
            For Each col As String In _HiddenColumns
                If GridEX1.RootTable.Columns.Contains(col) Then
                    GridEX1.RootTable.Columns(col).Visible = False
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Protected Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Commit()
    End Sub

    ''' <summary>
    ''' Commit is Overridable. If there is no current row, or its DataRow is Nothing, it sets
    ''' nothing and the form stays open.
    ''' </summary>
    Protected Overridable Sub Commit()
        If GridEX1.CurrentRow IsNot Nothing Then
            Dim obj As Object = GridEX1.CurrentRow.DataRow
            If obj IsNot Nothing Then
                If TypeOf obj Is DataRowView Then
                    If KeyColumns.Length = 0 Then
                        ' Without key columns, the whole DataRow is returned and its ToString
                        ' becomes the ID.
                        _ReturnID = obj.Row.ToString
                        _ReturnBO = obj.Row
                    Else
                        ' If reading a key column throws, the ID built so far is kept and still
                        ' trimmed below.
                        Try
                            If KeyColumns.Length > 0 Then
                                _ReturnID = String.Empty
                                For i As Integer = 0 To KeyColumns.Length - 1
                                    ' A colon goes before each value. For example, key values 10
                                    ' and X give ":10:X", which becomes "10:X" once the leading
                                    ' colon is removed below.
                                    _ReturnID &= ":" & StrUtilities.Nz(obj.Row(KeyColumns(i)), String.Empty)
                                Next
                            End If
                        Catch ex As Exception

                        End Try
                        _ReturnID = System.Text.RegularExpressions.Regex.Replace(_ReturnID, "^\:", String.Empty)
                        _ReturnBO = obj.Row
                    End If
                Else
                    ' For any other row type, the bound item itself and its ToString are returned.
                    _ReturnID = obj.ToString
                    _ReturnBO = obj
                End If

                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        End If

    End Sub

    Private Sub GridEx1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.DoubleClick
        ' Double-click goes through the OK button, so it follows the same Commit path.
        btnOK.PerformClick()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvalidateCache.Click

        ' Retry lets the caller tell a refresh request apart from OK or Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.Close()
    End Sub

    Private Sub GridEX1_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX1.FormattingRow

        GridExDecor.GridEX1_GroupHeaderDescription(GridEX1, e)
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        ' Enter in the grid acts as OK, and Escape acts as Cancel. The form handler below also
        ' maps Escape to Cancel.
        Select Case e.KeyCode
            Case Keys.Enter
                btnOK.PerformClick()
            Case Keys.Escape
                btnCancel.PerformClick()
        End Select
    End Sub

    Private Sub Form_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.Escape
                btnCancel.PerformClick()
        End Select
    End Sub

    Private Sub CmsGridEx1_MenuItemSelected(ByVal sender As Object, ByVal cmd As String) Handles CmsGridEx1.MenuItemSelected
        Select Case cmd
            ' Save and reset use the file name that Preview_Load passes to LoadLayout.
            Case "cmnSaveLayout"
                CmsGridEx1.SaveLayoutToFile(_layoutFileName)
            Case "cmnResetLayout"
                cmsGridEx.ResetLayout(_layoutFileName)
        End Select
    End Sub
End Class
