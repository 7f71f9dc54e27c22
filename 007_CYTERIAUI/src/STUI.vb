Imports CYTERIA.BO

''' <summary>
''' Student editor (code ST). Besides the reference commands, a student's own commands open the
''' sheets of that student: Movement (STMQUI), Transaction (STLQUI), CashReceipt (STCQUI) and
''' Services (STSSUI), as the grids' student menu opens them; Update marks the students' status
''' from their movements of the current school year.
''' </summary>
Public Class STUI
    Inherits UIGenPart

    ''' <summary>
    ''' Typed view of the base form's shared _obj, which BindBO, the BO methods and the commands all
    ''' work through.
    ''' </summary>
    Private Property _ST() As ST
        Get
            Return CType(_obj, ST)
        End Get
        Set(ByVal value As ST)
            _obj = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        _ST = CType(ST.BlankST, ST)
    End Sub

    Private Sub STUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BindBO()
        UIReset()
    End Sub

    ''' <summary>
    ''' The command name sits in WP.Tag. In DataAccept the command completes only after a successful
    ''' save. Otherwise the base form runs it, and any command that adds or removes a student drops
    ''' the cached student list.
    ''' </summary>
    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim cmd As Object = WP.Tag
        If _state = State.DataAccept Then
            If SaveST() Then Complete(cmd)
            Exit Sub
        End If
        Execute(cmd)
        If cmd = "Create" OrElse cmd = "Delete" OrElse cmd = "Copy" Then STInfoList.InvalidateCache()
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Select Case cmd
            ' Each sheet opens on the student now shown, keyed by its code.
            Case psmAction._Movement : SendCmd("STMQUI", _ST.Stcode)
            Case psmAction._Transaction : SendCmd("STLQUI", _ST.Stcode)
            Case psmAction._CashReceipt : SendCmd("STCQUI", _ST.Stcode)
            Case psmAction._Services : SendCmd("STSSUI", _ST.Stcode)
            Case psmAction._update
                Try
                    ' Marks the students' status from the movements of the current school year. It
                    ' then drops the cached list and reloads the student on screen so it shows the
                    ' new status. A blank student is not reloaded.
                    ST.Updated_ST_FromSTMOV(psmContext.CurrentShoolYear)
                    STInfoList.InvalidateCache()
                    If Not _ST.isEmpty Then GetBO()
                    SendMsg(String.Format(SatResourceProxy.ResStr("Result_Saved"), SatResourceProxy.ResStr("ST")))
                Catch ex As Exception
                    SendMsg(ex)
                End Try
            Case Else
                MyBase.RouteCommand(cmd)
        End Select
    End Sub

    Protected Overrides Function BOExists() As Boolean
        ' Checked with the trimmed code as typed, without upper-casing.
        Return ST.Exists(StcodeTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()
        Try
            ' The copy takes the code typed in the key box, upper-cased, and UIAmend opens it for
            ' editing before it is saved.
            _ST = _ST.CloneST(StcodeTextBox.Text.Trim.ToUpper)
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Try
            _ST = ST.NewST(StcodeTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function GetBO() As Boolean
        Try
            _ST = ST.GetST(StcodeTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Try
            ST.DeleteST(StcodeTextBox.Text.Trim)
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Private Function SaveST() As Boolean
        Try
            ' ApplyEdit keeps the edits made since the last BeginEdit before saving. Save may hand
            ' back a different instance, so the result replaces _ST and is bound again. On failure
            ' _ST stays as edited, and False keeps the command from completing.
            _ST.ApplyEdit()
            _ST = _ST.Save()
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Sub BindBO()
        STBindingSource.DataSource = _ST
    End Sub

    Protected Overrides Sub FocusFirstKey()
        StcodeTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        StudentNameTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        _ST.CancelEdit()
    End Sub

    Protected Overrides Sub TransferIn()
        Try
            ' The transfer dialog works on ST records keyed by Stcode, with a blank student as
            ' template.
            Using dlg As New TIDL(Of ST)("Stcode", CType(ST.BlankST, ST), SatResourceProxy.ResStr("TransferIn_Prompt"))
                dlg.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
End Class
