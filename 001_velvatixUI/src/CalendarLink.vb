' Pairs a clickable link with a text box picked at design time so the user can fill the box with a
' date. Clicking the link, or pressing F5 in the box, passes the box's current text to
' DateSelector.SelectValue and writes the returned value back. The control and an optional label
' follow the box's visibility, and on load all of them leave the tab order.
Imports Helper
Public Class CalendarLink
    ''' <summary>
    ''' Declared WithEvents so the KeyDown and VisibleChanged handlers below attach to whichever box
    ''' the DateTextBox property assigns; it stays Nothing until then.
    ''' </summary>
    Private WithEvents _dateTextBox As TextBox = Nothing
    Private WithEvents _label As ComponentFactory.Krypton.Toolkit.KryptonLabel = Nothing
    <System.ComponentModel.Category("Date Link Setup"), _
     System.ComponentModel.Description("Select the text box this query link attached to"), _
 System.ComponentModel.ReadOnly(False), _
 System.ComponentModel.DesignOnly(False), _
 System.ComponentModel.Bindable(False), _
 System.ComponentModel.Browsable(True)> _
Public Property DateTextBox() As TextBox
        Get
            Return _dateTextBox
        End Get
        Set(ByVal value As TextBox)
            _dateTextBox = value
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
        ' An unassigned or read-only box makes the click do nothing, and F5 takes the same path.
        If DateTextBox Is Nothing Then Return
        If DateTextBox.ReadOnly Then Return
        ' The returned value always replaces the text.
        DateTextBox.Text = DateSelector.SelectValue(DateTextBox.Text)
        DateTextBox.Focus()
    End Sub
    Private Sub _dateTextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _dateTextBox.KeyDown
        If (e.KeyCode = System.Windows.Forms.Keys.F5) Then
            ' Reuses the click handler so that F5 gets the same guards as a mouse click.
            LinkClicked(Me, Nothing)
        End If
    End Sub
    Private Sub _dateTextBox_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _dateTextBox.VisibleChanged
        If _dateTextBox IsNot Nothing Then
            Me.Visible = _dateTextBox.Visible
        End If
        If _label IsNot Nothing Then
            ' Hiding the text box also hides the label, so the whole field disappears together.
            _label.Visible = _dateTextBox.Visible
        End If
    End Sub

    Private Sub CalendarLink_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Tab moves from the text box to the next field, skipping this control, its link and the
        ' label.
        Me.TabStop = False
        DateLink.TabStop = False
        If Not _label Is Nothing Then
            _label.TabStop = False
        End If
        DateLink.Values.Image = velvatix.Helper.SatResourceProxy.ResImg("miniCalendar")
    End Sub
End Class
