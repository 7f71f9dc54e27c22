' This dialog loads the stored Reason and Contact values into its text boxes when it opens and
' saves both back when OK is clicked. Both handlers use a repository built with "DSG", so values
' entered last time show up again.
Imports CYTERIA.BO
Imports velvatix.Helper

Public Class UserSignatureDlg

    Private Sub UserSignatureDlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If DesignMode Then Exit Sub
        Me.Icon = velvatix.Helper.SatResourceProxy.ResIco("icoQuestion")

        velvatix.UI.Localization.Localize(Me)

        ' If loading fails, the error is only logged and the text boxes keep whatever text they
        ' already had.
        Try
            Dim repo As New RFMSCRepository("DSG")
            Me.ReasonKryptonTextBox.Text = repo.LoadFromRepository("Reason", False)
            Me.ContactTextBox.Text = repo.LoadFromRepository("Contact", False)
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
        Me.ReasonKryptonTextBox.Focus()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim repo As New RFMSCRepository("DSG")
            repo.SaveToRepository("Reason", Me.ReasonKryptonTextBox.Text, False)
            repo.SaveToRepository("Contact", Me.ContactTextBox.Text, False)
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
