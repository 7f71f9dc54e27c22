''' <summary>
''' Edits one business object held in _CL, keyed by the text in ClassIDTextBox, and shows it through
''' CLBindingSource. Load binds that object and then resets the view. Create, fetch, copy and save
''' each replace _CL and then call BindBO, so the binding source must be reset after every
''' replacement. CommitCommand handles commits: in the data-accept state it saves and then completes
''' the command read from WP.Tag. Otherwise it executes that command and clears the cached info list
''' after Create, Delete or Copy. Failures are caught and shown with SendMsg instead of being
''' thrown.
''' </summary>
Public Class CLUI
    Inherits CYTERIA.UI.UIGenPart

#Region " Class Variables "

    'Keep a private reference to the CL that is being edited at present.
    Private Property _CL() As BO.CL
        Get
            Return _obj
        End Get
        Set(ByVal value As BO.CL)
            _obj = value
        End Set
    End Property

#End Region


#Region " Window Constructor and Window Event Handlers "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        MyClass.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        ' Create a new temporary CL for binding purposes so that the UI controls bind okay.
        _CL = BO.CL.BlankCL

    End Sub

    Private Sub CLUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Binding runs before the reset, so the reset acts on controls that already point at the
        ' current object.
        MyClass.BindBO()
        MyClass.UIReset()
    End Sub

#End Region


#Region " ToolBar Functionality "

    Private Sub CommitCommand() Handles MyBase.onCommandCommit
        'Perform the requested action.
        Dim cmd As Object = WP.Tag

        If _state = State.DataAccept Then
            ' Complete runs only when the save succeeds, so a failed save leaves the form in its
            ' accept state for correction.
            Dim ok As Boolean = SaveCL()
            If ok Then
                Complete(CType(cmd, String))
            End If
        Else
            Execute(CType(cmd, String))
            ' Only these three commands change the set of stored records, so only they invalidate
            ' the cached info list.
            Dim ok As Boolean = (cmd = "Create") _
                                Or (cmd = "Delete") _
                                Or (cmd = "Copy")
            If ok Then
                BO.CLInfoList.InvalidateCache()
            End If
        End If
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Select Case cmd
            Case "Subscription"
                ' Subscription forwards the edited object's StudentInfos; every other command
                ' falls through to the base routing.
                SendCmd("Subscription", _CL.StudentInfos)
            Case Else
                MyBase.RouteCommand(cmd)
        End Select
    End Sub

#End Region


#Region " Create, Copy, Delete, Get BOs "

    Protected Overrides Function BOExists() As Boolean

        Return BO.CL.Exists(ClassIDTextBox.Text.Trim)

    End Function

    Protected Overrides Sub Copy()
        Try
            ' The clone key is trimmed and upper-cased, so " ab1 " becomes "AB1"; NewBO and GetBO
            ' trim the key but leave its case as typed.
            Dim temp As BO.CL = _CL.CloneCL(ClassIDTextBox.Text.Trim.ToUpper)
            _CL = temp

            MyClass.BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try
    End Sub

    'Create a new CL
    Protected Overrides Function NewBO() As Boolean
        Dim ok As Boolean = False
        Try
            _CL = BO.CL.NewCL(ClassIDTextBox.Text.Trim)
            ' ok is set before rebinding, so a failure inside BindBO is reported but the function
            ' still returns True.
            ok = True
            MyClass.BindBO()
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try
        Return ok
    End Function

    'Retrieve an CL
    Protected Overrides Function GetBO() As Boolean
        Dim ok As Boolean = False
        Try
            _CL = BO.CL.GetCL(ClassIDTextBox.Text.Trim)
            ok = True
            MyClass.BindBO()
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try
        Return ok
    End Function

    'Delete a CL.
    Protected Overrides Function DeleteBO() As Boolean
        Dim ok As Boolean = False
        Try
            BO.CL.DeleteCL(Trim(Me.ClassIDTextBox.Text.Trim))
            ok = True
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try
        Return ok
    End Function

    'Save the current CL's data
    Private Function SaveCL() As Boolean
        Dim ok As Boolean = False
        Try
            ' ApplyEdit commits pending edits before Save, and Save's result replaces _CL and is
            ' rebound so the form shows what Save returned.
            _CL.ApplyEdit()
            _CL = _CL.Save()
            ok = True
            MyClass.BindBO()
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try
        Return ok
    End Function

#End Region


#Region " UI State (Enable or Disable) and Resetting the View "

    Protected Overrides Sub BindBO()
        CLBindingSource.DataSource = _CL
    End Sub


#End Region


#Region " UI Focus "

    Protected Overrides Sub FocusFirstKey()
        Me.ClassIDTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        Me.LookUpTextBox.Focus()
    End Sub

#End Region


#Region " Undo Changes "

    Protected Overrides Sub CancelEdit()

        ' Edits are reverted on the current object in place, so no rebinding follows.
        _CL.CancelEdit()

    End Sub

#End Region

    Protected Overrides Sub TransferIn()
        Try
            ' Using disposes the dialog after it closes, including when ShowDialog throws.
            Using tiCLBox As New TIDL(Of BO.CL)("ClassID", BO.CL.BlankCL, velvatix.Helper.SatResourceProxy.ResStr("TransferIn_Prompt"))
                tiCLBox.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try
    End Sub

End Class
