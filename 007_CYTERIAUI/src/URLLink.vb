' Provides a small folder-icon link, placed just right of an attached text box, that either opens
' the text box's path or lets the user browse for a file. The designer sets the text box, an
' optional label, the filter pattern, the filter description and the dialog title. Clicking the
' link and pressing F5 in the text box both run the same handler, which branches on whether the
' text box is read-only. The control and the label show or hide along with the text box.
Imports System.Web
Public Class URLLink
    Private WithEvents _URLTextBox As TextBox = Nothing
    Private WithEvents _label As ComponentFactory.Krypton.Toolkit.KryptonLabel = Nothing
    ''' <summary>
    ''' Filter pattern, as one wildcard or several separated by semicolons; the dialog's default
    ''' extension is also derived from it.
    ''' </summary>
    Private _extension As String = "*.*"
    Private _extensionDescr As String = "All files"
    Private _title As String = String.Empty
    <System.ComponentModel.Bindable(False), _
    System.ComponentModel.DesignOnly(False), _
    System.ComponentModel.Description("Select the text box this file link attached to"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.ReadOnly(False), _
System.ComponentModel.Category("File Link Setup")> _
    Public Property URLTextBox() As TextBox
        Get
            Return _URLTextBox
        End Get
        Set(ByVal value As TextBox)
            _URLTextBox = value
        End Set
    End Property
    <System.ComponentModel.Bindable(False), _
    System.ComponentModel.DesignOnly(False), _
    System.ComponentModel.Description("Krypton Label"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.ReadOnly(False), _
System.ComponentModel.Category("File Link Setup")> _
    Public Property LinkLabel() As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Get
            Return _label
        End Get
        Set(ByVal value As ComponentFactory.Krypton.Toolkit.KryptonLabel)
            _label = value
        End Set
    End Property
    <System.ComponentModel.Bindable(False), _
    System.ComponentModel.DesignOnly(False), _
    System.ComponentModel.Description("file extension like *.xml;*.ndf "), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.ReadOnly(False), _
System.ComponentModel.Category("File Link Setup")> _
    Public Property Extension() As String
        Get
            Return _extension
        End Get
        Set(ByVal value As String)
            _extension = value
        End Set
    End Property
    <System.ComponentModel.Bindable(False), _
    System.ComponentModel.DesignOnly(False), _
    System.ComponentModel.Description("Extention Description like : Lanletec XML ..."), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.ReadOnly(False), _
System.ComponentModel.Category("File Link Setup")> _
    Public Property ExtensionDesc() As String
        Get
            Return _extensionDescr
        End Get
        Set(ByVal value As String)
            _extensionDescr = value
        End Set
    End Property
    <System.ComponentModel.Bindable(False), _
    System.ComponentModel.DesignOnly(False), _
    System.ComponentModel.Description("Dialog title"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.ReadOnly(False), _
System.ComponentModel.Category("File Link Setup")> _
    Public Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
        End Set
    End Property
    Private Sub LinkClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles URLLinkLable.LinkClicked
        ' Without an attached text box the link does nothing.
        If Me.URLTextBox Is Nothing Then
            Exit Sub
        End If
        ' A read-only text box means the path is only shown, so the link opens it with the shell
        ' instead of browsing; an empty path is ignored, and a failed open is reported with the
        ' path and the error message.
        If Me.URLTextBox.ReadOnly Then
            Try
                If Not String.IsNullOrEmpty(Me.URLTextBox.Text) Then
                    Process.Start(Me.URLTextBox.Text)
                End If
            Catch ex As Exception
                velvatix.Helper.ConfirmDialog.Confirm(velvatix.Helper.SatResourceProxy.ResStr("Can not Open file {0} . {1}"), New Object() {URLTextBox.Text, ex.Message})
            End Try
            Exit Sub
        End If
        Using fd As New OpenFileDialog

            ' Seeds the dialog with the current path so an existing choice is preselected.
            fd.FileName = URLTextBox.Text
            fd.Title = _title
            ' Strips leading stars and dots to get a bare extension: "*.xml" gives "xml", "*.*"
            ' gives an empty string, and "*.xml;*.ndf" keeps its semicolon, so the next line skips
            ' setting a default for it.
            Dim defExt As String = If(_extension, String.Empty).TrimStart("*"c, "."c)
            If defExt.IndexOfAny(New Char() {"*"c, "?"c, ";"c}) < 0 Then fd.DefaultExt = defExt
            ' Builds the filter as description|pattern, which with the defaults is "All
            ' files|*.*".
            fd.Filter = String.Format("{0}|{1}", _extensionDescr, _extension)
            If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.URLTextBox.Text = fd.FileName
            End If
            ' Focus returns to the text box whether or not the dialog was cancelled.
            URLTextBox.Focus()
        End Using
    End Sub
    Private Sub _URLTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _URLTextBox.KeyDown
        ' Passes Nothing as the event arguments, which the click handler never reads.
        If e.KeyCode = Keys.F5 Then LinkClicked(Me, Nothing)
    End Sub

    Private Sub _URLTextBox_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _URLTextBox.VisibleChanged
        If _URLTextBox IsNot Nothing Then
            Me.Visible = _URLTextBox.Visible
        End If
        If Me._label IsNot Nothing Then
            _label.Visible = _URLTextBox.Visible
        End If
    End Sub

    Private Sub URLLink_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Neither the link nor the label takes a tab stop, so keyboard users reach browsing
        ' through F5 in the text box.
        Me.TabStop = False
        Me.URLLinkLable.TabStop = False
        URLLinkLable.Values.Text = String.Empty
        Me.Size = New System.Drawing.Size(32, 32)
        If Me.URLLinkLable Is Nothing Then
            Exit Sub
        End If
        If URLTextBox IsNot Nothing Then
            ' Sits flush against the text box's right edge, level with its top: a 200-wide box at
            ' (100, 20) puts the control at (300, 20).
            Me.Location = New System.Drawing.Point(URLTextBox.Location.X + URLTextBox.Width, URLTextBox.Location.Y)
        End If
        If Me._label IsNot Nothing Then
            _label.TabStop = False
        End If
        ' The link text was cleared above, so the image alone marks the link.
        URLLinkLable.Values.Image = velvatix.Helper.SatResourceProxy.ResImg("miniFolder")
    End Sub
End Class
