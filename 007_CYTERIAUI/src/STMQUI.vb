' Shows the SM records for one student code and offers commands to switch to another student or to
' send follow-up commands. The code comes from the constructor's Args.ID or from the Query command
' and is kept in _stCode. RefreshUIPart loads the SMList for that code sorted by LineNo, rebinds
' the grid and puts the code and its description in the part header. The grid reuses SMQUI's
' column definitions.
Imports Janus.Windows.GridEX
Imports CYTERIA.BO
Imports velvatix.Helper
Imports System.Windows.Forms

Partial Public Class STMQUI
    Inherits UISheet
    ''' <summary>
    ''' Stays empty when Args is Nothing or its ID is empty; RefreshUIPart then passes the empty
    ''' string to GetSMList and GetDescription.
    ''' </summary>
    Private _stCode As String = String.Empty

    Public Sub New(ByVal Args As velvatixCmdArgs)
        MyBase.New()
        SecurityKey = "psm.BO.SMList"
        If Not Args Is Nothing AndAlso Not String.IsNullOrEmpty(Args.ID) Then
            _stCode = Args.ID
        End If
        _List = SMList.NewSMList()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Overrides Function GetIdValue() As Object
        Return "STMQ"
    End Function

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "Chi tiết đăng ký của học sinh"
        End Get
    End Property

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return SatResourceProxy.ResImg("ST")
        End Get
    End Property


    Public Overrides ReadOnly Property IsolatedFileName() As String
        Get
            Return "STMQUI"
        End Get
    End Property


    Private Sub STMQUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not DesignMode Then
            ActionBar1.RemoveCommand("Select")
            ActionBar1.RemoveCommand("GenerateRevenue")
            ActionBar1.MakeupMyButtons()
        End If
        ' If the saved layout fails to load, global properties and SMQUI's default column
        ' positions are applied; decoration, highlight styles and theme run on both paths.
        Try
            Me.CmsGridEx1.LoadLayout(IsolatedFileName)
        Catch ex As Exception
            SetGridGlobalProperties(GridEX1)
            PositioningColumns(GridEX1, SMQUI.GridExCol_SMQ)
        End Try

        ShowSelectColumn(GridEX1)
        DecorateMeWithLayout(GridEX1, SMQUI.GridExCol_SMQ)
        Add_Highlight_Styles(GridEX1)
        SetKryptonThemes(GridEX1)
        btnQuery.Visible = True
    End Sub

    Public Overrides Sub RefreshUIPart()
        ' Records are sorted by LineNo and copied one by one into a new SMList, so _List holds
        ' them in LineNo order whatever order GetSMList returns.
        Dim l As IOrderedEnumerable(Of SM) = (From c As SM In SMList.GetSMList(_stCode) Order By c.LineNo)
        _List = SMList.NewSMList()
        For Each t As SM In l
            CType(_List, SMList).Add(t)
        Next
        BindBO()
        ' The header reads "code - description"; for example, code "A1" with description "X" gives
        ' "A1 - X".
        Part.ValuesPrimary.Description = String.Format("{0} - {1}", _stCode, STInfoList.GetDescription(_stCode))
        UISheet_Reset(GridEX1)
        HideSelectColumn(GridEX1)
        SetFirstCurrentCell(GridEX1)
    End Sub


    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try

            Select Case cmd

                ' Each of the three student commands forwards a command name through SendCMD and
                ' reports its own exceptions, so a failure there does not reach the outer handler.
                Case "StudentIn"

                    Try
                        SendCMD("SMIN")
                    Catch ex As Exception
                        SendMsg(ex)
                    End Try

                Case "StudentOut"

                    Try
                        SendCMD("SMOUT")
                    Catch ex As Exception
                        SendMsg(ex)
                    End Try

                Case "StudentMove"

                    Try
                        SendCMD("SMTRN")
                    Catch ex As Exception
                        SendMsg(ex)
                    End Try

                Case "Query"
                    Dim stCode As String = ValueSelector.SelectValue("ST", "Chọn học sinh khác để xem chi tiết", "")
                    ' Reloads only when a non-empty code different from the current one is chosen;
                    ' an empty result or the same code leaves the list as it is.
                    If Not String.IsNullOrEmpty(stCode) AndAlso Not _stCode = stCode Then
                        _stCode = stCode
                        RefreshUIPart()
                    End If
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

End Class
