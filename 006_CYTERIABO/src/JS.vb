' Loads, edits, saves and deletes one record keyed by journal type, built on the CSLA business
' object base. The database row has KEY_FIELDS, LOOKUP and UPDATED columns, and most other values
' are packed into one PSM_DATA string. TableSchema.GetSubData and SetSubData unpack and repack
' them under the schema named by RES_SchemaJS. The shared factory methods go through
' Csla.DataPortal, which calls the DataPortal_Create, Fetch, Insert, Update and Delete routines
' below. Insert and update both run the same stored procedure with the same parameters. Saving and
' every server-side portal call invalidate the JSInfoList cache, which Exists and myQueryList read
' from.
Imports System.Data.SqlClient
Imports velvatix.Helper

<Serializable()> _
Public Class JS
    Inherits Csla.BusinessBase(Of JS)
    Implements velvatix.Helper.IGenPartObject
    ' attributes and members
#Region " Attributes and Members "
    ''' <summary>
    ''' Schema key used by every GetSubData and SetSubData call and by the validation setup, so
    ''' field packing and rule creation both depend on this schema's entries.
    ''' </summary>
    Public Const RES_SchemaJS As String = "SCHEMAJS"

    'psm scalar properties
    Private _DTB As String = String.Empty
    ''' <summary>
    ''' Record key. It has no setter and is assigned only by DataPortal_Create, FetchObject and
    ''' CloneJS.
    ''' </summary>
    Private _journalType As String = String.Empty
    Private _lookup As String = String.Empty
    Private _updated As String = String.Empty
    Private _journalName As String = String.Empty
    Private _journalPresetCode As String = String.Empty
    Private _T0 As String = String.Empty
    Private _T1 As String = String.Empty
    Private _T2 As String = String.Empty
    Private _T3 As String = String.Empty
    Private _T4 As String = String.Empty
    Private _T5 As String = String.Empty
    Private _T6 As String = String.Empty
    Private _T7 As String = String.Empty
    Private _T8 As String = String.Empty
    Private _T9 As String = String.Empty
    ''' <summary>
    ''' Stored as "Y" or an empty string inside the packed data. The Reversal property exposes it as
    ''' a Boolean.
    ''' </summary>
    Private _reversal As String = String.Empty
    Private _sequenceCode As String = String.Empty
    Private _dag As String = String.Empty
    Private _reportDefinition As String = String.Empty
    Private _mvmntType As String = String.Empty
    Private _psmData As String = String.Empty

    'social properties
    Private _glInterface As String = String.Empty
    ''' <summary>
    ''' Defaults to 0 on a new object. It is kept as text inside the packed data and converted with
    ''' ToInteger when fetched.
    ''' </summary>
    Private _dueDateLimit As Integer

#End Region 'Attributes and Members

    ' properties
