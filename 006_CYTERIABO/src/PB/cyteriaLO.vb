#If SILVERLIGHT = False Then

Imports System.Security.Permissions
Imports System.Data
Imports System.Data.SqlClient
Imports Csla
Imports Csla.Data
Imports velvatix.Helper
Imports velvatix.Helper.StrUtilities
Imports CYTERIA.BO.PB
#End If

Namespace PB

    <Serializable()> _
    Public Class LO

#If SILVERLIGHT = False Then

        Inherits BusinessBase(Of LO)
#Else
    Inherits BusinessBase(Of LO)
#End If
        Implements IGenPartObject
        '--- Properties ---
#Region " Properties  "


        Public Const RES_SchemaLO As String = "SCHEMALO"
        Private Const STR_LOC As String = "LOC"

        Private _DTB As String = String.Empty


        Private _locationCode As String = String.Empty
        Private mUpdateTime As velvatix.Helper.SmartDate
        Private mDescriptn As String = String.Empty
        Private mSuppressstocktaking As String = String.Empty

        Private mData As String = String.Empty
        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property LocationCode() As String
            Get
                CanReadProperty("LocationCode", True)
                Return _locationCode
            End Get

        End Property
        Public ReadOnly Property Updated() As String
            Get
                CanReadProperty("Updated", True)
                Return mUpdateTime.Text
            End Get

        End Property

        Public Property Descriptn() As String
            Get
                CanReadProperty("Descriptn", True)
                Return mDescriptn
            End Get
            Set(ByVal value As String)
                CanWriteProperty("Descriptn", True)
                If value Is Nothing Then value = String.Empty
                If Not mDescriptn.Equals(value) Then
                    mDescriptn = value
                    PropertyHasChanged("Descriptn")
                End If

            End Set
        End Property

        Public Property Suppressstocktaking() As String
            Get
                CanReadProperty("Suppressstocktaking", True)
                Return mSuppressstocktaking
            End Get
            Set(ByVal value As String)
                CanWriteProperty("Suppressstocktaking", True)
                If value Is Nothing Then value = String.Empty
                If Not mSuppressstocktaking.Equals(value) Then
                    mSuppressstocktaking = value
                    PropertyHasChanged("Suppressstocktaking")
                End If

            End Set
        End Property


        ''' <summary>
        ''' CSLA uses this id for equality, so two LO objects with the same code compare equal.
        ''' </summary>
        Protected Overrides Function GetIdValue() As Object

            Return _locationCode

        End Function

#End Region

#Region "Validation Rules"
        Private Sub AddSharedCommonRules()
            ' Rules come from the schema resource, not from code. A schema FieldName must equal a
            ' property name here for its rule to apply. Required is matched case-insensitively
            ' against "Y".
            For Each schemaField As Field In TableSchema.GetTableSchema(LO.RES_SchemaLO)
                If schemaField.Required.ToUpper = "Y" Then
                    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, schemaField.FieldName)
                End If

                If Not String.IsNullOrEmpty(schemaField.RegexPattern) Then
                    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, _
                      New Csla.Validation.CommonRules.RegExRuleArgs(schemaField.FieldName, schemaField.RegexPattern))
                End If

            Next
        End Sub

        ''' <summary>
        ''' Override this method in your business class to
        ''' be notified when you need to set up business
        ''' rules.
        ''' </summary>
        Protected Overrides Sub AddBusinessRules()

            ' For Shared Rules
            AddSharedCommonRules()

            MyBase.AddBusinessRules()
        End Sub

#End Region

