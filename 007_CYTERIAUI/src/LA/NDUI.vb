' Edits one ND business object, keyed by the trimmed Category and SubCategory text boxes, through
' UIGenPart's command and state flow. The base class runs the overridden hooks (BOExists, NewBO,
' GetBO, DeleteBO, Copy) when a command button is pressed. In the DataAccept state a commit saves
' the object instead. The hooks that replace the object rebind it to NDBindingSource. Create,
' Delete and Copy clear the NDInfoList cache, and so do reporting and import.
Namespace LA
Public Class NDUI
    Inherits UIGenPart

    ''' <summary>
    ''' Typed view over the base class's _obj field, so assigning here replaces the object the base
    ''' class works on.
    ''' </summary>
    Private Property _ND() As CYTERIA.BO.LA.ND
        Get
            Return CType(_obj, CYTERIA.BO.LA.ND)
        End Get
        Set(ByVal value As CYTERIA.BO.LA.ND)
            _obj = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        ' A blank object means BindBO on Load has a data source before any command runs.
        _ND = BO.LA.ND.BlankND
    End Sub

    Private Sub NDUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        BindBO()
        Me.UIReset()
    End Sub

    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim cmd_name As Object = Me.WP.Tag

        ' A commit in DataAccept means accepting edited data. Complete runs only if SaveND reports
        ' success.
        If Me._state = State.DataAccept Then
            If SaveND() Then
                Me.Complete(cmd_name)
            End If
            Exit Sub
        End If

        ' Otherwise the command named in WP.Tag goes to the base Execute.
        Me.Execute(cmd_name) 'command button is pressed

        If cmd_name = "Create" OrElse cmd_name = "Delete" OrElse cmd_name = "Copy" Then
            'any change in the categories needs to invalidate the cache
            BO.LA.NDInfoList.InvalidateCache()
        End If
    End Sub

    Protected Overrides Function BOExists() As Boolean
        Return BO.LA.ND.Exists(Me.CategoryTextBox.Text.Trim, Me.SubCategoryTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()
        Try
            ' Clones the current object under the typed key. Only this path upper-cases the
            ' category.
            Dim nd As CYTERIA.BO.LA.ND = _ND.CloneND(CategoryTextBox.Text.Trim.ToUpper, SubCategoryTextBox.Text.Trim)
            _ND = nd
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Dim ok As Boolean = False
        ' NewBO, GetBO, DeleteBO and SaveND all follow this shape: any exception goes to SendMsg
        ' and the method returns False.
        Try
            _ND = BO.LA.ND.NewND(CategoryTextBox.Text.Trim, SubCategoryTextBox.Text.Trim)
            ok = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ok
    End Function

    Protected Overrides Function GetBO() As Boolean
        Dim ok As Boolean = False
        Try
            _ND = BO.LA.ND.GetND(CategoryTextBox.Text.Trim, SubCategoryTextBox.Text.Trim)
            ok = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ok
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Dim ok As Boolean = False
        Try
            BO.LA.ND.DeleteND(CategoryTextBox.Text.Trim, SubCategoryTextBox.Text.Trim)
            ok = True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ok
    End Function

    Private Function SaveND() As Boolean
        Dim ok As Boolean = False
        Try
            ' Pending bound edits are committed first so Save persists them.
            _ND.ApplyEdit()
            ' Save returns an object, and the returned instance is the one kept and rebound.
            _ND = _ND.Save()
            ok = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ok
    End Function

    Protected Overrides Sub BindBO()
        Me.NDBindingSource.DataSource = _ND
    End Sub

    Protected Overrides Sub FocusFirstKey()
        Me.CategoryTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        Me.DescriptionTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        ' Reverts the bound object's uncommitted edits.
        _ND.CancelEdit()
    End Sub

    Protected Overrides Function GetMyReportDataset() As System.Collections.Generic.List(Of System.Data.DataTable)
        ' The list is reloaded rather than served from the cache.
        BO.LA.NDInfoList.InvalidateCache()
        Dim l As List(Of BO.LA.NDInfo) = BO.LA.NDInfoList.GetNDInfoList.ToList
        Dim shredder As New BO.ObjectShredder(Of BO.LA.NDInfo)
        Dim dt As DataTable
        Dim myDataSet As New List(Of System.Data.DataTable)
        ' Turns the NDInfo list into one DataTable, which becomes the report's only table.
        dt = shredder.Shred(l, Nothing, Data.LoadOption.OverwriteChanges)
        myDataSet.Add(dt)

        Return myDataSet
    End Function

    Protected Overrides Sub TransferIn()
        Try
            'refresh data after import
            BO.LA.NDInfoList.InvalidateCache()

            ' The import dialog works from a blank ND and the Category and SubCategory key
            ' columns.
            Dim fm As TIDL(Of BO.LA.ND) = _
            New TIDL(Of BO.LA.ND)("Category", "SubCategory", BO.LA.ND.BlankND, velvatix.Helper.SatResourceProxy.ResStr("TransferIn_Prompt"))
            fm.ShowDialog()
            fm.Dispose()

        Catch ex As Exception
            Me.SendMsg(ex)
        End Try
    End Sub
End Class
End Namespace
