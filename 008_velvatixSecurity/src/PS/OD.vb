Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports Csla
Imports Csla.Validation
Imports Csla.Data

Namespace PS

''' <summary>
''' Maintains one user account as an editable CSLA root object. Apart from the user id, its fields
''' are packed into a single SUN_DATA string. Fetching runs velvatix_OD_Select and unpacks that
''' string with TableSchema under the schemaOD layout. Saving repacks the same string and sends it,
''' with the POD table code and the user id, to velvatix_SSINSTAL_InsertUpdate for both inserts and
''' updates. Shared methods handle password changes for the signed-in user, password resets and
''' deletes limited to the superuser, and permission checks. The IGenPartObject members expose the
''' type to generic lookup code.
''' </summary>
<Serializable()> _
Public Class OD
    Inherits BusinessBase(Of OD)
    Implements velvatix.Helper.IGenPartObject

#Region "STATIC"

    Private Const STR_ODN As String = "POD"
    ''' <summary>
    ''' Schema name that TableSchema uses to locate each field within SUN_DATA. ODInfo uses the same
    ''' literal, so the two must change together.
    ''' </summary>
    Friend Const RES_SchemaOD As String = "schemaOD"
#End Region

#Region " Business Methods "

    Private _userId As String = String.Empty
    Private _name As String = String.Empty
    Private _roleId As String = String.Empty
    ''' <summary>
    ''' Nothing is read into this field from the database. It only holds a clear-text password set
    ''' on this instance, which is hashed when the object is saved.
    ''' </summary>
    Private _password As String = String.Empty
    Private _transDrv As String = String.Empty
    Private _printDrv As String = String.Empty
    Private _workDrv As String = String.Empty
    Private _lang As String = String.Empty
    ''' <summary>
    ''' Raw SUN_DATA from the last fetch. A save rewrites only the fields this class knows into it
    ''' and leaves the rest of the string as it was fetched.
    ''' </summary>
    Private _data As String = String.Empty

    ''' <summary>
    ''' Read-only because it is the key. It is set only by creation, fetch or CloneOD.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property UserId() As String
        Get
            ' True makes CSLA throw, instead of returning False, when the current user may not
            ' read the property.
            Me.CanReadProperty("UserId", True)
            Return Me._userId
        End Get
    End Property

    Public Property Name() As String
        Get
            Me.CanReadProperty("Name", True)
            Return Me._name
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("Name", True)
            ' Nothing becomes an empty string, which keeps every field non-null for Equals and for
            ' packing into SUN_DATA.
            If value Is Nothing Then value = String.Empty
            ' Only an actual change calls PropertyHasChanged, which marks the object dirty and
            ' reruns that property's rules, such as the required-name rule.
            If Not Me._name.Equals(value) Then
                Me._name = value
                Me.PropertyHasChanged("Name")
            End If
        End Set
    End Property

    Public Property RoleId() As String
        Get
            Me.CanReadProperty("RoleId", True)
            Return Me._roleId
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("RoleId", True)
            If value Is Nothing Then value = String.Empty
            ' A changed role is rechecked against OGInfoList, so an unknown role makes the object
            ' invalid and unsavable.
            If Not Me._roleId.Equals(value) Then
                Me._roleId = value
                Me.PropertyHasChanged("RoleId")
            End If
        End Set
    End Property

    Public Property Password() As String
        Get
            Me.CanReadProperty("Password", True)
            Return Me._password
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("Password", True)
            If value Is Nothing Then value = String.Empty
            ' Setting a new password marks the object dirty, so the next save writes its hash.
            If Not Me._password.Equals(value) Then
                Me._password = value
                Me.PropertyHasChanged("Password")
            End If
        End Set
    End Property

    Public Property TransDrv() As String
        Get
            Me.CanReadProperty("TransDrv", True)
            Return Me._transDrv
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("TransDrv", True)
            If value Is Nothing Then value = String.Empty
            If Not Me._transDrv.Equals(value) Then
                Me._transDrv = value
                Me.PropertyHasChanged("TransDrv")
            End If
        End Set
    End Property

    Public Property PrintDrv() As String
        Get
            Me.CanReadProperty("PrintDrv", True)
            Return Me._printDrv
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("PrintDrv", True)
            If value Is Nothing Then value = String.Empty
            If Not Me._printDrv.Equals(value) Then
                Me._printDrv = value
                Me.PropertyHasChanged("PrintDrv")
            End If
        End Set
    End Property

    Public Property WorkDrv() As String
        Get
            Me.CanReadProperty("WorkDrv", True)
            Return Me._workDrv
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("WorkDrv", True)
            If value Is Nothing Then value = String.Empty
            If Not Me._workDrv.Equals(value) Then
                Me._workDrv = value
                Me.PropertyHasChanged("WorkDrv")
            End If
        End Set
    End Property

    Public Property Lang() As String
        Get
            Me.CanReadProperty("Lang", True)
            Return Me._lang
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("Lang", True)
            If value Is Nothing Then value = String.Empty
            If Not Me._lang.Equals(value) Then
                Me._lang = value
                Me.PropertyHasChanged("Lang")
            End If
        End Set
    End Property

    Protected Overrides Function GetIdValue() As Object
        Return (Me._userId)
    End Function

#End Region

#Region " Validation Rules "

    ''' <summary>
    ''' Works on the signed-in user, not on an instance. The old password is verified first. Then
    ''' that user's record is fetched by identity name, the new password is checked against the
    ''' role's minimum length, and the record is saved through SaveNewPass.
    ''' </summary>
    Public Shared Sub ApplyNewPassword(ByVal Oldpass As String, ByVal newpass As String)
        If Not SecurityCheck.PassValid(Oldpass) Then
            Throw New System.Security.SecurityException(velvatix.Helper.SatResourceProxy.ResStr("ODINVALIDOLDPASS"))
        End If

        Dim o As Object
        o = Csla.ApplicationContext.User.Identity.Name
        Dim myOD As OD = DataPortal.Fetch(Of OD)(New Criteria(CStr(o)))
        Dim minPassLen As Integer = OG.MinPassLen(myOD.RoleId)
        ' A minimum of zero or less turns the check off. For example, with a minimum of 6, a
        ' 5-character password throws and a 6-character one passes.
        If minPassLen > 0 And newpass.Length < minPassLen Then
            Throw New System.Security.SecurityException(String.Format(velvatix.Helper.SatResourceProxy.ResStr("PASSTOOSHORT"), minPassLen))
        End If

        myOD.Password = newpass
        ' SaveNewPass bypasses this class's Save override, so the NOTDIRTY and INVALID messages
        ' there are not raised on this path.
        myOD.SaveNewPass()
    End Sub

    ''' <summary>
    ''' Returns True only for the fixed superuser identity name. For any other user the function
    ''' ends without a Return and so yields False.
    ''' </summary>
    Public Shared Function CanResetPassword() As Boolean
        If Csla.ApplicationContext.User.Identity.Name = "VELVATIX" Then
            Return True
        End If
    End Function

    Public Sub ResetPassword()
        If Not OD.CanResetPassword Then
            Throw New System.Security.SecurityException("Only superUser can Reset Password")
        End If
        ' MarkDirty ensures the save writes even when the password already holds the reset value,
        ' a case where the setter would not flag a change.
        Me.MarkDirty()
        Me.Password = "PBSRESET"
        Me.SaveNewPass()
    End Sub

    Private Sub AddSharedCommonRules()
        ' UserId and Name must be non-empty, and RoleId must be a code known to OGInfoList. A
        ' broken rule leaves IsSavable False.
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "UserId")
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Name")
        ValidationRules.AddRule(AddressOf OGInfoList.ContainsCode, "RoleId")
    End Sub

    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        ' add other BR 
        MyBase.AddBusinessRules()
    End Sub

    Protected Overrides Sub AddAuthorizationRules()
    End Sub

    Public Shared Function CanGetObject() As Boolean
        ' The permission key is the full type name; the add and edit checks append .CREATE and
        ' .AMEND to it.
        Return Permission.isPermited(GetType(OD).ToString)
    End Function

    Public Shared Function CanAddObject() As Boolean
        Return Permission.isPermited(GetType(OD).ToString & "." & "Create".ToUpper)
    End Function

    Public Shared Function CanEditObject() As Boolean
        Return Permission.isPermited(GetType(OD).ToString & "." & "Amend".ToUpper)
    End Function

    Public Shared Function CanDeleteObject() As Boolean
        ' Deletion is limited to the superuser identity; any other user gets False.
        If Csla.ApplicationContext.User.Identity.Name = "VELVATIX" Then
            Return True
        End If
    End Function

