''' <summary>
''' On load, binds the form's data source to a fresh Subscription built from an empty STInfo.
''' </summary>
Public Class SSUpdateDialog
    Public _template As BO.Subscription
    Private Sub SSUpdateDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _template = New BO.Subscription(BO.STInfo.EmptySTInfo(""))
        Me.SubscriptionBindingSource.DataSource = _template
    End Sub

End Class
