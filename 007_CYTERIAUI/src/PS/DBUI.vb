' Provides an editor panel for a CYTERIA.BO.PS.DB record by overriding the UIGenPart hooks, with
' every lookup keyed on the trimmed DbIdTextBox text. The record being edited lives in the base's
' _obj through the _DB property. Each time a new instance is assigned, BindBO points
' DBBindingSource at it. On commit, the command stored in WP.Tag is either saved and completed or
' executed, and commands that change the set of records invalidate the DBInfoList cache.
' RegisterDB is handled here, and every other command goes to the base router.
Imports velvatix.Helper
Imports velvatix.UIGen

Namespace PS
Public Class DBUI
    Inherits UIGenPart

    ''' <summary>
    ''' A typed view over the base's _obj field. Any assignment replaces the object the base works
    ''' with, so callers rebind it afterwards.
    ''' </summary>
    Private Property _DB() As CYTERIA.BO.PS.DB
        Get
            Return Me._obj
        End Get
        Set(ByVal value As CYTERIA.BO.PS.DB)
            Me._obj = value
        End Set
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        ' Starting from the blank DB means _DB is never Nothing before the Load handler binds it.
        Me._DB = CYTERIA.BO.PS.DB.BlankDB

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub DBUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.BindBO()
        MyBase.UIReset()
    End Sub

    'Route command to correct SaveData command
    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim cmd As Object = Me.WP.Tag
        Dim substate As Boolean
        ' In DataAccept state, Complete runs only if SaveDB returned True. A failed save leaves
        ' the command pending, and SaveDB has already shown the error.
        If _state = State.DataAccept Then
            substate = Me.SaveDB
            If substate = True Then
                Complete(cmd)
            End If
        Else
            Execute(cmd)
            ' Create, Delete and Copy clear the DBInfoList cache here; a save clears it in SaveDB.
            substate = cmd = "Create" Or cmd = "Delete" Or cmd = "Copy"
            If (substate) Then
                ' invalidate caches...
                CYTERIA.BO.PS.DBInfoList.InvalidateCache()
            End If
        End If
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Select Case cmd

            Case "RegisterDB"


                Try
                    ' Registration is skipped silently when the current record has no id.
                    If Not String.IsNullOrEmpty(Me._DB.DbId) Then
                        CYTERIA.BO.PS.DB.CreateActualSP(Me._DB.DbId)
                        Me.SendMsg(SatResourceProxy.ResStr("DBRegisteredSP"))
                    End If

                Catch ex As Exception
                    Me.SendMsg(ex)
                End Try

            Case Else
                MyBase.RouteCommand(cmd)
        End Select
    End Sub

    Protected Overrides Function BOExists() As Boolean
        Return CYTERIA.BO.PS.DB.Exists(Me.DbIdTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()

        Try
            ' The clone takes the typed id in upper case, so " ab1 " becomes "AB1", while NewBO
            ' and GetBO only trim it.
            Dim newDB As CYTERIA.BO.PS.DB = Me._DB.CloneDB(Me.DbIdTextBox.Text.Trim.ToUpper)

            Me._DB = newDB
            Me.BindBO()
            Me.UIAmend()
        Catch ex As Exception
            Me.SendMsg(ex)
        End Try

    End Sub

    Protected Overrides Function NewBO() As Boolean

        ' Returns False after showing the error. _DB keeps its previous object, because it is only
        ' assigned when NewDB succeeds.
        Dim bSuccess As Boolean = False
        Try
            Me._DB = CYTERIA.BO.PS.DB.NewDB(Me.DbIdTextBox.Text.Trim)
            bSuccess = True
            Me.BindBO()
        Catch ex As Exception
            Me.SendMsg(ex)
        End Try
        Return bSuccess

    End Function

    Protected Overrides Function GetBO() As Boolean

        Dim bSuccess As Boolean = False
        Try
            Me._DB = CYTERIA.BO.PS.DB.GetDB(Me.DbIdTextBox.Text.Trim)
            bSuccess = True
            Me.BindBO()
        Catch ex As Exception
            Me.SendMsg(ex)
        End Try
        Return bSuccess

    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Dim bSuccess As Boolean = False
        Try
            ' Deletion is done by id alone and leaves _DB unchanged.
            CYTERIA.BO.PS.DB.DeleteDB(Trim(Me.DbIdTextBox.Text.Trim))
            bSuccess = True
        Catch ex As Exception
            Me.SendMsg(ex)
        End Try

        Return bSuccess

    End Function

    Private Function SaveDB() As Boolean

        Dim bSuccess As Boolean = False
        Try
            ' Pending edits are applied before Save. Save returns the instance to keep, so _DB is
            ' replaced and then rebound.
            Me._DB.ApplyEdit()
            Me._DB = Me._DB.Save()
            ' DB.Save reads the entities before it writes, so they are read again after it.
            CYTERIA.BO.PS.DBInfoList.InvalidateCache()
            bSuccess = True
            Me.BindBO()
        Catch ex As Exception
            Me.SendMsg(ex)
        End Try
        Return bSuccess

    End Function

    Protected Overrides Sub BindBO()
        ' Rebinding is needed after every replacement of _DB, or the controls keep showing the old
        ' instance.
        DBBindingSource.DataSource = _DB

    End Sub

    Protected Overrides Sub FocusFirstKey()
        Me.DbIdTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        Me.DescriptionTextBox.Focus()
    End Sub

    Protected Overrides Sub CancelEdit()
        ' Rolls back unsaved changes on the bound object itself.
        Me._DB.CancelEdit()
    End Sub
    Protected Overrides Sub TransferIn()

        Try

            ' The dialog receives the key field name "DBID" and a blank DB as its template, and
            ' its result is not read here.
            Using dlg = New TIDL(Of CYTERIA.BO.PS.DB)("DBID", CYTERIA.BO.PS.DB.BlankDB, SatResourceProxy.ResStr("TransferIn_Prompt"))
                dlg.ShowDialog()
            End Using

        Catch ex As Exception
            Me.SendMsg(ex)
        End Try
    End Sub

End Class
End Namespace
