Option Strict On
Option Explicit On

Imports Csla
Imports Csla.Data
Imports System.Data
Imports Csla.Validation
Imports System.Data.SqlClient
Imports System.Text
Imports velvatix.Helper


Namespace PS
''' <summary>
''' Editable record of one role's permissions on one database, keyed by role and database. The
''' permission string holds a header from schema SchemaOP, then one character per dictionary entry
''' starting at field "_data". OPDList holds the same characters as objects.
''' </summary>
<Serializable()> _
Public Class OP
    Inherits BusinessBase(Of OP)
    Implements Helper.IGenPartObject

    Private Const STR_POP As String = "POP"

#Region " Business Properties and Methods "

    Public Const RES_SchemaOP As String = "SchemaOP"


    '  <summary>Declare key variable names for each field to be retrieved</summary>
    Private _roleId As String = String.Empty
    Private _dtb As String = String.Empty
    Private _defaultPermission As String = String.Empty
    Private _OPDATA As String = String.Empty


    ''' <summary>
    ''' Starts as a copy of the list cached in OPDs, with every Permission a blank. Each call to
    ''' GetOPDs resets the cached list itself, so this object keeps its own copy.
    ''' </summary>
    Private _opds As OPDs = OPDs.GetOPDs.Clone()


    '  <summary>
    '  Define properties for databinding
    '  </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property RoleId() As String
        Get
            Return _roleId
        End Get
    End Property

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Dtb() As String
        Get
            Return _dtb
        End Get
    End Property

    Public Property OPDATA() As String
        Get
            Return _OPDATA
        End Get
        Set(ByVal Value As String)

            ' Trailing blanks are ignored here, so a value that differs only by padding does not
            ' rebuild the list.
            If _OPDATA.TrimEnd <> Value.TrimEnd _
                Then
                _OPDATA = Value
                ' PopulateOPDs fills and returns the shared cached list. Clone gives this object
                ' its own list to edit.
                _opds = OPDs.PopulateOPDs(_OPDATA).Clone()
            End If
        End Set
    End Property
    Public Property DefaultPermission() As String
        Get
            Return _defaultPermission
        End Get
        Set(ByVal value As String)

            If Not _defaultPermission.Equals(Nz(value, String.Empty)) Then
                _defaultPermission = value
                PropertyHasChanged("DefaultPermission")
            End If
        End Set
    End Property

    Public ReadOnly Property OPDList() As OPDs
        Get
            Return _opds
        End Get
    End Property

    ''' <summary>
    ''' An invalid permission entry makes the whole object invalid, so IsSavable is false and Save
    ''' throws.
    ''' </summary>
    Public Overrides ReadOnly Property IsValid() As Boolean
        Get
            Return (MyBase.IsValid AndAlso _
                _opds.IsValid)
        End Get
    End Property

    ''' <summary>
    ''' An edit to a single entry makes the object dirty, even when none of its own fields changed.
    ''' </summary>
    Public Overrides ReadOnly Property IsDirty() As Boolean
        Get
            Return (MyBase.IsDirty OrElse _
                _opds.IsDirty)
        End Get
    End Property

    Protected Overrides Function GetIdValue() As Object
        ' Key format "roleId:dtb", for example "R1" and "DB" give "R1:DB". NewBO, GetBO and Exists
        ' take the same format.
        Return String.Format("{0}:{1}", _roleId, _dtb)
    End Function

    Private Sub Copy_OPDs_To_OPData()
        ' Entry i goes to the 1-based position lStart + i. With lStart 4 and 10 entries the buffer
        ' is 13 blanks, entry 0 lands at index 3 and entry 9 at index 12.
        Dim lStart As Integer = TableSchema.FieldStart(RES_SchemaOP, "_data")
        Dim sbNewData As New System.Text.StringBuilder
        sbNewData.Capacity = OPDList.Count + lStart - 1
        sbNewData.Append(" ".PadRight(sbNewData.Capacity))
        Dim i As Integer
        For i = 0 To OPDList.Count - 1
            sbNewData.Chars(i + lStart - 1) = CChar(Nz(OPDList.Item(i).Permission, " "))
        Next
        ' Trailing unset entries are not stored. On load, entries past the end of the string keep
        ' the blank that GetOPDs set.
        _OPDATA = sbNewData.ToString.TrimEnd
        ' DataPortal_Update tests only MyBase.IsDirty. Without this, edits made only in the list
        ' would never be written.
        MarkDirty()

    End Sub

    '  <summary>Rules.  Only one rule can trigger on each property.  Thus the sequence is 
    '  important.  All rules report back through the Rule Context structure which contains the object, Description
    '  and Severity.</summary>
    '  <remarks>  Severity can have values such as Info, Pass, Warning or Error.</remarks>

    Private Sub AddSharedCommonRules()
        ' Role id may be at most 5 characters and database id at most 3.
        ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New CommonRules.MaxLengthRuleArgs("RoleId", 5))
        ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New CommonRules.MaxLengthRuleArgs("Dtb", 3))
        ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, "DefaultPermission")
        ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, New CommonRules.RegExRuleArgs("DefaultPermission", "[Y,y,N,n]"))
    End Sub
    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()

        MyBase.AddBusinessRules()
    End Sub

    '  <summary>Add the function for authorization using the Permission Framewrok</summary>
    Public Shared Function CanGetObject() As Boolean
        Return Permission.isPermited(GetType(OD).ToString)
    End Function

    ''' <summary>
    ''' 'Pay attention to upper case of this function
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function CanAddObject() As Boolean
        ' Permission key is the full type name plus an upper-case verb, for example
        ' "velvatix.Security.PS.OP.CREATE".
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(OP).ToString, "Create".ToUpper))
    End Function
    Public Shared Function CanEditObject() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(OP).ToString, "Amend".ToUpper))
    End Function
    Public Shared Function CanDeleteObject() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(OP).ToString, "Delete".ToUpper))
    End Function

