' Holds one class record as an editable CSLA business object that is loaded, inserted, updated and
' deleted through the data portal. Factory methods route into the DataPortal_* handlers, each of
' which opens its own SQL connection and runs a stored procedure, and every database call passes
' the _DTB code as @PSM_DB. Validation rules come from the table schema named by RES_SchemaCL.
' After saves and portal calls, CLInfoList's cache is invalidated, and the Exists check is
' answered from that cached list.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Csla
Imports Csla.Data
Imports Csla.Validation
Imports velvatix.Helper
Imports velvatix.Helper.Context

<Serializable()> _
Public Class CL
    Inherits BusinessBase(Of CL)
    Implements IGenPartObject

#Region " PSM data "

    ''' <summary>
    ''' Schema key passed to TableSchema, both to build validation rules and to merge field values
    ''' into _psmData before a write.
    ''' </summary>
    Public Const RES_SchemaCL As String = "SCHEMACL"

    Private _DTB As String = String.Empty
    Private _classID As String = String.Empty
    Private _descriptn As String = String.Empty
    Private _schoolID As String = String.Empty
    Private _teacherID As String = String.Empty
    Private _masterClass As String = String.Empty
    Private _lookup As String = String.Empty
    ''' <summary>
    ''' Raw PSM_DATA text as fetched; it has no property, so it stays empty on objects that were
    ''' never fetched and is carried into clones.
    ''' </summary>
    Private _psmData As String = String.Empty

#End Region

#Region " Properties "

    ''' <summary>
    ''' Read-only because the key is set only by DataPortal_Create, FetchObject or CloneCL; changing
    ''' it through a setter would leave GetIdValue and the stored key out of step.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property ClassID() As String
        Get
            CanReadProperty("ClassID", True)
            Return _classID
        End Get
    End Property

    Public Property Descriptn() As String
        Get
            CanReadProperty("Descriptn", True)
            Return _descriptn
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Descriptn", True)
            ' Nothing is coerced to an empty string so the Equals call below never runs on a null
            ' and the field keeps its never-null invariant; the other setters follow the same
            ' pattern.
            If value Is Nothing Then value = String.Empty
            ' Only a real change calls PropertyHasChanged, which in CSLA marks the object dirty
            ' and rechecks this property's rules, so assigning the same value leaves IsDirty
            ' untouched.
            If Not _descriptn.Equals(value) Then
                _descriptn = value
                PropertyHasChanged("Descriptn")
            End If
        End Set
    End Property

    Public Property SchoolID() As String
        Get
            CanReadProperty("SchoolID", True)
            Return _schoolID
        End Get
        Set(ByVal value As String)
            CanWriteProperty("SchoolID", True)
            If value Is Nothing Then value = String.Empty
            If Not _schoolID.Equals(value) Then
                _schoolID = value
                PropertyHasChanged("SchoolID")
            End If
        End Set
    End Property

    Public Property TeacherID() As String
        Get
            CanReadProperty("TeacherID", True)
            Return _teacherID
        End Get
        Set(ByVal value As String)
            CanWriteProperty("TeacherID", True)
            If value Is Nothing Then value = String.Empty
            If Not _teacherID.Equals(value) Then
                _teacherID = value
                PropertyHasChanged("TeacherID")
            End If
        End Set
    End Property

    Public Property MasterClass() As String
        Get
            CanReadProperty("MasterClass", True)
            Return _masterClass
        End Get

        Set(ByVal value As String)
            CanWriteProperty("MasterClass", True)
            If value Is Nothing Then value = String.Empty
            If Not _masterClass.Equals(value) Then
                _masterClass = value
                PropertyHasChanged("MasterClass")
            End If
        End Set
    End Property

    Public Property LookUp() As String
        Get
            CanReadProperty("Lookup", True)
            Return _lookup
        End Get

        Set(ByVal value As String)
            CanWriteProperty("Lookup", True)
            If value Is Nothing Then value = String.Empty
            If Not _lookup.Equals(value) Then
                _lookup = value
                PropertyHasChanged("Lookup")
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' CSLA uses this value for object identity and equality, so two CL objects with the same
    ''' ClassID count as equal.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return _classID
    End Function

    ''' <summary>
    ''' Plain VB string comparison against a bare ID, e.g. _classID "A1" with ID "B1" gives -1, and
    ''' "A1" with "A1" gives 0.
    ''' </summary>
    Public Function CompareTo(ByVal ID As String) As Integer
        If _classID < ID Then Return -1
        If _classID > ID Then Return 1
        Return 0
    End Function

    ''' <summary>
    ''' Scans the whole STInfoList on every call and keeps entries whose CurrentClassId exactly
    ''' equals this key, so cost grows with the total student count.
    ''' </summary>
    Public Function StudentInfos() As List(Of STInfo)
        Dim ret = New List(Of STInfo)
        For Each sti In STInfoList.GetSTInfoList
            If sti.CurrentClassId = _classID Then ret.Add(sti)
        Next
        Return ret
    End Function

