' Imports stock movements from a file or from a table supplied by the AskDataSource dialog, then
' holds or posts them. _MI is a typed view over the inherited _List. It starts from a movement
' passed in the command arguments, or from an empty one. After each import BindBO runs, and it
' enables Hold and Post from the flags of the current movement. Post may divert to Hold for
' explodable lines, and it blocks or confirms negative stock. It posts each movement-type subset
' separately, then closes the sheet. Hold saves the data and closes.
Option Explicit On
Option Strict On

Imports velvatix.Helper
Imports velvatix.Helper.Context

Namespace PI


Public Class MIUI
    Inherits UISheet

#Region " Specific code for MIUI "

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "Tải nhập phiếu nhập xuất kho"
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes the base _List cast to MI, so assigning _MI replaces the data the base
    ''' class binds. The cast throws if _List holds another type.
    ''' </summary>
    Private Shadows Property _MI As BO.PI.MI
        Get
            Return CType(_List, BO.PI.MI)
        End Get
        Set(ByVal value As BO.PI.MI)
            _List = value
        End Set
    End Property

    ''' <summary>
    ''' Uses CmdArgs.BO only when it is an MI. Null arguments, a null BO or another type all start
    ''' from EmptyMI. SecurityKey is the full type name of MI.
    ''' </summary>
    Public Sub New(ByVal CmdArgs As velvatixCmdArgs)
        MyBase.New()
        SecurityKey = GetType(BO.PI.MI).ToString
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        If CmdArgs IsNot Nothing AndAlso CmdArgs.BO IsNot Nothing AndAlso TypeOf CmdArgs.BO Is BO.PI.MI Then
            _MI = CType(CmdArgs.BO, BO.PI.MI)
        Else
            _MI = BO.PI.MI.EmptyMI
        End If


    End Sub


    Public Overrides Function GetIdValue() As Object
        Return "MIUI"
    End Function

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return velvatix.Helper.SatResourceProxy.ResImg("TransferIn")
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property IsolatedFileName() As String
        Get
            Return "MIUI"
        End Get
    End Property

    ''' <summary>
    ''' Only the layout load is guarded; a failure there falls back to global properties and the
    ''' column list. DecorateMeWithLayout runs after either path, outside any Try, so an exception
    ''' from it is not caught here.
    ''' </summary>
    Private Sub MIUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Setup grid layout
        Try
            Me.CmsGridEx1.LoadLayout(Me.IsolatedFileName)
        Catch ex As Exception
            Try
                GridExDecor.SetGridGlobalProperties(Me.GridEX1)
                GridExDecor.ArrangeMyColumnsWithLayout(Me.GridEX1, GridExCol_MI)
            Catch

            End Try

        End Try


        GridExDecor.DecorateMeWithLayout(Me.GridEX1, Me.GridExCol_MI)
        GridExDecor.SetFirstCurrentCell(Me.GridEX1)
        GridExDecor.SetKryptonThemes(Me.GridEX1)


    End Sub

    ''' <summary>
    ''' Shared column specification. The quantity and three value columns use the business-value
    ''' format with a Sum aggregate, and AnalM0 to AnalM9 are captioned M0 to M9.
    ''' </summary>
    Public Shared GridExCol_MI() As GridExDecor.GridExCol = New GridExDecor.GridExCol() _
            {New GridExDecor.GridExCol("MvmntRef", False), _
         New GridExDecor.GridExCol("MvmntLine", False), _
         New GridExDecor.GridExCol("Location", False), _
         New GridExDecor.GridExCol("ItemCode", False), _
         New GridExDecor.GridExCol("MvmntDate", False), _
         New GridExDecor.GridExCol("RecptRef", True), _
         New GridExDecor.GridExCol("AuditDate", True), _
         New GridExDecor.GridExCol("Quantity", String.Empty, velvatixContext.FormatStr_BusinessValue, Janus.Windows.GridEX.AggregateFunction.Sum, False), _
         New GridExDecor.GridExCol("StdValue", String.Empty, velvatixContext.FormatStr_BusinessValue, Janus.Windows.GridEX.AggregateFunction.Sum, True), _
         New GridExDecor.GridExCol("LatValue", String.Empty, velvatixContext.FormatStr_BusinessValue, Janus.Windows.GridEX.AggregateFunction.Sum, True), _
         New GridExDecor.GridExCol("AveValue", String.Empty, velvatixContext.FormatStr_BusinessValue, Janus.Windows.GridEX.AggregateFunction.Sum, True), _
         New GridExDecor.GridExCol("Period", False), _
         New GridExDecor.GridExCol("AnalM0", "M0", True), _
         New GridExDecor.GridExCol("AnalM1", "M1", True), _
         New GridExDecor.GridExCol("AnalM2", "M2", True), _
         New GridExDecor.GridExCol("AnalM3", "M3", True), _
         New GridExDecor.GridExCol("AnalM4", "M4", True), _
         New GridExDecor.GridExCol("AnalM5", "M5", True), _
         New GridExDecor.GridExCol("AnalM6", "M6", True), _
         New GridExDecor.GridExCol("AnalM7", "M7", True), _
         New GridExDecor.GridExCol("AnalM8", "M8", True), _
         New GridExDecor.GridExCol("AnalM9", "M9", True)}

    ''' <summary>
    ''' A multi-type movement is split by type and each subset is posted on its own. The resulting
    ''' batch numbers are joined into one message; for example, subsets posted as 101 and 102 report
    ''' "101,102". In that branch _MI itself is not replaced. A single-type movement is replaced by
    ''' its posted result.
    ''' </summary>
    Private Sub Posting()

        If _MI.isMultiType Then
            Dim _MIBatchNos As New List(Of String)
            For Each _MIofanType As BO.PI.MI In _MI.SubSetsOfMIByType
                Dim _MIdest As BO.PI.MI = CType(_MIofanType.PostRevision(True), BO.PI.MI)
                _MIBatchNos.Add(CStr(_MIdest._BatchNo))
            Next
            SendMsg(SatResourceProxy.ResStr("BPOSTED"), String.Join(",", _MIBatchNos.ToArray))

        Else
            _MI = CType(_MI.PostRevision(True), BO.PI.MI)
            SendMsg(SatResourceProxy.ResStr("BPOSTED"), _MI._BatchNo)
        End If

    End Sub

    Protected Overrides Sub RouteCommand(ByVal command As String)

        Try

            Select Case command
                Case "Import" '=========================================================
                    Dim _IFileName As String = String.Empty
                    ' The previous data is kept so that declining the duplicate prompt can restore
                    ' it.
                    Dim _prevMI As BO.PI.MI = _MI

                    Dim fm As New AskDataSource()
                    Try
                        If fm.ShowDialog = DialogResult.OK Then
                            ' A file name takes precedence over a table. If the dialog is
                            ' cancelled or returns neither, _MI is unchanged, but the duplicate
                            ' check and BindBO still run on it.
                            If Not String.IsNullOrEmpty(fm._fileName) Then
                                'load from file
                                _IFileName = fm._fileName
                                Cursor = Windows.Forms.Cursors.WaitCursor
                                SendMsg(SatResourceProxy.ResStr("ImportingFromFile"))
                                _MI = BO.PI.MI.Import(_IFileName)
                                Cursor = Windows.Forms.Cursors.Arrow
                            ElseIf fm._dt IsNot Nothing Then
                                SendMsg(SatResourceProxy.ResStr("ImportingFromClipboard"))
                                Cursor = Windows.Forms.Cursors.WaitCursor
                                _MI = BO.PI.MI.Import(fm._dt)
                                Cursor = Windows.Forms.Cursors.Arrow
                            End If

                        End If
                    Finally
                        ' Disposed even when the import throws.
                        If fm IsNot Nothing Then DirectCast(fm, IDisposable).Dispose()
                    End Try

                    'ask if the warning is duplicated transactions
                    Dim _idList As List(Of String) = _MI.GetRefs_ToBeAppendTo()
                    Dim _idListSt As String
                    If _idList.Count > 0 Then
                        _idListSt = String.Empty
                        For i As Integer = 0 To _idList.Count - 1
                            _idListSt &= String.Format("{2} {0}-{1},", i + 1, _idList(i), Environment.NewLine)
                        Next
                        ' Declining skips BindBO and restores the data held before the import.
                        If ConfirmDialog.Confirm("Bạn muốn ghi thêm dòng vào phiếu kho số {0} ?", _idListSt) <> Windows.Forms.DialogResult.OK Then
                            _MI = _prevMI
                            SendMsg("Hủy tải nhập vì số phiếu bị trùng lặp {0}", _idListSt)
                            Exit Select
                        End If
                    End If

                    BindBO()

                ' An explodable import can be diverted to Hold when the user confirms; declining
                ' continues with a normal post.
                Case "Post" '=========================================================

                    ' Check if can be exploadable
                    If _MI.Explodable AndAlso _
                        ConfirmDialog.Confirm("Vài dòng tải nhập có thể tách thành các thành phần con, neo và tách bằng chức năng nhập phiếu n/x kho?") = DialogResult.OK Then
                        RouteCommand("Hold")
                        Exit Select
                    End If

                    Cursor = Cursors.WaitCursor
                    ' Negative stock is posted only when overriding is allowed and the user
                    ' confirms. Without that permission nothing is posted and the sheet stays open.
                    If _MI.isNegativeQuantity() Then
                        ' When overriding is not allowed, this branch exits before Close, so
                        ' nothing is posted and the sheet stays open.
                        If BO.PI.MI.CanOverrideInsufficientStock Then
                            If ConfirmDialog.Confirm("Những nghiệp vụ bạn tải nhập sẽ làm số lượng kho bị âm sau khi lưu sổ.{0} Bạn muốn lưu sổ ?", vbCrLf) = DialogResult.OK Then
                                Posting()
                            Else
                                SendMsg("Hủy lưu sổ")
                            End If
                        Else
                            SendMsg("Những nghiệp vụ bạn tải nhập sẽ làm số lượng kho bị âm. Bạn không có quyền lưu sổ.")
                            Cursor = Cursors.Arrow
                            Exit Select
                        End If
                    Else
                        Posting()
                    End If

                    ' Reached after posting or declining, so the sheet closes whether or not anything
                    ' was posted. An exception skips it and leaves the sheet open.
                    Me.Close()
                    Cursor = Cursors.Arrow

                Case "Hold" '=========================================================
                    Cursor = Cursors.WaitCursor
                    ' _MI is replaced by the held result, and its batch number is reported before
                    ' the sheet closes.
                    _MI = _MI.Hold()
                    SendMsg(SatResourceProxy.ResStr("BHELD"), _MI._BatchNo)
                    Me.Close()
                    Cursor = Cursors.Arrow

                Case Else
                    MyBase.RouteCommand(command)

            End Select


        Catch ex As Exception
            SendMsg(ex)
        End Try
        ' Runs after every command, including failures, so the wait cursor never persists.
        Cursor = Cursors.Arrow

    End Sub


    ''' <summary>
    ''' After the base binding, the Hold and Post actions follow the Holdable and Postable flags of
    ''' the current _MI. Because Import calls this method, each import refreshes which actions are
    ''' available.
    ''' </summary>
    Protected Overrides Sub BindBO()
        MyBase.BindBO()
        If _MI.Holdable Then
            Me.ActionBar1.EnableCommand("Hold")
        Else
            Me.ActionBar1.DisableCommand("Hold")
        End If
        If _MI.Postable Then
            Me.ActionBar1.EnableCommand("Post")
        Else
            Me.ActionBar1.DisableCommand("Post")
        End If
    End Sub

End Class
End Namespace
