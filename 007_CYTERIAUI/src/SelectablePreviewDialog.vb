Imports ComponentFactory.Krypton.Toolkit
Imports Janus.Windows.GridEX
Imports velvatix.UI

Public Class SelectablePreviewDialog
    Inherits PreviewGrid

#Region "Constructor"
    ''' <summary>
    ''' The prompt becomes the window title.
    ''' </summary>
    Friend Sub New(ByVal list As Object, Optional ByVal LayoutFileName As String = "", Optional ByVal prompt As String = "")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _list = list
        Me.Text = prompt
        _layoutFileName = LayoutFileName

    End Sub
    Friend Sub New(ByVal list As Object, ByVal ShowingColums() As String, Optional ByVal LayoutFileName As String = "")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _list = list
        _ShowingColumns = ShowingColums
        _layoutFileName = LayoutFileName

    End Sub

#End Region

    Private Sub SelectablePreviewDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This adds the tick column that GetCheckedRows reads in Commit.
        GridExDecor.ShowSelectColumn(GridEX1)
    End Sub

#Region "Commit to database"
    Protected Overrides Sub Commit()
        Dim rows As GridEXRow() = GridEX1.GetCheckedRows
        Dim row As GridEXRow

        For i As Integer = 0 To rows.Length - 1
            row = rows(i)

            ' Ticked rows that have no DataRow are skipped, so only bound items are returned.
            If Not (row.DataRow Is Nothing) Then
                _ReturnSelectedLine.Add(row.DataRow)
            End If
        Next

        ' Setting OK before closing lets the caller tell a commit apart from a cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
#End Region

End Class