#Region " Validation Rules "
    ''' <summary>
    ''' For each schema field, a Required value of "Y" in any case adds StringRequired, and a
    ''' non-empty RegexPattern adds RegExMatch. A field can get both rules, and fields with neither
    ''' are not checked.
    ''' </summary>
    Private Sub AddSharedCommonRules()
        ' System common rules
        For Each fld As Field In TableSchema.GetTableSchema(RES_SchemaCL)
            ' 1) inspect the field's Required property
            If fld.Required.ToUpper = "Y" Then _
                ValidationRules.AddRule(AddressOf CommonRules.StringRequired, fld.FieldName)

            ' 2) inspect the field's Regex_Pattern property
            If Not String.IsNullOrEmpty(fld.RegexPattern) Then _
                ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
                New CommonRules.RegExRuleArgs(fld.FieldName, fld.RegexPattern))
        Next
    End Sub

    ''' <summary>
    ''' Schema-driven rules are registered before the base class's rules.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        MyBase.AddBusinessRules()
    End Sub

#End Region

#Region " Authorization Rules "

    ''' <summary>
    ''' Registers no property rules, so the CanReadProperty and CanWriteProperty calls in the
    ''' accessors get nothing from this class.
    ''' </summary>
    Protected Overrides Sub AddAuthorizationRules()
    End Sub

#End Region

#Region " Factory Methods "
    ''' <summary>
    ''' Permission keys are the full type name for reading, and that name plus ".CREATE", ".AMEND"
    ''' or ".DELETE" for the other three checks, e.g. "&lt;full type name&gt;.AMEND" for editing.
    ''' </summary>
    Public Shared Function CanGetObject() As Boolean
        Return velvatix.Security.Permission.isPermited(GetType(CL).ToString)
    End Function

    Public Shared Function CanAddObject() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", _
                                                                GetType(CL).ToString, _
                                                                "Create".ToUpper))
    End Function

    Public Shared Function CanEditObject() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", _
                                                                GetType(CL).ToString, _
                                                                "Amend".ToUpper))
    End Function

    Public Shared Function CanDeleteObject() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", _
                                                                GetType(CL).ToString, _
                                                                "Delete".ToUpper))
    End Function

    ''' <summary>
    ''' Private so instances come only from the factories or the data portal; _DTB is fixed here and
    ''' is not refreshed later.
    ''' </summary>
    Private Sub New()

        _DTB = velvatixContext.CurrentBECode
    End Sub
    ''' <summary>
    ''' Bypasses the data portal, so the result has an empty ClassID and no rules have been checked.
    ''' </summary>
    Public Shared Function BlankCL() As Object
        Return New CL
    End Function
    ''' <summary>
    ''' DataPortal_Create is RunLocal, so this runs in the caller's process without touching the
    ''' database.
    ''' </summary>
    Public Shared Function NewCL(ByVal classID As String) As CL
        Return DataPortal.Create(Of CL)(New Criteria(classID))
    End Function
    Public Shared Function NewBO(ByVal ID As String) As CL
        Return NewCL(ID)
    End Function
    Public Shared Function GetCL(ByVal classID As String) As CL
        Return DataPortal.Fetch(Of CL)(New Criteria(classID))
    End Function
    Public Shared Function GetBO(ByVal ID As String) As CL
        Return GetCL(ID)
    End Function
    Public Shared Sub DeleteCL(ByVal classID As String)
        DataPortal.Delete(New Criteria(classID))
    End Sub
    ''' <summary>
    ''' Refuses to save an unchanged object or one that fails IsSavable, throwing a
    ''' ValidationException with a resource message instead of returning. The caller must use the
    ''' returned object, because a CSLA save returns a new instance.
    ''' </summary>
    Public Overrides Function Save() As CL

        If Not IsDirty Then
            Throw New Csla.Validation.ValidationException(ResStr("NOTDIRTY"))
        End If
        If Not IsSavable() Then
            Throw New Csla.Validation.ValidationException(String.Format(ResStr("INVALID"), ResStr("CL")))
        End If
        Dim ret = MyBase.Save()
        ' force the list to be reloaded
        Call CLInfoList.InvalidateCache()
        Return ret
    End Function

    ''' <summary>
    ''' Deep-copies this object, gives the copy the new key and marks it new so its save goes down
    ''' the insert path. Rules are rechecked because the key changed; _psmData is copied unchanged
    ''' from the source.
    ''' </summary>
    Public Function CloneCL(ByVal classID As String) As CL

        Dim child As CL = MyBase.Clone
        child._classID = classID
        child.MarkNew()
        child.ValidationRules.CheckRules()
        Return child

    End Function
