' A screen for starting a new period: the current period is captured at construction and shown on
' load, the button passes the typed text to BO.LA.LD.NewPeriod and reports the period read back
' from LDInfo, and Enter or Escape act as that button or close.
Imports velvatix.Helper
Imports psm.BO
Imports psm.BO.LA
Imports velvatix.UI


Public Class NPUI
    Inherits velvatix.UI.UIPart
    ''' <summary>
    ''' Copy of the current period's text taken in the constructor, before the form loads.
    ''' </summary>
    Dim _cp As New SmartPeriod

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _cp.Text = SmartPeriod.CurrentPeriod.Text
    End Sub

    Private Sub NPUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextCP.Text = _cp.Text
        TextNP.Focus()
    End Sub


    Public Overrides Function GetIdValue() As Object
        Return "NP"
    End Function


#Region " method "
    Private Sub btnNP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNP.Click
        Try
            BO.LA.LD.NewPeriod(TextNP.Text)
            SendMsg(String.Format(SatResourceProxy.ResStr("NPIs"), BO.LA.LDInfo.CurrentPeriod.Text))
            ' Reached only when NewPeriod did not throw, so on failure the form stays open showing
            ' the error.
            Me.Close()
        Catch ex As Exception
            If ex.InnerException IsNot Nothing Then
                ' The inner message is appended straight after the outer one, with no separator.
                SendMsg(ex.Message & ex.InnerException.Message)
            Else
                SendMsg(ex.Message)
            End If
        End Try

    End Sub


    Public Overrides Sub KeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter takes the same path as a click, including its error reporting.
                btnNP.PerformClick()
            Case Keys.Escape
                Me.Close()
        End Select

    End Sub
#End Region

End Class
