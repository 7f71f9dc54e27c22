' A context-menu component for a Janus GridEX grid, offering print preview, page setup, grid
' properties, filter toggling, hiding and restoring columns, and expanding or collapsing groups.
' Assigning Target stores the grid, makes CMS1 its context menu and, through WithEvents, hooks its
' CurrentCellChanged event so CurrentRow and CurrentCol follow the grid's current cell. The
' hide-column command acts on that tracked column. Each time the menu opens, item texts are
' reloaded from resources, including nested submenus. Target must be set before commands run,
' because most handlers use the grid directly.
Imports Janus.Windows.GridEX
Public Class cmsReportGridEx
    ''' <summary>
    ''' One print document lives as long as the component, so paper settings chosen through the
    ''' paper command carry into later previews, apart from the values the print handler sets each
    ''' time.
    ''' </summary>
    Dim GridExDocument As New Janus.Windows.GridEX.GridEXPrintDocument

    ''' <summary>
    ''' WithEvents moves the CurrentCellChanged hookup to whichever grid Target assigns.
    ''' </summary>
    WithEvents _gridEx1 As Janus.Windows.GridEX.GridEX

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()
    End Sub

    Private _currentCol As Janus.Windows.GridEX.GridEXColumn = Nothing
    Public Property CurrentCol() As Janus.Windows.GridEX.GridEXColumn
        Get
            Return _currentCol
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEXColumn)
            ' Nothing is ignored, so the last tracked column stays set when the grid reports no
            ' current column.
            If Not value Is Nothing AndAlso Not value.Equals(_currentCol) Then
                _currentCol = value
            End If
        End Set
    End Property

    Private _currentRow As Janus.Windows.GridEX.GridEXRow = Nothing
    Public Property CurrentRow() As Janus.Windows.GridEX.GridEXRow
        Get
            Return _currentRow
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEXRow)
            ' As with CurrentCol, Nothing keeps the previously tracked row.
            If Not value Is Nothing AndAlso Not value.Equals(_currentRow) Then
                _currentRow = value
            End If
        End Set
    End Property

    Public Property Target() As Janus.Windows.GridEX.GridEX
        Get
            Return _gridEx1
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEX)
            ' A Nothing value leaves the previous grid and its menu attached.
            If Not value Is Nothing Then
                _gridEx1 = value
                ' Right-clicking the grid now opens this component's menu.
                _gridEx1.ContextMenuStrip = CMS1
            End If
        End Set
    End Property

    Protected Overridable Sub _gridEx1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _gridEx1.CurrentCellChanged
        If _gridEx1 Is Nothing Then Exit Sub
        CurrentRow = _gridEx1.GetRow
        CurrentCol = _gridEx1.CurrentColumn
    End Sub

    Private Sub ChangeCultureMenu(ByVal itm As ToolStripItem)
        ' The item's Name is the resource key, so renaming a menu item needs a matching resource
        ' entry.
        itm.Text = velvatix.Helper.SatResourceProxy.ResStr(itm.Name)

        If TypeOf itm Is ToolStripMenuItem Then
            If DirectCast(itm, ToolStripMenuItem).DropDownItems.Count > 0 Then
                ' Recurses so submenu items at any depth are translated too.
                For Each subItm As ToolStripItem In DirectCast(itm, ToolStripMenuItem).DropDownItems
                    ChangeCultureMenu(subItm)
                Next

            End If
        End If


    End Sub

    Private Sub cmnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnPrint.Click
        Try
            Using printDialog As New PrintPreviewDialog

                ' The grid is assigned before PrepareDocument so the document is built from the
                ' currently targeted grid.
                GridExDocument.GridEX = _gridEx1
                GridExDocument.PrepareDocument()

                GridExDocument.PrintCollapsedRows = False

                ' This is for illustration purposes. 
                ' Nice width and margins should be set here.
                GridExDocument.DefaultPageSettings.Landscape = True
                ' Margins use hundredths of an inch, so 20 gives 0.2 inch on every side.
                GridExDocument.DefaultPageSettings.Margins.Top = 20
                GridExDocument.DefaultPageSettings.Margins.Left = 20
                GridExDocument.DefaultPageSettings.Margins.Right = 20
                GridExDocument.DefaultPageSettings.Margins.Bottom = 20
                GridExDocument.DefaultPageSettings.Color = False

                printDialog.Document = GridExDocument

                printDialog.ShowDialog()
            End Using
        Catch ex As Exception
            ' Any failure while preparing or previewing ends in this fixed message and the
            ' exception details are dropped.
            MessageBox.Show("Error when trying to print")
        End Try
    End Sub

    Private Sub cmsProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnProperties.Click
        Using f As New GridProperties(_gridEx1)
            f.ShowDialog()
        End Using
    End Sub

    Private Sub CMS1_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMS1.Opened
        For Each itm As ToolStripItem In CMS1.Items
            ChangeCultureMenu(itm)

        Next

    End Sub

    Private Sub cmnPaper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnPaper.Click
        PropertiesDialog.ShowPropertiesOf(GridExDocument)
    End Sub

    Private Sub cmnFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnFilter.Click
        ' Toggles between no filter row and automatic filtering, and keeps the menu check mark in
        ' step.
        If _gridEx1.FilterMode = FilterMode.None Then
            _gridEx1.FilterMode = FilterMode.Automatic
            _cmnFilter.Checked = True
        Else
            _gridEx1.FilterMode = FilterMode.None
            _cmnFilter.Checked = False
        End If
    End Sub

    Private Sub cmnHideColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnHide_Column.Click
        If Not CurrentCol Is Nothing Then
            ' The column is only hidden, so the show-hidden-columns command can bring it back.
            CurrentCol.Visible = False
        End If
    End Sub

    Private Sub cmnExpandGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnExpandGroups.Click
        _gridEx1.ExpandGroups()
    End Sub

    Private Sub cmnCollapseGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnCollapseGroups.Click
        _gridEx1.CollapseGroups()
    End Sub

    Private Sub cmnShowHiddenColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnShowHiddenColumn.Click
        Try
            ' Exceptions from the field chooser are swallowed, so a failure shows nothing to the
            ' user.
            FieldChooserDialog.ShowFieldList(_gridEx1)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub cmnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _gridEx1.Select()

    End Sub
    
End Class