#Region "Authorization Rules"
        ''' <summary>
        ''' Add authorization rules.
        ''' </summary>
        Protected Overrides Sub AddAuthorizationRules()

        End Sub

        ''' <summary>
        ''' Return true if user is allowed to get a
        ''' LO object.
        ''' </summary>
        Public Shared Function CanGetObject() As Boolean

            Return velvatix.Security.Permission.isPermited(GetType(LO).ToString)
        End Function

        ''' <summary>
        ''' Return true if user is allowed to add a
        ''' LO object.
        ''' </summary>
        Public Shared Function CanAddObject() As Boolean

            ' The permission key is the type's full name plus an upper-case suffix, for example
            ' the full name followed by ".CREATE". The same pattern is used for AMEND and DELETE.
            ' CanGetObject uses the bare type name.
            Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(LO).ToString, "Create".ToUpper))
        End Function

        ''' <summary>
        ''' Return true if user is allowed to update a
        ''' LO object.
        ''' </summary>
        Public Shared Function CanEditObject() As Boolean

            Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(LO).ToString, "Amend".ToUpper))
        End Function

        ''' <summary>
        ''' Return true if user is allowed to delete a
        ''' LO object.
        ''' </summary>
        Public Shared Function CanDeleteObject() As Boolean

            Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(LO).ToString, "Delete".ToUpper))
        End Function

#End Region
#Region "Constructor"

        Private Sub New()

            ' The entity code is captured once, at construction. Every stored procedure call on
            ' this object sends it as @SUN_DB, so the object stays bound to the entity current
            ' when it was created.
            _DTB = Context.velvatixContext.CurrentBECode

            ' prevent direct creation
        End Sub
        ''' <summary>
        ''' This bypasses the DataPortal, so no criteria are applied and no validation rules are
        ''' checked.
        ''' </summary>
        Public Shared Function BlankLO() As [Object]

            Return New LO

        End Function

#End Region
#Region "Factory Methods"
        ''' <summary>
        ''' Factory method for creation
        ''' </summary>
        Public Shared Function NewLO(ByVal locationCode As String) As LO

            ' DataPortal_Create runs locally and does not touch the database. It only sets the
            ' code and checks the rules.
            Return DataPortal.Create(Of LO)(New Criteria(locationCode))
        End Function
        ''' <summary>
        ''' Factory method for creation
        ''' </summary>
        Public Shared Function NewBO(ByVal ID As String) As LO

            Return NewLO(ID)
        End Function
        ''' <summary>
        ''' Factory method for fetching
        ''' </summary>
        Public Shared Function GetLO(ByVal locationCode As String) As LO

            Return DataPortal.Fetch(Of LO)(New Criteria(locationCode))
        End Function
        Public Shared Function GetBO(ByVal ID As String) As LO

            Return GetLO(ID)
        End Function
        Public Shared Sub DeleteLO(ByVal locationCode As String)

            ' The permission is checked before the portal call. Without DELETE permission a
            ' SecurityException is thrown and nothing is deleted.
            If Not CanDeleteObject() Then _
              Throw New System.Security.SecurityException(String.Format(SatResourceProxy.ResStr("NODELETING"), SatResourceProxy.ResStr("LO")))
            DataPortal.Delete(New Criteria(locationCode))
        End Sub

        Public Overloads Overrides Function Save() As LO
            ' Saving an unchanged object throws instead of returning the same instance, so callers
            ' must check IsDirty first.
            If Not IsDirty Then Throw New Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
            If Not IsSavable Then Throw New Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("LO")))
            Return MyBase.Save()
        End Function

        Public Function CloneLO(ByVal locationCode As String) As LO
            ' Clone is a full copy, including the captured entity code and the packed mData
            ' string.
            Dim obj As LO = Clone()
            obj._locationCode = locationCode
            ' Marking the copy new makes Save run DataPortal_Insert for the new code instead of
            ' updating the source record.
            obj.MarkNew()
            ' Rules are rechecked because the key has changed and the copy's broken-rule state
            ' still belongs to the source.
            obj.ValidationRules.CheckRules()
            Return obj
        End Function
#End Region
#Region " DataAccess Partial section"

        '' <summary>
        '' Loads default values for the LO object properties.
        '' </summary>
        <RunLocal()> _
        Private Sub DataPortal_Create(ByVal criteria As Criteria)

            _locationCode = criteria.LocationCode
            ValidationRules.CheckRules()
        End Sub

