' Edits the detail lines of one object held in _m. Lines are shown through MlinesBindingSource,
' and commands reach RouteCommand from the action bar, from short codes and from F7. The
' constructor chooses the object: one loaded from a numeric ID, one passed in, or a new one. Load
' then binds its lines and sets up the controls. RouteCommand saves each command name in btnOK.Tag
' before acting on it. CommitEntry reads that tag back when OK is clicked, when OK gets focus, or
' when F7 is pressed. It finishes the pending Create, Amend, Copy or Delete, then calls ApplyEdit
' and RefreshUIPart.
#Region "Imports references"

Imports System.Windows.Forms
Imports velvatix
Imports velvatix.UI
Imports velvatix.Helper
Imports CYTERIA.BO
Imports System.Text.RegularExpressions
Imports CYTERIA.BO.PI

#End Region

Namespace PI
Partial Public Class MEUI
    Inherits velvatix.UI.UIPart

#Region "Properties"

    ''' <summary>
    ''' Each entry pairs a short command code with a command name handled by RouteCommand or its
    ''' base, for example "TO" with "TransferOut" and "B" with "Previous".
    ''' </summary>
    Private shortCmdMap As XElement = _
            <maps partID="MEUI">
                <map shortCmd="C" barCmd="Create"/>
                <map shortCmd="CS" barCmd="CreateSuppress"/>
                <map shortCmd="A" barCmd="Amend"/>
                <map shortCmd="D" barCmd="Delete"/>
                <map shortCmd="V" barCmd="Query"/>
                <map shortCmd="F" barCmd="First"/>
                <map shortCmd="N" barCmd="Next"/>
                <map shortCmd="B" barCmd="Previous"/>
                <map shortCmd="L" barCmd="Last"/>
                <map shortCmd="H" barCmd="Hold"/>
                <map shortCmd="P" barCmd="Post"/>
                <map shortCmd="R" barCmd="Print"/>
                <map shortCmd="EX" barCmd="Explode"/>
                <map shortCmd="DO" barCmd="Document"/>
                <map shortCmd="TO" barCmd="TransferOut"/>
                <map shortCmd="X" barCmd="Exit"/>
            </maps>

    ''' <summary>
    ''' One layout code is shared by the Explode preview and the View/Query list, so both dialogs
    ''' show their lines with the same column layout.
    ''' </summary>
    Private Const STR_ME_PREVIEW As String = "ME_PREVIEW"
    ''' <summary>
    ''' Starts as BlankM so the field is never Nothing before the constructor runs; every
    ''' constructor branch then replaces it.
    ''' </summary>
    Private _m As M = M.BlankM

#End Region

