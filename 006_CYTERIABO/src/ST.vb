' ST is a Csla editable business object for one row of psm_ST, keyed by a database code and a
' student code. Its setters normalize Nothing to empty, mark the object dirty and rerun
' validation. Factory methods send work through DataPortal to the DataPortal_Create, Fetch,
' Insert, Update and Delete handlers, which use ADO.NET; insert and update both run the same
' stored procedure. Save and server-side data portal calls clear the STInfoList cache. A second
' partial part implements IGenPartObject for a generic command host. A third holds shared batch
' routines that reset student statuses from psmSTMOV and create SM records for a school year from
' cash receipts and ledger rows, logging to an optional StringBuilder.
Imports System.Data.SqlClient
Imports System.ComponentModel


Imports Csla
Imports Csla.Validation
Imports Csla.Data

Imports CYTERIA.BO.PB
Imports velvatix.Helper
Imports velvatix.Helper.Context.velvatixContext
Imports velvatix.BO
Imports velvatix.Security


Imports System.Text

''' <summary>
''' Serializable is needed because Csla moves the object across the data portal, and because Clone
''' in CloneST copies it by serialization.
''' </summary>
<Serializable()> _
Public Class ST
    Inherits BusinessBase(Of ST)
    Implements IGenPartObject


#Region " Business Methods "
    'Table: psm_ST
    'PSM_DB                   CHAR(2)
    'STCODE                   CHAR(9)
    'STUDENT_NAME             CHAR(60)
    'STUDENT_FIRST_NAME       CHAR(30)
    'DOB                      INT(4)
    'GENDER                   CHAR(1)
    'UPDATED                  CHAR(8)
    'ADDRESS                  CHAR(60)
    'CITY                     CHAR(20)
    'COUNTRY                  CHAR(20)
    'NATIONALITY              CHAR(20)
    'TELEPHONE                CHAR(20)
    'CONTACT                  CHAR(30)
    'E_MAIL                   CHAR(20)
    'CURRENT_SCHOOL_ID        CHAR(2)
    'CURRENT_CLASS_ID         CHAR(5)
    'STATUS                   CHAR(1)
    'START_REV_PERIOD         CHAR(4)
    'LAST_REV_PERIOD          CHAR(4)
    'ACCNT_CODE               CHAR(15)
    'ANAL_S0                  CHAR(2)
    'ANAL_S1                  CHAR(20)
    'ANAL_S2                  CHAR(20)
    'ANAL_S3                  CHAR(20)
    'ANAL_S4                  CHAR(20)
    'ANAL_S5                  CHAR(20)
    'ANAL_S6                  CHAR(20)
    'ANAL_S7                  CHAR(20)
    'ANAL_S8                  CHAR(20)
    'ANAL_S9                  CHAR(20)  

    Public Const RES_SchemaST As String = "SCHEMAST"

    'primary key
    Private _DTB As String = String.Empty
    ''' <summary>
    ''' Holds the database code read back from a row or from Criteria. AddInsertParameters sends
    ''' _DTB instead, which the constructor takes from CurrentBECode.
    ''' </summary>
    Private _psmDb As String = String.Empty
    Private _stcode As String = String.Empty
    ''' <summary>
    ''' Marks Stcode as the key, not an identity column, for data binding. It has no setter, so only
    ''' the factory, CloneST and the fetch code assign _stcode.
    ''' </summary>
    <DataObjectField(True, False)> _
    Public ReadOnly Property Stcode() As String
        Get
            ' Passing True makes a denied read throw instead of returning False; every getter
            ' below follows this pattern.
            Me.CanReadProperty("Stcode", True)
            Return _stcode
        End Get
    End Property
    Private _studentName As String = String.Empty
    Public Property StudentName() As String
        Get
            Me.CanReadProperty("StudentName", True)
            Return _studentName
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("StudentName", True)
            ' Normalizing Nothing keeps the backing field non-null so Equals below cannot fail,
            ' and setting Nothing on an empty field raises no change.
            If value Is Nothing Then value = String.Empty
            ' Only a real change calls PropertyHasChanged, which marks the object dirty, reruns
            ' the rules for StudentName and raises PropertyChanged. Assigning the same text leaves
            ' IsDirty untouched.
            If Not _studentName.Equals(value) Then
                _studentName = value
                Me.PropertyHasChanged("StudentName")
            End If
        End Set
    End Property
    Private _studentFirstName As String = String.Empty
    Public Property StudentFirstName() As String
        Get
            Me.CanReadProperty("StudentFirstName", True)
            Return _studentFirstName
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("StudentFirstName", True)
            If value Is Nothing Then value = String.Empty
            If Not _studentFirstName.Equals(value) Then
                _studentFirstName = value
                Me.PropertyHasChanged("StudentFirstName")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The column is INT(4), so FetchChildObject converts the integer to text before parsing. Save
    ''' sends _dob.DBValue back.
    ''' </summary>
    Private _dob As SmartDate
    Public Property Dob() As String
        Get
            CanReadProperty("Dob", True)
            Return _dob.Text
        End Get
        Set(ByVal value As String)
            ' Nz turns Nothing into an empty string before the permission check and the
            ' comparison.
            value = StrUtilities.Nz(value, String.Empty)
            CanWriteProperty("Dob", True)
            If Not _dob.Equals(value) Then
                _dob.Text = value
                PropertyHasChanged("Dob")
            End If
        End Set
    End Property
    Private _gender As String = String.Empty
    Public Property Gender() As String
        Get
            Me.CanReadProperty("Gender", True)
            Return _gender
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("Gender", True)
            If value Is Nothing Then value = String.Empty
            If Not _gender.Equals(value) Then
                _gender = value
                Me.PropertyHasChanged("Gender")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The text set here is not what gets stored. AddInsertParameters always writes today's date to
    ''' UPDATED on save.
    ''' </summary>
    Private _updated As SmartDate
    Public Property Updated() As String
        Get
            CanReadProperty("Updated", True)
            Return _updated.Text
        End Get
        Set(ByVal value As String)
            value = StrUtilities.Nz(value, String.Empty)
            CanWriteProperty("Updated", True)
            If value Is Nothing Then value = String.Empty
            If Not _updated.Equals(value) Then
                _updated.Text = value
                PropertyHasChanged("Updated")
            End If
        End Set
    End Property
    Private _address As String = String.Empty
    Public Property Address() As String
        Get
            Me.CanReadProperty("Address", True)
            Return _address
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("Address", True)
            If value Is Nothing Then value = String.Empty
            If Not _address.Equals(value) Then
                _address = value
                Me.PropertyHasChanged("Address")
            End If
        End Set
    End Property
    Private _city As String = String.Empty
    Public Property City() As String
        Get
            Me.CanReadProperty("City", True)
            Return _city
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("City", True)
            If value Is Nothing Then value = String.Empty
            If Not _city.Equals(value) Then
                _city = value
                Me.PropertyHasChanged("City")
            End If
        End Set
    End Property
    Private _country As String = String.Empty
    Public Property Country() As String
        Get
            Me.CanReadProperty("Country", True)
            Return _country
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("Country", True)
            If value Is Nothing Then value = String.Empty
            If Not _country.Equals(value) Then
                _country = value
                Me.PropertyHasChanged("Country")
            End If
        End Set
    End Property
    Private _nationality As String = String.Empty
    Public Property Nationality() As String
        Get
            Me.CanReadProperty("Nationality", True)
            Return _nationality
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("Nationality", True)
            If value Is Nothing Then value = String.Empty
            If Not _nationality.Equals(value) Then
                _nationality = value
                Me.PropertyHasChanged("Nationality")
            End If
        End Set
    End Property
    Private _telephone As String = String.Empty
    Public Property Telephone() As String
        Get
            Me.CanReadProperty("Telephone", True)
            Return _telephone
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("Telephone", True)
            If value Is Nothing Then value = String.Empty
            If Not _telephone.Equals(value) Then
                _telephone = value
                Me.PropertyHasChanged("Telephone")
            End If
        End Set
    End Property
    Private _contact As String = String.Empty
    Public Property Contact() As String
        Get
            Me.CanReadProperty("Contact", True)
            Return _contact
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("Contact", True)
            If value Is Nothing Then value = String.Empty
            If Not _contact.Equals(value) Then
                _contact = value
                Me.PropertyHasChanged("Contact")
            End If
        End Set
    End Property
    Private _eMail As String = String.Empty
    Public Property EMail() As String
        Get
            Me.CanReadProperty("EMail", True)
            Return _eMail
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("EMail", True)
            If value Is Nothing Then value = String.Empty
            If Not _eMail.Equals(value) Then
                _eMail = value
                Me.PropertyHasChanged("EMail")
            End If
        End Set
    End Property
    Private _currentSchoolId As String = String.Empty
    Public Property CurrentSchoolId() As String
        Get
            Me.CanReadProperty("CurrentSchoolId", True)
            Return _currentSchoolId
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("CurrentSchoolId", True)
            If value Is Nothing Then value = String.Empty
            If Not _currentSchoolId.Equals(value) Then
                _currentSchoolId = value
                Me.PropertyHasChanged("CurrentSchoolId")
            End If
        End Set
    End Property
    Private _currentClassId As String = String.Empty
    Public Property CurrentClassId() As String
        Get
            Me.CanReadProperty("CurrentClassId", True)
            Return _currentClassId
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("CurrentClassId", True)
            If value Is Nothing Then value = String.Empty
            If Not _currentClassId.Equals(value) Then
                _currentClassId = value
                Me.PropertyHasChanged("CurrentClassId")
            End If
        End Set
    End Property
    Private _status As String = String.Empty
    Public Property Status() As String
        Get
            Me.CanReadProperty("Status", True)
            Return _status
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("Status", True)
            If value Is Nothing Then value = String.Empty
            If Not _status.Equals(value) Then
                _status = value
                Me.PropertyHasChanged("Status")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The object is exposed as text through StartRevPeriod and as itself through SStartRevPeriod.
    ''' Save sends its DBValue.
    ''' </summary>
    Private _startRevPeriod As New SmartPeriod()
    Public Property StartRevPeriod() As String
        Get
            Me.CanReadProperty("StartRevPeriod", True)
            Return _startRevPeriod.Text
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("StartRevPeriod", True)
            If value Is Nothing Then value = String.Empty
            ' The comparison is against the raw string, and only a difference assigns Text and
            ' marks the object dirty.
            If Not _startRevPeriod.Equals(value) Then
                _startRevPeriod.Text = value
                Me.PropertyHasChanged("StartRevPeriod")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Handled the same way as _startRevPeriod: text through LastRevPeriod, the object through
    ''' SLastRevPeriod, and DBValue on save.
    ''' </summary>
    Private _lastRevPeriod As New SmartPeriod
    Public Property LastRevPeriod() As String
        Get
            Me.CanReadProperty("LastRevPeriod", True)
            Return _lastRevPeriod.Text
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("LastRevPeriod", True)
            If value Is Nothing Then value = String.Empty
            If Not _lastRevPeriod.Equals(value) Then
                _lastRevPeriod.Text = value
                Me.PropertyHasChanged("LastRevPeriod")
            End If
        End Set
    End Property
    Private _accntCode As String = String.Empty
    Public Property AccntCode() As String
        Get
            Me.CanReadProperty("AccntCode", True)
            Return _accntCode
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AccntCode", True)
            If value Is Nothing Then value = String.Empty
            If Not _accntCode.Equals(value) Then
                _accntCode = value
                Me.PropertyHasChanged("AccntCode")
            End If
        End Set
    End Property
    Private _analS0 As String = String.Empty
    Public Property AnalS0() As String
        Get
            Me.CanReadProperty("AnalS0", True)
            Return _analS0
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalS0", True)
            If value Is Nothing Then value = String.Empty
            If Not _analS0.Equals(value) Then
                _analS0 = value
                Me.PropertyHasChanged("AnalS0")
            End If
        End Set
    End Property
    Private _analS1 As String = String.Empty
    Public Property AnalS1() As String
        Get
            Me.CanReadProperty("AnalS1", True)
            Return _analS1
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalS1", True)
            If value Is Nothing Then value = String.Empty
            If Not _analS1.Equals(value) Then
                _analS1 = value
                Me.PropertyHasChanged("AnalS1")
            End If
        End Set
    End Property
    Private _analS2 As String = String.Empty
    Public Property AnalS2() As String
        Get
            Me.CanReadProperty("AnalS2", True)
            Return _analS2
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalS2", True)
            If value Is Nothing Then value = String.Empty
            If Not _analS2.Equals(value) Then
                _analS2 = value
                Me.PropertyHasChanged("AnalS2")
            End If
        End Set
    End Property
    Private _analS3 As String = String.Empty
    Public Property AnalS3() As String
        Get
            Me.CanReadProperty("AnalS3", True)
            Return _analS3
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalS3", True)
            If value Is Nothing Then value = String.Empty
            If Not _analS3.Equals(value) Then
                _analS3 = value
                Me.PropertyHasChanged("AnalS3")
            End If
        End Set
    End Property
    Private _analS4 As String = String.Empty
    Public Property AnalS4() As String
        Get
            Me.CanReadProperty("AnalS4", True)
            Return _analS4
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalS4", True)
            If value Is Nothing Then value = String.Empty
            If Not _analS4.Equals(value) Then
                _analS4 = value
                Me.PropertyHasChanged("AnalS4")
            End If
        End Set
    End Property
    Private _analS5 As String = String.Empty
    Public Property AnalS5() As String
        Get
            Me.CanReadProperty("AnalS5", True)
            Return _analS5
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalS5", True)
            If value Is Nothing Then value = String.Empty
            If Not _analS5.Equals(value) Then
                _analS5 = value
                Me.PropertyHasChanged("AnalS5")
            End If
        End Set
    End Property
    Private _analS6 As String = String.Empty
    Public Property AnalS6() As String
        Get
            Me.CanReadProperty("AnalS6", True)
            Return _analS6
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalS6", True)
            If value Is Nothing Then value = String.Empty
            If Not _analS6.Equals(value) Then
                _analS6 = value
                Me.PropertyHasChanged("AnalS6")
            End If
        End Set
    End Property
    Private _analS7 As String = String.Empty
    Public Property AnalS7() As String
        Get
            Me.CanReadProperty("AnalS7", True)
            Return _analS7
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalS7", True)
            If value Is Nothing Then value = String.Empty
            If Not _analS7.Equals(value) Then
                _analS7 = value
                Me.PropertyHasChanged("AnalS7")
            End If
        End Set
    End Property
    Private _analS8 As String = String.Empty
    Public Property AnalS8() As String
        Get
            Me.CanReadProperty("AnalS8", True)
            Return _analS8
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalS8", True)
            If value Is Nothing Then value = String.Empty
            If Not _analS8.Equals(value) Then
                _analS8 = value
                Me.PropertyHasChanged("AnalS8")
            End If
        End Set
    End Property
    Private _analS9 As String = String.Empty
    Public Property AnalS9() As String
        Get
            Me.CanReadProperty("AnalS9", True)
            Return _analS9
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalS9", True)
            If value Is Nothing Then value = String.Empty
            If Not _analS9.Equals(value) Then
                _analS9 = value
                Me.PropertyHasChanged("AnalS9")
            End If
        End Set
    End Property
    'primary key
    Protected Overrides Function GetIdValue() As Object
        ' Csla bases object identity on this value, so two ST objects with the same student code
        ' count as the same object even when their database codes differ.
        Return _stcode
    End Function
