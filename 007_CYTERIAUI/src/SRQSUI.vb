' A query screen part that builds a student receivable query descriptor when constructed and
' routes action-bar commands against it. Extract checks the descriptor's criteria and sends the
' SQL it builds to "SRQUI". Print and Excel ask the user to pick a report layout of type "SRL",
' then turn the descriptor into a data table plus a parameter table. Print sends these to "DGUI",
' while Excel writes a report file and opens it. Other commands go to the base class, exceptions
' become messages, and the cursor is reset after every command.
Imports velvatix.Helper
Imports CYTERIA.BO

Public Class SRQSUI
    Inherits UIQueryPart
    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return SatResourceProxy.ResStr("SRQS")
        End Get
    End Property
    Public Overrides Function GetIdValue() As Object
        Return "SRQS"
    End Function
    Public Overrides Function isPermited() As Boolean
        Return velvatix.Security.Permission.isPermited(GetType(CYTERIA.BO.LA.LQList).ToString)
    End Function
    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return SatResourceProxy.ResImg("ST")
        End Get
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            ' If the factory throws, the error is reported and construction still completes.
            _QD = QDFactory.Student.StudentReceivable
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Private Sub SRQSUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Skips the runtime setup while the form designer hosts the control.
        If Me.DesignMode Then Return

        'Initial Action Bar
        ActionBar1.Cmds = {"Create", "Extract", "Print", "Excel"}
        ActionBar1.MakeupMyButtons()
    End Sub


    Private Sub FlexcelOuput(ByVal cmd As String)
        Dim RdInfo As String = String.Empty
        Dim RDInfoList = (From info In CYTERIA.BO.RDInfoList.GetRDInfoList
                         Where info.LayoutType = "SRL"
                         ).ToList
        ' An empty result means the user cancelled, so the method returns before the cursor
        ' changes.
        RdInfo = ValueSelector.SelectValue(RDInfoList, "Hãy chọn một mẫu báo cáo từ danh sách dưới đây", "")
        If String.IsNullOrEmpty(RdInfo) Then
            SendMsg("Hủy tác vụ báo cáo")
            Return
        End If

        ' RouteCommand restores the Arrow cursor after this method returns or throws.
        Me.Cursor = Cursors.WaitCursor
        Dim dt As DataTable = FlexelReporter.QD2Datatable(Me._QD)
        dt.TableName = "SRQUI"
        Dim dataSet As New List(Of DataTable)
        dataSet.Add(dt)
        ' The list holds the query rows first and the parameter table second.
        dataSet.Add(FlexelReporter.QD2Parameters(Me._QD)) 'Add params table

        If cmd = "Print" Then
            Dim data As New RD_ParamsBag
            data.RdCode = RdInfo
            data.Data = dataSet
            SendCmd("DGUI", data)
        ElseIf cmd = "Excel" Then
            CYTERIA.BO.FlexelReporter.CreateReport(dataSet, RdInfo)
            ' Opens the generated file with the shell's default handler for that file type.
            System.Diagnostics.Process.Start(CYTERIA.BO.FlexelReporter.GetReportFileName(RdInfo))
            SendMsg("Báo cáo đã được ghi vào tệp Excel {0}.xls. Đang mở {0}.xls ...", RdInfo)
        End If
    End Sub

    Protected Overrides Sub RouteCommand(ByVal command As String)
        Dim strSQL As String
        Try
            Select Case command
                Case "Extract"
                    ' Invalid criteria never reach BuildSQL.
                    If Me._QD.IsValidForSQL Then
                        strSQL = _QD.BuildSQL("", "")
                        Me.SendCmd("SRQUI", strSQL)
                    Else
                        SendMsg("Tiêu chí chưa được chọn đúng")
                    End If
                Case "Print", "Excel"
                    FlexcelOuput(command)
                Case Else
                    MyBase.RouteCommand(command)
            End Select
        Catch ex As Exception
            SendMsg(ex)
        End Try
        ' This runs after the Try block, so the wait cursor is cleared even when a command fails.
        Cursor = Cursors.Arrow
    End Sub
End Class
