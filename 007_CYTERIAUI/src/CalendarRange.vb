''' <summary>
''' A small calendar button that fills a date range into two text boxes set at design time, plus an
''' optional label. Clicking DateLink, or pressing F5 in either box, passes both boxes' text to
''' RangeSelectorDate.SelectValue and then writes the strings back to the boxes. The control and its
''' label show or hide along with the from-date box. On load, the control and its parts drop out of
''' the tab order, and the control is sized to 22 by 22.
''' </summary>
Public Class CalendarRange

    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Browsable(True)> _
<System.ComponentModel.Category("Date Range Setup")> _
<System.ComponentModel.Description("Select the text box this query link attached to")> _
<System.ComponentModel.DesignOnly(False)> _
<System.ComponentModel.Bindable(False)> _
    Public Property FromDateTextBox() As System.Windows.Forms.TextBox
        Get
            Return _fromDateTextBox
        End Get
        Set(ByVal value As System.Windows.Forms.TextBox)
            _fromDateTextBox = value
        End Set
    End Property

    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Date Range Setup")> _
    <System.ComponentModel.Description("Select the text box this query link attached to")> _
    <System.ComponentModel.DesignOnly(False)> _
    <System.ComponentModel.Bindable(False)> _
    Public Property ToDateTextBox() As System.Windows.Forms.TextBox
        Get
            Return _toDateTextBox
        End Get
        Set(ByVal value As System.Windows.Forms.TextBox)
            _toDateTextBox = value
        End Set
    End Property

    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Browsable(True)> _
<System.ComponentModel.Category("Date Link Setup")> _
<System.ComponentModel.Description("Krypton Label")> _
<System.ComponentModel.DesignOnly(False)> _
<System.ComponentModel.Bindable(False)> _
    Public Property LinkLabel() As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Get
            Return _label
        End Get
        Set(ByVal value As ComponentFactory.Krypton.Toolkit.KryptonLabel)
            _label = value
        End Set
    End Property

    ''' <summary>
    ''' WithEvents lets the Handles clauses below follow whichever box is assigned through the
    ''' properties, so assigning a new box moves the KeyDown and VisibleChanged handlers to it.
    ''' </summary>
    Private WithEvents _fromDateTextBox As TextBox = Nothing
    Private WithEvents _toDateTextBox As TextBox = Nothing
    Private WithEvents _label As ComponentFactory.Krypton.Toolkit.KryptonLabel = Nothing

    Private Sub LinkClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateLink.LinkClicked
        ' The range is only edited when both boxes are set and editable; otherwise the click does
        ' nothing.
        If Me.FromDateTextBox Is Nothing Then Return
        If Me.ToDateTextBox Is Nothing Then Return
        If Me.FromDateTextBox.ReadOnly Then Return
        If Me.ToDateTextBox.ReadOnly Then Return
        Dim tb1 As TextBox = FromDateTextBox
        Dim s1 As String = tb1.Text
        Dim tb2 As TextBox = ToDateTextBox
        Dim s2 As String = tb2.Text

        ' The two trailing arguments are always empty strings here.
        RangeSelectorDate.SelectValue(s1, s2, "", "")
        ' Both strings are assigned back after the call, the to-date box first; focus then returns
        ' to the from-date box.
        tb2.Text = s2
        tb1.Text = s1

        Me.FromDateTextBox.Focus()
    End Sub

    Private Sub _dateTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _fromDateTextBox.KeyDown, _toDateTextBox.KeyDown
        If e.KeyCode = Keys.F5 Then
            ' F5 takes the same path as a click; LinkClicked never reads its event arguments, so
            ' passing Nothing is harmless.
            LinkClicked(Me, Nothing)
        End If
    End Sub

    Private Sub _dateTextBox_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _fromDateTextBox.VisibleChanged
        ' Only the from-date box's visibility is tracked; the to-date box's changes are ignored.
        If _fromDateTextBox IsNot Nothing Then
            Me.Visible = _fromDateTextBox.Visible
        End If
        If _label IsNot Nothing Then
            _label.Visible = _fromDateTextBox.Visible
        End If
    End Sub

    Private Sub RangeCalendar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Tab stops are turned off so keyboard tabbing passes straight between the text boxes.
        Me.TabStop = False
        DateLink.TabStop = False
        If _label IsNot Nothing Then _label.TabStop = False
        DateLink.Values.Image = velvatix.Helper.SatResourceProxy.ResImg("miniCalendar")

        Me.Size = New System.Drawing.Size(22, 22)
    End Sub
End Class
