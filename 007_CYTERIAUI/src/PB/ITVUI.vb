Imports CYTERIA.BO.PB

Namespace PB
''' <summary>
''' Item value editor (code ITV): the values of an item over a date range, numbered in the
''' entity; a new value takes the next free number when it is saved. Opened with a value
''' number in its arguments, it shows that value.
''' </summary>
Public Class ITVUI
    Inherits UIGenPart

    ''' <summary>
    ''' _ITV is a typed view of the base class's _obj slot. Setting it does not rebind the form, so
    ''' each replacement below is followed by BindBO.
    ''' </summary>
    Private Property _ITV() As ITV
        Get
            Return CType(_obj, ITV)
        End Get
        Set(ByVal value As ITV)
            _obj = value
        End Set
    End Property

    Public Sub New(ByVal args As velvatixCmdArgs)
        InitializeComponent()
        ' A blank value is set first, so binding works with no ID or a failed lookup.
        _ITV = ITV.BlankITV()
        If args Is Nothing OrElse String.IsNullOrEmpty(args.ID) Then Exit Sub
        Try
            _ITV = ITV.GetBO(args.ID)
        Catch ex As Exception
            ' A failed lookup keeps the blank value and reports the requested ID.
            SendMsg(String.Format(SatResourceProxy.ResStr("NoSuchItem"), SatResourceProxy.ResStr("ITV"), args.ID))
        End Try
    End Sub

    Private Sub ITVUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BindBO()
        UIReset()
    End Sub

    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim cmd As Object = WP.Tag
        ' In DataAccept the commit saves instead of running the command. Complete runs only after
        ' a successful save.
        If _state = State.DataAccept Then
            If SaveITV() Then Complete(cmd)
            Exit Sub
        End If
        Execute(cmd)
        ' Create, Delete and Copy change the set of values, so the ITV info list cache is
        ' invalidated after Execute.
        If cmd = "Create" OrElse cmd = "Delete" OrElse cmd = "Copy" Then ITVInfoList.InvalidateCache()
    End Sub

    Protected Overrides Function BOExists() As Boolean
        ' The key is a single value number, trimmed here.
        Return ITV.Exists(ValueIdTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()
        Try
            ' Unlike NCUI, the clone takes no key from the boxes.
            _ITV = _ITV.CloneITV()
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Try
            ' NewBO and DeleteBO convert the trimmed box text with ToInteger. GetBO below passes
            ' the text as typed.
            _ITV = ITV.NewITV(ValueIdTextBox.Text.Trim.ToInteger)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function GetBO() As Boolean
        Try
            _ITV = ITV.GetBO(ValueIdTextBox.Text)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Try
            ITV.DeleteITV(ValueIdTextBox.Text.Trim.ToInteger)
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Private Function SaveITV() As Boolean
        Try
            _ITV.ApplyEdit()
            ' The object Save returns replaces _ITV and is rebound. On failure the edited object
            ' stays.
            _ITV = _ITV.Save()
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Sub BindBO()
        ITVBindingSource.DataSource = _ITV
    End Sub

    Protected Overrides Sub FocusFirstKey()
        ValueIdTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        ' After the key, focus goes to the description box.
        DescriptnTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        _ITV.CancelEdit()
    End Sub

    Protected Overrides Sub TransferIn()
        Try
            ' The dialog is keyed on ValueId alone. Unlike NCUI, no cache is invalidated before it
            ' opens.
            Using dlg As New TIDL(Of ITV)("ValueId", ITV.BlankITV(), SatResourceProxy.ResStr("TransferIn_Prompt"))
                dlg.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
End Class
End Namespace
