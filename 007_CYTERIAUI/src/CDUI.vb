''' <summary>
''' Lets the user switch the active database by code, filling the text box on load with the current
''' code from the shared context and giving it focus. Pressing Enter clicks the button, whose
''' handler makes the change, reports it with a formatted resource message, sends a Reload command
''' and closes the form. On any exception the error is reported and the form stays open. An Escape
''' command closes the form, and other commands go to the base class.
''' </summary>
Public Class CDUI
    Inherits velvatix.UI.UIPart

    Private _boUIName As Object = "Database Code"

    Public Overrides Function GetIdValue() As Object
        Return "CDUI"
    End Function

    Public Sub New()
        MyBase.New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

    End Sub


    Private Sub btnChangeDTB_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btnCD.Click

        Try
            CYTERIA.BO.CD.ChangeDB(DbIdTextBox.Text)
            SendMsg(String.Format(velvatix.Helper.SatResourceProxy.ResStr("CHANGEDTB"), DbIdTextBox.Text))
            SendCmd("Reload")
            Me.Close()
        Catch ex As Exception
            SendMsg(ex)
        End Try

    End Sub

    Public Overrides Sub KeyDownHandler(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then btnCD.PerformClick()
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Select Case cmd
            Case "Escape"
                Close()
            Case Else
                MyBase.RouteCommand(cmd)
        End Select
    End Sub

    Protected Overrides Sub UIReset()
        MyBase.UIReset()
        DbIdTextBox.Select()
    End Sub

    Private Sub CDUI_Load(ByVal sender As Object, _
    ByVal e As EventArgs) Handles MyBase.Load
        DbIdTextBox.Text = velvatix.Helper.Context.velvatixContext.CurrentBECode()
        DbIdTextBox.Focus()
    End Sub

End Class
