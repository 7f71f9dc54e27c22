' Edits one business object keyed by the user ID text box by overriding the base form's hooks for
' new, get, copy, delete, save, cancel and transfer. The object is held in the base field _obj,
' and each hook that replaces it rebinds the binding source so the controls show the new instance.
' On commit, the data-accept state saves and then completes the command; any other state runs the
' command named by the button tag. Errors are caught and handed to SendMsg instead of being
' raised, so the Boolean hooks return False.
Imports velvatix.Security.PS
Imports velvatix.Helper

Namespace PS
Public Class ODUI

#Region " Properties "
    ''' <summary>
    ''' Typed view over the base field; assigning it does not refresh the controls, which is why
    ''' BindBO follows each assignment.
    ''' </summary>
    Private Shadows Property _OD() As OD
        Get
            Return CType(_obj, OD)
        End Get
        Set(ByVal value As OD)
            _obj = value
        End Set
    End Property
#End Region

#Region "Constructors"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _OD = OD.BlankOD()
        SecurityKey = GetType(OD).ToString
    End Sub

#End Region

#Region "Event issuers"

#End Region

#Region "Event handlers"
    Private Sub ODUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        BindBO()
        UIReset()
    End Sub

    Private Sub CommitCommand() Handles Me.onCommandCommit

        Dim ButtonTag As Object = WP.Tag

        ' Complete runs only when the save succeeds, so a failed save leaves the form in its
        ' current state.
        If _state = State.DataAccept Then
            Dim ret As Boolean = SaveOD()
            If ret Then
                Complete(CStr(ButtonTag))
            End If
        Else
            Execute(CStr(ButtonTag))

            ' Create, delete and copy change which records exist, so the cached info list is
            ' invalidated.
            Dim bClear As Boolean = (ButtonTag = "Create") Or (ButtonTag = "Delete") Or (ButtonTag = "Copy")
            If bClear Then ODInfoList.InvalidateCache()
        End If
    End Sub
#End Region

#Region "OO Routines"
    Protected Overrides Function BOExists() As Boolean
        Return OD.Exists(UserIdTextBox.Text.Trim)
    End Function
    Protected Overrides Sub Copy()
        Try
            ' Only the copy's key is upper-cased; the other hooks just trim it.
            Dim _newOD As OD = _OD.CloneOD(UserIdTextBox.Text.Trim.ToUpper)
            _OD = _newOD
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
    Protected Overrides Function NewBO() As Boolean
        Dim ret As Boolean = False
        Try
            _OD = OD.NewOD(UserIdTextBox.Text.Trim)
            ret = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ret
    End Function
    Protected Overrides Function GetBO() As Boolean
        Dim ret As Boolean = False
        Try
            _OD = OD.GetOD(UserIdTextBox.Text.Trim)
            ret = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ret
    End Function
    Protected Overrides Function DeleteBO() As Boolean
        Dim ret As Boolean = False
        Try
            OD.DeleteOD(Trim(UserIdTextBox.Text.Trim))
            ret = True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ret
    End Function
    Private Function SaveOD() As Boolean
        Dim ret As Boolean = False
        Try
            ' Pending edits are applied first; the instance returned by Save replaces the held one
            ' and is rebound.
            _OD.ApplyEdit()
            _OD = _OD.Save()
            ret = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ret
    End Function
    Protected Overrides Sub BindBO()
        ODBindingSource.DataSource = _OD
    End Sub
    Protected Overrides Sub FocusFirstKey()
        UserIdTextBox.Focus()
    End Sub
    Protected Overrides Sub FocusDataFields()
        NameTextBox.Focus()
    End Sub
    Protected Overrides Sub CancelEdit()
        _OD.CancelEdit()
    End Sub
    Protected Overrides Sub TransferIn()
        Try
            Using upd As New TIDL(Of OD)("UserID", OD.BlankOD, SatResourceProxy.ResStr("TransferIn_Prompt"))
                upd.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
#End Region

End Class
End Namespace
