' Lists held (temporarily saved) stock movements and lets the user delete, amend or report on the
' selected one. The constructor and RefreshUIPart fill the inherited _List with the same
' GetHeldMovements query, and MHUI_Load shapes the grid from GridExCol_MH. Keyboard shortcuts,
' grid double-clicks and action commands all end in RouteCommand. Each row-based command reads the
' batch number from the current grid row and acts on it. Amend hands a full held movement to the
' "MED" command and closes this sheet, while Report and Excel pass it to FlexcelOuput.
Option Explicit On
Option Strict On

Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports velvatix.Communicate
Imports velvatix.Helper.ValueSelector

Namespace PI
Public Class MHUI
    Inherits UISheet

    Public Sub New()
        MyBase.New()

        ' The list is loaded before designer initialization, using the same query RefreshUIPart
        ' repeats later.
        _List = CYTERIA.BO.PI.MInfoList.GetHeldMovements()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        SecurityKey = "psm.BO.PI.MH"
    End Sub

#Region " Specific "

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "Phiếu kho tạm lưu"
        End Get
    End Property

    Public Overrides Function GetIdValue() As Object
        ' Returns the same constant that IsolatedFileName supplies as the saved grid-layout name.
        Return "MHUI"
    End Function

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return velvatix.Helper.SatResourceProxy.ResImg("Hold")
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property IsolatedFileName() As String
        Get
            Return "MHUI"
        End Get
    End Property


    ''' <summary>
    ''' Column specification used both to decorate a restored layout and to arrange columns when no
    ''' layout loads. The four numeric columns use the business-value format and show a Sum
    ''' aggregate.
    ''' </summary>
    Public GridExCol_MH() As GridExDecor.GridExCol = New GridExDecor.GridExCol() _
                {New GridExDecor.GridExCol("BatchNo", False), _
                 New GridExDecor.GridExCol("MvmntDate", False), _
                 New GridExDecor.GridExCol("RiInd", False), _
                 New GridExDecor.GridExCol("MvmntType", False), _
                 New GridExDecor.GridExCol("Quantity", String.Empty, velvatixContext.FormatStr_BusinessValue, Janus.Windows.GridEX.AggregateFunction.Sum, False), _
                 New GridExDecor.GridExCol("Value1", String.Empty, velvatixContext.FormatStr_BusinessValue, Janus.Windows.GridEX.AggregateFunction.Sum, False), _
                 New GridExDecor.GridExCol("Value2", String.Empty, velvatixContext.FormatStr_BusinessValue, Janus.Windows.GridEX.AggregateFunction.Sum, False), _
                 New GridExDecor.GridExCol("Value3", String.Empty, velvatixContext.FormatStr_BusinessValue, Janus.Windows.GridEX.AggregateFunction.Sum, False), _
                 New GridExDecor.GridExCol("Period", False), _
                 New GridExDecor.GridExCol("IdEntered", False)}

    Private Sub MHUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' If restoring the saved layout or decorating it throws, the grid falls back to global
        ' properties plus the column list. A failure in that fallback is swallowed so the sheet
        ' still opens.
        Try
            CmsGridEx1.LoadLayout(IsolatedFileName)
            GridExDecor.DecorateMeWithLayout(Me.GridEX1, Me.GridExCol_MH)
        Catch exp As Exception
            Try
                GridExDecor.SetGridGlobalProperties(Me.GridEX1)
                GridExDecor.ArrangeMyColumnsWithLayout(Me.GridEX1, Me.GridExCol_MH)
            Catch ex As Exception

            End Try
        End Try


        ' These steps run whichever layout path succeeded.
        GridExDecor.RemoveAllFilters(Me.GridEX1)
        GridExDecor.SetFirstCurrentCell(Me.GridEX1)
        GridExDecor.SetKryptonThemes(Me.GridEX1)
        GridExDecor.HideSelectColumn(Me.GridEX1)

        ' The grid is given no Enter-key behaviour.
        Me.GridEX1.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.None

    End Sub

#Region "keyboard"

    ''' <summary>
    ''' Maps the letters S, D and X to Select, Delete and Exit. Any other letter is forwarded
    ''' through SendCmd, so Amend, Report and Refresh have no letter here.
    ''' </summary>
    Protected Sub ActionBox_KeyPress(ByVal Shortcut As String)

        'actionbox on click of key CTRL-S
        'find the button corresponding in the list and send cmd to containter
        Select Case Shortcut
            Case "S"
                RouteCommand("Select")

            Case "D"
                RouteCommand("Delete")

            Case "X"
                RouteCommand("Exit")

            Case Else
                SendCmd(Shortcut)

        End Select

    End Sub
#End Region

    ''' <summary>
    ''' The layout code comes from the movement type's DocFormat. When that is empty, the user picks
    ''' one from the "ML" layouts, and an empty pick cancels before any data is built.
    ''' </summary>
    Private Sub FlexcelOuput(ByVal cmd As String, ByVal pM As BO.PI.M)

        Dim layouttype As String
        layouttype = pM.MvmntTypeInfo.DocFormat
        Dim _layoutList As BO.RDInfoList = BO.RDInfoList.GetRDInfoList_ByLayoutType("ML")

        If (String.IsNullOrEmpty(layouttype)) Then
            layouttype = ValueSelector.SelectValue(_layoutList, SatResourceProxy.ResStr("Movement doesn't have a default layout. Please select one layout below"), "")
        End If

        If (String.IsNullOrEmpty(layouttype)) Then
            SendMsg(SatResourceProxy.ResStr("Cancel preview report"))
            Exit Sub
        End If

        ' The wait cursor is not reset here; the last line of RouteCommand restores it.
        Me.Cursor = Cursors.WaitCursor

        Dim _MQData As List(Of DataTable) = BO.DataSetFactory.GetMQDataset(pM)
        If cmd = "Report" OrElse cmd = "Print" Then

            Dim _ReportParam As New RD_ParamsBag
            _ReportParam.RdCode = layouttype
            _ReportParam.Data = _MQData
            SendCmd("DGUI", _ReportParam)

        ElseIf cmd = "Excel" Then
            BO.FlexelReporter.CreateReport(_MQData, layouttype)

            ' Opens the file whose name GetReportFileName returns for the same layout code, using
            ' the shell's default application for that file.
            Process.Start(BO.FlexelReporter.GetReportFileName(layouttype))
            SendMsg(SatResourceProxy.ResStr("Movement data has been report to the Excel file {0}.xls. Openning {0}.xls ..."), layouttype)

        End If

    End Sub

    ''' <summary>
    ''' Row-based commands require both CurrentRow and its DataRow, so without a selection they do
    ''' nothing. Any exception is reported through SendMsg, and the cursor ends as an arrow in every
    ''' path.
    ''' </summary>
    Protected Overrides Sub RouteCommand(ByVal command As String)
        Try

            Select Case command
                Case "Select" '=========================================================
                    'do nothing


                Case "Delete" '=========================================================
                    If GridEX1.CurrentRow IsNot Nothing AndAlso GridEX1.CurrentRow.DataRow IsNot Nothing Then
                        ' Only the batch number is taken from the MInfo row; everything else is
                        ' reloaded by batch number.
                        Dim batchNo As String = DirectCast(GridEX1.CurrentRow.DataRow, BO.PI.MInfo).BatchNo

                        ' Cancelling leaves the list untouched. Confirming deletes by batch number
                        ' and then reloads the whole list through RefreshUIPart.
                        If ConfirmDialog.Confirm(SatResourceProxy.ResStr("DeleteHoldMovement")) <> Windows.Forms.DialogResult.OK Then
                            Exit Select
                        Else
                            BO.PI.M.DeleteM(batchNo)
                            SendMsg(SatResourceProxy.ResStr("MDeleted"))
                            RefreshUIPart()
                        End If
                    End If


                Case "Amend" '=========================================================
                    If GridEX1.CurrentRow IsNot Nothing AndAlso GridEX1.CurrentRow.DataRow IsNot Nothing Then
                        Dim batchNo As String = DirectCast(GridEX1.CurrentRow.DataRow, BO.PI.MInfo).BatchNo
                        ' Loads the full held movement and asks which existing references it would
                        ' be appended to. The prompt lists them numbered, each on a new line; for
                        ' refs A and B the text is a newline, " 1-A,", then a newline and " 2-B,".
                        Dim _dMh As BO.PI.M = BO.PI.M.GetHoldMovement(batchNo)
                        Dim _idList As List(Of String) = _dMh.GetRefs_ToBeAppendTo()
                        Dim _idListSt As String
                        If _idList.Count > 0 Then
                            _idListSt = String.Empty
                            For i As Integer = 0 To _idList.Count - 1
                                _idListSt &= String.Format("{2} {0}-{1},", i + 1, _idList(i), vbCrLf)
                            Next
                            If ConfirmDialog.Confirm(SatResourceProxy.ResStr("Đã có phiếu kho số {0}. Bạn muốn ghi thêm dòng vào phiếu này?"), _idListSt) <> Windows.Forms.DialogResult.OK Then
                                Exit Select
                            End If
                        End If

                        ' Reached when there are no such references or the user confirms. The
                        ' movement is handed to the "MED" command and this sheet closes.
                        SendCmd("MED", _dMh)
                        Close()
                    End If


                Case "Refresh" '=========================================================
                    Me.RefreshUIPart()


                Case "Report", "Excel" '=========================================================
                    If GridEX1.CurrentRow IsNot Nothing AndAlso GridEX1.CurrentRow.DataRow IsNot Nothing Then
                        ' Both commands reload the full movement by batch number, because the grid
                        ' row holds only MInfo.
                        FlexcelOuput(command, BO.PI.M.GetHoldMovement(DirectCast(GridEX1.CurrentRow.DataRow, BO.PI.MInfo).BatchNo))
                    End If


                Case Else
                    MyBase.RouteCommand(command)

            End Select


        Catch ex As Exception
            SendMsg(ex)
            Cursor = Cursors.Arrow
        End Try
        Cursor = Cursors.Arrow

    End Sub

    Private Sub CmsGridEx1_MenuItemSelected(ByVal sender As Object, ByVal cmd As String) Handles CmsGridEx1.MenuItemSelected

        Select Case cmd
        End Select

    End Sub


    ''' <summary>
    ''' Repeats the constructor's query, rebinds, and resets the UI, so deletions are reflected.
    ''' </summary>
    Public Overrides Sub RefreshUIPart()
        'load data
        _List = CYTERIA.BO.PI.MInfoList.GetHeldMovements()

        BindBO()

        UIReset()
    End Sub


    Private Sub GridEX1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.DoubleClick
        ' Double-clicking a row behaves like the Amend command.
        RouteCommand("Amend")
    End Sub


End Class
End Namespace
