' Maintains rows of velvatix_QD_SCHEMA, keyed by the current CurrentBECode (the DTB column) and
' SCHEMA_ID. QDA is the editable object, QDAInfo is a read-only row snapshot, and QDAInfoList is a
' shared cached list of the snapshots. QDA factory methods go through DataPortal to the
' DataPortal_ methods below. Insert and update both call one stored procedure. Saving or deleting
' clears the QDAInfoList cache, and that clear cascades to Joins, SelectionList and TableInfoList.
' The cached list is reloaded whenever CurrentBECode or the current user changes. It keeps only
' rows whose Dag passes DAG.CanAccess.
Imports velvatix.Helper
Imports System.Security
Imports Csla
Imports Csla.Validation
Imports Csla.Data
Imports System.Data.SqlClient
Imports CYTERIA.BO

Namespace SQLBuilder
<Serializable()> _
Public Class QDA
  Inherits BusinessBase(Of QDA)
  Implements IGenPartObject, IComparable

#Region " Business Properties and Methods "

  Private _DTB As String = String.Empty

  '1. Declare member-variable
  Private _schemaId As String = String.Empty
  ' ReadOnly
  Private _lookUp As String = String.Empty
  Private _descriptn As String = String.Empty
  Private _fieldText As String = String.Empty
  Private _fromText As String = String.Empty
  Private _dag As String = String.Empty
  ''' <summary>
  ''' Stored as "Y" or as an empty string. The "Y" default makes new objects live.
  ''' </summary>
  Private _schemaStatus As String = "Y"
  ''' <summary>
  ''' Holds text. Fetch fills it from the integer UPDATED column.
  ''' </summary>
  Private _updated As New Helper.SmartDate
  Private _enterBy As String = String.Empty
  Private _defaultConn As String = String.Empty

  '2. Define property

#Region " SchemaId "
  ' Primary Key
  <System.ComponentModel.DataObjectField(True, False)> _
  Public ReadOnly Property SchemaId() As String
    Get
      ' Set only by create, fetch and CloneQDA. There is no setter.
      Return _schemaId
    End Get
  End Property

#End Region

#Region " LookUp "

  Public Property LookUp() As String
    Get
      Return _lookUp
    End Get
    Set(ByVal value As String)
      ' Passing True makes CanWriteProperty throw when writing is not allowed. Nothing is turned
      ' into an empty string so the field never holds Nothing. A change is recorded only when the
      ' value differs, so assigning the same text leaves IsDirty unchanged. The other string
      ' properties follow the same steps.
      CanWriteProperty("LookUp", True)
      If value Is Nothing Then value = String.Empty
      If Not _lookUp.Equals(value) Then
        _lookUp = value
        PropertyHasChanged("LookUp")
      End If
    End Set
  End Property

#End Region

#Region " Descriptn "

  Public Property Descriptn() As String
    Get
      Return _descriptn
    End Get
    Set(ByVal value As String)
      CanWriteProperty("Descriptn", True)
      If value Is Nothing Then value = String.Empty
      If Not _descriptn.Equals(value) Then
        _descriptn = value
        PropertyHasChanged("Descriptn")
      End If
    End Set
  End Property

#End Region

#Region " FieldText "

  Public Property FieldText() As String
    Get
      Return _fieldText
    End Get
    Set(ByVal value As String)
      CanWriteProperty("FieldText", True)
      If value Is Nothing Then value = String.Empty
      If Not _fieldText.Equals(value) Then
        _fieldText = value
        PropertyHasChanged("FieldText")
      End If
    End Set
  End Property

#End Region

#Region " FromText "

  Public Property FromText() As String
    Get
      Return _fromText
    End Get
    Set(ByVal value As String)
      CanWriteProperty("FromText", True)
      If value Is Nothing Then value = String.Empty
      If Not _fromText.Equals(value) Then
        _fromText = value
        PropertyHasChanged("FromText")
      End If
    End Set
  End Property

#End Region

#Region " Dag "

  Public Property Dag() As String
    Get
      Return _dag
    End Get
    Set(ByVal value As String)
      CanWriteProperty("Dag", True)
      If value Is Nothing Then value = String.Empty
      If Not _dag.Equals(value) Then
        _dag = value
        PropertyHasChanged("Dag")
      End If
    End Set
  End Property

