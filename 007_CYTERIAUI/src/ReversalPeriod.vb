' Modal dialog for choosing the period to use for a reversal: the original period, the current
' period, or a period typed by the user. GetPeriod builds the dialog around the original period,
' shows it, and hands back the chosen period. The option handlers and the text box's Validated
' handler all write through SelectedPeriod, which sets the text of _selectedPeriod. The text box
' is bound to SelectedPeriod, so each choice also shows up in it.
Imports psmBO
Imports CYTERIA.BO
Imports CYTERIA.BO.LA
Imports velvatix.Helper
Imports velvatix.UI

Public Class ReversalPeriod
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Shared Functions/Sub"
    ''' <summary>
    ''' Get the selected period; return nothing if cancel
    ''' </summary>
    ''' <param name="originalPeriod"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetPeriod(ByVal originalPeriod As SmartPeriod) As SmartPeriod
        Using dlg As ReversalPeriod = New ReversalPeriod(originalPeriod)

            Dim result As DialogResult = dlg.ShowDialog
            GetPeriod = Nothing
            ' Only OK returns the period; Cancel or closing the form returns Nothing.
            If result = Windows.Forms.DialogResult.OK Then GetPeriod = dlg._selectedPeriod
        End Using

    End Function

#End Region

    Private Sub optOriginal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labOriginalPeriod.CheckedChanged
        SelectedPeriod = _originalPeriod.DBValue
    End Sub

    Private Sub optCurrentPeriod_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbCurrentPeriod.CheckedChanged

        SelectedPeriod = LDInfo.CurrentPeriod.DBValue

    End Sub

    Private Sub optCustomPeriod_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labCustomPeriod.CheckedChanged
        ' If building a SmartPeriod from the typed text throws, SelectedPeriod keeps its earlier
        ' value and focus returns to the text box.
        Try
            Dim tmpPeriod As SmartPeriod = New SmartPeriod(txtPeriod.Text)
            SelectedPeriod = tmpPeriod.DBValue
        Catch ex As Exception
            txtPeriod.Focus()
        End Try
    End Sub

    Private Sub txtPeriod_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPeriod.Validated
        Try
            Dim tmpPeriod As SmartPeriod = New SmartPeriod(txtPeriod.Text)
            SelectedPeriod = tmpPeriod.DBValue
            ' Checking the custom option raises its CheckedChanged handler, which parses the same
            ' text again.
            labCustomPeriod.Checked = True
        Catch ex As Exception
            txtPeriod.Focus()
        End Try
    End Sub

#Region "Constructor"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub New(ByVal pPeriod As SmartPeriod)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _originalPeriod = pPeriod
        ' _selectedPeriod must be set before the binding below, since the binding reads
        ' SelectedPeriod from it.
        _selectedPeriod = pPeriod

        ' Add any initialization after the InitializeComponent() call.
        txtPeriod.DataBindings.Add(New Binding("Text", Me, "SelectedPeriod", True, DataSourceUpdateMode.OnPropertyChanged))

    End Sub
#End Region

#Region "Fields and Properties"
    Private _selectedPeriod As SmartPeriod

    Public _originalPeriod As SmartPeriod

    ''' <summary>
    ''' Exposes the period as text so the text box binding can read and write it.
    ''' </summary>
    Public Property SelectedPeriod() As String
        Get
            Return _selectedPeriod.Text
        End Get
        Set(ByVal value As String)
            _selectedPeriod.Text = value
        End Set
    End Property

#End Region

#Region "Loading"
    Private Sub ReversalPeriod_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Checking this option on load runs its handler, so the dialog opens showing the original
        ' period.
        labOriginalPeriod.Checked = True

        Localization.Localize(Me)

    End Sub
#End Region

End Class