#Region " Properties "
    ''' <summary>
    ''' The DataObjectField attribute marks this as the primary key (not an identity column) for
    ''' data-binding designers. The key is read-only here, so it can only change through data access
    ''' or CloneJS.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property JournalType() As String
        Get
            ' With True as the second argument, CanReadProperty throws instead of returning False
            ' when the current user may not read the property.
            CanReadProperty("JournalType", True)
            Return _journalType
        End Get
    End Property
    Public Property Lookup() As String
        Get
            CanReadProperty("Lookup", True)
            Return _lookup
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Lookup", True)
            ' Normalising Nothing to an empty string keeps the Equals call below from failing and
            ' keeps every packed field non-null.
            If value Is Nothing Then value = String.Empty
            ' PropertyHasChanged marks the object dirty and rechecks that property's rules. It
            ' only runs on a real change, so assigning the same value leaves IsDirty alone, and
            ' Save would then throw NOTDIRTY.
            If Not _lookup.Equals(value) Then
                _lookup = value
                PropertyHasChanged("Lookup")
            End If
        End Set
    End Property
    Public Property Updated() As String
        Get
            CanReadProperty("Updated", True)
            Return _updated
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Updated", True)
            If value Is Nothing Then value = String.Empty
            If Not _updated.Equals(value) Then
                _updated = value
                PropertyHasChanged("Updated")
            End If
        End Set
    End Property
    Public Property JournalName() As String
        Get
            CanReadProperty("JournalName", True)
            Return _journalName
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("JournalName", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _journalName.Equals(Value) Then
                _journalName = Value
                PropertyHasChanged("JournalName")
            End If
        End Set
    End Property
    Public Property JournalPresetCode() As String
        Get
            CanReadProperty("JournalPresetCode", True)
            Return _journalPresetCode
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("JournalPresetCode", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _journalPresetCode.Equals(Value) Then
                _journalPresetCode = Value
                PropertyHasChanged("JournalPresetCode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' T0 through T9 use the same getter and setter pattern, and each is packed under its own
    ''' schema entry name.
    ''' </summary>
    Public Property T0() As String
        Get
            CanReadProperty("T0", True)
            Return _T0
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("T0", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _T0.Equals(Value) Then
                _T0 = Value
                PropertyHasChanged("T0")
            End If
        End Set
    End Property
    Public Property T1() As String
        Get
            CanReadProperty("T1", True)
            Return _T1
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("T1", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _T1.Equals(Value) Then
                _T1 = Value
                PropertyHasChanged("T1")
            End If
        End Set
    End Property
    Public Property T2() As String
        Get
            CanReadProperty("T2", True)
            Return _T2
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("T2", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _T2.Equals(Value) Then
                _T2 = Value
                PropertyHasChanged("T2")
            End If
        End Set
    End Property
    Public Property T3() As String
        Get
            CanReadProperty("T3", True)
            Return _T3
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("T3", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _T3.Equals(Value) Then
                _T3 = Value
                PropertyHasChanged("T3")
            End If
        End Set
    End Property
    Public Property T4() As String
        Get
            CanReadProperty("T4", True)
            Return _T4
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("T4", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _T4.Equals(Value) Then
                _T4 = Value
                PropertyHasChanged("T4")
            End If
        End Set
    End Property
    Public Property T5() As String
        Get
            CanReadProperty("T5", True)
            Return _T5
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("T5", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _T5.Equals(Value) Then
                _T5 = Value
                PropertyHasChanged("T5")
            End If
        End Set
    End Property
    Public Property T6() As String
        Get
            CanReadProperty("T6", True)
            Return _T6
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("T6", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _T6.Equals(Value) Then
                _T6 = Value
                PropertyHasChanged("T6")
            End If
        End Set
    End Property
    Public Property T7() As String
        Get
            CanReadProperty("T7", True)
            Return _T7
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("T7", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _T7.Equals(Value) Then
                _T7 = Value
                PropertyHasChanged("T7")
            End If
        End Set
    End Property
    Public Property T8() As String
        Get
            CanReadProperty("T8", True)
            Return _T8
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("T8", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _T8.Equals(Value) Then
                _T8 = Value
                PropertyHasChanged("T8")
            End If
        End Set
    End Property
    Public Property T9() As String
        Get
            CanReadProperty("T9", True)
            Return _T9
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("T9", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _T9.Equals(Value) Then
                _T9 = Value
                PropertyHasChanged("T9")
            End If
        End Set
    End Property
    Public Property Reversal() As Boolean
        Get
            CanReadProperty("Reversal", True)
            ' The comparison ignores case and surrounding spaces. For example "y" and " Y " both
            ' read as True, while an empty string or any other value reads as False.
            Return _reversal.ToUpper.Trim = "Y"
        End Get
        Set(ByVal Value As Boolean)
            CanWriteProperty("Reversal", True)
            ' The stored text is compared with the normalised form. If the stored value is "y",
            ' the getter returns True, yet setting True still finds "y" <> "Y", rewrites it to "Y"
            ' and marks the object dirty.
            If _reversal <> If(Value, "Y", String.Empty) Then
                If Value Then
                    _reversal = "Y"
                Else
                    _reversal = String.Empty
                End If

                PropertyHasChanged("Reversal")
            End If
        End Set
    End Property
    Public Property SequenceCode() As String
        Get
            CanReadProperty("SequenceCode", True)
            Return _sequenceCode
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("SequenceCode", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _sequenceCode.Equals(Value) Then
                _sequenceCode = Value
                PropertyHasChanged("SequenceCode")
            End If
        End Set
    End Property
    Public Property Dag() As String
        Get
            CanReadProperty("Dag", True)
            Return _dag
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Dag", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _dag.Equals(Value) Then
                _dag = Value
                PropertyHasChanged("Dag")
            End If
        End Set
    End Property
    Public Property ReportDefinition() As String
        Get
            CanReadProperty("ReportDefinition", True)
            Return _reportDefinition
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ReportDefinition", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _reportDefinition.Equals(Value) Then
                _reportDefinition = Value
                PropertyHasChanged("ReportDefinition")
            End If
        End Set
    End Property
    Public Property MvmntType() As String
        Get
            CanReadProperty("MvmntType", True)
            Return _mvmntType
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("MvmntType", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _mvmntType.Equals(Value) Then
                _mvmntType = Value
                PropertyHasChanged("MvmntType")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Kept in the packed data under "_glInterface", like the other string fields.
    ''' </summary>
    Public Property GlInterface() As String
        Get
            Return _glInterface
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("GlInterface", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _glInterface.Equals(Value) Then
                _glInterface = Value
                PropertyHasChanged("GlInterface")
            End If
        End Set
    End Property

    Public Property DueDateLimit() As Integer
        Get
            CanReadProperty("DueDateLimit", True)
            Return _dueDateLimit
        End Get
        Set(ByVal value As Integer)
            ' An Integer comparison, so assigning 0 to a new object does not mark it dirty,
            ' because 0 is already the default.
            If Not _dueDateLimit.Equals(value) Then
                _dueDateLimit = value
                PropertyHasChanged("DueDateLimit")
            End If
        End Set
    End Property

#End Region 'properties

#Region " Structure "
    <Serializable()> _
    Private Class Criteria
        Public JournalType As String
        Public Sub New(ByVal journalType As String)
            Me.JournalType = journalType
        End Sub
    End Class
#End Region

#Region " Identity "

    ''' <summary>
    ''' CSLA uses this value for the object's Equals, GetHashCode and ToString, so two instances
    ''' with the same journal type count as equal.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return _journalType
    End Function

    ''' <summary>
    ''' Uses the VB string comparison operators, so ordering follows the project's Option Compare
    ''' setting. For example, a key of "A" against ID "B" returns -1. VB compares Nothing as an
    ''' empty string, so any non-empty key against Nothing returns 1.
    ''' </summary>
    Public Function CompareTo(ByVal ID As String) As Integer
        If _journalType < ID Then
            Return -1
        ElseIf _journalType > ID Then
            Return 1
        Else
            Return 0
        End If
    End Function
#End Region

#Region " Validation Rules "

    ''' <summary>
    ''' Builds rules from schema metadata. A field whose Required value is "Y" (any case) gets
    ''' StringRequired, and a field with a non-empty RegexPattern gets RegExMatch. Both rules read
    ''' the value by property name, so each FieldName must name a property of this class.
    ''' </summary>
    Private Sub AddSharedCommonRules()
        Dim fld As Field
        For Each fld In TableSchema.GetTableSchema(JS.RES_SchemaJS)
            If fld.Required.ToUpper = "Y" Then
                ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, fld.FieldName)
            End If
            If Not String.IsNullOrEmpty(fld.RegexPattern) Then
                ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, _
                New Csla.Validation.CommonRules.RegExRuleArgs(fld.FieldName, fld.RegexPattern))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Schema-driven rules are registered before any rules the base class adds.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        MyBase.AddBusinessRules()
    End Sub

#End Region 'validation rules

#Region " Factory Methods "

    ''' <summary>
    ''' Private so that instances come from the factory methods or from the data portal, which
    ''' creates the object on its own. Either way, _DTB is captured here.
    ''' </summary>
    Private Sub New()
        'Force use of factory methods. 
        _DTB = Context.velvatixContext.CurrentBECode()
    End Sub

    ''' <summary>
    ''' Returns an instance that skips DataPortal_Create, so the key is empty and no rules have been
    ''' checked yet.
    ''' </summary>
    Public Shared Function BlankJS() As Object
        Return New JS()
    End Function

    ''' <summary>
    ''' Goes through DataPortal_Create. That routine is marked RunLocal, so it runs in the calling
    ''' process.
    ''' </summary>
    Public Shared Function NewJS(ByVal journalType As String) As JS
        Return Csla.DataPortal.Create(Of JS)(New Criteria(journalType))
    End Function

    ''' <summary>
    ''' Alias used by generic callers; it behaves exactly like NewJS.
    ''' </summary>
    Public Shared Function NewBO(ByVal ID As String) As JS
        Return NewJS(ID)
    End Function

    ''' <summary>
    ''' If the query returns no row, FetchObject leaves every field at its default. The portal still
    ''' marks the fetched object as old, so the caller gets an object with an empty key rather than
    ''' an error.
    ''' </summary>
    Public Shared Function GetJS(ByVal journalType As String) As JS
        Return Csla.DataPortal.Fetch(Of JS)(New Criteria(journalType))
    End Function

    ''' <summary>
    ''' Alias for GetJS, with the same behaviour when no row matches.
    ''' </summary>
    Public Shared Function GetBO(ByVal ID As String) As JS
        Return GetJS(ID)
    End Function
    ''' <summary>
    ''' Deletes by key without loading the object first. The portal runs DataPortal_Delete on a
    ''' fresh instance, and _DTB comes from that instance's constructor.
    ''' </summary>
    Public Shared Sub DeleteJS(ByVal journalType As String)
        Csla.DataPortal.Delete(New Criteria(journalType))
    End Sub
#End Region

#Region " CLONE "

    ''' <summary>
    ''' IsSavable is false when the object is invalid, so broken rules surface here as a
    ''' ValidationException before any database call. Callers must keep the returned object, because
    ''' the portal hands back a new instance.
    ''' </summary>
    Public Overrides Function Save() As JS
        If Not IsDirty Then Throw New Csla.Validation.ValidationException(ResStr("NOTDIRTY"))
        If Not IsSavable Then Throw New Csla.Validation.ValidationException(String.Format(ResStr("INVALID"), ResStr("JS")))
        Dim retVal As JS = MyBase.Save()
        ' Clears the list cache on the calling side. Server-side calls are handled in
        ' DataPortal_OnDataPortalInvokeComplete.
        JSInfoList.InvalidateCache()
        Return retVal
    End Function

    ''' <summary>
    ''' Clone makes a deep copy that includes _psmData and _DTB. Only the key is replaced. MarkNew
    ''' makes the next Save take the insert path, and CheckRules re-evaluates every rule for the
    ''' copy. For example, cloning "SALES" as "SALES2" saves a new row with the same packed fields.
    ''' </summary>
    Public Function CloneJS(ByVal journalType As String) As JS
        Dim myClone As JS = Clone()
        myClone._journalType = journalType

        myClone.MarkNew()
        myClone.ValidationRules.CheckRules()
        Return myClone
    End Function
#End Region

#Region " Data Access  "


    ''' <summary>
    ''' Runs in the client process. It sets the key and checks all rules at once, so required fields
    ''' show as broken before the user edits anything.
    ''' </summary>
    <Csla.RunLocal()> _
    Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
        _journalType = criteria.JournalType
        ValidationRules.CheckRules()
    End Sub

#Region " Data Access "

    ''' <summary>
    ''' Opens a connection for this fetch only. It is closed when the Using block ends, even if
    ''' ExecuteFetch throws.
    ''' </summary>
    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
    End Sub
    Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text
            ' The query is plain text produced for the given key, not a stored procedure. Only the
            ' first row of its result is used.
            cm.CommandText = QDFactory.GlobalParameters.GetJS(criteria.JournalType)
            ' SafeDataReader's GetString returns an empty string for database nulls, so none of
            ' the fields below end up Nothing.
            Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader)
                FetchObject(dr)
                ValidationRules.CheckRules()
            End Using
        End Using
    End Sub

    Private Overloads Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)
        ' If there is no row, nothing is assigned, and the object keeps its constructor defaults.
        If dr.Read Then

            ' The raw KEY_FIELDS column is read first and then passed through the "_journalType"
            ' schema entry, so the key is extracted from it rather than used as is.
            _journalType = dr.GetString("KEY_FIELDS")
            _journalType = TableSchema.GetSubData(JS.RES_SchemaJS, "_journalType", _journalType)
            _lookup = dr.GetString("LOOKUP")
            _updated = dr.GetString("UPDATED")
            _psmData = dr.GetString("PSM_DATA")

            ' Each remaining field is taken from PSM_DATA by its schema entry name. These names
            ' must match the ones used in AddInsertParameters, or values will not survive a save
            ' and reload.
            _journalName = TableSchema.GetSubData(JS.RES_SchemaJS, "_journalName", _psmData)
            _journalPresetCode = TableSchema.GetSubData(JS.RES_SchemaJS, "_journalPresetCode", _psmData)
            _T0 = TableSchema.GetSubData(JS.RES_SchemaJS, "_T0", _psmData)
            _T1 = TableSchema.GetSubData(JS.RES_SchemaJS, "_T1", _psmData)
            _T2 = TableSchema.GetSubData(JS.RES_SchemaJS, "_T2", _psmData)
            _T3 = TableSchema.GetSubData(JS.RES_SchemaJS, "_T3", _psmData)
            _T4 = TableSchema.GetSubData(JS.RES_SchemaJS, "_T4", _psmData)
            _T5 = TableSchema.GetSubData(JS.RES_SchemaJS, "_T5", _psmData)
            _T6 = TableSchema.GetSubData(JS.RES_SchemaJS, "_T6", _psmData)
            _T7 = TableSchema.GetSubData(JS.RES_SchemaJS, "_T7", _psmData)
            _T8 = TableSchema.GetSubData(JS.RES_SchemaJS, "_T8", _psmData)
            _T9 = TableSchema.GetSubData(JS.RES_SchemaJS, "_T9", _psmData)
            _reversal = TableSchema.GetSubData(JS.RES_SchemaJS, "_reversal", _psmData)
            _sequenceCode = TableSchema.GetSubData(JS.RES_SchemaJS, "_sequenceCode", _psmData)
            _dag = TableSchema.GetSubData(JS.RES_SchemaJS, "_dag", _psmData)
            _reportDefinition = TableSchema.GetSubData(JS.RES_SchemaJS, "_reportDefinition", _psmData)
            _mvmntType = TableSchema.GetSubData(JS.RES_SchemaJS, "_mvmntType", _psmData)

            'social fields
            _dueDateLimit = TableSchema.GetSubData(JS.RES_SchemaJS, "_dueDateLimit", _psmData).ToInteger()
            ' This field and _dueDateLimit just above are read from the same packed string.
            ' _dueDateLimit is converted from its stored text with ToInteger.
            _glInterface = TableSchema.GetSubData(JS.RES_SchemaJS, "_glInterface", _psmData)
        End If
    End Sub

    ''' <summary>
    ''' The insert and the empty UpdateChildren call share one connection, and no transaction is
    ''' opened around them.
    ''' </summary>
    Protected Overrides Sub DataPortal_Insert()
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteInsert(cn)
            UpdateChildren(cn)
        End Using
    End Sub

    Private Overloads Sub ExecuteInsert(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            ' Insert and update call this same procedure, with "PJS" passed as @PSM_TB.
            cm.CommandText = "psm_RFMSC_InsertUpdate"
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()
        End Using
    End Sub
    Private Overloads Sub AddInsertParameters(ByVal cm As SqlCommand)
        ' Uses the context code captured when this object was constructed.
        cm.Parameters.AddWithValue("@PSM_DB", _DTB)
        cm.Parameters.AddWithValue("@PSM_TB", "PJS")
        cm.Parameters.AddWithValue("@LOOKUP", _lookup)
        ' UPDATED is always set to today's date here, whatever the Updated property holds. The
        ' property on this object is not refreshed by the save.
        cm.Parameters.AddWithValue("@UPDATED", New SmartDate(Today).DBValue)
        cm.Parameters.AddWithValue("@KEY_FIELDS", _journalType)
        ' Each field is written into _psmData under the same entry name FetchObject reads it from.
        ' Adding or renaming a field means changing both lists.
        TableSchema.SetSubData(JS.RES_SchemaJS, "_journalName", _journalName, _psmData)
        TableSchema.SetSubData(JS.RES_SchemaJS, "_journalPresetCode", _journalPresetCode, _psmData)
        TableSchema.SetSubData(JS.RES_SchemaJS, "_T0", _T0, _psmData)
        TableSchema.SetSubData(JS.RES_SchemaJS, "_T1", _T1, _psmData)
        TableSchema.SetSubData(JS.RES_SchemaJS, "_T2", _T2, _psmData)
        TableSchema.SetSubData(JS.RES_SchemaJS, "_T3", _T3, _psmData)
        TableSchema.SetSubData(JS.RES_SchemaJS, "_T4", _T4, _psmData)
        TableSchema.SetSubData(JS.RES_SchemaJS, "_T5", _T5, _psmData)
        TableSchema.SetSubData(JS.RES_SchemaJS, "_T6", _T6, _psmData)
        TableSchema.SetSubData(JS.RES_SchemaJS, "_T7", _T7, _psmData)
        TableSchema.SetSubData(JS.RES_SchemaJS, "_T8", _T8, _psmData)
        TableSchema.SetSubData(JS.RES_SchemaJS, "_T9", _T9, _psmData)
        TableSchema.SetSubData(JS.RES_SchemaJS, "_reversal", _reversal, _psmData)
        TableSchema.SetSubData(JS.RES_SchemaJS, "_sequenceCode", _sequenceCode, _psmData)
        TableSchema.SetSubData(JS.RES_SchemaJS, "_dag", _dag, _psmData)
        TableSchema.SetSubData(JS.RES_SchemaJS, "_reportDefinition", _reportDefinition, _psmData)
        TableSchema.SetSubData(JS.RES_SchemaJS, "_mvmntType", _mvmntType, _psmData)
        
        'social
        TableSchema.SetSubData(JS.RES_SchemaJS, "_dueDateLimit", _dueDateLimit, _psmData)
        ' _dueDateLimit, just above, is passed as an Integer and stored as text in the packed
        ' data.
        TableSchema.SetSubData(JS.RES_SchemaJS, "_glInterface", _glInterface, _psmData)

        ' This must come after all the SetSubData calls, because AddWithValue takes the string
        ' that _psmData holds at the moment of the call.
        cm.Parameters.AddWithValue("@PSM_DATA", _psmData)
    End Sub

    ''' <summary>
    ''' The portal calls this for existing objects. The statement runs only when the object is
    ''' dirty, and unlike insert it does not call UpdateChildren.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            If MyBase.IsDirty Then ExecuteUpdate(cn)
        End Using
    End Sub

    ''' <summary>
    ''' Same procedure and parameters as ExecuteInsert, so both paths send identical data.
    ''' </summary>
    Private Overloads Sub ExecuteUpdate(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "psm_RFMSC_InsertUpdate"
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()
        End Using
    End Sub

#End Region 'data access

#End Region

#Region " Child Data Access "

    ''' <summary>
    ''' Called only from DataPortal_Insert, and its body is empty.
    ''' </summary>
    Private Sub UpdateChildren(ByVal cn As SqlConnection)
    End Sub
#End Region 'child update

#Region " Delete "

    ''' <summary>
    ''' Runs when a loaded object is marked deleted and then saved. It reuses the criteria-based
    ''' delete with the current key.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()
        DataPortal_Delete(New Criteria(_journalType))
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
            cm.CommandText = "psm_JS_Delete"
            cm.Parameters.AddWithValue("@PSM_DB", _DTB)
            cm.Parameters.AddWithValue("@JournalType", criteria.JournalType)
            cm.ExecuteNonQuery()
        End Using
    End Sub
#End Region 'delete

#Region " Invalidate Cache "

    ''' <summary>
    ''' Runs after every data portal call, fetches included, but clears the cache only when the code
    ''' is running on the server side. With a local portal only the invalidation in Save applies.
    ''' </summary>
    Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As Csla.DataPortalEventArgs)
        If Csla.ApplicationContext.ExecutionLocation = Csla.ApplicationContext.ExecutionLocations.Server Then JSInfoList.InvalidateCache()
    End Sub

#End Region

#Region " Exists Command Object "

    ''' <summary>
    ''' Answers from the cached JSInfoList rather than the database, so the result is only as fresh
    ''' as that cache.
    ''' </summary>
    Public Shared Function Exists(ByVal journalType As String) As Boolean
        Return JSInfoList.ContainsCode(journalType, Nothing)
    End Function

    ''' <summary>
    ''' Database existence check run through the data portal. It calls velvatix_JS_Exists and treats
    ''' any count above zero as existing.
    ''' </summary>
    <Serializable()> _
    Private Class ExistsCommand
        Inherits Csla.CommandBase

        Private _DTB As String = String.Empty
        Public JournalType As String
        Private mExists As Boolean
        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property

        Public Sub New(ByVal journalType As String)
            ' The context code is captured on the calling side, before the command is sent through
            ' the portal.
            _DTB = Context.velvatixContext.CurrentBECode()
            Me.JournalType = journalType
        End Sub

        Protected Overrides Sub DataPortal_Execute()
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                Using cm As SqlCommand = cn.CreateCommand
                    cm.CommandType = CommandType.StoredProcedure
                    cm.CommandText = "velvatix_JS_Exists"
                    cm.Parameters.AddWithValue("@PSM_DB", _DTB)
                    cm.Parameters.AddWithValue("@JournalType", JournalType)

                    ' CInt turns a Nothing result into 0, which reads as not existing. A DBNull
                    ' result would raise an InvalidCastException.
                    Dim count As Integer = CInt(cm.ExecuteScalar)
                    mExists = count > 0
                End Using
            End Using

        End Sub
    End Class

    ''' <summary>
    ''' Unlike Exists, this asks the database directly through ExistsCommand.
    ''' </summary>
    Private Shared Function KeyDuplicated(ByVal journalType As String) As Boolean
        Dim cmd As ExistsCommand = Csla.DataPortal.Execute(Of ExistsCommand)(New ExistsCommand(journalType))
        Return cmd.Exists
    End Function

#End Region 'Exists Command Object

#Region " Generic Partner Object Members "

    ''' <summary>
    ''' Both this and myCommands hand off to the shared Action helper, so this class defines no
    ''' commands of its own.
    ''' </summary>
    Public Function CommandOf(ByVal shortcut As String) As String Implements velvatix.Helper.IGenPartObject.CommandOf
        Return Action.CommandOf(shortcut)
    End Function

    ''' <summary>
    ''' Loads through GetJS, so an unknown id returns an object with an empty key rather than
    ''' Nothing.
    ''' </summary>
    Public Function GetBOObject(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO
        Return JS.GetJS(id)
    End Function

    Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands
        Return Action.StandardReferenceCommands
    End Function

    ''' <summary>
    ''' Returns the runtime type name, which stays correct for a derived type.
    ''' </summary>
    Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName
        Return Me.GetType.ToString
    End Function

    ''' <summary>
    ''' A fixed short name, independent of the runtime type.
    ''' </summary>
    Public Function myName() As String Implements velvatix.Helper.IGenPartObject.myName
        Return "JS"
    End Function

    ''' <summary>
    ''' Returns the list from JSInfoList, the same cache that saves and server-side portal calls
    ''' invalidate.
    ''' </summary>
    Public Function myQueryList() As System.Collections.IList Implements velvatix.Helper.IGenPartObject.myQueryList
        Return JSInfoList.GetJSInfoList()
    End Function


#End Region ' Generic Partner Object Members

End Class
