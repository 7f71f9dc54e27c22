' Windows Forms dialog that splits an LQ line by either its amount or its other amount. On load it
' enables only one amount box, shows the original values, and binds both boxes to the Amount and
' OtherAmt properties, whose setters parse through SmartFloat and report failures on
' ErrorProvider1. On OK it tries a nonzero amount first, then a nonzero other amount, and records
' the outcome text in msg before closing.
Imports velvatix.Helper
Imports velvatix.Helper.SatResourceProxy
Imports CYTERIA.BO.LA

Public Class LQSplitDialog
  Private _LQ As LQ
  Private _amount As SmartFloat
  Private _otherAmt As SmartFloat
  ''' <summary>
  ''' Set by Split_Click to either the formatted SplitResult text or an exception's message.
  ''' </summary>
  Public msg As String

  ''' <summary>
  ''' The line to split; both new amounts start at zero.
  ''' </summary>
  Public Sub New(ByVal pLQ As LQ)
    InitializeComponent()
    _LQ = pLQ
    _amount = New SmartFloat(0D)
    _otherAmt = New SmartFloat(0D)
  End Sub

  Public Property Amount() As String
    Get
      Return _amount.Text
    End Get
    Set(ByVal value As String)
      ' Clearing first lets a valid entry remove an earlier error; a throwing SmartFloat setter
      ' puts its message on the box instead.
      ErrorProvider1.SetError(txtAmount, "")
      Try
        _amount.Text = value
      Catch ex As Exception
        ErrorProvider1.SetError(txtAmount, ex.Message)
      End Try
    End Set
  End Property

  Public Property OtherAmt() As String
    Get
      Return _otherAmt.Text
    End Get
    Set(ByVal value As String)
      ErrorProvider1.SetError(txtOtherAmt, "")
      Try
        _otherAmt.Text = value
      Catch ex As Exception
        ErrorProvider1.SetError(txtOtherAmt, ex.Message)
      End Try
    End Set
  End Property

  Private Sub LQSplitDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' A nonzero OtherAmt makes the other amount the editable box; otherwise only the amount box is
    ' editable.
    If _LQ.OtherAmt <> 0 Then
      SplitOtherAmtUI()
    Else
      SplitAmountUI()
    End If

    OriginalAmount.Values.Text = SmartFloat.FloatToString(_LQ.Amount, "#,###.00;(#,###.00);-")
    OriginalOtherAmt.Values.Text = SmartFloat.FloatToString(_LQ.OtherAmt, "#,###.00;(#,###.00);-")
    OriginalDescription.Values.Text = _LQ.Descriptn
    txtDescription.Text = _LQ.Descriptn
    ' Bindings without formatting, so edits in the boxes pass through the validating property
    ' setters.
    txtAmount.DataBindings.Add("Text", Me, "Amount", False)
    txtOtherAmt.DataBindings.Add("Text", Me, "OtherAmt", False)
  End Sub


  Private Sub SplitOtherAmtUI()
    txtAmount.Enabled = False
    txtOtherAmt.Enabled = True
    txtOtherAmt.Focus()
  End Sub

  Private Sub SplitAmountUI()
    txtAmount.Enabled = True
    txtOtherAmt.Enabled = False
    txtAmount.Focus()
  End Sub

  Private Sub txtOtherAmt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOtherAmt.Validated
    ' Clearing the other amount to zero moves editing to the amount box.
    If SmartFloat.Parse(txtOtherAmt.Text) = 0 Then
      SplitAmountUI()
    End If
  End Sub

  Private Sub Split_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    ' Parse failures are ignored; a throw on the first assignment skips the second, so other keeps
    ' its zero.
    Dim baseAmt As New SmartFloat(0D), other As New SmartFloat(0D)
    Try
      baseAmt.Text = txtAmount.Text
      other.Text = txtOtherAmt.Text
    Catch ex1 As Exception
    End Try

    ' Amount wins: when both are nonzero, Exit Sub stops the other-amount split from running.
    If baseAmt.Float <> 0 Then
      If ErrorProvider1.GetError(txtAmount).Length = 0 Then
        Try
          ' Set before splitting, so the result stays OK even when the split throws and msg holds
          ' the error.
          DialogResult = DialogResult.OK

          ' The split gets the raw text through CDbl; the line it returns takes the edited
          ' description.
          _LQ.SplitByBase(CDbl(txtAmount.Text)).Descriptn = txtDescription.Text

          msg = String.Format(ResStr("SplitResult"), txtAmount.Text)
          Me.Close()

        Catch ex2 As Exception
          msg = ex2.Message
          Me.Close()
        End Try

        Exit Sub
      Else
        ' A pending parse error is replaced with MustBeNumeric, and control falls through to the
        ' other amount.
        ErrorProvider1.SetError(txtAmount, ResStr("MustBeNumeric"))
      End If
    End If

    If other.Float <> 0 Then
      If ErrorProvider1.GetError(txtOtherAmt).Length = 0 Then
        Try
          DialogResult = DialogResult.OK

          _LQ.SplitByOtherAmt(CDbl(txtOtherAmt.Text)).Descriptn = txtDescription.Text

          msg = String.Format(ResStr("SplitResult"), txtOtherAmt.Text)
          Me.Close()
        Catch ex2 As Exception
          msg = ex2.Message
          Me.Close()
        End Try

        Exit Sub
      Else
        ErrorProvider1.SetError(txtOtherAmt, ResStr("MustBeNumeric"))
      End If
    End If
  End Sub

  Private Sub LQSplitDialog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.Escape Then
      DialogResult = DialogResult.Cancel
      Me.Close()
    End If
  End Sub
End Class
