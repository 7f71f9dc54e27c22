' Reverses a cash journal entry that the user looks up by journal number and school ID, on a
' single-record form whose navigation and query buttons are hidden. Clicking start, or pressing
' F7, loads the journal and checks it against the typed journal type and reference. It then
' rejects system and already-reversed journals, asks for confirmation and posts the reversal. Any
' failure is caught and reported, and the log is flushed afterwards.
Imports velvatix.Helper.ConfirmDialog
Imports System.Windows.Forms

Public Class CJRUI
  Inherits velvatix.UI.UIPart
  Private _CJ As Bo.CJH

  Sub New()
    MyBase.New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    ' Starting with a blank journal lets isPermited call GetType before any journal is loaded.
    _CJ = Bo.CJH.BlankCJH
    ' Add any initialization after the InitializeComponent() call.

  End Sub

  Public Overloads Overrides Function isPermited() As Boolean
    ' The permission key is the journal's runtime type name followed by ".PostReversal".
    Return velvatix.Security.Permission.isPermited(_CJ.GetType.ToString & ".PostReversal")
  End Function

  Private Sub CJRUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    UIGenPart.Amend(Me.Part.Panel)
    btnFirst.Visible = False
    btnLast.Visible = False
    btnNext.Visible = False
    btnNavPosition.Visible = False
    btnPrevious.Visible = False
    btnQuery.Visible = False
  End Sub

  Public Overloads Overrides ReadOnly Property PartTitle() As String
    Get
      Return velvatix.Helper.SatResourceProxy.ResStr("CashJournalReversal")
    End Get
  End Property
  Public Overloads Overrides Function GetIdValue() As Object
    Return ("CJRUI")
  End Function
  Public Overloads Overrides Sub KeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    ' Keys that are already handled are ignored, and keys other than F7 and Escape go to the base
    ' handler.
    If e.Handled Then Exit Sub
    If e.KeyCode = Keys.F7 Then
      btnStartJournal.PerformClick()
    ElseIf e.KeyCode = Keys.Escape Then
      Close()
    Else
      MyBase.KeyDownHandler(sender, e)
    End If
  End Sub
 
  Private Sub btnStartJournal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartJournal.Click

    Try
      ' The lookup needs both the journal number and the school ID.
      If Bo.CJH.Exists(txtJrnalNo.Text, SchoolIdTextBox.Text) Then
        _CJ = Bo.CJH.GetCJH(txtJrnalNo.Text, SchoolIdTextBox.Text)

        ErrorProvider1.SetError(txtJrnalNo, "")

        ' On a mismatch these checks mark the field and throw, so the Catch below reports the
        ' error and the form stays open.
        CrossCheckJournalType()
        CrossCheckTransRef()
        If _CJ.JrnalType = "SYSTM" Then
          velvatix.Helper.ExceptionThower.BusinessRuleStop("Bạn không thể ghi đảo nhật ký hệ thống (SYSTM)")
        End If
        If _CJ.Status = "Reversed" Then
          velvatix.Helper.ExceptionThower.BusinessRuleStop("Phiếu {0} đã được xử lý bằng bút toán đảo. Hãy dùng chức năng liệt kê phiếu thu để kiểm tra lại", txtTreference.Text)
        End If

        If Confirm("Bạn muốn ghi nhật ký đảo của nhật ký gốc {0} ?", txtJrnalNo.Text) = Windows.Forms.DialogResult.OK Then
          Dim msg As String = String.Empty
          ' ReverseMe fills msg by reference, and that text is what the user sees.
          Dim int As Integer = _CJ.ReverseMe(msg)
          SendMsg(msg)
        End If
        ' The form closes whether or not the user confirmed.
        Me.Close()
      Else
        ErrorProvider1.SetError(txtJrnalNo, "Số nhật ký bạn chọn không tồn tại")
      End If
    Catch ex As Exception
      SendMsg(ex)
    End Try
    ' Runs after both success and a caught failure.
    velvatix.Helper.TextLogger.Flush("LanletecCSM")
  End Sub

  Private Sub CrossCheckJournalType()
    ' The comparison trims spaces and ignores case, so " cash" matches "CASH".
    If _CJ.JrnalType.Trim.ToUpper <> txtJrnalType.Text.Trim.ToUpper Then
      ErrorProvider1.SetError(txtJrnalType, "Không có nhật ký nào thỏa mãn điều kiện bạn chọn để hủy")
      Throw New Exception("Không có loại nhật ký " & txtJrnalType.Text)
    Else
      ErrorProvider1.SetError(txtJrnalType, "")
    End If
  End Sub
  Private Sub CrossCheckTransRef()
    If _CJ.Treference.Trim.ToUpper <> txtTreference.Text.Trim.ToUpper Then
      ErrorProvider1.SetError(txtTreference, "Không có nhật ký nào thỏa mãn điều kiện bạn chọn để hủy")
      Throw New Exception("Không tìm thấy số tham chiếu " & txtTreference.Text)
    Else
      ErrorProvider1.SetError(txtTreference, "")
    End If
  End Sub

End Class
