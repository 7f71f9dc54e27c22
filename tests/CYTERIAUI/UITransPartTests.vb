Imports System.ComponentModel
Imports Xunit
Imports CYTERIA.UI

Namespace CYTERIAUI

    Public Class UITransPartTests

        <Fact>
        Public Sub CancelAfterCreateDropsTheAddedLine()
            Dim lines As New BindingList(Of Object)
            ' The part edits the list behind BindingSourceOfList, so a plain BindingList lets the
            ' test count the lines directly.
            Using part As New UITransPart With {.BindingSourceOfList = New BindingSource With {.DataSource = lines}}
                ' Create adds exactly one line, and the cancel button must remove that line again,
                ' not merely stop editing it.
                Screens.Route(part, "Create")
                Assert.Single(lines)
                Screens.Click(CType(Screens.Member(part, "btnCancel"), Control))
                Assert.Empty(lines)
            End Using
        End Sub
    End Class

End Namespace
