' Loads, once per process, a map from DAG id to a yes/no access flag for the current user, and
' answers access checks from it. GetDAG fetches through the data portal on first use and keeps the
' result in a shared field; DataPortal_Fetch fills it from the velvatix_DAGPermission procedure.
' CanAccess reads that map, and InvalidateCache clears it so the next call fetches again.
Imports System.Data.SqlClient
Imports Csla
Imports Csla.Data
Imports velvatix.Helper

<Serializable()> _
Public Class DAG
    Inherits Csla.NameValueListBase(Of String, Boolean)

#Region " Business Methods "

    Private Sub New()
        ' prevent direct creation
    End Sub
#End Region

#Region " Factory Methods "
    ''' <summary>
    ''' Shared cache: it stays filled until InvalidateCache runs, so later permission changes are
    ''' not seen before then.
    ''' </summary>
    Private Shared _list As DAG

    Public Shared Function GetDAG() As DAG
        If _list Is Nothing Then
            _list = Csla.DataPortal.Fetch(Of DAG)(New Criteria(GetType(DAG)))
        End If
        Return _list
    End Function
    ''' <summary>
    ''' An empty or null id always passes, and so does the user named VELVATIX. Keys are stored
    ''' trimmed and upper-cased, so DAGId must arrive in that form to match; for example "ab1"
    ''' misses a key "AB1" and returns False.
    ''' </summary>
    Public Shared Function CanAccess(ByVal DAGId As String) As Boolean
        If String.IsNullOrEmpty(DAGId) Then
            Return True
        Else
            If Csla.ApplicationContext.User.Identity.Name = "VELVATIX" Then
                Return True
            Else
                If GetDAG.ContainsKey(DAGId) Then ' only within the accessible dag is activated
                    Return GetDAG.Value(DAGId)
                Else
                    Return False
                End If
            End If
        End If
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

#End Region

#Region " Data Access - Fetch"

    Protected Overrides Sub DataPortal_Fetch(ByVal criteria As Object)
        RaiseListChangedEvents = False
        Using cn As SqlClient.SqlConnection = New SqlClient.SqlConnection(Database.LanletecConnection)
            Using cm As SqlClient.SqlCommand = cn.CreateCommand
                cn.Open()
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_DAGPermission"
                cm.Parameters.AddWithValue("@USER_ID", Csla.ApplicationContext.User.Identity.Name)
                Using dr As SafeDataReader = New SafeDataReader(cm.ExecuteReader)
                    ' The list is read-only outside the fetch, so it is opened only while the rows
                    ' are added.
                    IsReadOnly = False
                    While dr.Read
                        ' A row with DAG_ID " ab1 " and EI "I " gives the pair ("AB1", True),
                        ' while EI "E" gives False.
                        Me.Add(New NameValuePair(dr.GetString("DAG_ID").Trim.ToUpper(), Trim(dr.GetString("EI")) = "I"))
                    End While
                    IsReadOnly = True
                End Using
            End Using
        End Using
        RaiseListChangedEvents = True
    End Sub

#End Region

End Class
