Imports velvatix
Imports velvatix.Helper
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Csla
Imports Csla.Data
Imports Csla.Validation
Imports System.Text.RegularExpressions

Namespace PB

''' <summary>
''' Editable record whose identity is its item code and record number. ToString and GetIdValue give
''' "item:record", and the cached list and Exists match on that form.
''' </summary>
<Serializable()> _
Public Class ID
    Inherits BusinessBase(Of ID)
    Implements IGenPartObject

#Region "Constants and fields"

    Const _SUNTB As String = "ITD"

    Dim _DTB As String = String.Empty

    Public Const RES_SchemaID As String = "SCHEMAID"

#End Region

#Region "Properties and Methods"

    'ItemCode
    Private _itemCode As String = String.Empty
    <DataObjectField(True, False)> _
    Public ReadOnly Property ItemCode() As String
        Get
            CanReadProperty("ItemCode", True)
            Return _itemCode
        End Get
    End Property
    'AddressCode
    Private _addressCode As String = String.Empty
    <DataObjectField(True, False)> _
    Public ReadOnly Property AddressCode() As String
        Get
            CanReadProperty("AddressCode", True)
            Return _addressCode
        End Get
    End Property
    'AnalCat
    Private _analCat As String = String.Empty
    <DataObjectField(True, False)> _
    Public ReadOnly Property AnalCat() As String
        Get
            CanReadProperty("AnalCat", True)
            Return _analCat
        End Get
    End Property
    'AnalCode
    Private _analCode As String = String.Empty
    <DataObjectField(True, False)> _
    Public ReadOnly Property AnalCode() As String
        Get
            CanReadProperty("AnalCode", True)
            Return _analCode
        End Get
    End Property
    'RecordNumber
    Private _recordNumber As String = String.Empty
    <DataObjectField(True, False)> _
    Public ReadOnly Property RecordNumber() As String
        Get
            CanReadProperty("RecordNumber", True)
            Return _recordNumber
        End Get
    End Property
    'LookUp
    Private _lookup As String = String.Empty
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

    'Descripton
    Private _descriptn As String = String.Empty
    Public Property Descriptn() As String
        Get
            CanReadProperty("Descriptn", True)
            Return _descriptn
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Descriptn", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _descriptn.Equals(Value) Then
                _descriptn = Value
                PropertyHasChanged("Descriptn")
            End If
        End Set
    End Property
    'AdditionalCodes
    Private _additionalCode As String = String.Empty
    Public Property AdditionalCode() As String
        Get
            CanReadProperty("AdditionalCode", True)
            Return _additionalCode
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("AdditionalCode", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _additionalCode.Equals(Value) Then
                _additionalCode = Value
                PropertyHasChanged("AdditionalCode")
            End If
        End Set
    End Property


    ''' <Summary>
    ''' Unique Identifier of the object.
    ''' </Summary>
    Protected Overrides Function GetIdValue() As Object

        ' Example: item "ABC" and record "2" give "ABC:2". Address code and the analysis fields
        ' are not part of the id.
        Return String.Format("{0}:{1}", _itemCode, _recordNumber)

    End Function

    ''' <summary>
    '''  Adds common rules for CheckRules to use.
    ''' </summary>
    Private Sub AddSharedCommonRules()
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "ItemCode")
        ' Address code and analysis category must each pass the named list's ContainsCode rule.
        ValidationRules.AddRule(AddressOf CLInfoList.ContainsCode, "AddressCode")
        ValidationRules.AddRule(AddressOf LA.NDInfoList.ContainsCode, "AnalCat")
        ' The pattern is anchored, so a value passes only if it is a single digit from 1 to 4. "2"
        ' passes; "21", "5" and "" fail.
        ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs("RecordNumber", "^[1234]$"))
        ValidationRules.AddRule(AddressOf CommonRules.StringMaxLength, New CommonRules.MaxLengthRuleArgs("Descriptn", 180))
        ValidationRules.AddRule(AddressOf CommonRules.StringMaxLength, New CommonRules.MaxLengthRuleArgs("AdditionalCode", 15))
    End Sub

    ''' <Summary>
    ''' Override to Add Business rules
    ''' </Summary> 
    Protected Overrides Sub AddBusinessRules()
        ' Shared rules are added before the base class rules.
        AddSharedCommonRules()

        MyBase.AddBusinessRules()
    End Sub


    ''' <Summary>
    ''' Override in derived classes to add object authorization rules.
    ''' </Summary>
    Protected Overrides Sub AddAuthorizationRules()
    End Sub

    ''' <Summary>
    ''' Shared method  to see whether user is allowed to get any of the object
    ''' </Summary>
    Public Shared Function CanGetObject() As Boolean

        ' The permission key is the full type name. The Can* methods below append ".CREATE",
        ' ".AMEND" or ".DELETE".
        Return velvatix.Security.Permission.isPermited(GetType(ID).ToString())

    End Function

    ''' <Summary>
    ''' Shared method to see whether user is allowed to Add any object
    ''' </Summary>
    Public Shared Function CanAddObject() As Boolean

        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(ID).ToString(), "Create".ToUpper()))

    End Function

    ''' <Summary>
    ''' Method to see whether user is allowed to edit any object
    ''' </Summary>  
    Public Shared Function CanEditObject() As Boolean

        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(ID).ToString(), "Amend".ToUpper()))

    End Function

    ''' <Summary>
    ''' Shared method to see whether user is allowed to Delete any of the object
    ''' </Summary>
    Public Shared Function CanDeleteObject() As Boolean

        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(ID).ToString(), "Delete".ToUpper()))

    End Function