#End Region

#Region " SchemaStatus "

  Public Property SchemaStatus() As Boolean
    Get
      ' The comparison ignores case, so a stored "y" also reads as True. Any other stored text,
      ' including empty, reads as False.
      Return _schemaStatus.Equals("Y", StringComparison.OrdinalIgnoreCase)
    End Get
    Set(ByVal value As Boolean)
      ' Compares through the getter, so setting True over a stored "y" counts as no change.
      If Not SchemaStatus.Equals(value) Then
        If value Then
          _schemaStatus = "Y"
        Else
          _schemaStatus = String.Empty
        End If
        PropertyHasChanged("SchemaStatus")
      End If
    End Set
  End Property

#End Region

#Region " Updated "

  Public Property Updated() As String
    Get
      Return _updated.Text
    End Get
    Set(ByVal value As String)
      CanWriteProperty("Updated", True)
      If value Is Nothing Then value = String.Empty
      If Not _updated.Equals(value) Then
        _updated.Text = value
        PropertyHasChanged("Updated")
      End If
    End Set
  End Property

#End Region

#Region " EnterBy "

  Public Property EnterBy() As String
    Get
      Return _enterBy
    End Get
    Set(ByVal value As String)
      CanWriteProperty("EnterBy", True)
      If value Is Nothing Then value = String.Empty
      If Not _enterBy.Equals(value) Then
        _enterBy = value
        PropertyHasChanged("EnterBy")
      End If
    End Set
  End Property

#End Region

#Region " DefaultConn "

  Public Property DefaultConn() As String
    Get
      Return _defaultConn
    End Get
    Set(ByVal value As String)
      CanWriteProperty("DefaultConn", True)
      If value Is Nothing Then value = String.Empty
      If Not _defaultConn.Equals(value) Then
        _defaultConn = value
        PropertyHasChanged("DefaultConn")
      End If
    End Set
  End Property

#End Region

#Region "Base Overrides"

  '3. Return UniqueKey 
  Protected Overrides Function GetIdValue() As Object
    ' The schema id is the identity CSLA uses to tell objects apart.
    Return _schemaId
  End Function

  Public Function CompareTo(ByVal IDObject As Object) As Integer Implements System.IComparable.CompareTo
    ' Only the argument is trimmed, so " ABC " compares equal to a key of "ABC". A Nothing
    ' argument throws.
    Dim Id_In As String = IDObject.ToString().Trim()
    Return Me._schemaId.CompareTo(Id_In)
  End Function

#End Region

  Private Sub AddSharedCommonRules()
    ' SchemaId is required with rule priority 0, and Descriptn is required at the default
    ' priority.
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, "SchemaId", 0)

    ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Descriptn")

  End Sub


  Protected Overrides Sub AddBusinessRules()
    AddSharedCommonRules()
    MyBase.AddBusinessRules()
  End Sub

#End Region

