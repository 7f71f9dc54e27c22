' Models one record of a reference table kept in SSRFMSC rows whose SUN_TB is 'AND', as a CSLA
' business object keyed by a two-character category and a one-character subcategory, with its
' other fields packed into fixed-width slices of SUN_DATA. The shared factory methods go through
' DataPortal to the DataPortal_* handlers; each handler opens its own connection and hands it to
' an Execute* helper. Insert and update send the same stored procedure with the same parameters.
' Saving, and any data portal call that completes on the server, clears the NDInfoList cache,
' which Exists reads. KeyDuplicated skips that cache and asks the database through the nested
' ExistsCommand.
#Region " Imports "

Imports Csla
Imports Csla.Validation
Imports System.Data.SqlClient
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports velvatix.Helper.SatResourceProxy

#End Region

Namespace LA
<Serializable()> _
Public Class ND
    Inherits BusinessBase(Of ND)
    Implements IGenPartObject, IInfo

#Region " Business Methods "

#Region " Properties "
    ''' <summary>
    ''' Taken from the current context when the object is constructed and sent as SUN_DB by fetch,
    ''' insert/update and delete, so every call on one instance targets the same database code.
    ''' </summary>
    Private _DTB As String = Context.velvatixContext.CurrentBECode
    ''' <summary>
    ''' Sent as SUN_TB on insert/update and delete. The fetch query writes the same 'AND' as a
    ''' literal, so the two must change together.
    ''' </summary>
    Const _SUNTB As String = "AND"
    ''' <summary>
    ''' Category and subcategory have no setters. Only DataPortal_Create, FetchObject and CloneND
    ''' assign them.
    ''' </summary>
    Private _category As String = String.Empty
    Private _subCategory As String = String.Empty
    Private _lookUp As String = String.Empty
    Private _description As String = String.Empty
    Private _shortDesc As String = String.Empty
    Private _mask As String = String.Empty
    ''' <summary>
    ''' Both flags keep their SUN_DATA text form: "Y" means set, and anything else means not set.
    ''' </summary>
    Private _nonValidated As String = String.Empty
    Private _amendable As String = String.Empty
    Private _inputRule As String = String.Empty
    Private _sample As String = String.Empty
    Private _updated As SmartDate

    ''' <summary>
    ''' Marks the property as a primary key for data binding. Together with SubCategory it forms the
    ''' record key.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Category() As String
        Get
            Return _category
        End Get
    End Property

    <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property SubCategory() As String
        Get
            Return _subCategory
        End Get
    End Property

    Public Property LookUp() As String
        Get
            Return _lookUp
        End Get
        Set(ByVal value As String)
            ' Nothing is turned into an empty string so that Equals on the field cannot fail.
            ' PropertyHasChanged, which marks the object dirty and rechecks that property's rules,
            ' fires only on a real change. The other string setters follow the same pattern.
            If value Is Nothing Then value = String.Empty
            If Not _lookUp.Equals(value) Then
                _lookUp = value
                PropertyHasChanged("LookUp")
            End If
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _description.Equals(value) Then
                _description = value
                PropertyHasChanged("Description")
            End If
        End Set
    End Property

    Public Property ShortDesc() As String
        Get
            Return _shortDesc
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _shortDesc.Equals(value) Then
                _shortDesc = value
                PropertyHasChanged("ShortDesc")
            End If
        End Set
    End Property

    Public Property Mask() As String
        Get
            Return _mask
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _mask.Equals(value) Then
                _mask = value
                PropertyHasChanged("Mask")
            End If
        End Set
    End Property

    Public Property NonValidated() As Boolean
        Get
            CanReadProperty("NonValidated", True)
            ' Only an exact "Y" reads as True. FetchObject trims the slice first, so a stored "Y"
            ' padded with spaces still counts.
            Return _nonValidated = "Y"
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("NonValidated", True)
            ' A value other than "Y", such as "N", already reads as False, so setting False leaves
            ' it untouched. Setting False after True stores an empty string, not "N".
            If Not (_nonValidated = "Y") = value Then
                If value Then
                    _nonValidated = "Y"
                Else
                    _nonValidated = String.Empty
                End If
                PropertyHasChanged("NonValidated")
            End If
        End Set
    End Property

    Public Property Amendable() As Boolean
        Get
            CanReadProperty("Amendable", True)
            Return _amendable = "Y"
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("Amendable", True)
            If Not (_amendable = "Y") = value Then
                If value Then
                    _amendable = "Y"
                Else
                    _amendable = String.Empty
                End If
                PropertyHasChanged("Amendable")
            End If
        End Set
    End Property

    Public Property InputRule() As String
        Get
            Return _inputRule
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _inputRule.Equals(value) Then
                _inputRule = value
                PropertyHasChanged("InputRule")
            End If
        End Set
    End Property

    Public Property Sample() As String
        Get
            Return _sample
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _sample.Equals(value) Then
                _sample = value
                PropertyHasChanged("Sample")
            End If
        End Set
    End Property

    Public Property Updated() As String
        Get
            Return _updated.Text
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _updated.Equals(value) Then
                _updated.Text = value
                PropertyHasChanged("Updated")
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The ID takes the form "category:subcategory", for example "A1:X". Exists(category,
    ''' subCategory) builds the same form, and NewBO/GetBO split it apart again.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return String.Format("{0}:{1}", _category, _subCategory)
    End Function

#Region " Validation Rules "
    Private Sub AddSharedCommonRules()
        ' Category must be at most 2 characters and match one of the listed letters followed by
        ' one digit. "A1" passes, while "B1" and "A12" fail.
        ValidationRules.AddRule(AddressOf CommonRules.StringMaxLength, New CommonRules.MaxLengthRuleArgs("Category", 2))
        ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs("Category", "^[A,T,C,I,F,M,Q,S][0-9]$"))
        ' The 20-character limit matches the 20-character Description slice (SUN_DATA 1-20) that
        ' the fetch reads back.
        ValidationRules.AddRule(AddressOf CommonRules.StringMaxLength, New CommonRules.MaxLengthRuleArgs("Description", 20))
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "ShortDesc")
    End Sub

    ''' <summary>
    ''' The shared rules are registered before the base class adds its own.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        MyBase.AddBusinessRules()
    End Sub
#End Region

#Region " Factory Methods "
    ''' <summary>
    ''' Skips the data portal, so no key is set and no rules are checked until a caller runs them.
    ''' </summary>
    Public Shared Function BlankND() As ND
        Return New ND
    End Function

    Public Shared Function NewND(ByVal category As String, ByVal subCategory As String) As ND
        ' Checks the database, not the cache, for the key and throws if it already exists.
        ' Otherwise DataPortal.Create runs DataPortal_Create.
        If KeyDuplicated(category, subCategory) Then _
            Throw New Exception(String.Format(ResStr("NOACCESS"), category))
        Return DataPortal.Create(Of ND)(New Criteria(category, subCategory))
    End Function

    Public Shared Function NewBO(ByVal ID As String) As ND
        ' The first match is the text before the first colon, and NextMatch gives the text after
        ' it. For "A1:X" this yields "A1" and "X". With no colon, NextMatch finds nothing and the
        ' subcategory is an empty string.
        Dim CatShortDesc As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString()
        Dim SubCategory As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch().ToString()
        Return NewND(CatShortDesc, SubCategory)
    End Function

    Public Shared Function GetND(ByVal category As String, ByVal subCategory As String) As ND
        Return DataPortal.Fetch(Of ND)(New Criteria(category, subCategory))
    End Function

    Public Shared Function GetBO(ByVal ID As String) As ND
        ' Splits the ID the same way as NewBO, then fetches the existing record.
        Dim CatShortDesc As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString()
        Dim SubCategory As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch().ToString()
        Return GetND(CatShortDesc, SubCategory)
    End Function

    Public Shared Sub DeleteND(ByVal category As String, ByVal subCategory As String)
        DataPortal.Delete(New Criteria(category, subCategory))
    End Sub

    ''' <summary>
    ''' Throws instead of saving when nothing changed or a rule is broken. The cache is cleared
    ''' before the base save sends the object to insert, update or delete.
    ''' </summary>
    Public Overloads Overrides Function Save() As ND
        If Not Me.IsDirty Then _
            Throw New ValidationException(ResStr("NOTDIRTY"))
        If Not Me.IsSavable Then _
            Throw New ValidationException(String.Format(ResStr("INVALID"), ResStr("ND")))
        NDInfoList.InvalidateCache()
        Return MyBase.Save()
    End Function

    ''' <summary>
    ''' The clone keeps every field except the key, which is replaced. MarkNew makes the next Save
    ''' insert rather than update, and CheckRules validates the new category. Unlike NewND, no
    ''' duplicate-key check is made here.
    ''' </summary>
    Public Function CloneND(ByVal CloningCode As String, ByVal subCategory As String) As ND
        CloneND = MyBase.Clone
        CloneND._category = CloningCode
        CloneND._subCategory = subCategory
        CloneND.MarkNew()
        CloneND.ValidationRules.CheckRules()
    End Function

    ''' <summary>
    ''' Carries the key through the data portal. It is serializable so that it can cross to a remote
    ''' server.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria
        Public Category As String
        Public SubCategory As String

        Public Sub New(ByVal category As String, ByVal subCategory As String)
            Me.Category = category
            Me.SubCategory = subCategory
        End Sub
    End Class

    ''' <summary>
    ''' RunLocal keeps creation on the client with no database access. Only the key is set, so the
    ''' rules run right away and ShortDesc starts out as broken.
    ''' </summary>
    <RunLocal()> _
    Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
        _category = criteria.Category
        _subCategory = criteria.SubCategory
        ValidationRules.CheckRules()
    End Sub

    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
    End Sub

    Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text
            ' Slices the fixed-width columns (1-based SUBSTRING). KEY_FIELDS 1-2 holds the
            ' category and 3 the subcategory. SUN_DATA 1-20 holds the description, 21-25 the short
            ' description, 26-30 the mask, 41 and 42 the flags, 45-74 the old input rule, 75-124
            ' the sample and 125-224 the input rule.
            cm.CommandText = ( _
                <Script>
                    SELECT SUBSTRING(KEY_FIELDS, 1, 2) AS Category, SUBSTRING(KEY_FIELDS, 3, 1) AS SubCategory, 
                           LOOKUP AS LookUp, SUBSTRING(SUN_DATA, 1, 20) AS Description, SUBSTRING(SUN_DATA, 21, 5) AS ShortDesc, SUBSTRING(SUN_DATA, 26, 5) 
                           AS Mask, SUBSTRING(SUN_DATA, 41, 1) AS NonValidated, SUBSTRING(SUN_DATA, 42, 1) AS Amendable, 
                           SUBSTRING(SUN_DATA, 125, 100) AS InputRule,SUBSTRING(SUN_DATA, 45, 30) AS OldInputRule,
                           SUBSTRING(SUN_DATA, 75, 50) AS Sample,  
                           UPDATED AS Updated
                    FROM   SSRFMSC
                    WHERE  (SUN_TB = 'AND') AND (SUN_DB = @SUN_DB)
                     AND (SUBSTRING(KEY_FIELDS, 1, 2) = @Category) AND (SUBSTRING(KEY_FIELDS, 3, 1) = @SubCategory)
                                     </Script>.Value.Trim)
            ' If(...) keeps a Nothing value from becoming a null parameter. Insert and delete pass
            ' the fields directly.
            cm.Parameters.AddWithValue("@SUN_DB", If(_DTB, String.Empty))
            cm.Parameters.AddWithValue("@Category", If(criteria.Category, String.Empty))
            cm.Parameters.AddWithValue("@SubCategory", If(criteria.SubCategory, String.Empty))
            Using dr As New SafeDataReader(cm.ExecuteReader)
                ' Rules are rechecked after loading, so stored data that breaks a rule shows as
                ' invalid right away.
                FetchObject(dr)
                ValidationRules.CheckRules()
            End Using
        End Using
    End Sub

    Private Sub FetchObject(ByVal dr As SafeDataReader)
        ' Reads a single row. Every slice is trimmed because the fixed-width columns are padded
        ' with spaces.
        dr.Read()
        _category = dr.GetString("Category").Trim
        _subCategory = dr.GetString("SubCategory").Trim
        _lookUp = dr.GetString("LookUp").Trim
        _description = dr.GetString("Description").Trim
        _shortDesc = dr.GetString("ShortDesc").Trim
        _mask = dr.GetString("Mask").Trim
        _nonValidated = dr.GetString("NonValidated").Trim
        _amendable = dr.GetString("Amendable").Trim
        _inputRule = dr.GetString("InputRule").Trim
        ' When the 100-character slot is blank, the 30-character slot at 45 is used instead, so
        ' rows that hold a rule only there still show one.
        If String.IsNullOrEmpty(_inputRule) Then
            _inputRule = dr.GetString("OldInputRule").Trim
        End If
        _sample = dr.GetString("Sample").Trim
        _updated.Text = dr.GetString("Updated").Trim

    End Sub

    Protected Overrides Sub DataPortal_Insert()
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteInsert(cn)
        End Using
    End Sub

    ''' <summary>
    ''' Insert and update call the same stored procedure with identical parameters, so the procedure
    ''' decides whether to add or replace the row.
    ''' </summary>
    Private Overloads Sub ExecuteInsert(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_SSRFMSC_InsertUpdate"
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub AddInsertParameters(ByVal cm As SqlCommand)
        cm.Parameters.AddWithValue("@SUN_DB", _DTB)
        cm.Parameters.AddWithValue("@SUN_TB", _SUNTB)
        ' The key is the category followed by the subcategory, for example "A1" & "X" = "A1X",
        ' matching the KEY_FIELDS slices used by the fetch. LOOKUP receives the same key string.
        cm.Parameters.AddWithValue("@KEY_FIELDS", _category & _subCategory)
        cm.Parameters.AddWithValue("@LOOKUP", _category & _subCategory)
        cm.Parameters.AddWithValue("@UPDATED", _updated.DBValue)
        ' SUN_DATA is assembled from the field values at the same offsets the fetch query slices.
        ' The input rule is written to both the 45 and 125 slots, so the fetch finds it in either
        ' place.
        Dim strSunData As String = String.Empty
        Str.Fill(strSunData, 1, 25, _description, " "c)
        Str.Fill(strSunData, 21, 5, _shortDesc, " "c)
        Str.Fill(strSunData, 26, 5, _mask, " "c)
        Str.Fill(strSunData, 41, 1, _nonValidated, " "c)
        Str.Fill(strSunData, 42, 1, _amendable, " "c)
        Str.Fill(strSunData, 45, 30, _inputRule, " "c)
        Str.Fill(strSunData, 125, 100, _inputRule, " "c)
        Str.Fill(strSunData, 75, 50, _sample, " "c)
        cm.Parameters.AddWithValue("@SUN_DATA", strSunData)
    End Sub

    ''' <summary>
    ''' Save already refuses a clean object, so the IsDirty check here matters only for calls that
    ''' reach this handler some other way.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            If Me.IsDirty Then
                ExecuteUpdate(cn)
            End If
        End Using
    End Sub

    Private Overloads Sub ExecuteUpdate(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_SSRFMSC_InsertUpdate"
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Builds a Criteria from the current key and reuses the same delete path as DeleteND.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()
        DataPortal_Delete(New Criteria(_category, _subCategory))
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
            cm.CommandText = "velvatix_SSRFMSC_Delete"
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            cm.Parameters.AddWithValue("@SUN_TB", _SUNTB)
            ' Builds KEY_FIELDS the same way as AddInsertParameters, so delete addresses the row
            ' that insert wrote.
            cm.Parameters.AddWithValue("@KEY_FIELDS", criteria.Category & criteria.SubCategory)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Runs after every data portal operation. Clearing the cache only on the server means a remote
    ''' server's cache is refreshed too, while Save handles the client side.
    ''' </summary>
    Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As Csla.DataPortalEventArgs)
        If ApplicationContext.ExecutionLocation = ApplicationContext.ExecutionLocations.Server Then
            NDInfoList.InvalidateCache()
        End If
    End Sub

#End Region

#Region " Exist "
    ''' <summary>
    ''' Answers from the cached NDInfoList rather than the database, and expects the
    ''' "category:subcategory" ID format.
    ''' </summary>
    Public Shared Function Exists(ByVal ID As String) As Boolean
        Return NDInfoList.ContainsID(ID)
    End Function

    Public Shared Function Exists(ByVal category As String, ByVal subCategory As String) As Boolean
        ' Uses the same "{0}:{1}" format as GetIdValue, so the cache lookup matches object IDs.
        Return Exists(String.Format("{0}:{1}", category, subCategory))
    End Function

    Public Shared Function KeyDuplicated(ByVal category As String, ByVal subCategory As String) As Boolean
        ' The BE code is read on the caller's side and passed in, so the command carries it if it
        ' runs on a server.
        Dim cmd As ExistsCommand = DataPortal.Execute(Of ExistsCommand) _
        (New ExistsCommand(velvatixContext.CurrentBECode(), category, subCategory))
        Return cmd.Exists
    End Function

#Region " ExistsCommand "

    <Serializable()> _
    Private Class ExistsCommand

        Inherits CommandBase

        Private mExists As Boolean

        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property

        Public _SunDb As String = String.Empty
        Public _category As String = String.Empty
        Public _subCategory As String = String.Empty

        Public Sub New(ByVal Sundb As String, ByVal category As String, ByVal subCategory As String)
            _SunDb = Sundb
            _category = category
            _subCategory = subCategory
        End Sub

        Protected Overrides Sub DataPortal_Execute()

            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                Using cm As SqlCommand = cn.CreateCommand
                    cm.CommandType = CommandType.StoredProcedure
                    cm.CommandText = "velvatix_ND_Exists"
                    cm.Parameters.AddWithValue("@SUN_DB", _SunDb)
                    cm.Parameters.AddWithValue("@Category", _category)
                    cm.Parameters.AddWithValue("@SubCategory", _subCategory)
                    ' The procedure's scalar result is taken as a count, and any value above zero
                    ' means the key is already taken.
                    Dim result As Integer = CInt(cm.ExecuteScalar())
                    mExists = (result > 0)
                End Using
            End Using

        End Sub

    End Class

#End Region

#End Region

#Region " PSM 50 "

    ''' <summary>
    ''' Implements the generic part-object interface by delegating to the shared Action helper and
    ''' to NDInfoList.
    ''' </summary>
    Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
        CommandOf = velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    Public Function getBOInstance(ByVal id As String) As Object Implements IGenPartObject.getBO
        ' Expects an ID of the form "category:subcategory" and returns a freshly fetched instance,
        ' not this one.
        getBOInstance = GetBO(id)
    End Function

    Public Function myCommands() As String() Implements IGenPartObject.myCommands
        myCommands = velvatix.Helper.Action.StandardReferenceCommands
    End Function

    Public Function myFullName() As String Implements IGenPartObject.myFullName
        myFullName = Me.GetType.ToString
    End Function

    Public Function myName() As String Implements IGenPartObject.myName
        myName = "ND"
    End Function

    Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
        myQueryList = NDInfoList.GetNDInfoList
    End Function

    ''' <summary>
    ''' Returns only the category, so records that differ only by subcategory report the same Code.
    ''' </summary>
    Public ReadOnly Property Code() As String Implements IInfo.Code
        Get
            Return (_category)
        End Get
    End Property

    Public Sub InvalidateCache() Implements IInfo.InvalidateCache
        NDInfoList.InvalidateCache()
    End Sub

    ''' <summary>
    ''' Private explicit implementations expose the description and lookup through IInfo without
    ''' adding public members.
    ''' </summary>
    Private ReadOnly Property IInfo_Description() As String Implements IInfo.Description
        Get
            Return _description
        End Get
    End Property

    Private ReadOnly Property IInfo_LookUp() As String Implements IInfo.LookUp
        Get
            Return _lookUp
        End Get
    End Property

#End Region

#End Region

End Class
End Namespace
