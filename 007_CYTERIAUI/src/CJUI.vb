' Shows one student's cash journal (CJH) in a Janus GridEX and lets the user amend, hold, post,
' print or export it. The constructor takes the journal from the command arguments, either
' directly or from a bag that also carries an LQList or SM to process after posting. Load binds
' the journal and its lines, fills the student labels, and lays out and authorizes the grid before
' UIReset. Action-bar and shortcut commands all go through RouteCommand, which stores the command
' in WP.Tag, where CommitEntry reads it. Pressing Enter on the last grid row runs the overdue
' warning and rounding, then moves focus to txtReceiving, whose validation commits and resets.
Imports CYTERIA.BO
Imports Csla.Validation
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports Janus.Windows.GridEX


Public Class CJUI

  'Warning: CJUI is working for both CJE and CJT. Please use CJT instead if a Cash Journal is Teacher Allocaion 
  Inherits velvatix.UI.UIPart

  Public GridExCol_CJ() As GridExDecor.GridExCol = _
  {New GridExDecor.GridExCol("LineNo", "", "000", AggregateFunction.None, False) _
  , New GridExDecor.GridExCol("ItemCode", False) _
  , New GridExDecor.GridExCol("Descriptn", True) _
  , New GridExDecor.GridExCol("Quantity", "", "0.00", True) _
  , New GridExDecor.GridExCol("Price", False) _
  , New GridExDecor.GridExCol("Net", String.Empty, velvatixContext.FormatStr_FinanceAmount, AggregateFunction.Sum, False) _
  , New GridExDecor.GridExCol("TaxRate", False) _
  , New GridExDecor.GridExCol("Tax", False) _
  , New GridExDecor.GridExCol("LineTotal", String.Empty, velvatixContext.FormatStr_FinanceAmount, AggregateFunction.Sum, False) _
  }

  ''' <summary>
  ''' Backing field, only filled by the constructor; other members read it through _CJ so they never
  ''' see Nothing.
  ''' </summary>
  Private CJ As CJH 'BO 

  ''' <summary>
  ''' Set only when the arguments carry an LQ_CR_Bag; saved after a successful Post if it is dirty
  ''' and valid.
  ''' </summary>
  Private _LQList As CYTERIA.BO.LA.LQList

