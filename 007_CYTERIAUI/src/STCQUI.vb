' Lists the cash receipts of one student and prints the current one. The student code comes from
' Args.ID when the sheet opens, and RefreshUIPart loads that student's receipts. The grid reuses
' the column layout of CJHoldUI. Report reloads the full receipt, picks a report definition and
' sends the data to DGUI.
Option Explicit On
Option Strict On
Imports velvatix
Imports velvatix.Helper
Imports CYTERIA.BO
Imports CYTERIA.BO.RS
Public Class STCQUI
    Inherits UISheet


    Public Overrides Function GetIdValue() As Object
        Return "STCQUI"
    End Function

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return SatResourceProxy.ResImg("CJLUI")
        End Get
    End Property

    Public Sub New(ByVal Args As Helper.velvatixCmdArgs)
        MyBase.New()
        SecurityKey = "PSM.BO.CJ"

        ' Without an ID, _stCode stays empty and the sheet queries with an empty code.
        If Args IsNot Nothing AndAlso Args.ID IsNot Nothing Then
            _stCode = Args.ID
        End If

        ' Option Strict On requires this explicit cast to IQueryWorkSheet.
        _List = CType(CJInfoList.BlankCJInfoList, IQueryWorkSheet)
        InitializeComponent()

    End Sub
    Private _stCode As String = String.Empty

    Public Overrides ReadOnly Property IsolatedFileName() As String
        Get
            Return "STCQUI"
        End Get
    End Property

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "Các phiếu thu của học sinh"
        End Get
    End Property

    Private Sub LoadData(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        If Me.DesignMode = False Then
            ' The DesignMode check keeps this setup out of the designer. The command list is
            ' cleared first, so Report is the only command added here.
            ActionBar1.Cmds = {}
            ActionBar1.AddCommand("Report")
            ActionBar1.MakeupMyButtons()
        End If

        ' If the saved layout cannot be loaded, the grid is rebuilt from CJHoldUI's columns.
        Try
            CmsGridEx1.LoadLayout(IsolatedFileName)
            GridExDecor.DecorateMeWithLayout(Me.GridEX1, CJHoldUI.GridExCol_CJH)
            GridExDecor.SetFirstCurrentCell(GridEX1)
        Catch ex As Exception
            GridExDecor.SetGridGlobalProperties(GridEX1)
            GridExDecor.DecorateMeWithLayout(Me.GridEX1, CJHoldUI.GridExCol_CJH)
            GridExDecor.PositioningColumns(GridEX1, CJHoldUI.GridExCol_CJH)
        End Try
        GridExDecor.SetFirstCurrentCell(GridEX1)
        GridExDecor.SetKryptonThemes(Me.GridEX1)

        btnQuery.Visible = True
    End Sub
    Public Overrides Sub RefreshUIPart()
        _List = CJInfoList.GetCJInfoListByStudent(_stCode)
        BindBO()
        ' The description combines the student code with its description from STInfoList.
        Me.Part.ValuesPrimary.Description = String.Format("{0}-{1}", _stCode, STInfoList.GetDescription(_stCode))
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)

        Select Case cmd
            Case "Report"
                Try
                    ' Nothing happens when there is no current row or the row has no data behind
                    ' it.
                    If GridEX1.CurrentRow Is Nothing Then Exit Sub
                    If GridEX1.CurrentRow.DataRow Is Nothing Then Exit Sub
                    Dim en As CJInfo = CType(GridEX1.CurrentRow.DataRow, CJInfo)
                    ' The full receipt is reloaded by journal number and site. The journal type
                    ' supplies the report definition, and the user picks one from "RD" only when
                    ' that definition is empty.
                    Dim _o As CJH = CJH.GetCJH(en.JrnalNo, en.Site)
                    Dim rd As String = _o.JrnalTypeInfo.ReportDefinition
                    If String.IsNullOrEmpty(rd) Then
                        rd = ValueSelector.SelectValue("RD", "Chọn định dạng in phiếu")
                    End If
                    If String.IsNullOrEmpty(rd) Then Exit Sub

                    ' CJ2Dataset turns the receipt into tables that go to DGUI together with the
                    ' chosen report code.
                    Dim bod As List(Of DataTable) = CJUI.CJ2Dataset(_o)
                    SendCmd("DGUI", New RD_ParamsBag With {.RdCode = rd, .Data = bod})
                Catch ex As Exception
                    ' Only Report is wrapped in Try, so errors from base commands are not caught
                    ' here.
                    SendMsg(ex)
                End Try
            Case Else
                MyBase.RouteCommand(cmd)
        End Select

    End Sub
End Class
