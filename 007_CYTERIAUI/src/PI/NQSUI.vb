' Sets up the selection step of the inventory inquiry. The constructor builds a query definition
' (_QD) from the item-inquiry factory. ExtractData then sends _QD under the command name "NQUI",
' which is the id that the NQUI sheet returns from GetIdValue.
Namespace PI
Public Partial Class NQSUI
    Inherits UIQueryPart

    Sub New()
        InitializeComponent()
        Try
            ' If the factory throws, the error is reported and construction carries on to set
            ' SecurityKey, so _QD is left unset.
            _QD = cyteria.BO.QDFactory.Movement.BuildItemInquiry
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Me.SecurityKey = "cyteria.BO.PI.NQ"
    End Sub

    Public Overrides Function GetIdValue() As Object
        Return "NQS"
    End Function

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return velvatix.Helper.SatResourceProxy.ResStr("Inventory Inquiry Selection")
        End Get
    End Property

    Protected Overrides Sub ExtractData()
        '_QD contains data provided by the UI

        Try
            ' Dispatch errors are reported through SendMsg, so ExtractData never throws to its
            ' caller.
            SendCmd("NQUI", _QD)
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Private Sub NQSUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The designer runs Load as well, and the action bar must not be set up there.
        If Me.DesignMode Then Exit Sub

        Me.ActionBar1.BOFullName = "velvatix.BO.PI.NQ"
        ' BOFullName is assigned first, so the buttons are made up for that business-object name.
        Me.ActionBar1.MakeupMyButtons()



    End Sub
End Class
End Namespace
