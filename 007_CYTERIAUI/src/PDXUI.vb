' Edits one PDX business object in a form whose create, fetch, delete, copy, save and transfer
' steps are run by the inherited UIGenPart flow through the overrides here. The object is held in
' the base field _obj, and every step that replaces it calls BindBO, so PDXBindingSource always
' shows the current instance. Each record is keyed by the trimmed PdxNo and Schoolid text boxes.
' Changes are limited by school: a user may edit only records of their own school unless the
' context school ID is "00". Records with Approved status cannot be amended. The Print and Excel
' commands build two DataTables, one for the PDX and one for its student info.
Imports velvatix.Helper
Imports CYTERIA.BO
Imports QDBO
Imports velvatix.Helper.Context
Imports Csla
Public Class PDXUI
    Inherits UIGenPart
    Public Overrides Function GetIdValue() As Object
        Return "PDXUI"
    End Function
    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return velvatix.Helper.SatResourceProxy.ResStr("PDX")
        End Get
    End Property
    ''' <summary>
    ''' Gives a typed view of the shared _obj field, so assigning here also changes what the base
    ''' class works on.
    ''' </summary>
    Private Property _PDX() As CYTERIA.BO.PDX
        Get
            Return CType(_obj, CYTERIA.BO.PDX)
        End Get
        Set(ByVal value As CYTERIA.BO.PDX)
            _obj = value
        End Set
    End Property
    Sub New()
        ' The InitializeComponent function is required by the Windows Form Designer
        ' and is located in the PDXUI.Designer.vb file.
        InitializeComponent()
        ' Now, you can add any initialization required below this line
        ErrorProvider1.RightToLeft = True  'Do not remove
        _PDX = CYTERIA.BO.PDX.BlankPDX
    End Sub
    Sub New(ByVal Args As velvatixCmdArgs)
        ' The InitializeComponent function is required by the Windows Form Designer
        ' and is located in the PDXUI.Designer.vb file.
        InitializeComponent()
        ' Now, you can add any initialization required below this line
        ErrorProvider1.RightToLeft = True  'Do not remove
        _PDX = CYTERIA.BO.PDX.BlankPDX
        ' The passed business object replaces the blank one only when it is a PDX. Any other
        ' argument leaves the blank object in place.
        If Args IsNot Nothing AndAlso Args.BO IsNot Nothing AndAlso TypeOf Args.BO Is PDX Then _PDX = Args.BO
    End Sub

    Private Sub PDXUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Binds the data before the reset, so the reset works on a bound form. The PDX type lookup
        ' list is loaded last.
        BindBO()
        UIReset()
        PdxTypesLink.LinkSource = CYTERIA.BO.SimpleInfoLists.GetPdxTypes
    End Sub
    Protected Overrides Sub UIDefineCriteria()
        MyBase.UIDefineCriteria()
        ' With school ID "00" the school can be typed. Any other school is filled in and locked,
        ' so new or fetched keys stay within the user's school.
        If psmContext.SchoolID = "00" Then
            SchoolidTextBox.ReadOnly = False
            Me.TabStop = True
        Else
            SchoolidTextBox.ReadOnly = True
            SchoolidTextBox.TabStop = False
            SchoolidTextBox.Text = psmContext.SchoolID
        End If
    End Sub
    Protected Overrides Sub UIAmend()
        ' Approved records are never opened for editing. Records of another school open only for
        ' the "00" context. In both refused cases the form is reset.
        If _PDX.Status = PDXStatus.Approved Then
            SendMsg("Phiếu đề xuất đã được duyệt. Bạn không thể sửa đổi")
            UIReset()
        ElseIf _PDX.Schoolid = psmContext.SchoolID OrElse psmContext.SchoolID = "00" Then
            MyBase.UIAmend()
            If psmContext.SchoolID = "00" Then
                SchoolidTextBox.ReadOnly = False
                Me.TabStop = True
            Else
                SchoolidTextBox.ReadOnly = True
                SchoolidTextBox.TabStop = False
            End If
        Else
            SendMsg("Bạn không thể sửa đổi phiếu đề xuất của trường khác")
            UIReset()
        End If
    End Sub
    Private Sub CommitCommand() Handles MyBase.onCommandCommit
        Dim Cmd As Object = WP.Tag
        ' In DataAccept state the commit saves the object. In any other state the pending command
        ' in WP.Tag is run.
        If _state = State.DataAccept Then
            'Check Data status
            If _PDX.Status = PDXStatus.Approved Then
                ' Saving an Approved record first asks for confirmation, showing its number and
                ' approval comments. If the user declines, nothing is saved.
                If ConfirmDialog.Confirm("Bạn muốn phê duyệt phiếu đề xuất {0} như sau{1} {2}", _PDX.PdxNo, vbCrLf, _PDX.ApprComments) <> DialogResult.OK Then Exit Sub
            End If
            'End Check Data statu
            If SavePDX() Then
                ' Complete is reached only after a successful save, so a failed save keeps the
                ' form in its editing state.
                Complete(Cmd)
            End If
        Else
            Execute(Cmd)
            ' These commands add or remove records, so the cached PDXInfoList is invalidated to
            ' avoid stale lists.
            If Cmd = "Create" Or Cmd = "Delete" Or Cmd = "Copy" Then
                PDXInfoList.InvalidateCache()
            End If
        End If
    End Sub
    Private Function GetPDXDataset() As List(Of System.Data.DataTable)
        'Get PDX Datatable
        Dim shredder As New ObjectShredder(Of PDX)
        ' The result list is always two tables in order: the PDX row first, then the STInfo row
        ' from GetStInfo. Print and Excel both rely on this shape.
        Dim pdxTable As System.Data.DataTable = shredder.ShredSingle(_PDX, Nothing, System.Data.LoadOption.OverwriteChanges)
        'Get Student Info DataTable
        Dim objTable As New System.Data.DataTable("STInfo")
        Dim shredObject As New ObjectShredder(Of STInfo)
        objTable = shredObject.ShredSingle(_PDX.GetStInfo, Nothing, System.Data.LoadOption.OverwriteChanges)
        'Create result object
        Dim result As New List(Of System.Data.DataTable)
        result.Add(pdxTable)
        result.Add(objTable)
        Return result
    End Function
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case "Print" 'or any command has been added to button in designer
                    Dim datasets = GetPDXDataset()
                    SendCmd("DGUI", New RD_ParamsBag With {.Data = datasets, .RdCode = GetIdValue})
                Case "Excel"
                    FlexelReporter.CreateReport(GetPDXDataset(), GetIdValue)
                    SendMsg("Đang mở file {0} bằng Excel. Xem dữ liệu báo cáo trên Excel", GetIdValue)
                    ' The report file is built under GetIdValue and then opened with the program
                    ' the shell maps to its file type.
                    Process.Start(FlexelReporter.GetReportFileName(GetIdValue))
                Case "Approval"
                    If _PDX.Status = PDXStatus.Approved Then
                        SendMsg("Phiếu đề xuất {0} đã được duyệt", _PDX.PdxNo)
                    Else
                        UIAmend()
                        ' UIAmend may have refused and reset the form, so the same school check is
                        ' repeated here to stop approval data from being written.
                        If _PDX.Schoolid <> psmContext.SchoolID AndAlso psmContext.SchoolID <> "00" Then Exit Sub
                        _PDX.ApprDate = Today.ToSunDate
                        _PDX.Aprroved = velvatixContext.CurrentUserCode
                        _PDX.Approval()
                        ' Unlocks the approval comments and moves focus there, so the approver can
                        ' type comments before committing.
                        ApprCommentsTextBox.ReadOnly = False
                        ApprCommentsTextBox.Select()
                    End If
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function BOExists() As Boolean
        ' Checks for an existing record by the same trimmed key pair used to create, fetch and
        ' delete.
        Return BO.PDX.Exists(PdxNoTextBox.Text.Trim, SchoolidTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()
        Try
            ' The clone takes the key typed on the form. It is then bound and opened for editing
            ' so it can be saved under that key.
            Dim clone = _PDX.ClonePDX(PdxNoTextBox.Text.Trim, SchoolidTextBox.Text.Trim)
            _PDX = clone
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Dim result As Boolean = False
        Try
            ' On failure the message is shown, _PDX is left unchanged and False is returned to the
            ' base flow.
            _PDX = BO.PDX.NewPDX(PdxNoTextBox.Text.Trim, SchoolidTextBox.Text.Trim)
            result = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return result
    End Function
    Protected Overrides Function GetBO() As Boolean
        Dim result As Boolean = False
        Try
            _PDX = BO.PDX.GetPDX(PdxNoTextBox.Text.Trim, SchoolidTextBox.Text.Trim)
            result = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return result
    End Function
    Protected Overrides Function DeleteBO() As Boolean
        Dim result As Boolean = False
        Try
            BO.PDX.DeletePDX(PdxNoTextBox.Text.Trim, SchoolidTextBox.Text.Trim)
            result = True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return result
    End Function
    Private Function SavePDX() As Boolean
        Dim result As Boolean = False
        Try
            _PDX.ApplyEdit()
            ' Save returns the saved instance, so it replaces the field and is rebound. Otherwise
            ' the form would keep showing the old object.
            _PDX = _PDX.Save()
            result = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return result
    End Function
    Protected Overrides Sub BindBO()
        PDXBindingSource.DataSource = _PDX
    End Sub

    Protected Overrides Sub FocusFirstKey()
        PdxNoTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        StcodeTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        ' Undoes the pending edits of the bound object. The binding is not rebuilt.
        _PDX.CancelEdit()
    End Sub

    Protected Overrides Sub TransferIn()
        Try
            ' The dialog is keyed on PdxNo and Schoolid and uses a blank PDX as its template. The
            ' Using block disposes it after it closes.
            Using f As New TIDL(Of BO.PDX)("PdxNo", "Schoolid", BO.PDX.BlankPDX, SatResourceProxy.ResStr("TransferIn_Prompt"))
                f.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
End Class
