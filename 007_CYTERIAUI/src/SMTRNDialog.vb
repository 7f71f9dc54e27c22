' A modal dialog for a student move that binds one SM_FinData record to its controls and lets the
' user type a message before confirming. The caller reads the outcome from DialogResult. OK comes
' from the OK button or F7, and cancel from the Cancel button or Escape.
Imports QAppMng
Imports QAppMng.QConst
Imports velvatix.Helper
Imports velvatix.BO
Imports CYTERIA.BO


Public Class SMTRNDialog

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Only the parameterized constructor sets this, and Load reads it, so the form must be built
    ''' through that constructor.
    ''' </summary>
    Private _SM_Findata As CYTERIA.BO.SM_FinData
    Sub New(ByVal pSM_Findata As SM_FinData)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _SM_Findata = pSM_Findata
        Text = "Thông tin gửi trường tiếp nhận"
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' F7 goes through RouteCommand exactly like the OK button, while Escape sets Cancel and closes
    ''' directly.
    ''' </summary>
    Private Sub SMTRNDialog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F7
                RouteCommand("OK")
                Return
            Case Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
        End Select
    End Sub

    Private Sub SMTRNDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        SM_FinDataBindingSource.DataSource = _SM_Findata
        Icon = SatResourceProxy.ResIco("StudentMove")
        TextExtra = _SM_Findata.GetStudentDesc
        ' Puts focus in the message box so the user can start typing at once.
        MessageKryptonTextBox.Select()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        RouteCommand("OK")

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RouteCommand("Cancel")

    End Sub

    ''' <summary>
    ''' Any command other than "OK" or "Cancel" is ignored and the dialog stays open.
    ''' </summary>
    Public Sub RouteCommand(ByVal cmd As String)
        Select Case cmd
            Case "OK"
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case "Cancel"
                DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
        End Select

    End Sub

End Class