#Region " Shared Factory Methods "

  '4.1 NEW
  Private Sub New()
    ' require use of factory methods
    _DTB = Helper.Context.velvatixContext.CurrentBECode
  End Sub

  ''' <summary>
  ''' Skips DataPortal, the duplicate check and rule checking, so SchemaId stays empty.
  ''' </summary>
  Public Shared Function BlankQDA() As QDA
    Return New QDA()
  End Function

  Public Shared Function NewQDA(ByVal pSchemaId As String) As QDA
    ' The check runs before anything is created. A code already used in TableInfoList also counts
    ' as a duplicate and raises the NOACCESS message.
    If KeyDuplicated(pSchemaId) Then
      Throw New SecurityException(String.Format(SatResourceProxy.ResStr("NOACCESS"), SatResourceProxy.ResStr("QDA")))
    End If
    Return DataPortal.Create(Of QDA)(New Criteria(pSchemaId))
  End Function

  Public Shared Function NewBO(ByVal ID As String) As QDA
    ' NewBO and GetBO trim the id before delegating, while NewQDA and GetQDA pass it as given. A
    ' Nothing id throws here.
    Dim IDTrimmed As String = ID.Trim
    Return NewQDA(IDTrimmed)
  End Function

  '4.2 GET
  Public Shared Function GetQDA(ByVal pSchemaId As String) As QDA
    ' Throws when no row matches. See DataPortal_Fetch.
    Return DataPortal.Fetch(Of QDA)(New Criteria(pSchemaId))
  End Function

  Public Shared Function GetBO(ByVal ID As String) As QDA
    Dim IDTrimmed As String = ID.Trim
    Return GetQDA(IDTrimmed)
  End Function

  '4.3 DELETE
  Public Shared Sub DeleteQDA(ByVal pSchemaId As String)
    ' Deletes straight from the database without loading the object first.
    DataPortal.Delete(New Criteria(pSchemaId))
  End Sub

#End Region

#Region " Save, Clone, Criteria and Data Access "

#Region "Save"

  Overloads Overrides Function Save() As QDA

    ' Throws instead of returning the unchanged object, so callers must check IsDirty before
    ' saving.
    If Not Me.IsDirty Then
      ' the object has no changes so don't save anything and
      ' just return
      Throw New ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
    End If

    If Not Me.IsSavable Then
      ' the object is currently in an invalid state and cannot
      ' be saved, so don't save and just return the
      Throw New ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("QDA")))
    End If

    ' Commits pending edit levels before the data portal serializes the object.
    ApplyEdit()

    ' The list cache is cleared on the calling side here. DataPortal_OnDataPortalInvokeComplete
    ' clears it again on the server side.
    QDAInfoList.InvalidateCache()
    Return MyBase.Save
  End Function

#End Region

#Region "Clone"

  Public Function CloneQDA(ByVal ID As String) As QDA
    ' The clone copies every field, including _DTB and the status. Only the key is replaced.
    ' MarkNew makes the next save an insert, and DataPortal_Insert runs the same procedure as an
    ' update.
    Dim clonedQDA As QDA = MyBase.Clone()

    ' do not clone readonly and/or identity fields
    Dim IDTrimmed As String = ID.Trim
    clonedQDA._schemaId = IDTrimmed
    clonedQDA.MarkNew()
    clonedQDA.ApplyEdit()

    Return clonedQDA
  End Function
#End Region
  <Serializable()> _
  Private Class Criteria
    ''' <summary>
    ''' Carries only the key. The DTB value is read from the context when data access runs.
    ''' </summary>
    Public _schemaId As String = String.Empty
    Public Sub New(ByVal pSchemaId As String)
      _schemaId = pSchemaId
    End Sub
  End Class

