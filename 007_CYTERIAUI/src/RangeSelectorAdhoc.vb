Imports ComponentFactory.Krypton.Toolkit
Imports System.Text.RegularExpressions

''' <summary>
''' Asks for a From/To pair typed by hand, for values that have no list to pick from. With a
''' pattern, OK takes only values that it matches whole.
''' </summary>
Public Class RangeSelectorAdhoc
    Inherits KryptonForm

    Private ReadOnly _from As New TextBox With {.Dock = DockStyle.Top}
    Private ReadOnly _to As New TextBox With {.Dock = DockStyle.Top}
    Private ReadOnly _pattern As String

    ''' <summary>
    ''' The OK button carries no DialogResult of its own, unlike Cancel, so the form stays open
    ''' until Ok_Click sets one.
    ''' </summary>
    Private Sub New(ByVal prompt As String, ByVal pattern As String)
        _pattern = pattern
        Text = prompt
        Dim ok As New KryptonButton With {.Text = "OK", .Dock = DockStyle.Right}
        Dim cancel As New KryptonButton With {.Text = "Cancel", .Dock = DockStyle.Right, .DialogResult = DialogResult.Cancel}
        Dim bar As New KryptonPanel With {.Dock = DockStyle.Bottom, .Height = 30}
        bar.Controls.AddRange(New Control() {ok, cancel})
        ' Top-docked controls stack with the last one added at the very top, so listing them in
        ' reverse shows the From label, From box, To label and To box from top to bottom, above
        ' the button bar.
        Controls.AddRange(New Control() {_to, New KryptonLabel With {.Text = "To", .Dock = DockStyle.Top},
                                         _from, New KryptonLabel With {.Text = "From", .Dock = DockStyle.Top}, bar})
        AcceptButton = ok
        CancelButton = cancel
        ClientSize = New Size(400, 130)
        StartPosition = FormStartPosition.CenterParent
        AddHandler ok.Click, AddressOf Ok_Click
    End Sub

    Private Sub Ok_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Wrapping the pattern in ^(?:...)$ makes it match the whole text, alternatives included:
        ' with pattern a|b the text ab fails on both boxes. An empty or Nothing pattern accepts
        ' anything, and a failed match leaves the dialog open with no message.
        If String.IsNullOrEmpty(_pattern) OrElse (Regex.IsMatch(_from.Text, "^(?:" & _pattern & ")$") AndAlso Regex.IsMatch(_to.Text, "^(?:" & _pattern & ")$")) Then
            DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' The ByRef values are written only on OK.
    ''' </summary>
    Public Shared Sub SelectValue(ByRef FromValue As String, ByRef ToValue As String, Optional ByVal prompt As String = "", Optional ByVal pattern As String = "")
        Using dlg As New RangeSelectorAdhoc(prompt, pattern)
            ' Both boxes start with the caller's values, so OK without edits hands them back
            ' unchanged.
            dlg._from.Text = FromValue
            dlg._to.Text = ToValue
            If dlg.ShowDialog() = DialogResult.OK Then
                FromValue = dlg._from.Text
                ToValue = dlg._to.Text
            End If
        End Using
    End Sub
End Class
