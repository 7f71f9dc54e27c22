' Runs the first step of a cash-journal entry: the user types a journal type, picks an ST row from
' a grid, then starts the entry. The constructor binds a blank CJH through CJHBindingSource, which
' the ErrorProvider also reads. Validating a known journal type replaces that CJH with a fresh one
' and shows only the analysis boxes the type needs. Starting the entry (button, F7, Enter or
' double-click in the grid) copies the current row's Stcode, checks the relevant broken rules, and
' sends a clone of the header with the "CED" command.
Imports CYTERIA.BO
Public Class CJSUI
    Inherits velvatix.UI.UIPart
    ''' <summary>
    ''' The header being edited. It is replaced on each valid journal-type validation, and only
    ''' clones of it leave this part.
    ''' </summary>
    Private _CJ As CYTERIA.BO.CJH
    Sub New()
        SecurityKey = "PSM.BO.CJ"
        Me.InitializeComponent()
        Me._CJ = CJH.NewCJH
        ErrorProvider1.DataSource = CJHBindingSource
    End Sub

    Public Overrides Function GetIdValue() As Object
        Return "CJSUI"
    End Function

    Private Sub CJSUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BindBO()
        UIGenPart.ResetControl(Part)
        UIGenPart.Amend(Me.Part)
        Me.DecorateTBoxes()

        STInfoListBindingSource.DataSource = STInfoList.GetSTInfoList
        Try
            ' Any exception while loading the saved "STSelect" layout falls back to the default
            ' info-grid decoration.
            Me.CmsGridEx1.LoadLayout("STSelect")
        Catch ex As Exception
            GridExDecor.DecorateInfoGrid(GridEX1)
        End Try

        GridExDecor.SetKryptonThemes(GridEX1)
        ' Called with Nothing so that text already in the journal-type box sets up the header and
        ' boxes. An empty or unknown code leaves the start button disabled.
        JrnalTypeTextBox_Validated(Nothing, Nothing)
        JrnalTypeTextBox.Focus()
    End Sub

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "Nhập phiếu thu - chọn loại phiếu"
        End Get
    End Property
    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return velvatix.Helper.SatResourceProxy.ResImg("CashJournal")
        End Get
    End Property

    Private Sub DecorateTBoxes()
        Try
            ' Each box AnalT0 to AnalT9 is shown only when the current journal type needs T0 to
            ' T9. If a call throws, the boxes after it keep their previous visibility.
            AnalT0TextBox.Visible = Me._CJ.JrnalTypeInfo.NeedT("T0")
            AnalT1TextBox.Visible = Me._CJ.JrnalTypeInfo.NeedT("T1")
            AnalT2TextBox.Visible = Me._CJ.JrnalTypeInfo.NeedT("T2")
            AnalT3TextBox.Visible = Me._CJ.JrnalTypeInfo.NeedT("T3")
            AnalT4TextBox.Visible = Me._CJ.JrnalTypeInfo.NeedT("T4")
            AnalT5TextBox.Visible = Me._CJ.JrnalTypeInfo.NeedT("T5")
            AnalT6TextBox.Visible = Me._CJ.JrnalTypeInfo.NeedT("T6")
            AnalT7TextBox.Visible = Me._CJ.JrnalTypeInfo.NeedT("T7")
            AnalT8TextBox.Visible = Me._CJ.JrnalTypeInfo.NeedT("T8")
            AnalT9TextBox.Visible = Me._CJ.JrnalTypeInfo.NeedT("T9")
        Catch ex As Exception

        End Try
    End Sub
    Private Sub BindBO()
        If Me._CJ Is Nothing Then
            Me._CJ = CJH.NewCJH()
        End If
        CJHBindingSource.DataSource = Me._CJ
    End Sub



    Protected Overrides Sub UIReset()
        MyBase.UIReset()
        ' Once a journal type is entered, focus moves to the grid so a row can be picked directly.
        If Not String.IsNullOrEmpty(JrnalTypeTextBox.Text.Trim) Then
            GridEX1.Focus()
        End If
    End Sub

    Public Overrides Sub KeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.Handled Then
            Exit Sub
        End If
        If (e.KeyCode = Keys.F7) Then
            btnStartJournal.PerformClick()
        ElseIf e.KeyCode = Keys.Escape Then
            Me.Close()
        Else
            MyBase.KeyDownHandler(sender, e)
        End If
    End Sub

    Private Sub CmsGridEx1_MenuItemSelected(ByVal sender As Object, ByVal cmd As String) Handles CmsGridEx1.MenuItemSelected
        Select Case cmd
            Case "cmnSaveLayout"
                CmsGridEx1.SaveLayoutToFile("STSelect")
            Case "cmnResetLayout"
                cmsGridEx.ResetLayout("STSelect")
            Case Else
                ' Any other menu command is forwarded with the sender's text.
                Me.SendCmd(cmd, sender.ToString)
        End Select
    End Sub


    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnStartJournal.PerformClick()
        End If
    End Sub

    Private Sub GridEX1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX1.MouseDoubleClick
        btnStartJournal.PerformClick()
    End Sub

    Private Sub GridEX1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.SelectionChanged
        ' This handler only disables the button. A successful journal-type validation is what
        ' enables it again.
        If GridEX1.CurrentRow Is Nothing Then
            btnStartJournal.Enabled = False
        End If
    End Sub

    Private Sub JrnalTypeTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles JrnalTypeTextBox.Validated
        Dim JrnalType As String = Me.JrnalTypeTextBox.Text
        Dim JSInfo As JSInfo = Nothing
        If (JSInfoList.ContainsCode(JrnalType, JSInfo)) Then
            Me.btnStartJournal.Enabled = True

            ' A fresh header is created, so values entered against the previous journal type are
            ' dropped.
            Me._CJ = CJH.NewCJH
            Me._CJ.JrnalType = Me.JrnalTypeTextBox.Text
            CJHBindingSource.DataSource = Me._CJ
            Me.DecorateTBoxes()
        Else
            btnStartJournal.Enabled = False
        End If
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' The cache is invalidated so the list is fetched again. Clearing DataSource first forces
        ' the grid to rebind to the new list.
        STInfoListBindingSource.SuspendBinding()
        STInfoList.InvalidateCache()
        STInfoListBindingSource.DataSource = Nothing
        STInfoListBindingSource.DataSource = STInfoList.GetSTInfoList
        STInfoListBindingSource.ResumeBinding()
    End Sub


    Private Sub btnStartJournal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartJournal.Click
        If Not Me.STInfoListBindingSource.Current Is Nothing Then
            _CJ.Stcode = CType(Me.STInfoListBindingSource.Current, STInfo).Stcode
        Else
            ' With no selected row, Stcode is empty, and the check below then sends nothing.
            _CJ.Stcode = String.Empty
        End If

        If Not _CJ.IsValid Then
            ' Only rules on AnalT0 to AnalT9, JrnalType or Stcode block the start, and other
            ' broken rules are ignored. For example, "AnalT3" matches but "AnalT10" does not,
            ' because the anchored pattern allows a single digit.
            Dim bklist As List(Of Csla.Validation.BrokenRule) = Me._CJ.BrokenRulesCollection.Where(Function(br As Csla.Validation.BrokenRule) br.Property.MatchesRegExp("^AnalT[0-9]$|^JrnalType$|^Stcode$", False)).ToList
            If bklist.Count > 0 Then
                SendMsg("Hãy chọn loại nhật ký, chọn mã học sinh và điền các mã phân tích cho hợp lệ")
                Exit Sub
            End If
        End If

        ' The clone is sent, so _CJ and its bindings stay in this part for the next entry.
        Dim CJH As CYTERIA.BO.CJH = Me._CJ.CloneCJH
        CJH.JrnalType = Me.JrnalTypeTextBox.Text
        CJH.TransDate = "T"
        ' The reference comes from the journal type's sequence and is stored both as the generated
        ' value and as the current Treference.
        CJH._generatedTreference = CJH.JrnalTypeInfo.SequenceInfo.TakeNumber(False)
        CJH.Treference = CJH._generatedTreference
        Dim JSInfo As JSInfo = Nothing
        ' The journal type and Stcode are checked again on the clone. "CED" is sent only if both
        ' are present and the type is known.
        If Not String.IsNullOrEmpty(CJH.JrnalType) AndAlso Not String.IsNullOrEmpty(CJH.Stcode) AndAlso JSInfoList.ContainsCode(CJH.JrnalType, JSInfo) Then
            SendCmd("CED", CJH)
        End If
    End Sub
End Class
