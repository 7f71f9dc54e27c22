Public Class GridProperties

    Dim GridEX1 As Janus.Windows.GridEX.GridEX = Nothing
    Public Sub New(ByRef _gridex As Janus.Windows.GridEX.GridEX)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        If Not _gridex Is Nothing Then
            GridEX1 = _gridex
        End If
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub GridStylesDesigner_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If GridEX1 Is Nothing Then Me.Close()
        ' The proxy wraps the caller's grid itself, so every edit made in the property grid
        ' changes that grid at once.
        PropertyGrid1.SelectedObject = New GridProxy(GridEX1)
        PropertyGrid1.CollapseAllGridItems()
    End Sub
End Class
