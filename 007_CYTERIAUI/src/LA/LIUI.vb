' Provides an edit form for a single BO.LA.LI business object and its read-only grid of lines,
' built on the command workflow of UIGenPart. The constructors always start from a blank object
' and then try to load one by the ID in the command arguments. The Load handler binds it, builds
' the grid and resets the UI. The base class drives the overridden hooks (NewBO, GetBO, DeleteBO,
' Copy, BOExists), each keyed on the trimmed text of LiCodeTextBox. Commit saves or executes
' depending on _state and WP.Tag, and invalidates the cached LIInfoList when data may have
' changed.
Imports Csla
Imports velvatix
Namespace LA
Public Class LIUI
    Inherits UIGenPart
    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "PP hạch toán"
        End Get
    End Property
    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return Helper.SatResourceProxy.ResImg("LI")
        End Get
    End Property
    ''' <summary>
    ''' Typed view over the base field _obj, so setting it replaces the object the base class works
    ''' on. Callers rebind with BindBO afterwards so the controls follow the new instance.
    ''' </summary>
    Private Property _LI() As BO.LA.LI
        Get
            Return DirectCast(_obj, BO.LA.LI)
        End Get
        Set(ByVal value As BO.LA.LI)
            _obj = value
        End Set
    End Property
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ErrorProvider1.RightToLeft = True
        _LI = BO.LA.LI.BlankLI()

    End Sub
    Public Sub New(ByVal Args As Helper.velvatixCmdArgs)
        InitializeComponent()
        ErrorProvider1.RightToLeft = True
        ' Starting blank keeps _LI non-null, so Load can bind it even when no ID is given or
        ' loading fails.
        _LI = BO.LA.LI.BlankLI()
        If Args Is Nothing Then
        Else
            If String.IsNullOrEmpty(Args.ID) Then
                Return
            End If

            Try
                ' If the lookup throws, a not-found message is shown and the blank object stays in
                ' place.
                _LI = BO.LA.LI.GetLI(Args.ID)
            Catch ex As Exception
                SendMsg(String.Format(Helper.SatResourceProxy.ResStr("NoSuchItem"), Helper.SatResourceProxy.ResStr("LI"), Args.ID))
            End Try

        End If


    End Sub

    Private Sub LIUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' BindBO runs first so the grid already has _LI.Lines as its source when LoadGridEx
        ' retrieves its structure.
        BindBO()
        LoadGridEx()
        UIReset()
    End Sub
    Private Sub CommitCommand() Handles MyBase.onCommandCommit
        ' WP.Tag holds the pending mode. Saving happens only in the DataAccept state, and Complete
        ' is reached only when SaveLI returns True.
        Dim mode As Object = WP.Tag
        If _state = State.DataAccept Then
            Dim b As Boolean = SaveLI()
            If b Then
                BO.LA.LIInfoList.InvalidateCache()
                Complete(mode)
            End If
        Else
            Execute(mode)

            ' Only these four modes invalidate the list cache; any other mode leaves the cached
            ' list as it is.
            If mode = "Create" OrElse mode = "Delete" OrElse mode = "Copy" OrElse mode = "Amend" Then
                BO.LA.LIInfoList.InvalidateCache()
            End If
        End If

    End Sub
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case "Select"

                    If GridEX1.CurrentRow IsNot Nothing AndAlso GridEX1.CurrentRow.DataRow IsNot Nothing Then
                        ' Does nothing when no row or data row is current. Otherwise the current
                        ' line is passed as text with the "LIL" command.
                        SendCmd("LIL", CType(GridEX1.CurrentRow.DataRow, BO.LA.LILineInfo).ToString())
                    End If
                Case "Refresh"
                    ' Both caches are cleared before rebinding so the next list fetch reloads
                    ' rather than reusing stale entries.
                    BO.LA.LILineInfoList.InvalidateCache()
                    BO.LA.LIInfoList.InvalidateCache()
                    BindBO()
                Case "Test"
                    If String.IsNullOrEmpty(_LI.LiCode) Then
                        SendMsg(Helper.SatResourceProxy.ResStr("For testing ,you need to select an interface line first"))
                        Exit Select
                    End If

                    Dim j As BO.LA.JI = BO.LA.JI.NewJI()
                    Dim FromNo, ToNo As String
                    ' Both bounds start empty, so an empty FromNo after the range selector means
                    ' no range was chosen and the test stops.
                    FromNo = String.Empty
                    ToNo = String.Empty
                    RangeSelector.SelectRangeFromInfoList(_LI.MyInterfaceableSource(), FromNo, ToNo, Helper.SatResourceProxy.ResStr("Select one or some movement(s) to test interface"), "")

                    If String.IsNullOrEmpty(FromNo) Then Exit Select
                    ' The journal returned by Test replaces the empty one created above. The
                    ' preview dialog opens only when it has entries.
                    j = _LI.Test(FromNo, ToNo)

                    If j.Count > 0 Then
                        Dim dlg As New ListSelector()
                        With dlg
                            .IconID = "JEUI"
                            .ListTitle = Helper.SatResourceProxy.ResStr("Generated Ledger Journal")
                            .LayoutCode = "JI_PREVIEW"
                            ._theList = j

                            .GridExCol_Layout = JQUI.GridExCol_JQ
                        End With
                        Using (dlg)
                            dlg.ShowDialog()
                        End Using


                    End If
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            ' Any exception from a command is reported as a message instead of escaping to the
            ' caller.
            SendMsg(ex)
        End Try
    End Sub
    Protected Overrides Function BOExists() As Boolean
        ' Every hook trims the code text, so codes differing only in surrounding spaces resolve to
        ' the same key.
        Return BO.LA.LI.Exists(Me.LiCodeTextBox.Text.Trim())
    End Function
    Protected Overrides Sub Copy()
        Try
            ' The clone takes the code now in the text box. UIAmend then puts the copy into amend
            ' mode before it is saved.
            Dim obj2 = _LI.CloneLI(LiCodeTextBox.Text.Trim())
            _LI = obj2
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
    Protected Overrides Function NewBO() As Boolean
        Dim result As Boolean = False
        Try
            ' On failure the method returns False and the previous _LI is kept.
            _LI = BO.LA.LI.NewLI(LiCodeTextBox.Text.Trim())
            result = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return result
    End Function
    Protected Overrides Function GetBO() As Boolean
        Dim result As Boolean = False
        Try
            _LI = BO.LA.LI.GetLI(LiCodeTextBox.Text.Trim())
            result = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return result
    End Function
    Protected Overrides Function DeleteBO() As Boolean
        Dim result As Boolean = False
        Try
            ' Only deletes the stored record by code; _LI itself is left unchanged.
            BO.LA.LI.DeleteLI(LiCodeTextBox.Text.Trim())
            result = True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return result
    End Function
    Private Function SaveLI() As Boolean
        Dim result As Boolean = False
        Try
            ' ApplyEdit closes the edit level before Save. Save returns the object to keep, so it
            ' must replace _LI and be rebound; on failure the old instance stays.
            _LI.ApplyEdit()
            _LI = _LI.Save()
            result = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return result
    End Function
    Private Sub LoadGridEx()
        Me.GridEX1.DataSource = _LI.Lines
        ' Columns are built from the line data before the saved layout is applied, then caption,
        ' theme and first-cell decoration are added and the grid is made read-only.
        Me.GridEX1.RetrieveStructure()
        Me.CmsGridEx1.cmnLoadLayout.PerformClick()

        GridExDecor.DecorateColumnCaption(Me.GridEX1, True)
        GridExDecor.SetKryptonThemes(Me.GridEX1)
        GridExDecor.SetFirstCurrentCell(Me.GridEX1)

        Me.GridEX1.GroupByBoxVisible = False
        ControlExtensions.SetToReadOnly(Me.GridEX1)
    End Sub
    Protected Overrides Sub BindBO()
        Me.LIBindingSource.DataSource = _LI
        Me.GridEX1.DataSource = _LI.Lines
    End Sub

    Protected Overrides Sub FocusFirstKey()
        LiCodeTextBox.Focus()
    End Sub
    Protected Overrides Sub FocusDataFields()
        LookUpTextBox.Focus()
    End Sub
    Protected Overrides Sub CancelEdit()
        _LI.CancelEdit()
    End Sub


    Protected Overrides Function GetMyReportDataset() As System.Collections.Generic.List(Of System.Data.DataTable)

        ' The cache is invalidated so the report reflects the latest saved data. The shredder
        ' turns the info list into one DataTable, so the returned list holds exactly one table.
        BO.LA.LIInfoList.InvalidateCache()
        Dim infoList = BO.LA.LIInfoList.GetLIInfoList().ToList()
        Dim shredder As New BO.ObjectShredder(Of BO.LA.LIInfo)()
        Dim list As New List(Of DataTable)
        list.Add(shredder.Shred(infoList, Nothing, System.Data.LoadOption.OverwriteChanges))
        Return list

    End Function

    Private Sub GridEX1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.DoubleClick
        RouteCommand("Select")
    End Sub

    Protected Overrides Sub TransferIn()
        Try
            ' The cache is cleared first so lists read after the transfer reload. The dialog is
            ' keyed on the "LiCode" property and uses a blank object as its template.
            BO.LA.LIInfoList.InvalidateCache()
            Using dlg As New TIDL(Of BO.LA.LI)("LiCode", _
                                 BO.LA.LI.BlankLI, _
                                  Helper.SatResourceProxy.ResStr("TransferIn_Prompt"))

            dlg.ShowDialog()
            End Using


        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
    Protected Overrides Sub UIAmend()
        MyBase.UIAmend()
        ' The grid is set read-only again after the base amend step, so lines stay uneditable
        ' while amending.
        ControlExtensions.SetToReadOnly(Me.GridEX1)
    End Sub
End Class
End Namespace
