''' <summary>
''' Cash journal listing selection (CJLS): its filters choose the cash journals that CQ lists,
''' one row per journal; its reports take the journals' lines.
''' </summary>
Public Class CQSUI
    Inherits UIQueryPart

    Public Sub New()
        InitializeComponent()
        Try
            _QD = CYTERIA.BO.QDFactory.CashJournals.CashJournalListing
        Catch ex As Exception
            SendMsg(ex)
        End Try
        SecurityKey = "PSM.BO.CQ"
    End Sub

    Public Overrides Function GetIdValue() As Object
        Return "CJLS"
    End Function

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return SatResourceProxy.ResStr("CJLS")
        End Get
    End Property

    ''' <summary>
    ''' CQ shows the journals' header and student columns with the total of their lines, so the
    ''' listing's own columns give way to those.
    ''' </summary>
    Protected Overrides Sub ExtractData()
        If Not _QD.IsValidForSQL Then ExceptionThower.BusinessRuleStop("Tiêu chí chưa được chọn đúng")
        Dim headers As velvatix.BO.SQLBuilder.QD = _QD.Clone()
        headers.Selected.Clear()
        CYTERIA.BO.QDFactory.CashJournals.CashJournalHeaderListing(headers)
        SendCmd("CQ", headers)
    End Sub
End Class
