' A Windows Forms editor for one CA business object, built on UIGenPart, whose overrides supply
' fetch, create, copy, delete, save and binding for the base class's command and state flow. Every
' load, create, copy or save replaces the held instance and rebinds CABindingSource. A second,
' event-bound reference follows the bound item so that edits to AccntType show or hide the address
' panel. Commit either saves, in the data-accept state, or executes the command stored on WP.Tag.
Imports Csla.Core
Imports velvatix.Helper
Imports Janus.Windows.GridEX
Imports ComponentFactory.Krypton.Toolkit
Imports CYTERIA.BO.LA

Namespace LA

    Public Class CAUI
        Inherits UIGenPart

        ''' <summary>
        ''' Declared WithEvents so its PropertyChanged is handled below; it is re-pointed both by
        ''' the _CA setter and by the binding source's CurrentChanged.
        ''' </summary>
        Private WithEvents _currentCA As CA
        ''' <summary>
        ''' Reads and writes the base class's _obj, so base logic and this form share one instance;
        ''' the setter also moves the event subscription to the new object.
        ''' </summary>
        Private Property _CA() As CA
            Get
                Return _obj
            End Get
            Set(ByVal value As CA)
                _obj = value
                _currentCA = value
            End Set
        End Property

        Sub New()
            'This call is required by the Windows Form Designer.
            InitializeComponent()
            'Add any initialization after the InitializeComponent() call.
            _CA = CA.BlankCA             'Start with a new, empty BO
        End Sub
        Private Sub CAUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ' Binding comes before UIReset so the reset acts on a form already bound to the blank
            ' object from the constructor.
            BindBO()

            UIReset()

        End Sub
        Private Sub DecorateAddressPanel()
            ' Type codes are trimmed and upper-cased first, so " t" shows the panel just as "T"
            ' does.
            Select Case _CA.AccntType.Trim.ToUpper
                Case "T", "C", "D"
                    AddressPanel.Visible = True
                Case Else
                    AddressPanel.Visible = False
            End Select
        End Sub
        ''' <summary>
        ''' Raised when BindBO replaces the DataSource; the panel is decorated from _CA, and then
        ''' the handled reference is moved to the newly bound item.
        ''' </summary>
        Private Sub CABindingSource_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CABindingSource.CurrentChanged
            DecorateAddressPanel()
            _currentCA = CType(Me.CABindingSource.Current, CA)
        End Sub
        Private Sub _CA_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Handles _currentCA.PropertyChanged
            If e.PropertyName = "AccntType" Then
                DecorateAddressPanel()
            End If
        End Sub
        Private Sub A0Link_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A0Link.LinkClicked
            ' Each A-link sends "NC" with its slot prefix and the trimmed box text, e.g. "A3:"
            ' plus "XYZ" gives "A3:XYZ".
            SendCmd("NC", "A0:" & Me.AnalA0TextBox.Text.Trim)
        End Sub
        Private Sub A1Link_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A1Link.LinkClicked
            SendCmd("NC", "A1:" & Me.AnalA1TextBox.Text.Trim)
        End Sub
        Private Sub A2Link_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A2Link.LinkClicked
            SendCmd("NC", "A2:" & Me.AnalA2TextBox.Text.Trim)
        End Sub
        Private Sub A3Link_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A3Link.LinkClicked
            SendCmd("NC", "A3:" & Me.AnalA3TextBox.Text.Trim)
        End Sub
        Private Sub A4Link_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A4Link.LinkClicked
            SendCmd("NC", "A4:" & Me.AnalA4TextBox.Text.Trim)
        End Sub
        Private Sub A5Link_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A5Link.LinkClicked
            SendCmd("NC", "A5:" & Me.AnalA5TextBox.Text.Trim)
        End Sub
        Private Sub A6Link_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A6Link.LinkClicked
            SendCmd("NC", "A6:" & Me.AnalA6TextBox.Text.Trim)
        End Sub
        Private Sub A7Link_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A7Link.LinkClicked
            SendCmd("NC", "A7:" & Me.AnalA7TextBox.Text.Trim)
        End Sub
        Private Sub A8Link_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A8Link.LinkClicked
            SendCmd("NC", "A8:" & Me.AnalA8TextBox.Text.Trim)
        End Sub
        Private Sub A9Link_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A9Link.LinkClicked
            SendCmd("NC", "A9:" & Me.AnalA9TextBox.Text.Trim)
        End Sub
        Private Sub AddCode_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddCode.LinkClicked
            SendCmd("NA", Me.AddCodeTextBox.Text.Trim)
        End Sub

        ''' <summary>
        ''' The pending command name is read from WP.Tag and passed as text to Complete or Execute.
        ''' </summary>
        Private Sub CommitCommand() Handles MyBase.onCommandCommit
            Dim command As Object = Me.WP.Tag

            If _state = State.DataAccept Then
                ' Complete runs only when SaveCA returns True, so a failed save leaves the screen
                ' as it is, with the error already passed to SendMsg.
                If SaveCA() Then Complete(CStr(command))  'complete if save worked
            Else
                Execute(CStr(command))

                ' After any change to the set of records, the cached CAInfoList is invalidated so
                ' later lists reload.
                If command = "Create" Or command = "Delete" Or command = "Copy" Then
                    CAInfoList.InvalidateCache()
                End If

            End If
        End Sub
        Protected Overrides Sub RouteCommand(ByVal cmd As String)
            Select Case cmd
                ' "AQ" is sent with the current object's account code; every other command goes to
                ' the base routing.
                Case "AQ"
                    SendCmd("AQ", Me._CA.AccntCode)
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select

        End Sub
        Protected Overrides Function BOExists() As Boolean
            Return CA.Exists(Me.AccntCodeTextBox.Text.Trim)
        End Function
        Protected Overrides Sub Copy()
            Try
                ' The clone takes the key typed in AccntCodeTextBox, upper-cased, while NewBO and
                ' GetBO pass the key without changing its case.
                Dim c As CA = _CA.CloneCA(Me.AccntCodeTextBox.Text.Trim.ToUpper)
                _CA = c
                BindBO()
                UIAmend()    'after clone, change state to UIAmend

            Catch ex As Exception
                SendMsg(ex)

            End Try
        End Sub
        Protected Overrides Function NewBO() As Boolean
            Dim blnSuccess As Boolean = False

            Try
                ' If NewCA throws, blnSuccess stays False and BindBO is skipped, so the old
                ' binding remains.
                _CA = CA.NewCA(Me.AccntCodeTextBox.Text.Trim)
                blnSuccess = True
                BindBO()

            Catch ex As Exception
                SendMsg(ex)

            End Try

            Return blnSuccess
        End Function
        Protected Overrides Function GetBO() As Boolean
            Dim blnSuccess As Boolean = False

            Try
                _CA = CA.GetCA(Me.AccntCodeTextBox.Text.Trim)
                blnSuccess = True
                BindBO()

            Catch ex As Exception
                SendMsg(ex)

            End Try

            Return blnSuccess
        End Function
        Protected Overrides Function DeleteBO() As Boolean
            Dim blnSuccess As Boolean = False

            Try
                ' Deletes by the typed key only; _CA and the binding are left unchanged.
                CA.DeleteCA(Trim(Me.AccntCodeTextBox.Text.Trim))
                blnSuccess = True

            Catch ex As Exception
                SendMsg(ex)

            End Try

            Return blnSuccess
        End Function
        Private Function SaveCA() As Boolean
            Dim blnSuccess As Boolean = False

            Try
                ' ApplyEdit commits the pending edit level before Save.
                _CA.ApplyEdit()
                ' Save returns the saved object, so _CA is reassigned and rebound; without this
                ' the form would keep editing the pre-save instance.
                _CA = _CA.Save()
                blnSuccess = True
                BindBO()

            Catch ex As Exception
                SendMsg(ex)

            End Try
            Return blnSuccess
        End Function
        Protected Overrides Sub BindBO()
            Me.CABindingSource.DataSource = _CA
        End Sub
        Protected Overrides Sub FocusFirstKey()
            Me.AccntCodeTextBox.Focus()
        End Sub
        Protected Overrides Sub FocusDataFields()
            Me.AccntNameTextBox.Focus()
        End Sub
        Protected Overrides Sub CancelEdit()
            ' Undoes edits on the current object back to its last edit level.
            Me._CA.CancelEdit()
        End Sub
        Protected Overrides Function GetMyReportDataset() As System.Collections.Generic.List(Of System.Data.DataTable)
            ' The cache is invalidated first so the report is built from freshly fetched data.
            CYTERIA.BO.LA.CAInfoList.InvalidateCache()
            Dim cal As CAInfoList = CAInfoList.GetCAInfoList
            Dim lst As List(Of CAInfo) = cal.ToList

            Dim shredder As New BO.ObjectShredder(Of CAInfo)
            Dim myReportDataSet As New List(Of DataTable)

            ' The shredder turns the list into one DataTable, overwriting existing row values, and
            ' it is the only table returned.
            myReportDataSet.Add(shredder.Shred(lst, Nothing, LoadOption.OverwriteChanges))

            Return myReportDataSet
        End Function
        Protected Overrides Sub TransferIn()
            Try
                ' The dialog is keyed on AccntCode, uses a blank CA as its template and shows a
                ' localized prompt; Using disposes it after it closes.
                Using cs As New TIDL(Of CA)("AccntCode", CYTERIA.BO.LA.CA.BlankCA, SatResourceProxy.ResStr("TransferIn_Prompt"))
                    cs.ShowDialog()
                End Using
            Catch ex As Exception
                SendMsg(ex)
            End Try
        End Sub

    End Class
End Namespace
