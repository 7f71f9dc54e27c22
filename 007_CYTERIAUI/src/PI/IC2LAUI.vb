' Lists inventory movements that can still be sent to the ledger and turns the checked ones into a
' ledger journal, which the user can preview, hold, post or post rough, or simply mark as
' interfaced. The movement list is loaded into _List when the form is built and reloaded by
' RefreshUIPart. RouteCommand sends each action-bar command to GetChecked_MInfos to pick the
' movements and to GenerateJournal to build the journal from their codes. After a confirmed hold
' or post, the same movement codes are marked as interfaced and the list is reloaded. The load
' handler decides which post commands appear and restores the grid layout.
Imports velvatix
Imports velvatix.Helper
Imports CYTERIA.BO.PI

Namespace PI
Partial Public Class IC2LAUI
    Sub New()
        MyBase.new()

        SecurityKey = "PSM.BO.LIRUN"

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _List = BO.PI.MInfoList.GetInterfaceableMovements()

    End Sub

    Public Overrides Function GetIdValue() As Object
        Return "IC2LAUI"
    End Function
    Public Overrides ReadOnly Property PartTitle() As String
        Get

            Return "Tạo n.ký  sổ cái (kho)"
        End Get
    End Property
    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return velvatix.Helper.SatResourceProxy.ResImg("LI")
        End Get
    End Property