#If Not SILVERLIGHT Then

        '' <summary>
        '' Loads a LO object from the database.
        '' </summary>
        Private Sub DataPortal_Fetch(ByVal criteria As Criteria)

            Using cn As New SqlConnection(Database.LanletecConnection)

                cn.Open()
                ExecuteFetch(cn, criteria)
            End Using
        End Sub

        Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)

            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_LO_Select"
                cm.Parameters.AddWithValue("@SUN_DB", _DTB)
                cm.Parameters.AddWithValue("@LOCATION_CODE", criteria.LocationCode)
                Using dr As New SafeDataReader(cm.ExecuteReader)
                    FetchObject(dr)
                    ' Rules are checked after loading, so broken rules reflect the stored values.
                    ' Only the first row of the result is read.
                    ValidationRules.CheckRules()
                    FetchChildren(dr)
                End Using
            End Using
        End Sub

        Private Sub FetchObject(ByVal dr As SafeDataReader)

            ' Load object
            With dr
                If Not dr.Read() Then Throw New Exception(String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("LO"), String.Empty))
                ' Values are trimmed, so the Equals checks in the setters do not flag a change
                ' just for trailing spaces.
                _locationCode = .GetString("LOCATION_CODE").Trim()
                mUpdateTime.Text = .GetString("UPDATED").Trim()
                mDescriptn = .GetString("DESCRIPTN").Trim()
                mSuppressstocktaking = .GetString("SUPPRESSSTOCKTAKING").Trim()
            End With
        End Sub
        Private Sub FetchChildren(ByVal dr As SafeDataReader)

        End Sub

        '' <summary>
        '' Inserts a new LO object in the database.
        '' </summary>
        Protected Overrides Sub DataPortal_Insert()

            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ExecuteInsert(cn)
            End Using
        End Sub

        Private Sub ExecuteInsert(ByVal cn As SqlConnection)

            Using cm As SqlCommand = cn.CreateCommand

                ' set stored procedure command
                cm.CommandType = CommandType.StoredProcedure
                ' Insert and update call the same procedure with identical parameters. @SUN_TB
                ' "LOC" selects the table and @LOOKUP carries the code.
                cm.CommandText = "velvatix_SSRFMSC_InsertUpdate"
                AddInsertParameters(cm)

                ' execute sp for insert command
                cm.ExecuteNonQuery()
            End Using
        End Sub


        Private Sub AddInsertParameters(ByVal cm As SqlCommand)

            ''.NET parameters for stored Procedure
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            cm.Parameters.AddWithValue("@SUN_TB", STR_LOC)
            cm.Parameters.AddWithValue("@LOOKUP", _locationCode)
            ' UPDATED is always sent as today's date, not the value loaded into mUpdateTime.
            cm.Parameters.AddWithValue("@UPDATED", (New velvatix.Helper.SmartDate(Today())).DBValue)

            ' Set key fields
            cm.Parameters.AddWithValue("@KEY_FIELDS", _locationCode)
            ''- fields section can not change the sequence
            TableSchema.SetSubData(RES_SchemaLO, "_descriptn", mDescriptn, mData)

            TableSchema.SetSubData(RES_SchemaLO, "_suppressStockTaking", mSuppressstocktaking, mData)

            cm.Parameters.AddWithValue("@SUN_DATA", mData)

        End Sub

        '' <summary>
        '' Updates in the database all changes made to the LO object.
        '' </summary>
        Protected Overrides Sub DataPortal_Update()
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()

                ' An unchanged object makes no database call. Save already rejects that case
                ' before reaching here.
                If MyBase.IsDirty Then ExecuteUpdate(cn)
            End Using

        End Sub

        Private Sub ExecuteUpdate(ByVal cn As SqlConnection)

            Using cm As SqlCommand = cn.CreateCommand

                cm.CommandType = CommandType.StoredProcedure

                ' set non-query command			
                cm.CommandText = "velvatix_SSRFMSC_InsertUpdate"

                AddInsertParameters(cm)

                ' execute sp for update command
                cm.ExecuteNonQuery()
            End Using

        End Sub

        '' <summary>
        '' Self deletes the LO object.
        '' </summary>
        Protected Overrides Sub DataPortal_DeleteSelf()

            ' The current code is used, so a code changed after loading, as CloneLO does, deletes
            ' under the new code.
            DataPortal_Delete(New Criteria(_locationCode))
        End Sub

        '' <summary>
        '' Deletes the LO object from database.
        '' </summary>
        Private Sub DataPortal_Delete(ByVal criteria As Criteria)

            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ExecuteDelete(cn, criteria)
            End Using

        End Sub

        Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)

            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_LO_Delete"
                cm.Parameters.AddWithValue("@SUN_DB", _DTB)
                cm.Parameters.AddWithValue("@LOCATION_CODE", criteria.LocationCode)
                cm.ExecuteNonQuery()
            End Using

        End Sub


