' Hosts editing of one UTD object on a UIGenPart form, binding it to the controls through
' UTDBindingSource. The overridden hooks create, load, clone or delete the object by the trimmed
' code in the key text box, and each hook that replaces the object rebinds it. The commit handler
' saves the edited object when in DataAccept state, otherwise runs the command named in WP.Tag and
' clears the UTDInfoList cache after commands that change data.
Imports velvatix.Data
Imports CYTERIA.BO.TM

Namespace TM
Public Class UTDUI
    Inherits UIGenPart

    ''' <summary>
    ''' Typed view over the shared _obj field, so setting _UTD replaces the object the base class
    ''' works on.
    ''' </summary>
    Private Property _UTD() As UTD
        Get
            Return CType(_obj, UTD)
        End Get
        Set(ByVal value As UTD)
            _obj = value
        End Set
    End Property

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ErrorProvider1.RightToLeft = True

        ' A blank object ensures _UTD is never Nothing before the Load handler binds it.
        _UTD = UTD.BlankUTD
    End Sub

    Public Sub New(ByVal Args As velvatix.Helper.velvatixCmdArgs)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ErrorProvider1.RightToLeft = True

        _UTD = UTD.BlankUTD
        If Args Is Nothing Then
        Else
            ' An empty ID leaves the blank object in place.
            If String.IsNullOrEmpty(Args.ID) Then Exit Sub
            Try
                _UTD = UTD.GetUTD(Args.ID)
            Catch ex As Exception
                ' A failed lookup keeps the blank object and reports the missing ID to the user.
                SendMsg(String.Format(velvatix.Helper.SatResourceProxy.ResStr("NoSuchItem"), velvatix.Helper.SatResourceProxy.ResStr("UTD"), Args.ID))
            End Try
        End If
    End Sub

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return ("Định nghĩa bảng dữ liệu")
        End Get
    End Property

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return velvatix.Helper.SatResourceProxy.ResImg("Utd")
        End Get
    End Property

    Private Sub UTDUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Binding runs before UIReset so the controls show the current object.
        Me.BindBO()
        UIReset()
    End Sub

    Private Sub CommitCommand() Handles MyBase.onCommandCommit
        Dim cmd As Object = WP.Tag
        ' Complete runs only after SaveUTD returns True.
        If _state = State.DataAccept Then
            If SaveUTD() Then Complete(CStr(cmd))
            Exit Sub
        Else
            Execute(CType(cmd, String))
            ' Only these four commands fall through to invalidate the cached info list.
            If cmd = "Create" OrElse cmd = "Delete" OrElse cmd = "Copy" OrElse cmd = "Amend" Then
            Else
                Exit Sub
            End If
            UTDInfoList.InvalidateCache()
        End If
    End Sub

    Protected Overrides Function BOExists() As Boolean
        Return UTD.Exists(UtdCodeKryptonTextBox.Text.Trim())
    End Function

    Protected Overrides Sub Copy()
        Try
            ' The typed code becomes the clone's key; if cloning throws, _UTD keeps the previous
            ' object.
            Dim cloned As UTD = _UTD.CloneUTD(UtdCodeKryptonTextBox.Text.Trim())
            _UTD = cloned
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        ' b turns True only after the factory call succeeds, so any exception yields False.
        Dim b As Boolean = False
        Try
            _UTD = UTD.NewUTD(UtdCodeKryptonTextBox.Text.Trim())
            b = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return b
    End Function

    Protected Overrides Function GetBO() As Boolean
        Dim b As Boolean = False
        Try
            _UTD = UTD.GetUTD(UtdCodeKryptonTextBox.Text.Trim())
            b = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return b
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Dim b As Boolean = False
        Try
            ' Deletion goes by the typed code, not through _UTD, so the bound object stays until
            ' replaced.
            UTD.DeleteUTD(UtdCodeKryptonTextBox.Text.Trim())
            b = True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return b
    End Function

    Private Function SaveUTD() As Boolean
        Dim b As Boolean = False
        Try
            ' ApplyEdit commits pending edits before Save, and the object Save returns replaces
            ' _UTD and is rebound.
            _UTD.ApplyEdit()
            _UTD = _UTD.Save()
            b = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return b
    End Function

    Protected Overrides Sub BindBO()
        UTDBindingSource.DataSource = _UTD
    End Sub

    Protected Overrides Sub FocusFirstKey()
        UtdCodeKryptonTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        DescriptnKryptonTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        _UTD.CancelEdit()
    End Sub

    Protected Overrides Function GetMyReportDataset() As List(Of System.Data.DataTable)
        Return UTDInfoList.GetMyReportDataset()
    End Function
    Protected Overrides Sub TransferIn()
        Try
            ' The dialog is keyed on "UtdCode" with a blank template, and Using disposes it once
            ' ShowDialog returns.
            Using tin As New TIDL(Of UTD)("UtdCode", UTD.BlankUTD, velvatix.Helper.SatResourceProxy.ResStr("TransferIn_Prompt"))
                tin.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
End Class
End Namespace
