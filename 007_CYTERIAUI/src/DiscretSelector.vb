' Lists items in a GridEX with a checkbox column and returns the data items behind the rows the
' user ticked. The shared SelectList overloads fill the inherited _list (and _filters in the
' second), show the form modally and hand back _returnList only on OK. The Select command gathers
' checked rows, sets OK and clicks the save-layout menu item, while any other command goes to the
' base RouteCommand.
Imports Janus.Windows.GridEX

Public Class DiscretSelector
    Public _returnList As New List(Of Object)
    Private Sub DiscretSelector_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GridExDecor.ShowSelectColumn(GridEX1)
    End Sub
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case "Select"
                    ' Checked rows with no DataRow are left out, so the result holds only bound
                    ' data items.
                    For Each row As GridEXRow In GridEX1.GetCheckedRows
                        If row.DataRow IsNot Nothing Then
                            _returnList.Add(row.DataRow)
                        End If
                    Next
                    DialogResult = Windows.Forms.DialogResult.OK
                    CmsGridEx1.cmnSaveLayout.PerformClick()
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            ' Errors are logged and swallowed, so none of them propagate out of RouteCommand.
            velvatix.Helper.TextLogger.Log(ex)
        End Try
    End Sub

    Public Shared Function SelectList(ByVal infoList As System.Collections.IEnumerable, Optional ByVal prompt As String = "") As List(Of Object)
        ' A Nothing list returns Nothing before any form is created; cancelling also yields
        ' Nothing, while OK with nothing ticked yields an empty list.
        If infoList Is Nothing Then Return Nothing
        Dim singleSelector As New DiscretSelector
        singleSelector._list = infoList
        singleSelector.Text = prompt

        Using comboSelect As DiscretSelector = singleSelector
            Dim selected As List(Of Object) = Nothing
            If comboSelect.ShowDialog = Windows.Forms.DialogResult.OK Then selected = comboSelect._returnList
            Return selected
        End Using
    End Function

    Public Shared Function SelectList(ByVal infoList As System.Collections.IEnumerable, ByVal filter As GridexFilters, Optional ByVal prompt As String = "") As List(Of Object)
        If infoList Is Nothing Then Return Nothing
        Dim singleSelector As New DiscretSelector
        singleSelector._list = infoList
        singleSelector.Text = prompt
        ' Same flow as the other overload, except that the given filter set is applied to the
        ' inherited _filters before the form is shown.
        singleSelector._filters = filter
        Using comboSelect As DiscretSelector = singleSelector
            Dim selected As List(Of Object) = Nothing
            If comboSelect.ShowDialog = Windows.Forms.DialogResult.OK Then selected = comboSelect._returnList
            Return selected
        End Using
    End Function

End Class
