''' <summary>
''' Modal dialog that lets the user take data either from an existing file path or from the
''' clipboard, read into a DataTable, and hands the result back through the public fields _fileName
''' and _dt. Both buttons pass their control name to RouteCommand, which sets DialogResult OK only
''' once a source is obtained, so each OK fills just one of the two fields for the caller to read. A
''' missing file or a thrown exception keeps the dialog open with the text shown in msg, which can
''' be clicked to see it in a confirm dialog.
''' </summary>
Public Class AskDataSource
    Public _fileName As String = String.Empty
    Public _dt As DataTable
    Private Sub AskDataSource_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub
    Private Sub AskDataSource_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Resource lookup and localization are skipped while the form is hosted in the designer.
        If Me.DesignMode Then
            Exit Sub
        End If
        Me.Icon = velvatix.Helper.SatResourceProxy.ResIco("miniFile")
        velvatix.UI.Localization.Localize(Me)
    End Sub
    Private Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case btnReadFile.Name
                    If My.Computer.FileSystem.FileExists(txtImportFile.Text) Then
                        _fileName = txtImportFile.Text
                        DialogResult = Windows.Forms.DialogResult.OK
                    Else
                        msg.Text = velvatix.Helper.SatResourceProxy.ResStr("File doesn't exists")
                    End If
                Case btnReadClipboard.Name
                    _dt = MyClipboard.ReadClipboard()
                    DialogResult = Windows.Forms.DialogResult.OK
            End Select
        Catch ex As Exception
            ' Failures, such as a clipboard read error, are logged and shown in msg instead of
            ' leaving the click handler.
            velvatix.Helper.TextLogger.Log(ex)
            msg.Text = ex.Message
        End Try
    End Sub
    Private Sub btnSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadFile.Click
        RouteCommand(btnReadFile.Name)
    End Sub
    Private Sub btnReadClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadClipboard.Click
        RouteCommand(btnReadClipboard.Name)
    End Sub

    Private Sub msg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles msg.Click
        velvatix.Helper.ConfirmDialog.Confirm(msg.Text)
    End Sub
End Class