#End Region

    ''' <summary>
    ''' True for an object from BlankST, or from GetST when no row matched, because both leave
    ''' _stcode empty.
    ''' </summary>
    Public ReadOnly Property isEmpty() As Boolean
        Get
            Return String.IsNullOrEmpty(_stcode)
        End Get
    End Property

    Public Function SubscribingServices() As List(Of CYTERIA.BO.PB.IRInfo)
        ' Each call queries again through SS.GetSubscribedItemOfStudent with the student code and
        ' False; nothing is cached here.
        Return SS.GetSubscribedItemOfStudent(_stcode, False)
    End Function
    Public ReadOnly Property SStartRevPeriod() As SmartPeriod
        Get
            Return _startRevPeriod
        End Get
    End Property
    Public ReadOnly Property SLastRevPeriod() As SmartPeriod
        Get
            Return _lastRevPeriod
        End Get
    End Property
    ''' <summary>
    ''' The Status value is compared untrimmed. For example "C" or "S" gives False, while "O", "N",
    ''' "" or " " gives True.
    ''' </summary>
    Public ReadOnly Property Live() As Boolean
        Get
            Return _status <> "C" AndAlso _status <> "S"
        End Get
    End Property

#Region " Validation Rules "
    ''' <summary>
    ''' These rules decide IsValid and so IsSavable, which Save checks before writing.
    ''' </summary>
    Private Sub AddSharedCommonRules()
        ' An empty Stcode breaks this rule, so a blank object cannot be saved until it has a key.
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Stcode")
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "StudentName")
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "StudentFirstName")
        ' Requires exactly two digits or only whitespace. For example "05" passes, "" and "  "
        ' pass, and "5" or "A1" fail.
        ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs("CurrentSchoolId", "^[0-9][0-9]$|^[\s]*$"))
        ' Accepts one of S, C, O or N, a single whitespace character, or all whitespace. The
        ' untrimmed CHAR(1) value " " read from the table therefore stays valid.
        ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs("Status", "^[SCON\s]$|^\s*$"))
        ' Accepts one of M, F, B or G, or empty or all-whitespace text; lowercase letters fail.
        ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs("Gender", "^[MFBG]$|^\s*$"))
    End Sub

    ''' <summary>
    ''' The shared rules are registered before the base class adds its own.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        MyBase.AddBusinessRules()
    End Sub
#End Region

#Region " Authorization Rules "

    ''' <summary>
    ''' No per-property rules are added, so the CanReadProperty and CanWriteProperty calls rely only
    ''' on Csla's defaults. The object-level checks use the Shared Can* functions below.
    ''' </summary>
    Protected Overrides Sub AddAuthorizationRules()
    End Sub

    Public Shared Function CanGetObject() As Boolean
        ' The permission key is the full type name with no suffix.
        Return Permission.isPermited(GetType(ST).ToString)
    End Function

    Public Shared Function CanAddObject() As Boolean
        ' The key is the full type name followed by ".CREATE". Amend and Delete below build
        ' ".AMEND" and ".DELETE" the same way.
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(ST).ToString, "Create".ToUpper))
    End Function

    Public Shared Function CanEditObject() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(ST).ToString, "Amend".ToUpper))
    End Function

    Public Shared Function CanDeleteObject() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(ST).ToString, "Delete".ToUpper))
    End Function

#End Region

#Region " Constructors "

    ''' <summary>
    ''' The constructor is private, so callers go through the factory methods. Each instance records
    ''' the current database code and school id when it is constructed; a later fetch overwrites
    ''' _currentSchoolId but not _DTB.
    ''' </summary>
    Private Sub New()
        'Require use of factory methods
        _DTB = CurrentBECode()
        _currentSchoolId = psmContext.SchoolID()
    End Sub

