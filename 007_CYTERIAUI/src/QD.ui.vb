' The form edits one object held in _QD, exposing it and its Filters and Selected lists through
' three binding sources plus two HTML viewers bound to its header and footer text. Commands from
' the base class arrive in RouteCommand, which handles import, export, delete permission, extract,
' Excel, report and template opening itself and passes the rest to the base. Commits go through
' CommitCommand, which saves only for the owner and otherwise lets the base execute the command.
' Every method that replaces _QD (NewBO, GetBO, Copy, SaveQD) calls BindBO afterwards, because
' assigning the property alone leaves the grids on the old lists.
Imports System.Windows.Forms
Imports velvatix.BO
Imports velvatix.Helper
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class QDUI
    Inherits UIGenPart

    ''' <summary>
    ''' The setter writes both _obj and _currentQD, so code reading either field sees the same
    ''' instance; it does not rebind anything.
    ''' </summary>
    Private Property _QD() As SQLBuilder.QD
        Get
            Return _obj
        End Get
        Set(ByVal Value As SQLBuilder.QD)
            _obj = Value
            _currentQD = Value
        End Set
    End Property

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return SatResourceProxy.ResStr("QD")
        End Get
    End Property

    Public Sub New()

        ' A blank object is assigned before the controls exist so _obj is never Nothing; the
        ' binding sources get their data only later, when Load calls BindBO.
        _QD = SQLBuilder.QD.BlankQD("")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' OnPropertyChanged updates the DocumentText binding as soon as HeaderText changes, so the
        ' header viewer re-renders without waiting for validation; the footer below works the same
        ' way.
        HeaderHTML.DataBindings.Add(New Binding("DocumentText", QDBindingSource, "HeaderText", True, DataSourceUpdateMode.OnPropertyChanged))

        FooterHTML.DataBindings.Add(New Binding("DocumentText", QDBindingSource, "FooterText", True, DataSourceUpdateMode.OnPropertyChanged))

        ' Add any initialization after the InitializeComponent() call.
        Me.SecurityKey = _QD.GetType.ToString

    End Sub