#End Region

#Region "Factory Methods"

    ''' <summary>
    ''' Private, so instances come only from the factory methods or the data portal.
    ''' </summary>
    Private Sub New()

        'Default Database connection
        _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
    End Sub

    ''' <summary>
    ''' Factory method. Returns a blank ID.
    ''' </summary>
    Public Shared Function BlankID() As Object
        ' Bypasses the data portal, so no rules have been checked on the result.
        Return New ID()
    End Function
    ''' <summary>
    ''' Factory method. Creates a new ID.
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function NewID(ByVal itemCode As String, ByVal recordNumber As String) As ID
        ' Runs DataPortal_Create locally; nothing is read from the database.
        Return DataPortal.Create(Of ID)(New Criteria(itemCode, recordNumber))

    End Function
    Public Shared Function NewBO(ByVal ID As String) As ID

        ' Splits "item:record" at the first colon. "ABC:2" gives "ABC" and "2", "ABC" gives an
        ' empty record number, and "A:B:C" gives "A" and "B". A pair round-trips only when the
        ' item code holds no colon.
        Dim keyItemCode As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString()
        Dim keyRecordNumber As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString()

        Return NewID(keyItemCode, keyRecordNumber)
    End Function


    ''' <summary>
    ''' Factory method. Gets a ID by ID.
    ''' </summary>
    Public Shared Function GetID(ByVal itemCode As String, ByVal recordNumber As String) As ID
        Return DataPortal.Fetch(Of ID)(New Criteria(itemCode, recordNumber))

    End Function
    Public Shared Function GetBO(ByVal ID As String) As ID

        ' Same split as NewBO.
        Dim keyItemCode As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString()
        Dim keyRecordNumber As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString()

        Return GetID(keyItemCode, keyRecordNumber)
    End Function


    ''' <summary>
    ''' Factory method. Deletes the instance of ID.
    ''' </summary>
    ''' <param name="itemCode">The  ItemCode.</param>
    ''' <param name="recordNumber">The  RecordNumber.</param>
    Public Shared Sub DeleteID(ByVal itemCode As String, ByVal recordNumber As String)
        ' Deletes by item code and record number through DataPortal_Delete.
        DataPortal.Delete(New Criteria(itemCode, recordNumber))

    End Sub
