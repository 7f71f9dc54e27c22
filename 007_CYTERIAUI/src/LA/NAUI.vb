' A Windows Forms editor for a single NA business object, built on the UIGenPart base, whose
' overrides supply the create, fetch, copy, delete, save and bind steps keyed by the code typed in
' AddCodeTextBox. The object is held in the base's _obj field through the _NA property, and each
' override that replaces it calls BindBO so the binding source follows the new instance. On load
' the form binds and resets, and the commit handler either saves or runs the command stored in
' WP.Tag.
Imports velvatix.Helper
Imports CYTERIA.BO
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports Csla
Imports System.Linq
Imports CYTERIA.BO.LA

Namespace LA
Public Class NAUI
    Inherits UIGenPart
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _NA = BO.LA.NA.BlankNA()
    End Sub
    ''' <summary>
    ''' A blank object is set first, so a null args, an empty ID or a failed fetch all leave the
    ''' form on an empty record; a failed fetch also reports a "NoSuchItem" message naming the ID.
    ''' </summary>
    Public Sub New(ByVal args As velvatixCmdArgs)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _NA = BO.LA.NA.BlankNA()
        If args Is Nothing Then
            Exit Sub
        Else
            If String.IsNullOrEmpty(args.ID) Then
                Exit Sub
            End If
            Try
                _NA = BO.LA.NA.GetNA(args.ID)
            Catch ex As Exception
                SendMsg(String.Format(SatResourceProxy.ResStr("NoSuchItem"), _
                                              SatResourceProxy.ResStr("NA"), args.ID))
                Exit Sub
            End Try
        End If
    End Sub

    Private Property _NA() As CYTERIA.BO.LA.NA
        Get
            Return CType(_obj, CYTERIA.BO.LA.NA)
        End Get
        Set(ByVal value As CYTERIA.BO.LA.NA)
            _obj = value
        End Set
    End Property

    Private Sub NAUI_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        BindBO()
        UIReset()
    End Sub

    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim cmd As Object = WP.Tag
        ' In the DataAccept state the edit is saved, and Complete runs only if SaveNA returned
        ' True.
        If _state = State.DataAccept Then
            Dim bCommit As Boolean = SaveNA()
            If bCommit Then
                Complete(cmd)
            End If
        Else
            Execute(cmd)
            ' Create, Delete and Copy change which records exist, so the cached NAInfoList is
            ' invalidated after them.
            Dim bClear As Boolean = (cmd = "Create") Or (cmd = "Delete") Or (cmd = "Copy")
            If bClear Then
                CYTERIA.BO.LA.NAInfoList.InvalidateCache()
            End If
        End If

    End Sub
#Region " CRUD Overrides "

    Protected Overrides Function BOExists() As Boolean
        Return CYTERIA.BO.LA.NA.Exists(Me.AddCodeTextBox.Text.Trim())
    End Function
    Protected Overrides Sub Copy()
        Try
            ' The clone's key is the trimmed code in upper case, so " ab1 " becomes "AB1", whereas
            ' NewBO and GetBO keep the trimmed text's case.
            Dim na As CYTERIA.BO.LA.NA = _NA.CloneNA(Me.AddCodeTextBox.Text.Trim().ToUpper())
            _NA = na
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
    Protected Overrides Function NewBO() As Boolean
        Dim bRet As Boolean = False
        Try
            _NA = CYTERIA.BO.LA.NA.NewNA(Me.AddCodeTextBox.Text.Trim())
            bRet = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return bRet
    End Function
    Protected Overrides Function GetBO() As Boolean
        Dim bRet As Boolean = False
        Try
            _NA = CYTERIA.BO.LA.NA.GetNA(Me.AddCodeTextBox.Text.Trim())
            bRet = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return bRet
    End Function
    Protected Overrides Function DeleteBO() As Boolean
        Dim bRet As Boolean = False
        Try
            CYTERIA.BO.LA.NA.DeleteNA(Trim(Me.AddCodeTextBox.Text.Trim()))
            bRet = True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return bRet
    End Function
    Private Function SaveNA() As Boolean
        Dim bRet As Boolean = False
        Try
            ' ApplyEdit commits pending field edits before Save, and the object Save returns
            ' replaces _NA and is rebound; any exception is reported and yields False.
            _NA.ApplyEdit()
            _NA = _NA.Save()
            bRet = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return bRet
    End Function
    Protected Overrides Sub BindBO()
        Me.NABindingSource.DataSource = _NA
    End Sub

    Protected Overrides Sub FocusFirstKey()
        Me.AddCodeTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        Me.Address1TextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        _NA.CancelEdit()
    End Sub

    Protected Overrides Function GetMyReportDataset() As System.Collections.Generic.List(Of System.Data.DataTable)
        ' The cache is cleared first so the report reads a fresh list, which is shredded into one
        ' DataTable returned as a single-item list.
        CYTERIA.BO.LA.NAInfoList.InvalidateCache()
        Dim uilist = (From zd In CYTERIA.BO.LA.NAInfoList.GetNAInfoList()).ToList
        Dim shredder As New BO.ObjectShredder(Of BO.LA.NAInfo)()
        Dim dt As New List(Of DataTable)
        dt.Add(shredder.Shred(uilist, Nothing, LoadOption.OverwriteChanges))
        Return dt
    End Function

    Protected Overrides Sub TransferIn()
        Try
            ' The dialog gets the key property name "AddCode", a blank NA and a prompt, and Using
            ' disposes it once it closes.
            Using tidl As New TIDL(Of BO.LA.NA)("AddCode", BO.LA.NA.BlankNA(), SatResourceProxy.ResStr("TransferIn_Prompt"))
                tidl.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
#End Region
End Class
End Namespace
