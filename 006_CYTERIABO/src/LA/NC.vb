' Loads, validates, saves and deletes one record keyed by a category and a code. It goes through
' the CSLA data portal to stored procedures on the Database.LanletecConnection connection. Callers
' get instances from the shared factory methods, which take either the two key parts or one
' "category:code" ID split by a regular expression. The data portal then runs the matching
' DataPortal_ method, which opens a connection and passes it to an Execute helper. Each stored
' procedure call also sends the CurrentBECode value as @SUN_DB. After saves and after server-side
' portal calls, the NCInfoList cache is invalidated.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Csla
Imports Csla.Data
Imports velvatix.Helper.Context
Imports velvatix.Security
Imports velvatix.Helper
Imports System.Text.RegularExpressions
Imports Csla.Validation

Namespace LA
#Region " NC class "

    <Serializable()> _
    Partial Public Class NC
        Inherits BusinessBase(Of NC)
        Implements IGenPartObject

#Region " Business Properties and Methods "
        Private _DTB As String = Context.velvatixContext.CurrentBECode
        Private _category As String = String.Empty
        Private _code As String = String.Empty
        Private _lookup As String = String.Empty
        Private _updated As velvatix.Helper.SmartDate
        Private _name As String = String.Empty
        Private _prohbPost As String = String.Empty
        Private _budgetCheck As String = String.Empty
        Private _budgetStop As String = String.Empty
        Private _data1 As String = String.Empty


        ''' <summary>
        ''' Category and Code form the key and have no setters. Only DataPortal_Create, FetchObject
        ''' and CloneNC assign them; the first DataObjectField argument marks them as key columns
        ''' for data binding.
        ''' </summary>
        <DataObjectField(True, False)> _
        Public ReadOnly Property Category() As String
            Get
                Return _category
            End Get
        End Property

        <DataObjectField(True, False)> _
      Public ReadOnly Property Code() As String
            Get
                Return _code
            End Get
        End Property

        Public Property Lookup() As String

            Get
                Return _lookup
            End Get

            Set(ByVal value As String)
                ' Nothing is turned into an empty string, so the stored value is never null and
                ' Equals can be called safely. PropertyHasChanged runs only on a real change, so
                ' setting the current value again leaves the object clean.
                If value Is Nothing Then value = String.Empty
                If Not _lookup.Equals(value) Then
                    _lookup = value
                    PropertyHasChanged("Lookup")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Exposed as the SmartDate's text, and the change check compares text. Insert and update
        ''' send _updated.DBValue, not this text.
        ''' </summary>
        Public Property Updated() As String
            Get
                Return _updated.Text
            End Get

            Set(ByVal value As String)
                If value Is Nothing Then value = String.Empty
                If Not _updated.Text.Equals(value) Then
                    _updated.Text = value
                    PropertyHasChanged("Updated")
                End If
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _name
            End Get

            Set(ByVal value As String)
                If value Is Nothing Then value = String.Empty
                If Not _name.Equals(value) Then
                    _name = value
                    PropertyHasChanged("Name")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored as "Y" or an empty string, and it reads True only for exactly "Y".
        ''' CanReadProperty and CanWriteProperty with True throw when the user lacks the right.
        ''' Example: a row loaded with "N" reads False, and setting False keeps "N" because ("N" =
        ''' "Y") already equals False, so no change is recorded. Setting True and then False leaves
        ''' an empty string, not "N".
        ''' </summary>
        Public Property ProhbPost() As Boolean
            Get
                CanReadProperty("ProhbPost", True)

                Return _prohbPost = "Y"
            End Get

            Set(ByVal value As Boolean)
                CanWriteProperty("ProhbPost", True)

                If (_prohbPost = "Y") <> value Then
                    If (value) Then
                        _prohbPost = "Y"
                    Else
                        _prohbPost = String.Empty
                    End If
                    PropertyHasChanged("ProhbPost")
                End If
            End Set
        End Property


        ''' <summary>
        ''' The setter takes any text, but the validation rule accepts only one character from Y, N,
        ''' C or whitespace, or an empty string.
        ''' </summary>
        Public Property BudgetCheck() As String
            Get
                Return _budgetCheck
            End Get

            Set(ByVal value As String)
                If value Is Nothing Then value = String.Empty
                If Not _budgetCheck.Equals(value) Then
                    _budgetCheck = value
                    PropertyHasChanged("BudgetCheck")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Uses the same "Y"/empty mapping and permission checks as ProhbPost.
        ''' </summary>
        Public Property BudgetStop() As Boolean
            Get
                CanReadProperty("BudgetStop", True)

                Return _budgetStop = "Y"
            End Get

            Set(ByVal value As Boolean)
                CanWriteProperty("BudgetStop", True)

                If (_budgetStop = "Y") <> value Then
                    If (value) Then
                        _budgetStop = "Y"
                    Else
                        _budgetStop = String.Empty
                    End If
                    PropertyHasChanged("BudgetStop")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Backed by _data1, which is read from and written to the DATA_1 column.
        ''' </summary>
        Public Property DataAccessGroup() As String
            Get
                Return _data1
            End Get

            Set(ByVal value As String)
                If value Is Nothing Then value = String.Empty
                If Not _data1.Equals(value) Then
                    _data1 = value
                    PropertyHasChanged("DataAccessGroup")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The identity is "category:code", the same form that NewBO, GetBO and Exists(ID) split
        ''' apart again. For example, category "A01" and code "X5" give "A01:X5".
        ''' </summary>
        Protected Overrides Function GetIdValue() As Object
            Return (String.Format("{0}:{1}", _category, _code))
        End Function