#Region "Data Portal"

  ''' <summary>
  ''' RunLocal keeps creation on the client, so no database call is made.
  ''' </summary>
  <RunLocal()> _
  Private Sub DataPortal_Create(ByVal criteria As Criteria)
    _schemaId = criteria._schemaId
    ' Running the rules now marks a new object invalid until Descriptn is filled.
    ValidationRules.CheckRules()
  End Sub

  Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
    Using cn As New SqlConnection(Helper.Database.LanletecConnection)
      cn.Open()
      Using cm As SqlCommand = cn.CreateCommand
        cm.CommandType = CommandType.Text

        ' The XML literal's Value supplies the SQL text, and Trim removes its surrounding
        ' whitespace. Values go in as parameters.
        cm.CommandText = <Script>SELECT * FROM velvatix_QD_SCHEMA WHERE DTB=@DTB AND SCHEMA_ID=@SCHEMA_ID</Script>.Value.Trim()
        ' If(x, String.Empty) sends an empty string when the context or key is Nothing.
        cm.Parameters.AddWithValue("@DTB", If(Helper.Context.velvatixContext.CurrentBECode, String.Empty))
        cm.Parameters.AddWithValue("@SCHEMA_ID", If(criteria._schemaId, String.Empty))

        Using dr As New SafeDataReader(cm.ExecuteReader)
          ' Only the first row is read. An unknown key raises NOSUCHITEM with the key in the
          ' message.
          If Not dr.Read() Then
            Throw New ApplicationException(String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("QDA"), criteria._schemaId))
          End If
          _schemaId = dr.GetString("SCHEMA_ID").Trim
          _lookUp = dr.GetString("LOOK_UP").Trim
          _descriptn = dr.GetString("DESCRIPTN").Trim
          _fieldText = dr.GetString("FIELD_TEXT").Trim
          _fromText = dr.GetString("FROM_TEXT").Trim
          _dag = dr.GetString("DAG").Trim
          _schemaStatus = dr.GetString("SCHEMA_STATUS").Trim
          ' The integer column is turned into text so it can go through SmartDate.Text.
          _updated.Text = CStr(dr.GetInt32("UPDATED"))
          _enterBy = dr.GetString("ENTER_BY").Trim
          _defaultConn = dr.GetString("DEFAULT_CONN").Trim
        End Using
      End Using
    End Using
  End Sub

  ''' <summary>
  ''' Inserts and updates share one stored procedure, which receives the full parameter set from
  ''' AddInsertParameters.
  ''' </summary>
  Protected Overrides Sub DataPortal_Insert()

    '.. now we can insert or update the Core object
    Using cn As New SqlConnection(Helper.Database.LanletecConnection)
      cn.Open()
      Using cm As SqlCommand = cn.CreateCommand
        cm.CommandType = CommandType.StoredProcedure
        cm.CommandText = "velvatix_QDA_InsertUpdate"
        AddInsertParameters(cm)
        cm.ExecuteNonQuery()
      End Using
    End Using

  End Sub

  Private Sub AddInsertParameters(ByVal cm As SqlCommand)
    cm.Parameters.AddWithValue("@DTB", _DTB)
    ' The key is upper-cased and the text fields are trimmed, so a key "abc" is written as "ABC".
    cm.Parameters.AddWithValue("@SCHEMA_ID", _schemaId.Trim.ToUpper)
    cm.Parameters.AddWithValue("@LOOK_UP", _lookUp.Trim)
    cm.Parameters.AddWithValue("@DESCRIPTN", _descriptn.Trim)
    cm.Parameters.AddWithValue("@FIELD_TEXT", _fieldText.Trim)
    cm.Parameters.AddWithValue("@FROM_TEXT", _fromText.Trim)
    cm.Parameters.AddWithValue("@DAG", _dag.Trim)
    cm.Parameters.AddWithValue("@SCHEMA_STATUS", _schemaStatus.Trim)
    ' UPDATED and ENTER_BY come from today's date and the current user, not from the object's own
    ' fields.
    cm.Parameters.AddWithValue("@UPDATED", Microsoft.VisualBasic.Today.ToSunDate)
    cm.Parameters.AddWithValue("@ENTER_BY", Helper.Context.velvatixContext.CurrentUserCode)
    cm.Parameters.AddWithValue("@DEFAULT_CONN", _defaultConn)
  End Sub

  ''' <summary>
  ''' Updates reuse the insert path.
  ''' </summary>
  Protected Overrides Sub DataPortal_Update()
    DataPortal_Insert()
  End Sub

  ' do not override DataPortal_Delete any more
  Protected Overrides Sub DataPortal_DeleteSelf()
    ' Deletes by the object's current key through the criteria overload.
    DataPortal_Delete(New Criteria(_schemaId))
  End Sub

  Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)
    Using cn As New SqlConnection(Helper.Database.LanletecConnection)
      cn.Open()
      Using cm As SqlCommand = cn.CreateCommand
        cm.CommandType = CommandType.Text

        cm.CommandText = <Script>DELETE velvatix_QD_SCHEMA WHERE DTB=@DEL_DTB AND SCHEMA_ID=@DEL_SCHEMA_ID</Script>.Value.Trim()
        cm.Parameters.AddWithValue("@DEL_DTB", If(Helper.Context.velvatixContext.CurrentBECode, String.Empty))
        cm.Parameters.AddWithValue("@DEL_SCHEMA_ID", If(criteria._schemaId, String.Empty))

        AddInsertParameters(cm)
        cm.ExecuteNonQuery()
      End Using
    End Using
  End Sub

  Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As Csla.DataPortalEventArgs)
    ' The cache is cleared only when this code runs at the server execution location.
    If ApplicationContext.ExecutionLocation = ApplicationContext.ExecutionLocations.Server Then
      QDAInfoList.InvalidateCache()
    End If
  End Sub
#End Region

#End Region

