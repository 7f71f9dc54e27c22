' Criteria screen for the item listing. The constructor builds the query definition _QD and hides
' saved queries. RouteCommand sends Excel, Report and Print to FlexcelOuput. FlexcelOuput asks for
' an "IL" layout, builds data tables from _QD, and then either writes and opens an Excel file or
' passes the tables to the DGUI part.
Imports velvatix.Helper
Imports CYTERIA.BO.PI

Namespace PI
Partial Public Class ILSUI
    Inherits UIQueryPart

    Sub New()
        MyBase.New()

        SecurityKey = "velvatix.BO.PI.IL"

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            ' If building the query definition fails, the error is shown and construction still
            ' completes.
            _QD = BO.QDFactory.Movement.BuildItemListing()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        _workingMode = WorkingMode.HideMyQueries
    End Sub
    Public Overrides Function GetIdValue() As Object
        Return "ILS"
    End Function
    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "In thẻ kho - Tiêu chí"
        End Get
    End Property

    Private Sub FlexcelOuput(ByVal cmd As String)
        Dim rds As CYTERIA.BO.RDInfoList
        rds = BO.RDInfoList.GetRDInfoList_ByLayoutType("IL")
        Dim rCode As String
        rCode = ValueSelector.SelectValue(rds, SatResourceProxy.ResStr("Please select one layout below"), "")
        ' An empty selection counts as a cancel. It returns before the wait cursor is set.
        If String.IsNullOrEmpty(rCode) Then
            SendMsg(SatResourceProxy.ResStr("Cancel preview report"))
            Return
        End If

        Me.Cursor = Cursors.WaitCursor

        Dim ds As List(Of DataTable) = BO.DataSetFactory.GetILDataset(_QD)

        Select Case cmd
            Case "Excel"
                BO.FlexelReporter.CreateReport(ds, rCode)
                ' Opens the file that CreateReport just wrote for the chosen layout, using the
                ' shell's default program.
                Diagnostics.Process.Start(BO.FlexelReporter.GetReportFileName(rCode))
                SendMsg(SatResourceProxy.ResStr("Thẻ kho đã được ghi ra tệp Excel {0}.xls. Đang mở {0}.xls ..."), rCode)
            Case "Report", "Print"
                ' Report and Print are not told apart here. Both send the same tables and layout
                ' code to DGUI.
                Me.SendCmd("DGUI", New RD_ParamsBag With {.Data = ds, .RdCode = rCode})
        End Select

        Me.Cursor = Cursors.Arrow
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case "Excel", "Report", "Print"
                    FlexcelOuput(cmd)
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            SendMsg(ex)
            ' FlexcelOuput's own cursor reset is skipped when it throws, so the cursor is restored
            ' here.
            Me.Cursor = Cursors.Arrow
        End Try
        Me.Cursor = Cursors.Arrow
    End Sub

End Class

End Namespace
