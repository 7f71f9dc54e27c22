' Lets a user look up, create, copy, edit, save and delete one movement definition, keyed by the
' text in the movement type box. It works by overriding hooks of UIGenPart, and each hook that
' loads or replaces the object rebinds it to the binding source. On commit, the part saves the
' edited object when in the data-accept state. Otherwise it runs the command and clears the cached
' info list.
Namespace PI
Public Class MDUI

    Inherits CYTERIA.UI.UIGenPart

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return velvatix.Helper.SatResourceProxy.ResStr("Movement Definition")
        End Get

    End Property

    ''' <summary>
    ''' This is a typed view over the base class's shared _obj field, so replacing _MD replaces the
    ''' object every other hook and the base work on.
    ''' </summary>
    Private Property _MD() As CYTERIA.BO.PI.MD
        Get
            Return _obj
        End Get
        Set(ByVal value As CYTERIA.BO.PI.MD)
            _obj = value
        End Set
    End Property

    Public Sub New()

        ' Required by the Windows Form Designer
        InitializeComponent()
        ' A blank object is set up front so the binding in Load has something to bind before any
        ' key is looked up.
        _MD = CYTERIA.BO.PI.MD.BlankMD
    End Sub

    Private Sub MDUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BindBO()
        UIReset()
        ' The query link only lists entries whose layout type is "ML".
        RDQueryLink.LinkSource = CYTERIA.BO.RDInfoList.GetRDInfoList_ByLayoutType("ML")
    End Sub

    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim sCmd As String = Me.WP.Tag
        If _state = State.DataAccept Then
            ' Complete runs only when the save succeeds, so a failed save leaves the part without
            ' completing the command.
            If SaveMD() = True Then Complete(sCmd)
        Else
            Execute(sCmd)
            ' The cache is cleared after every other command so later info list reads reload from
            ' storage.
            CYTERIA.BO.PI.MDInfoList.InvalidateCache()
        End If
    End Sub

    Protected Overrides Function BOExists() As Boolean
        Return BO.PI.MD.Exists(Me.MovementTypeTextBox.Text.Trim)

    End Function

    Protected Overrides Sub Copy()
        Try
            ' The clone's key is trimmed and upper-cased, whereas NewBO and GetBO only trim the
            ' key.
            Dim copy As CYTERIA.BO.PI.MD = _MD.CloneMD(Me.MovementTypeTextBox.Text.Trim.ToUpper)
            Me._MD = copy
            Me.BindBO()
            Me.UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Dim ret As Boolean = False
        Try
            _MD = CYTERIA.BO.PI.MD.NewMD(Me.MovementTypeTextBox.Text.Trim)
            ret = True
            Me.BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ret
    End Function

    Protected Overrides Function GetBO() As Boolean
        Dim ret As Boolean = False
        Try
            _MD = CYTERIA.BO.PI.MD.GetMD(Me.MovementTypeTextBox.Text.Trim)
            ret = True
            Me.BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ret
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Dim ret As Boolean = False
        Try
            CYTERIA.BO.PI.MD.DeleteMD(Trim(Me.MovementTypeTextBox.Text.Trim))
            ret = True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ret
    End Function

    Private Function SaveMD() As Boolean
        Dim ret As Boolean = False
        Try
            Me._MD.ApplyEdit()
            ' Save returns an instance that replaces _MD and is rebound; if Save throws, the old
            ' object stays bound and the function returns False.
            Me._MD = Me._MD.Save()
            ret = True
            Me.BindBO()

        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ret
    End Function

    Protected Overrides Sub BindBO()
        MDBindingSource.DataSource = Me._MD
    End Sub

    Protected Overrides Sub FocusFirstKey()
        Me.MovementTypeTextBox.Focus()
    End Sub


    Protected Overrides Sub FocusDataFields()
        Me.DescriptnTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        Me._MD.CancelEdit()
    End Sub

    Protected Overrides Function GetMyReportDataset() As System.Collections.Generic.List(Of System.Data.DataTable)

        ' The cache is cleared first so the report shows current stored definitions rather than a
        ' cached list.
        CYTERIA.BO.PI.MDInfoList.InvalidateCache()
        Dim MyinfolistList As List(Of CYTERIA.BO.PI.MDInfo) = CYTERIA.BO.PI.MDInfoList.GetMDInfoList.ToList
        Dim MyinfoshredT As New CYTERIA.BO.ObjectShredder(Of CYTERIA.BO.PI.MDInfo)()
        Dim MyTables As List(Of DataTable) = New List(Of DataTable)()
        ' The whole info list is flattened into a single DataTable, the only table returned.
        MyTables.Add(MyinfoshredT.Shred(MyinfolistList, Nothing, LoadOption.OverwriteChanges))
        Return MyTables
    End Function

    Protected Overrides Sub TransferIn()
        Try
            CYTERIA.BO.PI.MDInfoList.InvalidateCache()
            Using frm As New TIDL(Of CYTERIA.BO.PI.MD)("MovementType", CYTERIA.BO.PI.MD.BlankMD, velvatix.Helper.SatResourceProxy.ResStr("TransferIn_Prompt"))
                frm.ShowDialog()
            End Using

        Catch ex As Exception
            SendMsg(ex)
        End Try

    End Sub
End Class
End Namespace
