' Validates and displays the stock movement being entered on MEUI. Quantity checks on the current
' line or the whole movement let the user override an insufficient-stock error where that is
' allowed, and lines with zero quantity are confirmed. Field Validated events pass the current
' line of MlinesBindingSource into these checks and into reference and preset lookups.
' RefreshUIPart redraws the line counter, the Post and Hold commands and the description labels,
' then calls UIReset. UIAmend is the counterpart of UIReset. The Decorate methods show, hide and
' lock boxes from _m.MvmntTypeInfo.
Imports System.Diagnostics.Debug
Imports CYTERIA.BO.PI
Imports CYTERIA.BO.PB
Imports CYTERIA.BO.HR
Imports CYTERIA.BO.LA
Imports velvatix.Helper


Namespace PI

    Partial Public Class MEUI
        Inherits velvatix.UI.UIPart

#Region "Class scope variables and properties"
        ''' <summary>
        ''' Runs when the quantity box is validated. If the quantity is invalid and overriding is
        ''' allowed, OK on the dialog keeps the value and nothing more happens. Cancelling, or any
        ''' invalid quantity when overriding is not allowed, shows the error and puts focus back in
        ''' the quantity box so it can be corrected.
        ''' </summary>
        Private Sub CheckQuantity()
            Dim line As MLine = CType(MlinesBindingSource.Current, MLine)
            If IsNothing(line) Then Exit Sub
            Dim ErrorString As String = String.Empty
            If line.IsQuantityValid(ErrorString) = False Then
                If MLine.CanOverrideInsufficientStock Then
                    If velvatix.Helper.ConfirmDialog.Confirm(ErrorString & vbCrLf & SatResourceProxy.ResStr("Ignore and continue data entry?")) = DialogResult.OK Then
                        Exit Sub
                    Else
                        Me.SendMsg(ErrorString)
                        QuantityTextBox.Focus()
                    End If
                Else
                    Me.SendMsg(ErrorString)
                    QuantityTextBox.Focus()
                End If
            End If
        End Sub
        ''' <summary>
        ''' Applies the same rule to the whole movement in _m, asking whether to continue posting.
        ''' OK on an overridable error falls through with no action, so the caller goes on.
        ''' Cancelling, or a shortage that cannot be overridden, passes the message to
        ''' BusinessRuleStop instead of only showing it.
        ''' </summary>
        Private Sub CheckQuantityOfM()
            Dim ErrorString As String = String.Empty
            If _m.IsQuantityValid(ErrorString) = False Then
                If MLine.CanOverrideInsufficientStock Then
                    If velvatix.Helper.ConfirmDialog.Confirm(ErrorString & vbCrLf & SatResourceProxy.ResStr("Process posting?")) = DialogResult.OK Then

                    Else
                        velvatix.Helper.ExceptionThower.BusinessRuleStop(ErrorString)
                    End If
                Else
                    velvatix.Helper.ExceptionThower.BusinessRuleStop(ErrorString)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Returns True when the line may be kept, and returns it without asking for any nonzero
        ''' quantity. With quantity 0 and Cost1 nonzero, the user is asked whether this is a price
        ''' adjustment, and OK keeps the line. With quantity 0 and Cost1 0, the question is whether
        ''' quantity and amount were forgotten, so the answers are inverted: OK means yes and
        ''' returns False.
        ''' </summary>
        Private Function ZeroQuantityConfirmed(ByVal line As MLine) As Boolean
            If IsNothing(line) Then Return False
            If line.SQuantity = 0 Then
                If line.Cost1 <> 0 Then
                    If velvatix.Helper.ConfirmDialog.Confirm(SatResourceProxy.ResStr("Số lượng nhập = 0. Bạn đang thực hiện nghiệp vụ điều chỉnh giá ?")) = DialogResult.OK Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    If velvatix.Helper.ConfirmDialog.Confirm("Bạn quên nhập số lượng và số tiền ?") = DialogResult.OK Then
                        Return False
                    Else
                        Return True
                    End If
                End If
            Else
                Return True
            End If
        End Function
#End Region

#Region "UI Events"
        Public Overrides Sub Close()
            ' Not binds tighter than Or, so the part closes without asking when _m has no unsaved
            ' changes or has no lines. Otherwise it needs OK on the discard prompt, and Cancel
            ' leaves the part open.
            If Not _m.IsDirty Or _m.Mlines.Count = 0 Then
                MyBase.Close()
            Else
                If velvatix.Helper.ConfirmDialog.Confirm("Thoát không cần lưu thay đổi ?") = DialogResult.OK Then
                    MyBase.Close()
                End If
            End If
        End Sub
        ''' <summary>
        ''' A typed + or ? is replaced by _m.TakeTreference, called with True for + and False for ?,
        ''' and the result then goes through Check_MReference. Errors from either step become a
        ''' message instead of escaping the event.
        ''' </summary>
        Private Sub MvmntRefTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MvmntRefTextBox.Validated
            Try
                Dim ln As MLine = CType(MlinesBindingSource.Current, MLine)
                If Not IsNothing(ln) Then
                    If ln.MvmntRef = "+" Then
                        ln.MvmntRef = _m.TakeTreference(True)
                    ElseIf ln.MvmntRef = "?" Then
                        ln.MvmntRef = _m.TakeTreference(False)
                    End If
                    Me.Check_MReference()
                End If
            Catch ex As Exception
                Me.SendMsg(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Asks before lines are added to an existing document number. It returns quietly for the
        ''' #_Auto_# marker, for the previous line's reference, when more than one line of _m
        ''' already uses the reference, or when GetLastLineOfMvmntRef gives 0. On Cancel, the box is
        ''' refocused with its text selected so another reference can be typed.
        ''' </summary>
        Private Sub Check_MReference()
            Dim Item As String = MvmntRefTextBox.Text.TrimEnd
            If Item = "#_Auto_#" Then Exit Sub
            If Item.Equals(_m.Mlines.PrevLine.MvmntRef) Then Exit Sub
            If _m.GetLineCountByMvmntRef(Item) > 1 Then Exit Sub
            Dim ln As Integer = CYTERIA.BO.PI.M.GetLastLineOfMvmntRef(Item)
            If ln = 0 Then Exit Sub
            If velvatix.Helper.ConfirmDialog.Confirm(String.Format("Bạn muốn thêm nghiệp vụ vào phiếu số {0} ", Item)) = Windows.Forms.DialogResult.OK Then
                Me.SendMsg("Nghiệp vụ được ghi thêm vào phiếu số {0} ?", Item)
            Else
                MvmntRefTextBox.Focus()
                MvmntRefTextBox.SelectAll()
            End If
        End Sub

        Private Sub ItemCodeTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ItemCodeTextBox.Validated
            Dim myMLine As MLine = CType(MlinesBindingSource.Current, MLine)
            If IsNothing(myMLine) Then Exit Sub

            ' Presets for the movement type fill fields of the current line once an item code has
            ' been entered.
            Dim p As MPInfo = MPInfoList.GetMPInfo(_m.MvmntType)
            p.ApplyPresetAfterEntryItemCode(myMLine)
        End Sub

        Private Sub LocationTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles LocationTextBox.Validated
        End Sub
        Private Sub QuantityTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuantityTextBox.Validated
            CheckQuantity()
        End Sub

        Private Sub lnkDocumentLink_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkDocumentLink.Click
            Me.RouteCommand("Document")
        End Sub

        Private Sub MlinesBindingSource_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MlinesBindingSource.PositionChanged
            ' Mono passes through position -1 when the lines are bound, where there is no current line.
            If MlinesBindingSource.Position < 0 Then Exit Sub
            ' Each move to another line redraws the labels and buttons for that line. A refresh
            ' error is shown as a message, so navigation keeps working.
            Try
                Me.RefreshUIPart()
            Catch ex As Exception
                Me.SendMsg(ex)
            End Try

        End Sub
#End Region


#Region "Biz"
        Public Overrides Sub RefreshUIPart()
            ' Position is zero-based, so the first of 5 lines shows 1/5; with no lines the text
            ' reads 0/0.
            btnNavPosition.ExtraText = String.Format(SatResourceProxy.ResStr("{0}/{1} dòng"), MlinesBindingSource.Position + 1, MlinesBindingSource.Count)

            Dim myMLine As MLine = CType(MlinesBindingSource.Current, MLine)
            ' Post is offered only when the movement is valid and has at least one line. Hold
            ' stays enabled in both branches, so incomplete work can still be held.
            If _m.IsValid And _m.Mlines.Count <> 0 Then
                Me.ActionBar1.EnableCommand("Post")
                Me.ActionBar1.EnableCommand("Hold")
            Else
                Me.ActionBar1.DisableCommand("Post")
                Me.ActionBar1.EnableCommand("Hold")
            End If

            lbItemCode.Values.Text = IRInfoList.GetDescription(ItemCodeTextBox.Text)

            If Not MlinesBindingSource.Current Is Nothing Then
                Dim ln As MLine = CType(MlinesBindingSource.Current, MLine)
                With ln
                    Me.lbTips.Values.Text = .Tips
                    lbT0.Values.Text = .M0Info.Description
                    lbT1.Values.Text = .M1Info.Description
                    lbT2.Values.Text = .M2Info.Description
                    lbT3.Values.Text = .M3Info.Description
                    lbT4.Values.Text = .M4Info.Description
                    lbT5.Values.Text = .M5Info.Description
                    lbT6.Values.Text = .M6Info.Description
                    lbT7.Values.Text = .M7Info.Description
                    lbT8.Values.Text = .M8Info.Description
                    lbT9.Values.Text = .M9Info.Description

                    ' The To-side labels are filled only when Rit is T, matching DecorateMBoxes,
                    ' which shows the To analysis boxes only then.
                    If _m.MvmntTypeInfo.Rit = "T" Then
                        lbT0T.Values.Text = NCInfoList.GetDescription("M0", ToAnalM0TextBox.Text)
                        lbT1T.Values.Text = NCInfoList.GetDescription("M1", ToAnalM1TextBox.Text)
                        lbT2T.Values.Text = NCInfoList.GetDescription("M2", ToAnalM2TextBox.Text)
                        lbT3T.Values.Text = NCInfoList.GetDescription("M3", ToAnalM3TextBox.Text)
                        lbT4T.Values.Text = NCInfoList.GetDescription("M4", ToAnalM4TextBox.Text)
                        lbT5T.Values.Text = NCInfoList.GetDescription("M5", ToAnalM5TextBox.Text)
                        lbT6T.Values.Text = NCInfoList.GetDescription("M6", ToAnalM6TextBox.Text)
                        lbT7T.Values.Text = NCInfoList.GetDescription("M7", ToAnalM7TextBox.Text)
                        lbT8T.Values.Text = NCInfoList.GetDescription("M8", ToAnalM8TextBox.Text)
                        lbT9T.Values.Text = NCInfoList.GetDescription("M9", ToAnalM9TextBox.Text)
                    End If
                End With
            End If

            ' Every refresh ends in UIReset, so it also re-enables the action bar, resets WP and
            ' clears the status message.
            UIReset()

            Me.Cursor = Cursors.Arrow
        End Sub

        Protected Overrides Sub UIReset()
            If Me.DesignMode Then Exit Sub
            DecorateCostBoxes()

            btnOK.Tag = ""

            Me.ActionBar1.Enabled = True
            Me.ActionBar1.FocusActionBox(False) ' Focus on the first button
            UIGenPart.ResetControl(WP)
            SendMsg("")
        End Sub

        ''' <summary>
        ''' Puts WP into amend mode and starts at the reference box. The action bar is disabled so
        ''' that no command runs while a line is edited; UIReset undoes this.
        ''' </summary>
        Private Sub UIAmend()
            If Me.DesignMode Then Exit Sub
            UIGenPart.Amend(WP)
            DecorateCostBoxes()
            MvmntRefTextBox.Focus()
            SendMsg("AMENDING")
            Me.ActionBar1.Enabled = False
        End Sub
        Private Sub DecorateTextBoxes()
            ' Without a movement type, the whole entry panel WP is hidden. Otherwise each optional
            ' field follows one flag of the type info: asset code, account, receipt reference
            ' (whose caption comes from RefDesc) and audit date.
            If String.IsNullOrEmpty(_m.MvmntType) Then
                WP.Visible = False
            Else
                WP.Visible = True
                Dim T As MDInfo = _m.MvmntTypeInfo
                Dim Bo As Boolean
                Bo = T.AssetCodePerLine : AssetCodeTextBox.Visible = Bo : AssetSubTextBox.Visible = Bo : AssetSub.Visible = Bo
                Bo = T.AccntPerLine : AccntCodeTextBox.Visible = Bo : AccntCode.Visible = Bo
                Bo = T.ReceiptRef : RecptRefTextBox.Visible = Bo : RecptRef.Visible = Bo : RecptRef.Values.Text = _m.MvmntTypeInfo.RefDesc
                Bo = T.AuditDate : AuditDateTextBox.Visible = Bo : AuditDate.Visible = Bo

            End If
        End Sub

        ''' <summary>
        ''' For each of the three costs, the type info sets visibility and caption. When a cost is
        ''' an input, its cost box is editable and its value box read-only, and the reverse when it
        ''' is not, so exactly one box of each pair takes input. SLineVal shows if any cost is
        ''' visible, because costs 2 and 3 OR into the value set for cost 1.
        ''' </summary>
        Private Sub DecorateCostBoxes()
            Dim t As MDInfo = _m.MvmntTypeInfo
            Dim bo As Boolean
            Dim bo2 As Boolean
            bo = t.isVisibleCost1
            Cost1.Visible = bo
            Cost1.Values.Text = t.Cost1
            Cost1TextBox.Visible = bo
            Value1TextBox.Visible = bo
            SLineVal.Visible = bo
            bo2 = t.isCost1Input
            Cost1TextBox.ReadOnly = Not bo2
            Value1TextBox.ReadOnly = bo2
            bo = t.isVisibleCost2
            Cost2.Visible = bo
            Cost2.Values.Text = t.Cost2
            Cost2TextBox.Visible = bo
            Value2TextBox.Visible = bo
            SLineVal.Visible = SLineVal.Visible Or bo
            bo2 = t.isCost2Input
            Cost2TextBox.ReadOnly = Not bo2
            Value2TextBox.ReadOnly = bo2
            bo = t.isVisibleCost3
            Cost3.Visible = bo
            Cost3.Values.Text = t.Cost3
            Cost3TextBox.Visible = bo
            Value3TextBox.Visible = bo
            SLineVal.Visible = SLineVal.Visible Or bo
            bo2 = t.isCost3Input
            Cost3TextBox.ReadOnly = Not bo2
            Value3TextBox.ReadOnly = bo2
        End Sub

        ''' <summary>
        ''' Analysis boxes M0 to M9 appear where the type needs that code. The matching To boxes,
        ''' ToLocation and ToAnal1 also need Rit to be T. If NeedM throws, the error is logged and
        ''' the boxes after the failing one keep their previous visibility.
        ''' </summary>
        Private Sub DecorateMBoxes()
            Dim bo As Boolean
            Dim bo2 As Boolean
            bo = _m.MvmntTypeInfo.Rit = "T"
            ToLocationTextBox.Visible = bo
            ToLocation.Visible = bo
            ToAnal1.Visible = bo

            Dim t As MDInfo = _m.MvmntTypeInfo
            Try
                bo2 = t.NeedM("M0")
                AnalM0TextBox.Visible = bo2
                ToAnalM0TextBox.Visible = bo2 And bo
                bo2 = t.NeedM("M1")
                AnalM1TextBox.Visible = bo2
                ToAnalM1TextBox.Visible = bo2 And bo
                bo2 = t.NeedM("M2")
                AnalM2TextBox.Visible = bo2
                ToAnalM2TextBox.Visible = bo2 And bo
                bo2 = t.NeedM("M3")
                AnalM3TextBox.Visible = bo2
                ToAnalM3TextBox.Visible = bo2 And bo
                bo2 = t.NeedM("M4")
                AnalM4TextBox.Visible = bo2
                ToAnalM4TextBox.Visible = bo2 And bo
                bo2 = t.NeedM("M5")
                AnalM5TextBox.Visible = bo2
                ToAnalM5TextBox.Visible = bo2 And bo
                bo2 = t.NeedM("M6")
                AnalM6TextBox.Visible = bo2
                ToAnalM6TextBox.Visible = bo2 And bo
                bo2 = t.NeedM("M7")
                AnalM7TextBox.Visible = bo2
                ToAnalM7TextBox.Visible = bo2 And bo
                bo2 = t.NeedM("M8")
                AnalM8TextBox.Visible = bo2
                ToAnalM8TextBox.Visible = bo2 And bo
                bo2 = t.NeedM("M9")
                AnalM9TextBox.Visible = bo2
                ToAnalM9TextBox.Visible = bo2 And bo
            Catch ex As Exception
                velvatix.Helper.TextLogger.Log(ex)
            End Try
        End Sub
#End Region

#Region " Part Utils: Biz, DisplayMode specific, other Methods "
        ''' <summary>
        ''' Buttons are created in the order added, with the Seperator entries splitting them into
        ''' groups. MakeupMyButtons draws the bar after every command and the Print special command
        ''' are set.
        ''' </summary>
        Private Sub DecorateActionBar()
            'Decorate ActionBar
            Try
                Me.ActionBar1.ShortCmdMap = shortCmdMap
                Me.ActionBar1.AddCommand("Create")
                Me.ActionBar1.AddCommand("Amend")
                Me.ActionBar1.AddCommand("Delete")
                Me.ActionBar1.AddCommand("Copy")
                Me.ActionBar1.AddCommand("TransferOut")
                Me.ActionBar1.AddCommand("View")
                Me.ActionBar1.AddCommand("Explode")
                Me.ActionBar1.AddCommand("Seperator")
                Me.ActionBar1.AddCommand("Hold")
                Me.ActionBar1.AddCommand("Post")
                Me.ActionBar1.AddCommand("Seperator")
                Me.ActionBar1.AddCommand("Document")
                Me.ActionBar1.SpecCmd1 = "Print"
                Me.ActionBar1.MakeupMyButtons()
            Catch ex As Exception

            End Try
        End Sub
#End Region

    End Class
End Namespace
