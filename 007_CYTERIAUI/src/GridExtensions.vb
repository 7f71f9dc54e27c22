' Two extension methods add conditional formatting to a GridEX's root table. Each exits when the
' grid has no root table and adds its condition only if the table has the named column, so grids
' without these columns are left unchanged.
Imports Janus.Windows.GridEX

Public Module GridExtensions
    <Runtime.CompilerServices.Extension()> _
    Public Sub AddRowFormat_Base_On_Revenue_Posting_Status(ByRef GridEx1 As GridEX)
        If GridEx1.RootTable Is Nothing Then Exit Sub
            If GridEx1.RootTable.Columns.Contains("Done") Then
                Dim fm As GridEXFormatCondition
                ' NotEqual to True rather than Equal to False, so any Done value other than True
                ' gets red text.
                fm = New GridEXFormatCondition(GridEx1.RootTable.Columns("Done"), ConditionOperator.NotEqual, True)
                fm.FormatStyle.ForeColor = Color.Red
                GridEx1.RootTable.FormatConditions.Add(fm)
            End If
    End Sub
    <Runtime.CompilerServices.Extension()> _
    Public Sub AddRowFormat_Base_On_Interfaced_Status(ByRef GridEx1 As GridEX)
        If GridEx1.RootTable Is Nothing Then Exit Sub

            If GridEx1.RootTable.Columns.Contains("IsInterfaced") Then
                Dim fm As GridEXFormatCondition
                ' This rule sets the background rather than the text colour, so a row can show
                ' both this style and the red text from the rule above.
                fm = New GridEXFormatCondition(GridEx1.RootTable.Columns("IsInterfaced"), ConditionOperator.Equal, True)
                fm.FormatStyle.BackColor = Color.WhiteSmoke
                GridEx1.RootTable.FormatConditions.Add(fm)
            End If

    End Sub
End Module