#Region " Code "

  ' Exists method must be overridden on a per-BO basis
  Public Shared Function Exists(ByVal pSchemaId As String) As Boolean
    ' test for database key existence in all possible source of data
    If TableInfoList.ContainsCode(pSchemaId) Then
      ' A code already used by TableInfoList counts as existing.
      Return True
    End If

    ' QDAInfoList holds only rows that pass the DAG check, so a schema the user cannot access
    ' reports False here.
    Return QDAInfoList.ContainsCode(pSchemaId)
  End Function

  ' KeyDuplicated method must be overridden on a per-BO basis
  Public Shared Function KeyDuplicated(ByVal pSchemaId As String) As Boolean
    ' test for database key existence in all possible source of data
    If TableInfoList.ContainsCode(pSchemaId) Then
      Return True
    End If

    ' Builds a literal SQL statement. SqlLiteral doubles quotes, and unlike Exists it counts every
    ' row for the DTB value whatever its Dag.
    Dim cmd As XElement = <Script>SELECT COUNT(*) FROM velvatix_QD_SCHEMA WHERE DTB='<%= SqlLiteral(Helper.Context.velvatixContext.CurrentBECode) %>' AND SCHEMA_ID='<%= SqlLiteral(pSchemaId) %>'</Script>
    Dim sql As String = cmd.Value.Trim
    Dim Duplicated As Integer = SQLCommander.GetScalarInteger(sql, "")
    ' Any count of 1 or more means the key is taken.
    Return (Duplicated > 0)
  End Function

  Private Shared Function SqlLiteral(ByVal value As String) As String
    ' Nothing becomes an empty string, and each quote is doubled, so O'X becomes O''X.
    Return If(value, String.Empty).Replace("'", "''")
  End Function

#End Region

  'The following functions support generic menu
  Public Function CommandOf(ByVal shortcut As String) As String Implements Helper.IGenPartObject.CommandOf
    ' The IGenPartObject members below let the generic menu reach QDA's commands, single-object
    ' lookup, names and list without knowing the type.
    Return Helper.Action.CommandOf(shortcut)
  End Function

  Public Function getBusinessObject(ByVal id As String) As Object Implements Helper.IGenPartObject.getBO
    ' Goes through GetBO, so the id is trimmed before the fetch.
    Return GetBO(id)
  End Function

  Public Function myCommands() As String() Implements Helper.IGenPartObject.myCommands
    Return Helper.Action.StandardReferenceCommands
  End Function

  Public Function myFullName() As String Implements Helper.IGenPartObject.myFullName
    Return GetType(QDA).ToString
  End Function

  Public Function myName() As String Implements Helper.IGenPartObject.myName
    Return GetType(QDA).ToString.Leaf
  End Function

  Public Function myQueryList() As System.Collections.IList Implements Helper.IGenPartObject.myQueryList
    Return QDAInfoList.GetQDAInfoList
  End Function
End Class

#Region " QDAInfo Class "
''' <summary>
''' Read-only snapshot of one schema row. It is built either from a reader row or as an empty
''' placeholder that holds only a key.
''' </summary>
<Serializable()> _
Public Class QDAInfo
  Inherits ReadOnlyBase(Of QDAInfo)
  Implements IComparable
  Implements IInfo