#End Region

#Region " Factory Methods "

    '  <summary>Use DataPortal to get a new object.  And cast the data object</summary>
    '  <remarks>
    '  The Business Object should not be constructed directly.  Instead it is constructed
    '  via a call to the data portal.
    ' </remarks>
    Private Sub New()
        ' Prevent direct creation
    End Sub

    ''' <summary>
    ''' Generate a blank new object
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function BlankOP() As Object
        ' Bypasses the DataPortal: keys stay empty and no rules are checked.
        Return New OP()
    End Function

    Public Shared Function NewOP(ByVal roleId As String, ByVal dtb As String) As OP
        Return DataPortal.Create(Of OP)(New Criteria(roleId, dtb))
    End Function

    ''' <summary>
    ''' Define a function to get a specfied object based upon its Id.  This is used by the method and
    ''' export function to avoid any type casting
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <returns></returns>
    Public Shared Function NewBO(ByVal ID As String) As OP
        Dim stk1, stk2 As Object
        ' The first match is the text before the first colon and the next match is the text after
        ' it. "R1:DB" gives "R1" and "DB". An ID with no colon gives an empty database id, and
        ' text after a second colon is dropped.
        stk1 = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString
        stk2 = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString
        Return NewOP(CStr(stk1), CStr(stk2))
    End Function


    '  <summary>Use DataPortal to retreive an object.</summary>
    Public Shared Function GetOP(ByVal roleId As String, ByVal dtb As String) As OP
        GetOP = DataPortal.Fetch(Of OP)(New Criteria(roleId, dtb))
        ' FetchObject loads only the string, so the list is filled here after the fetch.
        GetOP._opds = OPDs.PopulateOPDs(GetOP._OPDATA).Clone()
    End Function

    ''' <summary>
    ''' Define a function to get a specfied object based upon its Id.  This is used by the method and
    ''' export function to avoid any type casting
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <returns></returns>
    Public Shared Function GetBO(ByVal ID As String) As OP
        Dim stk1, stk2 As Object
        stk1 = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString
        stk2 = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString
        Return GetOP(CStr(stk1), CStr(stk2))
    End Function

    '  <summary>Use DataPortal to delete an object.</summary>
    Public Shared Sub DeleteOP(ByVal roleId As String, ByVal dtb As String)
        DataPortal.Delete(New Criteria(roleId, dtb))
    End Sub

    '  <summary>This will over-ride the Save function and first perform a check of the dirty flag and
    '  a check of the IsValid.</summary>

    Public Overrides Function Save() As OP
        Dim bReturn As OP

        ' Save throws instead of returning the object unchanged when there is nothing to save.
        If Not IsDirty Then
            Throw New Validation.ValidationException(ResStr("NOTDIRTY"))
        ElseIf Not IsSavable Then
            Throw New ValidationException("NOTSAVABLE")
        End If

        ' Must run before the base Save so the string written to the database reflects the list
        ' edits.
        Copy_OPDs_To_OPData()
        ' Ends any edit level opened by BeginEdit before the base Save runs.
        ApplyEdit()
        bReturn = MyBase.Save()

        Return bReturn
    End Function

    '  <summary> Creates a copy of the current object with new primary keys</summary>
    Public Function CloneOP(ByVal roleId As String, ByVal dtb As String) As OP
        Dim newOP As OP

        newOP = CType(Clone(), OP)
        newOP._roleId = roleId
        newOP._dtb = dtb
        ' MarkNew makes the next save go through the insert path.
        newOP.MarkNew()

        ' Rules run again because the new keys are length-checked.
        newOP.ValidationRules.CheckRules()

        Return newOP

    End Function

