' Edits one SQN record on a form whose base class runs commands through these overridable hooks.
' The current record is held in the base field _obj and read through the typed _SQN property. The
' hooks that create, fetch, clone or save a record replace that object and rebind SQBindingSource
' so the controls show it. On commit, a pending entry is saved and completed; otherwise the named
' command runs, and the SQNInfoList cache is cleared after Create, Delete, Copy or Amend.
Imports Csla
Imports CYTERIA.BO

Public Class SQNUI
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _SQN = SQN.BlankSQN()
    End Sub
    Private Sub SQUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BindBO()
        UIReset()
    End Sub

    Private Sub CommitCommand() Handles MyBase.onCommandCommit
        Dim Cmd As Object
        Cmd = WP.Tag
        ' Complete runs only after a successful save, so a failed save leaves the form in data
        ' entry.
        If Me._state = State.DataAccept Then
            If SaveSQ() Then
                Complete(CStr(Cmd))
            End If
        Else
            Execute(CStr(Cmd))
            If Cmd = "Create" OrElse Cmd = "Delete" OrElse Cmd = "Copy" OrElse Cmd = "Amend" Then
                SQNInfoList.InvalidateCache()
            End If
        End If
    End Sub
    Protected Overrides Function BOExists() As Boolean
        Return SQN.Exists(CodeTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()
        Try
            ' The code is upper-cased only here; the clone becomes the current record and the form
            ' enters amend mode.
            Dim r As SQN = _SQN.CloneSQN(CodeTextBox.Text.Trim.ToUpper)
            _SQN = r
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        ' Returns False unless the call succeeds; errors go to SendMsg rather than being thrown.
        NewBO = False
        Try
            _SQN = SQN.NewSQN(CodeTextBox.Text.Trim)
            NewBO = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try
    End Function

    Protected Overrides Function GetBO() As Boolean
        GetBO = False
        Try
            _SQN = SQN.GetSQN(CodeTextBox.Text.Trim)
            GetBO = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        DeleteBO = False
        Try
            SQN.DeleteSQN(Trim(CodeTextBox.Text.Trim))
            DeleteBO = True
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try
    End Function

    Private Function SaveSQ() As Boolean
        SaveSQ = False
        Try
            ' ApplyEdit commits pending edits first; CSLA's Save returns a new object, so it is
            ' reassigned and rebound.
            _SQN.ApplyEdit()
            _SQN = _SQN.Save()
            SaveSQ = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try
    End Function

    Private Property _SQN() As SQN
        Get
            ' CType throws if _obj holds a different type.
            Return CType(_obj, SQN)
        End Get
        Set(ByVal value As SQN)
            _obj = value
        End Set
    End Property

    Protected Overrides Sub BindBO()
        SQBindingSource.DataSource = _SQN

    End Sub

    Protected Overrides Sub FocusFirstKey()
        Me.CodeTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        Me.DescriptionTextBox.Focus()
    End Sub
    Protected Overrides Sub CancelEdit()
        _SQN.CancelEdit()
    End Sub

    Protected Overrides Sub TransferIn()
        Try
            Using Form As Form = New TIDL(Of SQN)("Code", SQN.BlankSQN(), velvatix.Helper.SatResourceProxy.ResStr("TransferIn_Prompt"))
                Form.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try
    End Sub
End Class
