' Editable CSLA root object for one role record, keyed by role id, holding a role name and two
' integer settings, PassLen and PasInterval. Factory methods call the DataPortal, which runs the
' private DataPortal_ methods. A fetch reads ROLE_ID and SUN_DATA and unpacks the other values
' from the packed SUN_DATA text using the "schemaOG" table schema. Insert and update repack that
' text and send it in one stored procedure call. The same schema drives validation: its Required
' and RegexPattern entries become rules in AddBusinessRules, and Save refuses to run unless the
' object is dirty and savable.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Csla
Imports Csla.Data
Imports System.Collections.Generic
Imports System.Text
Imports Csla.Validation
Imports velvatix.Helper

Namespace PS
    ''' <summary>
    ''' OG (editable root object).
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    <Serializable()> _
    Public Class OG
        Inherits BusinessBase(Of OG)
        Implements velvatix.Helper.IGenPartObject

#Region " Constants and Members "
        ''' <summary>
        ''' Names the table schema that TableSchema uses for both the validation rules and the
        ''' packing of SUN_DATA. OGInfo reads it too, which is why it is Friend.
        ''' </summary>
        Friend Const RES_SchemaOG As String = "schemaOG" 'keep its value the same as its name.

        Private Const STR_POG As String = "POG"

        Private _roleId As String = String.Empty
        Private _roleName As String = String.Empty
        Private _passLen As Integer = 0
        Private _pasInterval As Integer = 0

        ''' <summary>
        ''' Packed record text from SUN_DATA. RoleName, PassLen and PasInterval are slices of it:
        ''' they are extracted on fetch and written back into it before each insert or update.
        ''' </summary>
        Private _data As String = String.Empty

#End Region

