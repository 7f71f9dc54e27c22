Imports ComponentFactory.Krypton.Toolkit
Imports Janus.Windows.GridEX

''' <summary>
''' Shows or hides a grid's columns: each column the field chooser may offer is listed, ticked
''' when visible; OK applies the ticks.
''' </summary>
Public Class FieldChooserDialog
    Inherits KryptonForm

    ''' <summary>
    ''' Items are added in the same order as _columns, so the tick of item i belongs to column i;
    ''' ShowFieldList relies on this pairing by index. CheckOnClick lets a single click toggle a
    ''' tick.
    ''' </summary>
    Private ReadOnly _list As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}
    Private ReadOnly _columns As New List(Of GridEXColumn)

    Private Sub New(ByVal grid As GridEX)
        Text = SatResourceProxy.ResStr("Show hidden columns")
        For Each col As GridEXColumn In grid.RootTable.Columns
            ' Columns kept out of the field chooser are neither listed nor touched when OK is
            ' pressed, so their visibility stays as it was.
            If Not col.ShowInFieldChooser Then Continue For
            _columns.Add(col)
            ' An empty caption falls back to the column key as the item text, and each item starts
            ' ticked when its column is currently visible.
            _list.Items.Add(If(String.IsNullOrEmpty(col.Caption), col.Key, col.Caption), col.Visible)
        Next
        Dim ok As New KryptonButton With {.Text = "OK", .Dock = DockStyle.Right, .DialogResult = DialogResult.OK}
        Dim cancel As New KryptonButton With {.Text = "Cancel", .Dock = DockStyle.Right, .DialogResult = DialogResult.Cancel}
        Dim bar As New KryptonPanel With {.Dock = DockStyle.Bottom, .Height = 30}
        bar.Controls.AddRange(New Control() {ok, cancel})
        Controls.AddRange(New Control() {_list, bar})
        AcceptButton = ok
        CancelButton = cancel
        ClientSize = New Size(300, 400)
        StartPosition = FormStartPosition.CenterParent
    End Sub

    Public Shared Sub ShowFieldList(ByVal grid As GridEX)
        ' A grid without a root table has no columns to offer, so no dialog opens.
        If grid Is Nothing OrElse grid.RootTable Is Nothing Then Return
        Using dlg As New FieldChooserDialog(grid)
            If dlg.ShowDialog() <> DialogResult.OK Then Return
            ' Ticks are copied back by index only after OK; Cancel or closing the window leaves
            ' every column unchanged.
            For i As Integer = 0 To dlg._columns.Count - 1
                dlg._columns(i).Visible = dlg._list.GetItemChecked(i)
            Next
        End Using
    End Sub
End Class
