' Shows the saved query definitions in a grid and hands the chosen one on to the QDSUI part to be
' run. RefreshUIPart reloads the list and rebinds the grid. Load sets up the single Extract
' command and the grid layout. The Extract button, the Enter key and a row double-click all reach
' RouteCommand through ActionBar1.RunCommand. RouteCommand reads the current row, loads the full
' QD by its QdId and sends a clone of it to QDSUI.
Imports velvatix.UI
Imports velvatix.Helper
Imports CYTERIA.BO
Imports velvatix.BO.SQLBuilder
Imports velvatix.BO


Public Class QDRUI
    Inherits UISheet

    ''' <summary>
    ''' Column set used by Load both when a saved layout is applied and when columns are positioned
    ''' from scratch; QuerySource and AnalQ1 to AnalQ9 carry the captions Q0 to Q9.
    ''' </summary>
    Private Shared GridExCol_QDR() As GridExDecor.GridExCol = {New GridExDecor.GridExCol("QdId", False), _
                                                               New GridExDecor.GridExCol("Description", False), _
                                                               New GridExDecor.GridExCol("Owner", False), _
                                                               New GridExDecor.GridExCol("Share", False), _
                                                               New GridExDecor.GridExCol("QuerySource", "Q0", False), _
                                                               New GridExDecor.GridExCol("AnalQ1", "Q1", False), _
                                                               New GridExDecor.GridExCol("AnalQ2", "Q2", False), _
                                                               New GridExDecor.GridExCol("AnalQ3", "Q3", False), _
                                                               New GridExDecor.GridExCol("AnalQ4", "Q4", False), _
                                                               New GridExDecor.GridExCol("AnalQ5", "Q5", False), _
                                                               New GridExDecor.GridExCol("AnalQ6", "Q6", False), _
                                                               New GridExDecor.GridExCol("AnalQ7", "Q7", False), _
                                                               New GridExDecor.GridExCol("AnalQ8", "Q8", False), _
                                                               New GridExDecor.GridExCol("AnalQ9", "Q9", False)}

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return SatResourceProxy.ResStr("QDR")
        End Get
    End Property

    Public Overrides Function GetIdValue() As Object
        Return "QDRUI"
    End Function

    Public Overrides ReadOnly Property IsolatedFileName() As String
        Get
            Return "QDRUI"
        End Get
    End Property

    Public Sub New()
        ' The same key is given to the action bar below and is also used by QDSUI.
        SecurityKey = "psm.BO.SQLBuilder.QDR"
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _List = CYTERIA.BO.QDInfos.EmptyQDInfos()
        ActionBar1.BOFullName = SecurityKey
    End Sub

    Public Overrides Sub RefreshUIPart()
        ' The QDInfoList cache is invalidated before GetQDInfos so that the reload is not served
        ' from the earlier cached list.
        velvatix.BO.SQLBuilder.QDInfoList.InvalidateCache()
        _List = CYTERIA.BO.QDInfos.GetQDInfos()
        BindBO()
        ' After rebinding, filters are cleared and the first cell is made current, as in Load.
        GridExDecor.RemoveAllFilters(GridEX1)
        GridExDecor.SetFirstCurrentCell(GridEX1)
        GridEX1.HideSelectColumn()
    End Sub

    Private Sub QDRUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' In the designer the body is skipped because it loads layouts and builds commands.
        If Me.DesignMode Then Exit Sub
        Try
            ActionBar1.Cmds = {"Extract"}
            ActionBar1.MakeupMyButtons()
            ' If the saved layout cannot be loaded, the catch positions the columns from
            ' GridExCol_QDR and then decorates the grid, so the sheet still opens.
            CmsGridEx1.LoadLayout(IsolatedFileName)
            GridEx1.DecorateMeWithLayout(GridExCol_QDR)
        Catch ex As Exception
            GridEx1.PositioningColumns(GridExCol_QDR)
            GridEx1.DecorateMeWithLayout(GridExCol_QDR)
        End Try
        GridExDecor.RemoveAllFilters(GridEX1)
        GridExDecor.SetFirstCurrentCell(GridEX1)
        velvatix.UI.Localization.Localize(Me)
        GridEx1.SetKryptonThemes()
        GridEX1.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        GridEX1.HideSelectColumn()
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case "Extract"
                    ' Any exception here, including the one raised when no row is selected, is
                    ' shown by SendMsg in the catch below.
                    Dim pQDinfo As QDinfo = GetCurrentQDInfo()
                    Dim pQD As QD = QD.GetQD(pQDinfo.QdId)
                    ' QDSUI receives a clone, not the loaded QD, under the same QdId.
                    SendCmd("QDSUI", pQD.CloneQD(pQDinfo.QdId))
                Case Else
                    MyBase.RouteCommand(cmd)

            End Select
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Private Function GetCurrentQDInfo() As QDinfo
        ' Both the current row and its DataRow must exist; otherwise BusinessRuleStop is called
        ' with the message, and Nothing is returned if it comes back.
        If GridEX1.CurrentRow IsNot Nothing AndAlso GridEX1.CurrentRow.DataRow IsNot Nothing Then
            Return CType(GridEX1.CurrentRow.DataRow, QDinfo)
        Else
            ExceptionThower.BusinessRuleStop("Hãy chọn truy vấn để chạy")
            Return Nothing
        End If
    End Function

    Protected Overrides Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Only Enter is handled, and MyBase is not called, so the base class does not handle any
        ' other key.
        If e.KeyCode = Keys.Enter Then ActionBar1.RunCommand("Extract")
    End Sub

    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ActionBar1.RunCommand("Extract")
    End Sub
End Class
