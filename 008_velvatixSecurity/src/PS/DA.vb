' Editable business object for one DAG record: an id, a name, a one-letter E/I flag and a child
' collection of DAOG entries keyed by RoleId. New objects come from DataPortal_Create, which
' defaults the flag to "I". Existing ones are read by velvatix_DA_Select, which returns the header
' row and then the child rows as a second result set. Save checks the object, and then insert and
' update both call velvatix_DA_InsertUpdate before passing the same open connection to the
' children. Validity and dirtiness include the children, so a change made only to Og still makes
' the object savable.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Csla
Imports Csla.Data
Imports Csla.Validation
Imports Csla.Security
Imports velvatix.Helper

Namespace PS
    <Serializable()> _
    Public Class DA
        Inherits Csla.BusinessBase(Of DA)
        Implements velvatix.Helper.IGenPartObject

#Region " Business Methods "

        Private _dagId As String = String.Empty
        Private _name As String = String.Empty
        Private _ei As String = String.Empty
        ''' <summary>
        ''' Starts as an empty child collection; a fetch replaces it with the rows read from the
        ''' database.
        ''' </summary>
        Private _og As DAOGs = DAOGs.NewDAOGs

        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property DagId() As String
            Get
                CanReadProperty("DagId", True)
                Return _dagId
            End Get
        End Property

        Public Property Name() As String
            Get
                CanReadProperty("Name", True)
                Return _name
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("Name", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _name.Equals(Value) Then
                    _name = Value
                    PropertyHasChanged("Name")
                End If
            End Set
        End Property
        Public Property Ei() As String
            Get
                CanReadProperty("Ei", True)
                Return _ei
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("Ei", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _ei.Equals(Value) Then
                    _ei = Value
                    PropertyHasChanged("Ei")
                End If
            End Set
        End Property

        Public ReadOnly Property Og() As DAOGs
            Get
                CanReadProperty("Og", True)
                Return _og
            End Get
        End Property

        ''' <summary>
        ''' Folds the child collection into the object's validity, so one broken child blocks Save.
        ''' </summary>
        Public Overrides ReadOnly Property IsValid() As Boolean
            Get
                Return (MyBase.IsValid AndAlso _og.IsValid)
            End Get
        End Property
        ''' <summary>
        ''' A change made only in Og marks the whole object dirty. DataPortal_Update checks
        ''' MyBase.IsDirty on its own to decide whether the header row must be written.
        ''' </summary>
        Public Overrides ReadOnly Property IsDirty() As Boolean
            Get
                Return (MyBase.IsDirty OrElse _og.IsDirty)
            End Get
        End Property

        ''' <summary>
        ''' The DAG id is the identity the base class uses for this object.
        ''' </summary>
        Protected Overrides Function GetIdValue() As Object
            Return _dagId
        End Function

        ''' <summary>
        ''' Throws when the code is unknown to PS.OG. A code already present is ignored, so calling
        ''' this twice adds one entry.
        ''' </summary>
        Public Sub AddDAOG(ByVal DAOG_Code As String)
            If Not PS.OG.Exists(DAOG_Code) Then
                Throw New Exception(String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("OG"), DAOG_Code))
            Else
                For Each dg As DAOG In Og
                    If dg.RoleId = DAOG_Code Then Exit Sub
                Next
                Og.Add(DAOG.NewDAOG(DAOG_Code))
            End If
        End Sub
        ''' <summary>
        ''' Removes the first entry whose RoleId matches; an unknown code does nothing. The loop
        ''' leaves right after Remove, because going on with For Each over a changed collection
        ''' would fail.
        ''' </summary>
        Public Sub RemoveDAOG(ByVal DAOG_Code As String)
            For Each dg As DAOG In Og
                If dg.RoleId = DAOG_Code Then
                    Og.Remove(dg)
                    Exit Sub
                End If
            Next
        End Sub
#End Region

#Region " Validation Rules "
        ''' <summary>
        ''' DagId is required and at most 5 characters, and Name is required and at most 50. Ei must
        ''' be exactly "E" or "I", so an empty Ei breaks the rule.
        ''' </summary>
        Private Sub AddSharedCommonRules()
            ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "DagId")
            ValidationRules.AddRule(AddressOf CommonRules.StringMaxLength, New CommonRules.MaxLengthRuleArgs("DagId", 5))

            ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Name")
            ValidationRules.AddRule(AddressOf CommonRules.StringMaxLength, New CommonRules.MaxLengthRuleArgs("Name", 50))

            ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs("Ei", "^[EI]$"))
        End Sub

        Protected Overrides Sub AddBusinessRules()
            AddSharedCommonRules()
            MyBase.AddBusinessRules()
        End Sub
#End Region

#Region " Authorization Rules "

        ''' <summary>
        ''' No per-property rules are set; access is checked by the shared Can* functions below.
        ''' </summary>
        Protected Overrides Sub AddAuthorizationRules()
        End Sub

        ''' <summary>
        ''' Each permission key is the type's full name, with ".CREATE", ".AMEND" or ".DELETE"
        ''' appended for the matching action; reading uses the bare name.
        ''' </summary>
        Public Shared Function CanGetObject() As Boolean
            Return Permission.isPermited(GetType(DA).ToString())
        End Function

        Public Shared Function CanAddObject() As Boolean
            Return Permission.isPermited(String.Format("{0}.{1}", GetType(DA).ToString(), "Create".ToUpper))
        End Function

        Public Shared Function CanEditObject() As Boolean
            Return Permission.isPermited(String.Format("{0}.{1}", GetType(DA).ToString(), "Amend".ToUpper))
        End Function

        Public Shared Function CanDeleteObject() As Boolean
            Return Permission.isPermited(String.Format("{0}.{1}", GetType(DA).ToString(), "Delete".ToUpper))
        End Function

#End Region

#Region " Factory Methods "

        Private Sub New()
            ' prevent direct creation
        End Sub
        ''' <summary>
        ''' Builds the object directly without the data portal, so Ei stays empty and no rules have
        ''' been run yet.
        ''' </summary>
        Public Shared Function BlankDA() As DA
            Return New DA()
        End Function
        ''' <summary>
        ''' Goes through DataPortal_Create, which runs locally and sets the defaults.
        ''' </summary>
        Public Shared Function NewDA(ByVal dagId As String) As DA
            Dim crit As Criteria = New Criteria(dagId)

            Return Csla.DataPortal.Create(Of DA)(crit)
        End Function
        ''' <summary>
        ''' NewBO and GetBO are plain aliases of NewDA and GetDA; getBOById uses GetBO.
        ''' </summary>
        Public Shared Function NewBO(ByVal dagId As String) As DA
            Return NewDA(dagId)
        End Function

        Public Shared Function GetDA(ByVal dagId As String) As DA

            Return Csla.DataPortal.Fetch(Of DA)(New Criteria(dagId))
        End Function

        Public Shared Function GetBO(ByVal dagId As String) As DA
            Return GetDA(dagId)
        End Function

        ''' <summary>
        ''' Deletes by id straight away, without loading the object first.
        ''' </summary>
        Public Shared Sub DeleteDA(ByVal dagId As String)
            Dim crit As Criteria = New Criteria(dagId)

            Csla.DataPortal.Delete(crit)
        End Sub

        ''' <summary>
        ''' The not-dirty check comes first, so a clean object always gets the NOTDIRTY message even
        ''' if it is also invalid. Both checks use the overridden IsDirty and IsValid, so the
        ''' children count.
        ''' </summary>
        Public Overrides Function Save() As DA
            If Not IsDirty Then
                Throw New ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
            End If
            If Not IsSavable Then
                Throw New ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("DA")))
            End If

            Return MyBase.Save()
        End Function

        ''' <summary>
        ''' The base Clone makes a deep copy. The new id is set, then the copy and every child are
        ''' marked new so the next Save inserts them instead of updating the source rows. Rules are
        ''' checked again because the new id may break the length or required rule.
        ''' </summary>
        Public Function CloneDA(ByVal CloningCode As String) As DA
            Dim newobj As DA = MyBase.Clone
            newobj._dagId = CloningCode

            newobj.MarkNew()
            For Each dg As DAOG In newobj.Og
                dg.SetAsNew()
            Next

            newobj.ValidationRules.CheckRules()
            Return newobj
        End Function
#End Region

#Region " Data Access - Create (Empty Object)"

        ''' <summary>
        ''' RunLocal keeps creation on the client. Running the rules here flags the empty Name at
        ''' once.
        ''' </summary>
        <RunLocal()> Private Overloads Sub DataPortal_Create(ByVal crit As Criteria)
            _dagId = crit.DagId

            _ei = "I"
            ValidationRules.CheckRules()
        End Sub

#End Region

#Region " Data Access - Fetch"

        Private Overloads Sub DataPortal_Fetch(ByVal crit As Criteria)

            Using cnFetch As SqlClient.SqlConnection = New SqlClient.SqlConnection(Database.LanletecConnection)
                cnFetch.Open()
                ExecuteFetch(cnFetch, crit)
            End Using
        End Sub

        ''' <summary>
        ''' The order matters: FetchObject reads the first result set, rules are checked on the
        ''' header fields, and FetchChildren then moves on to the second result set for the DAOG
        ''' rows.
        ''' </summary>
        Private Overloads Sub ExecuteFetch(ByVal cn As SqlClient.SqlConnection, ByVal crit As Criteria)
            Dim cm As SqlClient.SqlCommand
            cm = cn.CreateCommand
            Try
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_DA_Select"
                cm.Parameters.AddWithValue("@DAG_ID", crit.DagId)
                Dim dr As SafeDataReader
                dr = New SafeDataReader(cm.ExecuteReader)
                Try
                    FetchObject(dr)
                    ValidationRules.CheckRules()
                    FetchChildren(dr)
                Finally
                    If Not dr Is Nothing Then
                        CType(dr, IDisposable).Dispose()
                    End If
                End Try
            Finally
                If Not cm Is Nothing Then
                    CType(cm, IDisposable).Dispose()
                End If
            End Try
        End Sub

        Private Sub FetchObject(ByVal dr As SafeDataReader)
            dr.Read()
            _dagId = dr.GetString("DAG_ID").Trim()
            _name = dr.GetString("NAME").Trim()
            _ei = dr.GetString("EI").Trim()
        End Sub
        Private Sub FetchChildren(ByVal dr As SafeDataReader)
            ' DAOGs.GetDAOGs reads from the current result set, so the reader must be moved past
            ' the header row first.
            dr.NextResult()
            _og = DAOGs.GetDAOGs(dr)
        End Sub
