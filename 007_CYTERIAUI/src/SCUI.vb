' Edits one SC record keyed by the school id text box, with the inherited UIGenPart driving the
' workflow through the overridden hooks below. The record lives in the base class's _obj field,
' reached through the _SC property, and BindBO points the binding source at it, so a hook that
' replaces the record rebinds afterwards. On commit, accepted data is saved before the command
' completes; other commands run through Execute and then may invalidate the SCInfoList cache. The
' data hooks catch exceptions, report them with SendMsg and return False instead of throwing.
Imports CYTERIA.BO
Imports velvatix.BO
Imports QDBO
Imports Security
Imports Csla
Imports Csla.Core
Imports velvatix

Public Class SCUI
    Inherits CYTERIA.UI.UIGenPart

    Private Property _SC() As SC
        Get
            Return CType(_obj, SC)
        End Get
        Set(ByVal value As SC)
            _obj = value
        End Set

    End Property

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _SC = CType(SC.BlankSC, SC)
    End Sub

    Private Sub SCUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BindBO()
        UIReset()
    End Sub

    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim Cmd As Object = WP.Tag
        Dim Success As Boolean
        ' In DataAccept state, Complete runs only after a successful save, so a failed save skips
        ' it.
        If _state = UIGenPart.State.DataAccept Then
            Success = SaveSC()

            If Success Then
                Complete(Cmd)
            End If
        Else
            Execute(Cmd)

            ' Cache invalidation depends only on the command name, not on whether Execute
            ' succeeded.
            Success = Cmd = "Create" Or Cmd = "Delete" Or Cmd = "Copy"

            If Success Then
                SCInfoList.InvalidateCache()
            End If
        End If
    End Sub
    Protected Overrides Function BOExists() As Boolean
        Return SC.Exists(Me.SchoolIDTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()
        Try
            ' The clone takes the id upper-cased, while NewBO and GetBO use the trimmed id as
            ' typed.
            Dim newBO As SC = _SC.CloneSC(SchoolIDTextBox.Text.Trim.ToUpper)
            _SC = newBO
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try
    End Sub


    Protected Overrides Function NewBO() As Boolean
        Dim blnSuccess As Boolean = False
        Try
            _SC = SC.NewSC(SchoolIDTextBox.Text.Trim)
            blnSuccess = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try

        Return blnSuccess
    End Function


    Protected Overrides Function GetBO() As Boolean
        Dim blnSuccess As Boolean = False
        Try
            _SC = SC.GetSC(SchoolIDTextBox.Text.Trim)
            blnSuccess = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try

        Return blnSuccess

    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Dim blnSuccess As Boolean = False
        Try
            SC.DeleteSC(Trim(SchoolIDTextBox.Text.Trim))
            blnSuccess = True
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try

        Return blnSuccess
    End Function
    Private Function SaveSC() As Boolean
        Dim blnSucess As Boolean = False
        Try
            _SC.ApplyEdit()
            ' Save returns the saved instance, so _SC is reassigned and rebound; ApplyEdit first
            ' commits the open edit.
            _SC = _SC.Save()
            blnSucess = True
            BindBO()

        Catch ex As Exception
            SendMsg(ex.Message)


        End Try

        Return blnSucess
    End Function

    Protected Overrides Sub BindBO()
        SCBindingSource.DataSource = _SC
    End Sub

    Protected Overrides Sub FocusFirstKey()
        SchoolIDTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        LookupTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()

        _SC.CancelEdit()
    End Sub

    Protected Overrides Sub TransferIn()
        Try
            ' The dialog gets the SchoolID key name, a blank SC and a localized prompt, and is
            ' disposed once it closes.
            Using dlg As New TIDL(Of SC)("SchoolID", CType(SC.BlankSC, SC), velvatix.Helper.SatResourceProxy.ResStr("TransferIn_Prompt"))
                dlg.ShowDialog()
            End Using

        Catch ex As Exception
            SendMsg(ex.Message)
        End Try
    End Sub
End Class
