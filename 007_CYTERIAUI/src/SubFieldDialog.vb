Imports ComponentFactory.Krypton.Toolkit

''' <summary>
''' Asks for the part of a query field to report: its start, its length and its description.
''' </summary>
Public Class SubFieldDialog
    Inherits KryptonForm

    ''' <summary>
    ''' Filled from the boxes whenever the form closes, by OK, Cancel or the close box. They
    ''' therefore hold the box values even after Cancel, and only DialogResult tells an accepted
    ''' entry.
    ''' </summary>
    Public _start As Integer
    Public _len As Integer
    Public _description As String
    ''' <summary>
    ''' Both boxes take whole numbers from 0 to 4000.
    ''' </summary>
    Private ReadOnly _startBox As New NumericUpDown With {.Maximum = 4000, .Dock = DockStyle.Top}
    Private ReadOnly _lenBox As New NumericUpDown With {.Maximum = 4000, .Dock = DockStyle.Top}
    Private ReadOnly _descBox As New TextBox With {.Dock = DockStyle.Top}

    Public Sub New(ByVal start As Integer, ByVal len As Integer, ByVal description As String)
        ' A negative start or length is raised to 0, the box minimum. A value above 4000 is out of
        ' range for the box and makes the Value assignment throw.
        _startBox.Value = Math.Max(start, 0)
        _lenBox.Value = Math.Max(len, 0)
        _descBox.Text = description
        Text = SatResourceProxy.ResStr("SubField")
        ' Both buttons carry a DialogResult, so either one closes the form at once.
        Dim ok As New KryptonButton With {.Text = "OK", .Dock = DockStyle.Right, .DialogResult = DialogResult.OK}
        Dim cancel As New KryptonButton With {.Text = "Cancel", .Dock = DockStyle.Right, .DialogResult = DialogResult.Cancel}
        Dim bar As New KryptonPanel With {.Dock = DockStyle.Bottom, .Height = 30}
        bar.Controls.AddRange(New Control() {ok, cancel})
        ' Listed in reverse so that Start, Length and Description read top to bottom, since the
        ' last top-docked control lands highest.
        Controls.AddRange(New Control() {_descBox, New KryptonLabel With {.Text = "Description", .Dock = DockStyle.Top},
                                         _lenBox, New KryptonLabel With {.Text = "Length", .Dock = DockStyle.Top},
                                         _startBox, New KryptonLabel With {.Text = "Start", .Dock = DockStyle.Top}, bar})
        AcceptButton = ok
        CancelButton = cancel
        ClientSize = New Size(300, 190)
        StartPosition = FormStartPosition.CenterParent
    End Sub

    Private Sub SubFieldDialog_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        _start = CInt(_startBox.Value)
        _len = CInt(_lenBox.Value)
        _description = _descBox.Text
    End Sub
End Class
