''' <summary>
''' Shows a received message for review, bound through a binding source, and lets the user approve
''' or cancel it. F7 and the OK button both call RouteCommand("OK"), which approves the message
''' before closing with OK. Cancel closes without approving, and Escape does the same directly. Load
''' reads _msg, so the message must come through the parameterized constructor. _ji is optional and
''' must be set before the form loads.
''' </summary>
Public Class MSGViewerDlg
    Private _msg As CYTERIA.BO.MSG
    Public _ji As BO.LA.JI
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New(ByVal pMsg As BO.MSG)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _msg = pMsg
        Me.Text = "Nội dung thông tin tiếp nhận"
    End Sub


    Private Sub MSGViewerDlg_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.F7
                RouteCommand("OK")
            Case Keys.Escape
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
        End Select
    End Sub
    Private Sub MSGViewerDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        MSGBindingSource.DataSource = _msg
        Me.Icon = velvatix.Helper.SatResourceProxy.ResIco("Preview")
        Me.TextExtra = _msg.MsgType
        ' With _ji set, the grid lists it and the response text is prefilled with the current user
        ' code.
        If _ji IsNot Nothing Then
            KryptonDataGridView1.DataSource = _ji
            ResponseTextBox.Text = velvatix.Helper.Context.velvatixContext.CurrentUserCode & ": phê duyệt & tải nhập nhật ký"
        End If
        velvatix.UI.Localization.Localize(KryptonDataGridView1)
        ' Puts focus in the response box so typing starts there.
        ResponseTextBox.Select()
    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        RouteCommand("OK")
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RouteCommand("Cancel")
    End Sub
    Public Sub RouteCommand(ByVal cmd As String)
        ' This variable serves as the Catch target below.
        Dim ex As Exception
        Try
            ' Any other command string does nothing.
            Select Case cmd
                Case "OK"
                    ' If Approve throws, the result and Close below are skipped and the Catch
                    ' reports the error.
                    _msg.Approve()
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                Case "Cancel"
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Me.Close()
            End Select
        Catch ex
            ' The OK button has already set the result; clearing it keeps the dialog open.
            Me.DialogResult = Windows.Forms.DialogResult.None
            velvatix.Helper.ConfirmDialog.ShowError(ex)
        End Try
    End Sub
End Class