#End Region

#Region "Saving"


    ''' <Summary>
    ''' Save changes to the database. 
    ''' </Summary>
    ''' <remarks>The cached list is invalidated so that it is regenerated
    ''' with a fresh version on next call.</remarks>
    Public Overrides Function Save() As ID

        ' Checked before validity, so an unchanged object reports NOTDIRTY even when it also
        ' breaks rules.
        If Not IsDirty Then _
       Throw New Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))

        If Not IsSavable Then
            Throw New Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), (SatResourceProxy.ResStr("ID"))))
        End If
        ' Commits any open edit level so the saved state is the one that was validated.
        Me.ApplyEdit()

        ' Cleared before saving so the next lookup refetches. If the save fails, the cost is only
        ' a reload.
        IDInfoList.InvalidateCache()
        Return MyBase.Save

    End Function

#End Region

#Region "Clone"

    Public Function CloneID(ByVal itemCode As String, ByVal recordNumber As String) As ID

        ' The copy starts with the source's values and state; its key fields are then replaced.
        Dim copy As ID = MyBase.Clone()

        'New BO has a new unique identifier
        copy._itemCode = itemCode
        copy._addressCode = AddressCode
        copy._analCat = AnalCat
        copy._analCode = AnalCode
        copy._recordNumber = recordNumber
        ' Marked new so that Save inserts rather than updates.
        copy.MarkNew()
        ' Rules run again because the keys changed, and the copied broken-rule state belongs to
        ' the source.
        copy.ValidationRules.CheckRules()

        Return copy
    End Function
#End Region

#Region "Data Access"

    ''' <summary>
    ''' Used by DataPortalCreate method to load defaults.
    ''' </summary>
    <RunLocal()> _
    Private Sub DataPortal_Create(ByVal criteria As Criteria)

        ''Assign values from criteria to bo values
        _itemCode = criteria.ItemCode
        _addressCode = criteria.AddressCode
        _analCat = criteria.AnalCat
        _analCode = criteria.AnalCode
        _recordNumber = criteria.RecordNumber

        ' Flags broken rules immediately, for example an empty item code, so IsValid is false
        ' before any edit.
        Me.ValidationRules.CheckRules()
    End Sub

    ''' <summary>
    ''' Used by Fetch method to load a ID.
    ''' </summary>
    ''' <param name="criteria">Contains the key values passed to the criteria object</param>   
    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)

        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
    End Sub

    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)

        Using cm As SqlCommand = cn.CreateCommand
            'Attributes/colunms
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_ID_Select"

            ' Uses the entity captured by this object, not the current context.
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            cm.Parameters.AddWithValue("@ITEM_CODE", criteria.ItemCode)
            cm.Parameters.AddWithValue("@ADDRESS_CODE", criteria.AddressCode)
            cm.Parameters.AddWithValue("@ANAL_CAT", criteria.AnalCat)
            cm.Parameters.AddWithValue("@ANAL_CODE", criteria.AnalCode)
            cm.Parameters.AddWithValue("@RECORD_NUMBER", criteria.RecordNumber)

            Using dr As New SafeDataReader(cm.ExecuteReader)
                'Attributes/colunms
                FetchObject(dr)
                ' Rules are checked after loading, so a stored record that breaks them shows as
                ' invalid.
                Me.ValidationRules.CheckRules()

                FetchChildren(dr)
            End Using
        End Using

    End Sub

    Private Sub FetchObject(ByVal dr As SafeDataReader)

        ' Only the first row returned by the procedure is read.
        dr.Read()
        ' Trimmed, so the fields and the "item:record" id carry no surrounding spaces.
        _itemCode = dr.GetString("ITEM_CODE").Trim
        _addressCode = dr.GetString("ADDRESS_CODE").Trim
        _analCat = dr.GetString("ANAL_CAT").Trim
        _analCode = dr.GetString("ANAL_CODE").Trim
        _recordNumber = dr.GetString("RECORD_NUMBER").Trim
        _lookup = dr.GetString("LOOKUP").Trim
        _descriptn = dr.GetString("DESCRIPTN").Trim
        _additionalCode = dr.GetString("ADDITIONAL_CODE").Trim


    End Sub

    Private Sub FetchChildren(ByVal dr As SafeDataReader)

    End Sub


    ''' <summary>
    ''' Used by DataPortal_Insert method to insert a new ID in the database.
    ''' </summary>
    Protected Overrides Sub DataPortal_Insert()

        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteInsert(cn)
        End Using
    End Sub

    Private Sub ExecuteInsert(ByVal cn As SqlConnection)

        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            ' Insert and update share one procedure and one parameter set.
            cm.CommandText = "velvatix_SSRFMSC_InsertUpdate"

            AddInsertParameters(cm)

            cm.ExecuteNonQuery()

        End Using
    End Sub

    ''' <Summary>
    ''' Private subroutine to add parameters to Insert Update Command Object.
    ''' </Summary>
    ''' <param name="cm">The command object to Add parameters to.</param>             
    Private Sub AddInsertParameters(ByVal cm As SqlCommand)

        cm.Parameters.AddWithValue("@SUN_DB", _DTB)
        cm.Parameters.AddWithValue("@SUN_TB", _SUNTB)
        'Explicit Properties passed as Parameters
        cm.Parameters.AddWithValue("@LOOKUP", _lookup)
        ' Stamped with today's date on every insert and update.
        cm.Parameters.AddWithValue("@UPDATED", New velvatix.Helper.SmartDate(Today).Text)

        'Key Fields
        Dim KeyFields As String = String.Empty
        ' Key values are packed into one @KEY_FIELDS string through the schema. Non-key data goes
        ' into @SUN_DATA below, and Lookup is sent on its own.
        TableSchema.SetSubData(RES_SchemaID, "_itemCode", _itemCode, KeyFields)
        TableSchema.SetSubData(RES_SchemaID, "_addressCode", _addressCode, KeyFields)
        TableSchema.SetSubData(RES_SchemaID, "_analCat", _analCat, KeyFields)
        TableSchema.SetSubData(RES_SchemaID, "_analCode", _analCode, KeyFields)
        TableSchema.SetSubData(RES_SchemaID, "_recordNumber", _recordNumber, KeyFields)

        cm.Parameters.AddWithValue("@KEY_FIELDS", KeyFields)

        Dim SunData As String = String.Empty
        TableSchema.SetSubData(RES_SchemaID, "_descriptn", _descriptn, SunData)
        TableSchema.SetSubData(RES_SchemaID, "_additionalCode", _additionalCode, SunData)

        cm.Parameters.AddWithValue("@SUN_DATA", SunData)

    End Sub

    ''' <summary>
    ''' Used by DataPortal_Update method to update changes of a ID
    ''' in the database.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()

        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ' Save already rejects a clean object, so this guard matters only for calls that reach
            ' the data portal directly.
            If Me.IsDirty Then
                ExecuteUpdate(cn)

            End If
        End Using
    End Sub

    Private Sub ExecuteUpdate(ByVal cn As SqlConnection)

        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_SSRFMSC_InsertUpdate"

            AddInsertParameters(cm)

            cm.ExecuteNonQuery()

        End Using
    End Sub

    ''' <summary>
    ''' Deletes the current object.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()


        ' Only item code and record number are taken from the object.
        DataPortal_Delete(New Criteria(_itemCode, _recordNumber))

    End Sub

    ''' <summary>
    ''' Used by DataPortal_DeleteSelf and DeleteID methods to remove the designated ID
    ''' from the database.
    ''' </summary>
    Private Sub DataPortal_Delete(ByVal criteria As Criteria)

        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteDelete(cn, criteria)
        End Using
    End Sub

    Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)

        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_ID_Delete"

            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            cm.Parameters.AddWithValue("@ITEM_CODE", criteria.ItemCode)
            cm.Parameters.AddWithValue("@ADDRESS_CODE", criteria.AddressCode)
            cm.Parameters.AddWithValue("@ANAL_CAT", criteria.AnalCat)
            cm.Parameters.AddWithValue("@ANAL_CODE", criteria.AnalCode)
            cm.Parameters.AddWithValue("@RECORD_NUMBER", criteria.RecordNumber)

            cm.ExecuteNonQuery()

        End Using
    End Sub


