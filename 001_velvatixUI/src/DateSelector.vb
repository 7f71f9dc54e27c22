' Shows a modal month calendar for picking a date and returns the picked start date as text
' through the shared SelectValue, the only way to open it because the constructor is private. The
' incoming string seeds _SelectStart, Load puts it (or today) on the calendar, and a calendar pick
' or Enter copies the selection back, sets OK and closes, while Escape cancels.
Imports ComponentFactory.Krypton.Toolkit

Public Class DateSelector
    Inherits KryptonForm
    Public _SelectStart As velvatix.helper.SmartDate
    Public _SelectEnd As velvatix.helper.SmartDate

    Private Sub New(ByVal defaultDate As String)
        _SelectStart = New velvatix.Helper.SmartDate(defaultDate)
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Reads the range from the calendar control rather than from e, which lets the Enter key reuse
    ''' this handler with Nothing arguments.
    ''' </summary>
    Private Sub MonthCalendar1_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        _SelectStart.Date = MonthCalendar1.SelectionStart
        _SelectEnd.Date = MonthCalendar1.SelectionEnd
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub
    Private Sub Calendar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                DialogResult = Windows.Forms.DialogResult.Cancel
                Close()
            Case Keys.Enter
                MonthCalendar1_DateSelected(Nothing, Nothing)
        End Select
    End Sub
    Private Sub Calendar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' An empty default falls back to today so the calendar always opens on a concrete date.
        If _SelectStart.IsEmpty Then _SelectStart.Date = Today
        MonthCalendar1.SelectionStart = _SelectStart.Date
        BackColor = KryptonManager.CurrentGlobalPalette.GetBackColor1(CType(50, PaletteBackStyle), PaletteState.Normal)
    End Sub
    Public Shared Function SelectValue(Optional ByVal defaultDate As String = "") As String
        Using dateSelector As New DateSelector(defaultDate)
            If dateSelector.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' On OK the caller gets the picked start date as text; on cancel the caller's own
                ' defaultDate comes back unchanged.
                Return dateSelector._SelectStart.Text
            Else
                Return defaultDate
            End If
        End Using
    End Function
End Class
