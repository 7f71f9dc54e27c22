Namespace LA
''' <summary>
''' Analysis code editor. CAUI and JEUI open it on the code a field holds, as "category:code", for
''' example "A0:100".
''' </summary>
Public Class NCUI
    Inherits UIGenPart

    ''' <summary>
    ''' _NC is a typed view of the base class's _obj slot, so every method here reads and replaces
    ''' the object through it. Setting it does not refresh the controls, which is why each
    ''' replacement below is followed by BindBO.
    ''' </summary>
    Private Property _NC() As CYTERIA.BO.LA.NC
        Get
            Return CType(_obj, CYTERIA.BO.LA.NC)
        End Get
        Set(ByVal value As CYTERIA.BO.LA.NC)
            _obj = value
        End Set
    End Property

    Public Sub New(ByVal args As velvatixCmdArgs)
        InitializeComponent()
        ' A blank object is set first, so the form always has something to bind even when no ID is
        ' given or the lookup fails.
        _NC = BO.LA.NC.BlankNC()
        If args Is Nothing OrElse String.IsNullOrEmpty(args.ID) Then Exit Sub
        Try
            _NC = BO.LA.NC.GetBO(args.ID)
        Catch ex As Exception
            ' A failed lookup only reports the requested ID and keeps the blank object, so the
            ' part still opens.
            SendMsg(String.Format(SatResourceProxy.ResStr("NoSuchItem"), SatResourceProxy.ResStr("NC"), args.ID))
        End Try
    End Sub

    Private Sub NCUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The object from the constructor is bound before the UI is reset.
        BindBO()
        UIReset()
    End Sub

    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim cmd As Object = WP.Tag
        ' In DataAccept the commit saves instead of running the command. Complete is reached only
        ' when SaveNC returns True, so a failed save leaves the state unchanged for another try.
        If _state = State.DataAccept Then
            If SaveNC() Then Complete(cmd)
            Exit Sub
        End If
        Execute(cmd)
        ' Create, Delete and Copy change which codes exist, so the info list cache is invalidated
        ' after Execute returns, whatever Execute did.
        If cmd = "Create" OrElse cmd = "Delete" OrElse cmd = "Copy" Then BO.LA.NCInfoList.InvalidateCache()
    End Sub

    Protected Overrides Function BOExists() As Boolean
        ' The key is category plus code, both trimmed, so "A0 " and "A0" name the same key.
        Return BO.LA.NC.Exists(CategoryTextBox.Text.Trim, CodeTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()
        Try
            ' The clone takes the keys typed in the key boxes. On an exception only a message is
            ' shown, and the old object stays bound.
            _NC = _NC.CloneNC(CategoryTextBox.Text.Trim, CodeTextBox.Text.Trim)
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Try
            _NC = BO.LA.NC.NewNC(CategoryTextBox.Text.Trim, CodeTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function GetBO() As Boolean
        Try
            _NC = BO.LA.NC.GetNC(CategoryTextBox.Text.Trim, CodeTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Try
            ' Deletion goes by the typed keys, not by _NC, and _NC is left as it was.
            BO.LA.NC.DeleteNC(CategoryTextBox.Text.Trim, CodeTextBox.Text.Trim)
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Private Function SaveNC() As Boolean
        Try
            ' ApplyEdit runs before Save. The object Save returns replaces _NC and is rebound. On
            ' failure _NC keeps the edited object.
            _NC.ApplyEdit()
            _NC = _NC.Save()
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Sub BindBO()
        NCBindingSource.DataSource = _NC
    End Sub

    Protected Overrides Sub FocusFirstKey()
        CategoryTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        LookupTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        _NC.CancelEdit()
    End Sub

    Protected Overrides Sub TransferIn()
        Try
            ' The cache is invalidated before the dialog opens. The dialog is keyed on Category
            ' and Code and is given a blank NC.
            BO.LA.NCInfoList.InvalidateCache()
            Using dlg As New TIDL(Of BO.LA.NC)("Category", "Code", BO.LA.NC.BlankNC, SatResourceProxy.ResStr("TransferIn_Prompt"))
                dlg.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
End Class
End Namespace
