' Shows the message a sender attached to an SM record and, when financial data exists for that
' record, a grid of amounts read from that data's XML. Content appears only when the form is built
' with the SM-taking constructor, because Load reads _SM and does nothing with it when it is
' Nothing. Escape cancels and closes the form, and F7 marks it as accepted.
Imports CYTERIA.BO
Imports velvatix.Helper

Public Class SMAPPRDialog
    Private _SM As SM
    Private _SMFin As SM_FinData
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Sub New(ByVal pSM As SM)
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _SM = pSM
        Me.Text = "Thông tin từ người gửi"
        Me.TextExtra = _SM.EnterBy + " trường " + _SM.TransferInFrom
        Me.Icon = velvatix.Helper.SatResourceProxy.ResIco("Approval")
    End Sub

    Private Sub SMAPPRDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Exists is checked before GetSM_FinData is called. When no financial data exists, only
        ' the SM's own description is shown and the grid stays unbound.
        If _SM IsNot Nothing AndAlso SM_FinData.Exists(_SM.LineNo, _SM.SchoolID) Then
            _SMFin = SM_FinData.GetSM_FinData(_SM.LineNo, _SM.SchoolID)
            txtMsg.Text = _SMFin.Msg
            ' Each "row" element becomes one grid line. A missing attribute yields Nothing, which
            ' the MsgFinInfo setters replace through Nz.
            Dim data = From node In _SMFin.GetXMLFinData.Descendants("row") Select New MsgFinInfo With _
                       {.ServiceCode = node.@ANAL_T8, _
                        .Amount = node.@AMOUNT, _
                        .OtherAmt = node.@OTHERAMT}
            Me.gridFinData.DataSource = data.ToList
        ElseIf _SM IsNot Nothing Then
            txtMsg.Text = _SM.Descriptn
        End If
        velvatix.UI.Localization.Localize(Me.gridFinData)
    End Sub

    Private Sub SMAPPRDialog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            ' Close is not called here. When the form is shown with ShowDialog, setting
            ' DialogResult alone ends the dialog.
            Case Keys.F7
                Me.DialogResult = Windows.Forms.DialogResult.OK
        End Select
    End Sub

    Private Class MsgFinInfo
        Private _serviceCode As String

        Public Property ServiceCode() As String
            Get
                Return _serviceCode
            End Get
            Set(ByVal value As String)
                _serviceCode = velvatix.Helper.StrUtilities.Nz(value, String.Empty)
            End Set
        End Property

        Private _amount As SmartFloat


        Public Sub New()
            _serviceCode = String.Empty
        End Sub

        Public Property Amount() As String
            Get
                ' The amount is stored as a SmartFloat but exposed as a formatted String, so the
                ' grid displays the financial format.
                Return _amount.Float.ToFinancialAmountWithDC()
            End Get
            Set(ByVal value As String)
                ' A missing AMOUNT attribute defaults to 0 instead of Nothing.
                _amount.Text = velvatix.Helper.StrUtilities.Nz(value, 0)
            End Set
        End Property

        Private _otherAmt As SmartFloat
        Public Property OtherAmt() As String
            Get
                Return _otherAmt.Float.ToFinancialAmountWithDC()
            End Get
            Set(ByVal value As String)
                _otherAmt.Text = velvatix.Helper.StrUtilities.Nz(value, 0)
            End Set
        End Property
    End Class
End Class
