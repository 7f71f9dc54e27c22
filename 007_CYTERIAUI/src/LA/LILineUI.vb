Namespace LA
''' <summary>
''' One line of a ledger interface (LI): which source field or expression fills each ledger field.
''' LIUI opens it on the line selected in its grid, as "LiCode:LineNo".
''' </summary>
Public Class LILineUI
    Inherits UIGenPart

    ''' <summary>
    ''' The typed property reads and writes the base class's _obj, so this editor and the inherited
    ''' commands act on one line object.
    ''' </summary>
    Private Property _LILine() As CYTERIA.BO.LA.LILine
        Get
            Return CType(_obj, CYTERIA.BO.LA.LILine)
        End Get
        Set(ByVal value As CYTERIA.BO.LA.LILine)
            _obj = value
        End Set
    End Property

    Public Sub New(ByVal args As velvatixCmdArgs)
        InitializeComponent()
        ' A blank line is set first, so when the ID is missing, or loading it fails with a
        ' NoSuchItem message, the form still binds to a blank line.
        _LILine = BO.LA.LILine.BlankLILine()
        If args Is Nothing OrElse String.IsNullOrEmpty(args.ID) Then Exit Sub
        Try
            _LILine = BO.LA.LILine.GetBO(args.ID)
        Catch ex As Exception
            SendMsg(String.Format(SatResourceProxy.ResStr("NoSuchItem"), SatResourceProxy.ResStr("LILine"), args.ID))
        End Try
    End Sub

    Private Sub LILineUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        BindBO()
        UIReset()
    End Sub

    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim cmd As Object = WP.Tag
        If _state = State.DataAccept Then
            If SaveLILine() Then Complete(cmd)
            Exit Sub
        End If
        Execute(cmd)
        ' Create, Delete and Copy change which lines exist, so the cached LILineInfoList is
        ' dropped after them.
        If cmd = "Create" OrElse cmd = "Delete" OrElse cmd = "Copy" Then BO.LA.LILineInfoList.InvalidateCache()
    End Sub

    ''' <summary>
    ''' Test shows what this line reads from its interface's source for the movements picked.
    ''' </summary>
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        ' Only Test is handled here, and every other command goes to the base routing.
        If cmd <> "Test" Then
            MyBase.RouteCommand(cmd)
            Exit Sub
        End If
        Try
            Dim FromNo As String = String.Empty
            Dim ToNo As String = String.Empty
            ' The range comes from the source of this line's interface. FromNo and ToNo are filled
            ' by reference, and an empty FromNo means nothing was picked, so no query is sent.
            RangeSelector.SelectRangeFromInfoList(_LILine.GetMyLI().MyInterfaceableSource(), FromNo, ToNo, SatResourceProxy.ResStr("Select one or some movement(s) to test interface"), "")
            ' BuildQD turns the picked range into a query that QDEX runs and shows.
            If Not String.IsNullOrEmpty(FromNo) Then SendCmd("QDEX", _LILine.BuildQD(FromNo, ToNo))
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function BOExists() As Boolean
        ' Exists takes one combined key, e.g. "AB" and "3" become "AB:3". This matches the ID the
        ' constructor receives.
        Return BO.LA.LILine.Exists(String.Format("{0}:{1}", LiCodeTextBox.Text.Trim, LineNoTextBox.Text.Trim))
    End Function

    Protected Overrides Sub Copy()
        Try
            ' The clone takes the keys typed in the key boxes. It is rebound and put into amend
            ' mode, so the copy is saved only through a later commit.
            _LILine = _LILine.CloneLILine(LiCodeTextBox.Text.Trim, LineNoTextBox.Text.Trim)
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Try
            _LILine = BO.LA.LILine.NewLILine(LiCodeTextBox.Text.Trim, LineNoTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function GetBO() As Boolean
        Try
            _LILine = BO.LA.LILine.GetLILine(LiCodeTextBox.Text.Trim, LineNoTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Try
            BO.LA.LILine.DeleteLILine(LiCodeTextBox.Text.Trim, LineNoTextBox.Text.Trim)
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Private Function SaveLILine() As Boolean
        Try
            _LILine.ApplyEdit()
            ' ApplyEdit closes the pending edit first. Save returns the object to keep, which
            ' replaces _LILine and is rebound.
            _LILine = _LILine.Save()
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Sub BindBO()
        LILineBindingSource.DataSource = _LILine
    End Sub

    Protected Overrides Sub FocusFirstKey()
        LiCodeTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        JrnalTypeTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        _LILine.CancelEdit()
    End Sub

    Protected Overrides Sub TransferIn()
        Try
            ' The cache is dropped before the transfer dialog opens, because the transfer can add
            ' lines keyed on LiCode and LineNo.
            BO.LA.LILineInfoList.InvalidateCache()
            Using dlg As New TIDL(Of BO.LA.LILine)("LiCode", "LineNo", BO.LA.LILine.BlankLILine, SatResourceProxy.ResStr("TransferIn_Prompt"))
                dlg.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
End Class
End Namespace