#Region " Business Properties and Methods "

  '1. Declare member-variable
  Private _schemaId As String = String.Empty

  Private _lookUp As String = String.Empty
  Private _descriptn As String = String.Empty
  Private _fieldText As String = String.Empty
  Private _fromText As String = String.Empty
  Private _dag As String = String.Empty
  Private _schemaStatus As String = String.Empty
  Private _updated As Integer
  Private _enterBy As String = String.Empty
  Private _defaultConn As String = String.Empty

  ''' <summary>
  ''' Returns LanletecConnection only when TableCode matches an accessible schema whose DefaultConn
  ''' is not empty, and an empty string otherwise. The DefaultConn text itself is never returned.
  ''' </summary>
  Friend Shared Function GetDedicatedConStr(ByVal TableCode As String) As String
    Dim info As QDAInfo = QDAInfo.EmptyQDAInfo
    Return If(QDAInfoList.ContainsCode(TableCode, info) AndAlso Not String.IsNullOrEmpty(info.DefaultConn), Helper.Database.LanletecConnection, String.Empty)
  End Function
  ''' <summary>
  ''' __Addin^ supporting, retreive join information from fromtext ... 26/05/09
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Friend Function GetAddinJoins() As List(Of AddinJoin)
    Dim Relations As New List(Of AddinJoin)
    Try
      ' FromText is parsed as XML. Each <row> child gives its fromcode and lookup attributes, and
      ' CStr turns a missing attribute into Nothing. For example, <x><row fromcode="T1"
      ' lookup="L"/></x> gives one candidate. Only joins where IsValid is true are kept. A parse
      ' error is logged, and the joins collected so far are returned, possibly none.
      Dim frommeta As XElement = XElement.Parse(_fromText)
      For Each drow As XElement In frommeta.<row>
        Dim join As New AddinJoin
        join._fromcode = CStr(drow.@fromcode)
        join._lookup = CStr(drow.@lookup)
        Dim curjoin As AddinJoin = CType(join, AddinJoin)
        If curjoin.IsValid Then Relations.Add(curjoin)
      Next
    Catch ex As Exception
      TextLogger.Log("Error when parsing {0}:{1}", _schemaId, _fromText)
    End Try
    Return Relations
  End Function

#End Region

#Region "Properies"
  Public ReadOnly Property SchemaId() As String
    Get
      Return _schemaId
    End Get
  End Property

  Public ReadOnly Property FieldText() As String
    Get
      Return _fieldText
    End Get
  End Property

  Public ReadOnly Property FromText() As String
    Get
      Return _fromText
    End Get
  End Property

  Public ReadOnly Property Dag() As String
    Get
      Return _dag
    End Get
  End Property

  ''' <summary>
  ''' Uses the same rule as QDA.SchemaStatus: "Y" in any case is live.
  ''' </summary>
  Public ReadOnly Property Live() As Boolean
    Get
      Return _schemaStatus.Equals("Y", StringComparison.OrdinalIgnoreCase)
    End Get
  End Property

  ''' <summary>
  ''' Holds the raw integer from the UPDATED column.
  ''' </summary>
  Public ReadOnly Property Updated() As Integer
    Get
      Return _updated
    End Get
  End Property

  Public ReadOnly Property EnterBy() As String
    Get
      Return _enterBy
    End Get
  End Property
#End Region

