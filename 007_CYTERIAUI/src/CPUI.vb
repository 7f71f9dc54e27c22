' Password change form: the button click checks that the two new-password boxes match, passes the
' trimmed old and new passwords to ApplyNewPassword, reports the saved message and closes. Escape
' closes the form, and load or reset puts focus on the old-password box.
Imports velvatix.Security
Imports velvatix
Imports velvatix.Helper
Public Class CPUI
    Inherits velvatix.UI.UIPart

    Private _boUIName As Object = "new password"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Overrides Function GetIdValue() As Object
        Return "CPUI"
    End Function
    Private Sub btnChangePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangePassword.Click
        Try
            ' On a mismatch the retype box is flagged and nothing is applied; on a match its error
            ' is cleared so a stale message doesn't stay.
            If txtNewPass.Text <> txtNewPass2.Text Then
                ErrorProvider1.SetError(txtNewPass2, SatResourceProxy.ResStr("CPUI_RetypeNotMatch"))
                Exit Sub
            Else
                ErrorProvider1.SetError(txtNewPass2, "")
            End If
            velvatix.Security.PS.OD.ApplyNewPassword(txtOldPass.Text.Trim(), txtNewPass2.Text.Trim())
            ' _boUIName fills the placeholder in the Result_Saved string.
            SendMsg(String.Format(SatResourceProxy.ResStr("Result_Saved"), _boUIName))
            Me.Close()
        Catch ex As Csla.DataPortalException
            SendMsg(ex.ToString())
        Catch ex As Exception
            SendMsg(ex)
        End Try



    End Sub
    Public Overrides Sub KeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        Else
            MyBase.KeyDownHandler(sender, e)
        End If
    End Sub
    Protected Overrides Sub UIReset()
        MyBase.UIReset()
        txtOldPass.Focus()
    End Sub

    Private Sub CPUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtOldPass.Focus()
    End Sub
End Class