#End Region

#Region " Data Access Methods & Data Portal "

    <RunLocal()> _
    Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
        ' The key is taken from the criteria and the other fields stay empty; CheckRules then
        ' flags every schema-required field that is empty.
        _classID = criteria.ClassID

        ValidationRules.CheckRules()
    End Sub
    ''' <summary>
    ''' If no row matches, FetchObject sets nothing and the caller gets an object with empty fields,
    ''' e.g. GetCL("X") for a missing key returns ClassID "" rather than "X".
    ''' </summary>
    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)

        Using cn As SqlConnection = New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using

    End Sub

    Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)

        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "psm_CL_Select"
            cm.Parameters.AddWithValue("@PSM_DB", _DTB)
            cm.Parameters.AddWithValue("@ClassID", criteria.ClassID)

            Using dr As New SafeDataReader(cm.ExecuteReader)
                FetchObject(dr)
                ' Rules are rechecked on the loaded values, so a stored row that breaks the
                ' current schema comes back invalid and Save will refuse it until it is fixed.
                ValidationRules.CheckRules()
            End Using
        End Using
    End Sub

    Private Sub FetchObject(ByVal dr As SafeDataReader)

        ' Only the first row is read. SafeDataReader turns database nulls into empty strings, and
        ' Trim removes padding so padded values compare equal to typed keys.
        If dr.Read Then
            _classID = dr.GetString("ClassID").Trim
            _descriptn = dr.GetString("Descriptn").Trim
            _schoolID = dr.GetString("SchoolID").Trim
            _teacherID = dr.GetString("TeacherID").Trim
            _masterClass = dr.GetString("MasterClass").Trim
            _lookup = dr.GetString("LOOKUP").Trim
            _psmData = dr.GetString("PSM_DATA").Trim
        End If

    End Sub

    Protected Overrides Sub DataPortal_Insert()

        Using cn As SqlConnection = New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteInsert(cn)
        End Using

    End Sub

    Private Overloads Sub ExecuteInsert(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "psm_RFMSC_InsertUpdate"
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    '
    ' -------------------------------------------------------------------
    ' 
    Private Sub AddInsertParameters(ByVal cm As SqlCommand)

        cm.Parameters.AddWithValue("@PSM_DB", _DTB)
        cm.Parameters.AddWithValue("@PSM_TB", "CLS")
        cm.Parameters.AddWithValue("@LOOKUP", _lookup)
        cm.Parameters.AddWithValue("@UPDATED", New velvatix.Helper.SmartDate(Today).DBValue)
        cm.Parameters.AddWithValue("@KEY_FIELDS", _classID)

        ' reconstituted psm_data
        TableSchema.SetSubData(RES_SchemaCL, "_descriptn", _descriptn, _psmData)
        TableSchema.SetSubData(RES_SchemaCL, "_schoolID", _schoolID, _psmData)
        TableSchema.SetSubData(RES_SchemaCL, "_teacherID", _teacherID, _psmData)
        TableSchema.SetSubData(RES_SchemaCL, "_masterClass", _masterClass, _psmData)
        cm.Parameters.AddWithValue("@PSM_DATA", _psmData)

    End Sub

    Protected Overrides Sub DataPortal_Update()
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ' Only dirty objects are written; Save already throws for clean ones, so this check
            ' matters only for calls that reach the portal another way.
            If IsDirty Then ExecuteUpdate(cn)
        End Using
    End Sub

    '
    ' make sure that Parameters are added before call command
    '
    Private Overloads Sub ExecuteUpdate(ByVal cn As SqlConnection)

        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "psm_RFMSC_InsertUpdate"
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Runs when a deleted object is saved, and reuses the criteria-based delete with the object's
    ''' own key.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()

        DataPortal_Delete(New Criteria(_classID))

    End Sub

    Private Sub DataPortal_Delete(ByVal criteria As Criteria)
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteDelete(cn, criteria)
        End Using
    End Sub

    Private Overloads Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)

        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "psm_CL_Delete"
            cm.Parameters.AddWithValue("@PSM_DB", _DTB)
            cm.Parameters.AddWithValue("@ClassID", criteria.ClassID)

            cm.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' On the server side, the list cache is invalidated after every data portal call, fetches
    ''' included, so the server's copy is dropped as well as the client's copy that Save clears.
    ''' </summary>
    Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As DataPortalEventArgs)
        ' force the CL list to be reloaded
        If ApplicationContext.ExecutionLocation = ApplicationContext.ExecutionLocations.Server Then
            Call CLInfoList.InvalidateCache()
        End If
    End Sub
#End Region

#Region " Exists "
    ''' <summary>
    ''' Answers from the cached CLInfoList, so it reflects the database only as of the last cache
    ''' load.
    ''' </summary>
    Public Shared Function Exists(ByVal classID As String) As Boolean

        Return CLInfoList.ContainsCode(classID)
    End Function

    ''' <summary>
    ''' Asks the database directly through ExistsCommand, so it does not depend on the list cache.
    ''' </summary>
    Private Shared Function KeyDuplicated(ByVal classID As String) As Boolean

        Return DataPortal.Execute(Of ExistsCommand)(New ExistsCommand(classID)).Exists
    End Function

#Region " ExistsCommand "
    <Serializable()> _
    Private Class ExistsCommand
        Inherits CommandBase

        Private _DTB As String = String.Empty
        Public ClassID As String
        Private mExists As Boolean

        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property

        Public Sub New(ByVal classID As String)
            _DTB = velvatixContext.CurrentBECode
            Me.ClassID = classID
        End Sub

        Protected Overrides Sub DataPortal_Execute()

            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                Using cm As SqlCommand = cn.CreateCommand
                    cm.CommandType = CommandType.StoredProcedure
                    cm.CommandText = "psm_CL_Exists"
                    cm.Parameters.AddWithValue("@PSM_DB", _DTB)
                    cm.Parameters.AddWithValue("@ClassID", Me.ClassID)
                    Dim count As Integer = CInt(cm.ExecuteScalar())
                    ' Any count above zero counts as existing, e.g. 2 gives True and 0 gives
                    ' False.
                    mExists = (count > 0)
                End Using
            End Using

        End Sub

    End Class
#End Region

#End Region

#Region " Criteria "
    ''' <summary>
    ''' Serializable so the key can cross the data portal to wherever the DataPortal_* methods run.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria
        Public ClassID As String
        Public Sub New(ByVal classID As String)
            Me.ClassID = classID
        End Sub
    End Class
#End Region

#Region " IGenPartObject methods "

    Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    Public Function IGenPartObject_getBO(ByVal id As String) As Object Implements IGenPartObject.getBO
        Return GetCL(id)
    End Function

    ''' <summary>
    ''' Copies the standard reference commands, then adds a "|" entry and "Subscription". The VB
    ''' bound nStdCmds + 1 makes the array nStdCmds + 2 long, e.g. 3 standard commands give indexes
    ''' 0-2 copied, 3 "|" and 4 "Subscription".
    ''' </summary>
    Public Function myCommands() As String() Implements IGenPartObject.myCommands
        Dim nStdCmds = velvatix.Helper.Action.StandardReferenceCommands.Length
        Dim ret(nStdCmds + 1) As String
        For i As Integer = 0 To nStdCmds - 1
            ret(i) = velvatix.Helper.Action.StandardReferenceCommands(i)
        Next
        ret(nStdCmds) = "|"
        ret(nStdCmds + 1) = "Subscription"
        Return ret
    End Function

    Public Function myFullName() As String Implements IGenPartObject.myFullName
        Return Me.GetType().ToString()
    End Function

    Public Function myName() As String Implements IGenPartObject.myName
        Return "CLS"
    End Function

    Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
        Return CLInfoList.GetCLInfoList()
    End Function

#End Region

End Class
