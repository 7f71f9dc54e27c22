' Edits a single DA record in a form built on UIGenPart. The base class runs the command flow and
' calls this form's overrides to check, create, fetch, copy, delete or cancel the record. This
' form supplies the DA object and its data bindings. The current object is kept in the base field
' _obj, and every override that replaces it calls BindBO so both binding sources show the new
' instance. Record keys are read from DagIdTextBox after trimming.
Imports velvatix.Security.PS
Imports velvatix.Helper
Imports velvatix.Security
Namespace PS
Public Class DAUI
    Inherits UIGenPart

    ''' <summary>
    ''' Typed view of the base field _obj, so the base class and this form share one current object.
    ''' </summary>
    Private Property _DA() As velvatix.Security.PS.DA
        Get
            Return CType(_obj, DA)
        End Get
        Set(ByVal value As velvatix.Security.PS.DA)
            _obj = value
        End Set
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _DA = velvatix.Security.PS.DA.BlankDA()

        ' The full type name of DA serves as this form's security key.
        Me.SecurityKey = GetType(DA).ToString

    End Sub

    Private Sub DAUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        BindBO()
        UIReset()

    End Sub

    Private Sub CommitCommand() Handles Me.onCommandCommit

        ' WP.Tag carries the selected command name, such as "Create" or "Copy", and is passed on
        ' to Complete or Execute.
        Dim sKey As Object = WP.Tag
        ' In the data-accept state a commit saves the edits and finishes the command only if the
        ' save succeeds; in any other state it starts the command.
        If _state = State.DataAccept Then
            If SaveDA() Then
                Complete(CType(sKey, String))
            End If
        Else
            Execute(CType(sKey, String))
            ' Create, Delete and Copy change which groups exist, so the cached group list that
            ' Exists reads is cleared.
            If sKey = "Create" Or sKey = "Delete" Or sKey = "Copy" Then velvatix.Security.PS.DAInfoList.InvalidateCache()
        End If
    End Sub

    Protected Overrides Function BOExists() As Boolean

        Return velvatix.Security.PS.DA.Exists(DagIdTextBox.Text.Trim)

    End Function

    Protected Overrides Sub Copy()

        Try
            ' The clone gets the typed key in upper case, whereas NewBO and GetBO pass the key as
            ' typed.
            Dim newBO As DA = _DA.CloneDA(DagIdTextBox.Text.Trim.ToUpper)
            _DA = newBO
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try

    End Sub

    Protected Overrides Function NewBO() As Boolean

        Dim bResult As Boolean = False

        Try

            _DA = DA.NewDA(DagIdTextBox.Text.Trim)
            bResult = True
            BindBO()

        Catch ex As Exception
            SendMsg(ex)
        End Try

        Return bResult

    End Function

    Protected Overrides Function GetBO() As Boolean

        Dim bResult As Boolean = False

        Try

            _DA = DA.GetDA(DagIdTextBox.Text.Trim)
            bResult = True
            BindBO()


        Catch ex As Exception
            SendMsg(ex)
        End Try

        Return bResult

    End Function

    Protected Overrides Function DeleteBO() As Boolean
        Dim bResult As Boolean = False

        Try
            ' On failure SendMsg reports the error and False is returned.
            DA.DeleteDA(Trim(DagIdTextBox.Text.Trim))
            bResult = True
        Catch ex As Exception
            SendMsg(ex)
        End Try

        Return bResult
    End Function

    Private Function SaveDA() As Boolean
        Dim bResult As Boolean = False

        Try
            ' ApplyEdit closes the pending edit before Save. Save returns an object that replaces
            ' _DA, and BindBO then points the bindings at that object.
            _DA.ApplyEdit()
            _DA = _DA.Save()
            bResult = True
            BindBO()
 
        Catch ex As Exception
            SendMsg(ex)
        End Try

        Return bResult

    End Function

    Protected Overrides Sub BindBO()
        DABindingSource.DataSource = _DA
        ' The Og child list gets its own binding source, which the remove-group handler reads the
        ' current row from.
        OgBindingSource.DataSource = _DA.Og
    End Sub

    Protected Overrides Sub FocusFirstKey()

        DagIdTextBox.Focus()

    End Sub

    Protected Overrides Sub FocusDataFields()

        NameTextBox.Focus()

    End Sub

    Protected Overrides Sub CancelEdit()

        _DA.CancelEdit()

    End Sub

    Protected Overrides Sub TransferIn()

        Try
            ' The transfer dialog is keyed on the DagId field, starts from a blank DA and is
            ' disposed when it closes.
            Using fs As New TIDL(Of DA)("DagId", DA.BlankDA, SatResourceProxy.ResStr("TransferIn_Prompt"))
                fs.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try

    End Sub


    Private Sub btnAddGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        Dim ogId As String = ValueSelector.SelectValue("OG", "", "")
        Try
            _DA.AddDAOG(ogId)

        Catch ex As Exception
            SendMsg(ex)
        End Try

    End Sub

    Private Sub btnRemoveGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click

        Dim sRole As String = String.Empty
        ' When no group row is selected, RoleId stays an empty string and is still passed to
        ' RemoveDAOG.
        If Not OgBindingSource.Current Is Nothing Then
            sRole = OgBindingSource.Current.RoleId
        End If
        Try
            _DA.RemoveDAOG(sRole)
        Catch ex As Exception
            SendMsg(ex)
        End Try

    End Sub
End Class
End Namespace
