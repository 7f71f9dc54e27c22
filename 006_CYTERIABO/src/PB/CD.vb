' Provides an editable, data-portal-backed record identified by a code and scoped to the business
' entity code current when the object is constructed. Fetch and delete call CD-specific stored
' procedures, while insert and update both call one shared insert/update procedure. That shared
' procedure takes the lookup value and key as separate parameters and the other text fields packed
' into one data string through TableSchema. The string properties turn Nothing into an empty
' string and raise change notification only when the value really differs. Validation rules come
' from the table schema registered under RES_SchemaCD. Create, get, amend and delete permissions
' are checked against keys built from the full type name.
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports velvatix.Security
Imports QuickDBO.Core
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports Csla

Namespace PB
    ''' <summary>
    ''' CSLA's DataPortal reaches the private DataPortal_ methods below by reflection, passing the
    ''' nested Criteria for create, fetch and delete.
    ''' </summary>
    <Serializable()> Public Class CD
        Inherits Csla.BusinessBase(Of CD)
        Implements IGenPartObject

#Region " Business Methods "
        ''' <summary>
        ''' The same schema key drives both the validation rules and the packing of fields into the
        ''' data string on save, so field names in that schema must match the property and field
        ''' names used here.
        ''' </summary>
        Public Const RES_SchemaCD As String = "SCHEMACD"
        Private Const STR_PCD As String = "PCD"

#Region " Data Member for Columns "

        'Store SUN_DB Code
        Private _DTB As String = String.Empty

        ''' <summary>
        ''' The record key, exposed read-only through CalCode; it is set only from Criteria in
        ''' create and fetch, or by CloneCD.
        ''' </summary>
        Private _calCode As String = String.Empty
        Private _lookUp As String = String.Empty
        Private _descriptn As String = String.Empty
        Private _shortDescriptn As String = String.Empty
        Private _constValue As String = String.Empty
        Private _lookupTable As String = String.Empty
        Private _formular As String = String.Empty
        Private _updated As New SmartDate()
        ''' <summary>
        ''' The raw packed string read from the SUN_DATA column; whatever it holds after the
        ''' SetSubData calls in AddInsertParameters is what is written back.
        ''' </summary>
        Private _Data As String = String.Empty

#End Region

        ''' <summary>
        ''' DataObjectField(True, False) marks CalCode as the primary key and not an identity column
        ''' for data-binding tools.
        ''' </summary>
        <DataObjectField(True, False)> _
        Public ReadOnly Property CalCode() As String
            Get
                CanReadProperty("CalCode", True)
                Return _calCode
            End Get
        End Property

        Public Property LookUp() As String
            Get
                CanReadProperty("LookUp", True)
                Return _lookUp
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("LookUp", True)

                ' Nothing is turned into an empty string so that the Equals call below never runs
                ' on a null. PropertyHasChanged runs only on a real change, so assigning the same
                ' value leaves IsDirty and the broken-rules list as they were.
                If Value Is Nothing Then Value = String.Empty
                ' Equals is ordinal and case-sensitive, so changing only the letter case still
                ' counts as a change.
                If Not _lookUp.Equals(Value) Then
                    _lookUp = Value
                    PropertyHasChanged("LookUp")
                End If
            End Set
        End Property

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

        Public Property ShortDescriptn() As String
            Get
                CanReadProperty("ShortDescriptn", True)
                Return _shortDescriptn
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("ShortDescriptn", True)

                If Value Is Nothing Then Value = String.Empty
                If Not _shortDescriptn.Equals(Value) Then
                    _shortDescriptn = Value
                    PropertyHasChanged("ShortDescriptn")
                End If
            End Set
        End Property

        Public Property ConstValue() As String
            Get
                CanReadProperty("ConstValue", True)
                Return _constValue
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("ConstValue", True)

                If Value Is Nothing Then Value = String.Empty
                If Not _constValue.Equals(Value) Then
                    _constValue = Value
                    PropertyHasChanged("ConstValue")
                End If
            End Set
        End Property

        Public Property LookupTable() As String
            Get
                CanReadProperty("LookupTable", True)
                Return _lookupTable
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("LookupTable", True)

                If Value Is Nothing Then Value = String.Empty
                If Not _lookupTable.Equals(Value) Then
                    _lookupTable = Value
                    PropertyHasChanged("LookupTable")
                End If
            End Set
        End Property

        Public Property Formular() As String
            Get
                CanReadProperty("Formular", True)
                Return _formular
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("Formular", True)

                If Value Is Nothing Then Value = String.Empty
                If Not _formular.Equals(Value) Then
                    _formular = Value
                    PropertyHasChanged("Formular")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Only the text of the stored date is exposed; saving never sends this value, because
        ''' AddInsertParameters always sends today's date.
        ''' </summary>
        Public ReadOnly Property Updated() As String
            Get
                CanReadProperty("Updated", True)
                Return _updated.Text
            End Get
        End Property

        ''' <summary>
        ''' CSLA uses this value for object identity and equality, so two instances with the same
        ''' code compare as equal.
        ''' </summary>
        Protected Overrides Function GetIdValue() As Object
            Return _calCode
        End Function

        ''' <summary>
        ''' For each field in the schema, a Required value of "Y" (in any case, because of ToUpper)
        ''' adds a StringRequired rule, and a non-empty RegexPattern adds a RegExMatch rule. Both
        ''' rules target the field's FieldName, so it must name a property of this class for CSLA to
        ''' read it.
        ''' </summary>
        Private Sub AddSharedCommonRules()

            For Each f As Field In TableSchema.GetTableSchema(RES_SchemaCD)
                If f.Required.ToUpper = "Y" Then
                    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, f.FieldName)
                End If
                If Not String.IsNullOrEmpty(f.RegexPattern) Then
                    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, _
                                            New Csla.Validation.CommonRules.RegExRuleArgs(f.FieldName, f.RegexPattern))
                End If
            Next
        End Sub

        ''' <summary>
        ''' Schema rules are registered before the base rules; CSLA calls this once per type, so
        ''' changes to the schema after that do not reach existing rule sets.
        ''' </summary>
        Protected Overrides Sub AddBusinessRules()
            AddSharedCommonRules()
            MyBase.AddBusinessRules()

        End Sub

        ''' <summary>
        ''' No per-property roles are added here, so this class places no role limits on the
        ''' CanReadProperty and CanWriteProperty checks in the properties.
        ''' </summary>
        Protected Overrides Sub AddAuthorizationRules()
        End Sub

        Public Shared Function CanGetObject() As Boolean
            ' The read permission uses the bare full type name; the other three append ".CREATE",
            ' ".AMEND" or ".DELETE" to it.
            Return Permission.isPermited(GetType(CD).ToString())
        End Function

        Public Shared Function CanAddObject() As Boolean
            Return Permission.isPermited(String.Format("{0}.{1}", GetType(CD).ToString(), "Create".ToUpper()))
        End Function

        Public Shared Function CanEditObject() As Boolean
            Return Permission.isPermited(String.Format("{0}.{1}", GetType(CD).ToString(), "Amend".ToUpper()))
        End Function

        Public Shared Function CanDeleteObject() As Boolean
            Return Permission.isPermited(String.Format("{0}.{1}", GetType(CD).ToString(), "Delete".ToUpper()))
        End Function

#End Region

#Region " Factory Methods "

        ''' <summary>
        ''' The constructor is private, so instances come only from the factories, Clone or the data
        ''' portal. The entity code is captured here, which ties fetch, save and delete to the
        ''' entity current at construction even if the context changes later.
        ''' </summary>
        Private Sub New()
            'Get SUN_DB Code
            _DTB = velvatixContext.CurrentBECode
        End Sub

        ''' <summary>
        ''' Returns an instance built directly, without the data portal: the code is empty and no
        ''' rules have been checked.
        ''' </summary>
        Public Shared Function BlankCD() As Object
            Return New CD()

        End Function

        Public Shared Function NewCD(ByVal calCode As String) As CD
            ' Runs DataPortal_Create, which stores the code and checks rules; nothing is read from
            ' the database.
            Return DataPortal.Create(Of CD)(New Criteria(calCode))
        End Function

        Public Shared Function NewBO(ByVal ID As String) As CD
            Return NewCD(ID)
        End Function

        Public Shared Function GetCD(ByVal calCode As String) As CD

            ' Runs DataPortal_Fetch; a code with no matching row ends in the DataException thrown
            ' by FetchObject.
            Return DataPortal.Fetch(Of CD)(New Criteria(calCode))
        End Function

        Public Shared Function GetBO(ByVal ID As String) As CD
            Return GetCD(ID)
        End Function

        Public Shared Sub DeleteCD(ByVal calCode As String)
            ' The data portal creates its own instance to run DataPortal_Delete, so the entity
            ' code comes from that instance's constructor.
            DataPortal.Delete(New Criteria(calCode))
        End Sub

        ''' <summary>
        ''' Save business object to SQL Server. If the object is new, a new record will be created, or else update existing record.
        ''' </summary>
        ''' <returns>Saved CD</returns>
        ''' <remarks></remarks>
        Public Overrides Function Save() As CD
            ' Both guards throw before the data portal is reached. The first fires when nothing
            ' has changed; the second fires when rules are broken or the object is otherwise not
            ' savable, with the "CD" resource text inserted into the INVALID message.
            If Not IsDirty Then Throw New Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
            If Not IsSavable Then Throw New Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"),
                                                                                         SatResourceProxy.ResStr("CD")))

            ' CSLA routes to DataPortal_Insert when IsNew and to DataPortal_Update otherwise, and
            ' returns a new instance, so callers must keep the returned object.
            Return MyBase.Save
        End Function

        ''' <summary>
        ''' Get a CD object of the same data with a new ID.
        ''' </summary>
        ''' <param name="calCode">new ID</param>
        ''' <returns>GenPart Business Object</returns>
        ''' <remarks></remarks>
        Public Function CloneCD(ByVal calCode As String) As CD
            ' CSLA's Clone is a serialized deep copy, so the clone also carries _DTB and _Data
            ' from this object.
            Dim cln As CD = MyBase.Clone

            cln._calCode = calCode

            ' Marking the clone new makes its Save go to DataPortal_Insert under the new code
            ' rather than updating the source record.
            cln.MarkNew()

            ' Rules are rechecked because the key has changed and the copied broken-rules state no
            ' longer matches it.
            cln.ValidationRules.CheckRules()
            Return cln
        End Function

        ''' <summary>
        ''' RunLocal keeps creation on the client, since nothing here touches the database.
        ''' </summary>
        <RunLocal()> _
        Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
            _calCode = criteria.CalCode
            ValidationRules.CheckRules()
        End Sub

        Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ExecuteFetch(cn, criteria)
            End Using
        End Sub

        Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_CD_Select"

                ' The select is filtered by both the entity code and the record code, so the same
                ' code under another entity is not found.
                cm.Parameters.AddWithValue("@SUN_DB", _DTB)
                cm.Parameters.AddWithValue("@Cal_Code", criteria.CalCode)
                Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader)
                    FetchObject(dr)
                    ValidationRules.CheckRules()
                End Using
            End Using
        End Sub

        Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)
            ' value of properties
            If Not dr.Read() Then Throw New DataException(String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("CD"), String.Empty))
            _calCode = dr.GetString("Cal_Code").TrimEnd
            _lookUp = dr.GetString("LookUp").TrimEnd
            _descriptn = dr.GetString("Descriptn").TrimEnd
            _shortDescriptn = dr.GetString("Short_Descriptn").TrimEnd
            _constValue = dr.GetString("Const_Value").TrimEnd
            _lookupTable = dr.GetString("Lookup_Table").TrimEnd
            _formular = dr.GetString("Formular").TrimEnd
            _updated.Text = dr.GetString("Updated")
            _Data = dr.GetString("SUN_DATA").TrimEnd


        End Sub

