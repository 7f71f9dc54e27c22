Imports System.Windows.Forms
Imports velvatix.Helper

'This class will be instantiated and shown as a modal dialog
'Note that we collect our own OK/Cancel by setting the form's
'DialogResult in OK_Button_Click() and Close_Click()
'
Public Class TODL
    ''' <summary>
    ''' The caller reads these after ShowDialog returns OK; after Cancel they stay empty.
    ''' </summary>
    Public _filename As String = String.Empty
    Public _codeFrom As String = String.Empty
    Public _codeTo As String = String.Empty
    Public Sub New(ByVal prompt As String)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Text = prompt
        Me.Icon = SatResourceProxy.ResIco("TransferOut")
    End Sub

    Private Sub Dialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        FileTextBox.Select() 'Make sure the text box has focus
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportButton.Click
        ' Values are only trimmed; an empty name or any from/to order is passed back unchanged.
        _filename = FileTextBox.Text.Trim  'Result = what the user typed
        _codeFrom = FromTextBox.Text.Trim  'Result = what the user typed
        _codeTo = ToTextBox.Text.Trim  'Result = what the user typed
        Me.DialogResult = DialogResult.OK  'Caller will check this
        Me.Close() 'Close the dialog
    End Sub

    Private Sub Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click
        Me.DialogResult = DialogResult.Cancel 'Caller will check this
        Me.Close() 'Close the dialog
    End Sub
    Private Sub TransferOut_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 Then
            e.Handled = True
            ' F5 reaches this handler from any focused control because KeyPreview is True; the
            ' lookup ignores both of its arguments, so Nothing is fine.
            FileLookUp_LinkClicked(Nothing, Nothing)
        End If
    End Sub

    Private Sub FileLookUp_LinkClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileLookup.LinkClicked
        Dim FileLocation As New System.Windows.Forms.SaveFileDialog
        FileLocation.CheckFileExists = False
        FileLocation.DefaultExt = "xml"
        FileLocation.Filter = "Lanletec XML | *.xml"
        FileLocation.Title = SatResourceProxy.ResStr("Enter file name for transfer out")
        ' On Cancel the typed file name is kept.
        If FileLocation.ShowDialog = DialogResult.OK Then FileTextBox.Text = FileLocation.FileName
        FileTextBox.Focus()
    End Sub

End Class
