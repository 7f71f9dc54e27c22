Imports velvatix.BO.SQLBuilder

''' <summary>
''' Picks the fields that a drill-down adds to its query: the fields ticked in the source's tree,
''' taken with Enter; Escape adds none (Nothing).
''' </summary>
Public Class DrillDownDialog
    Inherits TreeSelector

    Private Sub New(ByVal rootCode As String)
        MyBase.New(rootCode)
        Tree.CheckBoxes = True
    End Sub

    Public Shared Function GetAdditionalSelected(ByVal pQD As QD) As ComponentModel.BindingList(Of Field)
        Using dlg As New DrillDownDialog(pQD.AnalQ0)
            If dlg.ShowDialog() <> DialogResult.OK Then Return Nothing
            Dim result As New ComponentModel.BindingList(Of Field)
            dlg.AddChecked(dlg.Tree.Nodes, result)
            Return result
        End Using
    End Function

    Private Sub AddChecked(ByVal nodes As TreeNodeCollection, ByVal result As ComponentModel.BindingList(Of Field))
        For Each node As TreeNode In nodes
            If node.Nodes.Count > 0 Then
                AddChecked(node.Nodes, result)
            ElseIf node.Checked AndAlso TypeOf node.Tag Is Field Then
                result.Add(DirectCast(node.Tag, Field))
            End If
        Next
    End Sub

    Protected Overrides Sub Pick(ByVal node As TreeNode)
        DialogResult = DialogResult.OK
    End Sub
End Class
