' Lists pending stock issues (IA rows) in a Janus GridEX and lets the user act on the rows they
' check. The constructor starts with an empty list, and RefreshUIPart swaps in IAList.GetMHCRList
' and rebinds, so each command that changes data ends by refreshing. Approval stamps one entered
' reference on the checked rows and posts them through MI.PostHold_Partial. StudentCancel clears
' their hold, and Explode splits the current row into components. The grid uses a saved layout
' keyed by IsolatedFileName, falling back to GridExCol_MHCR.
Imports CYTERIA.BO.PI
Imports velvatix.Helper
Imports System.IO

Namespace PI

    Partial Public Class MHCRUI
        Inherits UISheet

        Private _MI As CYTERIA.BO.PI.MI

        ''' <summary>
        ''' Column definitions for the grid. Received, Issued and SValue2 use the business-value
        ''' format and are summed in the grid totals.
        ''' </summary>
        Public Shared GridExCol_MHCR As GridExDecor.GridExCol() = {New GridExDecor.GridExCol("AnalM0", "M0", True), _
                                                  New GridExDecor.GridExCol("MvmntDate", False), _
                                                  New GridExDecor.GridExCol("MvmntRef", False), _
                                                  New GridExDecor.GridExCol("ItemCode", False), _
                                                  New GridExDecor.GridExCol("Descriptn", False), _
                                                  New GridExDecor.GridExCol("Received", String.Empty, velvatix.Helper.Context.velvatixContext.FormatStr_BusinessValue, Janus.Windows.GridEX.AggregateFunction.Sum, False), _
                                                  New GridExDecor.GridExCol("Issued", String.Empty, velvatix.Helper.Context.velvatixContext.FormatStr_BusinessValue, Janus.Windows.GridEX.AggregateFunction.Sum, False), _
                                                  New GridExDecor.GridExCol("LatCost", True), _
                                                  New GridExDecor.GridExCol("SValue2", String.Empty, velvatix.Helper.Context.velvatixContext.FormatStr_BusinessValue, Janus.Windows.GridEX.AggregateFunction.Sum, True), _
                                                  New GridExDecor.GridExCol("AnalM1", "M1", True), _
                                                  New GridExDecor.GridExCol("AnalM2", "M2", True), _
                                                  New GridExDecor.GridExCol("AnalM3", "M3", True), _
                                                  New GridExDecor.GridExCol("AnalM4", "M4", True), _
                                                  New GridExDecor.GridExCol("AnalM5", "M5", True), _
                                                  New GridExDecor.GridExCol("AnalM6", "M6", True), _
                                                  New GridExDecor.GridExCol("AnalM7", "M7", True), _
                                                  New GridExDecor.GridExCol("AnalM8", "M8", True), _
                                                  New GridExDecor.GridExCol("AnalM9", "M9", True)}

        Public Overrides Function GetIdValue() As Object
            Return "MHCR"
        End Function
        ''' <summary>
        ''' Also names the saved grid layout loaded in MHCRUI_Load.
        ''' </summary>
        Public Overrides ReadOnly Property IsolatedFileName() As String
            Get
                Return "MHCR"
            End Get
        End Property
        Public Overrides ReadOnly Property PartTitle() As String
            Get
                Return "Xuất kho từ các phiếu thu"
            End Get
        End Property

        Public Overrides ReadOnly Property Image() As System.Drawing.Image
            Get
                Return velvatix.Helper.SatResourceProxy.ResImg("MHCR")
            End Get
        End Property

        ''' <summary>
        ''' Each row gets its group header text and, where it applies, the explodable style.
        ''' </summary>
        Protected Overrides Sub GridEX1_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
            GridExDecor.GridEX1_GroupHeaderDescription(Me.GridEX1, e)
            GridExDecor.GridEX1_ExplodableStyle(Me.GridEX1, e)
        End Sub

        Public Sub New()
            MyBase.SecurityKey = "PSM.BO.PI.MHCR"
            ' This call is required by the Windows Form Designer.
            InitializeComponent()
            ' An empty list gives the part something to bind before RefreshUIPart loads the real
            ' data.
            Me._List = CYTERIA.BO.PI.IAList.NewIAList
            ' Add any initialization after the InitializeComponent() call.

        End Sub

        Private Sub MHCRUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            If Me.DesignMode Then
                Exit Sub
            Else

                Try
                    ' If the saved layout cannot be loaded, the catch rebuilds the grid from
                    ' global properties and GridExCol_MHCR. A failure there too is ignored, so the
                    ' part still opens. The filter, cell, style and theme steps after the Try run
                    ' in either case.
                    Me.ActionBar1.Cmds = New String() {"Explode", "Approval", "StudentCancel", "|", "Report"}
                    Me.ActionBar1.MakeupMyButtons()
                    Me.CmsGridEx1.LoadLayout(Me.IsolatedFileName)
                    GridExDecor.DecorateMeWithLayout(Me.GridEX1, GridExCol_MHCR)
                Catch ex As Exception
                    Try
                        GridExDecor.SetGridGlobalProperties(Me.GridEX1)
                        GridExDecor.ArrangeMyColumnsWithLayout(Me.GridEX1, GridExCol_MHCR)
                        GridExDecor.DecorateMeWithLayout(Me.GridEX1, GridExCol_MHCR)
                    Catch
                    End Try
                End Try
                GridExDecor.RemoveAllFilters(Me.GridEX1)
                GridExDecor.SetFirstCurrentCell(Me.GridEX1)
                GridExDecor.Add_Explodable_Styles(Me.GridEX1)
                Me.btnQuery.Visible = False
                GridExDecor.SetKryptonThemes(Me.GridEX1)
            End If
        End Sub

        Public Overrides Sub RefreshUIPart()
            Me.Cursor = Cursors.WaitCursor
            ' Every refresh reloads the list from the data source, replacing _List. It then
            ' rebinds and shows the checkbox column that GetSelectedIA reads.
            Me._List = CYTERIA.BO.PI.IAList.GetMHCRList
            Me.BindBO()
            GridExDecor.ShowSelectColumn(Me.GridEX1)
            Me.Cursor = Cursors.Arrow
        End Sub

        ''' <summary>
        ''' Collects the IA objects behind checked rows, skipping rows whose data object is missing
        ''' or is not an IA.
        ''' </summary>
        Private Function GetSelectedIA() As System.Collections.Generic.List(Of CYTERIA.BO.PI.IA)
            Dim result As New System.Collections.Generic.List(Of CYTERIA.BO.PI.IA)
            For Each GridRow As Janus.Windows.GridEX.GridEXRow In Me.GridEX1.GetCheckedRows
                If Not GridRow.DataRow Is Nothing AndAlso TypeOf GridRow.DataRow Is CYTERIA.BO.PI.IA Then
                    result.Add(CType(GridRow.DataRow, CYTERIA.BO.PI.IA))
                End If
            Next
            Return result
        End Function

        Protected Overrides Sub RouteCommand(ByVal cmd As String)
            Try
                Select Case cmd
                    Case "Approval"
                        Dim myList As System.Collections.Generic.List(Of CYTERIA.BO.PI.IA) = Me.GetSelectedIA()
                        If myList.Count = 0 Then
                            Me.SendMsg("Hãy chọn các dòng mà bạn muốn lập phiếu thu. Rồi bấm nút Duyệt")
                            Exit Sub
                        End If
                        ' The pattern .* accepts any text, so the same reference, even an empty
                        ' one, is written to every selected row before posting. The message shows
                        ' the number returned by PostHold_Partial.
                        Dim RecptRef As String = GetUserInputValue.GetStringMatchRegex(".*", "", "Nhập số bảng kê xuất nhập kho")
                        For Each item As CYTERIA.BO.PI.IA In myList
                            item.RecptRef = RecptRef
                        Next
                        Me.SendMsg("Nghiệp vụ kho số {0} đã được ghi sổ", CYTERIA.BO.PI.MI.PostHold_Partial(myList))
                        Me.RefreshUIPart()
                    ' Clears the hold on the checked rows, reusing the Approval prompt when none
                    ' are checked.
                    Case "StudentCancel"
                        Dim myList As System.Collections.Generic.List(Of CYTERIA.BO.PI.IA) = Me.GetSelectedIA()
                        If myList.Count = 0 Then
                            Me.SendMsg("Hãy chọn các dòng mà bạn muốn lập phiếu thu. Rồi bấm nút Duyệt")
                            Exit Sub
                        End If
                        CYTERIA.BO.PI.MI.ClearHold(myList)
                        Me.SendMsg("{0} nghiệp vụ kho được hủy", myList.Count)
                        Me.RefreshUIPart()
                    ' Uses only the current row, not the checked ones. The component document from
                    ' ExplodeIA is held before the parent row's hold is cleared, so the components
                    ' are stored before the parent is dropped.
                    Case "Explode"
                        If Not Me.GridEX1.CurrentRow Is Nothing AndAlso Not Me.GridEX1.CurrentRow.DataRow Is Nothing Then
                            Dim currentIA As CYTERIA.BO.PI.IA = CType(Me.GridEX1.CurrentRow.DataRow, CYTERIA.BO.PI.IA)
                            If currentIA.Explodable Then
                                Dim pkgM As CYTERIA.BO.PI.MI = CYTERIA.BO.PI.MI.ExplodeIA(currentIA)
                                pkgM.Hold()
                                Dim myList As New System.Collections.Generic.List(Of CYTERIA.BO.PI.IA)
                                myList.Add(currentIA)
                                CYTERIA.BO.PI.MI.ClearHold(myList)
                                Me.SendMsg("{0} đã được tách thành {1} thành phần con", currentIA.ItemCode, pkgM.Count)
                                Me.RefreshUIPart()
                            Else
                                Me.SendMsg("{0} không có thành phần con", currentIA.ItemCode)
                            End If
                        End If
                    ' Writes _List to a report file, then opens that file with the program the
                    ' system associates with its type.
                    Case "Excel"
                        CYTERIA.BO.FlexelReporter.CreateReportForList(Of CYTERIA.BO.PI.IA)(Me._List, "MHCRUI")
                        Me.SendMsg("Dữ liệu được chuyển qua file Excel {0}.", CYTERIA.BO.FlexelReporter.GetReportFileName("MHCRUI"))
                        System.Diagnostics.Process.Start(CYTERIA.BO.FlexelReporter.GetReportFileName("MHCRUI"))
                    Case "Report"
                        ' Passes the current list and the MHCRUI report code to DGUI for display.
                        Me.SendCmd("DGUI", New RD_ParamsBag With {.Data = Me._List, .RdCode = "MHCRUI"})
                    Case Else
                        MyBase.RouteCommand(cmd)
                End Select
            Catch ex As Exception
                Me.SendMsg(ex)
            End Try
        End Sub

    End Class
End Namespace
