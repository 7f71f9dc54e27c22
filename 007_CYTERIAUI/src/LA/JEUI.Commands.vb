' Drives the journal-entry form's commands. RouteCommand sends each command string to line
' editing, navigation, reporting, export or the hold and post actions on the journal in _journal,
' whose lines are bound through LinesBindingSource. Editing happens in two phases. A command such
' as Create, Amend or Copy leaves its name in btnOK.Tag and switches the boxes to edit mode
' through UIAmend. CommitEntry later reads that tag to validate, budget-check and apply the
' current line, and UIReset returns the form to the Ready stage that navigation requires.
' Exceptions raised inside RouteCommand are caught and shown as messages, leaving the form open.
Imports CYTERIA.BO
Imports CYTERIA.BO.LA
Imports velvatix.Helper
Imports velvatix.UI

Namespace LA
Partial Public Class JEUI
    Inherits velvatix.UI.UIPart

    ''' <summary>
    ''' Every routed command, navigation included, first stores its name in btnOK.Tag; only UIReset
    ''' or the declined Delete clear it again.
    ''' </summary>
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        btnOK.Tag = cmd
        Try
            Select Case cmd
                Case "ExtendedDescriptn"
                    ' The extended description is edited only for a current line: the dialog
                    ' receives the line's ESR and template code, and the ESR it returns replaces
                    ' the line's.
                    If Not LinesBindingSource.Current Is Nothing Then
                        Dim ln As JLine = LinesBindingSource.Current
                        Dim anESR As ESR = ln.GetMyESR
                        Dim aTemplateCode As String = ln.GetMyESRTemplateCode
                        anESR = ESRDialog.GetExtendedDesc(anESR, aTemplateCode)
                        ln.AssignESR(anESR)
                    End If
                Case "ZView"
                    Me.SendCmd("DTVIEWER", LedgerPosting.GetTemporaryTable)
                Case "ClearDown", "Clear"
                    LedgerPosting.ClearAllocationTemporaryTable()
                    SendMsg(ResStr("Temporary table for ledger posting is cleared"))

                    ' After the temporary table is cleared, the user picks one of the users still
                    ' holding ledger locks, that user's locked transactions are released, and the
                    ' refresh shows the result.
                    Dim aKey As String = ValueSelector.SelectID(LQList.GetUsersWhoLockingLedger, "Select user, whose transactions are still locked", "")
                    LQList.UnlockTransForUser(aKey)
                    SendMsg(ResStr("Locking transactions of user {0} are cleared"), aKey)
                    RefreshUIPart()
                Case "Document"
                Case "Exit"
                    Close()
                Case "Escape"
                    ' Escape drops the current line's pending edits through the binding source,
                    ' applies the journal edit and returns the form to Ready.
                    LinesBindingSource.CancelEdit()
                    _journal.ApplyEdit()
                    UIReset()
                Case "CreateSuppress"
                    ' CreateSuppress adds a line and sets _SuppressPreset on it instead of
                    ' applying a journal-type preset as Create does; the new line is made current
                    ' before edit mode starts.
                    If Not _journal.IsValid Then
                        SendMsg(ResStr("Current line is not valid. Please finish editing current line before create a new line.{0}{1}"), vbCrLf, _journal.BrokenRulesMsg)
                    Else
                        Dim ln As JLine = LinesBindingSource.AddNew()
                        LinesBindingSource.Position = LinesBindingSource.IndexOf(ln)
                        ln._SuppressPreset = True
                        btnOK.Tag = cmd
                        UIAmend()
                        Part.ValuesPrimary.Description = ResStr("Creating a new line without preset")
                    End If
                Case "Create"

                    ' A new line may be started only while the journal as a whole is valid;
                    ' otherwise the broken rules are listed and nothing is added.
                    If Not _journal.IsValid Then
                        SendMsg(ResStr("Current line is not valid. Please finish editing current line before create a new line.{0}{1}"), vbCrLf, _journal.BrokenRulesMsg)
                    Else

                        Dim ln As JLine = LinesBindingSource.AddNew()
                        ' The new line becomes the current one that the boxes edit (Mono's AddNew
                        ' leaves the position where it was).
                        LinesBindingSource.Position = LinesBindingSource.IndexOf(ln)
                        Dim ReferenceLine As Integer = _journal.Lines.PrevLine.ReferenceLine + 1
                        JPLInfoList.GetJPLInfo(_journal.JrnalTypeInfo.LookUp, ReferenceLine).ApplyPreset(ln)
                        Part.ValuesPrimary.Description = ln.Prompt

                        If _journal.JrnalTypeInfo.CreateWithoutPause AndAlso ln.IsValid AndAlso (Not ln.SAmount = 0 OrElse Not ln.SOtherAmt = 0) AndAlso ReferenceLine > 1 Then
                            CommitEntry(Nothing, Nothing)
                            Me.Cursor = Cursors.WaitCursor
                            RouteCommand("Create")
                            Me.Cursor = Cursors.Arrow
                        Else
                            btnOK.Tag = cmd
                            UIAmend()
                        End If

                    End If
                Case "Amend"
                    ' Lines whose Allocation matches the pattern [A,P,C,R] cannot be amended; for
                    ' others the reference box stays read only, so only the other fields change.
                    If LinesBindingSource.Current Is Nothing Then
                        SendMsg(ResStr("You must select a record first, then Amend it"))
                    ElseIf CType(LinesBindingSource.Current, JLine).Allocation.MatchesRegExp("[A,P,C,R]", False) Then
                        SendMsg(ResStr("This line has been allocated, if you want to amend it, please unallocate it first"))
                    Else
                        Dim aLine As JLine = LinesBindingSource.Current
                        aLine._SuppressPreset = True
                        UIAmend()
                        TreferenceTextBox.ReadOnlyMode()
                    End If
                Case "AmendReference"
                    If LinesBindingSource.Current Is Nothing Then
                        SendMsg(ResStr("You must select a record first, then Amend it"))
                    Else

                        Dim aTr As String = CType(LinesBindingSource.Current, JLine).Treference
                        ' The new reference must be 1 to 10 characters; an empty answer or the
                        ' same reference changes nothing, otherwise every line that carried the
                        ' old reference is moved to the new one.
                        Dim aNewReferenceCode As String = GetUserInputValue.GetStringMatchRegex(".{1,10}", "", ResStr("Enter new Transaction Reference"))
                        If Not String.IsNullOrEmpty(aNewReferenceCode) AndAlso Not aNewReferenceCode.Equals(aTr) Then
                            For Each ln As JLine In _journal.Lines
                                If ln.Treference = aTr Then
                                    ln.SetNewTreference(aNewReferenceCode)
                                End If
                            Next
                            SendMsg(ResStr("Transaction reference {0} has been changed to {1}"), aTr, aNewReferenceCode)
                        End If

                    End If

                Case "Delete"
                    If LinesBindingSource.Current Is Nothing Then
                        SendMsg(ResStr("You must select a record first"))
                    ElseIf CType(LinesBindingSource.Current, JLine).Allocation.MatchesRegExp("[A,P,C,R]", False) Then
                        SendMsg(ResStr("This line has been allocated, if you want to delete it, please unallocate it first"))
                    Else
                        ' Once confirmed, the line is removed and CommitEntry runs with the tag
                        ' still "Delete"; declining clears the tag so a later OK press only
                        ' reaches CommitEntry's shared tail.
                        If ConfirmDialog.Confirm(ResStr("Do you want to Delete line {0} ?"), _
                        CType(LinesBindingSource.Current, JLine).JrnalLine) = DialogResult.OK Then
                            LinesBindingSource.RemoveCurrent()
                            CommitEntry(Nothing, Nothing)
                        Else
                            btnOK.Tag = ""
                        End If
                    End If
                Case "Copy"
                    ' Copying needs a valid journal, and the thrown error is shown by the Catch.
                    ' The clone's Allocation is emptied so the allocation checks of Amend and
                    ' Delete do not block it, and CommitEntry runs immediately under the "Copy"
                    ' tag rather than waiting for OK.
                    If Not _journal.IsValid Then
                        Throw New Exception(String.Format(ResStr("RequireFinishCurrentLine"), ResStr("Copy")))
                    Else

                        If LinesBindingSource.Current Is Nothing Then
                            Return
                        End If
                        Dim theJline As JLine = LinesBindingSource.Current
                        Dim newLine As JLine = theJline.CloneLine
                        newLine.Allocation = String.Empty
                        LinesBindingSource.Position = LinesBindingSource.IndexOf(newLine)
                        btnOK.Tag = cmd
                        CommitEntry(Nothing, Nothing)

                    End If
                Case "Report", "Print", "Excel"
                    ' Report, Print and Excel all report the journal on screen, which journal
                    ' number 0 selects.
                    FlexcelOuput(cmd, 0)
                Case "TransferOut"
                    Dim aFileName As String = FileName.AskSaveAsFileName("Lanletec data File", "*.xml", "Select / enter the file name to save data into", "")
                    ' Cancelling the save dialog writes nothing; otherwise Export's return value
                    ' is shown in the result message together with the file name.
                    If Not String.IsNullOrEmpty(aFileName) Then
                        SendMsg(ResStr("Result_Transfer_Out"), _journal.Export(aFileName), aFileName)
                    End If
                Case "Hold"
                    ' Holding checks, in order, the working site (skipped for petty cash
                    ' journals), that transaction dates agree with the period, that the journal
                    ' spans one period, and that lines exist. An exception from any of them
                    ' reaches the Catch, so the form stays open and Hold is never called.
                    If Not _journal.JrnalTypeInfo.PettyCashJournal Then LI.CheckWorkingSiteMustBeAtHO()
                    _journal.Check_If_Date_Consistent_With_Period()
                    _journal.Check_If_Journal_Have_Only_One_Period()
                    _journal.CheckLineExists()

                    SendMsg(String.Format(ResStr("JHeld"), _journal.Hold))
                    MyBase.Close()
                Case "Post"
                    ' Posting runs the same checks as Hold and then asks about reversal. The
                    ' number Post returns is reported and, when ForceJL is set, passed to
                    ' FlexcelOuputPostedJournal to report the posted journal.
                    If Not _journal.JrnalTypeInfo.PettyCashJournal Then LI.CheckWorkingSiteMustBeAtHO()
                    _journal.Check_If_Date_Consistent_With_Period()
                    _journal.Check_If_Journal_Have_Only_One_Period()
                    _journal.CheckLineExists()
                    ConfirmReverseInNextPeriod(_journal)

                    Dim postedTrans As Integer = _journal.Post(False)
                    SendMsg(String.Format(ResStr("JPOSTED"), postedTrans))
                    If LDInfo.GetLDInfo().ForceJL Then FlexcelOuputPostedJournal(postedTrans)

                    MyBase.Close()
                Case "PostRough"
                    ' Same sequence as Post, but through PostRough.
                    If Not _journal.JrnalTypeInfo.PettyCashJournal Then LI.CheckWorkingSiteMustBeAtHO()
                    _journal.Check_If_Date_Consistent_With_Period()
                    _journal.Check_If_Journal_Have_Only_One_Period()
                    _journal.CheckLineExists()
                    ConfirmReverseInNextPeriod(_journal)
                    Dim postedTrans As Integer = _journal.PostRough(False)
                    SendMsg(String.Format(ResStr("JPOSTED"), postedTrans))
                    If LDInfo.GetLDInfo().ForceJL Then FlexcelOuputPostedJournal(postedTrans)
                    MyBase.Close()
                Case "zPost"
                    ' zPost skips the date and single-period checks and keeps only the site and
                    ' line-existence checks and the reversal question.
                    If Not _journal.JrnalTypeInfo.PettyCashJournal Then LI.CheckWorkingSiteMustBeAtHO()
                    _journal.CheckLineExists()
                    ConfirmReverseInNextPeriod(_journal)
                    SendMsg(String.Format(ResStr("JPOSTED"), _journal.zPost))
                    MyBase.Close()

                Case "View", "Query", "NavPosition"

                    ' The list selector shows every journal line, and the selected ID is matched
                    ' against each bound line's ToString to move the position; an empty or
                    ' cancelled selection leaves the position unchanged.
                    If _uiStage = PartStages.Ready Then

                        Dim lstSel As New ListSelector

                        lstSel.IconID = "JEUI"
                        lstSel.ListTitle = ResStr("All journal lines")
                        lstSel.LayoutCode = "STR_JE_PREVIEW"
                        lstSel._theList = _journal.Lines
                        lstSel.GridExCol_Layout = JQUI.GridExCol_JQ
                        Using scl As ListSelector = lstSel
                            If scl.ShowDialog = DialogResult.OK Then
                                If Not String.IsNullOrEmpty(scl.RetID) Then
                                    For Each ln As Object In LinesBindingSource.DataSource
                                        If ln.ToString = scl.RetID Then
                                            LinesBindingSource.Position = LinesBindingSource.IndexOf(ln)
                                            RefreshUIPart()
                                        End If
                                    Next

                                End If
                            End If
                        End Using

                        RefreshUIPart()
                    Else
                        SendMsg(ResStr("Please finished editing before navigate to other line"))
                    End If
                Case "First"
                    ' Navigation is refused while a line is being edited, so the boxes are not
                    ' moved to another line mid-edit.
                    If _uiStage = PartStages.Ready Then
                        LinesBindingSource.MoveFirst()
                        RefreshUIPart()
                    Else
                        SendMsg(ResStr("Please finished editing before navigate to other line"))
                    End If

                Case "Previous"
                    If _uiStage = PartStages.Ready Then
                        LinesBindingSource.MovePrevious()
                        RefreshUIPart()
                    Else
                        SendMsg(ResStr("Please finished editing before navigate to other line"))
                    End If
                Case "Next"
                    If _uiStage = PartStages.Ready Then
                        LinesBindingSource.MoveNext()
                        RefreshUIPart()
                    Else
                        SendMsg(ResStr("Please finished editing before navigate to other line"))
                    End If

                Case "Last"
                    If _uiStage = PartStages.Ready Then
                        LinesBindingSource.MoveLast()
                        RefreshUIPart()
                    Else
                        SendMsg(ResStr("Please finished editing before navigate to other line"))
                    End If
                Case Else
                    ' Commands not handled here go to the base UIPart.
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            ' Both the error path and the normal path restore the arrow cursor, which the
            ' CreateWithoutPause chain switches to a wait cursor.
            Me.Cursor = Cursors.Arrow
            SendMsg(ex)
        End Try
        Me.Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' The journal type's report definition, else a "JL" layout the user picks. A journal number
    ''' reports that journal as posted; 0 reports the journal on screen.
    ''' </summary>
    Private Sub FlexcelOuput(ByVal cmd As String, ByVal pJrnalNo As Integer)
        Dim rd As String = _journal.JrnalTypeInfo.ReportDefinition
        If String.IsNullOrEmpty(rd) Then
            ' Cancelling this selection leaves rd empty, which ends the report with a cancel
            ' message.
            rd = ValueSelector.SelectValue(RDInfoList.GetRDInfoList_ByLayoutType("JL"), ResStr("Journal doesn't have a default layout. Please select one layout below"), "")
        End If
        If String.IsNullOrEmpty(rd) Then
            SendMsg(ResStr("Cancel preview report"))
            Return
        End If
        ' A posted journal is read with its number as both ends of the range, so only that journal
        ' is included.
        Dim reportData As List(Of DataTable) = If(pJrnalNo = 0, DataSetFactory.GetJQDataset(_journal), DataSetFactory.GetJQDataset(pJrnalNo, pJrnalNo))
        ' Excel builds the file from the report definition and opens it with the shell's default
        ' handler; any other command hands the definition code and data to the "DGUI" part.
        If cmd = "Excel" Then
            FlexelReporter.CreateReport(reportData, rd)
            Process.Start(FlexelReporter.GetReportFileName(rd))
            SendMsg(ResStr("Journal data has been report to the Excel file {0}.xls. Openning {0}.xls ..."), rd)
        Else
            SendCmd("DGUI", New RD_ParamsBag() With {.RdCode = rd, .Data = reportData})
        End If
    End Sub

    Private Sub FlexcelOuputPostedJournal(ByVal pJrnalNo As Integer)
        FlexcelOuput("Report", pJrnalNo)
    End Sub

    ''' <summary>
    ''' A journal type that reverses in the next period asks the user; posting creates the reversal
    ''' only when the user agrees.
    ''' </summary>
    Private Sub ConfirmReverseInNextPeriod(ByVal pJ As J)
        ' AndAlso means the question is asked only for journal types with ReverseInNextPeriod; for
        ' other types the flag is set False without a dialog.
        pJ._ReverseInNextPeriodConfirmed = pJ.JrnalTypeInfo.ReverseInNextPeriod AndAlso _
            ConfirmDialog.Confirm(ResStr("Do you want to reverse this journal in the next period?")) = DialogResult.OK
    End Sub
    Private Sub TransDateTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransDateTextBox.Validated

        ' The due-date preset is looked up by the current line's reference line, or by 0 when
        ' there is no current line, and is applied after each date edit.
        Dim aLineNo As Integer = 0
        If Not LinesBindingSource.Current Is Nothing Then
            aLineNo = LinesBindingSource.Current.ReferenceLine
        End If
        Dim jpl As JPLInfo = JPLInfoList.GetJPLInfo(_journal.JrnalType, aLineNo)
        jpl.ApplyDueDatePreset(LinesBindingSource.Current)
    End Sub

    ''' <summary>
    ''' Runs on an OK click and also when the OK button receives focus, so tabbing onto it commits;
    ''' what happens depends on the command name left in btnOK.Tag.
    ''' </summary>
    Private Sub CommitEntry(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, btnOK.Enter
        Select Case btnOK.Tag
            ' An invalid line keeps edit mode: focus returns to the reference box and Exit Sub
            ' skips the shared tail. A failed budget check shows its error and leaves only the
            ' Select, so the tail still ends the edit and applies the journal, but UIReset is not
            ' reached.
            Case "Create", "CreateSuppress"
                If LinesBindingSource.Current Is Nothing Then Exit Select
                Dim aLine As JLine = LinesBindingSource.Current
                If aLine.IsValid Then
                    Try
                        aLine.CheckBudget()
                    Catch ex As Exception
                        SendMsg(ex)
                        Exit Select
                    End Try
                    LinesBindingSource.EndEdit()
                    aLine.ApplyEdit()
                    UIReset()
                    ' A line that needs an extended description opens that dialog right after it
                    ' is committed.
                    If aLine.NeedESR Then RouteCommand("ExtendedDescriptn")
                    SendMsg(String.Format(ResStr("JEAmendCreateResult"), ResStr("Create")))
                Else
                    TreferenceTextBox.Focus()
                    SendMsg(ResStr("JELineInvalid") & Environment.NewLine & aLine.BrokenRulesMsg)
                    Exit Sub
                End If
            Case "Amend"
                If LinesBindingSource.Current Is Nothing Then Exit Select
                Dim aLine As JLine = LinesBindingSource.Current
                If aLine.IsValid Then
                    Try
                        ' Rough lines skip the budget check when amended.
                        If Not aLine.isRough Then aLine.CheckBudget()
                    Catch ex As Exception
                        SendMsg(ex)
                        Exit Select

                    End Try
                    LinesBindingSource.EndEdit()
                    aLine.ApplyEdit()
                    UIReset()
                    If aLine.NeedESR Then RouteCommand("ExtendedDescriptn")
                Else
                    TreferenceTextBox.Focus()
                    SendMsg(ResStr("JELineInvalid") & Environment.NewLine & aLine.BrokenRulesMsg)
                    Exit Sub
                End If
            Case "Copy"
                ' Copy has no validity check here. When the copy needs an extended description,
                ' its ESR is first reset to blank, so the dialog starts empty instead of with the
                ' source line's ESR.
                If LinesBindingSource.Current Is Nothing Then Exit Select
                Dim aLine As JLine = LinesBindingSource.Current
                Try
                    aLine.CheckBudget()
                Catch ex As Exception
                    SendMsg(ex)
                    Exit Select
                End Try

                aLine.ApplyEdit()
                If aLine.NeedESR Then
                    aLine.AssignESR(ESR.BlankESR)
                    RouteCommand("ExtendedDescriptn")
                End If
            Case "Delete"

                ' The line was already removed in RouteCommand; this branch only ends the edit,
                ' resets the form and reports the deletion.
                LinesBindingSource.EndEdit()
                UIReset()
                SendMsg(String.Format(ResStr("Result_Deleted"), ResStr("JEUI")))

        End Select

        ' Every path that does not Exit Sub reaches this tail, including tags with no case such as
        ' "" or navigation names: the binding edit is ended, the journal edit applied and the
        ' screen refreshed.
        LinesBindingSource.EndEdit()
        _journal.ApplyEdit()
        RefreshUIPart()

    End Sub

    Public Overrides Sub Close()
        ' Leaving is silent when nothing changed or the journal has no lines; otherwise the user
        ' must confirm leaving without saving.
        If Not _journal.IsDirty OrElse _journal.Lines.Count = 0 Then
            MyBase.Close()
        Else
            If ConfirmDialog.Confirm(ResStr("JELeaveWithoutSaving")) = DialogResult.OK Then
                MyBase.Close()

            End If
        End If
    End Sub

    Private Sub lnkDocumentLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkDocumentLink.Click

        Me.RouteCommand("Document")
    End Sub
    Protected Overrides Sub UIReset()
        ' Ready is the stage the navigation commands test for, and clearing the tag makes a later
        ' OK press fall through to CommitEntry's shared tail only.
        _uiStage = PartStages.Ready
        btnOK.Tag = ""
        ActionBar1.Enabled = True
        ActionBar1.FocusActionBox(False)
        WP.ReadOnlyMode()

        SendMsg(ResStr("Ready"))
    End Sub
    Private Sub UIAmend()
        _uiStage = PartStages.Amend
        ' Amend keeps the reference read only and starts at the date box, while Create and
        ' CreateSuppress let the reference be typed; the line number box is never editable.
        If btnOK.Tag = "Amend" Then
            TreferenceTextBox.ReadOnlyMode()
            TransDateTextBox.Focus()
        Else
            TreferenceTextBox.ToEditMode()
        End If

        JrnalLineTextBox.ReadOnlyMode()
        AccntCodeTextBox.ToEditMode()
        AmountTextBox.ToEditMode()
        OtherAmtTextBox.ToEditMode()
        ConvCodeTextBox.ToEditMode()
        ConvRateTextBox.ToEditMode()
        ' The conversion rate box is reachable by Tab only when amending.
        If btnOK.Tag = "Amend" Then
            ConvRateTextBox.TabStop = True
        Else
            ConvRateTextBox.TabStop = False
        End If

        TransDateTextBox.ToEditMode()
        PeriodTextBox.ToEditMode()
        DescriptnTextBox.ToEditMode()
        AssetCodeTextBox.ToEditMode()
        AssetIndTextBox.ToEditMode()
        AssetSubTextBox.ToEditMode()
        DueDateTextBox.ToEditMode()
        DebitCreditTextBox.ToEditMode()
        AnalT0TextBox.ToEditMode()
        AnalT1TextBox.ToEditMode()
        AnalT2TextBox.ToEditMode()
        AnalT3TextBox.ToEditMode()
        AnalT4TextBox.ToEditMode()
        AnalT5TextBox.ToEditMode()
        AnalT6TextBox.ToEditMode()
        AnalT7TextBox.ToEditMode()
        AnalT8TextBox.ToEditMode()
        AnalT9TextBox.ToEditMode()
        DocNumPref1.ToEditMode()
        DocNumPref2.ToEditMode()
        DocNumPref3.ToEditMode()

        TreferenceTextBox.Focus()
        ' The action bar is disabled while editing, so no other action bar command can start until
        ' UIReset re-enables it.
        ActionBar1.Enabled = False
        ' ARLink's source code depends on whether the current ledger is "A".
        If Context.velvatixContext.CurrentLDG = "A" Then
            ARLink.LinkSourceCode = "AR"
        Else
            ARLink.LinkSourceCode = "AB"
        End If

        SendMsg(ResStr("AMENDING"), ResStr("Journal Line"))
    End Sub
End Class
End Namespace