#Region " Controls Methods "

    Private Sub QDUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Order matters: BindBO fills the grids, UIReset hides the editing buttons, and
        ' DecorateOuput runs last because it reads each output row's bound item.
        BindBO()
        DecorateText()
        UIReset()
        ' The SQL tab shows only when the shared CanWriteSQL flag allows it, while the
        ' additional-info tab is always hidden.
        If Not SQLBuilder.QD.CanWriteSQL Then
            tabSQLQuery.Visible = False
        End If
        tabAddInfo.Visible = False
        btnUp.Image = SatResourceProxy.ResImg("Up")
        btnUp.Text = ""
        btnDown.Image = SatResourceProxy.ResImg("Down")
        btnDown.Text = ""
        DecorateOuput()
    End Sub

    ''' <summary>
    ''' Colours output rows by field kind. The expression test comes first, so an expression field
    ''' gets only the highlight background even if it also has a substring. A field with
    ''' SubFieldStart 3, SubFieldLen 2 and an empty Agregate gets red text; the same field with
    ''' Agregate "SUM" stays plain.
    ''' </summary>
    Private Sub DecorateOuput()
        Dim r As DataGridViewRow
        For Each r In OutputGrid.Rows
            Dim field As SQLBuilder.Field = r.DataBoundItem
            If field.isExpression Then
                Dim i As Integer
                For i = 0 To r.Cells.Count - 1
                    r.Cells(i).Style.BackColor = KryptonManager.CurrentGlobalPalette.ColorTable.ButtonSelectedHighlight
                Next
            ElseIf field.SubFieldLen > 0 AndAlso field.SubFieldStart > 0 AndAlso field.Agregate = String.Empty Then
                'Add special decoration for field with sub string.
                Dim i As Integer
                For i = 0 To r.Cells.Count - 1
                    r.Cells(i).Style.ForeColor = Drawing.Color.Red
                Next
            End If
        Next
        OutputGrid.Refresh()
        ' The second column is set read-only each time the grid is decorated.
        OutputGrid.Columns(1).ReadOnly = True
    End Sub

    ''' <summary>
    ''' The five editing buttons stay hidden until the Amend or Create branch of RouteCommand shows
    ''' them.
    ''' </summary>
    Protected Overrides Sub UIReset()
        MyBase.UIReset()
        btnOpenF.Visible = False
        btnOpen.Visible = False
        btnClear.Visible = False
        btnClearF.Visible = False
        btnUDOutput.Visible = False
    End Sub

    Protected Overrides Sub UIAmend()
        MyBase.UIAmend()
        ' In amend mode both description fields are locked after the base has set up the controls.
        txtDescription.ReadOnly = True
        Description.ReadOnly = True
    End Sub

    Private Sub CommitCommand() Handles MyBase.onCommandCommit
        ' WP.Tag holds the pending command string, read before any branch can clear it.
        Dim cmd As Object = WP.Tag
        If Me._state = State.DataAccept Then
            ' Only the owner may save, using an exact untrimmed comparison. Unlike Delete, the VELVATIX
            ' user gets no exemption here.
            If Not _QD.Owner = Context.velvatixContext.CurrentUserCode Then
                SendMsg(SatResourceProxy.ResStr("EditorMustBeOwner"))
                WP.Tag = String.Empty
                If Not Me.DesignMode Then
                    ResetControl(WP)
                    Me.ToolStrip1.Enabled = True
                    actTextBox.Focus()
                    actTextBox.SelectAll()
                    _state = State.Ready
                End If
                Exit Sub
            End If
            ' If the save fails, SaveQD has already reported the error; the state and the visible
            ' buttons are left as they were so the user can retry.
            If SaveQD() Then
                Complete(cmd)
                btnOpenF.Visible = False
                btnOpen.Visible = False
                btnClear.Visible = False
                btnClearF.Visible = False
                btnUDOutput.Visible = False
            End If
        Else
            Execute(cmd)
            'call inherited code
            If cmd = "Create" OrElse cmd = "Delete" OrElse cmd = "Copy" Then
                ' These three commands change which ids exist, so the cached info list is dropped
                ' and later lookups such as ContainsCode reload it.
                SQLBuilder.QDInfoList.InvalidateCache()
            End If
        End If
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        ' Any exception from any branch is reported through SendMsg, and the cursor is reset
        ' afterwards.
        Try
            Select Case cmd
                Case "Design"
                    If Not _QD Is Nothing Then
                        ' The template path is derived from the normalized id, and the file exists
                        ' only after a report has been run for that id.
                        Dim tableLcFile As String = CYTERIA.BO.FlexelReporter.NormalizeTableName(_QD.QdId)
                        tableLcFile = CYTERIA.BO.FlexelReporter.GetTemplateName(tableLcFile)
                        If My.Computer.FileSystem.FileExists(tableLcFile) Then
                            Process.Start(tableLcFile)
                            SendMsg(SatResourceProxy.ResStr("Openning local copy of the report template"))
                        Else
                            ConfirmDialog.Confirm(SatResourceProxy.ResStr("No local template found. Please run report first"))
                        End If
                    End If
                Case "TransferIn"
                    Dim result As String = String.Empty
                    ' The cache is dropped first so the ownership lookups below see the current
                    ' list.
                    SQLBuilder.QDInfoList.InvalidateCache()
                    Dim importFileName As String = FileName.AskImportFileName("Lanletec Query Definition File", "*.xml", "Select the file you want to import from", "")
                    If String.IsNullOrEmpty(importFileName) Then Exit Select
                    ' Each imported object is handled on its own. A failure is dumped into result
                    ' and the loop moves on, so the final message lists one outcome line per
                    ' object.
                    Dim qdList As List(Of SQLBuilder.QD) = SQLBuilder.QD.NewQDs(importFileName)
                    For Each QD As SQLBuilder.QD In qdList
                        Dim replaced As SQLBuilder.QD = Nothing
                        Try
                            Dim info As SQLBuilder.QDinfo = Nothing
                            ' There are four outcomes: the id is visible and owned by someone
                            ' else, so it is skipped; it is visible and owned by the current user
                            ' (trimmed compare), so it is replaced; it is not visible but Exists
                            ' finds it, so it is skipped; otherwise it is new.
                            If SQLBuilder.QDInfoList.ContainsCode(QD.QdId, info) Then
                                'QD of this name exist
                                If Not info.Owner = Context.velvatixContext.CurrentUserCode.Trim Then
                                    'QD belong to someone else
                                    result &= String.Format("Query {0} exists and belong to {1}", info.QdId, info.Owner) & Environment.NewLine
                                    Continue For
                                Else
                                    ' The old definition is deleted before the new one is saved.
                                    ' If the save then fails, the copy kept here is stored back.
                                    replaced = SQLBuilder.QD.GetQD(info.QdId)
                                    SQLBuilder.QD.DeleteQD(info.QdId)
                                End If
                            ElseIf SQLBuilder.QD.Exists(QD.QdId) Then
                                'QD is invisible for this user
                                result &= String.Format("Query {0} exists and invisible for {1}", _
                                                        QD.QdId, Context.velvatixContext.CurrentUserCode) & Environment.NewLine
                                Continue For
                            End If
                            QD.ApplyEdit()
                            QD.Save()
                            result &= String.Format("Query {0} has been imported", QD.QdId) & Environment.NewLine
                        Catch ex As Exception
                            ex.Dump(result)
                            ' The kept copy is cloned under its own id so that a new savable
                            ' object can be stored again.
                            If Not replaced Is Nothing Then replaced.CloneQD(replaced.QdId).Save()
                        End Try
                    Next
                    SendMsg(result)
                Case "TransferOut"
                    Dim return_value As List(Of Object) = DiscretSelector.SelectList(velvatix.BO.SQLBuilder.QDInfoList.GetQDInfoList, SatResourceProxy.ResStr("Select Query Layout to transfer out"))
                    ' Cancelling or choosing nothing stops before the file prompt; the chosen
                    ' items are then reduced to their codes.
                    If (return_value Is Nothing OrElse return_value.Count = 0) Then Exit Select
                    Dim exportFileName As String = FileName.AskSaveAsFileName("Lanletec Query Definition File", "*.xml", "Select / enter the file name to save data into", "")
                    If String.IsNullOrEmpty(exportFileName) Then Exit Select
                    Dim QDs As New List(Of String)
                    For Each item As Object In return_value
                        QDs.Add(DirectCast(item, SQLBuilder.QDinfo).Code)
                    Next
                    velvatix.BO.SQLBuilder.QDInfoList.TransferOut(QDs, exportFileName)
                    SendMsg(String.Format(SatResourceProxy.ResStr("ResultTransferOut"), QDs.Count, exportFileName))
                Case "Delete"
                    'check permission
                    If String.IsNullOrEmpty(QDID.Text) Then Exit Select
                    ' A trimmed owner match or the VELVATIX user is required. A blank id does nothing.
                    If OwnerTextBox.Text.Trim <> Context.velvatixContext.CurrentUserCode AndAlso Context.velvatixContext.CurrentUserCode <> "VELVATIX" Then
                        SendMsg(SatResourceProxy.ResStr("Only the Owner or Super User can delete Query"))
                        Exit Select
                    End If
                    MyBase.RouteCommand(cmd)
                Case "Amend", "Create"
                    ' The editing buttons are shown before the base switches the form into edit
                    ' mode.
                    btnOpen.Visible = True
                    btnOpenF.Visible = True
                    btnClear.Visible = True
                    btnClearF.Visible = True
                    btnUDOutput.Visible = True
                    MyBase.RouteCommand(cmd)
                Case "Extract"
                    Cursor = Cursors.WaitCursor
                    btnUDOutput.Visible = False
                    ' An invalid object stops with a message; Exit Sub skips the final cursor
                    ' reset, so the cursor is reset here first.
                    If Not _QD.IsValid Then
                        Cursor = Cursors.Arrow
                        SendMsg(SatResourceProxy.ResStr("_QD_NOT_VALID_TO_EXTRACT"))
                        Exit Sub
                    Else
                        Cursor = Cursors.Arrow
                    End If
                    ' The object passed on is the one GetQD returns for the same id, not the
                    ' instance being edited on screen.
                    SendCmd("QDEX", SQLBuilder.QD.GetQD(_QD.QdId))
                Case "Excel"
                    Cursor = Cursors.WaitCursor
                    CYTERIA.BO.FlexelReporter.CreateReport(_QD, Nothing)
                    ' CreateReport writes the file first; Process.Start then opens it through the
                    ' shell's file association.
                    Process.Start(CYTERIA.BO.FlexelReporter.GetReportFileName(_QD.QdId))
                    SendMsg(SatResourceProxy.ResStr("Journal data has been report to the Excel file {0}.xls. Openning {0}.xls ..."), _QD.QdId)
                    Cursor = Cursors.Arrow
                Case "Print", "Report"
                    Cursor = Cursors.WaitCursor
                    ' Print and Report both pass the current instance on under the same command
                    ' name.
                    SendCmd("DGUI", _QD)
                    Cursor = Cursors.Arrow
                Case Else
                    ' Any other command hides the editing buttons before the base handles it.
                    btnOpenF.Visible = False
                    btnOpen.Visible = False
                    btnClear.Visible = False
                    btnClearF.Visible = False
                    btnUDOutput.Visible = False
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Cursor = Cursors.Arrow
    End Sub

    Protected Overrides Function BOExists() As Boolean
        ' The base class calls this with the trimmed id to decide whether the key already exists.
        Return SQLBuilder.QD.Exists(QdIdTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()
        Try
            ' The copy takes the trimmed, upper-cased id, so " sales1 " becomes "SALES1". NewBO
            ' and GetBO trim the id but do not change its case.
            Dim aQD As SQLBuilder.QD = _QD.CloneQD(QdIdTextBox.Text.Trim.ToUpper)
            _QD = aQD
            BindBO()
            ' After rebinding, the form goes straight to amend mode on the copy.
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Dim valid As Boolean = False
        Try
            ' valid becomes True only when NewQD returns without throwing; errors are reported
            ' rather than raised to the base.
            _QD = SQLBuilder.QD.NewQD(QdIdTextBox.Text.Trim)
            valid = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return valid
    End Function

    Protected Overrides Function GetBO() As Boolean
        Dim valid As Boolean = False
        Try
            _QD = SQLBuilder.QD.GetQD(QdIdTextBox.Text.Trim)
            valid = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return valid
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Dim valid As Boolean = False
        Try
            ' Deleting does not replace or rebind _QD, so the form still shows the deleted object
            ' until the base resets it.
            SQLBuilder.QD.DeleteQD(QdIdTextBox.Text.Trim)
            valid = True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return valid
    End Function

    Private Function SaveQD() As Boolean
        Dim valid As Boolean = False
        Try
            ' Save returns the stored object, which replaces the edited one and has to be bound
            ' again.
            _QD = _QD.Save()
            valid = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return valid
    End Function

    Protected Overrides Sub BindBO()
        ' All three sources must be rebound whenever _QD is replaced, or the filter and output
        ' grids keep showing the old query's lists. The lists go first: the query's own source
        ' raises CurrentChanged, whose handler reads the output grid's rows as fields.
        FiltersBindingSource.DataSource = _QD.Filters
        SelectedBindingSource.DataSource = _QD.Selected
        QDBindingSource.DataSource = _QD
    End Sub

    Protected Overrides Sub FocusFirstKey()
        ' The base uses FocusFirstKey for the key field and FocusDataFields for the first data
        ' field.
        QdIdTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        DescriptnTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        ' Pending edits are undone on the object itself; the bindings then show its restored
        ' values.
        _QD.CancelEdit()
    End Sub

#End Region

End Class
