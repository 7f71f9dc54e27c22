''' <summary>
''' Shows a modal dialog that lists periods from BO.NVL_Period in a grid and lets the user pick one.
''' Callers use SelectValue, which builds the form, shows it and returns retPeriod. A row
''' double-click or Enter on a data row copies that row's Key into retPeriod.Text and then presses
''' OK. Cancel or closing the window leaves retPeriod as the constructor created it.
''' </summary>
Public Class PeriodSelector
    Public _List As System.ComponentModel.IBindingList
    ''' <summary>
    ''' SelectValue returns this object whatever the dialog result, so callers must check its Text
    ''' to tell a choice from a cancel.
    ''' </summary>
    Public retPeriod As New velvatix.Helper.SmartPeriod
    Dim _prompt As String = String.Empty
    Dim _FillFromTextBox As Boolean = True

    Public Sub New(Optional ByVal prompt As String = "")
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.KeyPreview = True
        Me.Text = prompt
        TextExtra = velvatix.Helper.Context.velvatixContext.CurrentBECode
        ' The list is fetched here, before Load runs. When it is Nothing, Load exits and the grid
        ' stays unbound and empty.
        _List = BO.NVL_Period.GetNVL_Period
    End Sub

    Private Sub SelectPeriod_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If _List Is Nothing Then
            Exit Sub
        End If
        GridEX1.DataSource = _List

        ' Columns are built from the bound list here, so Columns(0) and Columns("Key") below only
        ' exist after this call.
        GridEX1.RetrieveStructure()

        GridEX1.RootTable.Columns(0).Caption = velvatix.Helper.SatResourceProxy.ResStr("PERIOD")
        GridEX1.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        ' Searching runs on the same Key property that becomes retPeriod.Text.
        GridEX1.SearchColumn = GridEX1.RootTable.Columns("Key")
        GridEX1.IncrementalSearchMode = CType(2, Janus.Windows.GridEX.IncrementalSearchMode)
        GridEX1.Focus()
        GridEX1.EditMode = CType(1, Janus.Windows.GridEX.EditMode)
        GridEX1.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEX1.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEX1.AutoSizeColumns()
        GridEX1.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        GridExDecor.SetKryptonThemes(Me.GridEX1)
        velvatix.UI.Localization.Localize(KryptonPanel1)
    End Sub
    Public Shared Function SelectValue(Optional ByVal prompt As String = "") As velvatix.Helper.SmartPeriod
        Using frm As New CYTERIA.UI.PeriodSelector(prompt)
            frm.ShowDialog()
            Return frm.retPeriod
        End Using
    End Function

    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' A row with no data behind it gives no Key, so it is ignored.
        If e.Row.DataRow Is Nothing Then Exit Sub
        retPeriod.Text = e.Row.DataRow.Key
        btnOK.PerformClick()
    End Sub

    Private Sub PeriodSelector_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' GetRow is checked because the grid may have no current row, for example when a filter
        ' hides all rows; its DataRow, because a group header row has none.
        If e.KeyCode = Keys.Enter AndAlso Not Me.GridEX1.GetRow Is Nothing AndAlso Not Me.GridEX1.GetRow.DataRow Is Nothing Then
            retPeriod.Text = Me.GridEX1.GetRow.DataRow.Key
            btnOK.PerformClick()
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