#Region " Properties and Methods "

        ''' <summary>
        ''' Each setter first calls CanWriteProperty, which throws when writing is denied. It turns
        ''' Nothing into an empty string and calls PropertyHasChanged only when the value really
        ''' differs, so assigning the same value leaves IsDirty unchanged.
        ''' </summary>
        Public Property RoleID() As String
            Get
                Return _roleId
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("RoleID", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _roleId.Equals(Value) Then
                    _roleId = Value
                    PropertyHasChanged("RoleID")
                End If
            End Set
        End Property

        Public Property RoleName() As String
            Get
                Return _roleName
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("RoleName", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _roleName.Equals(Value) Then
                    _roleName = Value
                    PropertyHasChanged("RoleName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Follows the same pattern as the string properties, without the Nothing check. No range
        ''' is enforced here, so zero or negative values are kept unless a schema regex rule rejects
        ''' them.
        ''' </summary>
        Public Property PassLen() As Integer
            Get
                Return _passLen
            End Get
            Set(ByVal Value As Integer)
                CanWriteProperty("PassLen", True)
                If Not _passLen.Equals(Value) Then
                    _passLen = Value
                    PropertyHasChanged("PassLen")
                End If
            End Set
        End Property

        Public Property PasInterval() As Integer
            Get
                Return _pasInterval
            End Get
            Set(ByVal Value As Integer)
                CanWriteProperty("PasInterval", True)
                If Not _pasInterval.Equals(Value) Then
                    _pasInterval = Value
                    PropertyHasChanged("PasInterval")
                End If
            End Set
        End Property



        ''' <summary>
        ''' CSLA uses this value as the object's identity, so two OG instances with the same role id
        ''' compare equal.
        ''' </summary>
        Protected Overrides Function GetIdValue() As Object
            Return _roleId
        End Function

        ''' <summary>
        ''' Loads the whole object from the database on every call just to read PassLen. RoleID must
        ''' convert to String. An unknown role id makes FetchObject throw a DataException instead of
        ''' returning a default.
        ''' </summary>
        Public Shared Function MinPassLen(ByVal RoleID As Object) As Integer

            Return DataPortal.Fetch(Of OG)(New Criteria(CType(RoleID, String))).PassLen
        End Function

#End Region

#Region " Business Rules "
        ''' <summary>
        ''' Turns each schema field into rules keyed by its FieldName. Required equal to "Y", in
        ''' either case, adds StringRequired, and a non-empty RegexPattern adds RegExMatch. For
        ''' example, a field with Required "y" and a pattern gets both rules. FieldName must match a
        ''' property name for the rule to read a value.
        ''' </summary>
        Private Sub AddSharedCommonRules()
            For Each temData As Field In TableSchema.GetTableSchema(RES_SchemaOG)
                If temData.Required.ToUpper = "Y" Then
                    ValidationRules.AddRule(AddressOf CommonRules.StringRequired, temData.FieldName)
                End If
                If Not String.IsNullOrEmpty(temData.RegexPattern) Then
                    ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs(temData.FieldName, temData.RegexPattern))
                End If
            Next
        End Sub

        Protected Overrides Sub AddBusinessRules()
            AddSharedCommonRules()

            ' add your own business rule overrides here
            MyBase.AddBusinessRules()
        End Sub

#End Region

#Region " Factory Methods "

        Public Shared Function CanGetObject() As Boolean
            ' The permission key is the full type name, e.g. "velvatix.Security.PS.OG". The add,
            ' edit and delete checks append ".CREATE", ".AMEND" or ".DELETE".
            Return Permission.isPermited(GetType(OG).ToString())
        End Function

        Public Shared Function CanAddObject() As Boolean
            Return Permission.isPermited(String.Format("{0}.{1}", GetType(OG).ToString(), "Create".ToUpper()))
        End Function

        Public Shared Function CanEditObject() As Boolean
            Return Permission.isPermited(String.Format("{0}.{1}", GetType(OG).ToString(), "Amend".ToUpper()))
        End Function

        Public Shared Function CanDeleteObject() As Boolean
            Return Permission.isPermited(String.Format("{0}.{1}", GetType(OG).ToString(), "Delete".ToUpper()))
        End Function

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Creates the instance directly, without the DataPortal, so DataPortal_Create does not
        ''' run: the role id stays empty and no rules have been checked yet.
        ''' </summary>
        Public Shared Function BlankOG() As OG
            Return New OG()
        End Function

        ''' <summary>
        ''' Goes through DataPortal_Create, which sets the role id and runs CheckRules, so broken
        ''' rules for blank fields show at once.
        ''' </summary>
        Public Shared Function NewOG(ByVal roleId As String) As OG
            Return DataPortal.Create(Of OG)(New Criteria(roleId))
        End Function

        Public Shared Function NewBO(ByVal roleId As String) As OG
            Return OG.NewOG(roleId)
        End Function


        Public Shared Function GetOG(ByVal roleId As String) As OG
            Return DataPortal.Fetch(Of OG)(New Criteria(roleId))
        End Function

        ''' <summary>
        ''' GetBO is the name that GetBusinessObject and OGInfoList call; it is the same database
        ''' fetch as GetOG.
        ''' </summary>
        Public Shared Function GetBO(ByVal roleId As String) As OG
            Return OG.GetOG(roleId)
        End Function

        ''' <summary>
        ''' Deletes by role id without loading the object first.
        ''' </summary>
        Public Shared Sub DeleteOG(ByVal roleId As String)
            DataPortal.Delete(New Criteria(roleId))
        End Sub

        ''' <summary>
        ''' Throws a ValidationException with a resource message when nothing has changed, or when
        ''' the object is not savable, for example because of broken rules. Only after both checks
        ''' does the base Save pick insert, update or delete.
        ''' </summary>
        Public Overloads Overrides Function Save() As OG
            If Not Me.IsDirty Then Throw New Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
            If Not Me.IsSavable Then Throw New Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("CA")))
            Return MyBase.Save()
        End Function


        ''' <summary>
        ''' Copies the object under a new role id. Clone makes a deep copy, the key is replaced,
        ''' MarkNew makes the next Save insert rather than update, and ApplyEdit ends any edit
        ''' levels carried over. The copied _data still starts with the old key, but
        ''' AddInsertParameters rewrites that prefix on save.
        ''' </summary>
        Public Function Cloneog(ByVal CloningCode As String) As OG
            Dim D As OG = Clone()
            D._roleId = CloningCode
            D.MarkNew()
            D.ApplyEdit()
            Return D
        End Function

#End Region

#Region " Data Access Methods "

        ''' <summary>
        ''' RunLocal keeps creation on the calling machine; nothing is read from the database.
        ''' </summary>
        <RunLocal()> _
        Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
            _roleId = criteria.RoleId
            ValidationRules.CheckRules()
        End Sub


        ''' <summary>
        ''' The Using block closes the connection even when FetchObject throws.
        ''' </summary>
        Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
            Using cn As New SqlConnection(velvatix.Helper.Database.LanletecConnection)
                cn.Open()
                ExecuteFetch(cn, criteria)
            End Using
        End Sub

        ''' <summary>
        ''' Rules are checked after the values load, so a stored record that breaks the current
        ''' schema rules shows as invalid straight after the fetch.
        ''' </summary>
        Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_OG_Select"
                cm.Parameters.AddWithValue("@OG", criteria.RoleId)
                Using dr As New SafeDataReader(cm.ExecuteReader)
                    FetchObject(dr)
                    ValidationRules.CheckRules()
                    FetchChildren(dr)
                End Using
            End Using
        End Sub


        ''' <summary>
        ''' Only the first row is used, and the method throws when there is none. TryParse leaves 0
        ''' when a slice is empty or not a number: "8" gives PassLen 8, while "" or "x" gives 0.
        ''' </summary>
        Private Sub FetchObject(ByVal dr As SafeDataReader)
            ' Value properties
            If Not dr.Read() Then Throw New DataException(String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("OG"), String.Empty)) ' must read
            _roleId = dr.GetString("ROLE_ID").Trim
            _data = dr.GetString("SUN_DATA").Trim
            _roleName = TableSchema.GetSubData(RES_SchemaOG, "_roleName", _data)
            Int32.TryParse(TableSchema.GetSubData(RES_SchemaOG, "_passLen", _data), _passLen)
            Int32.TryParse(TableSchema.GetSubData(RES_SchemaOG, "_pasInterval", _data), _pasInterval)

        End Sub

        Private Sub FetchChildren(ByVal dr As SafeDataReader)
        End Sub

        ''' <summary>
        ''' Runs when Save is called on a new object.
        ''' </summary>
        Protected Overloads Overrides Sub DataPortal_Insert()
            Using cn As New SqlConnection(velvatix.Helper.Database.LanletecConnection)
                cn.Open()
                ExecuteInsert(cn)
            End Using
        End Sub

        ''' <summary>
        ''' Insert and update send the identical procedure call and parameters.
        ''' </summary>
        Private Overloads Sub ExecuteInsert(ByVal cn As SqlConnection)
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_SSINSTAL_InsertUpdate"
                AddInsertParameters(cm)
                cm.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' Rebuilds _data before sending it, starting from the last fetched text, or an empty
        ''' string for a new object. The front is filled with the tag and role id, so "POG" and
        ''' "ADM" give "POGADM". Each property is then written into its schema slot, with the
        ''' integers written as text.
        ''' </summary>
        Private Overloads Sub AddInsertParameters(ByVal cm As SqlCommand)
            cm.Parameters.AddWithValue("@INS_TB", STR_POG)
            cm.Parameters.AddWithValue("@INS_KEY", _roleId)
            velvatix.Helper.Str.Fill(_data, 1, 6, STR_POG & _roleId, " "c)
            TableSchema.SetSubData(RES_SchemaOG, "_roleName", _roleName, _data)
            TableSchema.SetSubData(RES_SchemaOG, "_passLen", CStr(_passLen), _data)
            TableSchema.SetSubData(RES_SchemaOG, "_pasInterval", CStr(_pasInterval), _data)
            cm.Parameters.AddWithValue("@SUN_DATA", _data)
        End Sub


        ''' <summary>
        ''' The connection is opened even when the object is not dirty; only the command is skipped.
        ''' </summary>
        Protected Overloads Overrides Sub DataPortal_Update()
            Using cn As New SqlConnection(velvatix.Helper.Database.LanletecConnection)
                cn.Open()
                If MyBase.IsDirty Then ExecuteUpdate(cn)
            End Using
        End Sub

        Private Overloads Sub ExecuteUpdate(ByVal cn As SqlConnection)
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_SSINSTAL_InsertUpdate"
                AddInsertParameters(cm)
                cm.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' Runs when an object marked for deletion is saved, and reuses the criteria path with the
        ''' object's own key.
        ''' </summary>
        Protected Overloads Overrides Sub DataPortal_DeleteSelf()
            DataPortal_Delete(New Criteria(_roleId))
        End Sub

        Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)
            Using cn As New SqlConnection(velvatix.Helper.Database.LanletecConnection)
                cn.Open()
                ExecuteDelete(cn, criteria)
            End Using
        End Sub

        Private Overloads Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_OG_Delete"
                cm.Parameters.AddWithValue("@OG", criteria.RoleId)
                cm.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' Checks the shared OGInfoList instead of querying the table directly; the matched info is
        ''' thrown away.
        ''' </summary>
        Public Shared Function Exists(ByVal roleId As String) As Boolean
            Dim listCode As String = roleId
            Dim dfInfo As OGInfo = Nothing
            Return OGInfoList.ContainsCode(listCode, dfInfo)
        End Function

