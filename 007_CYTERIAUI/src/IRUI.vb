Imports CYTERIA.BO.PB

''' <summary>
''' Item editor (code IR): an item's units, prices, costs, accounts and analysis codes, and on its
''' AST page the tree of the components it is assembled from. Opened with an item code in its
''' arguments, it shows that item; IQ opens the item's movement query.
''' </summary>
Public Class IRUI
    Inherits UIGenPart

    ''' <summary>
    ''' _IR is a typed view of the base part's _obj, so assigning it replaces the object the base
    ''' part works on.
    ''' </summary>
    Private Property _IR() As IR
        Get
            Return CType(_obj, IR)
        End Get
        Set(ByVal value As IR)
            _obj = value
        End Set
    End Property

    Public Sub New(ByVal args As velvatixCmdArgs)
        InitializeComponent()
        ' A blank item is set first so _IR is never Nothing, whether no code is given or GetIR
        ' fails; a failed lookup leaves the blank item and shows a message.
        _IR = IR.BlankIR()
        If args Is Nothing OrElse String.IsNullOrEmpty(args.ID) Then Exit Sub
        Try
            _IR = IR.GetIR(args.ID)
        Catch ex As Exception
            SendMsg(String.Format(SatResourceProxy.ResStr("NoSuchItem"), SatResourceProxy.ResStr("IR"), args.ID))
        End Try
    End Sub

    Private Sub IRUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BindBO()
        UIReset()
    End Sub

    Private Sub CommitCommand() Handles Me.onCommandCommit
        ' The pending command is read from WP.Tag. In the DataAccept state it is completed only
        ' after a successful save; a failed save skips Complete.
        Dim cmd As Object = WP.Tag
        If _state = State.DataAccept Then
            If SaveIR() Then Complete(cmd)
            Exit Sub
        End If
        Execute(cmd)
        ' Only these three commands change which items exist, so only they clear the shared item
        ' list.
        If cmd = "Create" OrElse cmd = "Delete" OrElse cmd = "Copy" Then IRInfoList.InvalidateCache()
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Select Case cmd
            Case "IQ"
                ' IQ is answered here with the current item's code; every other command is passed
                ' on to the base part.
                SendCmd("IQ", _IR.ItemCode)
            Case Else
                MyBase.RouteCommand(cmd)
        End Select
    End Sub

    Protected Overrides Function BOExists() As Boolean
        ' Existence is checked against the code typed in the box, not the bound item's code.
        Return IR.Exists(ItemCodeTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()
        Try
            ' The copy takes the typed code in upper case, while NewBO, GetBO and DeleteBO use it
            ' as typed.
            _IR = _IR.CloneIR(ItemCodeTextBox.Text.Trim.ToUpper)
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Try
            _IR = IR.NewIR(ItemCodeTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function GetBO() As Boolean
        Try
            _IR = IR.GetIR(ItemCodeTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Try
            IR.DeleteIR(ItemCodeTextBox.Text.Trim)
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Private Function SaveIR() As Boolean
        Try
            ' ApplyEdit commits the pending edit before saving. Save returns a new object, so _IR
            ' is replaced and rebound; otherwise the form would keep showing the object from
            ' before the save.
            _IR.ApplyEdit()
            _IR = _IR.Save()
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Sub BindBO()
        IRBindingSource.DataSource = _IR
        LoadAST()
    End Sub

    ''' <summary>
    ''' The item and, below it, the components of each assembly level with their quantities.
    ''' </summary>
    Private Sub LoadAST()
        TreeView1.Nodes.Clear()
        ' A blank item has no code, so the tree is left empty.
        If String.IsNullOrEmpty(_IR.ItemCode) Then Exit Sub
        Dim root As TreeNode = TreeView1.Nodes.Add(_IR.ItemCode, String.Format("{0} - {1}", _IR.ItemCode, _IR.Descriptn))
        AddComponents(root, BO.PI.ASTInfoList.GetASTChildOfMasterIR(_IR.ItemCode))
        root.ExpandAll()
    End Sub

    Private Sub AddComponents(ByVal node As TreeNode, ByVal components As List(Of ASTComponent))
        For Each c As ASTComponent In components
            Dim child As TreeNode = node.Nodes.Add(c.ComponentIRCode, String.Format("{0} - {1} x {2}", c.ComponentIRCode, c.ComponentName, c.Quantity))
            ' The recursion follows each component's children, so the tree is as deep as the
            ' assembly nesting.
            If c.hasChild() Then AddComponents(child, c.myChildrens())
        Next
    End Sub

    Protected Overrides Sub FocusFirstKey()
        ItemCodeTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        DescriptnTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        _IR.CancelEdit()
    End Sub

    Protected Overrides Function GetMyReportDataset() As List(Of DataTable)
        ' The cache is cleared first so the report reflects the current items.
        IRInfoList.InvalidateCache()
        Dim shredder As New BO.ObjectShredder(Of IRInfo)
        Return New List(Of DataTable) From {shredder.Shred(IRInfoList.GetIRInfoList.ToList, Nothing, LoadOption.OverwriteChanges)}
    End Function

    Protected Overrides Sub TransferIn()
        ' Any failure while opening or running the transfer dialog is shown as a message, not
        ' raised.
        Try
            Using dlg As New TIDL(Of IR)("ItemCode", IR.BlankIR(), SatResourceProxy.ResStr("TransferIn_Prompt"))
                dlg.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

#Region "Links"
    ''' <summary>
    ''' An item analysis label opens its code, as "category:code", for example "I5:100".
    ''' </summary>
    Private Sub lbAnalI_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbAnalI5.LinkClicked, lbAnalI6.LinkClicked, lbAnalI7.LinkClicked, lbAnalI8.LinkClicked, lbAnalI9.LinkClicked
        ' The part of the label name after its sixth character is the category: "lbAnalI5" gives
        ' "I5", which finds the box "AnalI5TextBox". The search includes nested controls, and the
        ' first match is used.
        Dim category As String = CType(sender, Control).Name.Substring(6)
        Dim box As TextBox = CType(Controls.Find("Anal" & category & "TextBox", True)(0), TextBox)
        SendCmd("NC", category & ":" & box.Text.TrimEnd)
    End Sub

    ''' <summary>
    ''' An account label opens the account its box holds.
    ''' </summary>
    Private Sub Account_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesAcc.LinkClicked, PurchAcc.LinkClicked, GliAccount1.LinkClicked, GliAccount2.LinkClicked, GliAccount3.LinkClicked, GliAccount4.LinkClicked, GliAccount5.LinkClicked, GliAccount6.LinkClicked, GliAccount7.LinkClicked, GliAccount8.LinkClicked
        ' The box name is the label name plus "TextBox", for example SalesAcc reads
        ' SalesAccTextBox; trailing spaces are trimmed from the account code.
        Dim box As TextBox = CType(Controls.Find(CType(sender, Control).Name & "TextBox", True)(0), TextBox)
        SendCmd("CA", box.Text.TrimEnd)
    End Sub
#End Region
End Class
