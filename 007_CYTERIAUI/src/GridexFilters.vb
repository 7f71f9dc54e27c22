Imports Janus.Windows.GridEX

''' <summary>
''' Filters that a selector applies to its grid when it opens: a record shows when it passes all
''' of them.
''' </summary>
Public Class GridexFilters
    Inherits List(Of GridEXFilterCondition)

    Public Sub ApplyMeFor(ByVal grid As GridEX)
        Dim all As New GridEXFilterCondition()
        For Each condition As GridEXFilterCondition In Me
            all.AddCondition(LogicalOperator.And, condition)
        Next
        grid.RootTable.ApplyFilter(all)
    End Sub
End Class
