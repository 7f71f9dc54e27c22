' Shows student movement records for a range of periods, held in a BO.SMList, and lets the user
' report on them, update them from cash receipts and send checked ones. The constructor picks the
' list and sets both period bounds to the current period. Load sets up the action bar and grid
' layout. RouteCommand sends each command to a period query, the report builder, the update or the
' send loop. The query and the update change _fromPeriod and _toPeriod, which RefreshUIPart,
' FlexcelOuput and Update all read.
Imports velvatix.Helper

Public Class SMQUI
	Inherits UISheet

	''' <summary>
	''' Column definitions that Load passes to the grid layout helpers, both for a saved layout and
	''' when the layout is rebuilt.
	''' </summary>
	Public Shared GridExCol_SMQ As GridExDecor.GridExCol() = {
	  New GridExDecor.GridExCol("SchoolYear", False),
	  New GridExDecor.GridExCol("LineNo", "", "000", Janus.Windows.GridEX.AggregateFunction.Count, False),
	  New GridExDecor.GridExCol("Stcode", "ST", False),
	  New GridExDecor.GridExCol("StudentName", False),
	  New GridExDecor.GridExCol("StudentFirstName", False),
	  New GridExDecor.GridExCol("ClassID", False),
	  New GridExDecor.GridExCol("RegDate", False),
	  New GridExDecor.GridExCol("RegWeek", False),
	  New GridExDecor.GridExCol("StartDate", True),
	  New GridExDecor.GridExCol("StartWeek", False),
	  New GridExDecor.GridExCol("Descriptn", True),
	  New GridExDecor.GridExCol("MvmntType1", False),
	  New GridExDecor.GridExCol("FromTo", False)
	 }

	Public Overrides Function GetIdValue() As Object
		Return "SMQ"
	End Function


	Public Overrides ReadOnly Property PartTitle As String
		Get
			Return SatResourceProxy.ResStr("SMQ")
		End Get
	End Property

	Public Overrides ReadOnly Property Image As Image
		Get
			Return SatResourceProxy.ResImg("ST")
		End Get
	End Property

	Public Overrides ReadOnly Property IsolatedFileName As String
		Get
			Return "SMQUI"
		End Get
	End Property


	Sub New(ByVal Args As velvatixCmdArgs)
		MyBase.new()
		SecurityKey = GetType(CYTERIA.BO.SMList).ToString()
		CYTERIA.BO.LA.LDInfo.InvalidateCache()

		' Args.BO is reused only when it is an SMList; otherwise the sheet starts with a new,
		' empty list.
		If Not Args Is Nothing AndAlso Not Args.BO Is Nothing AndAlso TypeOf Args.BO Is BO.SMList Then
			_List = Args.BO
		Else
			_List = BO.SMList.NewSMList()
		End If

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		_fromPeriod = SmartPeriod.CurrentPeriod().toSunPeriod()
		' Both bounds start at the current period, so the first refresh covers a single month.
		_toPeriod = _fromPeriod
	End Sub

	''' <summary>
	''' The "C" initializers run right after MyBase.New and are then replaced by the constructor
	''' body.
	''' </summary>
	Dim _fromPeriod As String = "C"
	Dim _toPeriod As String = "C"
	Private Sub FlexcelOuput(ByVal cmd As String)
		Dim rptModule As String = "BaoCaoLuuChuyenHocSinh"

		Me.Cursor = Cursors.WaitCursor
		Dim _cfg As String = String.Empty
		Dim _class As String
		Dim _ld As String = String.Empty

		Dim v As List(Of DataTable)
		Dim p As SmartPeriod
		Try
			p = SmartPeriod.StringToPeriod(_fromPeriod)
			' Start bound is year, two-digit period and day 01; for example, year 2023 period 9
			' gives "20230901". If parsing fails, _cfg stays empty.
			_cfg = String.Format("{0:0000}{1:00}01", p.Year, p.Period)

		Catch ex As Exception
		End Try

		Dim p2 As SmartPeriod
		Try
			p2 = SmartPeriod.StringToPeriod(_toPeriod)
			' End bound always uses day 31; for example, year 2023 period 12 gives "20231231".
			_ld = String.Format("{0:0000}{1:00}31", p2.Year, p2.Period)

		Catch ex As Exception
		End Try

		' The selector is given the two computed bounds, and _cfg and _ld are then passed to the
		' dataset query.
		RangeSelectorDate.SelectValue(_cfg, _ld, "Chọn khoảng thời gian để chạy báo cáo", "")

		_class = ValueSelector.SelectValue("SY", "Chọn niên khóa để chạy báo cáo", "")

		' If no school year is chosen, the first school year of the current period is used.
		If String.IsNullOrEmpty(_class) Then
			_class = BO.SYInfoList.Period2FirstSY(SmartPeriod.CurrentPeriod())
		End If


		v = BO.SMList.BaoCaoLuuChuyenHocSinh_Dataset(_cfg, _ld, _class)

		' "Excel" writes the file and then opens it, while "Report" hands the datasets to the DGUI
		' command. Any other cmd does nothing.
		If v.Count > 0 Then
			If cmd = "Excel" Then
				BO.FlexelReporter.CreateReport(v, rptModule)

				Process.Start(BO.FlexelReporter.GetReportFileName(rptModule))
				Me.SendMsg("Báo cáo được ghi ra tệp Excel '{0}.xls'. Đang mở ...", rptModule)

			ElseIf cmd = "Report" Then
				SendCmd("DGUI", New RD_ParamsBag With {.RdCode = rptModule, .Data = v})
			End If

		Else
			SendMsg("Không có dữ liệu")
		End If

	End Sub

	Private Sub SMQUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Action bar changes are skipped in the designer.
		If Not Me.DesignMode Then
			ActionBar1.RemoveCommand("Select")
			ActionBar1.RemoveCommand("GenerateRevenue")
			ActionBar1.AddCommand("Report")
			ActionBar1.AddCommand("Update")
			ActionBar1.AddCommand("SendData")

			ActionBar1.MakeupMyButtons()

		End If


		' The saved layout is tried first. If it throws, the grid is rebuilt from global
		' properties, the column definitions and localization.
		Try
			CmsGridEx1.LoadLayout(IsolatedFileName)
			GridExDecor.DecorateMeWithLayout(GridEX1, GridExCol_SMQ)
		Catch ex As Exception
			GridExDecor.SetGridGlobalProperties(GridEX1)
			GridExDecor.ArrangeMyColumnsWithLayout(GridEX1, GridExCol_SMQ)
			velvatix.UI.Localization.Localize(GridEX1)
			GridExDecor.DecorateMeWithLayout(GridEX1, GridExCol_SMQ)
		End Try

		' These run whatever layout was loaded. The select column is what SendData's checked rows
		' depend on.
		GridExDecor.RemoveAllFilters(GridEX1)
		GridExDecor.ShowSelectColumn(GridEX1)

		GridExDecor.SetKryptonThemes(GridEX1)
		GridExDecor.SetFirstCurrentCell(GridEX1)

		btnNavPosition.Visible = True
		btnQuery.Visible = True
	End Sub

	Protected Overrides Sub RouteCommand(ByVal cmd As String)
		Dim _sy As String
		Dim _sb As Text.StringBuilder
		Dim _Counter As Integer
		Try
			Select Case cmd
				Case "NavPosition", "Query"
					' Only _fromPeriod falls back to "C" when empty. _toPeriod is used as
					' selected.
					RangeSelector.SelectValue("Period", _fromPeriod, _toPeriod, "Chọn kỳ để xem danh sách học sinh lưu chuyển", "")
					_fromPeriod = Nz(_fromPeriod, "C")

					RefreshUIPart()
				Case "Report", "Excel"
					FlexcelOuput(cmd)

				Case "Update"
					' The "00" school ID is refused here. Any exception in this Case reaches the
					' outer Catch and is shown through SendMsg.
					If BO.psmContext.SchoolID = "00" Then
						ExceptionThower.BusinessRuleStop("Cập nhật danh sách đăng ký học sinh dựa trên phiếu thu chỉ có thể thực hiện được từ các trường")
					End If

					If ConfirmDialog.Confirm("Tăng học sinh dựa trên các phiếu thu. Tiến hành ?") <> DialogResult.OK Then
						Exit Select
					End If

					If String.IsNullOrEmpty(_fromPeriod) Then
						_fromPeriod = SmartPeriod.CurrentPeriod().toSunPeriod()
					End If

					' The school year comes from _fromPeriod, or from the current period if
					' _fromPeriod is empty.
					_sy = BO.SYInfoList.Period2FirstSY(New SmartPeriod(_fromPeriod))


					_sb = New Text.StringBuilder

					BO.ST.Updated_STMOV_FromCashReceipts(_sb, _sy)

					RefreshUIPart()
					SendMsg("Đã cập nhật xong.")
					' The builder collects text from the update, and it is shown only when
					' something was written.
					If _sb.Length > 0 Then ConfirmDialog.Confirm(_sb.ToString)

				Case "StudentIn"
					SendCmd("SMIN")
				Case "StudentOut"
					SendCmd("SMOUT")
				Case "StudentMove"
					SendCmd("SMTRN")
				Case "SendData"
					_Counter = 0
					Dim _schoolID As String = String.Empty
					' Counts checked rows whose SendData returns more than zero and gathers their
					' school IDs as a comma-prefixed list, for example ",01,02".
					For Each row As Janus.Windows.GridEX.GridEXRow In GridEX1.GetCheckedRows

						If Not row.DataRow Is Nothing Then
							Dim sm As BO.SM = row.DataRow
							If sm.SendData > 0 Then
								_Counter += 1
								If Not _schoolID.Contains(sm.SchoolID) Then
									_schoolID &= "," & sm.SchoolID
								End If
							End If
						End If
					Next

					Me.SendMsg("{0} lưu chuyển hs của trường {1} được gửi đi", _Counter, _schoolID)
					RefreshUIPart()
				Case Else
					MyBase.RouteCommand(cmd)
			End Select

		Catch ex As Exception
			SendMsg(ex)
		End Try
		' Runs after the Try block, so it resets the wait cursor set by FlexcelOuput even when a
		' command fails.
		Me.Cursor = Cursors.Arrow


	End Sub

	Public Overrides Sub RefreshUIPart()
		' Reloads the list for the current range and rebinds it before the label and grid are
		' updated.
		_List = BO.SMList.GetSMListByRegPeriod(_fromPeriod, _toPeriod)
		BindBO()

		Dim sta1 As SmartPeriod = SmartPeriod.StringToPeriod(_fromPeriod)
		Dim sta2 As SmartPeriod = SmartPeriod.StringToPeriod(_toPeriod)

		' The label shows one month when the end bound is empty or equal to the start.
		If sta2.IsEmpty OrElse sta1.Equals(sta2) Then
			btnNavPosition.Text = String.Format("Tháng {0}", sta1.Text)
		Else
			btnNavPosition.Text = String.Format("Từ tháng {0} đến tháng {1}", sta1.Text, sta2.Text)
		End If

		btnNavPosition.ExtraText = String.Empty

		' The grid is reset after rebinding, then the select column and first cell are restored.
		GridExDecor.UISheet_Reset(GridEX1)
		GridExDecor.ShowSelectColumn(GridEX1)
		GridExDecor.SetFirstCurrentCell(GridEX1)

	End Sub
End Class
