Imports CYTERIA.BO

''' <summary>
''' School year editor (codes SY and NK): a year's description, its first and last period and
''' whether it is closed, kept in the shared reference table as SY does.
''' </summary>
Public Class SYUI
    Inherits UIGenPart

    ''' <summary>
    ''' Casts the base form's _obj, so SYUI and the base form share one current school year.
    ''' </summary>
    Private Property _SY() As SY
        Get
            Return CType(_obj, SY)
        End Get
        Set(ByVal value As SY)
            _obj = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        _SY = CType(SY.BlankSY, SY)
    End Sub

    Private Sub SYUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BindBO()
        UIReset()
    End Sub

    ''' <summary>
    ''' Outside DataAccept the base form runs the command. Create, Delete and Copy change which
    ''' years exist, so the cached year list is dropped afterwards.
    ''' </summary>
    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim cmd As Object = WP.Tag
        If _state = State.DataAccept Then
            If SaveSY() Then Complete(cmd)
            Exit Sub
        End If
        Execute(cmd)
        If cmd = "Create" OrElse cmd = "Delete" OrElse cmd = "Copy" Then SYInfoList.InvalidateCache()
    End Sub

    Protected Overrides Function BOExists() As Boolean
        Return SY.Exists(CodeTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()
        Try
            ' Copies the shown year under the typed code, upper-cased, then switches to editing so
            ' the copy is saved only on commit.
            _SY = _SY.CloneSY(CodeTextBox.Text.Trim.ToUpper)
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Try
            ' The new year gets the trimmed code as typed, and BindBO then points the binding
            ' source at it.
            _SY = SY.NewSY(CodeTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function GetBO() As Boolean
        Try
            _SY = SY.GetSY(CodeTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Try
            SY.DeleteSY(CodeTextBox.Text.Trim)
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Private Function SaveSY() As Boolean
        Try
            _SY.ApplyEdit()
            ' Save returns the saved object, which replaces _SY and is rebound so the form goes on
            ' with that instance. Any exception is reported and leaves the year as edited.
            _SY = _SY.Save()
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Sub BindBO()
        SYBindingSource.DataSource = _SY
    End Sub

    Protected Overrides Sub FocusFirstKey()
        CodeTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        LookupTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        _SY.CancelEdit()
    End Sub

    Protected Overrides Sub TransferIn()
        Try
            ' Transfer-in runs on SY records keyed by Code, with a blank year as template. Errors
            ' in the dialog are reported, not raised.
            Using dlg As New TIDL(Of SY)("Code", CType(SY.BlankSY, SY), SatResourceProxy.ResStr("TransferIn_Prompt"))
                dlg.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
End Class
