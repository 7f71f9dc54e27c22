''' <summary>
''' Edits a help topic, for the users permitted the HelpWriter action: what is typed is saved to
''' the help file when the window closes.
''' </summary>
Public Class HelpWriter
    Inherits HelpViewer

    Private Sub New(ByVal topic As String)
        MyBase.New(topic)
        Body.ReadOnly = False
    End Sub

    Public Shared Function isPermited() As Boolean
        Return velvatix.Security.Permission.isPermited(velvatix.Helper.Action._HelpWriter)
    End Function

    Public Shared Shadows Sub ShowTopic(ByVal topic As String)
        Call New HelpWriter(topic).Show()
    End Sub

    Private Sub HelpWriter_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If Not Body.Modified Then Return
        Help.SaveTopic(Key, Body.Text)
        Help.UpdateHelp()
    End Sub
End Class
