Imports CYTERIA.BO

''' <summary>
''' Report definition editor (code RD): a report's description, layout type and layout. Upload
''' reads a layout file into the definition and saves it, Download writes the layout to a file,
''' and SaveLayout keeps it in the user's isolated storage cache.
''' </summary>
Public Class RDUI
    Inherits UIGenPart

    Private Property _RD() As RD
        Get
            ' A typed view over the base class's _obj. The cast throws if _obj holds anything
            ' other than an RD.
            Return CType(_obj, RD)
        End Get
        Set(ByVal value As RD)
            _obj = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        ' Starting on a blank definition lets BindBO in Load bind before any key is entered.
        _RD = CType(RD.BlankRD, RD)
    End Sub

    Private Sub RDUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BindBO()
        UIReset()
    End Sub

    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim cmd As Object = WP.Tag
        ' A commit in DataAccept saves, and Complete runs only if SaveRD succeeds. Any other state
        ' hands the stored command to Execute.
        If _state = State.DataAccept Then
            If SaveRD() Then Complete(cmd)
            Exit Sub
        End If
        Execute(cmd)
        ' The RDInfoList cache is cleared only when the set of report definitions changes, which
        ' is on Create, Delete or Copy. Layout lists such as the one built by
        ' GetRDInfoList_ByLayoutType depend on that cache.
        If cmd = "Create" OrElse cmd = "Delete" OrElse cmd = "Copy" Then RDInfoList.InvalidateCache()
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case velvatix.Helper.Action._Upload
                    Using dlg As New OpenFileDialog()
                        dlg.Filter = "XML|*.xml|*.*|*.*"
                        ' Exit Sub inside Using still disposes the dialog, and cancelling leaves
                        ' the definition untouched.
                        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                        ' The file is read into the definition on screen, and SaveLayout stores it
                        ' straight away, without going through the commit path.
                        _RD.ReadFromXMLFile(dlg.FileName)
                        _RD.SaveLayout()
                        ' GetBO reloads by the key typed in ReportDefinitionTextBox, not by _RD,
                        ' so the screen shows whatever is stored under the code in that box.
                        GetBO()
                        SendMsg(String.Format(SatResourceProxy.ResStr("Result_Saved"), SatResourceProxy.ResStr("RD") & " " & _RD.ReportDefinition))
                    End Using
                Case velvatix.Helper.Action._Download
                    Using dlg As New SaveFileDialog()
                        dlg.Filter = "XML|*.xml|*.*|*.*"
                        ' The suggested file name is the report code followed by ".xml".
                        dlg.FileName = _RD.ReportDefinition & ".xml"
                        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                        _RD.WriteToXMLFile(dlg.FileName)
                        SendMsg(dlg.FileName)
                    End Using
                Case velvatix.Helper.Action._SaveLayout
                    ' Only a copy in isolated storage is written here. Unlike Upload, nothing is
                    ' reloaded afterwards.
                    _RD.CacheToIsolatedXMLFile()
                    SendMsg(String.Format(SatResourceProxy.ResStr("Result_Saved"), SatResourceProxy.ResStr("RD") & " " & _RD.ReportDefinition))
                Case Else
                    ' Errors raised by the base router for other commands are also caught below
                    ' and shown by SendMsg.
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function BOExists() As Boolean
        Return RD.Exists(ReportDefinitionTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()
        Try
            ' The new key is upper-cased. The clone is bound and opened for amendment but is saved
            ' only on commit.
            _RD = _RD.CloneRD(ReportDefinitionTextBox.Text.Trim.ToUpper)
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Try
            _RD = RD.NewRD(ReportDefinitionTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function GetBO() As Boolean
        Try
            _RD = RD.GetRD(ReportDefinitionTextBox.Text.Trim)
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Try
            RD.DeleteRD(ReportDefinitionTextBox.Text.Trim)
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Private Function SaveRD() As Boolean
        Try
            _RD.ApplyEdit()
            ' Save returns the saved instance, and BindBO must rebind it because the binding
            ' source still holds the old one.
            _RD = _RD.Save()
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Sub BindBO()
        RDBindingSource.DataSource = _RD
    End Sub

    Protected Overrides Sub FocusFirstKey()
        ReportDefinitionTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        DescriptnTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        _RD.CancelEdit()
    End Sub

    Protected Overrides Sub TransferIn()
        Try
            ' The transfer dialog is keyed on ReportDefinition alone and gets a fresh blank RD,
            ' not the one on screen.
            Using dlg As New TIDL(Of RD)("ReportDefinition", CType(RD.BlankRD, RD), SatResourceProxy.ResStr("TransferIn_Prompt"))
                dlg.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
End Class
