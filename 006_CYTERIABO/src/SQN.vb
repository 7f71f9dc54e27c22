' Sequence-number records (SQN) are kept per business entity and school: SQN is the editable
' object, SQNInfo is a read-only row that can hand out the next number, and SQNInfoList is a
' shared, cached list of those rows. Reads go through stored procedures keyed by the current
' business-entity code, the record code and the school ID. Inserts and updates both write one
' generic table row whose key fields and packed data column are built in AddInsertParameters. The
' cached list is dropped after every save and refetched when the business-entity code changes.
' SQNInfo.TakeNumber reads the stored counter, saves the incremented value back through SQN, and
' returns the old value formatted by the record's Format pattern.
Imports Csla
Imports Csla.Validation
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.DateAndTime
Imports Csla.Data
Imports velvatix.Helper
Imports System.Data.SqlClient
<System.Serializable()> _
Public Class SQN
    Inherits BusinessBase(Of SQN)
    Implements velvatix.Helper.IGenPartObject
    ''' <summary>
    ''' Resource key of the table schema that supplies both the validation rules and the sub-field
    ''' layout used by TableSchema.SetSubData.
    ''' </summary>
    Public Const RES_SchemaSQ As String = "SCHEMASQ"
    Private _DTB As String
#Region " Business Methods "

    Private _code As String
    Private _schoolID As String

    Private _updated As velvatix.Helper.SmartDate = New velvatix.Helper.SmartDate("")
    Private _description As String
    Private _mode As String
    Private _nextNumber As SmartInt32 = New SmartInt32()
    Private _format As String
    Private _regDate As velvatix.Helper.SmartDate = New velvatix.Helper.SmartDate("")
    Private _regClass As String

    ' psmData is the extension field
    Private _psmData As String

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Code() As String
        Get
            CanReadProperty("Code", True)
            Return _code
        End Get
    End Property

    Public Property Updated() As String
        Get
            Me.CanReadProperty("Updated", True)
            Return _updated.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Updated", True)
            If Value Is Nothing Then Value = String.Empty
            ' The setters compare against the current field before assigning, so only a real
            ' change marks the object dirty. This is why the constructor starts every string field
            ' at String.Empty rather than Nothing.
            If Not _updated.Equals(Value) Then
                _updated.Text = Value
                PropertyHasChanged("Updated")
            End If
        End Set
    End Property

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property LookUp() As String
        Get
            Me.CanReadProperty("Code", True)
            Return _regDate.Text
        End Get
    End Property

    Public Property Description() As String
        Get
            Me.CanReadProperty("Description", True)
            Return _description
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Description", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _description.Equals(Value) Then
                _description = Value
                PropertyHasChanged("Description")
            End If
        End Set
    End Property

    Public Property Mode() As String
        Get
            Me.CanReadProperty("Mode", True)
            Return _mode
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Mode", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _mode.Equals(Value) Then
                _mode = Value
                PropertyHasChanged("Mode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Takes and returns text; the SmartInt32 behind it holds the numeric counter that
    ''' SQNInfo.TakeNumber advances.
    ''' </summary>
    Public Property NextNumber() As String
        Get
            Me.CanReadProperty("NextNumber", True)
            Return _nextNumber.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("NextNumber", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _nextNumber.Equals(Value) Then
                _nextNumber.Text = Value
                PropertyHasChanged("NextNumber")
            End If
        End Set
    End Property

    Public Property Format() As String
        Get
            Me.CanReadProperty("Format", True)
            Return _format
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Format", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _format.Equals(Value) Then
                _format = Value
                PropertyHasChanged("Format")
            End If
        End Set
    End Property

    Public Property RegDate() As String
        Get
            Me.CanReadProperty("RegDate", True)
            Return _regDate.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("RegDate", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _regDate.Equals(Value) Then
                _regDate.Text = Value
                PropertyHasChanged("RegDate")
            End If
        End Set
    End Property

    Public Property RegClass() As String
        Get
            Me.CanReadProperty("RegClass", True)
            Return _regClass
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("RegClass", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _regClass.Equals(Value) Then
                _regClass = Value
                PropertyHasChanged("RegClass")
            End If
        End Set
    End Property


    Protected Overrides Function GetIdValue() As Object
        Return _code
    End Function

    ''' <summary>
    ''' Uses VB string comparison on the code alone, returning -1, 0 or 1.
    ''' </summary>
    Public Function CompareTo(ByVal ID As String) As Integer
        If _code < ID Then Return -1
        If _code > ID Then Return 1
        Return 0
    End Function
#End Region

#Region " Validation Rules "

    ''' <summary>
    ''' Builds rules from the schema rows: a Required value of "Y" in any letter case adds
    ''' StringRequired, and a non-empty RegexPattern adds RegExMatch for that field.
    ''' </summary>
    Private Sub AddSharedCommonRules()
        Dim f As Field
        For Each f In TableSchema.GetTableSchema(RES_SchemaSQ)
            If f.Required.ToUpper = "Y" Then
                ValidationRules.AddRule(AddressOf CommonRules.StringRequired, f.FieldName)
            End If
            If Not String.IsNullOrEmpty(f.RegexPattern) Then
                ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs(f.FieldName, f.RegexPattern))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Schema-driven rules are registered before the base class adds its own.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        MyBase.AddBusinessRules()
    End Sub
#End Region

#Region " Authorization Rules "

    Protected Overrides Sub AddAuthorizationRules()
    End Sub

    Public Shared Function CanGetObject() As Boolean
        ' The permission key is the full type name; the create, amend and delete checks below
        ' append ".CREATE", ".AMEND" or ".DELETE" to it.
        Return velvatix.Security.Permission.isPermited(GetType(SQN).ToString())
    End Function

    Public Shared Function CanAddObject() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(SQN).ToString(), "Create".ToUpper))
    End Function

    Public Shared Function CanEditObject() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(SQN).ToString(), "Amend".ToUpper))
    End Function

    Public Shared Function CanDeleteObject() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(SQN).ToString(), "Delete".ToUpper))
    End Function
#End Region

#Region " Factory Methods "

    ''' <summary>
    ''' A sequence of the current business entity and school.
    ''' </summary>
    Private Sub New()
        ' Business entity and school are taken from the running context here, so an instance stays
        ' bound to the context in which it was built.
        _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
        _schoolID = psmContext.SchoolID
        ' String fields start empty because the setters call Equals on the current field value.
        _description = String.Empty
        _mode = String.Empty
        _format = String.Empty
        _regClass = String.Empty
        _psmData = String.Empty
    End Sub

    ''' <summary>
    ''' Returns an instance without going through the data portal, so DataPortal_Create does not run
    ''' and no code is set.
    ''' </summary>
    Public Shared Function BlankSQN() As Object
        Return New SQN()
    End Function

    Public Shared Function NewSQN(ByVal code As String) As SQN
        ' DataPortal_Create is marked RunLocal, so creation runs in the caller's process and only
        ' sets the code and checks rules.
        Return DataPortal.Create(Of SQN)(New Criteria(code))
    End Function

    Public Shared Function NewBO(ByVal ID As String) As SQN
        Return SQN.NewSQN(ID)
    End Function

    Public Shared Function GetSQN(ByVal code As String) As SQN
        Return DataPortal.Fetch(Of SQN)(New Criteria(code))
    End Function

    Public Shared Function GetBO(ByVal ID As String) As SQN
        Return GetSQN(ID)
    End Function

    Public Shared Sub DeleteSQN(ByVal code As String)
        DataPortal.Delete(New Criteria(code))
    End Sub

    ''' <summary>
    ''' Refuses to save an unchanged or invalid object with resource-based messages, commits pending
    ''' edits with ApplyEdit, then saves. The shared SQNInfoList cache is dropped afterwards so the
    ''' next lookup sees the new values.
    ''' </summary>
    Public Overloads Overrides Function Save() As SQN
        If Not Me.IsDirty Then Throw New Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
        If Not Me.IsSavable Then Throw New Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("SQ")))
        ApplyEdit()
        Dim BO = MyBase.Save()
        SQNInfoList.InvalidateCache()
        Return BO
    End Function

    Public Function CloneSQN(ByVal code As String) As SQN
        ' The clone gets the new code and is marked new so that saving it goes down the insert
        ' path. Rules are rechecked because the code changed.
        Dim obj As SQN = MyBase.Clone()
        obj._code = code
        obj.MarkNew()
        obj.ValidationRules.CheckRules()
        Return obj
    End Function

#End Region

#Region " Data Access "

    ' used to define extended parameters
    <Serializable()> _
    Private Class Criteria
        ''' <summary>
        ''' The code is the only criterion; school and business entity come from context or fields
        ''' when the command runs.
        ''' </summary>
        Public Code As String
        Public Sub New(ByVal code As String)
            Me.Code = code
        End Sub
    End Class

    <RunLocal()> _
    Private Sub DataPortal_Create(ByVal criteria As Criteria)
        _code = criteria.Code
        ValidationRules.CheckRules()
    End Sub

    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
        ' Opens its own connection for each fetch; ExecuteFetch uses it and it is closed when the
        ' Using block ends.
        Using cn As SqlConnection = New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
    End Sub

    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)

        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "psm_SQ_Select"

            cm.Parameters.AddWithValue("@PSM_DB", _DTB)
            cm.Parameters.AddWithValue("@CODE", criteria.Code)
            cm.Parameters.AddWithValue("@SchoolID", psmContext.SchoolID)
            ' Rules are checked right after the row is loaded, so broken-rule state reflects the
            ' stored data.
            Using dr As New SafeDataReader(cm.ExecuteReader)
                FetchObject(dr)
                ValidationRules.CheckRules()

                FetchChildren(dr)
            End Using
        End Using

    End Sub

    Private Sub FetchObject(ByVal dr As SafeDataReader)
        ' Only the first row is read; if the procedure returns none, the fields keep their
        ' constructor values and _code stays Nothing.
        If dr.Read Then
            _code = dr.GetString("Code").Trim()
            _schoolID = dr.GetString("SchoolID").Trim()
            _updated.Text = dr.GetString("UPDATED").Trim
            _description = dr.GetString("Description").Trim()
            _mode = dr.GetString("Mode").Trim()
            _nextNumber.Text = dr.GetString("NextNumber").Trim()
            _format = dr.GetString("Format").Trim()
            _regDate.Text = dr.GetString("RegDate").Trim()
            _regClass = dr.GetString("RegClass").Trim()
            ' Only trailing spaces are removed from the packed data column, so any leading content
            ' is kept as stored.
            _psmData = dr.GetString("PSM_DATA").TrimEnd
        End If
    End Sub

    Private Sub FetchChildren(ByVal dr As SafeDataReader)
    End Sub

    Protected Overrides Sub DataPortal_Insert()
        Using cn As SqlConnection = New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteInsert(cn)
            UpdateChildren(cn)
        End Using
    End Sub

    Private Sub ExecuteInsert(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            ' Insert and update use the same stored procedure and the same parameter set from
            ' AddInsertParameters.
            cm.CommandText = "psm_RFMSC_InsertUpdate"
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub AddInsertParameters(ByVal cm As SqlCommand)
        cm.Parameters.AddWithValue("@PSM_DB", _DTB)
        cm.Parameters.AddWithValue("@PSM_TB", "SQN")
        ' The counter is written as ten zero-padded digits; for example, NextNumber 42 becomes
        ' "0000000042". SQNInfo.LastNumber reads this LOOKUP column back.
        cm.Parameters.AddWithValue("@LOOKUP", String.Format("{0:0000000000}", _nextNumber.Int))
        ' The update stamp is always today's date, whatever the Updated property holds.
        cm.Parameters.AddWithValue("@UPDATED", (New velvatix.Helper.SmartDate(Today)).DBValue)
        ' The key is the code right-padded to five characters followed by the school ID. For
        ' example, code "AB" gives "AB   " plus the school ID, matching the SUBSTRING(KEY_FIELDS,
        ' 1, 5) and SUBSTRING(KEY_FIELDS, 6, 5) tests in SQNInfo.LastNumber.
        cm.Parameters.AddWithValue("@KEY_FIELDS", _code.PadRight(5) + _schoolID)

        ' The editable values are handed to TableSchema.SetSubData together with _psmData before
        ' _psmData is sent as @PSM_DATA. These calls must therefore stay ahead of that parameter.
        TableSchema.SetSubData(RES_SchemaSQ, "_description", _description, _psmData)
        TableSchema.SetSubData(RES_SchemaSQ, "_mode", _mode, _psmData)
        TableSchema.SetSubData(RES_SchemaSQ, "_format", _format, _psmData)
        TableSchema.SetSubData(RES_SchemaSQ, "_regDate", _regDate.DBValue, _psmData)
        TableSchema.SetSubData(RES_SchemaSQ, "_regClass", _regClass, _psmData)


        cm.Parameters.AddWithValue("@PSM_DATA", _psmData)

    End Sub

    Protected Overrides Sub DataPortal_Update()
        ' if we're not dirty then don't update the database
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ' The connection is opened even when nothing changed, but the row is only written when
            ' the object is dirty.
            If Me.IsDirty Then ExecuteUpdate(cn)
            UpdateChildren(cn)
        End Using
    End Sub

    Private Sub ExecuteUpdate(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "psm_RFMSC_InsertUpdate"
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()
        End Using
    End Sub


    ' Update related object childrens in database.
    Private Sub UpdateChildren(ByVal cn As SqlConnection)
    End Sub
    ' Self deletion
    Protected Overrides Sub DataPortal_DeleteSelf()
        ' Deleting self reuses the criteria path with the current code.
        DataPortal_Delete(New Criteria(_code))
    End Sub

    ' delete the object from the database
    Private Sub DataPortal_Delete(ByVal criteria As Criteria)
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteDelete(cn, criteria)
        End Using
    End Sub

    Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            ' The delete is keyed by code, the school ID from context and the business-entity code
            ' captured in _DTB.
            cm.CommandText = "psm_SQ_Delete"
            cm.Parameters.AddWithValue("@PSM_DB", _DTB)
            cm.Parameters.AddWithValue("@CODE", criteria.Code)
            cm.Parameters.AddWithValue("@SchoolID", psmContext.SchoolID)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Static caches live per process, so when the data portal runs on a server, that process's
    ''' list is cleared there too.
    ''' </summary>
    Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As Csla.DataPortalEventArgs)
        If Csla.ApplicationContext.ExecutionLocation = _
            Csla.ApplicationContext.ExecutionLocations.Server Then
            SQNInfoList.InvalidateCache()
        End If
    End Sub

#End Region
#Region " exist object? "

    ''' <summary>
    ''' Checks the database directly for a code rather than the cached list that the public Exists
    ''' uses.
    ''' </summary>
    <Serializable()> _
    Private Class ExistsCommand
        Inherits CommandBase

        Private _DTB As String = String.Empty
        Public Code As String

        Private mExists As Boolean

        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property

        Public Sub New(ByVal code As String)
            _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
            Me.Code = code
        End Sub

        Protected Overrides Sub DataPortal_Execute()
            Using cn As SqlConnection = New SqlConnection(velvatix.Helper.Database.LanletecConnection)
                cn.Open()
                Using cm As SqlCommand = cn.CreateCommand
                    cm.CommandType = CommandType.StoredProcedure
                    cm.CommandText = "psm_SQ_Exists"
                    cm.Parameters.AddWithValue("@PSM_DB", _DTB)
                    cm.Parameters.AddWithValue("@CODE", Code)
                    cm.Parameters.AddWithValue("@SchoolID", psmContext.SchoolID)
                    ' The scalar from psm_SQ_Exists is read as a count; any value above zero means
                    ' the code exists.
                    Dim isExist As Integer = CInt(cm.ExecuteScalar)
                    mExists = isExist > 0
                End Using
            End Using
        End Sub

    End Class

    ''' <summary>
    ''' Answers from the cached SQNInfoList, so the result depends on the cache being current for
    ''' this business entity.
    ''' </summary>
    Public Shared Function Exists(ByVal code As String) As Boolean
        Dim c As String = code
        Dim d As SQNInfo = Nothing
        Return SQNInfoList.ContainsCode(c, d)
    End Function

    Private Shared Function KeyDuplicated(ByVal code As String) As Boolean
        ' Runs ExistsCommand through the data portal and returns its database-based result.
        Return DataPortal.Execute(Of ExistsCommand)(New ExistsCommand(code)).Exists
    End Function

#End Region
    ''' <summary>
    ''' These members implement the helper interface so generic screens can fetch an SQN by ID, list
    ''' its records and read its name and command set.
    ''' </summary>
    Public Function CommandOf(ByVal shortcut As String) As String Implements velvatix.Helper.IGenPartObject.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    Public Function GetBusinessObject(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO
        Return GetBO(id)
    End Function

    Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands
        Return velvatix.Helper.Action.StandardReferenceCommands
    End Function

    Public Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName
        Return Me.GetType.ToString
    End Function

    Public Function myName() As String Implements velvatix.Helper.IGenPartObject.myName
        Return "SQN"
    End Function

    Public Function myQueryList() As System.Collections.IList Implements velvatix.Helper.IGenPartObject.myQueryList
        ' Returns the shared cached list, not a fresh query.
        Return SQNInfoList.GetSQInfoList
    End Function
End Class

' SQNInfo is a child object
<Serializable()> _
Partial Public Class SQNInfo
    Inherits ReadOnlyBase(Of SQNInfo)

    ' Decalre all private variables reflects database fields.
    Private _code As String
    Private _description As String
    Private _mode As String
    ''' <summary>
    ''' The counter is parsed from the NextNumber column when the row is loaded.
    ''' </summary>
    Private _nextNumber As SmartInt32 = New SmartInt32
    Private _format As String
    Private _regDate As velvatix.Helper.SmartDate = New velvatix.Helper.SmartDate("")
    Private _regClass As String

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Code() As String
        Get
            Return _code
        End Get
    End Property

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property LookUp() As String
        Get
            ' LookUp returns the counter text.
            Return NextNumber
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return _description
        End Get
    End Property

    Public ReadOnly Property Mode() As String
        Get
            Return _mode
        End Get
    End Property

    Public ReadOnly Property NextNumber() As String
        Get
            Return _nextNumber.ToString
        End Get
    End Property

    Protected Overrides Function GetIdValue() As Object
        Return _code
    End Function

    Public Function CompareTo(ByVal ID As Object) As Integer
        If _code < ID Then Return -1
        If _code > ID Then Return 1
        Return 0
    End Function

    ''' <summary>
    ''' Returns an empty instance; GetSQInfoByCode hands it back unchanged when no code matches.
    ''' </summary>
    Friend Shared Function GetEmptySQInfo() As SQNInfo
        Return New SQNInfo()
    End Function

    Friend Shared Function GetSQInfo(ByVal dr As SafeDataReader) As SQNInfo
        Return New SQNInfo(dr)
    End Function

    Private Sub New()
    End Sub

    Private Sub New(ByVal dr As SafeDataReader)
        Fetch(dr)
    End Sub

    ' used by DataPortal when the object returned from the child object
    Private Sub Fetch(ByVal dr As SafeDataReader)
        FetchObject(dr)
    End Sub

    Private Sub FetchObject(ByVal dr As SafeDataReader)
        ' value of properties are populated from a data reader row.
        _code = dr.GetString("Code").Trim()
        _description = dr.GetString("Description").Trim()
        _mode = dr.GetString("Mode").Trim()
        _nextNumber.Text = dr.GetString("NextNumber").Trim()
        _format = dr.GetString("Format").Trim()
        _regDate.Text = dr.GetString("RegDate").Trim()
        _regClass = dr.GetString("RegClass").Trim()

    End Sub

    ''' <summary>
    ''' Reads LOOKUP straight from the generic table using the same key layout as
    ''' SQN.AddInsertParameters: code in characters 1–5 and school ID in characters 6–10. Quotes in
    ''' embedded values are doubled before being placed in the SQL text.
    ''' </summary>
    Private Function LastNumber() As Integer
        Dim sql As String = <Script>
SELECT    LOOKUP AS NextNumber
FROM        psm_RFMSC
WHERE     (PSM_DB = '<%= Replace(velvatix.Helper.Context.velvatixContext.CurrentBECode, "'", "''") %>') AND (PSM_TB = 'SQN') AND SUBSTRING(KEY_FIELDS, 1, 5) = '<%= Replace(_code, "'", "''") %>' and SUBSTRING(KEY_FIELDS, 6, 5) = '<%= Replace(psmContext.SchoolID, "'", "''") %>'
                          </Script>.Value
        Return velvatix.BO.SQLCommander.GetScalarInteger(sql, "")
    End Function

    ' Take the next number and mark it as used.
    Public Function TakeNumber(Optional ByVal DoUpdate As Boolean = True) As String
        ' The stored value is the number to hand out now. With DoUpdate, the value one higher is
        ' saved, so a stored 41 returns 41 formatted and leaves 42 for the next call.
        Dim mNumber = LastNumber()
        If (DoUpdate) Then UpdateUsedNumber(mNumber + 1)
        Return FormatedNumber(mNumber)
    End Function

    ' Formated number takes number return a formated string, 
    ' using Format field.
    Private Function FormatedNumber(ByVal number As Integer) As String
        ' Any failure while building the text falls back to the plain number, converted to a
        ' string.
        Try
            If String.IsNullOrEmpty(_format) Then
                Return number
            Else
                ' replace the currentperiod token, CP
                Dim Result As String = _format.Replace("{CP}", String.Format("{0:00}", velvatix.Helper.SmartPeriod.CurrentPeriod.Period))
                ' The year is fitted to four characters with '0' fill and characters 3–4 are kept,
                ' so a year ending in 25 gives "25".
                Dim yr As String = velvatix.Helper.Str.FitLeft(velvatix.Helper.SmartPeriod.CurrentPeriod.Year.ToString, 4, "0"c).Substring(2, 2)
                ' replace the currentyear, CY
                Result = Result.Replace("{CY}", yr)
                ' replace the Default {JP} by special token #_JP_#
                Result = Result.Replace("{JP}", "#_JP_#")

                ' Remaining {0} items take the number. For example, the format
                ' "S{CY}{CP}-{0:0000}" with number 42, period 3 and a year ending in 25 gives
                ' "S2503-0042".
                Return String.Format(Result, number)
            End If
        Catch ex As Exception
            Return number
        End Try

    End Function

    Private Sub UpdateUsedNumber(ByVal usedNumber As Integer)
        Dim aSQN As SQN
        Try
            ' Without a cached SQN for this code, nothing is saved and the call returns quietly.
            If Not SQN.Exists(_code) Then Exit Sub
            If SQN.Exists(_code) Then
                aSQN = SQN.GetSQN(_code)
            Else
                aSQN = SQN.NewSQN(_code)
            End If
            ' The Integer is assigned to the string property, and SQN.Save then rewrites the row
            ' and clears the cached list.
            aSQN.NextNumber = usedNumber
            aSQN.Save()
        Catch ex As Exception
            ' Failures are logged and rethrown so TakeNumber's caller sees them.
            velvatix.Helper.TextLogger.Log(ex)
            Throw
        End Try
    End Sub

End Class ' SQNInfo

' SQNInfoList is ReadOnlyBase Master List object of SQNInfo
<Serializable()> _
Public Class SQNInfoList
    Inherits ReadOnlyListBase(Of SQNInfoList, SQNInfo)
    ''' <summary>
    ''' Process-wide cached list shared by every caller; InvalidateCache sets it to Nothing.
    ''' </summary>
    Private Shared _list As SQNInfoList
    Private Sub New()
        _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
    End Sub
    Private Shared _DTB As String = String.Empty

#Region "Reporting"

    ' Transfer the data to a file (datatable)
    Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer

        ' Define the basic dataset item
        Dim DT As DataTable = New DataTable(GetType(SQN).ToString())

        ' add columns and rows
        Dim x As ObjectAdapter = New ObjectAdapter()
        ' Each record in the inclusive code range is loaded as a full SQN, so the file carries the
        ' editable object's public properties.
        For Each y As SQNInfo In GetSQInfoList()
            If y.Code >= Code_From And y.Code <= Code_To Then x.Fill(DT, SQN.GetBO(y.ToString()))
        Next

        Try
            ' Data-portal state columns are removed so only record data is written.
            DT.Columns.Remove("IsNew")
            DT.Columns.Remove("IsValid")
            DT.Columns.Remove("IsSavable")
            DT.Columns.Remove("IsDeleted")
            DT.Columns.Remove("IsDirty")
            DT.Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception
        End Try

        Dim Colm As System.Collections.IEnumerator = DT.Columns.GetEnumerator
        While Colm.MoveNext()
            Dim c As DataColumn = Colm.Current
            ' Mapping every column as an attribute writes each row as one XML element carrying its
            ' values as attributes.
            c.ColumnMapping = System.Data.MappingType.Attribute
        End While
        DT.WriteXml(FileName)

        ' Returns how many records were written.
        Return DT.Rows.Count

    End Function

    ' Transfer the data to a file (XML file)
    Public Shared Sub Report(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String, ByVal XslFileName As String)

        ' prepare xslt transformer.
        Dim xslt As Xml.Xsl.XslCompiledTransform = New Xml.Xsl.XslCompiledTransform()
        Try
            ' Any error loading the stylesheet is replaced with the ERRORFORMAT resource message.
            xslt.Load(XslFileName)
        Catch ex As Exception
            Throw New Exception(SatResourceProxy.ResStr("ERRORFORMAT"))
        End Try

        ' define the basic dataset item
        Dim DS As DataSet = New DataSet("DocumentElement")

        ' add columns and rows
        Dim list As SQNInfoList = GetSQInfoList()
        Dim da As ObjectAdapter = New ObjectAdapter
        For Each info As SQNInfo In list
            ' Rows go into a table named after the SQN type inside a DataSet named
            ' "DocumentElement", which the stylesheet sees as its root.
            If info.Code >= Code_From And info.Code <= Code_To Then da.Fill(DS, GetType(SQN).ToString, SQN.GetBO(info.ToString()))
        Next

        ' remove unwanted fields
        If DS.Tables.Count > 0 Then
            DS.Tables(0).Columns.Remove("IsNew")
            DS.Tables(0).Columns.Remove("IsValid")
            DS.Tables(0).Columns.Remove("IsSavable")
            DS.Tables(0).Columns.Remove("IsDeleted")
            DS.Tables(0).Columns.Remove("IsDirty")
            DS.Tables(0).Columns.Remove("BrokenRulesCollection")
        End If

        ' transform output
        Dim outPath As String = FileName
        ' The XSLT runs over an XML view of the DataSet, and the output file is created or
        ' overwritten.
        Dim xmlDoc As Xml.XmlDataDocument = New Xml.XmlDataDocument(DS)
        Using fs As System.IO.StreamWriter = System.IO.File.CreateText(outPath)
            xslt.Transform(xmlDoc, Nothing, fs)
        End Using
    End Sub

#End Region

#Region " Factory Methods "

    Public Shared Function GetSQInfoByCode(ByVal Code As String) As SQNInfo
        Dim SQNInfo_Temp As SQNInfo = SQNInfo.GetEmptySQInfo
        ' RetInfo is only assigned on a match, so a missing code returns the empty instance.
        SQNInfoList.ContainsCode(Code, SQNInfo_Temp)
        Return SQNInfo_Temp
    End Function

    Public Shared Function GetSQInfoList() As SQNInfoList
        ' The list is refetched when it was cleared or when the current business-entity code
        ' differs from the one it was loaded for.
        If _list Is Nothing OrElse _DTB <> velvatix.Helper.Context.velvatixContext.CurrentBECode Then
            ' refill the list
            _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
            _list = DataPortal.Fetch(Of SQNInfoList)(New FilterCriteria())
        End If
        Return _list
    End Function

    Public Shared Function GetFilteredSQInfoList() As FilteredBindingList(Of SQNInfo)
        ' Wraps the cached list, so filtering does not copy or refetch it.
        Dim FilteredSQNInfoList As FilteredBindingList(Of SQNInfo) = New FilteredBindingList(Of SQNInfo)( _
        GetSQInfoList)
        Return FilteredSQNInfoList
    End Function

    ' Clear all cached item.
    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

#End Region

#Region " Contains "

    Public Shared Function ContainsCode(ByVal aCode As String, Optional ByRef RetInfo As SQNInfo = Nothing) As Boolean
        ' Passes the current ledger to the overload below, which searches by code alone.
        Return ContainsCode(aCode, velvatix.Helper.Context.velvatixContext.CurrentLDG, RetInfo)

    End Function

    Public Shared Function ContainsCode(ByVal aCode As String, ByVal Ledger As String, Optional ByRef RetInfo As SQNInfo = Nothing) As Boolean
        ' Linear search of the cached list by exact code; when nothing matches, the function ends
        ' without a return and so yields False.
        For Each s As SQNInfo In GetSQInfoList()
            If s.Code = aCode Then
                RetInfo = s
                Return True
            End If
        Next
    End Function

    ''' <summary>
    ''' Has the validation-rule signature: it reads the named property by late binding and, on a
    ''' miss, sets a NOSUCHITEM message for the broken rule.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Validation.RuleArgs) As Boolean
        Dim ID As String = CStr(CallByName(Target, e.PropertyName, CallType.Get))
        If ContainsCode(ID) Then
            Return True
        Else
            e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("SN"), ID)
            Return False
        End If
    End Function
#End Region

#Region " Criteria "

    ' used to fetch the SQ database
    <Serializable()> _
    Private Class FilterCriteria
    End Class
#End Region

#Region " Data Access "

    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        ' List-change events are off and the list is made writable only while rows are added, then
        ' both are restored after the connection closes.
        RaiseListChangedEvents = False
        IsReadOnly = False
        Using cn As SqlConnection = New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub

    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)

        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "psm_SQs_Select"

            ' Uses the shared business-entity code that GetSQInfoList sets just before fetching.
            cm.Parameters.AddWithValue("@PSM_DB", _DTB)
            cm.Parameters.AddWithValue("@SchoolID", psmContext.SchoolID)
            Using dr As SafeDataReader = New SafeDataReader(cm.ExecuteReader)
                While dr.Read
                    ' Each row becomes one SQNInfo through its reader constructor.
                    Dim obj As SQNInfo = SQNInfo.GetSQInfo(dr)
                    Me.Add(obj)
                End While
            End Using
        End Using

    End Sub

#End Region

End Class ' SQNInfoList
