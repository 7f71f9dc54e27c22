''' <summary>
''' Edits a single BO.GP business object inside the UIGenPart framework. The constructor loads the
''' existing object, and Load binds it to GPBindingSource before resetting the UI. The "Amend"
''' command puts the part into DataAccept state for editing. On commit, that state saves the object
''' and completes the WP tag, while any other state passes the tag to Execute. New, get, delete and
''' save each catch exceptions, report them through SendMsg and return False.
''' </summary>
Public Class GPUI
    Inherits UIGenPart

    Public Sub New()

        ' 這項呼叫為 Windows Form 設計工具所必須。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        _GP = BO.GP.GetGP
    End Sub
    Public Overrides ReadOnly Property PartTitle As String
        Get
            Return velvatix.Helper.SatResourceProxy.ResStr("PGP")
        End Get
    End Property

    ''' <summary>
    ''' Typed access to the base class's _obj field, so BindBO and the overrides share one instance.
    ''' </summary>
    Private Property _GP() As BO.GP
        Get
            Return _obj
        End Get
        Set(ByVal value As BO.GP)
            _obj = value
        End Set
    End Property

    Private Sub GPUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        BindBO()
        UIReset()
    End Sub

    '++++++++++++++++++++++++++++++Part.CommandLink Start+++++++++++++++++++++++
    '+ 採用 CommitCommand Event
    ''' <summary>
    ''' 執行 CommandLink 之遞交指令
    ''' </summary>
    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim tag = WP.Tag
        If _state = State.DataAccept Then
            ' Complete runs only when SaveGP returns True, so a failed save leaves _state at
            ' DataAccept and shows the error message.
            If SaveGP() Then Complete(tag)
        Else
            Execute(tag)
        End If
    End Sub
    '++++++++++++++++++++++++++++++Part.CommandLink End+++++++++++++++++++++++

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Select Case cmd
            Case "Amend"
                _state = State.DataAccept
                UIAmend()
            Case Else
                MyBase.RouteCommand(cmd)
        End Select
    End Sub
    Protected Overrides Function BOExists() As Boolean
        Return False
    End Function
    Protected Overrides Function NewBO() As Boolean
        Dim ret As Boolean = False
        Try
            _GP = BO.GP.NewGP
            ret = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try

        Return ret
    End Function
    Protected Overrides Function GetBO() As Boolean
        Dim ret As Boolean = False
        Try
            _GP = BO.GP.GetGP
            ret = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try

        Return ret
    End Function
    Protected Overrides Function DeleteBO() As Boolean
        Dim ret As Boolean = False
        Try
            BO.GP.DeleteGP()
            ret = True
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try

        Return ret
    End Function
    Private Function SaveGP() As Boolean
        Dim ret As Boolean = False
        Try
            ' ApplyEdit commits the pending edits first. Save's result then replaces _GP, so the
            ' rebinding below uses the returned instance.
            _GP.ApplyEdit()
            _GP = _GP.Save()
            ret = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try

        Return ret
    End Function
    Protected Overrides Sub BindBO()
        GPBindingSource.DataSource = _GP
    End Sub

    Protected Overrides Sub FocusFirstKey()
        MySchoolIDTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        MySchoolIDTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        ' Only the business object's edits are rolled back here; _state is not changed.
        _GP.CancelEdit()
    End Sub

End Class