#End Region

#Region " Data Access - Insert "
        ' Used by saving.
        Protected Overrides Sub DataPortal_Insert()
            ' The header row is written before the children, on the same open connection.
            Using cnInsert As SqlClient.SqlConnection = New SqlClient.SqlConnection(Database.LanletecConnection)
                cnInsert.Open()
                ExecuteInsert(cnInsert)
                UpdateChildren(cnInsert)
            End Using

        End Sub
        ''' <summary>
        ''' Insert and update use the same procedure with the same three parameters, so the
        ''' procedure decides whether the row is new.
        ''' </summary>
        Private Overloads Sub ExecuteInsert(ByVal cn As SqlClient.SqlConnection)
            Using cm As SqlClient.SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_DA_InsertUpdate"
                AddInsertParameters(cm)
                cm.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' Values are sent as they are held; trimming was done when the row was read.
        ''' </summary>
        Private Sub AddInsertParameters(ByVal cm As SqlClient.SqlCommand)
            cm.Parameters.AddWithValue("@DAG_ID", _dagId)
            cm.Parameters.AddWithValue("@NAME", _name)
            cm.Parameters.AddWithValue("@EI", _ei)
        End Sub
#End Region

#Region " Data Access - Update "
        ' Used by saving
        Protected Overrides Sub DataPortal_Update()
            Dim cnUpdate As SqlClient.SqlConnection = New SqlClient.SqlConnection(Database.LanletecConnection)
            Try
                cnUpdate.Open()
                ' Skips writing the header when only the children changed, but the children are
                ' always handed to Update.
                If MyBase.IsDirty Then ExecuteUpdate(cnUpdate)
                UpdateChildren(cnUpdate)
            Finally
                If Not cnUpdate Is Nothing Then
                    CType(cnUpdate, IDisposable).Dispose()
                End If
            End Try
        End Sub
        Private Overloads Sub ExecuteUpdate(ByVal cn As SqlClient.SqlConnection)
            Using cm As SqlClient.SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_DA_InsertUpdate"
                AddInsertParameters(cm)
                cm.ExecuteNonQuery()
            End Using
        End Sub
        Private Sub UpdateChildren(ByVal cn As SqlClient.SqlConnection)
            ' Passes the parent so the children can write against this DAG.
            _og.Update(cn, Me)
        End Sub
#End Region

#Region " Data Access - Delete "

        ''' <summary>
        ''' Delete of a loaded object uses its current id through the same path as DeleteDA.
        ''' </summary>
        Protected Overrides Sub DataPortal_DeleteSelf()
            DataPortal_Delete(New Criteria(_dagId))
        End Sub

        Private Overloads Sub DataPortal_Delete(ByVal crit As Criteria)
            Using cn As SqlClient.SqlConnection = New SqlClient.SqlConnection(Database.LanletecConnection)
                cn.Open()
                ExecuteDelete(cn, crit)
            End Using
        End Sub
        Private Overloads Sub ExecuteDelete(ByVal cn As SqlClient.SqlConnection, ByVal crit As Criteria)
            Using cm As SqlClient.SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_DA_Delete"
                cm.Parameters.AddWithValue("@DAG_ID", crit.DagId)
                cm.ExecuteNonQuery()
            End Using
        End Sub