#End If

#End Region

#Region " Criteria "

        <Serializable()> _
        Private Class Criteria
            Public LocationCode As String

            Public Sub New(ByVal locationCode As String)
                Me.LocationCode = locationCode
            End Sub
        End Class

#End Region

    End Class

    Partial Public Class LO


        ''' <summary><para>This function checks if a <see cref="LO"/> object
        ''' <c>LocationCode</c> exists in the database.</para>
        ''' </summary>
        ''' <param name="locationCode">The Location Code.</param>
        Public Shared Function Exists(ByVal locationCode As String) As Boolean

            ' The answer comes from the cached list, not from a query. A code saved after the list
            ' was loaded is not found until InvalidateCache is called or the business entity
            ' changes.
            Return LOInfoList.ContainsCode(locationCode)
        End Function

#Region "IPartObject"

        Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
            Return velvatix.Helper.Action.CommandOf(shortcut)
        End Function

        Public Function getBOObject(ByVal id As String) As Object Implements IGenPartObject.getBO
            Return GetBO(id)
        End Function

        Public Function myCommands() As String() Implements IGenPartObject.myCommands
            Return velvatix.Helper.Action.StandardReferenceCommands
        End Function

        Public Function myFullName() As String Implements IGenPartObject.myFullName
            Return Me.GetType.ToString
        End Function

        Public Function myName() As String Implements IGenPartObject.myName
            Return "LO"
        End Function

        Public Function myQueryList() As IList Implements IGenPartObject.myQueryList
            Return LOInfoList.GetLOInfoList
        End Function
