''' <summary>
''' Journal type definition of the ledger (JD): analysis prompts, ageing, reversal, tax and stop
''' indicators, sequences, document prefixes and report layout.
''' </summary>
Public Class JDUI
    Inherits UIGenPart

    ''' <summary>
    ''' Typed view over the base class's _obj. Assigning it replaces the object the base class works
    ''' on, so each load, copy, create and save assigns here and then calls BindBO to point the form
    ''' at the new instance.
    ''' </summary>
    Private Property _JD() As CYTERIA.BO.LA.JD
        Get
            Return CType(_obj, CYTERIA.BO.LA.JD)
        End Get
        Set(ByVal value As CYTERIA.BO.LA.JD)
            _obj = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        ' A blank journal type is set up front so that BindBO in the Load handler has an object to
        ' bind before any key is entered.
        _JD = BO.LA.JD.BlankJD()
    End Sub

    Private Sub JDUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        BindBO()
        UIReset()
    End Sub

    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim cmd As Object = WP.Tag
        ' In the DataAccept state a commit only saves. Complete runs only when SaveJD succeeds, so
        ' a failed save leaves the screen in its edit state, and Execute is skipped.
        If _state = State.DataAccept Then
            If SaveJD() Then Complete(cmd)
            Exit Sub
        End If
        Execute(cmd)
        ' Create, Delete and Copy change which journal types exist, so the cached info list is
        ' dropped and later lookups reload it.
        If cmd = "Create" OrElse cmd = "Delete" OrElse cmd = "Copy" Then BO.LA.JDInfoList.InvalidateCache()
    End Sub

    Protected Overrides Function BOExists() As Boolean
        Return BO.LA.JD.Exists(JournalTypeTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()
        Try
            ' The copy takes its key from the key box and is put straight into amend mode so it
            ' can be edited before saving.
            _JD = _JD.CloneJD(JournalTypeTextBox.Text.Trim)
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Try
            _JD = BO.LA.JD.NewJD(JournalTypeTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function GetBO() As Boolean
        Try
            _JD = BO.LA.JD.GetJD(JournalTypeTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Try
            BO.LA.JD.DeleteJD(JournalTypeTextBox.Text.Trim)
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Private Function SaveJD() As Boolean
        Try
            _JD.ApplyEdit()
            ' Save returns the saved object, which must replace _JD and be rebound. Otherwise the
            ' binding keeps editing the old instance.
            _JD = _JD.Save()
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Sub BindBO()
        JDBindingSource.DataSource = _JD
    End Sub

    Protected Overrides Sub FocusFirstKey()
        JournalTypeTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        LookupTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        _JD.CancelEdit()
    End Sub

    Protected Overrides Sub TransferIn()
        Try
            ' The cache is cleared before the transfer dialog opens, so later lookups reload the
            ' list.
            BO.LA.JDInfoList.InvalidateCache()
            ' The dialog gets the key field name, a blank journal type as its template and a
            ' localized prompt.
            Using dlg As New TIDL(Of BO.LA.JD)("JournalType", BO.LA.JD.BlankJD, SatResourceProxy.ResStr("TransferIn_Prompt"))
                dlg.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
End Class
