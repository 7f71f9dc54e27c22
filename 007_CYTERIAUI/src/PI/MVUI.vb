' Edits the single stored MV business object through a form bound to MVBindingSource. The form
' starts on a blank MV and swaps in the stored one on load if one exists. The base UIGenPart
' drives commands through RouteCommand and the overridden BO hooks. Every place that replaces _MV
' then calls BindBO, so the controls follow the current instance. A commit either saves, in the
' DataAccept state, or hands the pending command to Execute.
Namespace PI
Public Class MVUI
    Inherits CYTERIA.UI.UIGenPart
    ''' <summary>
    ''' _MV is a typed view over the base class's _obj field, so base and derived code share one
    ''' object.
    ''' </summary>
    Private Property _MV() As BO.PI.MV
        Get
            Return _obj
        End Get
        Set(ByVal value As BO.PI.MV)
            _obj = value
        End Set
    End Property
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _MV = CYTERIA.BO.PI.MV.BlankMV()
        ' The security key is the full type name of BO.PI.MV, so permissions are keyed to the
        ' business object rather than the form.
        SecurityKey = GetType(BO.PI.MV).ToString
    End Sub

    Private Sub MVUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' When no MV is stored, the blank one from the constructor stays bound.
        If CYTERIA.BO.PI.MV.Exists() Then
            _MV = CYTERIA.BO.PI.MV.GetMV()
        End If

        BindBO()
        UIReset()
    End Sub
    Private Sub CommitCommand() Handles Me.onCommandCommit
        ' The pending command name is carried in WP.Tag.
        Dim strcmd As Object = WP.Tag
        If _state = State.DataAccept Then
            ' Complete is skipped when the save fails; SaveMV has already reported the error.
            If SaveMV() Then
                Complete(CStr(strcmd))
            End If
        Else
            Execute(CStr(strcmd))
        End If
    End Sub
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Select Case cmd
            Case "Amend"
                Try
                    ' Amend creates the MV when none is stored yet, so it also serves as
                    ' first-time entry.
                    If Not CYTERIA.BO.PI.MV.Exists() Then
                        _MV = CYTERIA.BO.PI.MV.NewMV()
                    Else
                        _MV = CYTERIA.BO.PI.MV.GetMV()
                    End If
                    BindBO()

                    MyBase.UIAmend()
                Catch ex As Exception
                    SendMsg(ex)
                End Try
            Case Else
                ' Other commands fall through to the base routing.
                MyBase.RouteCommand(cmd)
        End Select
    End Sub
    Protected Overrides Function BOExists() As Boolean
        Return CYTERIA.BO.PI.MV.Exists()
    End Function
    ''' <summary>
    ''' Each BO hook reports an exception through SendMsg and returns False instead of throwing.
    ''' </summary>
    Protected Overrides Function NewBO() As Boolean
        Dim blnSuccess As Boolean = False
        Try
            _MV = CYTERIA.BO.PI.MV.NewMV()
            blnSuccess = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return blnSuccess
    End Function
    Protected Overrides Function GetBO() As Boolean
        Dim blnSuccess As Boolean = False

        Try
            _MV = CYTERIA.BO.PI.MV.GetMV()
            blnSuccess = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return blnSuccess
    End Function
    Private Function SaveMV() As Boolean
        Dim blnSuccess As Boolean = False
        Try
            ' Save returns the object to keep, so _MV is replaced with it and rebound.
            _MV = _MV.Save()
            blnSuccess = True

            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return blnSuccess
    End Function
    Protected Overrides Sub BindBO()
        MVBindingSource.DataSource = _MV
    End Sub
    Protected Overrides Sub FocusFirstKey()

        Value1TextBox.Focus()
    End Sub
    Protected Overrides Sub FocusDataFields()
        Value1TextBox.Focus()
    End Sub
    Protected Overrides Sub CancelEdit()
        _MV.CancelEdit()
    End Sub
End Class
End Namespace