#End Region


#Region "Factory Methods"
    ''' <summary>
    ''' Builds an object directly, without DataPortal, a permission check or a rule check, so it
    ''' starts new with an empty key. It returns Object so generic callers can use it.
    ''' </summary>
    Public Shared Function BlankST() As Object
        Return New ST()
    End Function
    Public Shared Function NewST(ByVal stcode As String) As ST
        ' The permission check runs before any data portal work and throws a SecurityException
        ' whose text comes from the "NOADDING" resource.
        If Not CanAddObject() Then
            Throw New System.Security.SecurityException(String.Format(SatResourceProxy.ResStr("NOADDING"), SatResourceProxy.ResStr("ST")))
        End If
        ' DataPortal_Create is marked RunLocal, so this call never reaches a server or the
        ' database.
        Return DataPortal.Create(Of ST)(New Criteria(stcode))
    End Function
    ''' <summary>
    ''' NewBO and GetBO are aliases that take an ID parameter for callers that work with any
    ''' business object.
    ''' </summary>
    Public Shared Function NewBO(ID As String) As ST
        Return NewST(ID)
    End Function

    Public Shared Function GetST(ByVal stcode As String) As ST
        ' No permission check is made here. If no row matches, the data portal still returns an
        ' object with empty fields, which isEmpty reports.
        Return DataPortal.Fetch(Of ST)(New Criteria(stcode))
    End Function
    Public Shared Function GetBO(ID As String) As ST
        Return GetST(ID)
    End Function

    ''' <summary>
    ''' Checks the delete permission first, then deletes by key without loading the object.
    ''' </summary>
    Public Shared Sub DeleteST(ByVal stcode As String)
        If Not CanDeleteObject() Then
            Throw New System.Security.SecurityException(String.Format(SatResourceProxy.ResStr("NODELETING"), SatResourceProxy.ResStr("ST")))
        End If
        DataPortal.Delete(New Criteria(stcode))
    End Sub
#End Region

#Region "Save Overrides"

    ''' <summary>
    ''' Unlike a plain Csla save, an unchanged object throws a ValidationException instead of
    ''' returning itself, and an invalid object throws with the "INVALID" resource text.
    ''' </summary>
    Public Overrides Function Save() As ST
        If Not IsDirty Then
            Throw New Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
        End If

        If Not IsSavable Then
            Throw New Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("ST")))
        End If
        ' The data portal returns a new instance, so callers must keep this result. The cache is
        ' cleared only after the write succeeds.
        Dim result As ST = MyBase.Save()
        STInfoList.InvalidateCache()
        Return result
    End Function

    ''' <summary>
    ''' Clone copies every field, including _DTB, by serialization. The key and school id are then
    ''' replaced and the copy is marked new, so the next Save inserts it. CheckRules is needed
    ''' because _stcode was set directly, which skips PropertyHasChanged and its rule run.
    ''' </summary>
    Public Function CloneST(ByVal stcode As String) As ST
        Dim result As ST = Clone()
        result._stcode = stcode
        result._currentSchoolId = psmContext.SchoolID
        result.MarkNew()
        result.ValidationRules.CheckRules()
        Return result
    End Function