#End Region

#Region " Exists "

        ''' <summary>
        ''' Answers from the cached DAInfoList, so an id saved after that list was loaded is not
        ''' found until its cache is cleared.
        ''' </summary>
        Public Shared Function Exists(ByVal dagId As String) As Boolean
            Return DAInfoList.ContainsCode(dagId)
        End Function

#End Region

#Region " Criteria "

        ''' <summary>
        ''' Carries the DAG id through the data portal, so it must stay serializable.
        ''' </summary>
        <Serializable()> _
        Private Class Criteria
            Public DagId As String
            Public Sub New(ByVal id As String)
                Me.DagId = id
            End Sub
        End Class

#End Region

#Region " interface - IGenericListObject "
        Public Function CommandOf(ByVal shortcut As String) As String Implements velvatix.Helper.IGenPartObject.CommandOf
            Return velvatix.Helper.Action.CommandOf(shortcut)
        End Function

        ''' <summary>
        ''' Each call fetches a fresh object from the database.
        ''' </summary>
        Public Function getBOById(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO
            Return GetBO(id)
        End Function

        Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands
            Return velvatix.Helper.Action.StandardReferenceCommands
        End Function

        Public Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName
            Return Me.GetType.ToString
        End Function

        Public Function myName() As String Implements velvatix.Helper.IGenPartObject.myName
            Return "DA"
        End Function

        ''' <summary>
        ''' Returns the shared cached list, not a new query.
        ''' </summary>
        Public Function myQueryList() As System.Collections.IList Implements velvatix.Helper.IGenPartObject.myQueryList
            Return DAInfoList.GetDAInfoList()
        End Function
#End Region

    End Class
End Namespace
