''' <summary>
''' A modal date-range picker. The caller uses SelectValue, which builds the dialog with both ends
''' set to the same default date and shows it. If the dialog closes with OK, SelectValue copies each
''' end's DBValue back into the ByRef arguments. While the dialog is open, two text boxes are bound
''' through BindingSource1 to the FromDate and ToDate properties, which read and write the SmartDate
''' fields. Calendar clicks write those properties and then refresh the bindings.
''' </summary>
Public Class RangeSelectorDate

    Private _prompt As String
    ''' <summary>
    ''' Decides which end a single-day click fills. It starts False, so the first single click sets
    ''' ToDate.
    ''' </summary>
    Private _FromFocus As Boolean
    Private _fromDate As Helper.SmartDate
    Private _toDate As Helper.SmartDate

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
    ''' The constructor is private, so SelectValue is the only way to create the dialog. Both ends
    ''' start from defaultDate, parsed with EnglishGBDateFormat.
    ''' </summary>
    Private Sub New(ByVal defaultDate As String, ByVal prompt As String)
        _fromDate = New Helper.SmartDate(defaultDate, Helper.EnglishGBDateFormat)
        _toDate = New Helper.SmartDate(defaultDate, Helper.EnglishGBDateFormat)
        _prompt = prompt
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' FromValue and toValue change only on OK. Cancel or Retry leaves them exactly as the caller
    ''' passed them.
    ''' </summary>
    Public Shared Sub SelectValue(ByRef FromValue As String, ByRef toValue As String, Optional ByVal prompt As String = "", Optional ByVal defaultDate As String = "")
        Using dlg As New RangeSelectorDate(defaultDate, prompt)
            Select Case dlg.ShowDialog()
                Case Windows.Forms.DialogResult.OK
                    FromValue = CStr(dlg._fromDate.DBValue)
                    toValue = CStr(dlg._toDate.DBValue)
                Case Windows.Forms.DialogResult.Retry
                    'do nothing
            End Select
        End Using
    End Sub

    Private Sub RangeSelectorDate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BindingSource1.DataSource = Me

        txtFrom.DataBindings.Add("Text", BindingSource1, "FromDate")
        txtTo.DataBindings.Add("Text", BindingSource1, "ToDate")
        Localization.Localize(KryptonPanel1)
        Me.BackColor = ComponentFactory.Krypton.Toolkit.KryptonManager.CurrentGlobalPalette.GetBackColor1(CType(12, ComponentFactory.Krypton.Toolkit.PaletteBackStyle), CType(8, ComponentFactory.Krypton.Toolkit.PaletteState))
    End Sub

    Private Sub MonthCalendar1_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        With MonthCalendar1
            ' Dragging across several days sets both ends at once, for example 3rd to 7th gives
            ' From 3rd and To 7th. This path leaves _FromFocus unchanged.
            If .SelectionStart <> .SelectionEnd Then
                Me.FromDate = CStr(New Helper.SmartDate(.SelectionStart).DBValue)
                Me.ToDate = CStr(New Helper.SmartDate(.SelectionEnd).DBValue)
            Else
                ' Single-day clicks alternate between the two ends: ToDate, then FromDate, then
                ' ToDate again.
                If _FromFocus Then
                    Me.FromDate = CStr(New Helper.SmartDate(.SelectionStart).DBValue)
                Else
                    Me.ToDate = CStr(New Helper.SmartDate(.SelectionEnd).DBValue)
                End If
                _FromFocus = Not _FromFocus
            End If
        End With

        ' Re-reads FromDate and ToDate so the bound text boxes show the values just written. False
        ' refreshes the values only.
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
        ' Retry makes SelectValue return without touching the caller's values.
        Me.DialogResult = Windows.Forms.DialogResult.Retry
        Me.Close()
    End Sub
End Class
