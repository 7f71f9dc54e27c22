Imports ComponentFactory.Krypton.Toolkit

''' <summary>
''' Shows a help topic from the program's help file (HelpRepository, the file named by the
''' "HelpFile" setting); the window reopens at the size it was last closed at.
''' </summary>
Public Class HelpViewer
    Inherits KryptonForm

    Public Shared MyWidth As Integer = 600
    Public Shared MyHeight As Integer = 450
    Protected ReadOnly Body As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both}
    Protected ReadOnly Key As String

    Protected Sub New(ByVal topic As String)
        Key = topic
        Text = topic
        Controls.Add(Body)
        Size = New Size(MyWidth, MyHeight)
        Body.Text = Help.GetTopic(topic)
    End Sub

    Protected Shared Function Help() As HelpRepository
        Return HelpRepository.GetHelp(CStr(Csla.ApplicationContext.LocalContext("HelpFile")))
    End Function

    Private Sub HelpViewer_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        MyWidth = Width
        MyHeight = Height
    End Sub

    Public Shared Sub ShowTopic(ByVal topic As String)
        Call New HelpViewer(topic).Show()
    End Sub
End Class
