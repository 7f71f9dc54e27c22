' Windows Forms edit screen for a role-style record, keyed by the trimmed text in RoleIdTextBox.
' It keeps the record in the base class's _obj through the typed _OG property and rebinds
' OGBindingSource whenever that object is replaced. The base class calls the overridden hooks to
' create, fetch, delete, copy, cancel or focus. Commits arrive through onCommandCommit, which
' either saves the record or runs the command named in WP.Tag.
Namespace PS
Public Class OGUI

#Region " Business Object Control "
    ''' <summary>
    ''' Typed view over the shared _obj field. Assigning it does not refresh the form, so callers
    ''' follow it with BindBO.
    ''' </summary>
    Private Property _OG() As velvatix.Security.PS.OG
        Get
            Return CType(_obj, velvatix.Security.PS.OG)
        End Get
        Set(ByVal value As velvatix.Security.PS.OG)
            _obj = value
        End Set
    End Property
#End Region

#Region " Initialization "
	Public Sub New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		_OG = velvatix.Security.PS.OG.BlankOG()
		' The security key is the full type name, e.g. "velvatix.Security.PS.OG".
		SecurityKey = GetType(velvatix.Security.PS.OG).ToString
	End Sub
#End Region

#Region " Window Level Events "
    ''' <summary>
    ''' Binds the blank record created in the constructor before UIReset runs.
    ''' </summary>
    Private Sub OGUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BindBO()
        UIReset()
    End Sub

    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim result As Boolean
        Dim CmdStr As Object
        Dim bClear As Boolean
        CmdStr = WP.Tag
        ' In DataAccept state, a commit means save. Complete runs only when SaveOG returns True,
        ' so a failed save leaves the form in its current state.
        If _state = State.DataAccept Then
            result = SaveOG()
            If result Then
                Complete(CStr(CmdStr))
            End If
        Else
            Execute(CStr(CmdStr))
            ' Create, Delete and Copy change which records exist, so only these clear the cached
            ' OGInfoList.
            bClear = CmdStr = "Create" _
                        Or CmdStr = "Delete" _
                        Or CmdStr = "Copy"
            If bClear Then velvatix.Security.PS.OGInfoList.InvalidateCache()
        End If
    End Sub

#End Region

#Region " Business Related Code "

    Protected Overrides Function BOExists() As Boolean
        Return velvatix.Security.PS.OG.Exists(RoleIdTextBox.Text.Trim)
    End Function

    Protected Overrides Sub Copy()
        Try
            Dim tempOG As velvatix.Security.PS.OG
            ' The clone takes the new key in upper case, while NewBO and GetBO pass it unchanged,
            ' for example "ab1 " becomes "AB1".
            tempOG = _OG.Cloneog(RoleIdTextBox.Text.Trim.ToUpper)
            _OG = tempOG
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try

    End Sub

    Protected Overrides Function NewBO() As Boolean
        Dim ret As Boolean = False
        Try
            _OG = velvatix.Security.PS.OG.NewOG(RoleIdTextBox.Text.Trim())
            ret = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ret
    End Function

    Protected Overrides Function GetBO() As Boolean
        Dim ret As Boolean = False
        Try
            _OG = velvatix.Security.PS.OG.GetOG(RoleIdTextBox.Text.Trim)
            ret = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ret
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Dim ret As Boolean = False
        Try
            velvatix.Security.PS.OG.DeleteOG(Trim(RoleIdTextBox.Text.Trim))
            ret = True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ret
    End Function

    Private Function SaveOG() As Boolean
        Dim ret As Boolean = False
        Try
            With _OG
                ' ApplyEdit comes before Save so pending edits are included. Any exception leaves
                ' ret False.
                .ApplyEdit()
                .Save()
            End With
            ret = True
            ' Rebinds so the form shows the object as it is after the save.
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return ret
    End Function

    Protected Overrides Sub BindBO()
        OGBindingSource.DataSource = _OG
    End Sub
    Protected Overrides Sub FocusFirstKey()
        RoleIdTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        RoleNameTextBox.Focus()
    End Sub
    Protected Overrides Sub CancelEdit()
        _OG.CancelEdit()
    End Sub

    Protected Overrides Sub TransferIn()
        Try
            ' Passes "RoleId" as the key field and a blank OG to the dialog. Using disposes the
            ' dialog once it closes.
            Using t As New TIDL(Of velvatix.Security.PS.OG)("RoleId", velvatix.Security.PS.OG.BlankOG(), velvatix.Helper.SatResourceProxy.ResStr("TransferIn_Prompt"))
                t.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
#End Region

End Class
End Namespace
