Imports CYTERIA.BO
Imports CYTERIA.BO.PI

Namespace PI
''' <summary>
''' Movement entry, first step (code ME): the movement type, the period and the preset movement
''' analysis codes that the type asks for, as JEJD starts a journal. New Movement hands a new
''' movement of that type to the movement editor (MED).
''' </summary>
Public Class MEMD
    Inherits velvatix.UI.UIPart
    Private _m As M

    Public Overrides Function GetIdValue() As Object
        Return "MEMD"
    End Function

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "Nhập chứng từ kho - Chọn loại nhập xuất"
        End Get
    End Property

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return SatResourceProxy.ResImg("imgMEUI")
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        SecurityKey = GetType(M).ToString
    End Sub

    Private Sub MEMD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _m = M.NewM()
        MBindingSource.DataSource = _m
        MvmntTypeTextBox.Focus()
        btnFirst.Visible = False
        btnLast.Visible = False
        btnNext.Visible = False
        btnPrevious.Visible = False
        btnNavPosition.Visible = False
        btnQuery.Visible = False
        Part.ToEditMode()
        DecorateMBoxes(MvmntTypeTextBox.Text)
    End Sub

    ''' <summary>
    ''' Escape closes the part and F7 acts like the New Movement button.
    ''' </summary>
    Public Overrides Sub KeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                Me.Close()
            Case Keys.F7
                btnStartMovement.PerformClick()
            Case Else
                MyBase.KeyDownHandler(sender, e)
        End Select
    End Sub

    Private Sub Start_Movement(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartMovement.Click
        If Not _m.IsValid Then
            SendMsg("Movement Header is not valid")
            Return
        End If
        ' NewM of the type gives the movement its automatic reference when the type has a
        ' sequence; the header typed here is copied onto it.
        Dim started As M = M.NewM(_m.MvmntType)
        started.Period = _m.Period
        Dim md As MDInfo = _m.MvmntTypeInfo
        For i As Integer = 0 To 9
            If md.NeedM("M" & i) Then CallByName(started, "AnalM" & i, CallType.Let, CallByName(_m, "AnalM" & i, CallType.Get))
        Next
        SendCmd("MED", started)
    End Sub

    ''' <summary>
    ''' Only the analysis codes the movement type asks for are shown.
    ''' </summary>
    Private Sub DecorateMBoxes(ByVal mType As String)
        Dim md As MDInfo = MDInfoList.GetMDinfo(mType)
        Dim boxes() As TextBox = {AnalM0TextBox, AnalM1TextBox, AnalM2TextBox, AnalM3TextBox, AnalM4TextBox, AnalM5TextBox, AnalM6TextBox, AnalM7TextBox, AnalM8TextBox, AnalM9TextBox}
        For i As Integer = 0 To 9
            boxes(i).Visible = md.NeedM("M" & i)
        Next
    End Sub

    Private Sub MvmntTypeTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MvmntTypeTextBox.Validated
        DecorateMBoxes(MvmntTypeTextBox.Text)
    End Sub

    Private Sub MvmntTypeTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MvmntTypeTextBox.TextChanged
        btnStartMovement.Enabled = MDInfoList.ContainsCode(MvmntTypeTextBox.Text)
    End Sub

    Private Sub MBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MBindingSource.CurrentItemChanged
        btnStartMovement.Enabled = _m.IsValid
    End Sub

    ''' <summary>
    ''' A movement analysis label opens its code, as "category:code", for example "M1:100".
    ''' </summary>
    Private Sub lbM_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbM0.LinkClicked, lbM1.LinkClicked, lbM2.LinkClicked, lbM3.LinkClicked, lbM4.LinkClicked, lbM5.LinkClicked, lbM6.LinkClicked, lbM7.LinkClicked, lbM8.LinkClicked, lbM9.LinkClicked
        Dim category As String = CType(sender, Control).Name.Substring(2)
        Dim box As Control = Part.Panel.Controls("Anal" & category & "TextBox")
        SendCmd("NC", category & ":" & box.Text.TrimEnd)
    End Sub
End Class
End Namespace
