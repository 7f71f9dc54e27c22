' A Windows form that edits one SDD business object bound through SDDBindingSource. The
' constructors start from a blank object, or load the one whose ID arrives in the command args,
' and Load then binds it and resets the UI. The base-class hooks overridden here (NewBO, GetBO,
' DeleteBO, Copy, BOExists) all key on the trimmed code text box. Every hook shares one object,
' kept in the base _obj field and reached through the typed _SDD property, which must be rebound
' with BindBO after it is replaced.
Imports CYTERIA.tra

Namespace LA

Public Class SDDUI

#Region "Custom Code"
    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return velvatix.Helper.SatResourceProxy.ResStr("SDD")
        End Get
    End Property
    ''' <summary>
    ''' Typed view of _obj; setting it does not refresh the bound controls, so callers follow it
    ''' with BindBO.
    ''' </summary>
    Private Property _SDD() As BO.LA.SDD
        Get
            Return CType(_obj, BO.LA.SDD)
        End Get
        Set(ByVal value As BO.LA.SDD)
            _obj = value
        End Set
    End Property
#End Region

#Region "Constructors"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ErrorProvider1.RightToLeft = True
        _SDD = BO.LA.SDD.BlankSDD
    End Sub
    Public Sub New(ByVal Args As velvatix.Helper.velvatixCmdArgs)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ErrorProvider1.RightToLeft = True
        _SDD = BO.LA.SDD.BlankSDD
        ' With no args or an empty ID the form keeps the blank object. A failed lookup also keeps
        ' it and reports NoSuchItem, filled with the type title and the ID.
        If Args Is Nothing Then Exit Sub
        If String.IsNullOrEmpty(Args.ID) Then Exit Sub
        Try
            _SDD = BO.LA.SDD.GetSDD(Args.ID)
        Catch ex As Exception
            SendMsg(String.Format(velvatix.Helper.SatResourceProxy.ResStr("NoSuchItem"), velvatix.Helper.SatResourceProxy.ResStr("SDD"), Args.ID))
        End Try
    End Sub
#End Region

#Region "Form Events"
    Private Sub SDDUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the data context of the UI to the business object
        BindBO()
        ' Reset the UI back to a state ready for use
        UIReset()
    End Sub
#End Region

#Region "Command Bar Events"
    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim cmd As Object = Me.WP.Tag
        ' In DataAccept state the edit is saved, and the command named by WP.Tag completes only if
        ' the save succeeded. In any other state that command is executed directly.
        If _state = UIGenPart.State.DataAccept Then
            If SaveSDD() Then Complete(CType(cmd, String))
        Else
            Execute(CType(cmd, String))
            Select Case cmd
                Case "Create", "Delete", "Copy", "Amend"
                    'Flush cache after any data modifications
                    BO.LA.SDDInfoList.InvalidateCache()
            End Select
        End If
    End Sub
#End Region

#Region "Data Access Methods"
    Protected Overrides Function BOExists() As Boolean
        Return BO.LA.SDD.Exists(Me.SdCodeKryptonTextBox.Text.Trim)
    End Function
    Protected Overrides Sub Copy()
        Try
            ' The clone takes its new code from the text box. It replaces the current object, is
            ' rebound and opened for amending.
            Dim retmp As BO.LA.SDD = _SDD.CloneSDD(Me.SdCodeKryptonTextBox.Text.Trim)
            _SDD = retmp
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
    Protected Overrides Function NewBO() As Boolean
        NewBO = False
        Try
            ' The result is set True before BindBO, so an error raised while binding is reported
            ' but the function still returns True.
            _SDD = BO.LA.SDD.NewSDD(Me.SdCodeKryptonTextBox.Text.Trim)
            NewBO = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Function
    Protected Overrides Function GetBO() As Boolean
        GetBO = False
        Try
            _SDD = BO.LA.SDD.GetSDD(Me.SdCodeKryptonTextBox.Text.Trim)
            GetBO = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Function
    Protected Overrides Function DeleteBO() As Boolean
        DeleteBO = False
        Try
            BO.LA.SDD.DeleteSDD(Me.SdCodeKryptonTextBox.Text.Trim)
            DeleteBO = True
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Function
    Private Function SaveSDD() As Boolean
        SaveSDD = False
        Try
            ' ApplyEdit commits pending field edits before Save. The object Save returns replaces
            ' _SDD and is rebound so the form shows the saved state.
            _SDD.ApplyEdit()
            _SDD = _SDD.Save()
            SaveSDD = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Function
#End Region

#Region "UI Methods"

    Protected Overrides Sub BindBO()
        Me.SDDBindingSource.DataSource = _SDD
        ' Shows the object's Updated value as the label's extra text.
        Me.lbUpdated.Values.ExtraText = _SDD.Updated
    End Sub
    Protected Overrides Sub FocusFirstKey()
        SdCodeKryptonTextBox.Focus()
    End Sub
    Protected Overrides Sub FocusDataFields()
        Me.Desc1KryptonTextBox.Focus()
    End Sub
    Protected Overrides Sub CancelEdit()
        _SDD.CancelEdit()
    End Sub

    Protected Overrides Function GetMyReportDataset() As List(Of System.Data.DataTable)

        ' Invalidating first makes the report read a fresh list, which is shredded into a single
        ' DataTable.
        BO.LA.SDDInfoList.InvalidateCache()

        Dim lst As List(Of BO.LA.SDDInfo) = BO.LA.SDDInfoList.GetSDDInfoList.ToList()
        Dim shredder As New BO.ObjectShredder(Of BO.LA.SDDInfo)()

        Dim dssdd As New List(Of System.Data.DataTable)()
        dssdd.Add(shredder.Shred(lst, Nothing, Data.LoadOption.OverwriteChanges))

        GetMyReportDataset = dssdd
    End Function

    Protected Overrides Sub TransferIn()
        Try
            ' The cache is cleared before the transfer dialog opens; the dialog is given the
            ' "SdCode" key field and a blank template.
            BO.LA.SDDInfoList.InvalidateCache()
            Using frm As New TIDL(Of BO.LA.SDD)("SdCode", BO.LA.SDD.BlankSDD, velvatix.Helper.SatResourceProxy.ResStr("TransferIn_Prompt"))
                frm.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub


#End Region


End Class
End Namespace
