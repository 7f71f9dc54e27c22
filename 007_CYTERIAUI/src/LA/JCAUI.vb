' Edits the correspondent account settings through a JCA object that the form's controls are bound
' to on load. Saving checks the logged-in users from UTRInfoList first, while Run reprocesses a
' journal-number range through JCA.ProcessRange.
Imports velvatix.Helper
Imports System.Linq
Imports CYTERIA.BO.PS

Namespace LA
Public Class JCAUI
    Inherits velvatix.UI.UIPart

    Public Overrides Function GetIdValue() As Object
        Return "JCAUI"
    End Function
    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return SatResourceProxy.ResStr("Correspondent Account Settings")
        End Get
    End Property
    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return SatResourceProxy.ResImg("PS")
        End Get
    End Property
    Public Sub New()
        ' Reuses the LD amend key, for example "CYTERIA.BO.LA.LD.Amend".
        SecurityKey = String.Format("{0}.{1}", GetType(CYTERIA.BO.LA.LD).ToString, "Amend")
        InitializeComponent()
        ' The instance is created after InitializeComponent and is only bound to the controls in
        ' Load.
        _JCA = New CYTERIA.BO.LA.JCA()
    End Sub

    Private _JCA As CYTERIA.BO.LA.JCA
    Private Sub JCAUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        JCABindingSource.DataSource = _JCA
        AccountHolderKryptonTextBox.Focus()
    End Sub

    ''' <summary>
    ''' F7 triggers the same path as clicking OK, Escape closes without saving, and every other key
    ''' goes to the base handler.
    ''' </summary>
    Public Overrides Sub KeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Escape
                Close()
            Case Keys.F7
                btnOK.PerformClick()
            Case Else
                MyBase.KeyDownHandler(sender, e)
        End Select
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' JCAChanges, OldHolder, NewHolder and Save are used on the JCA type itself, not
            ' through the bound _JCA instance.
            If CYTERIA.BO.LA.JCA.JCAChanges Then
                Dim infoList = CYTERIA.BO.PS.UTRInfoList.GetUTRInfoList
                ' More than one entry means other users are logged in, so their codes are listed
                ' with the current user's code filtered out, and Return skips Close so the form
                ' stays open.
                If infoList.Count > 1 Then
                    Dim others = infoList.Where(Function(info) (info.OdCode <> velvatix.Helper.Context.velvatixContext.CurrentUserCode())).Select(Function(info) (info.OdCode)).ToArray
                    velvatix.Helper.ConfirmDialog.Confirm(velvatix.Helper.SatResourceProxy.ResStr("You have to ask other users({0}) to logout from Lanletec before change this setting"), String.Join(", ", others))
                    Return
                Else
                    ' If the user declines, nothing is saved, but the form still closes below.
                    If velvatix.Helper.ConfirmDialog.Confirm("You are changing the analysis code (where corresponding account is held) from {0} to {1}. All old data if exists in {1} will be destroyed. Are you sure to do this ?", CYTERIA.BO.LA.JCA.OldHolder, CYTERIA.BO.LA.JCA.NewHolder) = DialogResult.OK Then
                        CYTERIA.BO.LA.JCA.Save()
                        SendMsg(velvatix.Helper.SatResourceProxy.ResStr("Correspondent Account Settings are saved"))
                    End If
                End If
            End If
            Close()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun.Click
        Try
            Dim first As Integer = 0
            Dim last As Integer = 0
            ' SelectValue fills first and last by reference, and the pattern admits digits only;
            ' if first is still 0 afterwards, nothing is processed.
            RangeSelectorAdhoc.SelectValue(first, last, velvatix.Helper.SatResourceProxy.ResStr("Select the range of journal number for processing"), "^[0-9]+$")
            If first > 0 Then
                ' OK means keep the old values, so ProcessRange gets the inverse: OK passes False
                ' and Cancel passes True.
                Dim keepOld = velvatix.Helper.ConfirmDialog.Confirm(("Keep old corresponding account values unchanged ?")) = DialogResult.OK
                Me.Cursor = Cursors.WaitCursor
                SendMsg(CYTERIA.BO.LA.JCA.ProcessRange(first, last, (Not keepOld)))
            End If
        Catch ex As Exception
            ' The cursor is reset on the error path and again after the Try block, so it never
            ' stays as the wait cursor.
            Me.Cursor = Cursors.Arrow
            SendMsg(ex)
        End Try
        Me.Cursor = Cursors.Arrow
    End Sub
End Class
End Namespace