#End Region

#Region " Factory Methods "

    Private Sub New() 'OD
    End Sub

    ''' <summary>
    ''' Returns an instance without going through the data portal, so no user id is set and no
    ''' validation is run here.
    ''' </summary>
    Public Shared Function BlankOD() As OD
        Return New OD
    End Function

    Public Shared Function NewOD(ByVal userId As String) As OD
        ' Runs DataPortal_Create locally; nothing is read from or written to the database until
        ' Save.
        Return DataPortal.Create(Of OD)(New Criteria(userId))
    End Function

    Public Shared Function GetOD(ByVal userId As String) As OD
        Return DataPortal.Fetch(Of OD)(New Criteria(userId))
    End Function

    Public Shared Sub DeleteOD(ByVal userId As String)
        DataPortal.Delete(New Criteria(userId))
    End Sub

    ''' <summary>
    ''' Both checks throw localized ValidationExceptions before the base save, covering an unchanged
    ''' object as well as an invalid one.
    ''' </summary>
    Public Overrides Function Save() As OD
        If Not IsDirty Then
            Throw New ValidationException(velvatix.Helper.SatResourceProxy.ResStr("NOTDIRTY"))
        End If
        If Not IsSavable Then
            Throw New ValidationException(String.Format(velvatix.Helper.SatResourceProxy.ResStr("INVALID"), velvatix.Helper.SatResourceProxy.ResStr("OD")))
        End If

        Return MyBase.Save()
    End Function

    ''' <summary>
    ''' Copies every field, including the fetched SUN_DATA, gives the copy a new user id and marks
    ''' it new, so saving it inserts a separate record. The rules are rechecked because the id has
    ''' changed.
    ''' </summary>
    Public Function CloneOD(ByVal CloningCode As String) As OD
        Dim ret As OD
        ret = MyBase.Clone()
        ret._userId = CloningCode
        ret.MarkNew()
        ret.ValidationRules.CheckRules()
        Return ret
    End Function

    Private Function SaveNewPass() As OD
        ' ApplyEdit commits any open edit level, because CSLA's Save refuses to run while an edit
        ' is still open.
        Me.ApplyEdit()
        Return MyBase.Save()
    End Function

#End Region
#Region " Data Access "

    ''' <summary>
    ''' Carries the user id through the data portal. It must be serializable because the portal may
    ''' run on a server.
    ''' </summary>
    <[Serializable]()> _
    Private Class Criteria
        Public UserId As String
        Public Sub New(ByVal userId As String)
            Me.UserId = userId
        End Sub
    End Class

    ''' <summary>
    ''' RunLocal keeps creation on the client, since no database access is needed.
    ''' </summary>
    <RunLocal()> _
    Private Sub DataPortal_Create(ByVal criteria As Criteria)
        ' no db access 
        ' just output a not persisted object 
        Me._userId = criteria.UserId
        Me.ValidationRules.CheckRules()
    End Sub

    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Using cn As New SqlClient.SqlConnection(velvatix.Helper.Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
    End Sub

    Private Sub ExecuteFetch(ByVal cn As SqlClient.SqlConnection, ByVal criteria As Criteria)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_OD_Select"
            cm.Parameters.AddWithValue("@OD", criteria.UserId)
            ' FetchObject reads only the first row of the result.
            Using dr As New SafeDataReader(cm.ExecuteReader)
                FetchObject(dr)
                ' Rules are checked after loading, so the object's validity reflects its stored
                ' values, for example a role that OGInfoList no longer knows.
                ValidationRules.CheckRules()
                FetchChildren(dr)
            End Using
        End Using
    End Sub

    Private Sub FetchObject(ByVal dr As SafeDataReader)
        ' fetch and load parent properties
        dr.Read()
        Me._userId = dr.GetString("USER_ID").Trim()
        _data = dr.GetString("SUN_DATA").Trim()
        ' Each field is cut from SUN_DATA by name using the schemaOD layout, then trimmed so
        ' surrounding spaces in the stored value do not reach the properties.
        Me._name = TableSchema.GetSubData(RES_SchemaOD, "_name", _data).Trim
        Me._roleId = TableSchema.GetSubData(RES_SchemaOD, "_roleId", _data).Trim
        Me._transDrv = TableSchema.GetSubData(RES_SchemaOD, "_transDrv", _data).Trim
        Me._printDrv = TableSchema.GetSubData(RES_SchemaOD, "_printDrv", _data).Trim
        Me._workDrv = TableSchema.GetSubData(RES_SchemaOD, "_workDrv", _data).Trim
        Me._lang = TableSchema.GetSubData(RES_SchemaOD, "_lang", _data).Trim
    End Sub

    Private Sub FetchChildren(ByVal dr As SafeDataReader)
        ' fetch children 
    End Sub

    Protected Overrides Sub DataPortal_Insert()
        Using cn As New SqlClient.SqlConnection(velvatix.Helper.Database.LanletecConnection)
            cn.Open()
            ' Insert new object 
            ExecuteInsert(cn)
            ' Insert children 
            UpdateChildren(cn)
        End Using
    End Sub

    Private Sub ExecuteInsert(ByVal cn As SqlClient.SqlConnection)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            ' Uses the same procedure and parameter builder as ExecuteUpdate.
            cm.CommandText = "velvatix_SSINSTAL_InsertUpdate"
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub AddInsertParameters(ByVal cm As SqlClient.SqlCommand)
        ' add parameters and value 
        cm.Parameters.AddWithValue("@INS_TB", STR_ODN)
        cm.Parameters.AddWithValue("@INS_KEY", Me._userId)
        ' The table code and user id are written into _data before the fields, so a new or cloned
        ' record carries its own key inside SUN_DATA.
        velvatix.Helper.Str.Fill(_data, 1, 6, STR_ODN & _userId, " "c)
        ' Each SetSubData call rewrites _data by reference, and the resulting string is sent as
        ' @SUN_DATA at the end.
        TableSchema.SetSubData(RES_SchemaOD, "_name", _name, _data)
        TableSchema.SetSubData(RES_SchemaOD, "_roleId", Me._roleId, _data)
        ' A fetched user holds no password, so an amend keeps the stored one unless a new one is given.
        If Me.IsNew OrElse Me._password.Length > 0 Then TableSchema.SetSubData(RES_SchemaOD, "_password", velvatix.Helper.StrUtilities.Hash(Me._password), _data)
        TableSchema.SetSubData(RES_SchemaOD, "_transDrv", Me._transDrv, _data)
        TableSchema.SetSubData(RES_SchemaOD, "_printDrv", Me._printDrv, _data)
        TableSchema.SetSubData(RES_SchemaOD, "_workDrv", Me._workDrv, _data)
        TableSchema.SetSubData(RES_SchemaOD, "_lang", Me._lang, _data)
        cm.Parameters.AddWithValue("@SUN_DATA", _data)
    End Sub

    Protected Overrides Sub DataPortal_Update()
        Using cn As New SqlClient.SqlConnection(velvatix.Helper.Database.LanletecConnection)
            cn.Open()
            ' update object 
            If MyBase.IsDirty Then
                ExecuteUpdate(cn)
            End If
            ' update child collection 
            UpdateChildren(cn)
        End Using
    End Sub

    Private Sub ExecuteUpdate(ByVal cn As SqlClient.SqlConnection)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_SSINSTAL_InsertUpdate"
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub UpdateChildren(ByVal cn As SqlClient.SqlConnection)
        ' update children 
    End Sub

    ''' <summary>
    ''' Deleting a loaded instance reuses the criteria-based delete with the object's own user id.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()
        DataPortal_Delete(New Criteria(Me._userId))
    End Sub

    Private Sub DataPortal_Delete(ByVal criteria As Criteria)
        Using cn As New SqlClient.SqlConnection(velvatix.Helper.Database.LanletecConnection)
            cn.Open()
            ' delete object 
            ExecuteDelete(cn, criteria)
            ' delete children 
        End Using
    End Sub

    Private Sub ExecuteDelete(ByVal cn As SqlClient.SqlConnection, ByVal criteria As Criteria)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_OD_Delete"
            ' Only the user id is passed to the delete procedure.
            cm.Parameters.AddWithValue("@OD", criteria.UserId)
            cm.ExecuteNonQuery()
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' Answers from the cached ODInfoList, so a user added after the list was loaded is not found
    ''' until InvalidateCache is called.
    ''' </summary>
    Public Shared Function Exists(ByVal userId As String) As Boolean
        Return ODInfoList.ContainsCode(userId)
    End Function

    Public Function CommandOf(ByVal shortcut As String) As String Implements velvatix.Helper.IGenPartObject.CommandOf
        Return Helper.Action.CommandOf(shortcut)
    End Function

    ''' <summary>
    ''' Fetches a fresh OD from the database on each call, taking the id as a user id.
    ''' </summary>
    Public Function getBO(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO
        Return OD.GetOD(id)
    End Function

    Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands
        Return Helper.Action.StandardReferenceCommands
    End Function

    Public Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName
        Return Me.GetType.ToString
    End Function

    Public Function myName() As String Implements velvatix.Helper.IGenPartObject.myName
        Return "OD"
    End Function

    ''' <summary>
    ''' Returns the shared cached list itself, so every caller sees the same instance.
    ''' </summary>
    Public Function myQueryList() As System.Collections.IList Implements velvatix.Helper.IGenPartObject.myQueryList
        Return ODInfoList.GetODInfoList
    End Function

End Class
End Namespace
