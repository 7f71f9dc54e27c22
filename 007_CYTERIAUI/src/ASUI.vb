' A user control that edits one AST record, keyed by an item code and a page number, inside the
' state machine inherited from UIGenPart. The constructor takes the record from the command
' arguments or uses a blank one, and Load binds it to the form. The base class calls the
' overridden hooks to create, fetch, copy, delete and cancel. Each hook that replaces _AST rebinds
' it and reports any exception through SendMsg. A commit saves when the state is DataAccept;
' otherwise it runs the command named in the tag.
Imports Csla
Imports velvatix.Helper
Imports velvatix.Helper.velvatixCmdArgs
Public Class ASUI
    Inherits UIGenPart


#Region "BO Properties"

        ''' <summary>
        ''' Typed view over the inherited _obj field; because the getter casts, _obj must hold an
        ''' AST or Nothing.
        ''' </summary>
        Private Property _AST() As BO.PI.AST
            Get
                Return DirectCast(_obj, BO.PI.AST)

            End Get
            Set(ByVal value As BO.PI.AST)
                _obj = value
            End Set
        End Property


#End Region

        Public Sub New(ByVal args As velvatix.Helper.velvatixCmdArgs)
            MyBase.New()
            InitializeComponent()

            ' Uses the blank record whenever args, its BO or its type does not fit, so _AST is
            ' always set after construction.
            If args IsNot Nothing AndAlso args.BO IsNot Nothing AndAlso TypeOf args.BO Is BO.PI.AST Then
                _AST = DirectCast(args.BO, BO.PI.AST)
            Else
                _AST = BO.PI.AST.BlankAST
            End If

        End Sub
#Region "Setup Page"

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return SatResourceProxy.ResStr("AS")
        End Get
    End Property

#End Region

#Region "UI"

    Private Sub ASTUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        BindBO()
        UIReset()

    End Sub

    Private Sub CommitCommand() Handles Me.onCommandCommit
        ' the event from UI object was captured by the parent (the tabctrl
        ' or the flowpanel page that contains this UserControl
        Dim s As Object = WP.Tag
        Dim ret As Boolean
        ' Complete runs only after a successful save, so a failed save keeps the edit open and
        ' shows the error.
        If _state = State.DataAccept Then
            ret = SaveAST()
            If ret Then
                Complete(s) ' this will reset state to dispaly and unlock everythign

            End If
        Else
            Execute(s) 'execute whatever command the user clicked -Create, Delete, Copy or Cancel
            ' The cached info list is dropped whenever the tag names Create, Delete or Copy, even
            ' if Execute failed; Cancel leaves it alone.
            ret = (s = "Create" Or s = "Delete" Or s = "Copy")
            If ret Then
                BO.PI.ASTInfoList.InvalidateCache()
            End If
        End If
    End Sub
#End Region

#Region "State Machine"

    Protected Overrides Function BOExists() As Boolean

        ' The item code is trimmed here, but the page text is passed as typed.
        Return BO.PI.AST.Exists(ItemCodeTextBox.Text.Trim, PageTextBox.Text)

    End Function
    Protected Overrides Sub Copy()
        Try
            ' Unlike the other hooks, Copy uppercases the code; CShort throws on non-numeric or
            ' out-of-range pages such as "40000", which SendMsg reports.
            Dim c As BO.PI.AST = _AST.CloneAST(ItemCodeTextBox.Text.Trim.ToUpper, CShort(PageTextBox.Text))
            _AST = c
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try

    End Sub
    Protected Overrides Function NewBO() As Boolean

        Dim ret As Boolean = False
        Try
            ' On failure _AST keeps its old value and False is returned.
            _AST = BO.PI.AST.NewAST(ItemCodeTextBox.Text.Trim, CShort(PageTextBox.Text))
            ret = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ret
    End Function
    Protected Overrides Function GetBO() As Boolean
        Dim ret As Boolean = False

        Try
            _AST = BO.PI.AST.GetAST(ItemCodeTextBox.Text.Trim, CShort(PageTextBox.Text))
            ret = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try

        Return ret
    End Function
    Protected Overrides Function DeleteBO() As Boolean

        Dim ret As Boolean = False
        Try
            ' _AST is not rebound here; True only means no exception was raised.
            BO.PI.AST.DeleteAST(ItemCodeTextBox.Text.Trim, CShort(PageTextBox.Text))
            ret = True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ret

    End Function
    Private Function SaveAST() As Boolean
        Dim ret As Boolean = False
        Try
            ' Save returns a new instance, so _AST is reassigned; otherwise the form would keep
            ' editing the unsaved copy.
            _AST.ApplyEdit()
            _AST = _AST.Save()
            ret = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ret
    End Function

    Protected Overrides Sub BindBO()
        ASTBindingSource.DataSource = _AST

    End Sub
    Protected Overrides Sub FocusFirstKey()
        ItemCodeTextBox.Focus()
    End Sub
    Protected Overrides Sub FocusDataFields()
        ItemCodeL1TextBox.Focus()
    End Sub
    Protected Overrides Sub CancelEdit()
        ' Rolls the bound object back to its last edit level.
        _AST.CancelEdit()

    End Sub

    Protected Overrides Sub TransferIn()
        Try
            ' The dialog works on AST keys "ItemCode" and "Page"; its result is not read here.
            Using ty As New TIDL(Of BO.PI.AST)("ItemCode", "Page", BO.PI.AST.BlankAST, SatResourceProxy.ResStr("TransferIn_Prompt"))
                ty.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
#End Region

End Class