#Region "Base Overrides"

  '3. Return UniqueKey 
  Protected Overrides Function GetIdValue() As Object
    Return _schemaId
  End Function

  Public Function CompareTo(ByVal IDObject As Object) As Integer Implements System.IComparable.CompareTo
    ' Trims only the argument. ContainsCode relies on this to match keys.
    Dim Id_In As String = IDObject.ToString().Trim()
    Return Me._schemaId.CompareTo(Id_In)
  End Function

  Public ReadOnly Property Code() As String Implements IInfo.Code
    Get
      Return _schemaId
    End Get
  End Property

  ' 2.05/May/2008    * NOTED: A ZERO LENGTH CODE IS ALWAYS PROHIBITED FROM BO
  ' So Do NOT NEED to filter BO in the functions of QDBO namespace 

  Public ReadOnly Property LookUp() As String Implements IInfo.LookUp
    Get
      Return _lookUp
    End Get
  End Property

  Public ReadOnly Property Description() As String Implements IInfo.Description
    Get
      Return _descriptn
    End Get
  End Property

  Public ReadOnly Property DefaultConn() As String
    Get
      Return _defaultConn
    End Get
  End Property

  ''' <summary>
  ''' Although this is an instance member, it clears the shared list cache.
  ''' </summary>
  Public Sub InvalidateCache() Implements IInfo.InvalidateCache
    QDAInfoList.InvalidateCache()
  End Sub

#End Region

#Region " Shared Factory Methods "

  ' Generate Information object from the output of a query 
  Friend Shared Function GetQDAInfo(ByVal dr As SafeDataReader) As QDAInfo
    Dim info As New QDAInfo(dr)
    Return info
  End Function

  ' Generate an empty Information object 
  ' Use for return value when the object of Information dosn't exist
  Friend Shared Function EmptyQDAInfo(Optional ByVal pSchemaId As String = "") As QDAInfo
    Dim info As New QDAInfo()
    With info
      ._schemaId = pSchemaId
    End With

    Return info
  End Function

  Private Sub New(ByVal dr As SafeDataReader)
    _schemaId = dr.GetString("SCHEMA_ID").Trim
    _lookUp = dr.GetString("LOOK_UP").Trim
    _descriptn = dr.GetString("DESCRIPTN").Trim
    _fieldText = dr.GetString("FIELD_TEXT").Trim
    _fromText = dr.GetString("FROM_TEXT").Trim
    _dag = dr.GetString("DAG").Trim
    _schemaStatus = dr.GetString("SCHEMA_STATUS").Trim
    _updated = dr.GetInt32("UPDATED")
    _enterBy = dr.GetString("ENTER_BY").Trim
    _defaultConn = dr.GetString("DEFAULT_CONN").Trim
  End Sub

  Private Sub New()
    ' require use of factory methods
  End Sub

#End Region

End Class

#End Region
#Region " QDAInfoList Class "

<Serializable()> _
Public Class QDAInfoList
  Inherits ReadOnlyListBase(Of QDAInfoList, QDAInfo)

  ''' <summary>
  ''' Shared cache, valid only for the _DTB and _user values it was loaded for.
  ''' </summary>
  Private Shared _list As QDAInfoList
  ' Support Scenario Information 
  ' .. as we must check whether the stored list is still in scope
  ' for example in QD Master /DTB is necessary to put in action name
  ' hence _list is scope of all DTBs in system, then we need another
  ' way to check

  Private Shared _DTB As String = String.Empty
  Private Shared _user As String = String.Empty
  ''' <summary>
  ''' Guards the read, compare, fetch and store in GetQDAInfoList so concurrent callers never see
  ''' mismatched _list, _DTB and _user values.
  ''' </summary>
  Private Shared ReadOnly _cacheLock As New Object

  ''' <summary>
  ''' Exports the cached, access-filtered schemas whose codes fall within Code_From to Code_To by
  ''' string comparison. Range "A" to "C" includes "B1" but excludes "C1". Each schema is reloaded
  ''' in full through QDA.GetBO before filling the table.
  ''' </summary>
  Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
    Dim dt As New DataTable(GetType(QDA).ToString)
    Dim oa As New Csla.Data.ObjectAdapter
    ' repacking items to datatable to fill objecadapter
    For Each item As QDAInfo In GetQDAInfoList()
      If item.Code >= Code_From AndAlso item.Code <= Code_To Then
        oa.Fill(dt, QDA.GetBO(item.ToString))
      End If
    Next

    Try
      ' Removes the CSLA state columns. All removals share one Try, so if one column is missing,
      ' the removals after it are skipped.
      dt.Columns.Remove("IsNew")
      dt.Columns.Remove("IsValid")
      dt.Columns.Remove("IsSavable")
      dt.Columns.Remove("IsDeleted")
      dt.Columns.Remove("IsDirty")
      dt.Columns.Remove("BrokenRulesCollection")
    Catch ex As Exception
    End Try

    For Each col As DataColumn In dt.Columns
      ' Writing columns as attributes puts each row out as one element carrying its values as
      ' attributes.
      col.ColumnMapping = MappingType.Attribute
    Next

    ' .... write output to an UTF file
    dt.WriteXml(FileName)
    ' The return value is the number of schemas written.
    Return dt.Rows.Count
  End Function

  Public Shared Function GetMyReportDataset() As List(Of DataTable)
    ' Clearing the cache first makes the report reflect the database rather than a stale list.
    InvalidateCache()

    Dim bolist As List(Of QDAInfo) = GetQDAInfoList.ToList
    Dim Shredder As New ObjectShredder(Of QDAInfo)
    Dim ds As New List(Of DataTable)
    ds.Add(Shredder.Shred(bolist, Nothing, LoadOption.OverwriteChanges))
    Return ds
  End Function

  <Serializable()> _
  Private Class FilterCriteria
  End Class

  Private Sub New()
    ' require use of factory methods
    _DTB = Helper.Context.velvatixContext.CurrentBECode
  End Sub

#Region " Factory Methods "

  Public Shared Function GetQDAInfo(ByVal pSchemaId As String) As QDAInfo
    ' Never returns Nothing. An unknown key returns a placeholder carrying that key.
    Dim info As QDAInfo = QDAInfo.EmptyQDAInfo(pSchemaId)
    QDAInfoList.ContainsCode(pSchemaId, info)
    Return info
  End Function

  Public Shared Function GetDescription(ByVal pSchemaId As String) As String
    ' An unknown key gives an empty description.
    Return GetQDAInfo(pSchemaId).Description
  End Function

  ' To return an immutable list
  Public Shared Function GetQDAInfoList() As QDAInfoList
    ' Reloads when there is no list yet, after invalidation, or when the current company code
    ' or user differs from the one the list was loaded for.
    Dim code As String = Helper.Context.velvatixContext.CurrentBECode
    Dim user As String = Helper.Context.velvatixContext.CurrentUserCode
    Dim result As QDAInfoList
    SyncLock _cacheLock
      result = _list
      If result Is Nothing OrElse _DTB <> code OrElse _user <> user Then
        ' The fetch runs inside the lock, so concurrent callers wait for one load instead of each
        ' loading.
        result = DataPortal.Fetch(Of QDAInfoList)(New FilterCriteria())
        _list = result
        _DTB = code
        _user = user
      End If
    End SyncLock
    Return result
  End Function

  ' Function use to check the code is existed or not
  ' if it's true, the parameter __RetInfo will return the Information Object
  'in other cases it will return Information Empty
  Public Shared Function ContainsCode(ByVal pSchemaId As String, _
                                      Optional ByRef RetInfo As QDAInfo = Nothing) As Boolean
    Dim info As QDAInfo = QDAInfo.EmptyQDAInfo(pSchemaId)
    ' Linear scan that returns the first match. CompareTo trims the argument, so " ABC" finds
    ' "ABC". When nothing matches, RetInfo receives an empty placeholder.
    For Each item As QDAInfo In GetQDAInfoList().Where( _
      Function(ThisInfo As QDAInfo) ThisInfo.CompareTo(pSchemaId) = 0)
      RetInfo = item
      Return True
    Next
    RetInfo = info
    Return False
  End Function

  Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
    ' A CSLA rule handler that reads the property named by the rule through CallByName.
    Dim pSchemaId As String = CStr(CallByName(Target, e.PropertyName, CallType.Get))
    ' An empty value passes, so the rule flags only codes that are filled in and not found.
    If String.IsNullOrEmpty(pSchemaId) Then Return True
    If ContainsCode(pSchemaId) Then
      Return True
    Else
      e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("QDA"), pSchemaId)
      Return False
    End If
  End Function

  ' refresh the list by recall of _list
  Public Shared Sub InvalidateCache()
    ' Clearing _list alone forces a reload. _DTB and _user need no reset. Dependent caches are
    ' cleared with it.
    _list = Nothing
    Joins.InvalidateCache()
    SelectionList.InvalidateCache()
    TableInfoList.InvalidateCache()
  End Sub

#End Region

#Region " Data Access "
  ' Query Information SQL Script to fill the list
  Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
    ' Same load pattern as a read-only list: unlock and mute events, fill, then restore.
    Me.RaiseListChangedEvents = False
    Me.IsReadOnly = False
    Using cn As New SqlConnection(Helper.Database.LanletecConnection)
      cn.Open()

      Using cm As SqlCommand = cn.CreateCommand
        cm.CommandType = CommandType.Text

        cm.CommandText = <Script>SELECT * FROM velvatix_QD_SCHEMA WHERE DTB=@DTB</Script>.Value.Trim()
        ' The list covers only the current CurrentBECode value.
        cm.Parameters.AddWithValue("@DTB", If(Helper.Context.velvatixContext.CurrentBECode, String.Empty))

        Using dr As New SafeDataReader(cm.ExecuteReader)
          Dim Info As QDAInfo
          While dr.Read
            Info = QDAInfo.GetQDAInfo(dr)
            ' Rows are filtered per user by their Dag value, which is why the cache is keyed on
            ' the user as well.
            If velvatix.Security.DAG.CanAccess(Info.Dag) Then
              Me.Add(Info)
            End If
          End While
        End Using
      End Using
    End Using

    Me.IsReadOnly = True
    Me.RaiseListChangedEvents = True
  End Sub

#End Region

End Class
#End Region
End Namespace
