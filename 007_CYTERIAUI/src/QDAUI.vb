' Lets the user create, load, copy, amend, delete and save QDA records keyed by the trimmed text
' in the schema-id box, with the current record bound to QDABindingSource. Both constructors start
' from a blank record, and one of them can load a record by the ID in its command arguments. Load
' then binds the record, resets the UI and styles the navigator. The UIGenPart overrides below do
' the record work. CommitCommand either saves, when in DataAccept state, or executes the pending
' command and invalidates the QDAInfoList cache.
Imports velvatix.BO.SQLBuilder
Imports ComponentFactory.Krypton.Navigator
Imports ComponentFactory.Krypton.Toolkit
Imports velvatix.Helper.SatResourceProxy
Imports velvatix.Helper
Imports cyteria.BO
Imports velvatix.UI

Public Class QDAUI
    Inherits UIGenPart

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "Add-in schema for Query Designer"
        End Get
    End Property

    ''' <summary>
    ''' Typed view over the inherited _obj. Assigning it replaces the object the base part holds, so
    ''' each assignment is followed by BindBO to rebind the controls.
    ''' </summary>
    Private Property _QDA() As QDA
        Get
            Return _obj
        End Get
        Set(ByVal value As QDA)
            _obj = value
        End Set
    End Property

    Sub New()
        MyBase.New()
        InitializeComponent()
        ErrorProvider1.RightToLeft = True
        ' Starting from a blank record gives the binding source an object even when no ID is
        ' passed.
        _QDA = velvatix.BO.SQLBuilder.QDA.BlankQDA
    End Sub

    Sub New(ByVal Args As velvatixCmdArgs)
        MyBase.New()
        InitializeComponent()
        ErrorProvider1.RightToLeft = True
        _QDA = velvatix.BO.SQLBuilder.QDA.BlankQDA

        If Args Is Nothing Then
            Return
        End If
        If String.IsNullOrEmpty(Args.ID) Then
            Return
        End If
        Try
            _QDA = velvatix.BO.SQLBuilder.QDA.GetQDA(Args.ID)

        Catch ex As Exception
            ' A failed lookup only reports a message and keeps the blank record, so the
            ' constructor does not throw.
            SendMsg(String.Format(ResStr("NoSuchItem"), ResStr("QDA"), Args.ID))
        End Try
    End Sub

    Private Sub QDAUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BindBO()
        UIReset()
        SetNavBehaviours(nav)
        nav.SelectedPage = navSelections
    End Sub

