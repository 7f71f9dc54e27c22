' A modal dialog that collects simple ledger transaction lines, optionally seeded with one
' existing line whose amount is shown as an offset. GenaratedSimpleTransaction builds the form
' through the private constructor and shows it. F7 or the return button go through RouteCommand,
' which adds a blank line when none is current, holds the user on an invalid line, or closes with
' OK. After OK, the lines are numbered and the list is returned; any other result returns Nothing.
Imports velvatix.Helper
Imports velvatix

Public Class GenerateJrnal
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    Private _SLTs As New Global.System.ComponentModel.BindingList(Of BO.LA.SimpleLedgerTrans)

    Private _offsetAmount As Decimal 'amount of the original transaction line calling the generate journal function.

    Public Sub New()
        MyBase.New()

            'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub New(ByVal sj As BO.LA.SimpleLedgerTrans)
        MyBase.New()

            'This call is required by the Windows Form Designer.
        InitializeComponent()

            'Add any initialization after the InitializeComponent() call.

        If Not sj Is Nothing Then
            _SLTs.Add(sj)
            _offsetAmount = sj._amount.Float
        End If

    End Sub

    Private Sub GenerateJrnal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F7
                RouteCommand("ReturnToTransaction")
            Case Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            Case Keys.Enter
                ' Enter moves focus to the next control in tab order, wrapping at the end.
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End Select
    End Sub

    Private Sub GenerateJrnal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        SimpleLedgerTransBindingSource.DataSource = _SLTs

        velvatix.UI.Localize(KryptonPanel)
        KryptonPanel.ToEditMode()
        ' The seed line's amount is shown formatted in the form's extra caption text.
        TextExtra = velvatix.Helper.jalratoExtensions.ToFinancialAmountStr(_offsetAmount)

        JrnalTypeKryptonTextBox.Focus()
    End Sub

    Private Sub btnReturnToAllocation_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnReturnToAllocation.Click
        RouteCommand("ReturnToTransaction")
    End Sub

    Sub RouteCommand(ByVal cmd As String)
        Select Case cmd
            Case "ReturnToTransaction"
                ' Current is Nothing while the list is empty, so the first request adds and
                ' selects a blank line instead of closing.
                Dim slt As BO.LA.SimpleLedgerTrans = Me.SimpleLedgerTransBindingSource.Current
                If slt Is Nothing Then
                    slt = New BO.LA.SimpleLedgerTrans
                    Me.SimpleLedgerTransBindingSource.Position = Me.SimpleLedgerTransBindingSource.Add(slt)
                    JrnalTypeKryptonTextBox.Focus()
                Else
                    If Not slt.IsValid Then
                        Me.StatusLabel.Text = "Please finish current line before return back to Account Allocation"
                    Else
                        Me.DialogResult = Global.System.Windows.Forms.DialogResult.OK
                        Me.Close()
                    End If
                End If
        End Select
    End Sub

    Public Shared Function GenaratedSimpleTransaction(Optional ByVal slt As BO.LA.SimpleLedgerTrans = Nothing) As Global.System.ComponentModel.BindingList(Of BO.LA.SimpleLedgerTrans)
        Using tmp As New GenerateJrnal(slt)

        If tmp.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Lines are numbered from one in list order, so three lines get 1, 2 and 3.
            For i As Integer = 0 To tmp._SLTs.Count - 1
                tmp._SLTs.Item(i)._jrnalLine = i + 1
            Next

            Return tmp._SLTs
        Else
            Return Nothing
        End If
        End Using

    End Function

End Class
