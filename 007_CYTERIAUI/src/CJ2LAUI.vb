' Lists cash journal entries that can be interfaced to the ledger and turns the checked ones into
' a ledger journal, which the user can preview, hold, post or post rough, or mark as interfaced
' without a journal. On load the action bar is built from the ledger's rough mode and the grid
' layout is restored; RefreshUIPart reloads the entries into _List and rebinds the grid. Hold,
' PostRough and Post follow one path: GetChecked_CJInfo, then GenerateJournal, then a ListSelector
' confirmation, then the journal action, then LI.MarkCJAsInterfaced with the source codes, then a
' refresh. RouteCommand reports any exception through SendMsg and then resets the wait cursor that
' GenerateJournal sets.
Imports CYTERIA.BO
Imports CYTERIA.BO.LA
Imports velvatix.Helper
Imports velvatix

Partial Public Class CJ2LAUI
    ''' <summary>
    ''' Column set used to decorate the grid and, when the saved layout cannot be loaded, to arrange
    ''' it; Total is shown in the business value format and summed in the aggregate row.
    ''' </summary>
    Public GridExCol_CJ2IA() As GridExDecor.GridExCol = _
        {New GridExDecor.GridExCol("Site", False), _
        New GridExDecor.GridExCol("JrnalType", False), _
        New GridExDecor.GridExCol("JrnalNo", False), _
        New GridExDecor.GridExCol("Treference", False), _
        New GridExDecor.GridExCol("TransDate", False), _
        New GridExDecor.GridExCol("Total", String.Empty, Context.velvatixContext.FormatStr_BusinessValue, Janus.Windows.GridEX.AggregateFunction.Sum, False), _
         New GridExDecor.GridExCol("Period", False), New GridExDecor.GridExCol("Interfaced", False)}

    Public Overrides Function GetIdValue() As Object
        Return "CJ2LAUI"
    End Function
    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "Tạo n.ký  sổ cái (phiếu thu)"
        End Get
    End Property

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return SatResourceProxy.ResImg("LI")
        End Get
    End Property

    Public Overrides ReadOnly Property IsolatedFileName() As String
        Get
            Return "CJ2LAUI"
        End Get
    End Property

    Public Sub New()
        'REMEMBER call InitializeComponent() after calling the inherited New. '
        Me.SecurityKey = "PSM.BO.LIRUN"

        InitializeComponent()
        ' Gives _List a blank value so it is set before RefreshUIPart replaces it with real data.
        _List = BO.CJInfoList.BlankCJInfoList
    End Sub

    Private Sub CJ2LAUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Skips the setup in the designer, where the ledger settings and the saved layout are not
        ' used.
        If Me.DesignMode Then
            Return
        End If

        Try
            ActionBar1.Cmds = New String() {"Preview", "|", "MarkAsInterfaced", "|", "Hold"}
            ' RoughMode "1" offers only PostRough, "2" offers both Post and PostRough, and any
            ' other value offers only Post.
            Select Case LDInfo.GetLDInfo.RoughMode
                Case "1"
                    ActionBar1.AddCommand("PostRough")
                Case "2"
                    ActionBar1.AddCommand("Post")
                    ActionBar1.AddCommand("PostRough")
                Case Else
                    ActionBar1.AddCommand("Post")
            End Select

            ActionBar1.MakeupMyButtons()

            ' Any failure in this Try block, including a missing saved layout, falls back to
            ' global grid properties and the GridExCol_CJ2IA columns; errors in that fallback are
            ' ignored.
            CmsGridEx1.LoadLayout(Me.IsolatedFileName)
        Catch ex As Exception
            Try
                GridExDecor.SetGridGlobalProperties(GridEX1)
                GridExDecor.ArrangeMyColumnsWithLayout(GridEX1, Me.GridExCol_CJ2IA)
            Catch exx As Exception
            End Try
        End Try

        ' Runs whether or not the saved layout loaded, so the column decoration is always applied.
        GridExDecor.DecorateMeWithLayout(GridEX1, Me.GridExCol_CJ2IA)
        GridExDecor.RemoveAllFilters(GridEX1)
        GridExDecor.SetFirstCurrentCell(GridEX1)
        Me.btnQuery.Visible = False
        GridExDecor.SetKryptonThemes(GridEX1)
        ' The select column provides the checkboxes that GetChecked_CJInfo reads.
        GridExDecor.ShowSelectColumn(GridEX1)


    End Sub
    Public Overrides Sub RefreshUIPart()

        Try
            ' If the read fails, _List and the grid keep their previous contents and the error
            ' text is shown in a dialog.
            _List = CJInfoList.GetInterfaceableCJ
            BindBO()
        Catch ex As Exception
            ConfirmDialog.Confirm("Lỗi khi đọc dữ liệu thu tiền. Kiểm tra lại dữ liệu nhập từ phiếu thu. {0}", ex.Message)
        End Try
    End Sub


    Protected Overrides Sub RouteCommand(ByVal cmd As String)

        Try
            Select Case cmd
                ' Three spellings of the same audit-log command are accepted.
                Case "ReportAudit", "RAU", "rau"
                    Dim theLogs As ALOGInfoList = ALOGInfoList.GetLogForCategory("CJ2LA")
                    Using log As New ListSelector With {.IconID = "Log", .ListTitle = SatResourceProxy.ResStr("Log"), _
                        .LayoutCode = "LOG_PREVIEW", ._theList = theLogs}
                        log.ShowDialog()
                    End Using

                Case "MarkAsInterfaced"
                    ' Runs before any rows are collected, so a failure here ends the command in
                    ' the outer catch.
                    LI.CheckWorkingSiteMustBeAtHO()

                    Dim cjInfoList As List(Of CJInfo) = GetChecked_CJInfo()
                    ' GetChecked_CJInfo throws rather than return an empty list, so the user's OK
                    ' is the condition that matters; Cancel changes nothing.
                    If cjInfoList.Count > 0 AndAlso ConfirmDialog.Confirm("Đánh dấu các phiếu đang chọn thành: 'đã xử lý ?'") = Windows.Forms.DialogResult.OK Then

                        Dim cjs() As String = (From c As CJInfo In cjInfoList Select c.Code).ToArray
                        LI.MarkCJAsInterfaced(cjs, "MarkByUser", String.Format("User {0} marked cash journal as processed", Context.velvatixContext.CurrentUserCode))
                        SendMsg(SatResourceProxy.ResStr(" {0} phiếu sau đã được đánh dấu {1} {2} "), cjInfoList.Count, Environment.NewLine, String.Join(",", cjs))
                        RefreshUIPart()

                    End If

                Case "Preview"
                    ' Preview needs no head office check and never marks or refreshes, so it can
                    ' be used freely before committing.
                    Dim theJrnal As JI = GenerateJournal(GetChecked_CJInfo)

                    If theJrnal IsNot Nothing AndAlso theJrnal.Count > 0 Then
                        Using theJrnalSelector As New ListSelector With {.IconID = "JEUI", .ListTitle = SatResourceProxy.ResStr("Generated Ledger Journal"), _
                            .LayoutCode = "JI_PREVIEW", ._theList = theJrnal, .GridExCol_Layout = LA.JQUI.GridExCol_JQ}
                            theJrnalSelector.ShowDialog()
                        End Using
                    Else
                        SendMsg(SatResourceProxy.ResStr("No journal generated"))
                    End If

                Case "Hold"
                    LI.CheckWorkingSiteMustBeAtHO()
                    Dim theCJInfoList As List(Of CJInfo) = GetChecked_CJInfo()
                    Dim theJrnal As JI = GenerateJournal(theCJInfoList)
                    ' For example, three checked entries that produce no journal lines give this
                    ' message, and nothing is held or marked.
                    If theJrnal.Count = 0 Then
                        SendMsg(SatResourceProxy.ResStr("Ledger Interface return empty journal"))
                    Else
                        Using theJrnalSelector As New ListSelector With {.IconID = "JEUI", .ListTitle = SatResourceProxy.ResStr("Hold Ledger Journal?"), _
                            .LayoutCode = "JI_PREVIEW", ._theList = theJrnal, .GridExCol_Layout = LA.JQUI.GridExCol_JQ}
                            If theJrnalSelector.ShowDialog = Windows.Forms.DialogResult.OK Then
                                'do it
                                Dim jno As Integer = theJrnal.Hold
                                SendMsg(String.Format(SatResourceProxy.ResStr("JHeld"), jno))

                                Dim cjs() As String = (From c As CJInfo In theCJInfoList Select c.Code).ToArray
                                LI.MarkCJAsInterfaced(cjs, "Hold", String.Format("Hold to journal {0}", jno))


                            End If
                        End Using
                    End If
                    ' Refreshes even when the user cancelled the dialog or the journal was empty.
                    RefreshUIPart()


                Case "PostRough"
                    LI.CheckWorkingSiteMustBeAtHO()
                    Dim theCJInfoList As List(Of CJInfo) = GetChecked_CJInfo()
                    Dim theJrnal As JI = GenerateJournal(theCJInfoList)
                    If theJrnal.Count = 0 Then
                        SendMsg(SatResourceProxy.ResStr("Ledger Interface return empty journal"))
                    Else
                        Using theJrnalSelector As New ListSelector With {.IconID = "JEUI", .ListTitle = SatResourceProxy.ResStr("Post Rough Ledger Journal?"), _
                            .LayoutCode = "JI_PREVIEW", ._theList = theJrnal, .GridExCol_Layout = LA.JQUI.GridExCol_JQ}
                            ' Same sequence as Hold, with PostRough creating the journal and the
                            ' entries marked under the "PostRough" reason.
                            If theJrnalSelector.ShowDialog = Windows.Forms.DialogResult.OK Then
                                'do it
                                Dim jno As Integer = theJrnal.PostRough(False, False)
                                SendMsg(String.Format(SatResourceProxy.ResStr("JPOSTED"), jno))

                                Dim cjs() As String = (From c As CJInfo In theCJInfoList Select c.Code).ToArray
                                LI.MarkCJAsInterfaced(cjs, "PostRough", String.Format("Posted (rough) to journal {0}", jno))

                            End If
                        End Using
                    End If
                    RefreshUIPart()

                ' Same sequence as Hold, with Post creating the journal and the entries marked
                ' under the "Post" reason.
                Case "Post"
                    LI.CheckWorkingSiteMustBeAtHO()
                    Dim theCJInfoList As List(Of CJInfo) = GetChecked_CJInfo()
                    Dim theJrnal As JI = GenerateJournal(theCJInfoList)
                    If theJrnal.Count = 0 Then
                        SendMsg(SatResourceProxy.ResStr("Ledger Interface return empty journal"))
                    Else
                        Using theJrnalSelector As New ListSelector With {.IconID = "JEUI", .ListTitle = SatResourceProxy.ResStr("Post Ledger Journal?"), _
                            .LayoutCode = "JI_PREVIEW", ._theList = theJrnal, .GridExCol_Layout = LA.JQUI.GridExCol_JQ}

                            If theJrnalSelector.ShowDialog = Windows.Forms.DialogResult.OK Then
                                'do it
                                Dim jno As Integer = theJrnal.Post(False, False)
                                SendMsg(String.Format(SatResourceProxy.ResStr("JPOSTED"), jno))

                                Dim cjs() As String = (From c As CJInfo In theCJInfoList Select c.Code).ToArray
                                LI.MarkCJAsInterfaced(cjs, "Post", String.Format("Posted to journal {0}", jno))
                            End If
                        End Using
                    End If
                    RefreshUIPart()
                Case Else
                    MyBase.RouteCommand(cmd)

            End Select


        Catch ex As Exception
            SendMsg(ex)
        End Try
        ' Placed after the Try block so the cursor is reset after both success and a reported
        ' failure.
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Function GenerateJournal(ByVal theCRs As List(Of CJInfo)) As JI
        Dim theJrnal As JI = JI.NewJI
        ' The wait cursor stays on until RouteCommand resets it after the command finishes.
        Me.Cursor = Cursors.WaitCursor

        ' Only the entry codes are passed, in the order of the checked rows, and the journal comes
        ' entirely from LI.CJ2LA.
        theJrnal = LI.CJ2LA((From info As CJInfo In theCRs Select info.Code).ToList)
        Return theJrnal
    End Function
    ''' <summary>
    ''' Returns the checked entries, or the current row when none are checked, and throws a business
    ''' rule stop when neither gives an entry, so callers never get an empty list; for example, with
    ''' no checkboxes ticked and the cursor on one entry, the result holds that single entry.
    ''' </summary>
    Private Function GetChecked_CJInfo() As List(Of CJInfo)
        Dim cjList As New List(Of CJInfo)

        For Each el As Janus.Windows.GridEX.GridEXRow In GridEX1.GetCheckedRows
            ' Skips any row whose DataRow is not a CJInfo, so rows without an entry behind them
            ' are never returned.
            If el.DataRow IsNot Nothing AndAlso TypeOf (el.DataRow) Is CJInfo Then
                cjList.Add(DirectCast(el.DataRow, CJInfo))
            End If
        Next

        If cjList.Count = 0 Then
            If GridEX1.CurrentRow IsNot Nothing AndAlso GridEX1.CurrentRow.DataRow IsNot Nothing AndAlso TypeOf (GridEX1.CurrentRow.DataRow) Is CJInfo Then
                cjList.Add(DirectCast(GridEX1.CurrentRow.DataRow, CJInfo))
            End If
        End If

        If cjList.Count = 0 Then
            ExceptionThower.BusinessRuleStop("Hãy chọn ít nhất 1 phiếu thu để tạo nk")
        End If
        Return cjList
    End Function


End Class
