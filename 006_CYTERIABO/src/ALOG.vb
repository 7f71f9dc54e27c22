' Writes audit rows to the velvatix_AUDLOG table and deletes them by source. Each shared Log
' overload builds a new instance. The private constructor stamps it with the current
' business-entity code, machine name and user code from the velvatix context. Log then fills in
' the activity, key, source and audit text and calls Save, which goes through the CSLA data portal
' to the InsertUpdate stored procedure. DeleteALOG passes a source-only Criteria to
' DataPortal_Delete.
Imports Csla
Imports Csla.Data
Imports CYTERIA.BO.Common
Imports velvatix.Helper
<Serializable()> _
Public Class ALOG
    Inherits BusinessBase(Of ALOG)
    Private _DTB As String = String.Empty
    Private _source As String = String.Empty
    Private _timeStamp As Integer
    Private _dataKey As String = String.Empty
    Private _operator As String = String.Empty
    Private _activity As String = String.Empty
    Private _workstation As String = String.Empty
    Private _auditData As String = String.Empty

    ' True object identity 
    Protected Overrides Function GetIdValue() As Object
        Return String.Format("{0}:{1}:{2}:{3}", _source.Trim, _timeStamp, _dataKey.Trim, _operator.Trim)
    End Function

#Region " Criteria "
    ''' <summary>
    ''' Carries only the source; the DTB filter for deletes comes from the instance's own
    ''' context-derived field, not from the criteria.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria
        Public _source As String = String.Empty
        Public Sub New(ByVal pSource As String)
            _source = pSource
        End Sub
    End Class
#End Region

#Region " Constructor/Destructor "
    ''' <summary>
    ''' Context values are read at construction, so they reflect the user and entity current in the
    ''' process that creates the object.
    ''' </summary>
    Private Sub New()
        _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
        _workstation = My.Computer.Name
        _operator = velvatix.Helper.Context.velvatixContext.CurrentUserCode
    End Sub
#End Region

    ''' <summary>
    ''' The object's XML form becomes the audit data, its ToString the data key and its runtime type
    ''' name the source. A Nothing source writes nothing, and any exception, including a failed
    ''' save, goes to TextLogger and is swallowed so the caller is never interrupted.
    ''' </summary>
    Public Shared Sub Log(ByVal source As Object, ByVal pActivity As String)
        If source Is Nothing Then Return
        Try
            Dim audLog As New ALOG()
            With audLog
                ._activity = Nz(pActivity, "N/A")
                ._auditData = OBJ2XML.DoConvert(source).ToString
                ._dataKey = source.ToString
                ._source = source.GetType.ToString
                ' Fields are set directly rather than through properties, so the object is flagged
                ' dirty by hand before saving.
                .MarkDirty()
                .ApplyEdit()
                .Save()
            End With
        Catch ex As Exception
            TextLogger.Log("AuditLogging Failed for {0}", pActivity)
            TextLogger.Log(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Writes one row per key with the same source, message and activity. An empty sequence writes
    ''' nothing, and keys must not be Nothing because this loop is outside any Try.
    ''' </summary>
    Public Shared Sub Log(ByVal source As String, ByVal keys As Generic.IEnumerable(Of String), ByVal msg As String, _
                          ByVal pActivity As String)
        For Each k As String In keys
            Log(source, k, msg, pActivity)
        Next
    End Sub

    Public Shared Sub Log(ByVal source As String, ByVal keys As String, ByVal msg As String,
                          ByVal pActivity As String)
        If source Is Nothing Then Return
        Try
            Dim audLog As New ALOG()
            With audLog
                ._activity = Nz(pActivity, "N/A")
                ._auditData = msg
                ._dataKey = keys
                ._source = source
                .MarkDirty()
                .ApplyEdit()
                .Save()
            End With
        Catch ex As Exception
            TextLogger.Log("AuditLogging Failed for {0}", pActivity)
            TextLogger.Log(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Removes every audit row for this source within the current DTB, whatever its key, operator
    ''' or time.
    ''' </summary>
    Public Shared Sub DeleteALOG(ByVal pSource As String)
        DataPortal.Delete(New Criteria(pSource))
    End Sub

#Region " Data Access "
    <RunLocal()> _
    Private Shadows Sub DataPortal_Create(ByVal criteria As Criteria)
        _source = criteria._source
    End Sub
    Private Shadows Sub DataPortal_Fetch(ByVal criteria As Criteria)
        'no fetch function , only Insert and Update activities
    End Sub
    ''' <summary>
    ''' Insert and update both end here, so every Save adds a row through the same procedure.
    ''' </summary>
    Protected Overrides Sub DataPortal_Insert()
        Using cn As ConnectionManager = ConnectionManager.GetManager()
            Using cm As SqlClient.SqlCommand = cn.Connection.CreateCommand()
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_AUDLOG_InsertUpdate"
                AddInsertParameters(cm)
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' All strings are trimmed before binding, and the timestamp is the clock of the machine
    ''' running the data portal at save time.
    ''' </summary>
    Private Sub AddInsertParameters(ByVal cm As SqlClient.SqlCommand)
        With cm
            .Parameters.AddWithValue("@DTB", _DTB)
            .Parameters.AddWithValue("@SOURCE", _source.Trim)
            .Parameters.AddWithValue("@TIME_STAMP", Now())
            .Parameters.AddWithValue("@DATA_KEY", _dataKey.Trim)
            .Parameters.AddWithValue("@OPERATOR", _operator.Trim)
            .Parameters.AddWithValue("@ACTIVITY", _activity.Trim)
            .Parameters.AddWithValue("@WORKSTATION", _workstation.Trim)
            .Parameters.AddWithValue("@AUDIT_DATA", _auditData.Trim)

        End With
    End Sub
    Protected Overrides Sub DataPortal_Update()
        DataPortal_Insert()
    End Sub

    ''' <summary>
    ''' Reuses the criteria path, so it deletes all rows sharing this source and DTB, not just this
    ''' entry.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()
        DataPortal_Delete(New Criteria(_source))
    End Sub

    Private Sub DataPortal_Delete(ByVal criteria As Criteria)
        Using cn As ConnectionManager = ConnectionManager.GetManager()
            Using cm As SqlClient.SqlCommand = cn.Connection.CreateCommand()
                cm.CommandType = CommandType.Text
                cm.CommandText = <Script>DELETE velvatix_AUDLOG WHERE [DTB]=@DTB AND [SOURCE]=@SOURCE </Script>.Value
                cm.Parameters.AddWithValue("@DTB", _DTB)
                cm.Parameters.AddWithValue("@SOURCE", criteria._source.Trim)
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

#End Region

End Class
