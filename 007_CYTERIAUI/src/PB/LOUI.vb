' Maintenance screen for LO records, where the base part calls the overridden hooks to create,
' fetch, delete and copy an LO keyed by the trimmed location code. Each hook that loads an object
' rebinds it to the binding source. The current object is shared through the _LO property, which
' reads and writes the base class's _obj field. Errors are passed to SendMsg and not rethrown, so
' the Boolean hooks return False on failure.
Namespace PB
Public Class LOUI
    Inherits UIGenPart

    Private Property _LO() As CYTERIA.BO.PB.LO
        Get
            Return _obj
        End Get
        Set(ByVal value As CYTERIA.BO.PB.LO)
            _obj = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        ' Starts with the blank LO so the binding done in the Load handler has an object before
        ' any record is loaded.
        Me._LO = CYTERIA.BO.PB.LO.BlankLO
    End Sub


    Private Sub LOUI_Load(ByVal sender As Object, _
        ByVal e As EventArgs) Handles MyBase.Load
        Me.BindBO()
        Me.UIReset()
    End Sub



    'receive commit command; decide if it should execute UI
    'system command like clear, preload etc,
    'or should execute task to commit data
    Private Sub CommitCommand() Handles MyBase.onCommandCommit
        Dim _command As Object = Me.WP.Tag
        Dim _cleanupAction As Boolean
        ' In DataAccept state the commit saves the edited object and completes the command only if
        ' the save succeeded; otherwise the WP tag is run as a command.
        If Me._state = State.DataAccept Then
            _cleanupAction = Me.SaveLO
            If _cleanupAction Then
                Me.Complete(_command)
            End If
        Else
            Me.Execute(_command)
            ' Only Create, Delete and Copy clear the cached LO info list; for example, a tag of
            ' "Create" clears it, and any other tag leaves it as it is.
            _cleanupAction = _command = "Create" Or _
            _command = "Delete" Or _
            _command = "Copy"
            If _cleanupAction Then
                CYTERIA.BO.PB.LOInfoList.InvalidateCache()
            End If
        End If
    End Sub

    Protected Overrides Function BOExists() As Boolean
        Return CYTERIA.BO.PB.LO.Exists(Me.LocationCodeTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()
        Try
            ' Unlike the other hooks, the key is upper-cased as well as trimmed; the clone
            ' replaces the current object, is rebound, and the form moves to amend mode.
            Dim _newLO = Me._LO.CloneLO(Me.LocationCodeTextBox.Text.Trim.ToUpper)
            Me._LO = _newLO
            Me.BindBO()
            Me.UIAmend()
        Catch ex As Exception
            Me.SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Dim flag As Boolean = False
        Try
            Me._LO = CYTERIA.BO.PB.LO.NewLO(Me.LocationCodeTextBox.Text.Trim)
            flag = True
            Me.BindBO()
        Catch ex As Exception
            Me.SendMsg(ex)
        End Try
        Return flag
    End Function

    Protected Overrides Function GetBO() As Boolean
        Dim flag As Boolean = False
        Try
            Me._LO = CYTERIA.BO.PB.LO.GetLO(Me.LocationCodeTextBox.Text.Trim)
            flag = True
            Me.BindBO()
        Catch ex As Exception
            Me.SendMsg(ex)
        End Try
        Return flag
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Dim flag As Boolean = False
        Try
            CYTERIA.BO.PB.LO.DeleteLO(Trim(Me.LocationCodeTextBox.Text.Trim))
            flag = True
        Catch ex As Exception
            Me.SendMsg(ex)
        End Try
        Return flag
    End Function

    Private Function SaveLO() As Boolean
        Dim flag As Boolean = False
        Try
            ' ApplyEdit runs before Save, and the object that Save returns replaces the current
            ' one before it is rebound.
            Me._LO.ApplyEdit()
            Me._LO = Me._LO.Save()
            flag = True
            Me.BindBO()
        Catch ex As Exception
            Me.SendMsg(ex)
        End Try
        Return flag
    End Function

    Protected Overrides Sub BindBO()
        Me.LOBindingSource.DataSource = Me._LO
    End Sub

    Protected Overrides Sub FocusFirstKey()
        Me.LocationCodeTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        Me.DescriptnTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        Me._LO.CancelEdit()
    End Sub

    Protected Overrides Sub TransferIn()
        Try
            Using dialog As New TIDL(Of CYTERIA.BO.PB.LO)("LocationCode", _
            CYTERIA.BO.PB.LO.BlankLO, velvatix.Helper.SatResourceProxy.ResStr("TransferIn_Prompt"))
                dialog.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
End Class
End Namespace
