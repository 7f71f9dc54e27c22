Imports velvatix.Security.PS

Namespace PS
''' <summary>
''' Permission editor (code OP): a role's permissions on one database, keyed by role and
''' database; the grid lists every entry of the permission dictionary with its Y or N.
''' </summary>
Public Class OPUI
    Inherits UIGenPart

    ''' <summary>
    ''' _OP is a typed view over the base class's _obj, so every method here reads and writes
    ''' whatever the base class holds; the CType cast throws if _obj holds anything other than an
    ''' OP.
    ''' </summary>
    Private Property _OP() As OP
        Get
            Return CType(_obj, OP)
        End Get
        Set(ByVal value As OP)
            _obj = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        ' The screen starts on a blank permission object, so BindBO in Load has an object and a
        ' permission list to bind before any key is entered.
        _OP = CType(OP.BlankOP(), OP)
        SecurityKey = GetType(OP).ToString
    End Sub

    Private Sub OPUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BindBO()
        UIReset()
    End Sub

    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim cmd As Object = WP.Tag
        ' In the DataAccept state, a commit means saving. Complete runs only when SaveOP succeeds,
        ' so a failed save leaves the screen where it was, with the error already shown by SaveOP.
        If _state = State.DataAccept Then
            If SaveOP() Then Complete(cmd)
            Exit Sub
        End If
        Execute(cmd)
        ' The cached OPInfoList is cleared only after Create, Delete or Copy, the commands that
        ' change which role and database pairs exist. An Amend leaves the cache as it is.
        If cmd = "Create" OrElse cmd = "Delete" OrElse cmd = "Copy" Then OPInfoList.InvalidateCache()
    End Sub

    Protected Overrides Function BOExists() As Boolean
        ' The keys are trimmed as typed. Copy upper-cases the keys it creates, while this check,
        ' NewBO, GetBO and DeleteBO pass them only trimmed.
        Return OP.Exists(RoleIdTextBox.Text.Trim, DtbTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()
        Try
            ' The clone gets the upper-cased new keys and is bound and opened for amendment. It is
            ' not saved here, because saving happens on commit through SaveOP.
            _OP = _OP.CloneOP(RoleIdTextBox.Text.Trim.ToUpper, DtbTextBox.Text.Trim.ToUpper)
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Try
            _OP = OP.NewOP(RoleIdTextBox.Text.Trim, DtbTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function GetBO() As Boolean
        Try
            _OP = OP.GetOP(RoleIdTextBox.Text.Trim, DtbTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Try
            OP.DeleteOP(RoleIdTextBox.Text.Trim, DtbTextBox.Text.Trim)
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Private Function SaveOP() As Boolean
        Try
            ' EndEdit first pushes any grid cell still being edited into the bound list, so
            ' ApplyEdit and Save see the last value typed.
            OPDGridView.EndEdit()
            _OP.ApplyEdit()
            ' Save returns the saved object. It replaces _OP and is rebound, because the bindings
            ' still point at the old instance.
            _OP = _OP.Save()
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The grid follows the permission list of the object on screen; its columns are sized to
    ''' the entries again, which Mono's grid does not do when its list is bound.
    ''' </summary>
    Protected Overrides Sub BindBO()
        OPBindingSource.DataSource = _OP
        OPDListBindingSource.DataSource = _OP.OPDList
        OPDGridView.AutoResizeColumns()
    End Sub

    Protected Overrides Sub FocusFirstKey()
        RoleIdTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        DefaultPermissionTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        _OP.CancelEdit()
    End Sub

    Protected Overrides Sub TransferIn()
        Try
            ' The transfer dialog is keyed on RoleId and Dtb and gets a fresh blank OP, not the
            ' object on screen.
            Using dlg As New TIDL(Of OP)("RoleId", "Dtb", CType(OP.BlankOP(), OP), SatResourceProxy.ResStr("TransferIn_Prompt"))
                dlg.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
End Class
End Namespace
