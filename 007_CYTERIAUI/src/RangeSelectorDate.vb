' Shows a modal dialog for picking a date range, either by dragging a span on the month calendar
' or by clicking single days that fill the from and to boxes in turn. The text boxes are
' data-bound to FromDate and ToDate, which read and write the two SmartDate fields, and
' SelectValue is the entry point that returns both values.
Imports velvatix.Helper

Public Class RangeSelectorDate

    Private _prompt As String
    ''' <summary>
    ''' Chooses which box a single-day click fills; it starts False, so the first single click sets
    ''' ToDate and the next sets FromDate.
    ''' </summary>
    Private _FromFocus As Boolean
    Private _fromDate As SmartDate
    Private _toDate As SmartDate

    Public Property FromDate() As String
        Get
            Return _fromDate.Text
        End Get
        Set(ByVal value As String)
            _fromDate.Text = value
        End Set
    End Property
    Public Property ToDate() As String
        Get
            Return _toDate.Text
        End Get
        Set(ByVal value As String)
            _toDate.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Only an OK result writes the two ByRef arguments; on any other result they keep the values
    ''' the caller passed in.
    ''' </summary>
    Public Shared Sub SelectValue(ByRef FromValue As String, ByRef toValue As String, Optional ByVal prompt As String = "", Optional ByVal defaultDate As String = "")
        Using dlg As New RangeSelectorDate(defaultDate, prompt)
            Select Case dlg.ShowDialog
                Case DialogResult.OK
                    FromValue = dlg._fromDate.DBValue
                    toValue = dlg._toDate.DBValue
                Case Else
            End Select
        End Using
    End Sub


    Private Sub RangeSelectorDate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        BindingSource1.DataSource = Me
        txtFrom.DataBindings.Add("Text", BindingSource1, "FromDate")
        txtTo.DataBindings.Add("Text", BindingSource1, "ToDate")

        velvatix.UI.Localization.Localize(KryptonPanel1)
    End Sub

    Private Sub MonthCalendar1_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        With MonthCalendar1
            ' A dragged span fills both ends at once, while a single day goes to one box and flips
            ' _FromFocus.
            If .SelectionStart <> .SelectionEnd Then
                FromDate = (New SmartDate(.SelectionStart)).DBValue
                ToDate = (New SmartDate(.SelectionEnd)).DBValue
            ElseIf _FromFocus Then
                FromDate = (New SmartDate(.SelectionStart)).DBValue
                _FromFocus = False
            Else
                ToDate = (New SmartDate(.SelectionEnd)).DBValue
                _FromFocus = True
            End If
        End With
        ' The properties raise no change notification, so the bindings are reset to show the new
        ' values in the text boxes.
        BindingSource1.ResetBindings(False)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' SelectValue handles Retry like Cancel and returns no values.
        Me.DialogResult = Windows.Forms.DialogResult.Retry
        Me.Close()

    End Sub

End Class