#End Region

#Region " Data Access "

        Protected Overrides Sub DataPortal_Insert()
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ExecuteInsert(cn)
            End Using
        End Sub

        ''' <summary>
        ''' Insert and update both call this shared stored procedure with the same parameters, so it
        ''' must decide for itself whether the key already exists.
        ''' </summary>
        Private Sub ExecuteInsert(ByVal cn As SqlConnection)
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_SSRFMSC_InsertUpdate"
                AddInsertParameters(cm)
                cm.ExecuteNonQuery()
            End Using
        End Sub

        Private Sub AddInsertParameters(ByVal cm As SqlCommand)
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            cm.Parameters.AddWithValue("@SUN_TB", STR_PCD)
            cm.Parameters.AddWithValue("@LOOKUP", _lookUp)
            ' The update stamp is always today's date, taken on the machine running the data
            ' access.
            cm.Parameters.AddWithValue("@UPDATED", New SmartDate(Today()).DBValue)
            cm.Parameters.AddWithValue("@KEY_FIELDS", _calCode)
            TableSchema.SetSubData(RES_SchemaCD, "_descriptn", _descriptn, _Data)
            TableSchema.SetSubData(RES_SchemaCD, "_shortDescriptn", _shortDescriptn, _Data)
            TableSchema.SetSubData(RES_SchemaCD, "_constValue", _constValue, _Data)
            TableSchema.SetSubData(RES_SchemaCD, "_lookupTable", _lookupTable, _Data)
            TableSchema.SetSubData(RES_SchemaCD, "_formular", _formular, _Data)
            cm.Parameters.AddWithValue("@SUN_DATA", _Data)

        End Sub

        Protected Overrides Sub DataPortal_Update()
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ' Save already rejects objects that are not dirty, so this check only matters when
                ' the data portal is called some other way.
                If IsDirty Then
                    ' only update if object has changed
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

        Protected Overrides Sub DataPortal_DeleteSelf()
            ' Deleting self reuses the criteria-based path with this object's own code and entity
            ' code.
            DataPortal_Delete(New Criteria(_calCode))
        End Sub

        Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ExecuteDelete(cn, criteria)
            End Using
        End Sub

        Private Overloads Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                ' Deleting uses a CD-specific procedure, while insert and update go through the
                ' shared SSRFMSC procedure.
                cm.CommandText = "velvatix_CD_Delete"

                cm.Parameters.AddWithValue("@SUN_DB", _DTB)
                cm.Parameters.AddWithValue("@Cal_Code", criteria.CalCode)

                cm.ExecuteNonQuery()
            End Using
        End Sub

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' The check runs against the read-only CDInfoList, and the matched item that ContainsCode
        ''' hands back is discarded.
        ''' </summary>
        Public Shared Function Exists(ByVal calCode As String) As Boolean
            Dim sh As String = calCode
            Dim tmp As CDInfo = Nothing
            Return CDInfoList.ContainsCode(sh, tmp)
        End Function

        ''' <summary>
        ''' The IGenPartObject members let code that only knows the interface load, name and list
        ''' this type without referring to CD directly.
        ''' </summary>
        Public Function CommandOf(ByVal shortcut As String) As String Implements velvatix.Helper.IGenPartObject.CommandOf
            Return Action.CommandOf(shortcut)
        End Function

        ''' <summary>
        ''' Returns the same result as GetCD, including the exception when the code does not exist.
        ''' </summary>
        Public Function IGenPartObject_getBO(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO
            Return GetCD(id)
        End Function


        Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands
            Return Action.StandardReferenceCommands
        End Function

        Public Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName
            Return Me.GetType.ToString
        End Function

        Public Function myName() As String Implements velvatix.Helper.IGenPartObject.myName
            ' A fixed short name, unlike myFullName, which returns the namespace-qualified type
            ' name.
            Return "CD"
        End Function

        Public Function myQueryList() As System.Collections.IList Implements velvatix.Helper.IGenPartObject.myQueryList
            Return (CDInfoList.GetCDInfoList)
        End Function

#End Region

        ''' <summary>
        ''' Criteria is serializable so it can cross the data portal to wherever DataPortal_ methods
        ''' run.
        ''' </summary>
        <Serializable()> _
        Private Class Criteria
            Public CalCode As String
            Public Sub New(ByVal code As String)
                CalCode = code
            End Sub
        End Class

    End Class

End Namespace