#End Region

#Region "Exists"
    Public Shared Function Exists(ByVal ID As String) As Boolean
        Dim code As String = ID
        ' Answers from the cached list. Records saved through this class show at once, but changes
        ' made elsewhere are missed until the cache is cleared or the entity changes.
        Return IDInfoList.ContainsID(code)
    End Function



    Public Shared Function Exists(ByVal itemCode As String, ByVal recordNumber As String) As Boolean

        ' Builds the same "item:record" form as GetIdValue.
        Dim Lookupcode As String = String.Format("{0}:{1}", itemCode, recordNumber)
        Return Exists(Lookupcode)


    End Function
#End Region

#Region "Generic Helpers"

    ''' <summary>
    ''' Provides standard command according to the standard shortcut
    ''' </summary>
    ''' <param name="shortcut"> The command shortcut</param>
    ''' <returns>Tthe command string </returns>
    ''' <remarks></remarks>
    Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    ''' <summary>
    '''   retrieves the business object from the list
    ''' </summary>
    ''' <param name="id">unique identifier of the object</param>
    ''' <returns>The business object</returns>
    ''' <remarks></remarks>
    Public Function IGenPartObject_getBO(ByVal id As String) As Object Implements IGenPartObject.getBO
        ' Parses the id with GetBO, so "item:record" is expected.
        Return GetBO(id)
    End Function

    ''' <summary>
    '''  standard list of commands available in the menu
    ''' </summary>
    ''' <returns>array of commands</returns>
    ''' <remarks></remarks>
    Public Function myCommands() As String() Implements IGenPartObject.myCommands
        Return velvatix.Helper.Action.StandardReferenceCommands
    End Function

    ''' <summary>
    '''   object full name with namespace
    ''' </summary>
    ''' <returns>The full object name and namespace</returns>
    ''' <remarks></remarks>
    Public Function myFullName() As String Implements IGenPartObject.myFullName
        Return Me.GetType.ToString()
    End Function

    ''' <summary>
    '''   object name
    ''' </summary>
    ''' <returns>The object name</returns>
    ''' <remarks></remarks>
    Public Function myName() As String Implements IGenPartObject.myName
        Return "ID"
    End Function

    ''' <summary>
    '''   retrieves list of the all the objects
    ''' </summary>
    ''' <returns>returns list of objects</returns>
    ''' <remarks></remarks>
    Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
        ' Returns the shared cached list, not a copy.
        Return IDInfoList.GetIDInfoList
    End Function


#End Region

#Region "Criterion"

    ''' <summary>
    ''' Carries the keys to the data portal. It is serializable because it may cross to an
    ''' application server.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria

        '''' <summary>
        '''' The primary key values
        '''' </summary>

        Public ItemCode As String = String.Empty
        Public AddressCode As String = String.Empty
        Public AnalCat As String = String.Empty
        Public AnalCode As String = String.Empty
        Public RecordNumber As String = String.Empty

        ''' <summary>
        ''' Creates the criteria from the key values.
        ''' </summary>
        ''' <param name="itemCodeValue">The item code value.</param>
        ''' <param name="recordNumberValue">The record number value.</param>
        Public Sub New(ByVal itemCodeValue As String,
                       ByVal recordNumberValue As String)

            'Class to deliver search parameters
            ItemCode = itemCodeValue
            AddressCode = AddressCode
            AnalCat = AnalCat
            AnalCode = AnalCode
            RecordNumber = recordNumberValue
        End Sub
    End Class


#End Region

End Class
End Namespace