#Region "Data"
  ''' <summary>
  ''' Set only from an SM_CR_Bag; after Post its dates and school year are passed to SM.StudentIn.
  ''' </summary>
  Private _sm As SM

#End Region

#Region "Properties"

  ''' <summary>
  ''' On first read a missing journal is replaced by CJH.BlankCJH and kept, so later reads return
  ''' the same object.
  ''' </summary>
  Private Property _CJ() As CJH
    Get
      If CJ Is Nothing Then
        CJ = CJH.BlankCJH
      End If
      Return CJ
    End Get
    Set(ByVal Value As CJH)
      CJ = Value
    End Set
  End Property

  Public Overrides ReadOnly Property Image() As System.Drawing.Image
    Get
      Return velvatix.Helper.SatResourceProxy.ResImg("CashJournal")
    End Get
  End Property

  Public Overrides ReadOnly Property PartTitle() As String
    Get
      ' With no journal type, the title falls back to the "CJE" resource string.
      If String.IsNullOrEmpty(_CJ.JrnalType) Then
        Return SatResourceProxy.ResStr("CJE")
      Else
        Return _CJ.JrnalTypeInfo.Description
      End If
    End Get
  End Property

  Public Overrides ReadOnly Property ExtendedDescriptn() As String
    Get
      If String.IsNullOrEmpty(_CJ.JrnalType) Then
        Return MyBase.ExtendedDescriptn
      Else
        Return _CJ.StudentInfo.Description
      End If
    End Get
  End Property

#End Region

  Private Sub GridDecor()
    GridEX1.GroupByBoxVisible = False
    GridExDecor.PositioningColumns(GridEX1, me.GridExCol_CJ)
    GridExDecor.DecorateMeWithLayout(GridEX1, me.GridExCol_CJ)
    GridEX1.NewRowPosition = NewRowPosition.BottomRow
  End Sub

  ''' <summary>
  ''' The argument types are tested in order: CJH, then LQ_CR_Bag, then SM_CR_Bag. If none matches,
  ''' CJ stays Nothing and _CJ later substitutes the blank journal.
  ''' </summary>
  Public Sub New(ByVal Args As velvatix.Helper.velvatixCmdArgs)
    MyBase.New()
    'warning BO.CJH is used for both Student Checking CJE and Teacher Allocation CJT
    SecurityKey = "PSM.BO.CJ"
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    ActionBar1.BOFullName = SecurityKey
    ActionBar1.Cmds = New String() {"Amend", _
                                    "|", _
                                    "Post", _
                                    "Hold", _
                                    "Print"}
    ' Add any initialization after the InitializeComponent() call.

    If Not Args Is Nothing AndAlso Not Args.BO Is Nothing AndAlso TypeOf Args.BO Is CJH Then
      CJ = CType(Args.BO, CJH)
    ElseIf Not Args Is Nothing AndAlso Not Args.BO Is Nothing AndAlso TypeOf Args.BO Is LQ_CR_Bag Then
      CJ = CType(Args.BO, LQ_CR_Bag)._CJH
      _LQList = CType(Args.BO, LQ_CR_Bag)._LQList
    ElseIf Not Args Is Nothing AndAlso Not Args.BO Is Nothing AndAlso TypeOf Args.BO Is SM_CR_Bag Then
      CJ = CType(Args.BO, SM_CR_Bag)._CJH
      _sm = CType(Args.BO, SM_CR_Bag)._SM
    End If
  End Sub

  Private Sub CJUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    If Not Me.DesignMode Then
      ActionBar1.BOFullName = SecurityKey
      ' SYSTM journals lose Amend and Hold before MakeupMyButtons builds the buttons, so those
      ' buttons are never created.
      If _CJ.JrnalType.Equals("SYSTM") Then
        ActionBar1.RemoveCommand("Amend")
        ActionBar1.RemoveCommand("Hold")
      End If
      ActionBar1.MakeupMyButtons()
    End If

    BindBO()

    labSchool.Values.ExtraText = _CJ.StudentInfo.CurrentSchoolId
    labClass.Values.ExtraText = _CJ.StudentInfo.CurrentClassId
    labStudent.Values.ExtraText = String.Format("{0}-{1}", _CJ.Stcode, _CJ.StudentInfo.Description)

    labAddress.Values.ExtraText = _CJ.StudentInfo.Address

    ' Both cases of each code are accepted: F shows the female label, B or M the male label, and
    ' anything else, including empty, a no-information text.
    Select Case _CJ.StudentInfo.Gender
      Case "F", "f"
        labGender.Values.ExtraText = "Nữ"
      Case "B", "b", "M", "m" 'retury Nam
        labGender.Values.ExtraText = "Nam"
      Case Else
        labGender.Values.ExtraText = "Không có thông tin"
    End Select

    ' RetrieveStructure builds columns from the bound data first; the saved "CJEntry1" layout is
    ' then tried, and on any exception the default GridDecor layout is used instead.
    GridEX1.RetrieveStructure()
    Try
      CmsGridEx1.LoadLayout("CJEntry1")
      GridExDecor.DecorateMeWithLayout(GridEX1, GridExCol_CJ)
    Catch ex As Exception
      GridDecor()
    End Try
    ' Enter is left to GridEX1_KeyDown instead of moving the grid cursor itself.
    GridEX1.EnterKeyBehavior = EnterKeyBehavior.None
    ' Runs after the layout step because it looks up columns in RootTable.
    GridAuthorization()

    UIReset()
    GridExDecor.SetKryptonThemes(GridEX1)
  End Sub

  Public Overrides Function GetIdValue() As Object
    Return "CJE"
  End Function

  Protected Sub BindBO()
    ' Totals are recalculated before binding so the header fields show current sums.
    _CJ.RecalculateTotal()
    Me.CJHBindingSource.DataSource = _CJ
    CJDLinesBindingSource.DataSource = _CJ.Lines
  End Sub

  ''' <summary>
  ''' Adding, deleting and editing are always allowed; LineNo is never editable. Price and TaxRate
  ''' become read-only unless the matching CJDLine override flag is set; the empty Then branches
  ''' leave the column unchanged.
  ''' </summary>
  Private Sub GridAuthorization()
    If GridEX1 Is Nothing OrElse GridEX1.RootTable Is Nothing Then Exit Sub
    GridEX1.AllowAddNew = InheritableBoolean.True
    GridEX1.AllowDelete = InheritableBoolean.True
    GridEX1.AllowEdit = InheritableBoolean.True

    Dim COL As Janus.Windows.GridEX.GridEXColumn = GridEX1.RootTable.Columns("LineNo")
    COL.EditType = EditType.NoEdit

    COL = GridEX1.RootTable.Columns("Price")
    If CJDLine.CanOverrideItemPrice Then
    Else
      COL.EditType = EditType.NoEdit
    End If

    COL = GridEX1.RootTable.Columns("TaxRate")
    If CJDLine.CanOverrideTaxRate Then
    Else
      COL.EditType = EditType.NoEdit
    End If
  End Sub

  ''' <summary>
  ''' Uses the same "CJEntry1" layout key that Load reads.
  ''' </summary>
  Private Sub CmsGridEx1_MenuItemSelected(ByVal sender As Object, ByVal cmd As String) Handles CmsGridEx1.MenuItemSelected
    Select Case cmd
      Case "cmnResetLayout"
        cmsGridEx.ResetLayout("CJEntry1")
      Case "cmnSaveLayout"
        CmsGridEx1.SaveLayoutToFile("CJEntry1")
    End Select
  End Sub


  Private Sub GridEX1_CellUpdated(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.CellUpdated
    ' Pushes the edited line back through the binding source so bound controls show recalculated
    ' values.
    CJDLinesBindingSource.ResetCurrentItem()
  End Sub

  Protected Overrides Sub UIReset()
    ' Clearing the tag means CommitEntry sees no pending command until RouteCommand sets one.
    WP.Tag = String.Empty
    If Not Me.DesignMode Then
      UIGenPart.ResetControl(WP)
      ActionBar1.Enabled = True
      ActionBar1.FocusActionBox(True)
    End If
  End Sub

  ''' <summary>
  ''' With no lines, focus starts at the reference box; otherwise it starts at row 0, column 1. The
  ''' action bar stays disabled until UIReset enables it again.
  ''' </summary>
  Private Sub UIAmend()
    UIGenPart.Amend(WP)
    If _CJ.Lines.Count = 0 Then
      TreferenceTextBox.Focus()
    Else
      GridEX1.Select()
      GridEX1.Row = 0
      GridEX1.Col = 1
    End If
    ActionBar1.Enabled = False
  End Sub

  ''' <summary>
  ''' The rounding line is inserted or updated only if the journal needs rounding and the user
  ''' confirms.
  ''' </summary>
  Private Sub ProcessRounding()
    If _CJ.NeedRounding Then
      If velvatix.Helper.ConfirmDialog.Confirm("Tạo dòng làm tròn số?") = System.Windows.Forms.DialogResult.OK Then
        _CJ.InsertUpdateRoundingLine()

      End If
    End If
  End Sub

  ''' <summary>
  ''' Lists each overdue item's rate, code, days and sanction, then the summed sanction; for
  ''' example, sanctions of 10000 and 2500 give a total shown as 12,500.
  ''' </summary>
  Private Sub WarningOverdue()
    Dim OverDues As List(Of OverDue) = _CJ.GetOverDueItems
    Dim msg As String
    If OverDues.Count > 0 Then
      Dim total As Decimal = OverDues.Sum(Function(itm) itm._Sanction)
      msg = String.Format("Học sinh {0} đã quá hạn nộp tiền các khoản:", _CJ.Stcode)
      For Each itm As OverDue In OverDues
        msg &= System.Environment.NewLine & String.Format("---> {1} là {2} ngày. Số tiền phạt {0}%/ngày = {3:#,##0}", itm._Rate, itm._ItemCode, itm._Overdues, itm._Sanction)
      Next
      msg &= System.Environment.NewLine & String.Format("Tổng cộng tiền phạt : {0:#,##0}", total)
      velvatix.Helper.ConfirmDialog.Confirm(msg)
    End If
  End Sub

  ''' <summary>
  ''' Shreds the lines, the header and the student info into DataTables, returned in that order:
  ''' lines, header, student.
  ''' </summary>
  Friend Shared Function CJ2Dataset(pCJ As CJH) As List(OF DataTable )
    Dim dtCJ As New DataTable("CJH")
    Dim ss As New ObjectShredder(Of CJH)()
    dtCJ = ss.ShredSingle(pCJ, Nothing, LoadOption.OverwriteChanges)
    Dim dtSTInfo As New DataTable("STInfo")
    Dim APInfoSS As New ObjectShredder(Of STInfo)()
    dtSTInfo = APInfoSS.ShredSingle(pCJ.StudentInfo, Nothing, LoadOption.OverwriteChanges)

    Dim dt As New DataTable("CJD")
    Dim cjdss As New ObjectShredder(Of CJDLine)()
    dt = cjdss.Shred(pCJ.Lines, Nothing, LoadOption.OverwriteChanges)
    Dim DTs as New List(Of datatable)
    dts.Add(dt)
    dts.Add(dtCJ)
    dts.Add(dtSTInfo)
    Return dts

  End Function

  ''' <summary>
  ''' Every exception raised while handling a command is reported through SendMsg instead of being
  ''' thrown.
  ''' </summary>
  Protected Overrides Sub RouteCommand(ByVal cmd As String)
    WP.Tag = cmd
    Try
      Select Case cmd
        Case "cmnSaveLayout"
          CmsGridEx1.cmnSaveLayout.PerformClick()
        Case "Exit", "Close"
          Me.Close()
        Case "Escape"
          UIReset()
        Case "Hold"
          ' Hold returns the held journal, whose number goes into the message before the part
          ' closes.
          Dim hc As CJH = _CJ.Hold
          SendMsg(String.Format(SatResourceProxy.ResStr("JHeld"), hc.JrnalNo))
          Me.Close()
        Case "Post"
          ' Posting comes first; the LQList save and SM.StudentIn after it are each wrapped
          ' separately, and their failures are only logged, so the post stands even if they fail.
          Dim pc As CJH = _CJ.Post("")
          Dim msg As String = String.Empty
          msg = String.Format(SatResourceProxy.ResStr("JPosted"), pc.JrnalNo) & Environment.NewLine & msg
          If Not _LQList Is Nothing AndAlso _LQList.IsDirty AndAlso _LQList.IsValid Then
            Try
              _LQList.Save()
            Catch ex As Exception
              velvatix.Helper.TextLogger.Log(ex)
            End Try
          End If

          If Not _sm Is Nothing Then
            Try
              ' Uses the posted journal's student code and puts its Treference into the note text.
              SM.StudentIn(pc.Stcode, _sm._regDate, _sm._startDate, _sm.SchoolYear, String.Format("Tăng theo phiếu thu {0}", pc.Treference), 1)
            Catch ex As Exception
              velvatix.Helper.TextLogger.Log(ex)
            End Try
          End If

          SendMsg(msg)
          Me.Close()

        Case "Excel"
          ' The journal type's report definition is used; if it is empty, the user picks one, and
          ' an empty choice cancels.
          Dim rd As String = _CJ.JrnalTypeInfo.ReportDefinition
          If String.IsNullOrEmpty(rd) Then rd = ValueSelector.SelectValue("RD", "Chọn định dạng in phiếu", "")
          If String.IsNullOrEmpty(rd) Then Exit Sub

          ' Builds the three tables from the current journal, writes the report, then opens the
          ' produced file.
          CYTERIA.BO.FlexelReporter.CreateReport(CJ2Dataset(_CJ), rd)
          SendMsg("Kết quả được trích xuất ra file {0}.xls. Xem kết quả bên Excel", rd)
          Diagnostics.Process.Start(CYTERIA.BO.FlexelReporter.GetReportFileName(rd))

        Case "Print"
          Dim rd As String = _CJ.JrnalTypeInfo.ReportDefinition
          If String.IsNullOrEmpty(rd) Then rd = ValueSelector.SelectValue("RD", "Chọn định dạng in phiếu", "")
          If String.IsNullOrEmpty(rd) Then Exit Sub
          ' Hands the report code and the journal to the DGUI part.
          SendCmd("DGUI", New RD_ParamsBag With {.RdCode = rd, .Data = _CJ})

        Case "Create", "Amend"
          UIAmend()
        Case Else
          MyBase.RouteCommand(cmd)
      End Select

    Catch ex As System.Exception
      SendMsg(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Every tag branch is empty, so this currently just resets the UI; it is overridable for parts
  ''' that need per-command work.
  ''' </summary>
  Protected Overridable Sub CommitEntry()
    Select Case WP.Tag
      Case "Create" 'nothing to process with Create
      Case "Amend", "Copy", "Delete"
        'nothing
    End Select
    UIReset()
  End Sub

  Public Overrides Sub KeyDownHandler(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)
    If e.KeyCode = Keys.F7 Then
      ' F7 commits from anywhere in the part; other keys go to the base handler.
      CommitEntry()
    Else
      MyBase.KeyDownHandler(sender, e)
    End If
  End Sub

  Private Sub ActionBar1_ActionBoxCommand(ByVal Shortcommand As String) Handles ActionBar1.ActionBoxCommand
    Select Case Shortcommand.ToLower
      ' The lowercase "h" shortcut maps to Hold; any other text is routed unchanged, in its
      ' original case.
      Case "h"
        RouteCommand("Hold")
      Case Else
        RouteCommand(Shortcommand)
    End Select
  End Sub

  Private Sub ActionBar1_BarCommand(ByVal cmd As String) Handles ActionBar1.BarCommand
    RouteCommand(cmd)
  End Sub

  Private Sub TransDateTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransDateTextBox.Validated
    ' Declining only shows a message asking for a date inside the period; the date entered is not
    ' changed.
    If _CJ.AmbigousDateAndPeriod Then
      If velvatix.Helper.ConfirmDialog.Confirm("Ngày {0} trên phiếu không nằm trong kỳ {1}. Bạn muốn tiếp tục dùng ngày {0}?", _CJ.TransDate, _CJ.Period) <> System.Windows.Forms.DialogResult.OK Then
        SendMsg("Sửa lại sao cho ngày nghiệp vụ nằm trong kỳ {0}.", _CJ.Period)
      End If
    End If
  End Sub

  Private Sub txtReceiving_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReceiving.Validated
    ' Leaving the receiving box ends the entry flow that Enter on the last grid row starts.
    CommitEntry()
  End Sub

  Private Sub GridEX1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX1.Enter
    Try
      ' Entering the grid jumps to row 0, column 2; exceptions, for example when there are no
      ' rows, are ignored.
      GridEX1.Row = 0
      GridEX1.Col = 2
    Catch ex As Exception

    End Try
  End Sub

  Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
    'F5
    If e.KeyCode = Global.System.Windows.Forms.Keys.F5 Then
      ' F5 opens a value picker for the current cell: ItemCode columns use the "IR" source, and
      ' others use the source LinkSources maps to the column key. The current value, or empty, is
      ' the default.
      If GridEX1.CurrentColumn Is Nothing OrElse GridEX1.CurrentRow Is Nothing Then Exit Sub
      Dim colname As String = GridEX1.CurrentColumn.Key
      With GridEX1.CurrentRow.Cells(colname)
        If colname.Contains("ItemCode") Then
          .Value = ValueSelector.SelectValue("IR", velvatix.Helper.SatResourceProxy.ResStr("Chọn mã hàng hóa dịch vụ"), StrUtilities.DNz(.Value, String.Empty))
        Else
          .Value = ValueSelector.SelectValue(LinkSources.GetSourceCodeByKey(colname), "", StrUtilities.DNz(.Value, String.Empty))
        End If
      End With

    ElseIf e.KeyCode = Global.System.Windows.Forms.Keys.Enter OrElse e.KeyCode = Global.System.Windows.Forms.Keys.Return Then
      ' Only Enter on the last row moves on: the overdue warning and rounding run before focus
      ' leaves for txtReceiving.
      If GridEX1.Row = GridEX1.RowCount - 1 Then
        'Just arrive at last Row OF GridEx
        WarningOverdue()
        ProcessRounding()
        txtReceiving.Select()

      End If
    End If
  End Sub
End Class
