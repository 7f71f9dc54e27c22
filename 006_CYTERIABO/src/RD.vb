' A CSLA editable business object for one stored report layout, keyed by its report definition
' code, with a description, a layout type and the layout text. Factory methods go through the
' DataPortal, which calls the private DataPortal_ methods to run the select, insert/update and
' delete stored procedures. The layout can also be read from and written to a UTF-8 file, or
' cached in isolated storage. Saving always invalidates the shared RDInfoList cache first, so
' read-only lists fetched after a save reload. The IGenPartObject members expose the object's
' name, commands and query list to a generic host.
Imports System.IO
Imports System.IO.IsolatedStorage
Imports System.Text

Imports Csla
Imports Csla.Data
Imports Csla.Validation

Imports velvatix.Helper
Imports System.Data.SqlClient

<Serializable()> _
Public Class RD
  Inherits BusinessBase(Of RD)
  Implements IGenPartObject
  Implements IComparable

#Region " Business Properties and Methods "

  ''' <summary>
  ''' Backing fields start as empty strings, never Nothing; the setters keep it that way so Equals
  ''' in each setter cannot fail on Nothing.
  ''' </summary>
  Private _DTB As String = String.Empty
  Private _reportDefinition As String = String.Empty
  Private _descriptn As String = String.Empty
  Private _layoutType As String = String.Empty
  Private _layout As String = String.Empty

  ''' <summary>
  ''' Marked as the primary key and not an identity column; it is read-only because only creation,
  ''' fetch or CloneRD set it.
  ''' </summary>
  <System.ComponentModel.DataObjectField(True, False)> _
  Public ReadOnly Property ReportDefinition() As String
    Get
      CanReadProperty("ReportDefinition", True)
      Return _reportDefinition
    End Get
  End Property

  Public Property Descriptn() As String
    Get
      CanReadProperty("Descriptn", True)

      Return _descriptn
    End Get
    Set(ByVal value As String)
      CanWriteProperty("Descriptn", True)
      ' Nothing is stored as an empty string, and PropertyHasChanged runs only on a real change,
      ' so setting the same value leaves the object clean.
      If value Is Nothing Then value = String.Empty
      If Not _descriptn.Equals(value) Then
        _descriptn = value
        PropertyHasChanged("Descriptn")
      End If
    End Set
  End Property

  Public Property LayoutType() As String
    Get
      CanReadProperty("LayoutType", True)

      Return _layoutType
    End Get
    Set(ByVal value As String)
      CanWriteProperty("LayoutType", True)
      If value Is Nothing Then value = String.Empty
      If Not _layoutType.Equals(value) Then
        _layoutType = value
        PropertyHasChanged("LayoutType")
      End If
    End Set
  End Property

  Public Property Layout() As String
    Get
      CanReadProperty("Layout", True)

      Return _layout
    End Get
    Set(ByVal value As String)
      CanWriteProperty("Layout", True)
      If value Is Nothing Then value = String.Empty
      If Not _layout.Equals(value) Then
        _layout = value
        PropertyHasChanged("Layout")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The key value CSLA uses for equality and hashing is the report definition code.
  ''' </summary>
  Protected Overrides Function GetIdValue() As Object

    Return _reportDefinition

  End Function

  Public Function CompareTo(ByVal ID As Object) As Integer _
 Implements IComparable.CompareTo

    ' The comparison is between strings, so "R10" sorts before "R2"; an ID of Nothing throws in
    ' ToString.
    If _reportDefinition < ID.ToString Then
      Return -1
    ElseIf _reportDefinition > ID.ToString Then
      Return 1
    Else
      Return 0
    End If
  End Function
  ''' <summary>
  ''' Save throws when the object is not dirty, and ReadFromXMLFile changes _layout without marking
  ''' it dirty, so MarkDirty is needed to persist an uploaded layout.
  ''' </summary>
  Public Sub SaveLayout()
    MarkDirty()
    Save()
  End Sub
  Public Sub WriteToXMLFile(ByVal filename As String)
    ' An empty layout is refused before the file is touched; otherwise the file is overwritten,
    ' not appended to.
    If String.IsNullOrEmpty(_layout) Then Throw New Exception(SatResourceProxy.ResStr("NoLayout"))
    My.Computer.FileSystem.WriteAllText(filename, _layout, False, Encoding.UTF8)
  End Sub
  Public Sub ReadFromXMLFile(ByVal filename As String)
    ' The field is set directly, so no validation runs and IsDirty is not changed.
    _layout = My.Computer.FileSystem.ReadAllText(filename, Encoding.UTF8)
  End Sub
  Public Sub CacheToIsolatedXMLFile()
    If String.IsNullOrEmpty(_layout) Then Throw New Exception(SatResourceProxy.ResStr("NoLayout"))
    ' The store is scoped to the current user and assembly; the file name is the trimmed report
    ' definition, and FileMode.Create replaces any earlier cache.
    Dim isoStore As IsolatedStorageFile = IsolatedStorageFile.GetStore(IsolatedStorageScope.User Or IsolatedStorageScope.Assembly, Nothing, Nothing)
    Using isoStore
      Dim writeStream As IsolatedStorageFileStream = New IsolatedStorageFileStream(_reportDefinition.Trim, FileMode.Create, FileAccess.Write, isoStore)
      Dim writer As StreamWriter = New StreamWriter(writeStream)
      Using writer
        writer.WriteLine(_layout)
      End Using
    End Using
  End Sub
#End Region

#Region " Validation Rules "

  ''' <summary>
  ''' Passes when the layout type equals any entry in the report layout type list; otherwise it sets
  ''' a message naming the unknown value.
  ''' </summary>
  Private Shared Function ValidateReportType(ByVal target As RD, ByVal e As RuleArgs) As Boolean
    ' If the object is simply destroyed we
    ' won't enforce this rule
    If target Is Nothing Then Return True
    For Each reportType As SimpleInfo In SimpleInfoLists.ReportLayoutsType.GetTypeList
      If reportType.CompareTo(target._layoutType) = 0 Then Return True
    Next
    e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("RD"), target._layoutType)
    Return False
  End Function
  Private Overloads Sub AddSharedCommonRules()
    ' Both the key and the description must be non-empty, and the layout type must be in the list
    ' above.
    ValidationRules.AddRule(AddressOf CommonRules.StringRequired, _
             "ReportDefinition")
    ValidationRules.AddRule(AddressOf CommonRules.StringRequired, _
                "Descriptn")
    ValidationRules.AddRule(Of RD)(AddressOf ValidateReportType, _
             "LayoutType")
  End Sub
  Protected Overrides Sub AddBusinessRules()
    AddSharedCommonRules()
    MyBase.AddBusinessRules()
  End Sub
#End Region

#Region " Factory Methods "

  Protected Overrides Sub AddAuthorizationRules()

  End Sub

  Private Sub New()
    ' require use of factory methods
  End Sub

  ''' <summary>
  ''' Skips DataPortal_Create, so the key stays empty and no rules are checked until someone calls
  ''' CheckRules.
  ''' </summary>
  Public Shared Function BlankRD() As Object
    Return New RD()

  End Function
  Public Shared Function NewRD(ByVal reportDefinition As String) As RD
    Return DataPortal.Create(Of RD)(New Criteria(reportDefinition))
  End Function

  ''' <summary>
  ''' NewBO and GetBO are aliases of NewRD and GetRD.
  ''' </summary>
  Public Shared Function NewBO(ByVal ID As String) As RD
    Return NewRD(ID)
  End Function

  Public Shared Function GetRD(ByVal reportDefinition As String) As RD
    Return DataPortal.Fetch(Of RD)(New Criteria(reportDefinition))
  End Function

  Public Shared Function GetBO(ByVal ID As String) As RD
    Return GetRD(ID)
  End Function

  Public Shared Sub DeleteRD(ByVal reportDefinition As String)
    DataPortal.Delete(New Criteria(reportDefinition))
  End Sub

  ''' <summary>
  ''' Throws a ValidationException when there is nothing to save or the rules are broken, instead of
  ''' letting the base class handle it.
  ''' </summary>
  Public Overrides Function Save() As RD

    If Not Me.IsDirty Then
      Throw New ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))

    ElseIf Not Me.IsSavable Then
      Throw New ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("RD")))

    Else
      ' The cache is cleared before the write, so the next list fetch reloads even if the save
      ' then fails.
      RDInfoList.InvalidateCache()

      ' ApplyEdit commits any open BeginEdit level; as is usual in CSLA, the caller should use the
      ' returned object, not this instance.
      ApplyEdit()
      Return MyBase.Save()


    End If
  End Function
  ''' <summary>
  ''' The clone is marked new so that its save inserts a row under the new key, and rules are
  ''' rechecked so, for example, an empty key is flagged at once.
  ''' </summary>
  Public Function CloneRD(ByVal reportDefinition As String) As RD
    Dim aRD As RD = MyBase.Clone
    aRD._reportDefinition = reportDefinition
    aRD.MarkNew()
    aRD.ValidationRules.CheckRules()
    Return aRD
  End Function
  ''' <summary>
  ''' RunLocal keeps creation on the client, since it only sets the key and validates without any
  ''' database access.
  ''' </summary>
  <RunLocal()> _
  Private Sub DataPortal_Create(ByVal criteria As Criteria)
    _reportDefinition = criteria.ReportDefinition
    ValidationRules.CheckRules()

  End Sub

  Private Sub DataPortal_Fetch(ByVal criteria As Criteria)

    Using cn As ConnectionManager = ConnectionManager.GetManager
      ExecuteFetch(cn.Connection, criteria)
    End Using
  End Sub

  Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)

    Using cm As SqlCommand = cn.CreateCommand
      cm.CommandType = CommandType.StoredProcedure
      cm.CommandText = "velvatix_RDLC_Select"

      cm.Parameters.AddWithValue("@REPORT_DEFINITION", criteria.ReportDefinition)
      ' Rules are checked after loading, so a fetched row whose layout type is no longer listed
      ' comes back as invalid.
      Using dr As SafeDataReader = New SafeDataReader(cm.ExecuteReader())
        FetchObject(dr)
        Me.ValidationRules.CheckRules()
      End Using
    End Using
  End Sub

  Private Sub FetchObject(ByVal dr As SafeDataReader)
    ' Only the first row is read; if there is none, every field stays empty and CheckRules then
    ' reports the key as required.
    If dr.Read Then
      _reportDefinition = dr.GetString("REPORT_DEFINITION").Trim
      _descriptn = dr.GetString("DESCRIPTN").Trim
      _layoutType = dr.GetString("LAYOUT_TYPE").Trim
      _layout = dr.GetString("LAYOUT").Trim
    End If
  End Sub

  Private Sub FetchChildren(ByVal dr As SafeDataReader)

  End Sub

  ''' <summary>
  ''' Insert and update call the same InsertUpdate procedure with the same four parameters.
  ''' </summary>
  Protected Overrides Sub DataPortal_Insert()
    Using cn As ConnectionManager = ConnectionManager.GetManager
      ExecuteInsert(cn.Connection)
    End Using
  End Sub

  Private Sub ExecuteInsert(ByVal cn As SqlConnection)

    Using cm As SqlCommand = cn.CreateCommand
      cm.CommandType = CommandType.StoredProcedure
      cm.CommandText = "velvatix_RDLC_InsertUpdate"

      AddInsertParameters(cm)

      cm.ExecuteNonQuery()
    End Using
  End Sub

  Private Sub AddInsertParameters(ByVal cm As SqlCommand)

    cm.Parameters.AddWithValue("@REPORT_DEFINITION", _reportDefinition)
    cm.Parameters.AddWithValue("@DESCRIPTN", _descriptn)
    cm.Parameters.AddWithValue("@LAYOUT_TYPE", _layoutType)
    cm.Parameters.AddWithValue("@LAYOUT", _layout)
  End Sub

  Protected Overrides Sub DataPortal_Update()
    ' A clean object is not written at all.
    If MyBase.IsDirty Then

      Using cn As ConnectionManager = ConnectionManager.GetManager
        ExecuteUpdate(cn.Connection)
      End Using

    End If
  End Sub

  Private Sub ExecuteUpdate(ByVal cn As SqlConnection)

    Using cm As SqlCommand = cn.CreateCommand
      cm.CommandType = CommandType.StoredProcedure
      cm.CommandText = "velvatix_RDLC_InsertUpdate"

      AddUpdateParameters(cm)

      cm.ExecuteNonQuery()
    End Using
  End Sub

  Private Sub AddUpdateParameters(ByVal cm As SqlCommand)

    cm.Parameters.AddWithValue("@REPORT_DEFINITION", _reportDefinition)
    cm.Parameters.AddWithValue("@DESCRIPTN", _descriptn)
    cm.Parameters.AddWithValue("@LAYOUT_TYPE", _layoutType)
    cm.Parameters.AddWithValue("@LAYOUT", _layout)
  End Sub

  ''' <summary>
  ''' Deletes itself by its current key through the same path the shared DeleteRD uses.
  ''' </summary>
  Protected Overrides Sub DataPortal_DeleteSelf()
    DataPortal_Delete(New Criteria(_reportDefinition))
  End Sub

  Private Sub DataPortal_Delete(ByVal criteria As Criteria)

    ' This opens its own SqlConnection to the database instead of going through ConnectionManager,
    ' as fetch and insert do.
    Using cn As New SqlConnection(Database.LanletecConnection)
      cn.Open()
      ExecuteDelete(cn, criteria)
    End Using
  End Sub

  Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)

    Using cm As SqlCommand = cn.CreateCommand
      cm.CommandType = CommandType.StoredProcedure
      cm.CommandText = "velvatix_RDLC_Delete"

      cm.Parameters.AddWithValue("@REPORT_DEFINITION", criteria.ReportDefinition)
      cm.ExecuteNonQuery()
    End Using
  End Sub
  ''' <summary>
  ''' Checks the cached RDInfoList; the matched info that comes back is thrown away.
  ''' </summary>
  Public Shared Function Exists(ByVal reportDefinition As String) As Boolean
    Dim info As RDInfo = Nothing
    Return RDInfoList.ContainsCode(reportDefinition, info)
  End Function
#End Region
#Region " Standard CRUD criteria "
  ''' <summary>
  ''' Serializable so that the key can cross the DataPortal.
  ''' </summary>
  <Serializable()> _
  Private Class Criteria

    Public ReportDefinition As String


    Public Sub New(ByVal reportDefinition As String)
      Me.ReportDefinition = reportDefinition

    End Sub
  End Class

#End Region

#Region " IGenPartObject "
  Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
    Return velvatix.Helper.Action.CommandOf(shortcut)
  End Function

  Public Function FetchBO(ByVal id As String) As Object Implements IGenPartObject.getBO
    Return GetRD(id)
  End Function

  Public Function myCommands() As String() Implements IGenPartObject.myCommands

    ' Starts from the standard reference commands, then adds a "|" separator and the upload,
    ' download and save-layout commands.
    Dim cmds As List(Of String) = velvatix.Helper.Action.StandardReferenceCommands.ToList
    ''''''RBAC CUSTOM COMMAND CODE BEGIN '''''''''''
    cmds.Add("|")
    cmds.Add("Upload")
    cmds.Add("Download")
    cmds.Add("cmnSaveLayout")
    ''''''RBAC CUSTOM COMMAND CODE END '''''''''''
    Return cmds.ToArray
  End Function

  Public Function myFullName() As String Implements IGenPartObject.myFullName
    Return Me.GetType.ToString
  End Function

  Public Function myName() As String Implements IGenPartObject.myName
    Return "RD"
  End Function

  Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
    Return RDInfoList.GetRDInfoList
  End Function

#End Region

End Class