#End Region
    End Class

    ''' <summary>
    ''' LOInfo (read only object) 
    ''' </summary>
    <Serializable()> _
    Public Class LOInfo
        Inherits ReadOnlyBase(Of LOInfo)

#Region " Variables "

        Private _locationCode As String = String.Empty
        Private _updated As String = String.Empty
        Private _descriptn As String = String.Empty
        Private _suppressstocktaking As String = String.Empty
#End Region

#Region " Properties "

        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property LocationCode() As String
            Get
                Return _locationCode
            End Get
        End Property
        Public ReadOnly Property Code() As String
            Get
                Return _locationCode
            End Get
        End Property
        Public ReadOnly Property Updated() As String
            Get
                Return _updated
            End Get

        End Property

        Public ReadOnly Property Description() As String
            Get
                ' Unlike LO.Descriptn, which returns the stored text, this property returns it
                ' converted by VNI2UniCode.
                Return VNI2UniCode(_descriptn)

            End Get

        End Property

        Public ReadOnly Property Suppressstocktaking() As String
            Get

                Return _suppressstocktaking

            End Get
        End Property

        Public ReadOnly Property LookUp() As String
            Get

                Return _locationCode

            End Get
        End Property
        ''' <summary>
        ''' Returns the LocationCode.
        ''' </summary>
        ''' 
        ''' <returns>LocationCode.</returns>
        Protected Overrides Function GetIdValue() As Object

            Return _locationCode

        End Function


        ''' <summary>
        ''' Comparisons are late-bound against ID and return only -1, 0 or 1.
        ''' </summary>
        Public Overloads Function CompareTo(ByVal ID As Object) As Integer

            If _locationCode < ID Then
                Return -1
            ElseIf _locationCode > ID Then
                Return 1
            Else
                Return 0
            End If
        End Function

#End Region

#Region " Factory Methods "

        Friend Shared Function GetLOInfo(ByVal dr As SafeDataReader) As LOInfo
            Dim obj As New LOInfo(dr)
            Return obj
        End Function

#End Region

#Region " Data Access "

        ''' <summary>
        ''' Creates a new LOInfo object from the given datasource.
        ''' </summary>
        ''' <param name="dr">The IDataReader to pull the values from.</param>
        Private Sub New(ByVal dr As SafeDataReader)

            Fetch(dr)
        End Sub

        Private Sub Fetch(ByVal dr As SafeDataReader)

            FetchObject(dr)
        End Sub
        Private Sub FetchObject(ByVal dr As SafeDataReader)
            _locationCode = dr.GetString("LOCATION_CODE").Trim
            _updated = dr.GetString("UPDATED").Trim
            _descriptn = dr.GetString("DESCRIPTN").Trim
            _suppressstocktaking = dr.GetString("SUPPRESSSTOCKTAKING").Trim
            '   end of fields code
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' LOInfoList (read only list object).
    ''' </summary>
    ''' 
    <Serializable()> _
    Public Class LOInfoList
        Inherits Csla.ReadOnlyListBase(Of LOInfoList, LOInfo)

#Region "Import/Export function"

        ''' <summary>
        ''' Transfer Out into XML Format.
        ''' </summary>
        ''' 
        Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
            Dim objTab As New System.Data.DataTable(GetType(LO).ToString)
            Dim objap As New ObjectAdapter
            For Each v As LOInfo In LOInfoList.GetLOInfoList
                ' ToString of a CSLA read-only object returns its id, which is the location code
                ' here. Both bounds are inclusive string comparisons, so "A" to "B" includes "B"
                ' but not "BA".
                If v.ToString >= Code_From And v.ToString <= Code_To Then

                    ' Every code in range is fetched again as a full LO, one database call per
                    ' record.
                    objap.Fill(objTab, LO.GetBO(v.ToString))
                End If
            Next

            ' These are CSLA status columns filled from the object's properties. Each removal
            ' stops at the first missing column, and the remaining ones stay in the table.
            Try  'a little trick
                objTab.Columns.Remove("IsNew")
                objTab.Columns.Remove("IsValid")
                objTab.Columns.Remove("IsSavable")
                objTab.Columns.Remove("IsDeleted")
                objTab.Columns.Remove("IsDirty")
                objTab.Columns.Remove("BrokenRulesCollection")

            Catch ex As Exception

            End Try

            For Each c As System.Data.DataColumn In objTab.Columns
                ' Mapping every column as an attribute writes each record as a single element with
                ' its values as attributes.
                c.ColumnMapping = System.Data.MappingType.Attribute
            Next
            objTab.WriteXml(FileName)
            ' Returns the number of records written. It is zero when no code falls in the range.
            Return objTab.Rows.Count
        End Function

        ''' <summary>
        ''' Report using a Xsl file.
        ''' from Location Code to Location Code - this term can include all.
        ''' </summary>
        '''
        Public Shared Sub Report(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String, ByVal XslFileName As String)

            Dim objxsl As New System.Xml.Xsl.XslCompiledTransform()
            Try
                objxsl.Load(XslFileName)
            Catch ex As Exception
                ' A stylesheet that fails to load surfaces only as the localized InvalidXSL
                ' message. The original exception is not attached.
                Throw New Exception(SatResourceProxy.ResStr("InvalidXSL"))
            End Try

            ' "DocumentElement" is the root element the stylesheet receives. Each record appears
            ' under an element named after LO's full type name.
            Dim objDS As New System.Data.DataSet("DocumentElement")
            Dim objlist As LOInfoList = GetLOInfoList()
            Dim objap As New ObjectAdapter
            For Each v As LOInfo In objlist
                If v.Code >= Code_From And v.Code <= Code_To Then

                    objap.Fill(objDS, GetType(LO).ToString, LO.GetBO(v.Code))
                End If
            Next
            Try  'a little trick
                ' When no code is in range the DataSet has no table, so Tables(0) throws here. The
                ' Try absorbs that, and the stylesheet then sees an empty root.
                objDS.Tables(0).Columns.Remove("IsNew")
                objDS.Tables(0).Columns.Remove("IsValid")
                objDS.Tables(0).Columns.Remove("IsSavable")
                objDS.Tables(0).Columns.Remove("IsDeleted")
                objDS.Tables(0).Columns.Remove("IsDirty")
                objDS.Tables(0).Columns.Remove("BrokenRulesCollection")

            Catch ex As Exception

            End Try
            Dim objDoc As New System.Xml.XmlDataDocument(objDS)
            ' CreateText replaces any existing file of that name.
            Using sw As System.IO.StreamWriter = System.IO.File.CreateText(FileName)
                objxsl.Transform(objDoc, Nothing, sw)
            End Using

        End Sub