#End Region

#Region " Data Access "

    ''' <summary>Use DataPortal to create an object</summary>
    <RunLocal()> _
    Private Sub DataPortal_Create(ByVal criteria As Criteria)
        ' A new object starts with every permission blank. Rules run now so the missing
        ' DefaultPermission shows as broken straight away.
        _roleId = criteria.RoleId
        _dtb = criteria.Dtb
        _opds = OPDs.GetOPDs.Clone()

        ValidationRules.CheckRules()

    End Sub

    '  <summary>Use DataPortal to Read an object.  Note that this will invoke the ExecuteFetch Statement
    '            which can be overloaded.</summary>
    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Dim cn As New SqlConnection(velvatix.Helper.Database.LanletecConnection)
        Using (cn)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
    End Sub

    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        Dim cm As SqlCommand = cn.CreateCommand()

        Try
            With cm
                .CommandType = CommandType.StoredProcedure
                .CommandText = "velvatix_OP_Select"
                .Parameters.AddWithValue("@OG", criteria.RoleId)
                .Parameters.AddWithValue("@DTB", criteria.Dtb)

                Using dr As New SafeDataReader(.ExecuteReader())
                    FetchObject(dr)
                    ValidationRules.CheckRules()
                End Using
            End With
        Finally
            If Not cm Is Nothing Then
                cm.Dispose()
            End If
        End Try
    End Sub

    Private Sub FetchObject(ByVal dr As SafeDataReader)
        If Not dr.Read() Then Throw New DataException(String.Format(ResStr("NOSUCHITEM"), ResStr("OP"), String.Empty))
        ' Keys are trimmed, so padded column values still match the keys built elsewhere.
        _roleId = dr.GetString("ROLE_ID").Trim()
        _dtb = dr.GetString("DB_ID").Trim()
        _OPDATA = dr.GetString("OPD_DATA").TrimEnd()
        ' The default permission is not a column of its own. It is read out of the header part of
        ' OPD_DATA.
        _defaultPermission = TableSchema.GetSubData(RES_SchemaOP, "_defaultPermission", _OPDATA)

    End Sub

    '  <summary>
    '  Use DataPortal to Insert an object.  Note that this routine calls ExecuteInsert 
    '  which could be overloaded.</summary>
    Protected Overrides Sub DataPortal_Insert()
        Dim cn As New SqlConnection(velvatix.Helper.Database.LanletecConnection)

        Using (cn)
            cn.Open()
            ExecuteInsert(cn)
        End Using

    End Sub

    Private Sub ExecuteInsert(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand()
            With cm
                .CommandType = CommandType.StoredProcedure
                .CommandText = "velvatix_SSINSTAL_InsertUpdate"

                AddInsertParameters(cm)

                .ExecuteNonQuery()
            End With
        End Using
    End Sub

    Private Sub AddInsertParameters(ByVal cm As SqlCommand)

        ' Insert and update share one procedure. @INS_TB and @INS_KEY identify the record to it.
        cm.Parameters.AddWithValue("@INS_TB", STR_POP)

        Dim sData As String = String.Empty
        ' The key is the role and database ids laid out in their SchemaOP fields of a fresh
        ' string.
        TableSchema.SetSubData(RES_SchemaOP, "_roleId", _roleId, sData)
        TableSchema.SetSubData(RES_SchemaOP, "_dtb", _dtb, sData)
        cm.Parameters.AddWithValue("@INS_KEY", sData)
        ' The default permission is written into the header of the same string that carries the
        ' permission characters.
        TableSchema.SetSubData(RES_SchemaOP, "_defaultPermission", _defaultPermission, _OPDATA)
        cm.Parameters.AddWithValue("@SUN_DATA", _OPDATA)


    End Sub
    '  <summary>Use DataPortal to Update an object.  Note that this routine calls ExecuteUpdate 
    '  which could be overloaded.</summary>
    Protected Overrides Sub DataPortal_Update()
        Dim cn As New SqlConnection(velvatix.Helper.Database.LanletecConnection)
        Try
            cn.Open()
            ' Save's Copy_OPDs_To_OPData calls MarkDirty, so edits made only in the list also
            ' reach this point.
            If MyBase.IsDirty Then
                ExecuteUpdate(cn)
            End If
        Finally
            If Not cn Is Nothing Then
                cn.Dispose()
            End If

        End Try
    End Sub

    Private Sub ExecuteUpdate(ByVal cn As SqlConnection)

        Using cm As SqlCommand = cn.CreateCommand()
            With cm
                .CommandType = CommandType.StoredProcedure
                .CommandText = "velvatix_SSINSTAL_InsertUpdate"

                AddInsertParameters(cm)


                .ExecuteNonQuery()
            End With
        End Using
    End Sub

    '  <summary>Use DataPortal to delete an object.  Note that this method is invoked when
    '  following a user action to complete deletion</summary>
    Protected Overrides Sub DataPortal_DeleteSelf()
        ' Deletes by this object's own current keys.
        DataPortal_Delete(New Criteria(_roleId, _dtb))
    End Sub

    Private Sub DataPortal_Delete(ByVal criteria As Criteria)

        Dim cn As New SqlConnection(velvatix.Helper.Database.LanletecConnection)
        Using (cn)
            cn.Open()
            ExecuteDelete(cn, criteria)
        End Using

    End Sub

    Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)

        Using cm As SqlCommand = cn.CreateCommand()
            With cm
                .CommandType = CommandType.StoredProcedure
                .CommandText = "velvatix_OP_Delete"
                .Parameters.AddWithValue("@OG", criteria.RoleId)
                .Parameters.AddWithValue("@DTB", criteria.Dtb)

                .ExecuteNonQuery()
            End With
        End Using

    End Sub

#End Region

    ''' <summary>
    ''' Serializable because it is passed through the DataPortal.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria

        Public RoleId As String
        Public Dtb As String

        Public Sub New(ByVal roleId As String, ByVal dtb As String)
            Me.RoleId = roleId
            Me.Dtb = dtb
        End Sub

    End Class

    Public Shared Function Exists(roleId As String, dtb As String) As Boolean
        Return Exists(String.Format("{0}:{1}", roleId, dtb))
    End Function
    ''' <summary>
    ''' Checks the OPInfoList read-only list, not the database, using a "roleId:dtb" key.
    ''' </summary>
    Public Shared Function Exists(ID As String) As Boolean
        Dim pkID As String = ID
        Dim RetInfo As OPInfo = Nothing
        Return OPInfoList.ContainsCode(pkID, RetInfo)
    End Function

    Public Function CommandOf(ByVal shortcut As String) As String Implements Helper.IGenPartObject.CommandOf
        Return Helper.Action.CommandOf(shortcut)
    End Function

    ''' <summary>
    ''' Takes the same "roleId:dtb" id as GetBO.
    ''' </summary>
    Public Function getPartBO(ByVal id As String) As Object Implements Helper.IGenPartObject.getBO
        Return GetBO(id)
    End Function

    Public Function myCommands() As String() Implements Helper.IGenPartObject.myCommands
        Return Helper.Action.StandardReferenceCommands
    End Function

    Public Function myFullName() As String Implements Helper.IGenPartObject.myFullName
        Return Me.GetType.ToString
    End Function

    Public Function myName() As String Implements Helper.IGenPartObject.myName
        Return "OP"
    End Function

    Public Function myQueryList() As System.Collections.IList Implements Helper.IGenPartObject.myQueryList
        Return OPInfoList.GetOPInfoList

    End Function

End Class
End Namespace