#End Region

#Region "Criteria"

    ''' <summary>
    ''' Carries the lookup key through the data portal. The database code is taken from the caller's
    ''' context when the Criteria is built.
    ''' </summary>
    <Serializable()> _
Private Class Criteria
        Public SunDb As String = CurrentBECode()
        Public Stcode As String
        Public Sub New(ByVal stcode As String)
            Me.Stcode = stcode
        End Sub
    End Class

#End Region

#Region " Data Access "

    ''' <summary>
    ''' Goes through NewST, so the add permission still applies. MarkAsChild then stops the object
    ''' from saving itself; a parent saves it through Insert, Update or DeleteSelf.
    ''' </summary>
    Friend Shared Function NewSTChild(ByVal stcode As String) As ST
        Dim child As ST = NewST(stcode)
        child.MarkAsChild()
        Return child
    End Function
    ''' <summary>
    ''' Reads the reader's current row, so the caller must already have called Read. No permission
    ''' check is made.
    ''' </summary>
    Friend Shared Function GetST(ByVal dr As SafeDataReader) As ST
        Dim child As New ST()
        child.MarkAsChild()
        child.Fetch(dr)
        Return child
    End Function

    ''' <summary>
    ''' RunLocal keeps creation on the client. Only the keys are set, and CheckRules at once marks
    ''' required fields such as StudentName as broken.
    ''' </summary>
    <RunLocal()> _
Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
        _psmDb = criteria.SunDb
        _stcode = criteria.Stcode
        ValidationRules.CheckRules()

    End Sub

    ''' <summary>
    ''' MarkOld makes the next save of this child an update rather than an insert.
    ''' </summary>
    Private Sub Fetch(ByVal dr As SafeDataReader)
        FetchChildObject(dr)
        MarkOld()
        ValidationRules.CheckRules()
    End Sub

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
        ' Each fetch opens its own connection, which Using closes even when the read throws.
        Using connection As SqlConnection = New SqlConnection(Database.LanletecConnection)
            connection.Open()
            ExecuteFetch(connection, criteria)
        End Using
    End Sub

    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        Using command As SqlCommand = cn.CreateCommand
            command.CommandType = CommandType.Text
            ' SELECT * is enough because FetchChildObject reads each column by name, so column
            ' order does not matter.
            command.CommandText = "SELECT * FROM [dbo].[psm_ST] WHERE [PSM_DB]=@PSM_DB AND [STCODE]=@STCODE"
            ' If(...) replaces Nothing with an empty string, because AddWithValue does not accept
            ' Nothing as a usable parameter value.
            command.Parameters.AddWithValue("@PSM_DB", If(criteria.SunDb, String.Empty))
            command.Parameters.AddWithValue("@STCODE", If(criteria.Stcode, String.Empty))

            Using dr As New SafeDataReader(command.ExecuteReader())
                ' FetchObject reads at most one row; the rules are checked even when no row
                ' matched.
                FetchObject(dr)
                ValidationRules.CheckRules()
            End Using
        End Using
    End Sub

    Private Sub FetchObject(ByVal dr As SafeDataReader)
        If dr.Read Then
            FetchChildObject(dr)
        End If
    End Sub
    Private Sub FetchChildObject(ByVal dr As SafeDataReader)

        ' The columns are CHAR, so values come back space-padded and are trimmed. For example
        ' STCODE "A1" in CHAR(9) arrives as "A1" followed by seven spaces.
        _psmDb = dr.GetString("PSM_DB").Trim
        _stcode = dr.GetString("STCODE").Trim
        _studentName = dr.GetString("STUDENT_NAME").Trim
        _studentFirstName = dr.GetString("STUDENT_FIRST_NAME").Trim
        ' DOB is stored as an integer; CStr turns it into text, which SmartDate then parses.
        _dob.Text = CStr(dr.GetInt32("DOB"))
        ' GENDER is kept untrimmed, which is why the Gender rule also accepts whitespace.
        _gender = dr.GetString("GENDER")
        _updated.Text = dr.GetString("UPDATED").Trim
        _address = dr.GetString("ADDRESS").Trim
        _city = dr.GetString("CITY").Trim
        _country = dr.GetString("COUNTRY").Trim
        _nationality = dr.GetString("NATIONALITY").Trim
        _telephone = dr.GetString("TELEPHONE").Trim
        _contact = dr.GetString("CONTACT").Trim
        _eMail = dr.GetString("E_MAIL").Trim
        _currentSchoolId = dr.GetString("CURRENT_SCHOOL_ID").Trim
        _currentClassId = dr.GetString("CURRENT_CLASS_ID").Trim
        ' STATUS is kept untrimmed, and Live compares it exactly with "C" and "S".
        _status = dr.GetString("STATUS")
        _startRevPeriod.Text = dr.GetString("START_REV_PERIOD").Trim
        _lastRevPeriod.Text = dr.GetString("LAST_REV_PERIOD").Trim
        _accntCode = dr.GetString("ACCNT_CODE").Trim
        _analS0 = dr.GetString("ANAL_S0").Trim
        _analS1 = dr.GetString("ANAL_S1").Trim
        _analS2 = dr.GetString("ANAL_S2").Trim
        _analS3 = dr.GetString("ANAL_S3").Trim
        _analS4 = dr.GetString("ANAL_S4").Trim
        _analS5 = dr.GetString("ANAL_S5").Trim
        _analS6 = dr.GetString("ANAL_S6").Trim
        _analS7 = dr.GetString("ANAL_S7").Trim
        _analS8 = dr.GetString("ANAL_S8").Trim
        _analS9 = dr.GetString("ANAL_S9").Trim
    End Sub

    ''' <summary>
    ''' A parent calls this for a child. A clean child is skipped; otherwise the row is written and
    ''' the child marked old so a later save runs Update.
    ''' </summary>
    Friend Sub Insert(ByVal cn As SqlConnection)
        If Not IsDirty Then Exit Sub

        ExecuteInsert(cn)
        MarkOld()
    End Sub

    ''' <summary>
    ''' This is the root object path, where Csla's data portal marks the object old after the call.
    ''' </summary>
    Protected Overrides Sub DataPortal_Insert()
        Using connection As SqlConnection = New SqlConnection(Database.LanletecConnection)
            connection.Open()
            ExecuteInsert(connection)
        End Using
    End Sub

    Private Sub ExecuteInsert(ByVal cn As SqlConnection)
        'using command resource management
        Using command As SqlCommand = cn.CreateCommand
            command.CommandType = CommandType.StoredProcedure
            ' ExecuteUpdate calls this same procedure with the same parameters, so insert and
            ' update differ only in which path runs them.
            command.CommandText = "psm_ST_InsertUpdate"
            AddInsertParameters(command)
            'write to database
            command.ExecuteNonQuery()

        End Using
    End Sub


    Private Sub AddInsertParameters(ByVal cm As SqlCommand)
        ' The database code sent is _DTB, from the constructor, not _psmDb from the fetched row.
        cm.Parameters.AddWithValue("@PSM_DB", _DTB)
        cm.Parameters.AddWithValue("@STCODE", _stcode)
        cm.Parameters.AddWithValue("@STUDENT_NAME", _studentName)
        cm.Parameters.AddWithValue("@STUDENT_FIRST_NAME", _studentFirstName)
        cm.Parameters.AddWithValue("@DOB", _dob.DBValue)
        cm.Parameters.AddWithValue("@GENDER", _gender)
        ' UPDATED is always set to today's date, whatever the Updated property holds.
        cm.Parameters.AddWithValue("@UPDATED", (New SmartDate(Today())).DBValue)
        cm.Parameters.AddWithValue("@ADDRESS", _address)
        cm.Parameters.AddWithValue("@CITY", _city)
        cm.Parameters.AddWithValue("@COUNTRY", _country)
        cm.Parameters.AddWithValue("@NATIONALITY", _nationality)
        cm.Parameters.AddWithValue("@TELEPHONE", _telephone)
        cm.Parameters.AddWithValue("@CONTACT", _contact)
        cm.Parameters.AddWithValue("@E_MAIL", _eMail)
        cm.Parameters.AddWithValue("@CURRENT_SCHOOL_ID", _currentSchoolId)
        cm.Parameters.AddWithValue("@CURRENT_CLASS_ID", _currentClassId)
        cm.Parameters.AddWithValue("@STATUS", _status)
        cm.Parameters.AddWithValue("@START_REV_PERIOD", _startRevPeriod.DBValue)
        cm.Parameters.AddWithValue("@LAST_REV_PERIOD", _lastRevPeriod.DBValue)
        cm.Parameters.AddWithValue("@ACCNT_CODE", _accntCode)
        cm.Parameters.AddWithValue("@ANAL_S0", _analS0)
        cm.Parameters.AddWithValue("@ANAL_S1", _analS1)
        cm.Parameters.AddWithValue("@ANAL_S2", _analS2)
        cm.Parameters.AddWithValue("@ANAL_S3", _analS3)
        cm.Parameters.AddWithValue("@ANAL_S4", _analS4)
        cm.Parameters.AddWithValue("@ANAL_S5", _analS5)
        cm.Parameters.AddWithValue("@ANAL_S6", _analS6)
        cm.Parameters.AddWithValue("@ANAL_S7", _analS7)
        cm.Parameters.AddWithValue("@ANAL_S8", _analS8)
        cm.Parameters.AddWithValue("@ANAL_S9", _analS9)

    End Sub

    ''' <summary>
    ''' A parent calls this for a child; a clean child is left unchanged.
    ''' </summary>
    Friend Sub Update(ByVal cn As SqlConnection)
        If Not IsDirty Then Exit Sub
        If IsDirty Then
            ExecuteUpdate(cn)
            MarkOld()
        End If
    End Sub

    ''' <summary>
    ''' Root update path; no call is made to the database when the object is clean.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()
        Using connection As SqlConnection = New SqlConnection(Database.LanletecConnection)
            connection.Open()
            If IsDirty Then ExecuteUpdate(connection)
        End Using
    End Sub

    Private Sub ExecuteUpdate(ByVal cn As SqlConnection)
        'using command resource management
        Using command As SqlCommand = cn.CreateCommand
            command.CommandType = CommandType.StoredProcedure
            command.CommandText = "psm_ST_InsertUpdate"
            AddInsertParameters(command)
            'write to database
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Deletes by the current student code, with the database code taken from the current context
    ''' when the Criteria is built.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()
        DataPortal_Delete(New Criteria(_stcode))
    End Sub

    Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)
        Using connection As SqlConnection = New SqlConnection(Database.LanletecConnection)
            connection.Open()
            ExecuteDelete(connection, criteria)
        End Using
    End Sub

    Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        Using command As SqlCommand = cn.CreateCommand
            command.CommandType = CommandType.Text
            ' Text command with parameters, scoped by both key columns, so only one database
            ' code's row is removed.
            command.CommandText = "DELETE FROM [dbo].[psm_ST] WHERE [PSM_DB]=@PSM_DB AND [STCODE]=@STCODE"
            command.Parameters.AddWithValue("@PSM_DB", If(criteria.SunDb, String.Empty))
            command.Parameters.AddWithValue("@STCODE", If(criteria.Stcode, String.Empty))
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' For a child, a clean or new object returns without running any SQL. After a delete the child
    ''' is marked new, so saving it again would insert it.
    ''' </summary>
    Friend Sub DeleteSelf(ByVal cn As SqlConnection)
        If Not IsDirty Then Exit Sub
        If IsNew Then
            Exit Sub
        End If
        ExecuteDelete(cn, New Criteria(_stcode))

        MarkNew()
    End Sub

    ''' <summary>
    ''' Runs after every data portal operation, but clears the STInfoList cache only when it runs on
    ''' the server. A client-side Save clears it itself at the end of Save.
    ''' </summary>
    Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As Csla.DataPortalEventArgs)
        If ApplicationContext.ExecutionLocation = ApplicationContext.ExecutionLocations.Server Then
            STInfoList.InvalidateCache()
        End If
    End Sub