#End Region

#Region " Validation Rules "
        ''' <summary>
        ''' Category is required and must also pass NDInfoList.ContainsCode. Code may be empty but
        ''' can hold at most 15 characters, and Name is required. The BudgetCheck pattern allows a
        ''' single Y, N, C or whitespace character, or nothing, so "YN" is rejected.
        ''' </summary>
        Private Sub AddSharedCommonRules()
            ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Category")
            ValidationRules.AddRule(AddressOf CommonRules.StringMaxLength, New CommonRules.MaxLengthRuleArgs("Code", 15))
            ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Name")
            ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs("BudgetCheck", "^[YNC\s]$|^$"))
            ValidationRules.AddRule(AddressOf NDInfoList.ContainsCode, "Category")
        End Sub

        Protected Overrides Sub AddBusinessRules()
            AddSharedCommonRules()
            MyBase.AddBusinessRules()
        End Sub

#End Region

#Region " Factory Methods "
        ''' <summary>
        ''' Permission names are built from the full type name. Add, edit and delete checks append
        ''' ".CREATE", ".AMEND" and ".DELETE", because ToUpper is applied to the verb.
        ''' </summary>
        Public Shared Function CanGetObject() As Boolean

            Return Permission.isPermited(GetType(NC).ToString)

        End Function

        Public Shared Function CanAddObject() As Boolean

            Return Permission.isPermited(String.Format("{0}.{1}", GetType(NC).ToString(), "Create".ToUpper))

        End Function

        Public Shared Function CanEditObject() As Boolean
            Return Permission.isPermited(String.Format("{0}.{1}", GetType(NC).ToString(), "Amend".ToUpper))
        End Function

        Public Shared Function CanDeleteObject() As Boolean
            Return Permission.isPermited(String.Format("{0}.{1}", GetType(NC).ToString(), "Delete".ToUpper))
        End Function

        ''' <summary>
        ''' Uses the constructor directly, skipping DataPortal_Create, so the keys stay empty and no
        ''' rule check is run here.
        ''' </summary>
        Public Shared Function BlankNC() As NC
            Return New NC()
        End Function

        ''' <summary>
        ''' Asks the database through KeyDuplicated first. If the pair already exists, it throws
        ''' with the "NOACCESS" resource text formatted with the code; otherwise the portal runs
        ''' DataPortal_Create.
        ''' </summary>
        Public Shared Function NewNC(ByVal category As String, ByVal code As String) As NC
            If (KeyDuplicated(category, code)) Then
                Throw New System.Exception(String.Format(SatResourceProxy.ResStr("NOACCESS"), code))
            End If
            Return DataPortal.Create(Of NC)(New Criteria(category, code))
        End Function

        Public Shared Function NewBO(ByVal ID As String) As NC
            ' The first match is the text before the first colon, and NextMatch is the text after
            ' a colon. "A01:X5" gives "A01" and "X5". "ABC" gives "ABC" and an empty code. "A:B:C"
            ' gives "A" and "B", and the rest is ignored.
            Dim category As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString
            Dim code As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString
            Return NewNC(category, code)
        End Function

        ''' <summary>
        ''' Runs DataPortal_Fetch with the two key parts; nothing here checks that the row exists.
        ''' </summary>
        Public Shared Function GetNC(ByVal category As String, ByVal code As String) As NC
            Return DataPortal.Fetch(Of NC)(New Criteria(category, code))
        End Function

        Public Shared Function GetBO(ByVal ID As String) As NC
            ' Splits the ID the same way as NewBO.
            Dim category As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString
            Dim code As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString
            Return GetNC(category, code)
        End Function

        ''' <summary>
        ''' Deletes by key through DataPortal_Delete without loading the object first.
        ''' </summary>
        Public Shared Sub DeleteNC(ByVal category As String, ByVal code As String)
            DataPortal.Delete(New Criteria(category, code))
        End Sub

        ''' <summary>
        ''' Throws ValidationException before any database work when nothing changed or rules are
        ''' broken. ApplyEdit commits any open BeginEdit levels, which the base Save needs. Callers
        ''' must use the returned instance, since the base Save returns the saved object.
        ''' </summary>
        Public Overrides Function Save() As NC
            If Not Me.IsDirty Then Throw New Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
            If Not Me.IsSavable() Then Throw New Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("NC")))
            ApplyEdit()
            Dim r = MyBase.Save()
            NCInfoList.InvalidateCache()
            Return r
        End Function

        ''' <summary>
        ''' Clone copies every field, including _DTB and the field values. Then the keys are
        ''' replaced, and MarkNew makes the next Save insert instead of update. Rules are checked
        ''' again so the new key is validated.
        ''' </summary>
        Public Function CloneNC(ByVal Category As String, ByVal CloningCode As String) As NC

            Dim mNC As NC = MyBase.Clone()
            mNC._category = Category
            mNC._code = CloningCode
            mNC.MarkNew()
            mNC.ValidationRules.CheckRules()
            Return mNC

        End Function
