' Shows a login dialog that checks the typed user name and password through
' velvatixPrincipal.Login and returns DialogResult.OK on success. On a refused login it clears
' both boxes and shows a localized error beside the user name. Any exception is treated as a
' failed connection to the server label's database, is reported, and closes the form. Dragging the
' header moves the window: MouseDown stores an offset that MouseMove then applies.
Partial Public Class LoginForm
    Private _trying As Integer = 0

    Public Sub New()
        InitializeComponent()
        ' MouseDown is wired here, while MouseMove uses Handles, so both header events drive the
        ' window drag.
        AddHandler LoginHeader.MouseDown, AddressOf Me_MouseDown
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Try

            If velvatix.Security.velvatixPrincipal.Login(Me.UsernameTextBox.Text, Me.PasswordTextBox.Text) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                'Wrong password
                Me.UsernameTextBox.Text = String.Empty
                Me.PasswordTextBox.Text = String.Empty
                Me.UsernameTextBox.Select()
                Me.ErrorProvider1.SetError(Me.UsernameTextBox, velvatix.Helper.SatResourceProxy.ResStr("CannotLogin"))
            End If

        Catch ex As Exception
            'Connection fail

            velvatix.Helper.ConfirmDialog.Confirm(String.Format(velvatix.Helper.SatResourceProxy.ResStr("CannotConnectToServer"), Me.defaultDB.Values.Text))
            ' DialogResult is not set to OK on this path, so callers can tell it apart from a
            ' successful login.
            Me.Close()

        End Try
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub LoginForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lbServer.Values.Image = velvatix.Helper.SatResourceProxy.ResImg("DB")
        Me.lbUserName.Values.Image = velvatix.Helper.SatResourceProxy.ResImg("OD")
        Me.lbPassword.Values.Image = velvatix.Helper.SatResourceProxy.ResImg("CP")


        velvatix.UI.Localization.Localize(Me)
        Me.LoginHeader.ValuesPrimary.Image = velvatix.Helper.SatResourceProxy.ResImg("LOGIN")
        ' This label text also fills the connection-failure message in OK_Click.
        Me.defaultDB.Values.Text = velvatix.Helper.Database.DefaultDB()
        Me.UsernameTextBox.Select()
    End Sub

   
    Private mouseOffset As Point
    Private Sub Me_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Example: form at (100,50) and mouse at (130,60) gives an offset of (-30,-10).
        mouseOffset = New Point(Me.Left - Control.MousePosition.X, Me.Top - Control.MousePosition.Y)
    End Sub
    Private Sub Me_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LoginHeader.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim mousePos As Point = Control.MousePosition
            ' Mouse at (200,100) with offset (-30,-10) moves the form to (170,90).
            mousePos.Offset(mouseOffset.X, mouseOffset.Y)
            Me.Location = mousePos
        End If
    End Sub
End Class
