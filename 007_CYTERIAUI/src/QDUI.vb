' A Windows Forms editor for a _QD object, joining a field tree, an output grid, a filters grid
' and header and footer HTML panes. A table code typed into AnalQ0TextBox drives Loadtree, which
' fills TreeView1 with Field nodes. Those nodes reach _QD.Selected by drag-drop or double-click,
' and reach _QD.Filters by drag-drop. When the current record changes, the tree is reloaded and
' the owner-based editing rights are applied again. The report dataset is built from a freshly
' reloaded QDInfoList, shredded into one DataTable.
Imports velvatix.BO.SQLBuilder
Imports velvatix.Helper
Imports CYTERIA.BO

Partial Public Class QDUI
    Inherits UIGenPart

    ''' <summary>
    ''' Declared WithEvents so that _currentQD_PropertyChanged can react when AnalQ0 changes while
    ''' output fields are already selected.
    ''' </summary>
    Private WithEvents _currentQD As QD

    ''' <summary>
    ''' The cache is invalidated first so the report reflects current data, and the result is a list
    ''' holding exactly one table.
    ''' </summary>
    Protected Overrides Function GetMyReportDataset() As System.Collections.Generic.List(Of System.Data.DataTable)
        QDInfoList.InvalidateCache()
        Dim lst = QDInfoList.GetQDInfoList.ToList

        Dim tbls As New List(Of DataTable)
        ' ObjectShredder turns the QDinfo objects into DataTable rows, with OverwriteChanges as
        ' the load option.
        tbls.Add(New ObjectShredder(Of QDinfo)().Shred(lst, Nothing, LoadOption.OverwriteChanges))
        Return tbls
    End Function

    Protected Overrides Sub TransferIn()

        Try
            ' The dialog gets the key column name "QDID", a blank template and a localized prompt,
            ' and any failure is passed to SendMsg.
            Using dlg As New TIDL(Of QD)("QDID", QD.BlankQD(""), SatResourceProxy.ResStr("TransferIn_Prompt"))
                dlg.ShowDialog()
            End Using
        Catch ex As Exception
            Me.SendMsg(ex)
        End Try
    End Sub

    Private Sub DecorateText()
        ' Only the owner may change sharing or edit the table code; every other user sees both
        ' locked.
        If _QD.Owner = velvatix.Helper.Context.velvatixContext.CurrentUserCode Then
            ShareCheckBox.Enabled = True
            AnalQ0TextBox.ReadOnly = False
        Else
            ShareCheckBox.Enabled = False
            AnalQ0TextBox.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Validated fires after focus leaves the box, so the tree is rebuilt before the ad hoc
    ''' parameters are inserted.
    ''' </summary>
    Private Sub AnalQ0TextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnalQ0TextBox.Validated
        Loadtree()
        _QD.InsertAdhocParameters()
    End Sub
    Private Sub AdhocSQLText(ByVal sender As Object, ByVal e As System.EventArgs) Handles sqlText.Validated
        Loadtree()
        _QD.InsertAdhocParameters()
    End Sub
    ''' <summary>
    ''' Despite its name, this handles CurrentChanged. It refreshes the tree, then the owner-based
    ''' locking, then the output decoration, in that order.
    ''' </summary>
    Private Sub QDBindingSource_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles QDBindingSource.CurrentChanged

        Loadtree()
        DecorateText()
        DecorateOuput()

    End Sub
    Private Sub Loadtree()
        ' An empty or blank code clears the tree so fields from an earlier table do not linger.
        If String.IsNullOrEmpty(AnalQ0TextBox.Text.Trim) Then
            TreeView1.Nodes.Clear()
            Return
        End If
        Dim code = AnalQ0TextBox.Text.Trim
        Dim ti As TableInfo = Nothing
        ' Only a code found in TableInfoList triggers a load; an unknown code leaves the existing
        ' nodes in place.
        If TableInfoList.ContainsCode(code, ti) Then
            Try
                TreeViewLoader.doLoad(Me.TreeView1, AnalQ0TextBox.Text.Trim)
            Catch ex As Exception
                Me.SendMsg(ex)
            End Try

        End If
    End Sub
    ''' <summary>
    ''' This handles CellDoubleClick and is also called from FiltersGrid_KeyDown with Nothing
    ''' arguments, which works because the body reads only FiltersGrid.CurrentRow.
    ''' </summary>
    Private Sub FiltersGrid_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FiltersGrid.CellDoubleClick
        Dim keyname As String = String.Empty
        Dim f As Field
        Try
            If FiltersGrid.CurrentRow Is Nothing Then
                Exit Sub
            End If
            f = CType(FiltersGrid.CurrentRow.DataBoundItem, Field)
            If f Is Nothing Then
                Exit Sub
            End If
            Dim ft As String = f.FType
            ' The field type picks the selector: SD and SDN get a date range, SP and SPN get the
            ' "Period" selector, and anything else is keyed by the field's own code. keyname stays
            ' empty in every branch.
            Select Case ft
                Case "SD", "SDN"
                    RangeSelectorDate.SelectValue(f.FilterFrom, f.FilterTo, keyname, f.FilterFrom)
                Case "SP", "SPN"
                    RangeSelector.SelectValueByKey("Period", f.FilterFrom, f.FilterTo, "", "")
                Case Else
                    RangeSelector.SelectValueByKey(f.MyCode, f.FilterFrom, f.FilterTo, keyname, f.FilterFrom)
            End Select

            ' Rebinding without a metadata change redraws the grid from the bound fields, so
            ' changed filter values show.
            FiltersBindingSource.ResetBindings(False)

        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub
    Private Sub FiltersGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FiltersGrid.KeyDown
        ' Shift+F5 opens the same selector as a double-click on the current row.
        If (e.KeyCode = Keys.F5 AndAlso e.Shift) Then
            Me.FiltersGrid_CellContentDoubleClick(Nothing, Nothing)
        End If
    End Sub
    Private Sub _currentQD_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Handles _currentQD.PropertyChanged
        ' Changing AnalQ0 while outputs are selected asks whether to clear them; any answer other
        ' than OK keeps them.
        If e.PropertyName = "AnalQ0" Then
            If (Me._currentQD.Selected.Count > 0) Then
                Dim r = ConfirmDialog.Confirm(SatResourceProxy.ResStr("ClearSelectedOutput"))
                If r = System.Windows.Forms.DialogResult.OK Then
                    Me._currentQD.Selected.Clear()
                End If
            End If
        End If
    End Sub
    Private Sub btnUDOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUDOutput.Click
        Dim fld As Field = Nothing
        Try
            ' If the build fails, fld stays Nothing, so the guard below adds nothing.
            fld = ExpressionBuilder.Build(_QD.AnalQ0, _QD.Selected)
        Catch ex As Exception
        End Try
        If fld Is Nothing Then
            Return
        End If
        _QD.Selected.AddField(fld)

    End Sub
    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        Dim objNode = e.Item
        If objNode Is Nothing Then
            Return
        End If
        ' Nodes whose Field has FType "S" can be neither dragged nor added; for every other node,
        ' the Field in Tag becomes the drag payload.
        Dim ft As String = CType(objNode.Tag, Field).FType
        If ft = "S" Then
            Return
        End If

        ' The payload is the Field object itself, which both drop handlers read back with
        ' GetType(Field).
        TreeView1.DoDragDrop(objNode.Tag, DragDropEffects.Copy Or DragDropEffects.Move)


    End Sub
    Private Sub TreeView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDoubleClick
        Dim objNode As TreeNode = TreeView1.GetNodeAt(e.X, e.Y)
        If objNode Is Nothing Then
            Return
        End If

        Dim ft As String = CType(objNode.Tag, Field).FType

        If ft = "S" Then
            Return
        End If

        ' A double-click goes through AddSelectedField, whereas a drop on the output grid calls
        ' Selected.AddField.
        _QD.AddSelectedField(objNode.Tag)
    End Sub

    ''' <summary>
    ''' Hovering selects the node, so the highlight follows the mouse.
    ''' </summary>
    Private Sub TreeView1_NodeMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseHoverEventArgs) Handles TreeView1.NodeMouseHover
        Me.TreeView1.SelectedNode = e.Node
    End Sub
    Private Sub OutputGrid_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles OutputGrid.DragDrop
        ' The dropped Field is added as is, while a drop on the filters grid adds the result of
        ' CloneFilter instead.
        _QD.Selected.AddField(CType(e.Data.GetData(GetType(Field)), Field))
    End Sub

    Private Sub OutputGrid_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles OutputGrid.DragEnter
        ' Only drags carrying a Field are accepted.
        If e.Data.GetDataPresent(GetType(Field)) Then
            e.Effect = DragDropEffects.All
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub
    Private Sub OutputGrid_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles OutputGrid.DragOver
    End Sub
    Private Sub OutputGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles OutputGrid.CellDoubleClick

        Try
            ' While the grid is read-only, double-clicking edits nothing.
            If OutputGrid.ReadOnly Then
                Return
            End If
            Dim f, s As Field
            f = CType(OutputGrid.Rows(e.RowIndex).DataBoundItem, Field)
            ' An expression field is rebuilt and swapped in at the same row; if the build returns
            ' Nothing, the original stays. Any other field has its substring start, length and
            ' description edited in place through SubFieldDialog.
            If f.isExpression Then
                s = ExpressionBuilder.Build(f, _QD.AnalQ0, _QD.Selected)
                If s IsNot Nothing Then
                    _QD.Selected.RemoveAt(e.RowIndex)
                    _QD.Selected.Insert(e.RowIndex, s)
                End If
            Else
                Dim start As Integer = f.SubFieldStart
                Dim ln As Integer = f.SubFieldLen
                Dim desc As String = f.Description

                Dim dlg As New SubFieldDialog(start, ln, desc)
                If (dlg.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                    f.SubFieldLen = dlg._len
                    f.SubFieldStart = dlg._start
                    f.DecorateDescriptn(dlg._description)
                End If
            End If


        Catch ex As Exception
            TextLogger.Log(ex)
        End Try


    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        If OutputGrid.CurrentRow Is Nothing Then
            Return
        End If

        If OutputGrid.CurrentRow.Index = 0 Then
            Return
        End If
        Dim f As Field = CType(OutputGrid.CurrentRow.DataBoundItem, Field)
        Dim i As Integer = OutputGrid.CurrentRow.Index
        If f Is Nothing Then
            Return
        End If

        ' Removing at i and inserting at i - 1 swaps neighbours: with [A,B,C] and i = 2, the list
        ' becomes [A,C,B].
        _QD.Selected.RemoveAt(i)
        _QD.Selected.InsertFieldAt(i - 1, f)


        ' Both the grid row and the binding position are moved so the current row follows the
        ' moved field.
        Me.OutputGrid.Rows(i - 1).Selected = True
        Me.SelectedBindingSource.Position = i - 1

    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        If OutputGrid.CurrentRow Is Nothing Then
            Return
        End If

        ' The last row cannot move down, which also keeps i + 1 inside the grid.
        If OutputGrid.CurrentRow.Index = OutputGrid.Rows.Count - 1 Then
            Return
        End If

        Dim f As Field = CType(OutputGrid.CurrentRow.DataBoundItem, Field)
        Dim i As Integer = OutputGrid.CurrentRow.Index
        If f Is Nothing Then
            Return
        End If

        _QD.Selected.RemoveAt(i)
        ' After removal, inserting at i + 1 places the field after its old successor: with [A,B,C]
        ' and i = 0, removal leaves [B,C] and the insert gives [B,A,C].
        _QD.Selected.InsertFieldAt(i + 1, f)


        Me.OutputGrid.Rows(i + 1).Selected = True

        Me.SelectedBindingSource.Position = i + 1
    End Sub


    Private Sub Filters_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FiltersGrid.DragEnter
        If e.Data.GetDataPresent(GetType(Field)) Then
            e.Effect = DragDropEffects.All
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    Private Sub Filters_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FiltersGrid.DragDrop
        Dim f = CType(e.Data.GetData(GetType(Field)), Field)
        ' The filter list receives what CloneFilter returns, not the dropped Field itself.
        _QD.Filters.AddField(f.CloneFilter)
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        ' The browser shows the chosen file through its Url, while HeaderText stores the raw text
        ' read from that same file.
        HeaderHTML.Select()
        Dim dlg As New OpenFileDialog()
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            HeaderHTML.Url = New Uri(dlg.FileName)
            _QD.HeaderText = System.IO.File.ReadAllText(dlg.FileName)
        End If

    End Sub

    Private Sub btnOpenF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenF.Click
        FooterHTML.Select()
        Dim dlg As New OpenFileDialog()
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' This mirrors the header open, targeting FooterHTML and FooterText.
            FooterHTML.Url = New Uri(dlg.FileName)
            _QD.FooterText = System.IO.File.ReadAllText(dlg.FileName)
        End If

    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        HeaderHTML.Select()
        ' After confirmation, only HeaderText is emptied; the browser's Url is left unchanged.
        Dim r = ConfirmDialog.Confirm(SatResourceProxy.ResStr("ClearHeader"))
        If r = System.Windows.Forms.DialogResult.OK Then
            _QD.HeaderText = String.Empty
        End If
    End Sub


    Private Sub btnClearF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearF.Click
        FooterHTML.Select()
        ' Same as the header clear, but for FooterText.
        Dim r = ConfirmDialog.Confirm(SatResourceProxy.ResStr("ClearFooter"))
        If r = System.Windows.Forms.DialogResult.OK Then
            _QD.FooterText = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Entering the tab reloads the tree, and errors are reported instead of thrown.
    ''' </summary>
    Private Sub tabQD_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabQD.Enter
        Try
            Loadtree()
        Catch ex As Exception
            Me.SendMsg(ex)
        End Try
    End Sub

    Private Sub FiltersGrid_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles FiltersGrid.DataError
        ' With this handler attached, binding errors in the filters grid go to SendMsg instead of
        ' the grid's default error dialog.
        Me.SendMsg(e.Exception)
    End Sub
End Class
