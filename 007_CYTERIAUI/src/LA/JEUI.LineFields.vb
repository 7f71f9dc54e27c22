' Keeps the journal-entry line editor's fields in step with the journal type and the line under
' the cursor. DecorateTextBoxes sets the header-level groups (asset, conversion, due date) from
' the journal type. DecorateTBoxes and OverrideAnalysisDesc set the analysis boxes and captions
' for the current line, and they rerun each time the binding source moves or the account code is
' validated. Validating the transaction reference expands the "+" and "?" placeholders and warns
' on duplicates. Add, delete and amount-related edits in the line list make the journal
' recalculate its balance, and link labels send lookup commands to the host.
Option Strict On
Option Explicit On
Imports velvatix.Binding
Imports Janus.Windows.GridEX
Imports CYTERIA.BO.LA
Imports velvatix.Helper
Imports velvatix.UI
Imports ComponentFactory.Krypton.Toolkit


Namespace LA
Partial Public Class JEUI : Inherits UIPart

    ''' <summary>
    ''' Shows each of the ten analysis boxes T0 to T9 only when the current line's NeedT reports
    ''' that code as needed. With no current line nothing changes, and errors go to the text log
    ''' rather than to the user.
    ''' </summary>
    Private Sub DecorateTBoxes()
        Try
            Dim vVisible As Boolean
            Dim current = CType(LinesBindingSource.Current, JLine)
            If current Is Nothing Then Return

            vVisible = current.NeedT("T0")
            AnalT0TextBox.Visible = vVisible

            vVisible = current.NeedT("T1")
            AnalT1TextBox.Visible = vVisible

            vVisible = current.NeedT("T2")
            AnalT2TextBox.Visible = vVisible

            vVisible = current.NeedT("T3")
            AnalT3TextBox.Visible = vVisible

            vVisible = current.NeedT("T4")
            AnalT4TextBox.Visible = vVisible

            vVisible = current.NeedT("T5")
            AnalT5TextBox.Visible = vVisible

            vVisible = current.NeedT("T6")
            AnalT6TextBox.Visible = vVisible

            vVisible = current.NeedT("T7")
            AnalT7TextBox.Visible = vVisible

            vVisible = current.NeedT("T8")
            AnalT8TextBox.Visible = vVisible


            vVisible = current.NeedT("T9")
            AnalT9TextBox.Visible = vVisible

        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Runs only for petty cash journal types. Captions T1 to T9 take the petty cash names from
    ''' LDInfo, and an empty name keeps the existing caption. T0 is never overridden, and any
    ''' exception is swallowed silently.
    ''' </summary>
    Private Sub OverrideAnalysisDesc()
        If Not _journal.JrnalTypeInfo.PettyCashJournal Then Return
        Dim pcInfo = LDInfo.GetLDInfo
        Try
            If Not String.IsNullOrEmpty(pcInfo.PcT1) Then AnalT1.Text = pcInfo.PcT1
            If Not String.IsNullOrEmpty(pcInfo.PcT2) Then AnalT2.Text = pcInfo.PcT2
            If Not String.IsNullOrEmpty(pcInfo.PcT3) Then AnalT3.Text = pcInfo.PcT3
            If Not String.IsNullOrEmpty(pcInfo.PcT4) Then AnalT4.Text = pcInfo.PcT4
            If Not String.IsNullOrEmpty(pcInfo.PcT5) Then AnalT5.Text = pcInfo.PcT5
            If Not String.IsNullOrEmpty(pcInfo.PcT6) Then AnalT6.Text = pcInfo.PcT6
            If Not String.IsNullOrEmpty(pcInfo.PcT7) Then AnalT7.Text = pcInfo.PcT7
            If Not String.IsNullOrEmpty(pcInfo.PcT8) Then AnalT8.Text = pcInfo.PcT8
            If Not String.IsNullOrEmpty(pcInfo.PcT9) Then AnalT9.Text = pcInfo.PcT9
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns early when the journal has no type, leaving control visibility as it was. Otherwise
    ''' the type label shows the type description.
    ''' </summary>
    Private Sub DecorateTextBoxes()
        If String.IsNullOrEmpty(_journal.JrnalType) Then Return
        Dim ji = _journal.JrnalTypeInfo
        JrnalTypeLabel.Values.Text = ji.Description
        'NOTE>> we should hide the special box for certain screen.any assumption  to the Defaultdoc of control
        'will led to a mess.
        Dim vVisible As Boolean

        ' The asset link labels, text boxes and name label share one flag, so they show or hide
        ' together.
        vVisible = ji.AssetEntry

        AssetCode.Visible = vVisible
        AssetCodeTextBox.Visible = vVisible
        AssetIndTextBox.Visible = vVisible
        AssetSubTextBox.Visible = vVisible
        AssetInd.Visible = vVisible
        AssetSub.Visible = vVisible
        AssetNameKLabel.Visible = vVisible

        ' The conversion code, rate and other-amount controls follow the journal type's Conversion
        ' flag as one group.
        vVisible = ji.Conversion

        ConvCode.Visible = vVisible
        ConvCodeTextBox.Visible = vVisible
        ConvRateTextBox.Visible = vVisible
        OtherAmtTextBox.Visible = vVisible
        OtherAmt.Visible = vVisible
        ConvRate.Visible = vVisible

        vVisible = ji.DueDateEntry
        DueDateTextBox.Visible = vVisible


    End Sub


    ''' <summary>
    ''' When the current line's reference already exists in the ledger, the user is asked to
    ''' confirm. Anything other than OK moves focus back to the reference box, but the value stays
    ''' on the line either way.
    ''' </summary>
    Private Sub Check_Treference()
        Dim current = CType(LinesBindingSource.Current, JLine)
        If current Is Nothing Then Return
        If current.IsDuplicatedTReference Then
            If Not ConfirmDialog.Confirm(SatResourceProxy.ResStr("Transaction reference {0} you've just entered exists in the ledger.{1} Do you still want to enter this value?"), current.Treference, vbCrLf) = Windows.Forms.DialogResult.OK Then _
                TreferenceTextBox.Focus()

        End If
    End Sub

    Private Sub TreferenceTextBox_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TreferenceTextBox.Validated
        Try
            Dim current = CType(LinesBindingSource.Current, JLine)
            If current Is Nothing Then Return
            ' "+" is replaced with TakeTreference(True) and "?" with TakeTreference(False). The
            ' duplicate check then runs on the resulting value, not on the placeholder.
            If current.Treference = "+" Then
                current.Treference = _journal.TakeTreference(True)
            ElseIf current.Treference = "?" Then
                current.Treference = _journal.TakeTreference(False)
            End If
            Check_Treference()
        Catch ex As Exception
            SendMsg(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The order matters: visibility and captions are refreshed first, then the preset found by the
    ''' journal type lookup and the line's ReferenceLine is applied, then conversion is set from the
    ''' account code, and the duplicate reference check runs last on the updated line.
    ''' </summary>
    Private Sub AccntCodeTextBox_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles AccntCodeTextBox.Validated
        Dim current = CType(LinesBindingSource.Current, JLine)
        If current Is Nothing Then Return
        DecorateTBoxes()
        OverrideAnalysisDesc()
        Dim preset = JPLInfoList.GetJPLInfo(_journal.JrnalTypeInfo.LookUp, current.ReferenceLine)
        preset.ApplyPresetForTCode(current)
        current.SetConvByAccountCode()
        Check_Treference()
    End Sub
    Private Sub AssetCodeTextBox_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles AssetCodeTextBox.Validated
    End Sub


    ''' <summary>
    ''' A blank or whitespace-only code (" " trims to empty) makes the rate and other-amount boxes
    ''' read-only, and any other code makes them editable.
    ''' </summary>
    Private Sub ConvCodeTextBox_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles ConvCodeTextBox.Validated
        If String.IsNullOrEmpty(ConvCodeTextBox.Text.Trim) Then
            ConvRateTextBox.ReadOnlyMode()
            OtherAmtTextBox.ReadOnlyMode()
        Else
            ConvRateTextBox.ToEditMode()
            OtherAmtTextBox.ToEditMode()
        End If
    End Sub

    ''' <summary>
    ''' The balance is recalculated when a line is added or deleted, or when Amount, OtherAmt, D_C
    ''' or ConvRate changes. Changes to other properties, or list changes without a property
    ''' descriptor, skip the recalculation.
    ''' </summary>
    Private Sub LinesBindingSource_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles LinesBindingSource.ListChanged
        If e.ListChangedType = ComponentModel.ListChangedType.ItemDeleted _
        Or e.ListChangedType = ComponentModel.ListChangedType.ItemAdded Then
            _journal.RecalculateBalance()
        ElseIf e.PropertyDescriptor IsNot Nothing Then
            If e.PropertyDescriptor.Name = "Amount" _
                Or e.PropertyDescriptor.Name = "OtherAmt" _
                Or e.PropertyDescriptor.Name = "D_C" _
                Or e.PropertyDescriptor.Name = "ConvRate" Then
                _journal.RecalculateBalance()
            End If
        End If

    End Sub

    Private Sub linesBindingSource_PositionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LinesBindingSource.PositionChanged
        ' Mono passes through position -1 when the lines are bound, where there is no current line.
        If LinesBindingSource.Position < 0 Then Exit Sub
        Try


            Dim current = CType(LinesBindingSource.Current, JLine)
            If current Is Nothing Then Return
            ' The line's prompt becomes the part's primary description.
            Part.ValuesPrimary.Description = current.Prompt

            ' Calls the validated handlers directly with Nothing arguments; neither handler reads
            ' its sender or event args. UIReset then runs after all decoration is done.
            DecorateTBoxes()
            OverrideAnalysisDesc()
            AssetCodeTextBox_Validated(Nothing, Nothing)
            ConvCodeTextBox_Validated(Nothing, Nothing)
            Me.UIReset()

        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Each analysis link sends "NC" with the code prefix and the box text trimmed at the end only.
    ''' For example, T3 holding "AB1  " sends "T3:AB1".
    ''' </summary>
    Private Sub lbT0_LinkClicked(ByVal sender As Object, ByVal e As EventArgs) Handles AnalT0.LinkClicked
        SendCmd("NC", "T0:" & AnalT0TextBox.Text.TrimEnd)
    End Sub
    Private Sub lbT1_LinkClicked(ByVal sender As Object, ByVal e As EventArgs) Handles AnalT1.LinkClicked
        SendCmd("NC", "T1:" & AnalT1TextBox.Text.TrimEnd)
    End Sub
    Private Sub lbT2_LinkClicked(ByVal sender As Object, ByVal e As EventArgs) Handles AnalT2.LinkClicked
        SendCmd("NC", "T2:" & AnalT2TextBox.Text.TrimEnd)
    End Sub
    Private Sub lbT3_LinkClicked(ByVal sender As Object, ByVal e As EventArgs) Handles AnalT3.LinkClicked
        SendCmd("NC", "T3:" & AnalT3TextBox.Text.TrimEnd)
    End Sub
    Private Sub lbT4_LinkClicked(ByVal sender As Object, ByVal e As EventArgs) Handles AnalT4.LinkClicked
        SendCmd("NC", "T4:" & AnalT4TextBox.Text.TrimEnd)
    End Sub
    Private Sub lbT5_LinkClicked(ByVal sender As Object, ByVal e As EventArgs) Handles AnalT5.LinkClicked
        SendCmd("NC", "T5:" & AnalT5TextBox.Text.TrimEnd)
    End Sub
    Private Sub lbT6_LinkClicked(ByVal sender As Object, ByVal e As EventArgs) Handles AnalT6.LinkClicked
        SendCmd("NC", "T6:" & AnalT6TextBox.Text.TrimEnd)
    End Sub
    Private Sub lbT7_LinkClicked(ByVal sender As Object, ByVal e As EventArgs) Handles AnalT7.LinkClicked
        SendCmd("NC", "T7:" & AnalT7TextBox.Text.TrimEnd)
    End Sub
    Private Sub lbT8_LinkClicked(ByVal sender As Object, ByVal e As EventArgs) Handles AnalT8.LinkClicked
        SendCmd("NC", "T8:" & AnalT8TextBox.Text.TrimEnd)
    End Sub
    Private Sub lbT9_LinkClicked(ByVal sender As Object, ByVal e As EventArgs) Handles AnalT9.LinkClicked
        SendCmd("NC", "T9:" & AnalT9TextBox.Text.TrimEnd)
    End Sub
    ''' <summary>
    ''' The conversion, account and asset links send "CN", "CA" and "AR" with the trimmed text and
    ''' no code prefix.
    ''' </summary>
    Private Sub lbConvCode_LinkClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ConvCode.LinkClicked
        SendCmd("CN", ConvCodeTextBox.Text.TrimEnd)
    End Sub
    Private Sub AccntCode_LinkClicked(ByVal sender As Object, ByVal e As EventArgs) Handles AccntCode.LinkClicked
        SendCmd("CA", AccntCodeTextBox.Text.TrimEnd)
    End Sub
    Private Sub AssetCode_LinkClicked(ByVal sender As Object, ByVal e As EventArgs) Handles AssetCode.LinkClicked
        SendCmd("AR", AssetCodeTextBox.Text.TrimEnd)
    End Sub

End Class

End Namespace
