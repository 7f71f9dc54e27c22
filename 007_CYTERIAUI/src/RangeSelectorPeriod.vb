' Lets the user pick a from/to range of periods from a grid and returns the two keys to the
' caller. SelectValue opens the dialog modally. The constructor loads the period list, and Load
' binds that list to the grid. Double-clicks and multi-row selections write keys into the From and
' To boxes. Only an OK result copies the two box texts into the caller's ByRef arguments.
Imports Janus.Windows.GridEX


Public Class RangeSelectorPeriod
    Public _List As System.ComponentModel.IBindingList

    Private _prompt As String = String.Empty
    ''' <summary>
    ''' True while the next double-click should fill the From box; each double-click flips it.
    ''' </summary>
    Private _FillFromTextBox As Boolean = True
    Sub New(Optional ByVal prompt As String = "")
        MyBase.New()
        InitializeComponent()
        Me.Text = prompt
        Me.TextExtra = velvatix.Helper.Context.velvatixContext.CurrentBECode()
        _List = CYTERIA.BO.NVL_Period.GetNVL_Period()
    End Sub


    Private Sub SelectPeriod_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no list, the grid stays unbound and unstyled, and localization of the panel is
        ' skipped.
        If _List Is Nothing Then

            Exit Sub
        End If
        Me.GridEX1.DataSource = Me._List
        Me.GridEX1.RetrieveStructure()

        Me.GridEX1.RootTable.Columns(0).Caption = velvatix.Helper.SatResourceProxy.ResStr("PERIOD")
        Me.GridEX1.FilterMode = FilterMode.Automatic
        Me.GridEX1.SearchColumn = Me.GridEX1.RootTable.Columns("Key")
        Me.GridEX1.IncrementalSearchMode = IncrementalSearchMode.StartsWithPattern
        Me.GridEX1.Focus()
        Me.GridEX1.EditMode = EditMode.EditOn
        Me.GridEX1.AllowAddNew = InheritableBoolean.True
        Me.GridEX1.AllowDelete = InheritableBoolean.True
        Me.GridEX1.AutoSizeColumns()
        Me.GridEX1.RowHeaders = InheritableBoolean.False
        GridExDecor.SetKryptonThemes(GridEX1)

        ' Localize takes a Control reference, so the panel goes through a local and is cast back
        ' afterwards.
        Dim cFConfig As Control = Me.KryptonPanel1
        velvatix.UI.Localization.Localize(cFConfig)
        Me.KryptonPanel1 = DirectCast(cFConfig, ComponentFactory.Krypton.Toolkit.KryptonPanel)
    End Sub
    Public Shared Sub SelectValue(ByRef FromValue As String, ByRef toValue As String, _
            Optional ByVal prompt As String = "")
        Using SD As New RangeSelectorPeriod(prompt)

            Select Case SD.ShowDialog()
                Case Windows.Forms.DialogResult.OK
                    FromValue = SD.txtFrom.Text
                    toValue = SD.txtTo.Text
                ' Retry from the Refresh button, like Cancel, leaves FromValue and toValue as they
                ' were.
                Case Windows.Forms.DialogResult.Retry
            End Select

        End Using
    End Sub
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' For example, double-clicking row A sets From to A, then row B sets To to B, and a third
        ' double-click overwrites From.
        If Me._FillFromTextBox Then Me.txtFrom.Text = e.Row.DataRow.Key Else Me.txtTo.Text = e.Row.DataRow.Key
        Me._FillFromTextBox = Not Me._FillFromTextBox
    End Sub

    Private Sub GridEX1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.SelectionChanged
        Dim selectedCount = Me.GridEX1.SelectedItems.Count
        ' A single selection changes nothing; with three rows selected, From takes item 0's key
        ' and To takes item 2's, in SelectedItems order.
        If selectedCount > 1 Then
            Me.txtFrom.Text = Me.GridEX1.SelectedItems(0).GetRow().DataRow.Key
            Me.txtTo.Text = Me.GridEX1.SelectedItems(selectedCount - 1).GetRow().DataRow.Key
        End If
    End Sub

    Private Sub RangeSelectorPeriod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Enter confirms only when the grid has a current row.
        If e.KeyCode = Keys.Enter AndAlso Me.GridEX1.GetRow() IsNot Nothing Then
            Me.btnOK.PerformClick()
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Me.DialogResult = Windows.Forms.DialogResult.Retry
        Me.Close()
    End Sub
End Class
