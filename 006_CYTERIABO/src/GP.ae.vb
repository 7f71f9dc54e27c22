' Holds one global settings record whose fields are all packed into a single SUN_DATA text value
' under the fixed name PGP. Fetching runs the GetPGP query, reads SUN_DATA from the first row and
' unpacks five fields from it with GetSubData, using the SCHEMAGP schema. Saving packs the fields
' back with SetSubData and sends the result to one insert/update stored procedure. The same
' schema's Required and RegexPattern columns become the validation rules. The constructor is
' private, so objects come from the shared factory methods, and Save refuses clean or invalid
' objects before the data portal runs.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Csla
Imports Csla.Data
Imports Csla.Validation
Imports velvatix.Helper
Imports velvatix.Helper.Parameter
Imports velvatix.Helper.SatResourceProxy
Imports velvatix.Security.TableSchema
<Serializable()> _
Public Class GP
    Inherits BusinessBase(Of GP)
    Implements IGenPartObject

    ''' <summary>
    ''' Resource key of the schema that drives both the validation rules and the packing and
    ''' unpacking of SUN_DATA.
    ''' </summary>
    Public Const RES_SchemaGP As String = "SCHEMAGP"
    ''' <summary>
    ''' Serves as the object's identity, as both the table and key parameters on save, as myName,
    ''' and as the resource key in the invalid-object message.
    ''' </summary>
    Private Const STR_GP As String = "PGP"
    Dim _DTB As String = String.Empty
    Dim _mySchoolID As String = String.Empty
    ''' <summary>
    ''' New objects keep this value, and so does a fetch that returns no row; otherwise FetchObject
    ''' replaces it. There is no setter.
    ''' </summary>
    Dim _myDatabase As String = "REV"
    Dim _myAddress As String = String.Empty
    Dim _currentSchoolYear As String = String.Empty
    ''' <summary>
    ''' Packed text as read by FetchObject; each SetSubData call on save is handed this value.
    ''' </summary>
    Dim _psmData As String = String.Empty
    Dim _webQueryAddress As String = String.Empty

    ''' <summary>
    ''' Returns the same field as CurrentSchoolYear, but skips the CanReadProperty check.
    ''' </summary>
    Public ReadOnly Property SchoolYear() As String
        Get
            Return _currentSchoolYear
        End Get
    End Property

    ''' <summary>
    ''' Returns the same field as MySchoolID, but skips the CanReadProperty check.
    ''' </summary>
    Public ReadOnly Property SchoolID() As String
        Get
            Return _mySchoolID
        End Get
    End Property

    Public Property MySchoolID() As String
        Get
            ' With throwOnFalse set to True, CanReadProperty throws instead of returning False
            ' when the user may not read the property.
            CanReadProperty("MySchoolID", True)
            Return _mySchoolID
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("MySchoolID", True)
            ' Nothing is stored as an empty string, so the field is never Nothing for later Equals
            ' calls or for packing.
            If Value Is Nothing Then Value = String.Empty
            ' Setting the current value again leaves IsDirty unchanged, and Save throws on a clean
            ' object.
            If Not _mySchoolID.Equals(Value) Then
                _mySchoolID = Value
                ' Marks the object dirty and reruns the rules for this property.
                PropertyHasChanged("MySchoolID")
            End If
        End Set
    End Property

    Public Property CurrentSchoolYear() As String
        Get
            CanReadProperty("CurrentSchoolYear", True)
            Return _currentSchoolYear
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("CurrentSchoolYear", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _currentSchoolYear.Equals(Value) Then
                _currentSchoolYear = Value
                PropertyHasChanged("CurrentSchoolYear")
            End If
        End Set
    End Property

    Public ReadOnly Property MyDatabase() As String
        Get
            Return _myDatabase
        End Get
    End Property

    Public Property MyAddress() As String
        Get
            CanReadProperty("MyAddress", True)
            Return _myAddress
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("MyAddress", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _myAddress.Equals(Value) Then
                _myAddress = Value
                PropertyHasChanged("MyAddress")
            End If
        End Set
    End Property

    Public Property WebQueryAddress() As String
        Get
            CanReadProperty("WebQueryAddress", True)
            Return _webQueryAddress
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("WebQueryAddress", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _webQueryAddress.Equals(Value) Then
                _webQueryAddress = Value
                PropertyHasChanged("WebQueryAddress")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Return the primary key value
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        ' Every instance returns the same id, so CSLA identity comparisons treat all GP objects as
        ' one record.
        Return STR_GP ' PrimaryKey of this object
    End Function


    Private Sub AddSharedCommonRules()
        ' Makes one pass over the schema fields, and a field can get both rules. For example, a
        ' Required value of "y" still matches after ToUpper.
        For Each col As Field In TableSchema.GetTableSchema(RES_SchemaGP)
            If col.Required.ToUpper = "Y" Then
                Me.ValidationRules.AddRule(AddressOf CommonRules.StringRequired, col.FieldName)
            End If
            If Not String.IsNullOrEmpty(col.RegexPattern) Then
                ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs(col.FieldName, col.RegexPattern))
            End If
        Next
    End Sub

    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        MyBase.AddBusinessRules()
    End Sub


    Private Sub New()
        ' require use of factory methods
    End Sub

    Public Shared Function BlankGP()
        ' Skips the data portal, so the rule check in DataPortal_Create does not run and the
        ' fields keep their defaults.
        Return New GP
    End Function
#Region " Factory Methods "

    Public Shared Function NewGP() As GP
        ' Creation runs locally and only checks the rules; nothing is read from the database.
        Return DataPortal.Create(Of GP)(New Criteria())
    End Function

    Public Shared Function NewBO() As GP
        Return GP.NewGP()
    End Function

    Public Shared Function GetGP() As GP
        ' The criteria carry no key because only the single PGP record exists.
        Return DataPortal.Fetch(Of GP)(New Criteria())
    End Function

    Public Shared Function GetBO() As GP
        Return GP.GetGP
    End Function


    Public Shared Sub DeleteGP()
    End Sub


    Public Overloads Overrides Function Save() As CYTERIA.BO.GP

        ' A clean object fails here before the validity check, so its message takes precedence.
        If Not Me.IsDirty Then
            Throw New Csla.Validation.ValidationException(ResStr("NOTDIRTY"))
        End If

        If Not Me.IsSavable Then
            Throw New Csla.Validation.ValidationException(String.Format(ResStr("INVALID"), ResStr(STR_GP)))
        End If

        ' The base Save goes through the data portal, which calls DataPortal_Insert for new
        ' objects and DataPortal_Update otherwise.
        Return MyBase.Save()
    End Function

#End Region

#Region " Data Access "

    ''' <summary>
    ''' Represents the criteria to retrieve a specific 
    ''' instance of <see cref="GP" /> type.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria

        Public Sub New()

        End Sub

    End Class

    ''' <summary>
    ''' Create a new instance of <see cref="GP" /> type.
    ''' </summary>
    ''' <param name="criteria">
    ''' A <see cref="Criteria" /> type that contains the 
    ''' necessary information to create a new instance
    ''' of <see cref="GP" /> type.
    ''' </param>
    <RunLocal()> _
    Private Sub DataPortal_Create(ByVal criteria As Criteria)
        ' Checking the rules at once lets a blank new object report its missing required fields
        ' before any edit.
        ValidationRules.CheckRules()
    End Sub

    ''' <summary>
    ''' Retrieve an instance of <see cref="GP" /> type.
    ''' </summary>
    ''' <param name="criteria">
    ''' A <see cref="Criteria" /> type that contains the 
    ''' necessary information to create a new instance
    ''' of <see cref="GP" /> type.
    ''' </param>
    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
    End Sub

    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text
            ' Plain text query from QDFactory with no parameters added, fitting the single-record
            ' design.
            cm.CommandText = QDFactory.GlobalParameters.GetPGP

            Using dr As New SafeDataReader(cm.ExecuteReader)
                FetchObject(dr)
                ' The rules are checked after loading, so stored values that break the schema
                ' rules show up right away.
                ValidationRules.CheckRules()
            End Using
        End Using
    End Sub


    Private Sub FetchObject(ByVal dr As SafeDataReader)
        ' Only the first row is read. With no row, every field keeps its default.
        If dr.Read Then
            ' SafeDataReader returns an empty string for a database null. TrimEnd strips trailing
            ' padding before the fields are unpacked.
            _psmData = dr.GetString("SUN_DATA").TrimEnd
            _mySchoolID = GetSubData(RES_SchemaGP, "_mySchoolID", _psmData)
            _myDatabase = GetSubData(RES_SchemaGP, "_myDatabase", _psmData)
            _myAddress = GetSubData(RES_SchemaGP, "_myAddress", _psmData)
            _currentSchoolYear = GetSubData(RES_SchemaGP, "_currentSchoolYear", _psmData)
            _webQueryAddress = GetSubData(RES_SchemaGP, "_webQueryAddress", _psmData)
        End If

    End Sub

    ''' <summary>
    ''' Insert an instance of <see cref="GP" /> type
    ''' in the database.
    ''' </summary>
    Protected Overrides Sub DataPortal_Insert()
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteInsert(cn)
        End Using
    End Sub

    Private Sub ExecuteInsert(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            ' Insert and update call this same procedure with the same parameters.
            cm.CommandText = "velvatix_SSINSTAL_InsertUpdate"

            AddInsertParameters(cm)

            cm.ExecuteNonQuery()
        End Using

    End Sub
    Private Sub AddInsertParameters(ByVal cm As SqlCommand)
        ' The table and key parameters both carry PGP.
        cm.Parameters.AddWithValue("@INS_TB", STR_GP)
        cm.Parameters.AddWithValue("@INS_KEY", STR_GP)

        'Hack
        SetSubData(RES_SchemaGP, "_mySchoolID", _mySchoolID, _psmData)
        SetSubData(RES_SchemaGP, "_myDatabase", _myDatabase, _psmData)
        SetSubData(RES_SchemaGP, "_myAddress", _myAddress, _psmData)
        SetSubData(RES_SchemaGP, "_currentSchoolYear", _currentSchoolYear, _psmData)
        SetSubData(RES_SchemaGP, "_webQueryAddress", _webQueryAddress, _psmData)
        cm.Parameters.AddWithValue("@SUN_DATA", _psmData)


    End Sub

    ''' <summary>
    ''' Update in the database an instance of <see cref="GP" /> type.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ' Save has already thrown on a clean object. Here a clean object would still open a
            ' connection but send nothing.
            If Me.IsDirty Then
                ExecuteUpdate(cn)
            End If
        End Using
    End Sub

    Private Sub ExecuteUpdate(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_SSINSTAL_InsertUpdate"

            AddInsertParameters(cm)

            cm.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Self deletion.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()

    End Sub

    Private Sub DataPortal_Delete(ByVal criteria As Criteria)
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteDelete(cn, criteria)
        End Using
    End Sub

    Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)

    End Sub
#End Region

#Region " IGenPart "
    Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
        ' Hands the shortcut straight to the shared Action helper.
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    Function getBO(ByVal id As String) As Object Implements IGenPartObject.getBO
        ' The id is ignored; the call always fetches the single PGP record.
        Return GP.GetGP
    End Function

    Function myCommands() As String() Implements IGenPartObject.myCommands
        ' Amend is the only command offered for this object.
        Return New String() {"Amend"}
    End Function

    Function myFullName() As String Implements IGenPartObject.myFullName
        ' Gives the runtime type's namespace-qualified name.
        Return Me.GetType.ToString
    End Function

    Function myName() As String Implements IGenPartObject.myName
        Return GP.STR_GP
    End Function

    Function myQueryList() As IList Implements IGenPartObject.myQueryList
        Return Nothing
    End Function

#End Region
End Class
