Imports Csla
Imports velvatix.Helper

Namespace LA

''' <summary>
''' The journal types that have preset lines (JP, table AJP) in the current business entity, one
''' entry a type, cached once per entity.
''' </summary>
<Serializable()> _
Public Class JPInfoList
    Inherits ReadOnlyListBase(Of JPInfoList, JPInfo)

    ''' <summary>
    ''' The entity code the cached list belongs to, shared by all callers with _list.
    ''' </summary>
    Private Shared _DTB As String = String.Empty
    Private Shared _list As JPInfoList

    Private Sub New()
    End Sub

    Public Shared Function GetJPInfoList() As JPInfoList
        ' A reload happens after InvalidateCache, or when the current business entity is no longer
        ' the one cached.
        If _list Is Nothing OrElse _DTB <> Context.velvatixContext.CurrentBECode Then
            _DTB = Context.velvatixContext.CurrentBECode
            ' The entity code travels in the criteria to DataPortal_Fetch instead of being read
            ' from the shared field there.
            _list = DataPortal.Fetch(Of JPInfoList)(New Criteria(_DTB))
        End If
        Return _list
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

    <Serializable()> _
    Private Class Criteria
        Public _DTB As String = String.Empty
        Public Sub New(ByVal DTB As String)
            _DTB = DTB
        End Sub
    End Class

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Me.RaiseListChangedEvents = False
        IsReadOnly = False
        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            Using cm As SqlClient.SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.Text
                ' The journal type is the first five characters of KEY_FIELDS. DISTINCT gives one
                ' row a type, and the rows come in type order.
                cm.CommandText = "SELECT DISTINCT SUBSTRING(KEY_FIELDS, 1, 5) AS JrnalType FROM SSRFMSC WHERE (SUN_TB = 'AJP') AND (SUN_DB = @DTB) ORDER BY JrnalType"
                cm.Parameters.AddWithValue("@DTB", criteria._DTB)
                ' The SafeDataReader wraps the raw reader for JPInfo.GetJPInfo, which builds one
                ' entry from each row.
                Using dr As New Data.SafeDataReader(cm.ExecuteReader)
                    Do While dr.Read
                        Me.Add(JPInfo.GetJPInfo(dr))
                    Loop
                End Using
            End Using
        End Using
        ' The list is locked again after loading, so callers cannot add or remove entries.
        IsReadOnly = True
        Me.RaiseListChangedEvents = True
    End Sub

End Class
End Namespace
