' Represents one school record as an editable CSLA root object. It reads through psm_SC_Select,
' deletes through psm_SC_Delete, and writes both new and changed records through
' psm_RFMSC_InsertUpdate. The business-entity code captured in the constructor is passed as
' @PSM_DB to every procedure, so an object only touches data of the entity that was current when
' it was built. Description and address are packed into one data string through the table schema
' before writing, and the same schema supplies the validation rules. Saves and server-side portal
' calls clear the cached SCInfoList so later lookups reload.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Csla
Imports Csla.Data
Imports Csla.Validation
Imports velvatix
Imports velvatix.Helper

''' <summary>
''' SC (editable root object).
''' </summary>
<Serializable() _
> _
Public Class SC
    Inherits BusinessBase(Of SC)
    Implements IGenPartObject
#Region " Business Methods "

    ''' <summary>
    ''' Schema resource key shared by the validation rules and by the packing of fields into the
    ''' PSM_DATA string.
    ''' </summary>
    Public Const RES_SchemaSC As String = "SCHEMASC"

    Private _DTB As String = String.Empty
    Private _schoolID As String = String.Empty
    Private _descriptn As String = String.Empty
    Private _address As String = String.Empty
    Private _lookup As String = String.Empty
    Private _psmData As String = String.Empty
    ''' <summary>
    ''' Marks SchoolID as the primary key, not an identity column, for data-bound controls. It has
    ''' no setter because the id is fixed by create, fetch or CloneSC.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property SchoolID() As String
        Get
            CanReadProperty("SchoolID", True)
            Return _schoolID
        End Get
    End Property

    Public Property Descriptn() As String
        Get
            CanReadProperty("Descriptn", True)
            Return _descriptn
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Descriptn", True)
            ' Nothing is stored as an empty string, and PropertyHasChanged runs only on a real
            ' change, so assigning the same value leaves the object clean and its rules unchecked.
            If Value Is Nothing Then Value = String.Empty
            If Not _descriptn.Equals(Value) Then
                _descriptn = Value
                PropertyHasChanged("Descriptn")
            End If
        End Set
    End Property

    Public Property Address() As String
        Get
            CanReadProperty("Address", True)
            Return _address
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Address", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _address.Equals(Value) Then
                _address = Value
                PropertyHasChanged("Address")
            End If
        End Set
    End Property

    Public Property Lookup() As String
        Get
            CanReadProperty("Lookup", True)
            Return _lookup
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Lookup", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _lookup.Equals(Value) Then
                _lookup = Value
                PropertyHasChanged("Lookup")
            End If
        End Set
    End Property

    Protected Overrides Function GetIdValue() As Object

        Return _schoolID

    End Function

    ''' <summary>
    ''' Compares the untrimmed school ID with the given id as plain strings.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal ID As String) As Integer
        If _schoolID < ID Then
            Return -1
        ElseIf _schoolID > ID Then
            Return 1
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Builds rules from the schema rows. A field whose Required flag is "Y" in any case gets a
    ''' required-string rule, and a field with a non-empty pattern gets a regex rule, each keyed by
    ''' the schema's field name.
    ''' </summary>
    Private Sub AddSharedCommonRules()
        Dim tsc = TableSchema.GetTableSchema(RES_SchemaSC)
        For Each col As Field In tsc
            If col.Required.ToUpper = "Y" Then
                ValidationRules.AddRule(AddressOf CommonRules.StringRequired, col.FieldName)
            End If
            If Not String.IsNullOrEmpty(col.RegexPattern) Then
                ValidationRules.AddRule( _
                          AddressOf CommonRules.RegExMatch, _
                          New CommonRules.RegExRuleArgs(col.FieldName, col.RegexPattern))
            End If
        Next

    End Sub


    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()

        MyBase.AddBusinessRules()
    End Sub


#End Region

#Region " Constructors "

    ''' <summary>
    ''' The entity code is read here, so it is fixed when the object is built.
    ''' </summary>
    Private Sub New()
        ' Prevent direct creation
        _DTB = Context.velvatixContext.CurrentBECode

    End Sub

    ''' <summary>
    ''' Returns an instance that has not gone through the data portal, so no id is set and no rules
    ''' have been checked.
    ''' </summary>
    Public Shared Function BlankSC() As Object

        Return New SC()

    End Function

    Public Shared Function NewSC(ByVal schoolID As String) As SC
        Return DataPortal.Create(Of SC)(New Criteria(schoolID))

    End Function

    Public Shared Function NewBO(ByVal ID As String) As SC

        Return NewSC(ID)

    End Function

    Public Shared Function GetSC(ByVal schoolID As String) As SC
        Return DataPortal.Fetch(Of SC)(New Criteria(schoolID))

    End Function

    Public Shared Function GetBO(ByVal ID As String) As SC

        Return GetSC(ID)

    End Function


    Public Shared Sub DeleteSC(ByVal schoolID As String)
        DataPortal.Delete(New Criteria(schoolID))

    End Sub

    ''' <summary>
    ''' Refuses to save an unchanged or invalid object by throwing a ValidationException. Otherwise
    ''' it saves and clears the SCInfoList cache so the list reloads with the stored values.
    ''' </summary>
    Public Overloads Overrides Function Save() As SC
        If Not IsDirty Then
            Throw New ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
        End If
        If Not IsSavable Then
            Throw New ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("SC")))
        End If
        Save = MyBase.Save()
        SCInfoList.InvalidateCache()
    End Function

    ''' <summary>
    ''' MarkNew makes the next Save go to DataPortal_Insert, and the rules are rechecked because the
    ''' id changed.
    ''' </summary>
    Public Function CloneSC(ByVal schoolID As String) As SC
        Dim res As SC = Clone()
        res._schoolID = schoolID
        res.MarkNew()
        res.ValidationRules.CheckRules()
        Return res

    End Function


