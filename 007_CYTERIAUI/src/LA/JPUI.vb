Namespace LA
''' <summary>
''' Journal preset line editor (JP): the values a journal type fills into its line number when a
''' journal is entered.
''' </summary>
Public Class JPUI
    Inherits UIGenPart

    ''' <summary>
    ''' The typed property reads and writes the base class's _obj, so this editor and the inherited
    ''' commands always act on the same preset object; the getter only casts.
    ''' </summary>
    Private Property _JP() As CYTERIA.BO.LA.JP
        Get
            Return CType(_obj, CYTERIA.BO.LA.JP)
        End Get
        Set(ByVal value As CYTERIA.BO.LA.JP)
            _obj = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        ' A blank preset is bound at load, so the form has a data source before any journal type
        ' or line number has been entered.
        _JP = BO.LA.JP.BlankJP()
    End Sub

    Private Sub JPUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        BindBO()
        UIReset()
    End Sub

    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim cmd As Object = WP.Tag
        ' In the data-accept state the commit is a save, and Complete runs only when SaveJP
        ' succeeds, so a failed save leaves the form where it was. In every other state the
        ' command goes to Execute.
        If _state = State.DataAccept Then
            If SaveJP() Then Complete(cmd)
            Exit Sub
        End If
        Execute(cmd)
        ' Create, Delete and Copy change which presets exist, so the cached preset list is
        ' dropped. The journal entry screen reads presets through JPLInfoList.GetJPLInfo when an
        ' account is validated.
        If cmd = "Create" OrElse cmd = "Delete" OrElse cmd = "Copy" Then BO.LA.JPLInfoList.InvalidateCache()
    End Sub

    Protected Overrides Function BOExists() As Boolean
        ' A preset is keyed by journal type plus line number, both trimmed, as in every other key
        ' call here.
        Return BO.LA.JP.Exists(JrnalTypeTextBox.Text.Trim, LineNoTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()
        Try
            ' The clone takes the keys typed in the key boxes. It is rebound and put into amend
            ' mode, so the copy is saved only through a later commit.
            _JP = _JP.CloneJP(JrnalTypeTextBox.Text.Trim, LineNoTextBox.Text.Trim)
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Try
            _JP = BO.LA.JP.NewJP(JrnalTypeTextBox.Text.Trim, LineNoTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function GetBO() As Boolean
        Try
            _JP = BO.LA.JP.GetJP(JrnalTypeTextBox.Text.Trim, LineNoTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Try
            BO.LA.JP.DeleteJP(JrnalTypeTextBox.Text.Trim, LineNoTextBox.Text.Trim)
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Private Function SaveJP() As Boolean
        Try
            _JP.ApplyEdit()
            ' ApplyEdit closes the pending edit first. Save returns the object to keep, which
            ' replaces _JP and is rebound so the form shows the saved state.
            _JP = _JP.Save()
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Sub BindBO()
        JPBindingSource.DataSource = _JP
    End Sub

    Protected Overrides Sub FocusFirstKey()
        JrnalTypeTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        LookupTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        _JP.CancelEdit()
    End Sub

    Protected Overrides Sub TransferIn()
        Try
            ' The cache is dropped before the dialog opens, because the transfer can add presets
            ' keyed on JrnalType and LineNo.
            BO.LA.JPLInfoList.InvalidateCache()
            Using dlg As New TIDL(Of BO.LA.JP)("JrnalType", "LineNo", BO.LA.JP.BlankJP, SatResourceProxy.ResStr("TransferIn_Prompt"))
                dlg.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
End Class
End Namespace
