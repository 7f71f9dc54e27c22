' Shows the receivable detail lines of one student, taken from LQList by student code. The code
' comes from Args.ID and can be changed with Query, which reloads only when a different student is
' picked. Amend opens SRQUI with a query for that student's unallocated receivables. The grid uses
' SRQUI's column layout.
Option Explicit On
Option Strict On
Imports velvatix
Imports velvatix.Helper
Imports CYTERIA.BO
Imports CYTERIA.BO.RS
Imports CYTERIA.BO.LA
Public Class STLQUI
    Inherits UISheet

    Public Sub New(ByVal Args As Helper.velvatixCmdArgs)
        MyBase.New()
        SecurityKey = "PSM.BO.LQList"


        ' Without an ID, _stCode stays empty until Query picks a student.
        If Args IsNot Nothing AndAlso Args.ID IsNot Nothing Then
            _stCode = Args.ID
        End If

        _List = LQList.EmptyLQList
        InitializeComponent()

    End Sub

    Public Overrides Function GetIdValue() As Object
        Return "STLQ"
    End Function

    Private _stCode As String = String.Empty
    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return SatResourceProxy.ResImg("ST")
        End Get
    End Property

    Public Overrides ReadOnly Property IsolatedFileName() As String
        Get
            Return "STLQUI"
        End Get
    End Property

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "Chi tiết công nợ học sinh"
        End Get
    End Property

    Private Sub STLQUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Me.DesignMode = False Then
            ' The command list is replaced by Amend alone, and only outside the designer.
            ActionBar1.Cmds = {"Amend"}
            ActionBar1.MakeupMyButtons()
        End If

        ' If the saved layout fails to load, the grid falls back to SRQUI's columns.
        Try
            CmsGridEx1.LoadLayout(IsolatedFileName)
            GridExDecor.DecorateMeWithLayout(Me.GridEX1, SRQUI.GridExCol_SRQ)
            GridExDecor.SetFirstCurrentCell(GridEX1)

        Catch ex As Exception
            GridExDecor.SetGridGlobalProperties(GridEX1)
            GridExDecor.DecorateMeWithLayout(Me.GridEX1, SRQUI.GridExCol_SRQ)
            GridExDecor.PositioningColumns(GridEX1, SRQUI.GridExCol_SRQ)

        End Try
        ' Filters saved with a layout are cleared on every load.
        GridExDecor.RemoveAllFilters(GridEX1)
        GridExDecor.SetFirstCurrentCell(GridEX1)
        GridExDecor.SetKryptonThemes(Me.GridEX1)
        btnQuery.Visible = True
    End Sub

    Public Overrides Sub RefreshUIPart()
        _List = LQList.GetByStCode(_stCode)
        BindBO()
        Me.Part.ValuesPrimary.Description = String.Format("{0}-{1}", _stCode, STInfoList.GetDescription(_stCode))
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Dim t As String
        Dim cl As String
        Try
            Select Case cmd
                Case "Refresh"
                    RefreshUIPart()
                    ' After a refresh the first cell becomes current again.
                    GridExDecor.SetFirstCurrentCell(GridEX1)
                Case "Query"
                    t = ValueSelector.SelectValue("ST", "Chọn học sinh khác để xem chi tiết")
                    ' Cancelling, or picking the student already shown, keeps the current list.
                    If String.IsNullOrEmpty(t) = False AndAlso _stCode <> t Then
                        _stCode = t
                        RefreshUIPart()
                    End If
                Case "Amend"
                    ' The query is built for whatever _stCode holds, even when it is empty, and is
                    ' passed to SRQUI as its argument.
                    cl = QDFactory.Student.StudentReceivableUnAllocated(_stCode)
                    SendCmd("SRQUI", cl)
                Case Else
                    ' Anything else, such as Report, is handled by the base sheet inside this Try.
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
End Class
