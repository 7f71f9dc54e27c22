' Stores and reads string payloads in the velvatix_RFMSC table, one row per database code, table
' code and key. The database code comes from the current context when the object is built, and the
' table code comes from the constructor. Every query is built as literal SQL text, and each value
' inserted into it passes through SqlSafe first.
Imports velvatix.Helper
Imports velvatix.BO
Public Class RFMSCRepository
    Implements velvatix.Helper.IRepository
    Private _DTB As String = String.Empty
    ''' <summary>
    ''' Defaults to "PRT" when the parameterless constructor is used.
    ''' </summary>
    Private _TBL As Object = "PRT"
    ''' <summary>
    ''' Setting this changes the database code that every later load, save and existence check
    ''' filters on.
    ''' </summary>
    Public Property ProductCode As String Implements IRepository.ProductCode
        Get
            Return _DTB
        End Get
        Set(value As String)
            _DTB = value
        End Set
    End Property
    Public Sub New()
        _DTB = Context.velvatixContext.CurrentBECode
        ' Construction stops with a business-rule error when the context has no current database
        ' code, so an instance cannot start without one.
        If String.IsNullOrEmpty(_DTB) Then
            ExceptionThower.BusinessRuleStop("Unknow Database Code")
        End If
    End Sub
    Public Sub New(pTableCode As String)
        _TBL = pTableCode
        _DTB = Context.velvatixContext.CurrentBECode
        If String.IsNullOrEmpty(_DTB) Then
            ExceptionThower.BusinessRuleStop("Unknow Database Code")
        End If
    End Sub

    ''' <summary>
    ''' Doubles each single quote so values stay inside their quoted literal; "O'Neil" becomes
    ''' "O''Neil", and Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function SqlSafe(text As Object) As String
        If text Is Nothing Then Return String.Empty
        Return text.ToString.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Reads the PSM_DATA value of the row that matches all three keys.
    ''' </summary>
    Function LoadFromRepository(key As String, Optional Decrypt As Boolean = False) As String Implements IRepository.LoadFromRepository
        Dim strSQL As String = _
<Script>
SELECT [PSM_DATA] FROM [dbo].velvatix_RFMSC WHERE [VELVATIX_DB] = '<%= SqlSafe(Me._DTB) %>' AND [VELVATIX_TB] = '<%= SqlSafe(Me._TBL) %>' AND [KEY_FIELDS] = '<%= SqlSafe(key) %>'
</Script>.Value

        Return SQLCommander.GetScalarString(strSQL, "")
    End Function

    ''' <summary>
    ''' Runs an upsert in a single batch: it updates the payload and the UPDATED value when the
    ''' keyed row exists, and otherwise inserts a new row with an empty LOOKUP. The N prefix makes
    ''' the payload a Unicode literal.
    ''' </summary>
    Sub SaveToRepository(Key As String, value As String, Optional Encrypt As Boolean = False) Implements IRepository.SaveToRepository
        Dim strSQL As String = _
<Script>
IF EXISTS(SELECT [VELVATIX_DB], [VELVATIX_TB], [KEY_FIELDS] FROM [dbo].[velvatix_RFMSC] WHERE [VELVATIX_DB] = '<%= SqlSafe(Me._DTB) %>' AND [VELVATIX_TB] = '<%= SqlSafe(Me._TBL) %>' AND [KEY_FIELDS] = '<%= SqlSafe(Key) %>')
BEGIN
	UPDATE [dbo].[velvatix_RFMSC] SET
		[UPDATED] = '<%= Today.ToSunDate %>',
		[PSM_DATA] = N'<%= SqlSafe(value) %>'
	WHERE
		[VELVATIX_DB] = '<%= SqlSafe(Me._DTB) %>'
		AND [VELVATIX_TB] = '<%= SqlSafe(Me._TBL) %>'
		AND [KEY_FIELDS] = '<%= SqlSafe(Key) %>'
END
ELSE
BEGIN
	INSERT INTO [dbo].[velvatix_RFMSC] (
		[VELVATIX_DB],
		[VELVATIX_TB],
		[KEY_FIELDS],
		[LOOKUP],
		[UPDATED],
		[PSM_DATA]
	) VALUES (
		'<%= SqlSafe(Me._DTB) %>',
	    '<%= SqlSafe(Me._TBL) %>',
		'<%= SqlSafe(Key) %>',
		'',
		'<%= Today.ToSunDate %>',
		N'<%= SqlSafe(value) %>'
	)
END
</Script>.Value
        SQLCommander.RunInsertUpdate(strSQL, "")
    End Sub

    ''' <summary>
    ''' Counts the matching rows, so any count above zero returns True.
    ''' </summary>
    Function DataExists(key As String) As Boolean
        Dim strSQL As String = _
<Script>
SELECT count(*) FROM [dbo].velvatix_RFMSC WHERE [VELVATIX_DB] = '<%= SqlSafe(Me._DTB) %>' AND [VELVATIX_TB] = '<%= SqlSafe(Me._TBL) %>' AND [KEY_FIELDS] = '<%= SqlSafe(key) %>'
</Script>.Value
        Return SQLCommander.GetScalarInteger(strSQL, "") > 0
    End Function

End Class