#End Region

#Region " Variables "

        Private Shared _list As LOInfoList
        Private Shared _DTB As String = String.Empty

#End Region

#Region " Factory Methods "
        Private Sub New()
            ' The shared _DTB is overwritten whenever an instance is built. ExecuteFetch reads it
            ' as @SUN_DB, so it holds the entity of the latest load.
            _DTB = Context.velvatixContext.CurrentBECode
        End Sub
        ''' <summary>
        ''' Returns a LOInfo object from the collection.
        ''' </summary>
        ''' <param name="LOCode">The LOCode of the object to be returned.</param>
        ''' <returns>A LOInfo object.</returns>
        Public Shared Function GetLOInfo(ByVal LOCode As String) As LOInfo

            Dim retValue As LOInfo = Nothing
            ' retValue stays Nothing for an unknown code, so callers must test for Nothing.
            ContainsCode(LOCode, retValue)

            Return retValue

        End Function

        Public Shared Function GetDescription(ByVal LOCode As String) As String

            ' An unknown code gives an empty string rather than Nothing. The description comes
            ' back converted by VNI2UniCode.
            Return If(GetLOInfo(LOCode) Is Nothing, String.Empty, GetLOInfo(LOCode).Description)

        End Function
        ''' <summary>
        ''' Returns a list of LOInfo objects.
        ''' </summary>
        ''' <returns>An LOInfoList object.</returns>
        Public Shared Function GetLOInfoList() As LOInfoList

            ' Reload when nothing is cached yet or the current business entity code differs from
            ' the one the list was loaded for. The cache is shared across the process, so
            ' switching entities always triggers one refetch. The shared _DTB is set before the
            ' fetch so the stored procedure reads the new code.
            If _list Is Nothing Or _DTB = Context.velvatixContext.CurrentBECode = False Then
                _DTB = Context.velvatixContext.CurrentBECode
                _list = DataPortal.Fetch(Of LOInfoList)(New FilterCriteria())
            End If

            Return _list

        End Function

        ''' <summary>
        ''' Returns a FilteredBindingList(Of LOInfo).
        ''' </summary>
        ''' <returns>FilteredBindingList(Of LOInfo).  </returns>
        Public Shared Function GetFilteredLOInfoList() As FilteredBindingList(Of LOInfo)

            Dim list As New FilteredBindingList(Of LOInfo)(GetLOInfoList)
            Return list

        End Function

        ''' <summary>
        ''' Invalidates the cache so the next fetch will get a new LOInfoList (reflecting any changes).
        ''' </summary>
        Public Shared Sub InvalidateCache()

            ' Only the list is cleared. The next GetLOInfoList call, including those made by
            ' Exists and the validation rules, reloads it from the database.
            _list = Nothing

        End Sub

        ''' <summary>
        ''' Determines whether a LO code is in the list.
        ''' </summary>
        ''' <param name="Code">The code to look for in the list.</param>
        ''' <returns>A boolean indicating whether the LO code was found.</returns>
        Public Shared Function ContainsCode(ByVal Code As String, Optional ByRef RetInfo As LOInfo = Nothing) As Boolean

            ' Temporarily applies a filter list which only contains objects with a matching ID.
            Dim list As FilteredBindingList(Of LOInfo) = GetFilteredLOInfoList()
            ' The filter narrows the list first. The exact match on trimmed codes below decides
            ' the result, so a code with surrounding spaces still matches.
            list.ApplyFilter("Code", Code.Trim)

            For Each item As LOInfo In list
                If item.Code.Trim = Code.Trim Then
                    ' RetInfo is assigned only on a match. When no code matches it keeps the
                    ' caller's value, which is Nothing when the argument is omitted.
                    RetInfo = item
                    Return True
                End If
            Next

            Return False

        End Function

        ''' <summary>
        ''' Determines whether a LO Code is in the list.
        ''' </summary>
        ''' <param name="Target">The object to which the validation rule is applied.</param>
        ''' <param name="e">The RuleArgs object for this validation rule.</param>
        ''' <returns>A boolean indicating whether the Code was found.</returns>
        ''' <remarks>This shared method can be used within a business object's ValidationRules to verify
        ''' that the Code property is valid.</remarks>
        Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean

            ' The property is read by name at run time. The rule only works when e.PropertyName
            ' names a readable property on Target whose value converts to String.
            Dim value As String = CallByName(Target, e.PropertyName, CallType.Get)
            If ContainsCode(value) Then
                Return True
            Else
                e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("LO"), value)
                Return False
            End If

        End Function

        ''' <summary>
        ''' Determines whether a LO Code is in the list.
        ''' Acceptable to be empty or null value.
        ''' </summary>
        ''' <param name="Target">The object to which the validation rule is applied.</param>
        ''' <param name="e">The RuleArgs object for this validation rule.</param>
        ''' <returns>A boolean indicating whether the Code was found.</returns>
        ''' <remarks>This shared method can be used within a business object's ValidationRules to verify
        ''' that the Code property is valid.</remarks>
        Public Shared Function OptionalCode(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean

            Dim value As String = CallByName(Target, e.PropertyName, CallType.Get)
            ' Nothing and empty both pass. Any other value must exist in the cached list, with the
            ' same failure message as ContainsCode.
            If String.IsNullOrEmpty(value) Then
                Return True
            Else
                Return ContainsCode(Target, e)
            End If

        End Function

#End Region

#Region " Data Access "

#If Not SILVERLIGHT Then
        ''' <summary>
        ''' Loads a LOInfoList collection from the database.
        ''' </summary>
        Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)

            ' List events are suppressed and the read-only flag is lifted only while rows are
            ' added. Both are restored after the connection closes.
            Me.RaiseListChangedEvents = False
            Me.IsReadOnly = False
            Using cn As New SqlConnection(velvatix.Helper.Database.LanletecConnection)

                cn.Open()
                Me.ExecuteFetch(cn, criteria)
            End Using
            Me.IsReadOnly = True
            Me.RaiseListChangedEvents = True
        End Sub

        Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)

            Using cmd As SqlCommand = cn.CreateCommand
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandText = "velvatix_LOs_Select"
                cmd.Parameters.AddWithValue("@SUN_DB", _DTB)

                Using dr As New SafeDataReader(cmd.ExecuteReader)
                    While dr.Read

                        ' One LOInfo is added per row, in the order the procedure returns them.
                        Dim obj As LOInfo = LOInfo.GetLOInfo(dr)
                        Me.Add(obj)

                    End While

                End Using

            End Using

        End Sub

#End If

#End Region

#Region " Nested classes "

        <Serializable()> _
        Private Class FilterCriteria
        End Class

#End Region

    End Class

End Namespace