#End Region

#Region " Duplication "

    ''' <summary>
    ''' A Csla command object, so the existence check runs wherever the data portal runs and returns
    ''' its result through the Exists property.
    ''' </summary>
    <Serializable()> _
Private Class ExistsCommand
        Inherits CommandBase
        ''' <summary>
        ''' The database code is captured when the command is built on the caller's side.
        ''' </summary>
        Public psmDb As String = CurrentBECode()
        Public Stcode As String
        Private mExists As Boolean
        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property
        Public Sub New(ByVal stcode As String)
            Me.Stcode = stcode
        End Sub

        Protected Overrides Sub DataPortal_Execute()
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                Using cm As SqlCommand = cn.CreateCommand
                    cm.CommandType = CommandType.StoredProcedure
                    cm.CommandText = "psm_ST_Exists"
                    cm.Parameters.AddWithValue("@PSM_DB", psmDb)
                    cm.Parameters.AddWithValue("@STCODE", Stcode)
                    ' The procedure's count is turned into a flag; for example a count of 1 or
                    ' more sets Exists to True, and 0 sets it to False.
                    Dim cnt As Integer = CInt(cm.ExecuteScalar())
                    mExists = cnt > 0
                End Using
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' Checks the cached STInfoList rather than the database. The data argument is filled by
    ''' ContainsCode but its value is discarded here.
    ''' </summary>
    Public Shared Function Exists(ByVal stcode As String) As Boolean
        Dim key As String = stcode
        Dim data As STInfo = Nothing
        Return STInfoList.ContainsCode(key, data)
    End Function

    Public Shared Function KeyDuplicated(ByVal stcode As String) As Boolean
        ' Unlike Exists, this asks the database directly through psm_ST_Exists, so it reflects
        ' rows added since the cache was loaded.
        Dim cmd As ExistsCommand = DataPortal.Execute(Of ExistsCommand)(New ExistsCommand(stcode))
        Return cmd.Exists

    End Function

#End Region

End Class
#Region "List"
#Region "Static Function"
Partial Public Class ST
    ''' <summary>
    ''' Delegates to Action.CommandOf to map a shortcut to a command name.
    ''' </summary>
    Public Function CommandOf(ByVal shortcut As String) As String Implements velvatix.Helper.IGenPartObject.CommandOf
        Return Action.CommandOf(shortcut)
    End Function

    ''' <summary>
    ''' Private implementation of getBO, reached only through the interface. It loads by key through
    ''' GetST.
    ''' </summary>
    Private Function GetBOObject(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO
        Return ST.GetST(id)
    End Function

    Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands
        ' The "|" entries sit between groups of command names. "Create", "Amend" and "Delete"
        ' match the suffixes used in the permission keys.
        Return New String() {"Create", "Amend", "Delete", "|", "TransferOut", "TransferIn", "|", "Update", "Movement", "Transaction", "CashReceipt", "Services"}
    End Function

    ''' <summary>
    ''' Returns the same full type name that the permission keys above start with.
    ''' </summary>
    Public Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName
        Return Me.GetType.ToString
    End Function
    Public Function myName() As String Implements velvatix.Helper.IGenPartObject.myName
        Return "ST"
    End Function
    ''' <summary>
    ''' Returns the list from STInfoList, the same data that Exists checks.
    ''' </summary>
    Public Function myQueryList() As Collections.IList Implements velvatix.Helper.IGenPartObject.myQueryList
        Return STInfoList.GetSTInfoList
    End Function
End Class
#End Region
#End Region


Partial Public Class ST

  ''' <summary>
  ''' Every live student, meaning status not "C" or "S", in the current database is set to "O" if
  ''' psmSTMOV has any line for them with MVMNT_REF before pSchoolYear, and to "N" otherwise. The
  ''' changes are written in one batch and the cache is then cleared.
  ''' </summary>
  Public Shared Sub Updated_ST_FromSTMOV(ByVal pSchoolYear As String)
    Dim dt As DataTable
    Dim schoolYear As String

    ' A SchoolID of "00" drops the school filter, so every school in the database code is
    ' processed; any other value limits both queries to that school.
    If psmContext.SchoolID = "00" Then
      ' In the XML literal, &lt; becomes "<" in .Value. Single quotes in pSchoolYear are doubled
      ' so the value stays inside its SQL string literal.
      Dim xScript As XElement = <script>
            SELECT STCODE, COUNT(*) AS LINECOUNT 
            FROM  psmSTMOV<%= CurrentBECode() %>
            WHERE     (MVMNT_REF &lt; '<%= Replace(pSchoolYear, "'", "''") %>')
            GROUP BY STCODE
                                </script>
      ' .Value returns the SQL text, so schoolYear holds a query, not a year.
      schoolYear = xScript.Value
    Else
      Dim xScript As XElement = <script>
            SELECT STCODE, COUNT(*) AS LINECOUNT 
            FROM  psmSTMOV<%= CurrentBECode() %>
            WHERE     (MVMNT_REF &lt; '<%= Replace(pSchoolYear, "'", "''") %>') AND (SchoolID = '<%= psmContext.SchoolID() %>')
            GROUP BY STCODE
                                </script>

      schoolYear = xScript.Value
    End If

    ' Only the first column (STCODE) of each result row is used, and it is trimmed so it matches
    ' the trimmed codes below.
    dt = SQLCommander.Extract(schoolYear, "")
    Dim lst As List(Of String) = New List(Of String)
    For Each dr As DataRow In dt.Rows
      lst.Add(CStr(dr(0)).Trim)
    Next

    ' A LINQ to SQL context tracks the changed psm_ST rows until SubmitChanges; Using disposes it
    ' even when submitting fails.
    Using db As ContextManager(Of SchoolDataContext) = ContextManager(Of SchoolDataContext).GetDataContext
      Dim data As IQueryable(Of psm_ST)

      If psmContext.SchoolID() = "00" Then
        ' Students with status "C" or "S" are never selected, so this routine never changes them.
        data = From _st As psm_ST In db.DataContext.psm_STs _
                      Where _st.PSM_DB.Trim = CurrentBECode() _
                      AndAlso _st.STATUS <> "C" _
                      AndAlso _st.STATUS <> "S"
      Else
        data = From _st As psm_ST In db.DataContext.psm_STs _
                      Where _st.PSM_DB.Trim = CurrentBECode() _
                      AndAlso _st.STATUS <> "C" _
                      AndAlso _st.STATUS <> "S" _
                      AndAlso _st.CURRENT_SCHOOL_ID = psmContext.SchoolID()
      End If

      For Each rec As psm_ST In data

        ' For example, with lst holding "A001", a record with STCODE "A001   " trims to a match
        ' and becomes "O", while an unmatched code becomes "N".
        If lst.Contains(rec.STCODE.Trim) Then
          ' Only differing values are assigned, so rows already holding the right status, even
          ' padded as "O ", generate no update.
          If rec.STATUS.Trim <> "O" Then rec.STATUS = "O"
        Else
          If rec.STATUS.Trim <> "N" Then rec.STATUS = "N"
        End If

      Next

      ' All status changes are submitted together in a single SubmitChanges call.
      db.DataContext.SubmitChanges()
    End Using

    STInfoList.InvalidateCache()
  End Sub


  ''' <summary>
  ''' For school year SY, creates an SM record with MvmntType "I" and Qty 1 for each student whose
  ''' qualifying cash-receipt lines have no psmSTMOV row for that year. It then does the same from
  ''' ledger rows. Results and failures are appended to trace when it is not Nothing.
  ''' </summary>
  Public Shared Sub Updated_STMOV_FromCashReceipts(ByRef trace As StringBuilder, ByVal SY As String)
    Dim info As New SYInfo
    ' SY must be in SYInfoList and not Closed; otherwise BusinessRuleStop is called with the year.
    If SYInfoList.ContainsCode(SY, info) Then
      If info.Closed Then
        ExceptionThower.BusinessRuleStop("Niên khóa {0} đã được đóng", SY)
      End If
    Else
      ExceptionThower.BusinessRuleStop("Niên khóa {0} chưa được định nghĩa", SY)
    End If
    Dim xScript As String

    ' Groups receipt lines by student and year, keeping the earliest TRANS_DATE and TREFERENCE.
    ' Only journal types other than 'SYSTM', item rows with ANAL_I3 = '1' and ANAL_I4 equal to SY,
    ' and students of the current school are kept. The item match removes every 'F' from
    ' ITEM_CODE, so "F100" matches "100".
    xScript = <Script>
                SELECT 
                     [CJH].[STCODE]STCODE,
                     [IR].[ANAL_I4]SCHOOL_YEAR,
                     MIN([CJH].[TRANS_DATE])TRANS_DATE, MIN(TREFERENCE) as CR_NO
                FROM 
                     psmCJH{XXX} CJH 
                     LEFT OUTER JOIN psm_ST ST ON CJH.STCODE = ST.STCODE
                     LEFT OUTER JOIN psmCJD{XXX} CJD ON CJH.JRNAL_NO=CJD.JRNAL_NO and CJH.ANAL_T0=CJD.ANAL_T0
                     LEFT OUTER JOIN (SELECT * FROM SSRFITM WHERE SUN_DB='{XXX}') IR ON replace(CJD.ITEM_CODE,'F','') = IR.ITEM_CODE 
                WHERE [CJH].[JRNAL_TYPE] &lt;&gt; 'SYSTM' AND [IR].[ANAL_I4] &lt;&gt; '' AND [IR].[ANAL_I4]='<%= Replace(SY, "'", "''") %>'
                     AND [IR].[ANAL_I3]='1' 
                     AND ST.CURRENT_SCHOOL_ID = '{@SchoolID}'  
                GROUP BY  
                     [CJH].[STCODE],
                     [IR].[ANAL_I4]</Script>.Value
    ' The placeholders are substituted after .Value has produced plain text; every {XXX} in table
    ' names and literals gets the current database code.
    xScript = xScript.Replace("{XXX}", CurrentBECode)
    xScript = xScript.Replace("{@SchoolID}", psmContext.SchoolID)

    Dim dtCRI As DataTable = SQLCommander.Extract(xScript, "")

    ' Lists the student and school-year pairs that already have movement rows for the current
    ' school.
    xScript = <Script>
                SELECT STCODE , MVMNT_REF AS SCHOOL_YEAR FROM psmSTMOV{XXX} WHERE (SchoolID = '{@SchoolID}')
                GROUP BY STCODE, SchoolID, MVMNT_REF </Script>.Value
    xScript = xScript.Replace("{XXX}", CurrentBECode)
    xScript = xScript.Replace("{@SchoolID}", psmContext.SchoolID)

    Dim dtSTMOV As DataTable = SQLCommander.Extract(xScript, "")

    For Each dr As DataRow In dtCRI.Rows

      ' Pairs are matched on trimmed student code and school year. For example a receipt row
      ' ("A001", "2324") is skipped when psmSTMOV already has ("A001 ", "2324").
      Dim find = From line As DataRow In dtSTMOV.Rows
                 Where _
                     line(0).ToString.Trim = dr(0).ToString.Trim AndAlso _
                     line(1).ToString.Trim = dr(1).ToString.Trim

      ' An SM record is created only when no existing pair matched.
      If find.Count = 0 Then

        ' mov is created before the Try so the Catch can still report mov.Stcode.
        Dim mov As SM = SM.BlankSM
        Try
          mov.Stcode = dr(0).ToString.Trim
          mov.SchoolYear = dr(1).ToString.Trim
          ' RegDate and StartDate both get the earliest transaction date, as text formatted by
          ' ToString.
          mov.RegDate = dr(2).ToString.Trim
          mov.StartDate = dr(2).ToString.Trim
          mov.MvmntType = "I"
          mov.Qty = 1
          ' The description carries CR_NO, the earliest receipt reference in the group.
          mov.Descriptn = String.Format("Tăng theo phiếu thu {0}", dr(3).ToString.Trim)
          ' Each save stands alone. A failure is logged and the loop moves on, and records saved
          ' earlier stay saved.
          mov.Save()

          ' trace may be Nothing, in which case nothing is logged; ByRef is not needed because the
          ' reference is never reassigned.
          If trace IsNot Nothing Then
            trace.AppendFormat("Học sinh {0} được đăng ký dựa trên phiếu thu {1}", mov.Stcode, dr(3).ToString.Trim)
            trace.AppendLine()
          End If

        Catch ex As Exception
          If trace IsNot Nothing Then
            trace.AppendFormat("Học sinh {0} đăng ký không được", mov.Stcode)
            trace.AppendLine()
            trace.AppendLine(ex.Message)
          End If
        End Try
      End If

    Next

    ' The ledger pass queries psmSTMOV again rather than reusing dtSTMOV from this pass.
    Updated_STMOV_FromCashLedgerJournal(trace, SY)

  End Sub

  ''' <summary>
  ''' Same registration logic, taken from ledger rows. The student code comes from ANAL_T6 and the
  ''' item from ANAL_T8 with every 'F' removed. Only 'CASHJ' or 'BR' journals with account '131' on
  ''' the credit side, and ANAL_I3 = '1', qualify.
  ''' </summary>
  Private Shared Sub Updated_STMOV_FromCashLedgerJournal(ByRef trace As StringBuilder, ByVal sy As String)
    Dim xScript As String

    xScript = <Script>
                SELECT 
                     [LDG].[ANAL_T6]STCODE,
                     [IR].[ANAL_I4]SCHOOL_YEAR,
                     MIN([LDG].[TRANS_DATE])TRANS_DATE,
                     MIN([LDG].[TREFERENCE])TREFERENCE                    
                FROM 
                     SA{LLL}FLDG{XXX} LDG 
                     LEFT OUTER JOIN psm_ST ST ON LDG.ANAL_T6 = ST.STCODE
                     LEFT OUTER JOIN (SELECT * FROM SSRFITM WHERE SUN_DB = '{XXX}') IR ON replace(LDG.ANAL_T8,'F','') = IR.ITEM_CODE 
                WHERE ([LDG].[JRNAL_TYPE]='CASHJ' OR [LDG].[JRNAL_TYPE]='BR') AND LDG.ACCNT_CODE='131' AND LDG.D_C = 'C' 
                      AND [IR].[ANAL_I4] &lt;&gt; ''  AND [IR].[ANAL_I4]='<%= Replace(sy, "'", "''") %>'
                      AND [IR].[ANAL_I3] = '1' AND ST.CURRENT_SCHOOL_ID = '{@SchoolID}'  
                GROUP BY  
                     [LDG].[ANAL_T6],
                     [IR].[ANAL_I4]</Script>.Value
    xScript = xScript.Replace("{XXX}", CurrentBECode)
    ' {LLL} is CurrentLDG with each "A" changed to "L"; for example "AA" becomes "LL".
    xScript = xScript.Replace("{LLL}", CurrentLDG.Replace("A", "L"))
    xScript = xScript.Replace("{@SchoolID}", psmContext.SchoolID)

    Dim dtCRI As DataTable = SQLCommander.Extract(xScript, "")

    xScript = <Script>
                SELECT STCODE , MVMNT_REF AS SCHOOL_YEAR FROM psmSTMOV{XXX} WHERE (SchoolID = '{@SchoolID}')
                GROUP BY STCODE, SchoolID, MVMNT_REF </Script>.Value
    xScript = xScript.Replace("{XXX}", CurrentBECode)
    xScript = xScript.Replace("{@SchoolID}", psmContext.SchoolID)

    Dim dtSTMOV As DataTable = SQLCommander.Extract(xScript, "")

    For Each dr As DataRow In dtCRI.Rows

      ' Matching is on trimmed student code and year, as in the receipt pass.
      Dim find = From line As DataRow In dtSTMOV.Rows
                 Where _
                     line(0).ToString.Trim = dr(0).ToString.Trim AndAlso _
                     line(1).ToString.Trim = dr(1).ToString.Trim

      If find.Count = 0 Then

        Dim mov As SM = SM.BlankSM
        Try
          mov.Stcode = dr(0).ToString.Trim
          mov.SchoolYear = dr(1).ToString.Trim
          mov.RegDate = dr(2).ToString.Trim
          mov.StartDate = dr(2).ToString.Trim
          mov.MvmntType = "I"
          mov.Qty = 1
          ' The description uses the group's earliest TREFERENCE.
          mov.Descriptn = String.Format("Tăng theo phiếu thu {0}", dr(3).ToString.Trim)
          mov.Save()

          If trace IsNot Nothing Then
            ' Unlike the receipt pass, this trace line reports the registration date rather than
            ' the reference.
            trace.AppendFormat("Hs {0} được đăng ký dựa trên phiếu thu ngày {1}", mov.Stcode, mov.RegDate)
            trace.AppendLine()
          End If

        Catch ex As Exception
          ' A failed save is logged with the exception message, and the loop continues with the
          ' next row.
          If trace IsNot Nothing Then
            trace.AppendFormat("Học sinh {0} đăng ký không được", mov.Stcode)
            trace.AppendLine()
            trace.AppendLine(ex.Message)
          End If
        End Try
      End If

    Next

  End Sub

End Class