#End Region

        ' Should call the Helper version of Action, this is kept here for compatibility
        Public Function CommandOf(ByVal shortcut As String) As String _
            Implements velvatix.Helper.IGenPartObject.CommandOf
            Return velvatix.Helper.Action.CommandOf(shortcut)
        End Function


        ''' <summary>
        ''' Each call fetches a fresh object from the database through GetBO.
        ''' </summary>
        Public Function GetBusinessObject(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO
            Return GetBO(id)
        End Function


        Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands
            Return velvatix.Helper.Action.StandardReferenceCommands
        End Function

        ''' <summary>
        ''' Returns the runtime type name, while myName returns the fixed short name.
        ''' </summary>
        Public Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName
            Return Me.GetType.ToString
        End Function

        Public Function myName() As String Implements velvatix.Helper.IGenPartObject.myName
            Return "OG"
        End Function

        Public Function myQueryList() As System.Collections.IList Implements velvatix.Helper.IGenPartObject.myQueryList
            Return OGInfoList.GetOGInfoList
        End Function

#Region " Criteria "

        ''' <summary>
        ''' Serializable so the DataPortal can pass it across a process boundary.
        ''' </summary>
        <Serializable()> _
        Private Class Criteria
            Public RoleId As String
            Public Sub New(ByVal roleId As String)
                Me.RoleId = roleId
            End Sub

        End Class

#End Region

    End Class

End Namespace