#Region "Override methods"

    Private Sub CommitCommand() Handles MyBase.onCommandCommit
        ' The pending command name travels in WP.Tag and is compared as a string below.
        Dim _cmd As Object = WP.Tag
        Select Case _state
            Case State.DataAccept
                ' Complete runs only after a successful save; on failure the part stays in
                ' DataAccept so the user can correct the record and commit again.
                If SaveQDA() Then
                    Complete(_cmd)
                End If

            Case Else
                Execute(_cmd)
                ' Only these four commands change the stored list, so only they drop the cached
                ' QDAInfoList; other commands keep the cache.
                Select Case _cmd
                    Case "Create", "Delete", "Copy", "Amend"
                        velvatix.BO.SQLBuilder.QDAInfoList.InvalidateCache()
                End Select
        End Select
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case btnSelectTable.UniqueName
                    ' Outside the Amend stage the button does nothing.
                    If _uiStage = velvatix.UI.PartStages.Amend Then
                        Dim TableName As String = ValueSelector.SelectValue(DBTable.GetUsersTableInfo, "Select a table from the list", "")
                        If Not String.IsNullOrEmpty(TableName) Then
                            Dim ObjectTable As DBTable = New DBTable(TableName)
                            ' Both texts are generated for the record's current SchemaId and
                            ' overwrite whatever was typed before.
                            _QDA.FieldText = ObjectTable.MySchemaText(_QDA.SchemaId)
                            _QDA.FromText = ObjectTable.MySourceText(_QDA.SchemaId)
                        End If
                    End If

                Case btnSelectView.UniqueName
                    If _uiStage = velvatix.UI.PartStages.Amend Then
                        Dim ViewName As String = ValueSelector.SelectValue(DBView.GetUsersViewsInfo, "Select a table from the list", "")
                        If Not String.IsNullOrEmpty(ViewName) Then
                            Dim ObjectView As DBView = New DBView(ViewName)
                            _QDA.FieldText = ObjectView.MySchemaText(_QDA.SchemaId)
                            _QDA.FromText = ObjectView.MySourceText(_QDA.SchemaId)
                        End If
                    End If

                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            ' Any failure is shown as a dialog and also sent as a message; the cursor is reset on
            ' both the success and failure paths.
            ConfirmDialog.ShowError(ex)
            SendMsg(ex)
        End Try
        Me.Cursor = Cursors.Arrow
    End Sub

    Protected Overrides Function BOExists() As Boolean
        ' The key is trimmed, so " ABC " and "ABC" test the same record; the same trimming is used
        ' by every lookup below.
        Return velvatix.BO.SQLBuilder.QDA.Exists(SchemaIdKryptonTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()
        Try
            ' The clone takes its new key from the schema-id box; if cloning throws, _QDA keeps
            ' the old record.
            Dim NewBO As QDA = _QDA.CloneQDA(SchemaIdKryptonTextBox.Text.Trim)
            _QDA = NewBO
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Dim _result As Boolean = False
        Try
            ' Returns True only once NewQDA has produced a record; the result is False if NewQDA
            ' throws.
            _QDA = velvatix.BO.SQLBuilder.QDA.NewQDA(SchemaIdKryptonTextBox.Text.Trim)
            _result = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return _result
    End Function

    Protected Overrides Function GetBO() As Boolean
        Dim _result As Boolean = False
        Try
            _QDA = velvatix.BO.SQLBuilder.QDA.GetQDA(SchemaIdKryptonTextBox.Text.Trim)
            _result = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return _result
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Dim _result As Boolean = False
        Try
            ' Deletes by the key in the box, not by the currently bound record.
            velvatix.BO.SQLBuilder.QDA.DeleteQDA(SchemaIdKryptonTextBox.Text.Trim)
            _result = True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return _result
    End Function

    Private Function SaveQDA() As Boolean
        Dim _result As Boolean = False
        Try
            ' ApplyEdit commits pending bound edits before Save. Save returns the saved object,
            ' which must replace _QDA and be rebound.
            _QDA.ApplyEdit()
            _QDA = _QDA.Save()
            _result = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return _result
    End Function

    Protected Overrides Sub BindBO()
        QDABindingSource.DataSource = _QDA
    End Sub

    Protected Overrides Sub FocusFirstKey()
        SchemaIdKryptonTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        DescriptnKryptonTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        _QDA.CancelEdit()
    End Sub

    Protected Overrides Function GetMyReportDataset() As System.Collections.Generic.List(Of System.Data.DataTable)
        Return velvatix.BO.SQLBuilder.QDAInfoList.GetMyReportDataset
    End Function

    Protected Overrides Sub TransferIn()
        Try
            ' The transfer dialog is given the key field name, a blank template and a prompt;
            ' Using disposes it after the modal dialog closes.
            Using _TrfInData As TIDL(Of QDA) = New TIDL(Of QDA)("SchemaId", QDA.BlankQDA, ResStr("TransferIn_Prompt"))
                _TrfInData.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Private Shared Sub SetNavBehaviours(ByVal nav As KryptonNavigator)
        With nav
            .NavigatorMode = NavigatorMode.BarCheckButtonGroupInside
            .Bar.BarOrientation = VisualOrientation.Bottom
            .Bar.ItemSizing = BarItemSizing.SameWidthAndHeight
            .Button.ButtonDisplayLogic = ButtonDisplayLogic.None
            .Button.CloseButtonAction = CloseButtonAction.None
            .Button.CloseButtonDisplay = ButtonDisplay.Hide
            .Group.GroupBorderStyle = CType(53, PaletteBorderStyle)
            .AllowTabFocus = False
            ' AutoScroll lets pages whose content is taller than the page be scrolled.
            For Each pg As KryptonPage In .Pages
                pg.AutoScroll = True
            Next
        End With
    End Sub

    ''' <summary>
    ''' Walks up the parent chain until it reaches a KryptonPage that has a grandparent, which it
    ''' treats as the owning navigator. For a text box inside a panel on a page, it recurses twice
    ''' and then selects that page. It stops silently when the chain ends.
    ''' </summary>
    Private Shared Sub ShowPageContainsControl(ByVal ctr As Control)
        If ctr Is Nothing Then Exit Sub
        If TypeOf ctr Is KryptonPage AndAlso ctr.Parent IsNot Nothing AndAlso ctr.Parent.Parent IsNot Nothing Then
            CType(ctr.Parent.Parent, KryptonNavigator).SelectedPage = CType(ctr, KryptonPage)
        Else
            ShowPageContainsControl(ctr.Parent)
        End If
    End Sub

    ''' <summary>
    ''' PageUp and PageDown move between navigator pages; every other key goes to the base handler.
    ''' </summary>
    Public Overrides Sub KeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.PageUp
                nav.SelectPreviousPage(True)
            Case Keys.PageDown
                nav.SelectNextPage(True)
            Case Else
                MyBase.KeyDownHandler(sender, e)
        End Select

    End Sub

#End Region

#Region "Event handler"

    Private Sub MarketKryptonTextBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles FromTextKryptonRichTextBox.Enter, FieldTextKryptonRichTextBox.Enter
        ' During Amend, entering the FROM or field text box brings its page into view.
        If _uiStage = PartStages.Amend Then
            ShowPageContainsControl(CType(sender, Control))
        End If
    End Sub

    ''' <summary>
    ''' Routing the click through RouteCommand gives it the same error dialog and cursor reset as
    ''' other commands.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectTable.Click
        RouteCommand(btnSelectTable.UniqueName)
    End Sub

    Private Sub btnSelectView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectView.Click
        RouteCommand(btnSelectView.UniqueName)
    End Sub
#End Region

End Class
