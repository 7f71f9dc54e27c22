' Shows the student list from STList in a Janus grid with a select column, restoring a saved
' layout when it can. Refresh reloads and rebinds the list while binding is suspended. The
' EnrollToClass command assigns one chosen class id to every checked student row, and other
' commands go to the base sheet.
Imports CYTERIA.BO
Imports QDBO
Imports velvatix

Public Class ERUI
    Inherits CYTERIA.UI.UISheet

    Public Overrides Function GetIdValue() As Object
        Return "StudentList"
    End Function

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _List = STList.GetSTList

    End Sub

    Private Sub STSelectorUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' If loading the saved layout throws, the grid is set up from default properties and
        ' column positions instead.
        Try
            CmsGridEx1.LoadLayout(_List.IsolatedFileName)
            GridExDecor.DecorateMeWithLayout(GridEX1, GridExDecor.GridExCol_ST)
        Catch ex As Exception
            GridExDecor.SetGridGlobalProperties(GridEX1)
            GridExDecor.PositioningColumns(GridEX1, GridExDecor.GridExCol_ST)
            GridExDecor.DecorateMeWithLayout(GridEX1, GridExDecor.GridExCol_ST)
        End Try

        GridExDecor.ShowSelectColumn(GridEX1)

    End Sub

    Public Overrides Sub RefreshUIPart()
        ' Binding stays suspended while the list is replaced, so the grid does not read a
        ' half-rebound source.
        Me.QueryWorkSheetBindingSource.SuspendBinding()
        _List = STList.GetSTList
        BindBO()
        QueryWorkSheetBindingSource.ResumeBinding()
        Me.GridEX1.Refetch()
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Select Case cmd
            Case "EnrollToClass"
                Dim cid As String = ValueSelector.SelectValue("CL", "", "")
                ' An empty id means no class was chosen, so no student changes.
                If String.IsNullOrEmpty(cid) Then
                    Exit Sub
                End If
                For Each row As Janus.Windows.GridEX.GridEXRow In GridEX1.GetCheckedRows
                    Dim student As ST = CType(row.DataRow, ST)
                    student.CurrentClassId = cid
                    row.EndEdit()
                Next
            Case Else
                MyBase.RouteCommand(cmd)
        End Select
    End Sub


End Class
