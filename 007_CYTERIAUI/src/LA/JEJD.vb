' A part for picking a journal type and filling in a new journal header before journal entry
' starts. On load it creates a fresh J, binds it to JBindingSource, hides the navigation and query
' buttons and enters edit mode. When the journal type box is validated, it shows only the analysis
' boxes that the type needs and clears the rest on the header. For types whose JDInfo has
' PettyCashJournal set, it also switches the lookup links to the C codes and relabels the captions
' from LDInfo. The start button or F7 hands a clone of the header on with the "JED" command.
Imports velvatix.Helper
Imports CYTERIA.BO
Imports CYTERIA.BO.LA


Namespace LA
Public Class JEJD
    Inherits velvatix.UI.UIPart
    ''' <summary>
    ''' Header being built, created once on Load and bound to the form; DecorateTBoxes writes empty
    ''' strings into its unused analysis fields.
    ''' </summary>
    Private _j As J

    Public Overrides Function GetIdValue() As Object
        Return "JEJD"
    End Function

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "Nhập nhật ký - Chọn loại nhật ký"
        End Get
    End Property
    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return SatResourceProxy.ResImg("imgJE")
        End Get
    End Property
    Public Sub New()
        InitializeComponent()
        ' The security key is the full type name of J.
        SecurityKey = GetType(J).ToString
    End Sub
    ''' <summary>
    ''' Snapshot of the ten link source codes, where index n belongs to TnLink, taken on the first
    ''' DecorateTLookup call.
    ''' </summary>
    Private _tLinkSources As String()
    ''' <summary>
    ''' Looks up the type and points the ten T links either at the C codes or back at the snapshot;
    ''' an unknown type leaves every link as it was.
    ''' </summary>
    Private Sub DecorateTLookup(ByVal jType As String)
        Dim jd As JDInfo = Nothing
        ' The source codes in place before any switch are kept so an ordinary type can restore them.
        If _tLinkSources Is Nothing Then _tLinkSources = New String() {T0Link.LinkSourceCode, T1Link.LinkSourceCode, T2Link.LinkSourceCode, T3Link.LinkSourceCode, T4Link.LinkSourceCode, T5Link.LinkSourceCode, T6Link.LinkSourceCode, T7Link.LinkSourceCode, T8Link.LinkSourceCode, T9Link.LinkSourceCode}
        If JDInfoList.ContainsCode(jType, jd) Then
            If jd.PettyCashJournal Then
                ' Each Cn replaces Tn only when NDInfoList has that code, so if only C0 and C3
                ' exist, just T0Link and T3Link switch and the other eight keep their current
                ' source.
                If NDInfoList.ContainsCode("C0") Then T0Link.LinkSourceCode = "C0" : T0Link.UpdateLabel()
                If NDInfoList.ContainsCode("C1") Then T1Link.LinkSourceCode = "C1" : T1Link.UpdateLabel()
                If NDInfoList.ContainsCode("C2") Then T2Link.LinkSourceCode = "C2" : T2Link.UpdateLabel()
                If NDInfoList.ContainsCode("C3") Then T3Link.LinkSourceCode = "C3" : T3Link.UpdateLabel()
                If NDInfoList.ContainsCode("C4") Then T4Link.LinkSourceCode = "C4" : T4Link.UpdateLabel()
                If NDInfoList.ContainsCode("C5") Then T5Link.LinkSourceCode = "C5" : T5Link.UpdateLabel()
                If NDInfoList.ContainsCode("C6") Then T6Link.LinkSourceCode = "C6" : T6Link.UpdateLabel()
                If NDInfoList.ContainsCode("C7") Then T7Link.LinkSourceCode = "C7" : T7Link.UpdateLabel()
                If NDInfoList.ContainsCode("C8") Then T8Link.LinkSourceCode = "C8" : T8Link.UpdateLabel()
                If NDInfoList.ContainsCode("C9") Then T9Link.LinkSourceCode = "C9" : T9Link.UpdateLabel()
            Else
                ' Restores the codes captured in the snapshot, and UpdateLabel refreshes each link
                ' after its code changes.
                T0Link.LinkSourceCode = _tLinkSources(0) : T0Link.UpdateLabel()
                T1Link.LinkSourceCode = _tLinkSources(1) : T1Link.UpdateLabel()
                T2Link.LinkSourceCode = _tLinkSources(2) : T2Link.UpdateLabel()
                T3Link.LinkSourceCode = _tLinkSources(3) : T3Link.UpdateLabel()
                T4Link.LinkSourceCode = _tLinkSources(4) : T4Link.UpdateLabel()
                T5Link.LinkSourceCode = _tLinkSources(5) : T5Link.UpdateLabel()
                T6Link.LinkSourceCode = _tLinkSources(6) : T6Link.UpdateLabel()
                T7Link.LinkSourceCode = _tLinkSources(7) : T7Link.UpdateLabel()
                T8Link.LinkSourceCode = _tLinkSources(8) : T8Link.UpdateLabel()
                T9Link.LinkSourceCode = _tLinkSources(9) : T9Link.UpdateLabel()
            End If
        End If
    End Sub
    Private Sub JEJD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The first DecorateTBoxes call below runs DecorateTLookup, so the snapshot is taken from
        ' the links as they stand at load time.
        _j = CYTERIA.BO.LA.J.NewJ
        JBindingSource.DataSource = _j
        JournalTypeTextBox.Focus()
        btnFirst.Visible = False
        btnLast.Visible = False
        btnNext.Visible = False
        btnPrevious.Visible = False
        btnNavPosition.Visible = False
        btnQuery.Visible = False
        Part.ToEditMode()
        DecorateTBoxes(JournalTypeTextBox.Text)
    End Sub
    ''' <summary>
    ''' Escape closes the part, F7 acts as the start button, and any other key goes to the base
    ''' handler.
    ''' </summary>
    Public Overrides Sub KeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                Me.Close()
            Case Keys.F7
                btnStartJournal.PerformClick()
            Case Else
                MyBase.KeyDownHandler(sender, e)
        End Select

    End Sub
    Private Sub Start_Journal(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartJournal.Click
        ' An invalid header only produces a message, and no command is sent.
        If Not _j.IsValid Then
            SendMsg("Journal Header is not valid")
            Return
        End If

        SendCmd("JED", _j.Clone)
    End Sub
    ''' <summary>
    ''' Walks T9 down to T0 so that the last Focus call lands on the lowest-numbered visible box; if
    ''' only T2 and T5 are needed, focus ends on AnalT2TextBox.
    ''' </summary>
    Private Sub DecorateTBoxes(ByVal JType As String)
        DecorateTLookup(JType)
        Dim jd As JDInfo = JDInfoList.GetJDInfo(JType)
        Dim bNeed As Boolean
        Try
            ' A field the type does not need is blanked on the header, so a value typed for an
            ' earlier type does not stay behind.
            bNeed = jd.NeedT("T9") : AnalT9TextBox.Visible = bNeed : If bNeed Then AnalT9TextBox.Focus() Else _j.AnalT9 = String.Empty
            bNeed = jd.NeedT("T8") : AnalT8TextBox.Visible = bNeed : If bNeed Then AnalT8TextBox.Focus() Else _j.AnalT8 = String.Empty
            bNeed = jd.NeedT("T7") : AnalT7TextBox.Visible = bNeed : If bNeed Then AnalT7TextBox.Focus() Else _j.AnalT7 = String.Empty
            bNeed = jd.NeedT("T6") : AnalT6TextBox.Visible = bNeed : If bNeed Then AnalT6TextBox.Focus() Else _j.AnalT6 = String.Empty
            bNeed = jd.NeedT("T5") : AnalT5TextBox.Visible = bNeed : If bNeed Then AnalT5TextBox.Focus() Else _j.AnalT5 = String.Empty
            bNeed = jd.NeedT("T4") : AnalT4TextBox.Visible = bNeed : If bNeed Then AnalT4TextBox.Focus() Else _j.AnalT4 = String.Empty
            bNeed = jd.NeedT("T3") : AnalT3TextBox.Visible = bNeed : If bNeed Then AnalT3TextBox.Focus() Else _j.AnalT3 = String.Empty
            bNeed = jd.NeedT("T2") : AnalT2TextBox.Visible = bNeed : If bNeed Then AnalT2TextBox.Focus() Else _j.AnalT2 = String.Empty
            bNeed = jd.NeedT("T1") : AnalT1TextBox.Visible = bNeed : If bNeed Then AnalT1TextBox.Focus() Else _j.AnalT1 = String.Empty
            ' The empty Catch swallows any exception from the lookup or NeedT; boxes handled
            ' before the throw keep their new state and the rest stay unchanged.
            bNeed = jd.NeedT("T0") : AnalT0TextBox.Visible = bNeed : If bNeed Then AnalT0TextBox.Focus() Else _j.AnalT0 = String.Empty
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs only for types with PettyCashJournal set, and replaces the caption for lbT1 to lbT9
    ''' only where the matching LDInfo text is non-empty; lbT0 is never touched.
    ''' </summary>
    Private Sub OverrrideAnalysisDesc(ByVal JType As String)
        Dim jd As JDInfo = JDInfoList.GetJDInfo(JType)
        If Not jd.PettyCashJournal Then Return
        Dim ld As LDInfo = LDInfo.GetLDInfo
        Try
            If Not String.IsNullOrEmpty(ld.PcT1) Then lbT1.Text = ld.PcT1
            If Not String.IsNullOrEmpty(ld.PcT2) Then lbT2.Text = ld.PcT2
            If Not String.IsNullOrEmpty(ld.PcT3) Then lbT3.Text = ld.PcT3
            If Not String.IsNullOrEmpty(ld.PcT4) Then lbT4.Text = ld.PcT4
            If Not String.IsNullOrEmpty(ld.PcT5) Then lbT5.Text = ld.PcT5
            If Not String.IsNullOrEmpty(ld.PcT6) Then lbT6.Text = ld.PcT6
            If Not String.IsNullOrEmpty(ld.PcT7) Then lbT7.Text = ld.PcT7
            If Not String.IsNullOrEmpty(ld.PcT8) Then lbT8.Text = ld.PcT8
            If Not String.IsNullOrEmpty(ld.PcT9) Then lbT9.Text = ld.PcT9
        Catch ex As Exception

        End Try
    End Sub
    Private Sub JournalTypeTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles JournalTypeTextBox.Validated
        ' Boxes and links are set first, and the captions are relabelled afterwards, both keyed on
        ' the same typed text.
        DecorateTBoxes(JournalTypeTextBox.Text)
        OverrrideAnalysisDesc(JournalTypeTextBox.Text)
    End Sub

    Private Sub JournalTypeTextBox_TextChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles JournalTypeTextBox.TextChanged
        ' While the user types, the start button is enabled only when the text is a known journal
        ' type code.
        btnStartJournal.Enabled = JDInfoList.ContainsCode(JournalTypeTextBox.Text)
    End Sub
    Private Sub JBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles JBindingSource.CurrentItemChanged
        ' Any change to the bound header re-enables the button by IsValid instead, so whichever of
        ' the two events fires last decides its state.
        btnStartJournal.Enabled = _j.IsValid
    End Sub
    Private Sub lbT0_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbT0.LinkClicked
        ' Sends "NC" with the analysis code and the box text with trailing spaces trimmed, so "ABC
        ' " in AnalT0TextBox becomes "T0:ABC".
        Me.SendCmd("NC", "T0:" & AnalT0TextBox.Text.TrimEnd)
    End Sub

    Private Sub lbT1_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbT1.LinkClicked
        Me.SendCmd("NC", "T1:" & AnalT1TextBox.Text.TrimEnd)
    End Sub

    Private Sub lbT2_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbT2.LinkClicked
        Me.SendCmd("NC", "T2:" & AnalT2TextBox.Text.TrimEnd)
    End Sub

    Private Sub lbT3_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbT3.LinkClicked
        Me.SendCmd("NC", "T3:" & AnalT3TextBox.Text.TrimEnd)
    End Sub

    Private Sub lbT4_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbT4.LinkClicked
        Me.SendCmd("NC", "T4:" & AnalT4TextBox.Text.TrimEnd)
    End Sub

    Private Sub lbT5_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbT5.LinkClicked
        ' With two string operands, + joins them the same way & does in the other handlers.
        Me.SendCmd("NC", "T5:" + AnalT5TextBox.Text.TrimEnd)
    End Sub

    Private Sub lbT6_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbT6.LinkClicked
        Me.SendCmd("NC", "T6:" + AnalT6TextBox.Text.TrimEnd)
    End Sub

    Private Sub lbT7_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbT7.LinkClicked
        Me.SendCmd("NC", "T7:" + AnalT7TextBox.Text.TrimEnd)
    End Sub

    Private Sub lbT8_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbT8.LinkClicked
        Me.SendCmd("NC", "T8:" + AnalT8TextBox.Text.TrimEnd)
    End Sub

    Private Sub lbT9_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbT9.LinkClicked
        Me.SendCmd("NC", "T9:" & AnalT9TextBox.Text.TrimEnd)
    End Sub

End Class
End Namespace
