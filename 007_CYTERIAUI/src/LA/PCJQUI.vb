Namespace LA
''' <summary>
''' Petty cash journal query (PCJQ): JQ on ledger C, where the journals of petty cash journal
''' types are posted.
''' </summary>
Public Class PCJQUI
    Inherits JQUI

    Public Sub New(ByVal Args As velvatixCmdArgs)
        MyBase.New(Args)
        SecurityKey = "CYTERIA.BO.LA.PCJQ"
    End Sub

    Public Overrides Function GetIdValue() As Object
        Return "PCJQ"
    End Function

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return SatResourceProxy.ResStr("PCJQUI")
        End Get
    End Property

    Protected Overrides ReadOnly Property Ledger() As String
        Get
            Return "C"
        End Get
    End Property
End Class
End Namespace
