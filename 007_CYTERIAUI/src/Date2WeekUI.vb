' A UI part that lists one month's date-to-week pairs in a grid and lets the user store a week
' number for a from/to date range. The list comes from BO.Date2Week for the viewed month and is
' bound through Date2WeekBindingSource. Changing ViewingMonth to another month, or saving, reloads
' it through Refresh.
Imports velvatix.Helper
Imports Csla
Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton

Public Class Date2WeekUI
    Inherits velvatix.UI.UIPart

#Region " Members "

    Dim theList As Generic.Dictionary(Of String, Integer)
    Dim _from As velvatix.Helper.SmartDate = Nothing
    Dim _to As velvatix.Helper.SmartDate = Nothing
    Dim _week As Integer
    ' This Controls which date is displayed
    Dim _viewingMonth As Date = Today
    Property ViewingMonth() As Date
        Get
            Return _viewingMonth
        End Get
        Set(ByVal value As Date)
            ' Only month and year are compared, so moving from 3 March to 20 March returns early
            ' and does not reload.
            If value.Month = _viewingMonth.Month AndAlso value.Year = _viewingMonth.Year Then Return
            _viewingMonth = value
            Refresh()
        End Set
    End Property

#End Region

#Region " Constructor "


    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        theList = BO.Date2Week.GetDate2WeekForMonth(ViewingMonth)
    End Sub

#End Region

    Overrides Function GetIdValue() As Object
        Return "Date2Week"
    End Function

    Overrides ReadOnly Property PartTitle() As String
        Get
            Return SatResourceProxy.ResStr("Date2Week")
        End Get
    End Property

    Public Overrides ReadOnly Property ExtendedDescriptn() As String
        Get
            Return String.Format("{0:MMM-yyyy}", _viewingMonth)
        End Get
    End Property

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return SatResourceProxy.ResImg("Calendar")
        End Get
    End Property

    Overrides Sub KeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            Me.Close()
            Return
        End If
        MyBase.KeyDownHandler(sender, e)
    End Sub

    Overrides Sub Refresh()
        Date2WeekBindingSource.SuspendBinding()
        ' The cache is cleared first so the reload reads fresh values, including any just saved.
        BO.Date2Week.InvalidateCache()
        theList = BO.Date2Week.GetDate2WeekForMonth(_viewingMonth)
        Date2WeekBindingSource.DataSource = theList
        ' Uses the numeric month here, unlike the abbreviated month name in ExtendedDescriptn.
        Part.ValuesPrimary.Description = String.Format("{0:MM-yyyy}", _viewingMonth)
        Date2WeekBindingSource.ResumeBinding()

    End Sub

    Private Sub Date2WeekUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The grid's key column shows the date and its value column the week, as the headers below
        ' label them.
        Date2WeekBindingSource.DataSource = theList

        KeyDataGridViewTextBoxColumn.HeaderText = velvatix.Helper.SatResourceProxy.ResStr("Date")
        ValueDataGridViewTextBoxColumn.HeaderText = velvatix.Helper.SatResourceProxy.ResStr("Week")
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            BO.Date2Week.AddWeekValues(FromTextBox.Text, ToTextBox.Text, WeekTextBox.Text)
            ' The from date is read before the text boxes are cleared. If AddWeekValues throws,
            ' nothing is cleared and SendMsg reports the error.
            Dim temp As Date = velvatix.Helper.SmartDate.StringToDate(FromTextBox.Text).Date
            FromTextBox.Text = String.Empty
            FromTextBox.Focus()
            ToTextBox.Text = String.Empty
            WeekTextBox.Text = String.Empty
            Refresh()
            ' Refresh has already reloaded the month on screen. This step reloads again only when
            ' the saved date falls in a different month.
            ViewingMonth = temp
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

End Class
