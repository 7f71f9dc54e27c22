' Pairs a clickable link with a text box so the user can choose or open a folder, and the result
' depends on the box's ReadOnly flag. An editable box gets a folder browser dialog that starts at
' the current text and writes back the chosen path. A read-only box instead opens its path in
' Explorer. As in the date version, F5 in the box acts as a click, visibility is mirrored onto the
' control and an optional label, and everything but the box leaves the tab order.
Imports Helper

Public Class FolderLink
    Private WithEvents _folderTextBox As TextBox = Nothing
    Private WithEvents _label As ComponentFactory.Krypton.Toolkit.KryptonLabel = Nothing
    <System.ComponentModel.Category("Date Link Setup"), _
     System.ComponentModel.Description("Select the text box this query link attached to"), _
 System.ComponentModel.ReadOnly(False), _
 System.ComponentModel.DesignOnly(False), _
 System.ComponentModel.Bindable(False), _
 System.ComponentModel.Browsable(True)> _
    Public Property FolderTextBox() As TextBox
        Get
            Return _folderTextBox
        End Get
        Set(ByVal value As TextBox)
            _folderTextBox = value
        End Set
    End Property
    <System.ComponentModel.Category("Date Link Setup"), _
    System.ComponentModel.Description("Krypton Label"), _
System.ComponentModel.ReadOnly(False), _
System.ComponentModel.DesignOnly(False), _
System.ComponentModel.Bindable(False), _
System.ComponentModel.Browsable(True)> _
    Public Property LinkLabel() As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Get
            Return _label
        End Get
        Set(ByVal value As ComponentFactory.Krypton.Toolkit.KryptonLabel)
            _label = value
        End Set
    End Property
    Private Sub LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateLink.LinkClicked
        If FolderTextBox Is Nothing Then Return
        ' In read-only mode the link only shows the folder and never changes the text.
        If FolderTextBox.ReadOnly Then
            Try
                If Not String.IsNullOrEmpty(FolderTextBox.Text) Then
                    ' Any quotes around the path are trimmed and one pair is put back, so a path
                    ' such as "C:\My Files" (with or without quotes) reaches Explorer as a single
                    ' argument.
                    System.Diagnostics.Process.Start("Explorer.exe", """" & FolderTextBox.Text.Trim(""""c) & """")
                End If
            Catch ex As Exception
                ' folder not exist or fail to load explorer
            End Try
            ' Returns before the Focus call, so focus stays with Explorer.
            Return
        End If
        Using fd As New System.Windows.Forms.FolderBrowserDialog
        ' The dialog opens at the folder already typed, if it exists.
        fd.SelectedPath = FolderTextBox.Text
        fd.ShowNewFolderButton = True
        Dim res As DialogResult = fd.ShowDialog()
        ' Cancel or close leaves the text as it was.
        If res = Windows.Forms.DialogResult.OK Then
            FolderTextBox.Text = fd.SelectedPath
        End If
        End Using
        FolderTextBox.Focus()

    End Sub
    ''' <summary>
    ''' F5 goes through the same ReadOnly branch as a click.
    ''' </summary>
    Private Sub _folderTextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _folderTextBox.KeyDown
        If (e.KeyCode = System.Windows.Forms.Keys.F5) Then
            LinkClicked(Me, Nothing)
        End If
    End Sub
    Private Sub _folderTextBox_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _folderTextBox.VisibleChanged
        If _folderTextBox IsNot Nothing Then
            Me.Visible = _folderTextBox.Visible
        End If
        If _label IsNot Nothing Then
            ' The label follows the box, so hiding the box hides the whole field.
            _label.Visible = _folderTextBox.Visible
        End If
    End Sub

    Private Sub FolderLink_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Tab skips this control and its label and moves to the next input.
        Me.TabStop = False
        DateLink.TabStop = False
        If Not _label Is Nothing Then
            _label.TabStop = False
        End If
        DateLink.Values.Image = velvatix.Helper.SatResourceProxy.ResImg("miniFolder")
    End Sub
End Class
