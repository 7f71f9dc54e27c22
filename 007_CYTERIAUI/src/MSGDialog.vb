' A dialog that shows a BO.MSG for the user to edit and reports their choice to the caller through
' DialogResult. The message passed to the second constructor is bound to the controls on Load. The
' F7 key and the OK button both go through RouteCommand, and so does the Cancel button.
Imports velvatix.Helper
Public Class MSGDialog
    Private _msg As BO.MSG
    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal pMsg As BO.MSG)
        InitializeComponent()
        _msg = pMsg
        Me.Text = "Thông tin gửi trường tiếp nhận"
    End Sub

    ''' <summary>
    ''' F7 does the same as the OK button. Escape sets the same result as Cancel but closes the form
    ''' directly.
    ''' </summary>
    Private Sub MSGDialog_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F7
                RouteCommand("OK")
            Case Keys.Escape
                DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
        End Select
    End Sub

    Private Sub MSGDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Binding the controls to the message lets the caller read the user's edits from the
        ' object it passed in.
        MSGBindingSource.DataSource = _msg
        Me.Icon = SatResourceProxy.ResIco("SendData")
        TextExtra = _msg.MsgType
        TitleTextBox.Select()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        RouteCommand("OK")
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RouteCommand("Cancel")
    End Sub
    ''' <summary>
    ''' Sets DialogResult before closing so the caller can read it. Any command other than "OK" or
    ''' "Cancel" does nothing.
    ''' </summary>
    Sub RouteCommand(ByVal cmd As String)
        Select Case cmd
            Case "OK"
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case "Cancel"
                DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
        End Select
    End Sub
End Class
