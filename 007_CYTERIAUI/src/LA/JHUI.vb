' Shows held journals from JInfoList in a grid and acts on the selected row. On load it restores
' the saved grid layout and falls back to the default column arrangement if that throws.
' RouteCommand handles clearing another user's locks, refreshing from a fresh cache, opening a
' hold journal for amendment, reporting to the viewer or Excel, and deleting. Opening and deleting
' both require LockMe to succeed first, and Enter in the grid acts as Select.
Imports Janus.Data.GridEx
Imports Janus.Windows.GridEX
Imports CYTERIA.BO

Imports velvatix.Helper
Imports velvatix.UI


Namespace LA
Public Class JHUI : Inherits UISheet

    ''' <summary>
    ''' Column definitions for the grid. JrnalNo uses the positive;negative;zero format "000;000;-",
    ''' so 7 shows as "007" and zero as "-", and its aggregate is a row count.
    ''' </summary>
    Public GridExCol_JH() As GridExDecor.GridExCol = {New GridExDecor.GridExCol("JrnalNo", "", "000;000;-", AggregateFunction.Count, False),
       New GridExDecor.GridExCol("JrnalType", False),
       New GridExDecor.GridExCol("Treference", False),
       New GridExDecor.GridExCol("Lines", False),
       New GridExDecor.GridExCol("Period", False),
       New GridExDecor.GridExCol("Debit", False),
         New GridExDecor.GridExCol("Credit", False),
     New GridExDecor.GridExCol("PostingDate", False),
     New GridExDecor.GridExCol("InUseFlag", False),
     New GridExDecor.GridExCol("HoldOpId", False)}

    Public Overrides Function GetIdValue() As Object
        Return "JHUI"
    End Function

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return SatResourceProxy.ResStr("View Hold Journal")
        End Get
    End Property

    ''' <summary>
    ''' _List is assigned before InitializeComponent, and the security key is set after it.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        _List = New CYTERIA.BO.LA.JInfoList
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SecurityKey = "psm.BO.LA.JH"

    End Sub
    Private Sub JHUI_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        Try
            ' LoadLayout throws when the isolated layout file cannot be loaded. The Catch then
            ' sets global properties, arranges the columns and decorates them from GridExCol_JH
            ' instead.
            CmsGridEx1.LoadLayout(IsolatedFileName)
            GridExDecor.DecorateMeWithLayout(GridEX1, GridExCol_JH)
        Catch
            GridExDecor.SetGridGlobalProperties(GridEX1)
            GridExDecor.ArrangeMyColumnsWithLayout(GridEX1, GridExCol_JH)
            GridExDecor.DecorateMeWithLayout(GridEX1, GridExCol_JH)
        End Try

        ' Filters are cleared and the unallocated filter is added again on every load, whichever
        ' layout path ran.
        GridExDecor.RemoveAllFilters(GridEX1)
        GridExDecor.Add_UnAllocatedFilter(GridEX1)
        GridExDecor.SetFirstCurrentCell(GridEX1)
        btnQuery.Visible = True
        GridExDecor.SetKryptonThemes(GridEX1)
        GridExDecor.HideSelectColumn(GridEX1)
        GridEX1.EnterKeyBehavior = EnterKeyBehavior.NextCell
    End Sub

    Public Overrides Sub RefreshUIPart()
        ' The cache is invalidated before GetJInfoList so the list is reloaded rather than served
        ' from cache, and BindBO then rebinds the grid.
        _uiStage = Nothing

        CYTERIA.BO.LA.JInfoList.InvalidateCache()

        _List = CYTERIA.BO.LA.JInfoList.GetJInfoList
        BindBO()

    End Sub

    ''' <summary>
    ''' The layout code comes from the journal type. When it is empty the user picks one of the "JL"
    ''' layouts, and an empty choice cancels with a message. "Report" sends the dataset and code to
    ''' DGUI, while "Excel" writes the report file and opens it with Process.Start.
    ''' </summary>
    Private Sub FlexcelOuput(ByVal cmd As String, ByVal pJ As CYTERIA.BO.LA.J)
        Dim rdCode As String = pJ.JrnalTypeInfo.ReportDefinition
        Dim ril = RDInfoList.GetRDInfoList_ByLayoutType("JL")

        If String.IsNullOrEmpty(rdCode) Then
            rdCode = ValueSelector.SelectValue(ril, SatResourceProxy.ResStr("Journal doesn't have a default layout. Please select one layout below"), "")
        End If

        If String.IsNullOrEmpty(rdCode) Then
            SendMsg(SatResourceProxy.ResStr("Cancel preview report"))
            Return
        End If
        Dim dsl = CYTERIA.BO.DataSetFactory.GetJQDataset(pJ)

        If cmd = "Report" Then
            SendCmd("DGUI", New RD_ParamsBag() With {.RdCode = rdCode, .Data = dsl})
        ElseIf cmd = "Excel" Then
            CYTERIA.BO.FlexelReporter.CreateReport(dsl, rdCode)
            Process.Start(CYTERIA.BO.FlexelReporter.GetReportFileName(rdCode))
            SendMsg(SatResourceProxy.ResStr("Journal data has been report to the Excel file {0}.xls. Openning {0}.xls ..."), rdCode)
        End If
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case "ClearDown"
                    ' Lists the users holding ledger locks; choosing one unlocks that user's
                    ' transactions and refreshes the sheet, and cancelling returns with nothing
                    ' changed.
                    Dim strUserId = ValueSelector.SelectID(CYTERIA.BO.LA.JInfoList.GetUsersWhoLockingLedger, SatResourceProxy.ResStr("Select user, whose transactions are still locked"), "")
                    If Not String.IsNullOrEmpty(strUserId) Then
                        CYTERIA.BO.LA.JInfoList.UnlockTransForUser(strUserId)
                        SendMsg(SatResourceProxy.ResStr("Locking transactions of user {0} are cleared"), strUserId)
                        RefreshUIPart()
                    Else
                        Return
                    End If
                Case "Refresh"
                    RefreshUIPart()
                Case "Amend", "Select"
                    If Not GridEX1.CurrentRow Is Nothing AndAlso Not GridEX1.CurrentRow.DataRow Is Nothing Then
                        Dim CurrentJInfo = CType(GridEX1.CurrentRow.DataRow, CYTERIA.BO.LA.JInfo)

                        'PreCheck2: Permission 
                        If Not BO.LA.JDInfoList.ContainsCode(CurrentJInfo.LookUp, Nothing) Then
                            SendMsg(SatResourceProxy.ResStr("You may not have access to the journal type {0}"), CurrentJInfo.LookUp)
                            Return
                        End If
                        ' LockMe decides the outcome: when it succeeds, the hold journal is opened
                        ' through "JEHold" with the journal number as text, and when it fails the
                        ' user is told who holds the lock.
                        If CurrentJInfo.LockMe Then
                            Dim CurrentJ As BO.LA.J = CYTERIA.BO.LA.J.GetHoldJ(CurrentJInfo.JrnalNo)
                            SendCmd("JEHold", CurrentJInfo.JrnalNo.ToString)
                        Else
                            SendMsg(SatResourceProxy.ResStr("Some lines of the Journal No {0} has been locked by {1}.Please wait until {1} finish editing"), CurrentJInfo.JrnalNo, CurrentJInfo.isLockedBy)
                        End If

                    End If
                Case "Report", "Excel"

                    If Not GridEX1.CurrentRow Is Nothing AndAlso Not GridEX1.CurrentRow.DataRow Is Nothing Then
                        ' Loads the hold journal from the current row and hands the command name
                        ' through, so FlexcelOuput picks the viewer or Excel output.
                        FlexcelOuput(cmd, CYTERIA.BO.LA.J.GetHoldJ(GridEX1.CurrentRow.DataRow.ToString))
                    End If
                Case "Clear", "Delete"
                    If Not GridEX1.CurrentRow Is Nothing AndAlso Not GridEX1.CurrentRow.DataRow Is Nothing Then
                        Dim CurrentJInfo = CType(GridEX1.CurrentRow.DataRow, CYTERIA.BO.LA.JInfo)
                        ' Deletion needs the lock first. A failure in DeleteHoldJournal is
                        ' reported, and the list refreshes whether the delete succeeded, failed or
                        ' was not confirmed.
                        If CurrentJInfo.LockMe Then
                            If ConfirmDialog.Confirm(String.Format(SatResourceProxy.ResStr("Prompt_Delete_Hold"), CurrentJInfo.JrnalNo)) = Windows.Forms.DialogResult.OK Then

                                Try
                                    BO.LA.J.DeleteHoldJournal(CurrentJInfo.JrnalNo)
                                    SendMsg(String.Format(SatResourceProxy.ResStr("Result_DeletedHoldJournal"), CurrentJInfo.JrnalNo))
                                Catch ex As Exception
                                    SendMsg(ex)

                                End Try
                            End If

                            RefreshUIPart()
                        Else
                            ' The lock-holder message goes through BusinessRuleStop; whatever it
                            ' throws is caught by the outer Catch and shown with SendMsg.
                            ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("Some lines of the Journal No {0} has been locked by {1}.Please wait until {1} finish editing"), CurrentJInfo.JrnalNo, CurrentJInfo.isLockedBy)
                        End If
                    End If
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception

            SendMsg(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Enter routes to "Select", the same path as "Amend", and other keys go to the base handler.
    ''' An exception here logs and closes the sheet instead of only showing a message.
    ''' </summary>
    Protected Overrides Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            If e.KeyCode = Keys.Enter Then
                RouteCommand("Select")

            Else
                MyBase.GridEX1_KeyDown(sender, e)
            End If
        Catch ex As Exception

            DestroyMe(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The error is logged and the sheet closes.
    ''' </summary>
    Private Sub DestroyMe(ByVal ex As Exception)
        TextLogger.Log(ex)
        Me.Close()
    End Sub
End Class
End Namespace