#Region " IsolatedFileName "
    Public Overrides ReadOnly Property IsolatedFileName() As String
        Get
            Return "IC2LAUI"
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Column set used both as the fallback arrangement when no saved layout loads and for the
    ''' decoration that always follows. Value1 to Value3 show sums in the total row, and Quantity
    ''' shows no total.
    ''' </summary>
    Public GridExCol_IC2IA As GridExDecor.GridExCol() = {New GridExDecor.GridExCol("BatchNo", False), _
                      New GridExDecor.GridExCol("MvmntType", False), _
                      New GridExDecor.GridExCol("RiInd", False), _
                      New GridExDecor.GridExCol("MvmntRef", False), _
                      New GridExDecor.GridExCol("MvmntDate", False), _
                      New GridExDecor.GridExCol("Quantity", String.Empty, Helper.Context.velvatixContext.FormatStr_BusinessValue(), Janus.Windows.GridEX.AggregateFunction.None, False), _
                      New GridExDecor.GridExCol("Value1", String.Empty, Helper.Context.velvatixContext.FormatStr_BusinessValue(), Janus.Windows.GridEX.AggregateFunction.Sum, False), _
                      New GridExDecor.GridExCol("Value2", String.Empty, Helper.Context.velvatixContext.FormatStr_BusinessValue(), Janus.Windows.GridEX.AggregateFunction.Sum, False), _
                      New GridExDecor.GridExCol("Value3", String.Empty, Helper.Context.velvatixContext.FormatStr_BusinessValue(), Janus.Windows.GridEX.AggregateFunction.Sum, False), _
                      New GridExDecor.GridExCol("Period", False), _
                      New GridExDecor.GridExCol("IdEntered", False)}

    Private Sub IC2LAUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.DesignMode Then Return

        Try
            ActionBar1.Cmds = New String() {"Preview", "|", "MarkAsInterfaced", "|", "Hold"}

            ' RoughMode picks the post commands. "1" adds only PostRough, "2" adds Post then
            ' PostRough, and any other value adds only Post.
            Select Case CYTERIA.BO.LA.LDInfo.GetLDInfo.RoughMode
                Case "1"
                    ActionBar1.AddCommand("PostRough")
                Case "2"
                    ActionBar1.AddCommand("Post")
                    ActionBar1.AddCommand("PostRough")
                Case Else
                    ActionBar1.AddCommand("Post")
            End Select

            ' Buttons are built only after every command, including the post ones just added, is
            ' in Cmds.
            ActionBar1.MakeupMyButtons()
        Catch ex As Exception
            SendMsg(ex)
        End Try

        ' If the saved layout fails to load, the default columns are arranged instead. A failure
        ' there is ignored so the screen still opens.
        Try
            CmsGridEx1.LoadLayout(IsolatedFileName)
        Catch ex As Exception
            Try
                GridExDecor.SetGridGlobalProperties(GridEX1)
                GridExDecor.ArrangeMyColumnsWithLayout(GridEX1, GridExCol_IC2IA)
            Catch
                'Nothing
            End Try
        End Try


        ' Decoration, filter reset and the first current cell are applied whether the saved layout
        ' or the fallback columns were used.
        GridExDecor.DecorateMeWithLayout(GridEX1, GridExCol_IC2IA)
        GridExDecor.RemoveAllFilters(GridEX1)
        GridExDecor.SetFirstCurrentCell(GridEX1)
        Me.btnQuery.Visible = False

        GridExDecor.SetKryptonThemes(GridEX1)
        ' GetChecked_MInfos reads the checked rows of this grid.
        GridExDecor.ShowSelectColumn(GridEX1)
    End Sub
    ''' <summary>
    ''' Reloads the movements from the business layer and rebinds them. Each command that changes
    ''' data calls this, so rows already marked as interfaced are reloaded from the source.
    ''' </summary>
    Public Overrides Sub RefreshUIPart()
        _List = BO.PI.MInfoList.GetInterfaceableMovements()
        BindBO()
    End Sub

    ''' <summary>
    ''' Any exception is caught and shown with SendMsg, including the stop raised when nothing is
    ''' selected. The cursor is reset at the end because GenerateJournal switches it to the wait
    ''' cursor.
    ''' </summary>
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Dim orderlist As List(Of CYTERIA.BO.PI.MInfo)
        Try
            Select Case cmd
                Case "MarkAsInterfaced"
                    ' The working-site check comes first in MarkAsInterfaced, Hold, PostRough and
                    ' Post, but Preview does not make it.
                    BO.LA.LI.CheckWorkingSiteMustBeAtHO()

                    Dim _theMInfos As List(Of BO.PI.MInfo) = GetChecked_MInfos()
                    ' The confirmation dialog appears only for a non-empty selection, because of
                    ' the short-circuit.
                    If _theMInfos.Count > 0 AndAlso _
                        Helper.ConfirmDialog.Confirm(SatResourceProxy.ResStr("Mark selected transaction as interface-processed ?")) _
                            = Windows.Forms.DialogResult.OK Then
                        ' Example: two checked movements with codes A and B give a message
                        ' reporting 2 batches, followed by "A,B" on a new line.
                        Dim Batchs As String() = _theMInfos.Select(Function(b) b.Code).ToArray
                        BO.LA.LI.MarkICAsInterfaced(Batchs)
                        SendMsg(SatResourceProxy.ResStr(" {0} Batch Number listed below are marked as interfaced to Ledger {1} {2} "), _
                                                        _theMInfos.Count, Environment.NewLine, String.Join(",", Batchs))
                        RefreshUIPart()
                    End If
                Case "Preview"
                    Dim JI_ As BO.LA.JI = GenerateJournal(GetChecked_MInfos)

                    ' Preview only shows the journal and changes nothing. The dialog result is
                    ' ignored.
                    If JI_ IsNot Nothing AndAlso JI_.Count > 0 Then
                        Using frm As New ListSelector
                            frm.IconID = "JEUI"
                            frm.ListTitle = SatResourceProxy.ResStr("Generated Ledger Journal")
                            frm.LayoutCode = "JI_PREVIEW"
                            frm._theList = JI_
                            frm.GridExCol_Layout = LA.JQUI.GridExCol_JQ
                            frm.ShowDialog()
                        End Using
                    Else
                        SendMsg(SatResourceProxy.ResStr("No journal generated"))
                        Exit Select
                    End If

                Case "Hold"
                    BO.LA.LI.CheckWorkingSiteMustBeAtHO()

                    orderlist = GetChecked_MInfos()

                    ' orderlist is kept so that the movements marked afterwards are exactly the
                    ' ones the journal was built from.
                    Dim JI_ As BO.LA.JI = GenerateJournal(orderlist)
                    If JI_.Count = 0 Then
                        SendMsg(SatResourceProxy.ResStr("Ledger Interface return empty journal"))
                    Else
                        Using frm As New ListSelector
                            frm.IconID = "JEUI"
                            frm.ListTitle = SatResourceProxy.ResStr("Hold Ledger Journal?")
                            frm.LayoutCode = "JI_PREVIEW"
                            frm._theList = JI_
                            frm.GridExCol_Layout = LA.JQUI.GridExCol_JQ
                            ' Movements are marked as interfaced only after the user confirms with
                            ' OK and Hold has run. Its result is put into the JHeld message.
                            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                                SendMsg(String.Format(SatResourceProxy.ResStr("JHeld"), JI_.Hold))
                                BO.LA.LI.MarkICAsInterfaced(orderlist.Select(Function(pi) pi.Code).ToArray)
                            End If
                        End Using
                    End If
                    ' The list is reloaded whether the user confirmed, cancelled or got an empty
                    ' journal.
                    RefreshUIPart()

                Case "PostRough"
                    BO.LA.LI.CheckWorkingSiteMustBeAtHO()

                    orderlist = GetChecked_MInfos()

                    Dim JI_ As BO.LA.JI = GenerateJournal(orderlist)
                    If JI_.Count = 0 Then
                        SendMsg(SatResourceProxy.ResStr("Ledger Interface return empty journal"))
                    Else
                        Using frm As New ListSelector
                            frm.IconID = "JEUI"
                            frm.ListTitle = SatResourceProxy.ResStr("Post Rough Ledger Journal?")
                            frm.LayoutCode = "JI_PREVIEW"
                            frm._theList = JI_
                            frm.GridExCol_Layout = LA.JQUI.GridExCol_JQ
                            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                                ' Same confirm, act, then mark sequence as Hold, using PostRough
                                ' and the JPOSTED message.
                                SendMsg(String.Format(SatResourceProxy.ResStr("JPOSTED"), JI_.PostRough(False, False)))
                                BO.LA.LI.MarkICAsInterfaced(orderlist.Select(Function(pi) pi.Code).ToArray)
                            End If
                        End Using
                    End If
                    RefreshUIPart()
                Case "Post"
                    BO.LA.LI.CheckWorkingSiteMustBeAtHO()

                    orderlist = GetChecked_MInfos()

                    Dim JI_ As BO.LA.JI = GenerateJournal(orderlist)
                    If JI_.Count = 0 Then
                        SendMsg(SatResourceProxy.ResStr("Ledger Interface return empty journal"))
                    Else
                        Using frm As New ListSelector
                            frm.IconID = "JEUI"
                            frm.ListTitle = SatResourceProxy.ResStr("Post Ledger Journal?")
                            frm.LayoutCode = "JI_PREVIEW"
                            frm._theList = JI_
                            frm.GridExCol_Layout = LA.JQUI.GridExCol_JQ
                            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                                ' Same sequence as PostRough, but calls Post.
                                SendMsg(String.Format(SatResourceProxy.ResStr("JPOSTED"), JI_.Post(False, False)))
                                BO.LA.LI.MarkICAsInterfaced(orderlist.Select(Function(pi) pi.Code).ToArray)
                            End If
                        End Using
                    End If
                    RefreshUIPart()
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select

        Catch ex As Exception
            SendMsg(ex)
        End Try
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Returns the journal that LI.IC2LA builds from the movement codes, in list order. It sets the
    ''' wait cursor, and the caller's RouteCommand resets it.
    ''' </summary>
    Private Function GenerateJournal(ByVal theMovements As List(Of BO.PI.MInfo)) As BO.LA.JI

        Dim _ji As BO.LA.JI = BO.LA.JI.NewJI
        Me.Cursor = Cursors.WaitCursor
        _ji = BO.LA.LI.IC2LA(theMovements.Select(Function(info) info.Code).ToList)

        Return _ji
    End Function
    ''' <summary>
    ''' Collects the MInfo rows the user checked, skipping rows bound to anything else. If none are
    ''' checked, the current row is used instead. For example, with no checks and the cursor on one
    ''' movement, a list of that single movement is returned.
    ''' </summary>
    Private Function GetChecked_MInfos() As List(Of BO.PI.MInfo)
        Dim orderInfoList As New List(Of BO.PI.MInfo)
        For Each checkedRowInExGrid As Janus.Windows.GridEX.GridEXRow In GridEX1.GetCheckedRows
            If checkedRowInExGrid.DataRow IsNot Nothing AndAlso _
                TypeOf checkedRowInExGrid.DataRow Is BO.PI.MInfo Then
                orderInfoList.Add(CType(checkedRowInExGrid.DataRow, BO.PI.MInfo))
            End If
        Next
        If orderInfoList.Count = 0 Then
            If GridEX1.CurrentRow IsNot Nothing AndAlso GridEX1.CurrentRow.DataRow IsNot Nothing AndAlso TypeOf GridEX1.CurrentRow.DataRow Is BO.PI.MInfo Then
                orderInfoList.Add(CType(GridEX1.CurrentRow.DataRow, BO.PI.MInfo))
            End If
        End If
        ' If the list is still empty, BusinessRuleStop is called with a prompt to select
        ' movements. RouteCommand's handler reports whatever it raises.
        If orderInfoList.Count = 0 Then Helper.ExceptionThower.BusinessRuleStop("Please select movements for processing")

        Return orderInfoList
    End Function

End Class

End Namespace
