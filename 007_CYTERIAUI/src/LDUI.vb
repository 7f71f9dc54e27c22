' Maintains a single stored LD object on a form: on load it uses the stored LD if one exists,
' otherwise the blank one, then binds it and resets the UI. Commands are routed here: "Amend"
' loads or creates the LD before the base amend mode, and commit either saves or runs the command
' kept in WP.Tag. Load, create and save replace _LD and rebind it, and their errors go to SendMsg.
Imports CYTERIA.BO
Public Class LDUI

#Region "properties"

        Private Property _LD() As CYTERIA.BO.LA.LD
            Get
                Return _obj
            End Get
            Set(ByVal value As CYTERIA.BO.LA.LD)
                _obj = value
            End Set
    End Property

#End Region

#Region "site events"

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        _LD = CYTERIA.BO.LA.LD.BlankLD
        SecurityKey = GetType(CYTERIA.BO.LA.LD).ToString
    End Sub

    Private Sub LDUI_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        ' With no stored LD, the blank object set in the constructor is what gets bound.
        If CYTERIA.BO.LA.LD.Exists Then
            _LD = CYTERIA.BO.LA.LD.GetLD
        End If
        BindBO()
        UIReset()
    End Sub

#End Region

#Region "command and action calls"

    Private Sub CommitCommand() Handles Me.onCommandCommit
        Dim cmd As Object = WP.Tag
        ' Commit saves only in DataAccept state, and Complete runs only if the save succeeded, so
        ' a failed save leaves the form where it was.
        If _state = UIGenPart.State.DataAccept Then
            If SaveLD() Then Complete(cmd)
        Else
            Execute(cmd)
        End If
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Select Case cmd
            Case "Amend"
                Try
                    ' Amend works with or without a stored LD, creating a new one when none
                    ' exists.
                    If Not CYTERIA.BO.LA.LD.Exists Then
                        _LD = CYTERIA.BO.LA.LD.NewLD
                    Else
                        _LD = CYTERIA.BO.LA.LD.GetLD
                    End If
                    BindBO()
                    MyBase.UIAmend()
                Catch ex As Exception
                    SendMsg(ex)
                End Try
            Case Else
                MyBase.RouteCommand(cmd)
        End Select
    End Sub

    Protected Overrides Function BOExists() As Boolean
        Return CYTERIA.BO.LA.LD.Exists
    End Function

    Protected Overrides Sub Copy()
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Dim rslt As Boolean = False
        Try
            ' rslt is set before BindBO, so an exception thrown while binding is reported but the
            ' method still returns True.
            _LD = CYTERIA.BO.LA.LD.NewLD
            rslt = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return rslt
    End Function

    Protected Overrides Function GetBO() As Boolean
        Dim rslt As Boolean = False
        Try
            _LD = CYTERIA.BO.LA.LD.GetLD
            rslt = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return rslt
    End Function

    Private Function SaveLD() As Boolean
        Dim rslt As Boolean = False
        Try
            ' Save returns the object to keep using, so _LD is replaced and rebound; if Save
            ' throws, _LD keeps the unsaved object and False is returned.
            _LD = _LD.Save()
            rslt = True
            BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return rslt
    End Function

#End Region

#Region "Screen assignment and retrieval"

    Protected Overrides Sub BindBO()
        LDBindingSource.DataSource = _LD
    End Sub

#End Region

#Region "focus"
    Protected Overrides Sub FocusFirstKey()
        CurrentPeriodTextBox.Focus()
    End Sub
    Protected Overrides Sub FocusDataFields()
        CurrentPeriodTextBox.Focus()
    End Sub

#End Region

#Region "underlying object event handling"
    Protected Overrides Sub CancelEdit()
        _LD.CancelEdit()
    End Sub
#End Region

    Protected Overrides Sub ReportBO()
    End Sub
    Protected Overrides Sub TransferIn()
    End Sub

End Class