#End Region

#Region " Data Access "

    ''' <summary>
    ''' Serializable so the key can travel through the data portal to the server.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria
        Public SchoolID As String
        Public Sub New(ByVal schoolID As String)
            Me.SchoolID = schoolID
        End Sub
    End Class

#Region " Shared Objects "

    ''' <summary>
    ''' RunLocal keeps creation on the client, since it only copies the key and checks rules without
    ''' touching the database.
    ''' </summary>
    <RunLocal()> _
    Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
        ' Cascade parameters from constructor
        _schoolID = criteria.SchoolID
        ValidationRules.CheckRules()
    End Sub

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
        ' Fetch in one batch
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
    End Sub

    Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "psm_SC_Select"
            cm.Parameters.AddWithValue("@PSM_DB", _DTB)
            cm.Parameters.AddWithValue("@SchoolID", criteria.SchoolID)
            Using dr As New SafeDataReader(cm.ExecuteReader)
                FetchObject(dr)
                ValidationRules.CheckRules()
            End Using
        End Using
    End Sub


    ''' <summary>
    ''' Only the first result row is read; an empty result raises an exception built from the
    ''' NOSUCHITEM resource text.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As SafeDataReader)
        ' Fetch object
        If dr.Read Then
            _schoolID = dr.GetString("SchoolID").Trim
            _descriptn = dr.GetString("Descriptn").Trim
            _address = dr.GetString("Address").Trim
            _lookup = dr.GetString("LOOKUP").Trim
            _psmData = dr.GetString("PSM_DATA").Trim
        Else
            Throw New Exception(String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("SC"), String.Empty))
        End If
    End Sub

    Private Sub FetchChildren(ByVal dr As SafeDataReader)
        ' Fetch child PDXL
    End Sub


    ''' <summary>
    ''' Insert and update both call psm_RFMSC_InsertUpdate with the parameters from
    ''' AddInsertParameters, so the two paths send the same request.
    ''' </summary>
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
            cm.CommandText = "psm_RFMSC_InsertUpdate"
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub AddInsertParameters(ByVal cm As SqlCommand)
        cm.Parameters.AddWithValue("@PSM_DB", _DTB)
        cm.Parameters.AddWithValue("@PSM_TB", "SCH")
        cm.Parameters.AddWithValue("@LOOKUP", _lookup)
        ' @UPDATED is stamped with today's date on every write, and @PSM_TB is the fixed table tag
        ' "SCH", the same value myName returns.
        cm.Parameters.AddWithValue("@UPDATED", New velvatix.Helper.SmartDate(Today).DBValue)
        cm.Parameters.AddWithValue("@KEY_FIELDS", _schoolID)
        ' Description and address go into the packed data string under their schema names rather
        ' than as separate parameters.
        TableSchema.SetSubData(RES_SchemaSC, "_descriptn", _descriptn, _psmData)
        TableSchema.SetSubData(RES_SchemaSC, "_address", _address, _psmData)
        cm.Parameters.AddWithValue("@PSM_DATA", _psmData)

    End Sub


    Protected Overrides Sub DataPortal_Update()
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ' A clean object skips the write even when the portal calls update.
            If Me.IsDirty Then
                ExecuteUpdate(cn)
            End If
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

    Private Sub UpdateChildren(ByVal cn As SqlConnection)
        '' Update child objects
    End Sub


    ''' <summary>
    ''' Deleting a loaded object reuses the criteria path with its current school ID.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()
        DataPortal_Delete(New Criteria(_schoolID))
    End Sub

    Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)
        ' This will obviously require additional validation before executing.
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteDelete(cn, criteria)
        End Using
    End Sub

    Private Overloads Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        ' Delete in one batch
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "psm_SC_Delete"
            cm.Parameters.AddWithValue("@PSM_DB", _DTB)
            cm.Parameters.AddWithValue("@SchoolID", criteria.SchoolID)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' On the server the cache is cleared after each portal call; Save clears it again on the
    ''' caller's side.
    ''' </summary>
    Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As DataPortalEventArgs)
        If ApplicationContext.ExecutionLocation = ApplicationContext.ExecutionLocations.Server Then
            SCInfoList.InvalidateCache()
        End If
    End Sub


#End Region


#Region " Exists Functions "

    ''' <summary>
    ''' Checks the cached SCInfoList rather than the database, so a record added elsewhere since the
    ''' last load is not seen.
    ''' </summary>
    Public Shared Overloads Function Exists(ByVal schoolID As String) As Boolean
        ' value of the primary key(s)
        Dim K1 = schoolID
        Dim A As SCInfo = Nothing
        Return SCInfoList.ContainsCode(K1, A)

    End Function

    ''' <summary>
    ''' Asks the database directly through ExistsCommand, bypassing the cached list.
    ''' </summary>
    Private Shared Function KeyDuplicated(ByVal schoolID As String) As Boolean
        Dim result As ExistsCommand = DataPortal.Execute(Of ExistsCommand)( _
        New ExistsCommand(schoolID))
        Return result.Exists

    End Function

    <Serializable()> _
    Private Class ExistsCommand
        Inherits CommandBase

        ''' <summary>
        ''' The entity code is taken when the command is built on the caller's side and is carried
        ''' to where the command executes.
        ''' </summary>
        Private _DTB As String = String.Empty
        Public SchoolID As String
        Private mExists As Boolean

        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property

        Public Sub New(ByVal schoolID As String)
            _DTB = Context.velvatixContext.CurrentBECode
            Me.SchoolID = schoolID
        End Sub

        Protected Overrides Sub DataPortal_Execute()
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                Using cm As SqlCommand = cn.CreateCommand
                    cm.CommandType = CommandType.StoredProcedure
                    cm.CommandText = "psm_SC_Exists"
                    cm.Parameters.AddWithValue("@PSM_DB", _DTB)
                    cm.Parameters.AddWithValue("@SchoolID", SchoolID)
                    ' The procedure's scalar is read as a row count, and any value above zero
                    ' means the school exists.
                    Dim count As Integer = CInt(cm.ExecuteScalar)
                    mExists = count > 0
                End Using
            End Using
        End Sub
    End Class

#End Region

#End Region

#Region " IGenPartObject "

    Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    Public Function GetPartBO(ByVal id As String) As Object Implements IGenPartObject.getBO
        Return SC.GetSC(id)
    End Function

    Public Function myCommands() As String() Implements IGenPartObject.myCommands
        Return velvatix.Helper.Action.StandardReferenceCommands
    End Function

    Public Function myFullName() As String Implements IGenPartObject.myFullName
        Return Me.GetType.ToString
    End Function

    Public Function myName() As String Implements IGenPartObject.myName
        ' Same table tag as the @PSM_TB value written on save.
        Return "SCH"
    End Function

    Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
        Return SCInfoList.GetSCInfoList
    End Function

#End Region

End Class
