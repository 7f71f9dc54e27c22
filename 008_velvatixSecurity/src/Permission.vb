Imports System.Security.Principal
Imports System.Windows.Forms
Imports Csla
Imports System
Imports System.Security.Authentication


<Serializable()> _
Public Class Permission
    Inherits Csla.NameValueListBase(Of Integer, String)

    ''' <summary>
    ''' Determine if user has been granted permission for a specific action
    ''' Action has this format: 
    ''' [Domain (GL, SO, PO,...)].[Family].[Action].[Subfamily]
    ''' or [Domain (GL, SO, PO,...)].[Form]
    ''' </summary>
    Private Const OPSchema As String = "OPSchema"
    ''' <summary>
    ''' The cached flags belong to the DTB value in _DTB and are reloaded when the context DTB
    ''' changes.
    ''' </summary>
    Private Shared _Permission As Permission = Nothing
    Private Shared _DTB As String = String.Empty

    Private Shared Sub BremenoeRassreshenie()
        If Now.Year > 2008 Then
            Throw New AuthenticationException(Helper.SatResourceProxy.ResStr("LICENSE_EXPIRED"))
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order: the super-user code, an empty action (flag 0), the "***" DTB rule, the
    ''' login name, then the flag at the action's position. A flag other than "Y" or "N", or a
    ''' missing position, falls back to the action's family. With no family the function returns
    ''' False by default.
    ''' </summary>
    Public Shared Function isPermited(ByVal action As String) As Boolean
        Dim lop As Integer
        Dim strVal As String
        If Helper.Context.velvatixContext.CurrentUserCode = "VELVATIX" Then
            Return True
        Else
            action = action.ToUpper.Trim
            If String.IsNullOrEmpty(action) Then 'Can get
                Return MyPermission.Value(0) = "Y"
            Else
                ' While DTB is "***", which Login sets, only actions containing ".PS." can pass.
                If Not action.Contains(".PS.") And Csla.ApplicationContext.GlobalContext("DTB") = "***" Then
                    Return False
                ElseIf Csla.ApplicationContext.User.Identity.Name = "VELVATIX" Then 'Login super user 
                    Return True
                Else
                    lop = OPDictionary.Position(action)
                    If MyPermission.ContainsKey(lop) Then
                        strVal = MyPermission.Value(lop)
                        If strVal = "Y" Then
                            Return True
                        ElseIf strVal = "N" Then
                            Return False
                        End If
                    End If
                    If Helper.jalratoExtensions.hasFamily(action) Then
                        Return isPermited(Helper.jalratoExtensions.Family(action))
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' The cache is rebuilt when it is empty or the context DTB has changed.
    ''' </summary>
    Private Shared Function MyPermission() As Permission
        If _Permission Is Nothing Or _DTB <> Csla.ApplicationContext.GlobalContext("DTB") Then
            _DTB = Csla.ApplicationContext.GlobalContext("DTB")
            _Permission = DataPortal.Fetch(Of Permission)(New FilterCriteria)
        End If
        Return _Permission
    End Function

    Public Shared Sub InvalidateCache()
        _Permission = Nothing
    End Sub

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Each character of DATA becomes one entry keyed by its position, e.g. "YNY" gives 0→Y, 1→N,
    ''' 2→Y. If the current DTB has no row, the query is retried with an empty DTB for the same
    ''' user. If neither returns a row, the list stays empty.
    ''' </summary>
    Protected Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        Dim lop As Integer
        RaiseListChangedEvents = False

        Dim bFound As Boolean
        Using cn As New SqlClient.SqlConnection(Helper.Database.LanletecConnection)
            Using cm As SqlClient.SqlCommand = cn.CreateCommand
                cn.Open()

                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_Permission"
                ' These values were captured in FilterCriteria's constructor, so they reflect the
                ' caller's context when the fetch was requested.
                cm.Parameters.AddWithValue("@DTB", criteria._DTB)

                cm.Parameters.AddWithValue("@OD", criteria._OD)
                Dim strVal As String = String.Empty
                bFound = False
                Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader)
                    If dr.Read() Then
                        IsReadOnly = False
                        bFound = True
                        strVal = dr.GetString("DATA")
                        If Not String.IsNullOrEmpty(strVal) Then
                            For lop = 0 To strVal.Length - 1
                                Me.Add(New NameValuePair(lop, strVal.Substring(lop, 1)))
                            Next
                        End If
                        IsReadOnly = True
                    End If
                End Using
                If Not bFound Then
                    ' The parameters are cleared and added again so that the retry sends an empty
                    ' DTB.
                    cm.Parameters.Clear()
                    cm.Parameters.AddWithValue("@DTB", String.Empty)
                    cm.Parameters.AddWithValue("@OD", criteria._OD)
                    Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader)
                        If dr.Read() Then
                            IsReadOnly = False
                            strVal = dr.GetString("DATA")
                            If Not String.IsNullOrEmpty(strVal) Then
                                For lop = 0 To strVal.Length - 1
                                    Me.Add(New NameValuePair(lop, strVal.Substring(lop, 1)))
                                Next
                            End If
                            IsReadOnly = True
                        End If
                    End Using
                End If
            End Using
        End Using
        RaiseListChangedEvents = True

    End Sub
    ''' <summary>
    ''' Built on the calling side; its constructor reads the DTB and the user name from the current
    ''' context.
    ''' </summary>
    <Serializable()> _
    Protected Class FilterCriteria
        Public _DTB As String = String.Empty
        Public _OD As String = String.Empty
        Public Sub New()
            _DTB = Csla.ApplicationContext.GlobalContext("DTB")
            _OD = Csla.ApplicationContext.User.Identity.Name
        End Sub
    End Class

End Class
