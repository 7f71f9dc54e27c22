''' <summary>
''' Journal type settings of the school module (JS): its name, preset, analysis prompts,
''' sequence, report layout, movement type and GL interface.
''' </summary>
Public Class JSUI
    Inherits UIGenPart

    ''' <summary>
    ''' Typed access to the base class's _obj. Setting it swaps the object the base class acts on,
    ''' and each assignment is followed by BindBO so the form shows the new instance.
    ''' </summary>
    Private Property _JS() As CYTERIA.BO.JS
        Get
            Return CType(_obj, CYTERIA.BO.JS)
        End Get
        Set(ByVal value As CYTERIA.BO.JS)
            _obj = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        ' Starts from a blank settings object so that binding in Load has something to show before
        ' a key is looked up.
        _JS = BO.JS.BlankJS()
    End Sub

    Private Sub JSUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        BindBO()
        UIReset()
    End Sub

    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim cmd As Object = WP.Tag
        ' While data is being accepted, the commit saves instead of running the command. Complete
        ' is called only after a successful SaveJS, so an error keeps the user in edit.
        If _state = State.DataAccept Then
            If SaveJS() Then Complete(cmd)
            Exit Sub
        End If
        Execute(cmd)
        ' The cached info list is invalidated after commands that add or remove a record, so lists
        ' reload it.
        If cmd = "Create" OrElse cmd = "Delete" OrElse cmd = "Copy" Then BO.JSInfoList.InvalidateCache()
    End Sub

    Protected Overrides Function BOExists() As Boolean
        Return BO.JS.Exists(JournalTypeTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()
        Try
            ' CloneJS uses the key typed in the key box. UIAmend then opens the copy for editing.
            _JS = _JS.CloneJS(JournalTypeTextBox.Text.Trim)
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Try
            _JS = BO.JS.NewJS(JournalTypeTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function GetBO() As Boolean
        Try
            _JS = BO.JS.GetJS(JournalTypeTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Try
            BO.JS.DeleteJS(JournalTypeTextBox.Text.Trim)
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Private Function SaveJS() As Boolean
        Try
            ' ApplyEdit closes the pending edit before Save. The saved object Save returns is
            ' assigned back and rebound so the form edits that instance.
            _JS.ApplyEdit()
            _JS = _JS.Save()
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Sub BindBO()
        JSBindingSource.DataSource = _JS
    End Sub

    Protected Overrides Sub FocusFirstKey()
        JournalTypeTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        LookupTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        _JS.CancelEdit()
    End Sub

    Protected Overrides Sub TransferIn()
        Try
            ' The cache is cleared first so that later lookups reload the list.
            BO.JSInfoList.InvalidateCache()
            Using dlg As New TIDL(Of BO.JS)("JournalType", BO.JS.BlankJS, SatResourceProxy.ResStr("TransferIn_Prompt"))
                dlg.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
End Class