#End Region

#Region " Data Access "
        ''' <summary>
        ''' Carries the key pair across the data portal, which is why it must be serializable.
        ''' </summary>
        <Serializable()> _
        Private Class Criteria
            Public Category As String
            Public Code As String


            Public Sub New(ByVal category As String, ByVal code As String)
                Me.Category = category
                Me.Code = code
            End Sub
        End Class

        ''' <summary>
        ''' RunLocal keeps creation on the calling side with no server round trip. Checking rules
        ''' right away makes gaps such as a blank Name show as broken at once.
        ''' </summary>
        <RunLocal()> _
        Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
            _category = criteria.Category
            _code = criteria.Code
            ValidationRules.CheckRules()
        End Sub

        Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ExecuteFetch(cn, criteria)
            End Using
        End Sub

        ''' <summary>
        ''' Selects by the criteria keys together with _DTB.
        ''' </summary>
        Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)
            Using cm As SqlCommand = cn.CreateCommand

                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_NC_Select"
                cm.Parameters.AddWithValue("@SUN_DB", _DTB)
                cm.Parameters.AddWithValue("@CATEGORY", criteria.Category)
                cm.Parameters.AddWithValue("@CODE", criteria.Code)

                ' SafeDataReader hands back defaults instead of DBNull. Rules are checked after
                ' loading, so a stored row that breaks a rule comes back invalid.
                Using dr As New SafeDataReader(cm.ExecuteReader)
                    FetchObject(dr)
                    ValidationRules.CheckRules()
                End Using

            End Using

        End Sub

        ''' <summary>
        ''' Calls Read itself and loads only the first row. Every value is trimmed, so for example
        ''' "Y " becomes "Y" and the ProhbPost and BudgetStop checks match it.
        ''' </summary>
        Private Sub FetchObject(ByVal dr As SafeDataReader)

            dr.Read()
            _category = dr.GetString("CATEGORY").Trim
            _code = dr.GetString("CODE").Trim
            _lookup = dr.GetString("LOOKUP").Trim
            _updated.Text = dr.GetString("UPDATED").Trim
            _name = dr.GetString("NAME").Trim
            _prohbPost = dr.GetString("PROHB_POST").Trim
            _budgetCheck = dr.GetString("BUDGET_CHECK").Trim
            _budgetStop = dr.GetString("BUDGET_STOP").Trim
            _data1 = dr.GetString("DATA_1").Trim

        End Sub

        ''' <summary>
        ''' Called by the base Save for new objects; UpdateChildren then runs on the same open
        ''' connection.
        ''' </summary>
        Protected Overrides Sub DataPortal_Insert()
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ExecuteInsert(cn)
                UpdateChildren(cn)
            End Using
        End Sub


        Private Sub ExecuteInsert(ByVal cn As SqlConnection)
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                ' Insert and update call the same stored procedure with the same ten parameters.
                cm.CommandText = "velvatix_NC_InsertUpdate"
                AddInsertParameters(cm)
                cm.ExecuteNonQuery()
            End Using
        End Sub

        Private Sub AddInsertParameters(ByVal cm As SqlCommand)
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            cm.Parameters.AddWithValue("@CATEGORY", _category)
            cm.Parameters.AddWithValue("@CODE", _code)
            cm.Parameters.AddWithValue("@LOOKUP", _lookup)
            cm.Parameters.AddWithValue("@UPDATED", _updated.DBValue)
            cm.Parameters.AddWithValue("@NAME", _name)
            cm.Parameters.AddWithValue("@PROHB_POST", _prohbPost)
            cm.Parameters.AddWithValue("@BUDGET_CHECK", _budgetCheck)
            cm.Parameters.AddWithValue("@BUDGET_STOP", _budgetStop)
            cm.Parameters.AddWithValue("@DATA_1", _data1)
        End Sub

        ''' <summary>
        ''' The procedure runs only when the object is dirty; UpdateChildren runs in both cases.
        ''' </summary>
        Protected Overrides Sub DataPortal_Update()
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                If Me.IsDirty Then
                    ExecuteUpdate(cn)
                End If
                UpdateChildren(cn)
            End Using
        End Sub


        Private Sub ExecuteUpdate(ByVal cn As SqlConnection)
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_NC_InsertUpdate"
                AddUpdateParameters(cm)
                cm.ExecuteNonQuery()
            End Using
        End Sub

        Private Sub AddUpdateParameters(ByVal cm As SqlCommand)
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            cm.Parameters.AddWithValue("@CATEGORY", _category)
            cm.Parameters.AddWithValue("@CODE", _code)
            cm.Parameters.AddWithValue("@LOOKUP", _lookup)
            cm.Parameters.AddWithValue("@UPDATED", _updated.DBValue)
            cm.Parameters.AddWithValue("@NAME", _name)
            cm.Parameters.AddWithValue("@PROHB_POST", _prohbPost)
            cm.Parameters.AddWithValue("@BUDGET_CHECK", _budgetCheck)
            cm.Parameters.AddWithValue("@BUDGET_STOP", _budgetStop)
            cm.Parameters.AddWithValue("@DATA_1", _data1)
        End Sub

        Private Sub UpdateChildren(ByVal cn As SqlConnection)
        End Sub


        ''' <summary>
        ''' Called for objects marked deleted; it reuses the criteria-based delete with this
        ''' object's own keys.
        ''' </summary>
        Protected Overrides Sub DataPortal_DeleteSelf()
            DataPortal_Delete(New Criteria(_category, _code))
        End Sub

        Private Sub DataPortal_Delete(ByVal criteria As Criteria)
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ExecuteDelete(cn, criteria)
            End Using
        End Sub

        Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_NC_Delete"
                cm.Parameters.AddWithValue("@SUN_DB", _DTB)
                cm.Parameters.AddWithValue("@CATEGORY", criteria.Category)
                cm.Parameters.AddWithValue("@CODE", criteria.Code)


                cm.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' Also clears the cache where the portal code runs on the server, while Save clears it on
        ''' the calling side.
        ''' </summary>
        Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As DataPortalEventArgs)
            If ApplicationContext.ExecutionLocation = ApplicationContext.ExecutionLocations.Server Then NCInfoList.InvalidateCache()
        End Sub

#End Region

#Region " Exists "

        Public Shared Function Exists(ByVal ID As String) As Boolean
            ' Splits the ID the same way as NewBO.
            Dim category As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString
            Dim code As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString
            Return Exists(category, code)
        End Function

        ''' <summary>
        ''' Looks the pair up in NCInfoList and discards the matched NCInfo, whereas KeyDuplicated
        ''' asks the database.
        ''' </summary>
        Public Shared Function Exists(ByVal category As String, ByVal code As String) As Boolean
            Dim mNCInfo As NCInfo = Nothing
            Return NCInfoList.ContainsCode(category, code, mNCInfo)
        End Function

        ''' <summary>
        ''' Reads CurrentBECode at call time rather than from an instance. The result is read from
        ''' the command that Execute returns, because mExists is set inside DataPortal_Execute.
        ''' </summary>
        Public Shared Function KeyDuplicated(ByVal category As String, ByVal code As String) As Boolean
            Dim existingCommand As ExistsCommand = DataPortal.Execute(Of ExistsCommand)(New ExistsCommand(velvatixContext.CurrentBECode(), category, code))

            Return existingCommand.Exists
        End Function

        ''' <summary>
        ''' Its fields are serialized to where DataPortal_Execute runs, and mExists travels back in
        ''' the returned instance.
        ''' </summary>
        <Serializable()> _
        Private Class ExistsCommand
            Inherits CommandBase

            Public SunDb As String = String.Empty
            Public Category As String = String.Empty
            Public Code As String = String.Empty

            Private mExists As Boolean
            Public ReadOnly Property Exists() As Boolean
                Get
                    Return mExists
                End Get
            End Property

            Public Sub New(ByVal sunDb As String, ByVal category As String, ByVal code As String)
                Me.SunDb = sunDb
                Me.Category = category
                Me.Code = code
            End Sub

            Protected Overrides Sub DataPortal_Execute()
                Using cn As New SqlConnection(Database.LanletecConnection)
                    cn.Open()
                    Using cm As SqlCommand = cn.CreateCommand
                        cm.CommandType = CommandType.StoredProcedure
                        cm.CommandText = "velvatix_NC_Exists"
                        cm.Parameters.AddWithValue("@SUN_DB", SunDb)
                        cm.Parameters.AddWithValue("@CATEGORY", Category)
                        cm.Parameters.AddWithValue("@CODE", Code)
                        ' Reads the first column of the first row as a count, and any count above
                        ' zero means the key exists.
                        Dim iCount As Integer = cm.ExecuteScalar
                        mExists = iCount > 0
                    End Using
                End Using
            End Sub
        End Class

#End Region

#Region " IGenPartObject Members "
        Public Function CommandOf(ByVal shortcut As String) As String Implements velvatix.Helper.IGenPartObject.CommandOf
            Return Action.CommandOf(shortcut)
        End Function

        ''' <summary>
        ''' Takes an ID in "category:code" form and fetches through GetBO.
        ''' </summary>
        Public Function GetBusinessObject(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO
            Return GetBO(id)
        End Function

        Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands
            Return Action.StandardReferenceCommands
        End Function

        Public Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName
            Return Me.GetType().ToString()
        End Function

        Public Function myName() As String Implements velvatix.Helper.IGenPartObject.myName
            Return "NC"
        End Function

        Public Function myQueryList() As System.Collections.IList Implements velvatix.Helper.IGenPartObject.myQueryList
            Return NCInfoList.GetNCInfoList()
        End Function
#End Region

    End Class

#End Region

End Namespace
