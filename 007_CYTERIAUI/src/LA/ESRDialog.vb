Imports CYTERIA.BO.LA
Imports velvatix.Helper
Imports ComponentFactory.Krypton.Toolkit

Namespace LA
''' <summary>
''' Dialog where a journal line's extended description is entered: six lines, captioned, checked
''' and sampled by the extended description template (SDD) of the line's account or journal type.
''' </summary>
Public Class ESRDialog
    Inherits KryptonForm

    ''' <summary>
    ''' The caller's ESR, edited in place through the binding source. BeginEdit, ApplyEdit and
    ''' CancelEdit on it are left to GetExtendedDesc.
    ''' </summary>
    Private _ESR As ESR
    Private WithEvents btnOK As New KryptonButton
    Private ErrorProvider1 As New ErrorProvider
    Private ESRBindingSource As New BindingSource

    ''' <summary>
    ''' Private, so the dialog is only built by GetExtendedDesc, which wraps it in the object's edit
    ''' level.
    ''' </summary>
    Private Sub New(ByVal pESR As ESR, ByVal pInfo As SDDInfo)
        _ESR = pESR
        Text = SatResourceProxy.ResStr("Extended Description")
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ClientSize = New Size(520, 250)

        ' Six empty captions and samples let the loop below run unchanged when no template info is
        ' given.
        Dim captions() As String = {"", "", "", "", "", ""}
        Dim samples() As String = {"", "", "", "", "", ""}
        If pInfo IsNot Nothing Then
            captions = New String() {pInfo.Desc1, pInfo.Desc2, pInfo.Desc3, pInfo.Desc4, pInfo.Desc5, pInfo.Desc6}
            samples = New String() {pInfo.Sample1, pInfo.Sample2, pInfo.Sample3, pInfo.Sample4, pInfo.Sample5, pInfo.Sample6}
        End If

        ESRBindingSource.DataSource = _ESR
        ' The error provider reads the same binding source, so the ESR's broken rules show beside
        ' the bound boxes.
        ErrorProvider1.DataSource = ESRBindingSource
        Dim tips As New ToolTip
        For i As Integer = 0 To 5
            Dim caption As String = captions(i)
            ' A missing caption falls back to a numbered label. For example, index 2 becomes
            ' "Extended Description 3".
            If String.IsNullOrEmpty(caption) Then caption = String.Format("{0} {1}", SatResourceProxy.ResStr("Extended Description"), i + 1)
            ' Rows are 30 pixels apart from y = 12, so the sixth row sits at y = 162, above the
            ' buttons at y = 205.
            Dim lbl As New KryptonLabel With {.Location = New Point(10, 12 + i * 30), .Size = New Size(170, 22)}
            lbl.Values.Text = caption
            Dim txt As New KryptonTextBox With {.Location = New Point(185, 12 + i * 30), .Size = New Size(310, 22)}
            ' Box i binds to ExtDescriptn1 through ExtDescriptn6 and updates on each property
            ' change, so the object holds the typed text before OK is checked.
            txt.DataBindings.Add("Text", ESRBindingSource, "ExtDescriptn" & (i + 1), False, DataSourceUpdateMode.OnPropertyChanged)
            ' A sample is shown as a tooltip only when the template gives one.
            If Not String.IsNullOrEmpty(samples(i)) Then tips.SetToolTip(txt, samples(i))
            Controls.Add(lbl)
            Controls.Add(txt)
        Next

        btnOK.Values.Text = SatResourceProxy.ResStr("OK")
        btnOK.Location = New Point(320, 205)
        btnOK.Size = New Size(85, 28)
        ' Cancel carries DialogResult.Cancel, so it closes the dialog on its own. OK has none and
        ' closes only when its handler sets the result.
        Dim btnCancel As New KryptonButton With {.Location = New Point(410, 205), .Size = New Size(85, 28), .DialogResult = Windows.Forms.DialogResult.Cancel}
        btnCancel.Values.Text = SatResourceProxy.ResStr("Cancel")
        Controls.Add(btnOK)
        Controls.Add(btnCancel)
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    ''' <summary>
    ''' A description that breaks its template's entry rules is not accepted.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' EndEdit pushes any pending box value into the object before IsValid is read.
        ESRBindingSource.EndEdit()
        If _ESR.IsValid Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            ' When invalid, no result is set and the dialog stays open for correction.
            MessageBox.Show(_ESR.BrokenRulesCollection.ToString(), Text)
        End If
    End Sub

    ''' <summary>
    ''' The description as the user accepted it, or Nothing when the user cancels: the edits are
    ''' then undone.
    ''' </summary>
    Public Shared Function GetExtendedDesc(ByVal pESR As ESR, ByVal pTemplateCode As String) As ESR
        Dim info As SDDInfo = Nothing
        ' An unknown template code leaves info as Nothing, so the dialog uses the default
        ' captions. The template is assigned before BeginEdit, so it is part of the state the edit
        ' starts from.
        If SDDInfoList.ContainsCode(pTemplateCode, info) Then pESR.AssignSDDInfo(info)
        pESR.BeginEdit()
        Using dlg As New ESRDialog(pESR, info)
            ' Any result other than OK, including the close box, falls through to CancelEdit and a
            ' Nothing result.
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                pESR.ApplyEdit()
                Return pESR
            End If
        End Using
        pESR.CancelEdit()
        Return Nothing
    End Function

End Class
End Namespace