#Region "CSLA data binding"

    Public Sub New(ByVal Args As velvatixCmdArgs)
        MyBase.New()
        ' The security key is the full type name of M.
        SecurityKey = GetType(M).ToString

        'This call is required by the Component Designer.
        InitializeComponent()
        If Args Is Nothing Then
            _m = M.NewSystemM()
        Else
            Dim id As Integer
            ' An ID is used only if it contains a run of digits. The first run is extracted, so
            ' "ME-0042/1" gives "0042", which becomes 42. CInt throws OverflowException when the
            ' digits exceed the Integer range, and the constructor does not catch it.
            If Not String.IsNullOrEmpty(Args.ID) AndAlso Args.ID.MatchesRegExp("[0-9]+", False) Then
                id = CInt(Regex.Match(Args.ID, "[0-9]+").Value)
                _m = M.GetHoldMovement(id)
            ElseIf Args.BO IsNot Nothing AndAlso TypeOf Args.BO Is M Then
                _m = CType(Args.BO, M)
            Else
                ' An argument object with neither a usable ID nor an M object falls back to a new
                ' object, just as when no arguments are given.
                _m = M.NewSystemM()
            End If
        End If

    End Sub

    Private Sub MEUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Skipped in the designer so that no data access or binding runs there.
        If Me.DesignMode Then Return
        UIGenPart.ResetControl(readonly1)
        ' Every AddNew, RemoveCurrent and navigation call acts on _m.Mlines through this source.
        ' Whenever _m is replaced, as Explode does, the source has to be bound again.
        MlinesBindingSource.DataSource = _m.Mlines
        MDLink.Values.Text = _m.MvmntTypeInfo.Description
        DecorateTextBoxes()
        DecorateCostBoxes()
        DecorateMBoxes()
        DecorateActionBar()

        With Me
            .btnFirst.Visible = True
            .btnPrevious.Visible = True
            .btnNext.Visible = True
            .btnLast.Visible = True
            .btnQuery.Visible = True
            .btnNavPosition.Visible = True
        End With

        Me.btnNavPosition.Text = SatResourceProxy.ResStr("Movement Line")
        Me.lnkDocumentLink.Values.Image = SatResourceProxy.ResImg("miniFile")


        ' Called only after binding and control decoration are done.
        UIReset()
    End Sub

    ''' <summary>
    ''' Bar commands go straight to RouteCommand.
    ''' </summary>
    Private Sub ActionBar1_BarCommand(ByVal command As String) Handles ActionBar1.BarCommand
        RouteCommand(command)
    End Sub

    ''' <summary>
    ''' Short codes go through SendCmd rather than straight to RouteCommand, so they take the
    ''' inherited command path.
    ''' </summary>
    Private Sub ActionBar1_ActionBoxCommandCommand(ByVal shortCmd As String) Handles ActionBar1.ActionBoxCommand
        SendCmd(shortCmd)
    End Sub

    Public Overrides Sub KeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' F7 acts like OK. It commits whatever command is currently stored in btnOK.Tag.
        If e.KeyCode = Keys.F7 Then
            CommitEntry(Nothing, Nothing)
        Else
            MyBase.KeyDownHandler(sender, e)
        End If
    End Sub

    Private Sub FlexcelOuput(ByVal cmd As String, Optional ByVal ref As String = "")
        ' Layout choice: the movement type's DocFormat comes first. When that is empty, the user
        ' picks from the "ML" layouts, and cancelling that dialog stops the preview with a
        ' message.
        Dim rd As String = _m.MvmntTypeInfo.DocFormat
        Dim lst As RDInfoList = RDInfoList.GetRDInfoList_ByLayoutType("ML")

        If String.IsNullOrEmpty(rd) Then
            rd = ValueSelector.SelectValue(lst, SatResourceProxy.ResStr("Movement doesn't have a default layout. Please select one layout below"), "")
        End If
        If String.IsNullOrEmpty(rd) Then
            SendMsg(SatResourceProxy.ResStr("Cancel preview report"))
            Return
        End If

        ' The wait cursor is not reset here; RouteCommand restores the arrow cursor after this
        ' method returns.
        Me.Cursor = Cursors.WaitCursor
        Dim reportData As List(Of Data.DataTable)
        ' A non-empty ref loads data by reference. Otherwise a clone of _m is passed, so building
        ' the report works on a copy rather than the object under edit. RouteCommand always passes
        ' an empty ref.
        If Not String.IsNullOrEmpty(ref) Then
            reportData = DataSetFactory.GetMQDataset(ref, "")
        Else
            reportData = DataSetFactory.GetMQDataset(_m.Clone)
        End If

        ' Report and Print hand the layout code and the data to the "DGUI" part. Excel writes a
        ' file and opens it. Any other cmd value loads the data and then does nothing with it.
        If cmd = "Report" OrElse cmd = "Print" Then
            Dim p As New RD_ParamsBag()
            p.RdCode = rd
            p.Data = reportData
            Me.SendCmd("DGUI", p)
        ElseIf cmd = "Excel" Then
            FlexelReporter.CreateReport(reportData, rd)
            ' Using only disposes the Process handle; the started program keeps running.
            ' Process.Start can return Nothing, and Using accepts that.
            Using proc As Process = Process.Start(FlexelReporter.GetReportFileName(rd))
            End Using
            SendMsg(SatResourceProxy.ResStr("Movement data has been report to the Excel file {0}.xls. Openning {0}.xls ..."), rd)
        End If
    End Sub

    ''' <summary>
    ''' Lệnh điều khiển điển hình là lệnh liên quan đến việc nhảy dòng, tách giá trước lệnh save
    ''' </summary>
    ''' <param name="cmd" type="string">
    ''' <para>
    ''' Tên lệnh cần thực thi
    ''' </para>
    ''' </param>
    ''' <returns>
    ''' <para>
    ''' Không có giá trị trả về
    ''' </para>
    ''' </returns>
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        ' The tag is stored before any branch runs so that CommitEntry knows what OK confirms. Any
        ' exception from a branch is shown through SendMsg instead of propagating.
        Try
            btnOK.Tag = cmd
            Select Case cmd
                Case "Exit", "Close"
                    ' CancelEdit drops uncommitted field changes on the current line before
                    ' closing or resetting.
                    MlinesBindingSource.CancelEdit()
                    Me.Close()

                Case "Escape"
                    MlinesBindingSource.CancelEdit()
                    UIReset()

                Case "Create"
                    'Them dong chi tiet:
                    If Not _m.IsValid Then
                        Throw New Exception(String.Format(SatResourceProxy.ResStr("FINISHMOVLINE"), cmd))
                    End If
                    Dim newLine As MLine = CType(MlinesBindingSource.AddNew(), MLine)
                    ' Mono's AddNew stays on the current line (.NET's moves to the new one).
                    MlinesBindingSource.Position = MlinesBindingSource.IndexOf(newLine)
                    Dim info As MPInfo = MPInfoList.GetMPInfo(_m.MvmntType)
                    info.ApplyPreset(newLine)

                    btnOK.Tag = cmd
                    UIAmend()

                Case "Amend"
                    btnOK.Tag = cmd    '"Amend"
                    UIAmend()

                Case "Delete"
                    'Xoa dong chi tiet:
                    If ConfirmDialog.Confirm(String.Format(SatResourceProxy.ResStr("CONFIRM_DELETE"), MlinesBindingSource.Current.ToString)) = DialogResult.OK Then
                        btnOK.Tag = cmd    '"Delete"

                        _m.Mlines.PrevLine = CType(MlinesBindingSource.Current, MLine)

                        'Render UI
                        MlinesBindingSource.RemoveCurrent()
                        CommitEntry(Nothing, Nothing)
                    End If

                Case "Copy"
                    btnOK.Tag = cmd
                    'Nhan vien dang chon muon nhan doi 1 dong thanh chi tiet lam phieu
                    If MlinesBindingSource.Current Is Nothing Then Return
                    If Not _m.IsValid Then
                        Throw New Exception(String.Format(SatResourceProxy.ResStr("RequireFinishCurrentLine"), SatResourceProxy.ResStr("COPY")))
                    End If
                    Dim cur As MLine
                    Dim clone As MLine
                    cur = CType(MlinesBindingSource.Current, MLine)
                    If ConfirmDialog.Confirm(SatResourceProxy.ResStr("Copy line {0} to line {1}?"), cur.BatchLine, cur.BatchLine + 1) = DialogResult.OK Then
                        clone = cur.CloneLine()
                        MlinesBindingSource.Position = MlinesBindingSource.IndexOf(clone)
                        CommitEntry(Nothing, Nothing)
                    End If

                Case "Report", "Print", "Excel"
                    FlexcelOuput(cmd, "")

                Case "TransferOut"
                    Dim fName As String = FileName.AskSaveAsFileName("Lanletec Movement File", "*.xml", "Select / enter the file name to save data into", "")
                    ' An empty name, such as a cancelled dialog, exports nothing. The message
                    ' shows the result of Export together with the file name.
                    If Not String.IsNullOrEmpty(fName) Then
                        SendMsg(SatResourceProxy.ResStr("ResultTransferOut"), _m.Export(fName), fName)
                    End If
                Case "Post"
                    ' If the object can be exploded and the user agrees, Explode runs instead and
                    ' nothing is posted. If the user declines, posting goes ahead.
                    ' CheckQuantityOfM runs before Post, so an exception from it keeps the form
                    ' open.
                    If _m.Explodable Then
                        If ConfirmDialog.Confirm("Phiếu n/x kho có thể tách thành các thành phần con, tiến hành ?") = DialogResult.OK Then
                            RouteCommand("Explode")
                            Exit Select
                        End If
                    End If
                    CheckQuantityOfM()
                    SendMsg(String.Format(SatResourceProxy.ResStr("BPOSTED"), _m.Post))
                    Me.Close()
                Case "Hold"
                    SendMsg(String.Format(SatResourceProxy.ResStr("BHELD"), _m.Hold))
                    Me.Close()

                Case "Explode"
                    ' BreakDown runs on a clone. _m is replaced and the source rebound only when
                    ' the user accepts the preview, so a cancelled preview leaves _m untouched.
                    Dim x As M = _m.Clone
                    If x.BreakDown() Then
                        Dim allLine As MLines = x.Mlines
                        Using selector As New ListSelector With { _
                                                                .IconID = "MEUI", _
                                                                .ListTitle = "Bạn đồng ý tách thành phiếu có nội dung bên dưới?", _
                                                                .LayoutCode = STR_ME_PREVIEW, _
                                                                ._theList = allLine, _
                                                                .GridExCol_Layout = Preview_Layout}
                            If selector.ShowDialog(Me) = DialogResult.OK Then
                                _m = x
                                MlinesBindingSource.DataSource = _m.Mlines
                                RefreshUIPart()
                            End If
                        End Using
                    Else
                        SendMsg("Đang ở mức thành phần con")
                    End If

                Case "View", "NavPosition", "Query"
                    ' Browsing is allowed only in the Ready stage. The list holds clones of the
                    ' lines, so nothing done in the selector touches the bound lines.
                    If _uiStage = PartStages.Ready Then
                        Dim allLine As New List(Of MLine)
                        For Each x As MLine In _m.Mlines
                            allLine.Add(x.Clone)
                        Next
                        Using selector As New ListSelector With
                                       {.IconID = "MEUI",
                                        .ListTitle = SatResourceProxy.ResStr("All movement lines"),
                                        .LayoutCode = STR_ME_PREVIEW,
                                        ._theList = allLine,
                                        .GridExCol_Layout = Preview_Layout}
                            If selector.ShowDialog(Me) = DialogResult.OK Then
                                If Not String.IsNullOrEmpty(selector.RetID) Then
                                    ' RetID is matched against each bound line's ToString. If
                                    ' several lines share that text, the loop keeps going and the
                                    ' last match becomes current.
                                    For Each p As Object In DirectCast(MlinesBindingSource.DataSource, IEnumerable)
                                        If p.ToString = selector.RetID Then
                                            MlinesBindingSource.Position = MlinesBindingSource.IndexOf(p)
                                            RefreshUIPart()
                                        End If
                                    Next
                                End If
                            End If
                        End Using
                    Else
                        SendMsg(SatResourceProxy.ResStr("Please finished editing before navigate to other line"))
                    End If
                Case "Document"
                ' Each navigation step first records the current line as PrevLine, then moves and
                ' refreshes. Outside the Ready stage, the user is told to finish editing first.
                Case "First"
                    If _uiStage = PartStages.Ready Then
                        _m.Mlines.PrevLine = CType(MlinesBindingSource.Current, MLine)
                        MlinesBindingSource.MoveFirst()
                        RefreshUIPart()
                    Else
                        SendMsg(SatResourceProxy.ResStr("Please finished editing before navigate to other line"))
                    End If
                Case "Previous"
                    If _uiStage = PartStages.Ready Then
                        _m.Mlines.PrevLine = CType(MlinesBindingSource.Current, MLine)
                        MlinesBindingSource.MovePrevious()
                        RefreshUIPart()
                    Else
                        SendMsg(SatResourceProxy.ResStr("Please finished editing before navigate to other line"))
                    End If
                Case "Next"
                    If _uiStage = PartStages.Ready Then
                        _m.Mlines.PrevLine = CType(MlinesBindingSource.Current, MLine)
                        MlinesBindingSource.MoveNext()
                        RefreshUIPart()
                    Else
                        SendMsg(SatResourceProxy.ResStr("Please finished editing before navigate to other line"))
                    End If
                Case "Last"
                    If _uiStage = PartStages.Ready Then
                        _m.Mlines.PrevLine = CType(MlinesBindingSource.Current, MLine)
                        MlinesBindingSource.MoveLast()
                        RefreshUIPart()
                    Else
                        SendMsg(SatResourceProxy.ResStr("Please finished editing before navigate to other line"))
                    End If
                ' Commands not handled here, including the mapped short-code commands that have no
                ' Case branch here, go to the base part.
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select

        Catch ex As Exception
            ' After an error the message is shown and the cursor restored; the form stays open.
            SendMsg(ex)
            Me.Cursor = Cursors.Arrow
        End Try
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Lenh nay duoc goi trong truong hop nhan vien nhan OK, de chap nhan
    ''' nhung gia tri vua nhap vao
    ''' </summary>
    Protected Sub CommitEntry(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, btnOK.Enter

        ' The tag was set by RouteCommand. Because this handler also runs on btnOK.Enter, moving
        ' focus onto OK commits too. A tag matching no case, such as "Escape" or Nothing, skips
        ' straight to ApplyEdit and RefreshUIPart.
        Dim btnCmd As Object = btnOK.Tag
        Dim cMlines As MLine
        Select Case btnCmd
            Case "Create"
                If MlinesBindingSource.Current Is Nothing Then Exit Select
                cMlines = CType(MlinesBindingSource.Current, MLine)
                ' An invalid line only shows a message and moves focus; ApplyEdit and
                ' RefreshUIPart still run after the Select.
                If (cMlines.IsValid) Then
                    ' A zero quantity the user does not confirm returns here, before EndEdit and
                    ' ApplyEdit, and leaves the line in edit.
                    If Not ZeroQuantityConfirmed(cMlines) Then
                        QuantityTextBox.Focus()
                        Return
                    End If
                    ' EndEdit pushes the edit into the list before the line is recorded as
                    ' PrevLine and the UI is reset.
                    MlinesBindingSource.EndEdit()
                    _m.Mlines.PrevLine = CType(MlinesBindingSource.Current, MLine)
                    UIReset()
                    SendMsg(String.Format(SatResourceProxy.ResStr("AmendCreateResult {0}"), SatResourceProxy.ResStr("CREATE")))
                Else
                    MvmntRefTextBox.Focus()
                    SendMsg("Nội dung phiếu kho chưa hợp lệ")
                End If
            Case "Amend"
                If MlinesBindingSource.Current Is Nothing Then Exit Select
                cMlines = CType(MlinesBindingSource.Current, MLine)
                If (cMlines.IsValid) Then
                    If Not ZeroQuantityConfirmed(cMlines) Then
                        QuantityTextBox.Focus()
                        Return
                    End If

                    MlinesBindingSource.EndEdit()
                    _m.Mlines.PrevLine = CType(MlinesBindingSource.Current, MLine)
                    UIReset()
                    SendMsg(String.Format(SatResourceProxy.ResStr("AmendCreateResult {0}"), SatResourceProxy.ResStr("AMEND")))
                Else
                    MvmntRefTextBox.Focus()
                    SendMsg("Nội dung phiếu kho chưa hợp lệ")
                End If
            Case "Copy"
                ' The clone was already made current by RouteCommand; here it is only recorded as
                ' PrevLine.
                _m.Mlines.PrevLine = CType(MlinesBindingSource.Current, MLine)
                SendMsg(String.Format(SatResourceProxy.ResStr("Result_Copy"), SatResourceProxy.ResStr("MEUI")))
            Case "Delete"
                ' The line was already removed in RouteCommand; EndEdit and UIReset finish that
                ' change.
                MlinesBindingSource.EndEdit()
                UIReset()
                SendMsg(String.Format(SatResourceProxy.ResStr("Result_Deleted"), SatResourceProxy.ResStr("MEUI")))
        End Select
        ' Reached by every tag except the zero-quantity return paths.
        _m.ApplyEdit()
        RefreshUIPart()
    End Sub

#End Region

End Class
End Namespace
