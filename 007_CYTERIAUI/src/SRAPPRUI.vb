' Shows MSGInfo records in a grid and lets the user approve, deny or resend them. The constructor
' sets the security key and an empty list. The Load handler adjusts the action bar and the grid
' layout. RefreshUIPart reloads the list from GetSR_MSGInfoList and rebinds it. RouteCommand turns
' action-bar commands into calls on MSGInfo or MSG, then refreshes. The _List field and GridEX1
' are the state these steps share, so each command acts on the rows bound by the last refresh.
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports CYTERIA.BO
Imports velvatix.Helper

Partial Public Class SRAPPRUI
    Inherits UISheet

    ''' <summary>
    ''' Column set applied by DecorateMeWithLayout on every load, and by PositioningColumns when the
    ''' saved layout fails to load; each of the eight entries is created with False.
    ''' </summary>
    Private Shared GridExCol_SRAPPR() As GridExCol = { _
                                New GridExCol("Sender", False), _
                                New GridExCol("Receipient", False), _
                                New GridExCol("SendDate", False), _
                                New GridExCol("Title", False), _
                                New GridExCol("Message", False), _
                                New GridExCol("Response", False), _
                                New GridExCol("HasAttachment", False), _
                                New GridExCol("Status", False)}

    Public Overrides Function GetIdValue() As Object
        Return "SRAPPUI"
    End Function

    Public Overrides ReadOnly Property IsolatedFileName() As String
        Get
            Return "SRAPPR"
        End Get
    End Property

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return ResStr("SRAPPR")
        End Get
    End Property

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return ResImg("CJ")
        End Get
    End Property

    ''' <summary>
    ''' _List starts as an empty MSGInfoList and is replaced by the fetched list on each
    ''' RefreshUIPart.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        SecurityKey = "PSM.BO.LA.SRAPPR"
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _List = New MSGInfoList()

    End Sub

    Private Sub SRAPPR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When the school ID is "00", Approval is removed and a separator plus SendData are added;
        ' MakeupMyButtons is called after these changes.
        If psmContext.SchoolID() = "00" Then

            ActionBar1.RemoveCommand("Approval")
            ActionBar1.AddCommand("|")
            ActionBar1.AddCommand("SendData")
            ActionBar1.MakeupMyButtons()
        End If
        ' If the saved layout cannot be loaded, the catch applies global grid properties and the
        ' default column positions instead; decoration runs on both paths.
        Try
            CmsGridEx1.LoadLayout(IsolatedFileName)
            DecorateMeWithLayout(GridEX1, GridExCol_SRAPPR)
            SetFirstCurrentCell(GridEX1)
        Catch ex As Exception
            'Error loading layout
            SetGridGlobalProperties(GridEX1)
            DecorateMeWithLayout(GridEX1, GridExCol_SRAPPR)
            PositioningColumns(GridEX1, GridExCol_SRAPPR)
        End Try

        SetFirstCurrentCell(GridEX1)
        SetKryptonThemes(GridEX1)
    End Sub

    Public Overrides Sub RefreshUIPart()
        ' Fetches a fresh list and rebinds it, then resets the UI and hides the checkbox column,
        ' which SendData shows when nothing is checked.
        _List = MSGInfoList.GetSR_MSGInfoList()
        BindBO()

        UIReset()
        HideSelectColumn(GridEX1)

    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case "SendData"
                    ' Only checked rows that have a DataRow are collected; if there are none, the
                    ' select column is shown so rows can be checked, and the command ends there.
                    Dim l As New List(Of MSGInfo)
                    Dim lrows() As GridEXRow = GridEX1.GetCheckedRows()
                    For Each r As GridEXRow In lrows
                        If Not r.DataRow Is Nothing Then
                            l.Add(r.DataRow)
                        End If
                    Next
                    If l.Count = 0 Then
                        ShowSelectColumn(GridEX1)
                        Return
                    Else
                        ' n counts only the messages whose SendData returns more than zero; for
                        ' example, three checked rows returning 1, 0 and 2 report 2.
                        Dim n As Integer = 0
                        For Each m As MSGInfo In l
                            If m.SendData() > 0 Then
                                n += 1
                            End If
                        Next
                        SendMsg("{0} thông báo thu hộ đã được gửi lại", n)
                        HideSelectColumn(GridEX1)
                        Return
                    End If
                Case "Select", "Approval"
                    ' Approval is refused when the school ID is "00"; otherwise the current row's
                    ' message is approved unless its status is AnswerConfirmed or
                    ' RejectionConfirmed, in which case nothing happens.
                    If psmContext.SchoolID = "00" Then
                        SendMsg("Phê duyệt không thể thực hiện ở trung tâm")
                    Else
                        If Not GridEX1.CurrentRow Is Nothing AndAlso Not GridEX1.CurrentRow.DataRow Is Nothing Then
                            Dim mi As MSGInfo = GridEX1.CurrentRow.DataRow
                            If mi.Status = MSGStatus.AnswerConfirmed Or mi.Status = MSGStatus.RejectionConfirmed Then
                            Else
                                ' The full MSG is loaded by MsgId before Approve, and the list is
                                ' reloaded afterwards.
                                Dim m As MSG = MSG.GetMSG(mi.MsgId)
                                m.Approve()
                                RefreshUIPart()
                            End If
                        End If
                    End If
                Case "Reject", "StudentCancel"
                    If Not GridEX1.CurrentRow Is Nothing AndAlso Not GridEX1.CurrentRow.DataRow Is Nothing Then
                        Dim mi As MSGInfo = GridEX1.CurrentRow.DataRow
                        ' Deny runs only if the user answers OK to the dialog showing the title
                        ' and sender; unlike approval, no status check or school ID check is made
                        ' here.
                        If ConfirmDialog.Confirm("Bạn muốn bỏ qua thông tin {0} gửi từ trường {1} ?. Thông tin này sẽ loại khỏi danh sách phê duyệt của bạn", mi.Title, mi.Sender) = Windows.Forms.DialogResult.OK Then
                            Dim m As MSG = MSG.GetMSG(mi.MsgId)
                            m.Deny()
                            RefreshUIPart()
                        End If
                    End If
                Case Else


                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            ' Any exception from a command, including those from Approve, Deny or SendData, is
            ' reported through SendMsg and is not rethrown.
            SendMsg(ex)
        End Try
    End Sub

End Class
