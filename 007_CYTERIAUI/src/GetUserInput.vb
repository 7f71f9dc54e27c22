Imports ComponentFactory.Krypton.Toolkit
Imports System.Text.RegularExpressions

''' <summary>
''' Asks for one value, typed or picked from the given choices. Cancel gives an empty string.
''' With a pattern, OK takes only a value that the pattern matches whole; otherwise the hint shows
''' and the dialog stays open.
''' </summary>
Public Class GetUserInput
    Inherits KryptonForm

    ''' <summary>
    ''' A ComboBox lets the value be typed or picked from the choices; Ask returns its Text, so a
    ''' typed value counts the same as a picked one.
    ''' </summary>
    Private ReadOnly _input As New ComboBox With {.Dock = DockStyle.Top}
    Private ReadOnly _message As New KryptonLabel With {.Dock = DockStyle.Top}
    Private ReadOnly _pattern As String
    Private ReadOnly _hint As String

    Private Sub New(ByVal choices() As String, ByVal prompt As String, ByVal pattern As String, ByVal hint As String)
        _pattern = pattern
        _hint = hint
        Text = Application.ProductName
        _message.Text = prompt
        _input.Items.AddRange(choices)
        ' OK has no DialogResult of its own; Ok_Click sets it only when the value passes, so a
        ' value that does not match keeps the dialog open. Cancel closes at once.
        Dim ok As New KryptonButton With {.Text = "OK", .Dock = DockStyle.Right}
        Dim cancel As New KryptonButton With {.Text = "Cancel", .Dock = DockStyle.Right, .DialogResult = DialogResult.Cancel}
        Dim bar As New KryptonPanel With {.Dock = DockStyle.Bottom, .Height = 30}
        bar.Controls.AddRange(New Control() {ok, cancel})
        Controls.AddRange(New Control() {_input, _message, bar})
        AcceptButton = ok
        CancelButton = cancel
        ClientSize = New Size(400, 90)
        StartPosition = FormStartPosition.CenterParent
        AddHandler ok.Click, AddressOf Ok_Click
    End Sub

    Private Sub Ok_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The pattern is wrapped in a non-capturing group and anchored, so even an alternation
        ' such as "a|b" must match the whole text. Example: "\d{3}" accepts "123" but rejects
        ' "1234" and "12".
        If String.IsNullOrEmpty(_pattern) OrElse Regex.IsMatch(_input.Text, "^(?:" & _pattern & ")$") Then
            DialogResult = DialogResult.OK
        ElseIf Not String.IsNullOrEmpty(_hint) Then
            _message.Text = _hint
        End If
    End Sub

    Friend Shared Function Ask(ByVal choices() As String, ByVal prompt As String, ByVal pattern As String, ByVal hint As String) As String
        Using dlg As New GetUserInput(choices, prompt, pattern, hint)
            If dlg.ShowDialog() = DialogResult.OK Then Return dlg._input.Text
        End Using
        ' Cancel and closing both return String.Empty, so callers cannot tell them apart from an
        ' accepted empty value.
        Return String.Empty
    End Function

    ''' <summary>
    ''' With no pattern, any text is accepted, including an empty one.
    ''' </summary>
    Public Shared Function GetInput(ByVal choices() As String, ByVal prompt As String) As String
        Return Ask(choices, prompt, String.Empty, String.Empty)
    End Function
End Class
