' Maintains extended-description records (six text fields) keyed by account code, transaction
' reference, journal number and journal line, stored as rows of the SSRFMSC table tagged "ESR"
' under the current business-entity code. Keys and data are packed into the KEY_FIELDS and
' SUN_DATA strings through ClassSchema(Of ESR).SetSubData and unpacked with GetSubData. Factory
' methods parse or build the key and go through the CSLA DataPortal, whose Create, Fetch, Insert
' and Delete handlers rebuild the same key string to find rows. Shared helpers import records from
' XML and delete rows in bulk with raw SQL, including rows whose journal line no longer exists.
' Regex rules on the descriptions only apply after AssignSDDInfo supplies patterns.
Imports System.Data.Common
Imports System.ComponentModel
Imports Csla
Imports velvatix.Helper
Imports velvatix.Helper.Menu
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports velvatix.Helper.Configuration
Imports velvatix.BO
Imports System.Text.RegularExpressions

Namespace LA
  ''' <summary>
  ''' Serializable CSLA editable object; its identity string from GetIdValue is the colon-separated
  ''' form that NewBO, GetBO, CloneESR and Exists parse back.
  ''' </summary>
  <Serializable()> _
  Public Class ESR
    Inherits BusinessBase(Of ESR)
    Implements IGenPartObject, IComparable

#Region "Business Properties and Methods "

    ''' <summary>
    ''' Business-entity code taken from the context at construction; every query filters SUN_DB on
    ''' it.
    ''' </summary>
    Private _DTB As String = String.Empty
    ''' <summary>
    ''' Ledger with every "A" removed, as done in Save, Criteria and each key builder; it is
    ''' appended to the end of KEY_FIELDS.
    ''' </summary>
    Private _LDG As String = String.Empty
    ''' <summary>
    ''' Value of SUN_TB for these rows, also used as the resource key in error messages.
    ''' </summary>
    Private Const _SUNTB As String = "ESR"
    Private _accntCode As String = String.Empty
    ''' <summary>
    ''' The four key properties are read-only; they change only through the factory, fetch, clone
    ''' and import paths.
    ''' </summary>
    <DataObjectField(True, False)> _
    Public ReadOnly Property AccntCode() As String
      Get
        Return _accntCode
      End Get
    End Property
    Private _treference As String = String.Empty
    <DataObjectField(True, False)> _
    Public ReadOnly Property Treference() As String
      Get
        Return _treference
      End Get
    End Property
    Private _jrnalNo As Integer
    ''' <summary>
    ''' Padded to seven digits, so journal 123 reads "0000123"; the same width is used in every key
    ''' string built here.
    ''' </summary>
    <DataObjectField(True, False)> _
    Public ReadOnly Property JrnalNo() As String
      Get
        Return String.Format("{0:0000000}", _jrnalNo)
      End Get
    End Property
    Private _jrnalLine As Integer
    <DataObjectField(True, False)> _
    Public ReadOnly Property JrnalLine() As String
      Get
        Return String.Format("{0:0000000}", _jrnalLine)
      End Get
    End Property

    ''' <summary>
    ''' Each description setter turns Nothing into an empty string and raises PropertyHasChanged
    ''' only on a real change, so assigning the same value leaves the object clean.
    ''' </summary>
    Private _extDescriptn1 As String = String.Empty
    ''' <summary>
    ''' Extended description - 1
    ''' </summary>
    Public Property ExtDescriptn1() As String
      Get
        Return _extDescriptn1
      End Get
      Set(ByVal value As String)
        ' The True argument makes CSLA throw when the current user may not write this property,
        ' rather than returning False.
        CanWriteProperty("ExtDescriptn1", True)
        If value Is Nothing Then value = String.Empty
        If Not _extDescriptn1.Equals(value) Then
          _extDescriptn1 = value
          PropertyHasChanged("ExtDescriptn1")
        End If
      End Set
    End Property

    Private _extDescriptn2 As String = String.Empty
    ''' <summary>
    ''' Extended description - 2
    ''' </summary>
    Public Property ExtDescriptn2() As String
      Get
        Return _extDescriptn2
      End Get
      Set(ByVal value As String)
        CanWriteProperty("ExtDescriptn2", True)
        If value Is Nothing Then value = String.Empty
        If Not _extDescriptn2.Equals(value) Then
          _extDescriptn2 = value
          PropertyHasChanged("ExtDescriptn2")
        End If
      End Set
    End Property

    Private _extDescriptn3 As String = String.Empty
    ''' <summary>
    ''' Extended description - 3
    ''' </summary>
    Public Property ExtDescriptn3() As String
      Get
        Return _extDescriptn3
      End Get
      Set(ByVal value As String)
        CanWriteProperty("ExtDescriptn3", True)
        If value Is Nothing Then value = String.Empty
        If Not _extDescriptn3.Equals(value) Then
          _extDescriptn3 = value
          PropertyHasChanged("ExtDescriptn3")
        End If
      End Set
    End Property

    Private _extDescriptn4 As String = String.Empty
    ''' <summary>
    ''' Extended description - 4
    ''' </summary>
    Public Property ExtDescriptn4() As String
      Get
        Return _extDescriptn4
      End Get
      Set(ByVal value As String)
        CanWriteProperty("ExtDescriptn4", True)
        If value Is Nothing Then value = String.Empty
        If Not _extDescriptn4.Equals(value) Then
          _extDescriptn4 = value
          PropertyHasChanged("ExtDescriptn4")
        End If
      End Set
    End Property

    Private _extDescriptn5 As String = String.Empty
    ''' <summary>
    ''' Extended description - 5
    ''' </summary>
    Public Property ExtDescriptn5() As String
      Get
        Return _extDescriptn5
      End Get
      Set(ByVal value As String)
        CanWriteProperty("ExtDescriptn5", True)
        If value Is Nothing Then value = String.Empty
        If Not _extDescriptn5.Equals(value) Then
          _extDescriptn5 = value
          PropertyHasChanged("ExtDescriptn5")
        End If
      End Set
    End Property

    Private _extDescriptn6 As String = String.Empty
    ''' <summary>
    ''' Extended description - 6
    ''' </summary>
    Public Property ExtDescriptn6() As String
      Get
        Return _extDescriptn6
      End Get
      Set(ByVal value As String)
        CanWriteProperty("ExtDescriptn6", True)
        If value Is Nothing Then value = String.Empty
        If Not _extDescriptn6.Equals(value) Then
          _extDescriptn6 = value
          PropertyHasChanged("ExtDescriptn6")
        End If
      End Set
    End Property

#End Region

#Region " Shared Methods Extensions"
    ''' <summary>
    ''' Produces e.g. "AC1:REF:0000012:0000003"; account is fully trimmed, reference only
    ''' right-trimmed, and the journal parts use the padded property text.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
      Return String.Format("{0}:{1}:{2}:{3}", _accntCode.Trim, _treference.TrimEnd, JrnalNo, JrnalLine)
    End Function
    ''' <summary>
    ''' Orders by account, then reference, then journal number, then journal line, using the same
    ''' colon-separated string as GetIdValue.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal IDObject As Object) As Integer Implements IComparable.CompareTo
      Dim str As String = IDObject.ToString()
      Dim matches As MatchCollection
      ' Each match is either the text from the start up to the first colon or the text after a
      ' colon, so "AC1:REF:0000012:0000003" yields four items; a colon inside a key part would
      ' shift them.
      matches = Regex.Matches(str, "(?<=[\:])[^\:]*|^[^\:]*")
      Dim AccntCode As String = matches.Item(0).Value.Trim
      Dim Treference As String = matches.Item(1).Value.TrimEnd
      ' Implicit conversion to Integer; a non-numeric part throws here.
      Dim JrnalNo As Integer = matches.Item(2).Value.Trim
      Dim JrnalLine As Integer = matches.Item(3).Value.Trim
      If _accntCode.Trim < AccntCode Then
        Return -1
      ElseIf _accntCode.Trim > AccntCode Then
        Return 1
      End If
      If _treference.TrimEnd < Treference Then
        Return -1
      ElseIf _treference.TrimEnd > Treference Then
        Return 1
      End If
      ' The padded string is compared with an Integer, which Visual Basic does numerically, so
      ' "0000012" equals 12.
      If Me.JrnalNo.Trim < JrnalNo Then
        Return -1
      ElseIf Me.JrnalNo.Trim > JrnalNo Then
        Return 1
      End If
      If Me.JrnalLine.Trim < JrnalLine Then
        Return -1
      ElseIf Me.JrnalLine.Trim > JrnalLine Then
        Return 1
      End If
      Return 0

    End Function
#End Region
#Region "Validation Rules"


    Private Sub AddSharedCommonRules()

    End Sub

    ''' <summary>
    ''' Must be called before rules run for the description regex checks to have any pattern to
    ''' apply; it does not itself recheck the rules.
    ''' </summary>
    Public Sub AssignSDDInfo(pInfo As SDDInfo)
      _SDDInfo = pInfo
    End Sub
    ''' <summary>
    ''' Shared rule for ExtDescriptn1; it passes when the value is empty, when no SDDInfo is
    ''' assigned or when Regex1 is empty, and otherwise requires a match, putting the pattern into
    ''' the error text.
    ''' </summary>
    Private Shared Function RegexValidationExtDesc1(ByVal target As Object, _
                                       ByVal e As Csla.Validation.RuleArgs) As Boolean
      Dim target_ As ESR = CType(target, ESR)

      If String.IsNullOrEmpty(target_._extDescriptn1) Then Return True
      If target_._SDDInfo Is Nothing Then Return True
      If String.IsNullOrEmpty(target_._SDDInfo.Regex1) Then Return True

      If Not target_.ExtDescriptn1.MatchesRegExp(target_._SDDInfo.Regex1, False) Then
        ' The message text is looked up as a resource before the pattern is inserted into it.
        e.Description = String.Format(SatResourceProxy.ResStr("Entered value is not valid. Entry rule : <{0}>"), target_._SDDInfo.Regex1)
        Return False
      End If
      Return True
    End Function
    ''' <summary>
    ''' Same checks as the first rule, applied to ExtDescriptn2 with Regex2.
    ''' </summary>
    Private Shared Function RegexValidationExtDesc2(ByVal target As Object, _
                                     ByVal e As Csla.Validation.RuleArgs) As Boolean
      Dim target_ As ESR = CType(target, ESR)

      If String.IsNullOrEmpty(target_._extDescriptn2) Then Return True
      If target_._SDDInfo Is Nothing Then Return True
      If String.IsNullOrEmpty(target_._SDDInfo.Regex2) Then Return True

      If Not target_.ExtDescriptn2.MatchesRegExp(target_._SDDInfo.Regex2, False) Then
        e.Description = String.Format(SatResourceProxy.ResStr("Entered value is not valid. Entry rule : {0}"), target_._SDDInfo.Regex2)
        Return False
      End If
      Return True
    End Function
    ''' <summary>
    ''' Same checks applied to ExtDescriptn3 with Regex3.
    ''' </summary>
    Private Shared Function RegexValidationExtDesc3(ByVal target As Object, _
                                     ByVal e As Csla.Validation.RuleArgs) As Boolean
      Dim target_ As ESR = CType(target, ESR)

      If String.IsNullOrEmpty(target_._extDescriptn3) Then Return True
      If target_._SDDInfo Is Nothing Then Return True
      If String.IsNullOrEmpty(target_._SDDInfo.Regex3) Then Return True

      If Not target_.ExtDescriptn3.MatchesRegExp(target_._SDDInfo.Regex3, False) Then
        e.Description = String.Format(SatResourceProxy.ResStr("Entered value is not valid. Entry rule : {0}"), target_._SDDInfo.Regex3)
        Return False
      End If
      Return True
    End Function
    ''' <summary>
    ''' Same checks applied to ExtDescriptn4 with Regex4.
    ''' </summary>
    Private Shared Function RegexValidationExtDesc4(ByVal target As Object, _
                                     ByVal e As Csla.Validation.RuleArgs) As Boolean
      Dim target_ As ESR = CType(target, ESR)

      If String.IsNullOrEmpty(target_._extDescriptn4) Then Return True
      If target_._SDDInfo Is Nothing Then Return True
      If String.IsNullOrEmpty(target_._SDDInfo.Regex4) Then Return True

      If Not target_.ExtDescriptn4.MatchesRegExp(target_._SDDInfo.Regex4, False) Then
        e.Description = String.Format(SatResourceProxy.ResStr("Entered value is not valid. Entry rule : {0}"), target_._SDDInfo.Regex4)
        Return False
      End If
      Return True
    End Function
    ''' <summary>
    ''' Same checks applied to ExtDescriptn5 with Regex5.
    ''' </summary>
    Private Shared Function RegexValidationExtDesc5(ByVal target As Object, _
                                     ByVal e As Csla.Validation.RuleArgs) As Boolean
      Dim target_ As ESR = CType(target, ESR)

      If String.IsNullOrEmpty(target_._extDescriptn5) Then Return True
      If target_._SDDInfo Is Nothing Then Return True
      If String.IsNullOrEmpty(target_._SDDInfo.Regex5) Then Return True

      If Not target_.ExtDescriptn5.MatchesRegExp(target_._SDDInfo.Regex5, False) Then
        e.Description = String.Format(SatResourceProxy.ResStr("Entered value is not valid. Entry rule : {0}"), target_._SDDInfo.Regex5)
        Return False
      End If
      Return True
    End Function
    ''' <summary>
    ''' Same checks applied to ExtDescriptn6 with Regex6.
    ''' </summary>
    Private Shared Function RegexValidationExtDesc6(ByVal target As Object, _
                                     ByVal e As Csla.Validation.RuleArgs) As Boolean
      Dim target_ As ESR = CType(target, ESR)

      If String.IsNullOrEmpty(target_._extDescriptn6) Then Return True
      If target_._SDDInfo Is Nothing Then Return True
      If String.IsNullOrEmpty(target_._SDDInfo.Regex6) Then Return True

      If Not target_.ExtDescriptn6.MatchesRegExp(target_._SDDInfo.Regex6, False) Then
        e.Description = String.Format(SatResourceProxy.ResStr("Entered value is not valid. Entry rule : {0}"), target_._SDDInfo.Regex6)
        Return False
      End If
      Return True
    End Function
    ''' <summary>
    ''' Registers schema-driven rules for each field of the class, then the six per-description
    ''' regex rules, then the base rules.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()
      AddSharedCommonRules()
      For Each _fieldInfo As ClassField In ClassSchema(Of ESR)._fieldList
        If _fieldInfo.Required Then
          ' Required fields get StringRequired at priority 0, so it runs before the pattern check
          ' below at priority 1.
          ValidationRules.AddRule(New Csla.Validation.RuleHandler(AddressOf Csla.Validation.CommonRules.StringRequired), _fieldInfo.FieldName, 0)
        End If
        If Not String.IsNullOrEmpty(_fieldInfo.RegexPattern) Then
          ValidationRules.AddRule(New Csla.Validation.RuleHandler(AddressOf Csla.Validation.CommonRules.RegExMatch), _
          New Csla.Validation.CommonRules.RegExRuleArgs(_fieldInfo.FieldName, _fieldInfo.RegexPattern), 1)
        End If
      Next
      ' These run whenever the named property changes, because PropertyHasChanged rechecks rules
      ' for that property.
      ValidationRules.AddRule(New Csla.Validation.RuleHandler(AddressOf RegexValidationExtDesc1), "ExtDescriptn1")
      ValidationRules.AddRule(New Csla.Validation.RuleHandler(AddressOf RegexValidationExtDesc2), "ExtDescriptn2")
      ValidationRules.AddRule(New Csla.Validation.RuleHandler(AddressOf RegexValidationExtDesc3), "ExtDescriptn3")
      ValidationRules.AddRule(New Csla.Validation.RuleHandler(AddressOf RegexValidationExtDesc4), "ExtDescriptn4")
      ValidationRules.AddRule(New Csla.Validation.RuleHandler(AddressOf RegexValidationExtDesc5), "ExtDescriptn5")
      ValidationRules.AddRule(New Csla.Validation.RuleHandler(AddressOf RegexValidationExtDesc6), "ExtDescriptn6")
      MyBase.AddBusinessRules()
    End Sub
#End Region

#Region "Factory Methods"
    ''' <summary>
    ''' Pattern source for the description rules; left Nothing unless AssignSDDInfo is called.
    ''' </summary>
    Private _SDDInfo As SDDInfo = Nothing
    ''' <summary>
    ''' Raw SUN_DATA from the last fetched row; Insert writes the six descriptions back into this
    ''' string before saving it.
    ''' </summary>
    Private _data As String = String.Empty
    ''' <summary>
    ''' Private so callers go through the shared factories; it captures the context's BE code and
    ''' ledger at construction time.
    ''' </summary>
    Private Sub New()
      _DTB = Context.velvatixContext.CurrentBECode
      _LDG = Context.velvatixContext.CurrentLDG.Replace("A", String.Empty)
      ' require use of factory methods
      MarkOld()
    End Sub
    ''' <summary>
    ''' Returns an empty object that the constructor has already marked old.
    ''' </summary>
    Public Shared Function BlankESR() As ESR
      Return New ESR()
    End Function
    ''' <summary>
    ''' Refuses to create a record whose key already exists for the current BE code and ledger, then
    ''' lets DataPortal_Create fill the key and run the rules.
    ''' </summary>
    Public Shared Function NewESR(ByVal pAccntCode As String, ByVal pTreference As String, ByVal pJrnalNo As Integer, ByVal pJrnalLine As Integer) As ESR
      Dim pDTB As String = Context.velvatixContext.CurrentBECode
      Dim pLDG As String = Context.velvatixContext.CurrentLDG.Replace("A", String.Empty)
      If Exists(pAccntCode, pTreference, pJrnalNo, pJrnalLine, pDTB, pLDG) Then
        ExceptionThower.BusinessRuleStop(ResStr("NOACCESS"), ResStr(_SUNTB))
      End If
      ' DataPortal.Create returns the object marked new, so a later Save inserts it.
      Return DataPortal.Create(Of ESR)(New Criteria(pAccntCode, pTreference, pJrnalNo, pJrnalLine, pLDG))
    End Function
    ''' <summary>
    ''' Parses an identity string like "AC1:REF:0000012:0000003" and creates a new record with that
    ''' key.
    ''' </summary>
    Public Shared Function NewBO(ByVal ID As String) As ESR
      Dim matches As MatchCollection
      matches = Regex.Matches(ID, "(?<=[\:])[^\:]*|^[^\:]*")
      Dim AccntCode As String = matches.Item(0).Value.Trim
      Dim Treference As String = matches.Item(1).Value.TrimEnd
      Dim JrnalNo As Integer = matches.Item(2).Value.Trim
      Dim JrnalLine As Integer = matches.Item(3).Value.Trim
      Return NewESR(AccntCode, Treference, JrnalNo, JrnalLine)
    End Function

    ''' <summary>
    ''' Loads one record; an empty ledger falls back to the context's current ledger, which Criteria
    ''' then strips of "A".
    ''' </summary>
    Public Shared Function GetESR(ByVal pAccntCode As String, ByVal pTreference As String, ByVal pJrnalNo As Integer, ByVal pJrnalLine As Integer, Optional pLDG As String = "") As ESR
      If String.IsNullOrEmpty(pLDG) Then pLDG = Context.velvatixContext.CurrentLDG()
      Return DataPortal.Fetch(Of ESR)(New Criteria(pAccntCode, pTreference, pJrnalNo, pJrnalLine, pLDG))
    End Function
    ''' <summary>
    ''' Parses the identity string and fetches the record in the current ledger.
    ''' </summary>
    Public Shared Function GetBO(ByVal ID As String) As ESR
      Dim matches As MatchCollection
      matches = Regex.Matches(ID, "(?<=[\:])[^\:]*|^[^\:]*")
      Dim AccntCode As String = matches.Item(0).Value.Trim
      Dim Treference As String = matches.Item(1).Value.TrimEnd
      Dim JrnalNo As Integer = matches.Item(2).Value.Trim
      Dim JrnalLine As Integer = matches.Item(3).Value.Trim
      Return GetESR(AccntCode, Treference, JrnalNo, JrnalLine, Context.velvatixContext.CurrentLDG)
    End Function

    ''' <summary>
    ''' Deletes by key without loading the object first; the ledger defaults like GetESR.
    ''' </summary>
    Public Shared Sub DeleteESR(ByVal pAccntCode As String, _
      ByVal pTreference As String, ByVal pJrnalNo As Integer, ByVal pJrnalLine As Integer, Optional pLDG As String = "")

      If String.IsNullOrEmpty(pLDG) Then pLDG = Context.velvatixContext.CurrentLDG()
      DataPortal.Delete(New Criteria(pAccntCode, pTreference, pJrnalNo, pJrnalLine, pLDG))
    End Sub

    ''' <summary>
    ''' Deletes every row of the current BE code for one journal number whose ledger part is "H",
    ''' whatever its account, reference and line.
    ''' </summary>
    Public Shared Sub DeleteHoldESR(pJrnalNo As Integer)
      Dim key_fields As String = "Dummy" '_accntCode_treference_jrnalNo_jrnalLine
      ' The other key parts are filled with underscores, which SQL LIKE treats as single-character
      ' wildcards, so only the journal number segment is matched literally.
      ClassSchema(Of ESR).SetSubData("_accntCode", Str.FitLeft("_", 15, "_"c), key_fields)
      ClassSchema(Of ESR).SetSubData("_treference", Str.FitLeft("_", 15, "_"c), key_fields)
      ClassSchema(Of ESR).SetSubData("_jrnalNo", String.Format("{0:0000000}", pJrnalNo), key_fields)
      ClassSchema(Of ESR).SetSubData("_jrnalLine", Str.FitLeft("_", 7, "_"c), key_fields)
      key_fields += "H"

      ' Quotes in the BE code and key are doubled before being embedded in the SQL text.
      Dim deleteSQLStatment As String = <Script>
DELETE SSRFMSC WHERE (SUN_TB = 'ESR') AND (SUN_DB = '<%= Context.velvatixContext.CurrentBECode.Replace("'", "''") %>') AND (KEY_FIELDS LIKE '<%= key_fields.Replace("'", "''") %>')                          
                          </Script>.Value()

      SQLCommander.RunInsertUpdate(deleteSQLStatment, "")
    End Sub
#End Region

#Region "Save"

    ''' <summary>
    ''' Refuses to save an unchanged or invalid object, then commits pending edits before the base
    ''' Save calls Insert, Update or DeleteSelf.
    ''' </summary>
    Public Overrides Function Save() As ESR

      If Not IsDirty Then Throw New Csla.Validation.ValidationException(ResStr("NOTDIRTY"))
      If Not IsSavable Then Throw New Csla.Validation.ValidationException(String.Format(ResStr("INVALID"), ResStr(_SUNTB)))
      ' Keeps the ledger in the "A"-free form used in every key string.
      _LDG = _LDG.Replace("A", String.Empty)
      ApplyEdit()
      Return MyBase.Save()
    End Function


    ''' <summary>
    ''' Copies this record under a new key parsed from the identity string, keeping this object's
    ''' ledger.
    ''' </summary>
    Public Function CloneESR(ByVal ID As String) As ESR
      Dim matches As MatchCollection
      matches = Regex.Matches(ID, "(?<=[\:])[^\:]*|^[^\:]*")
      Dim AccntCode As String = matches.Item(0).Value.Trim
      Dim Treference As String = matches.Item(1).Value.TrimEnd
      Dim JrnalNo As Integer = matches.Item(2).Value.Trim
      Dim JrnalLine As Integer = matches.Item(3).Value.Trim
      Return CloneESR(AccntCode, Treference, JrnalNo, JrnalLine, _LDG)
    End Function
    ''' <summary>
    ''' Deep-copies this record, assigns the given key and ledger, and marks the copy new so saving
    ''' it inserts a separate row; the original is unchanged.
    ''' </summary>
    Public Function CloneESR(ByVal pAccntCode As String, ByVal pTreference As String, ByVal pJrnalNo As Integer, ByVal pJrnalLine As Integer, Optional pLedger As String = "") As ESR
      If String.IsNullOrEmpty(pLedger) Then pLedger = Context.velvatixContext.CurrentLDG()
      Dim _ESR As ESR = MyBase.Clone
      _ESR._LDG = pLedger
      _ESR._accntCode = pAccntCode
      _ESR._treference = pTreference
      _ESR._jrnalNo = pJrnalNo
      _ESR._jrnalLine = pJrnalLine
      _ESR.MarkNew()
      _ESR.ApplyEdit()
      Return _ESR
    End Function

#End Region

#Region "Data Access"

#Region "Create"
    ''' <summary>
    ''' Carries the key and ledger across the data portal; the ledger is stored without "A" so all
    ''' key strings match.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria
      Public _LDG As String = String.Empty
      Public _accntCode As String = String.Empty
      Public _treference As String = String.Empty
      Public _jrnalNo As Integer
      Public _jrnalLine As Integer

      Public Sub New(ByVal pAccntCode As String, ByVal pTreference As String, ByVal pJrnalNo As Integer, ByVal pJrnalLine As Integer, ByVal pLDG As String)
        _accntCode = pAccntCode
        _treference = pTreference
        _jrnalNo = pJrnalNo
        _jrnalLine = pJrnalLine
        _LDG = pLDG.Replace("A", String.Empty)
      End Sub
    End Class
    ''' <summary>
    ''' RunLocal keeps creation on the client, as no database access is needed to set the key.
    ''' </summary>
    <RunLocal()> _
    Private Sub DataPortal_Create(ByVal criteria As Criteria)


      _accntCode = criteria._accntCode
      _treference = criteria._treference
      _jrnalNo = criteria._jrnalNo
      _jrnalLine = criteria._jrnalLine
      ' Runs every rule once so required-field errors show on a new blank record.
      ValidationRules.CheckRules()
    End Sub
#End Region

#Region "Fetch"
    ''' <summary>
    ''' Rebuilds the KEY_FIELDS string from the criteria and reads the matching row; if none is
    ''' found the descriptions stay empty, and if several match the last one wins.
    ''' </summary>
    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)

      Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
        Dim tmp As String = String.Empty
        ClassSchema(Of ESR).SetSubData("_accntCode", criteria._accntCode, tmp)
        ClassSchema(Of ESR).SetSubData("_treference", criteria._treference, tmp)
        ClassSchema(Of ESR).SetSubData("_jrnalNo", String.Format("{0:0000000}", criteria._jrnalNo), tmp)
        ClassSchema(Of ESR).SetSubData("_jrnalLine", String.Format("{0:0000000}", criteria._jrnalLine), tmp)
        tmp += criteria._LDG.Replace("A", String.Empty)

        ' Filters on the BE code captured by the constructor, not one carried in the criteria.
        Dim _rows = From _ESR In ctx.DataContext.SSRFMSCs _
                 Where _ESR.SUN_DB = _DTB _
                    AndAlso _ESR.SUN_TB = _SUNTB _
                    AndAlso _ESR.KEY_FIELDS = tmp

        For Each _row As SSRFMSC In _rows
          ' Keeps the raw data so a later save writes into the same string.
          _data = _row.SUN_DATA.TrimEnd
          _accntCode = ClassSchema(Of ESR).GetSubData("_accntCode", _row.KEY_FIELDS).TrimEnd
          _treference = ClassSchema(Of ESR).GetSubData("_treference", _row.KEY_FIELDS).TrimEnd
          ' The seven-digit key text is converted back to an Integer.
          _jrnalNo = ClassSchema(Of ESR).GetSubData("_jrnalNo", _row.KEY_FIELDS).TrimEnd
          _jrnalLine = ClassSchema(Of ESR).GetSubData("_jrnalLine", _row.KEY_FIELDS).TrimEnd

          _extDescriptn1 = ClassSchema(Of ESR).GetSubData("_extDescriptn1", _row.SUN_DATA).TrimEnd
          _extDescriptn2 = ClassSchema(Of ESR).GetSubData("_extDescriptn2", _row.SUN_DATA).TrimEnd
          _extDescriptn3 = ClassSchema(Of ESR).GetSubData("_extDescriptn3", _row.SUN_DATA).TrimEnd
          _extDescriptn4 = ClassSchema(Of ESR).GetSubData("_extDescriptn4", _row.SUN_DATA).TrimEnd
          _extDescriptn5 = ClassSchema(Of ESR).GetSubData("_extDescriptn5", _row.SUN_DATA).TrimEnd
          _extDescriptn6 = ClassSchema(Of ESR).GetSubData("_extDescriptn6", _row.SUN_DATA).TrimEnd

        Next
      End Using

    End Sub
#End Region

#Region "Insert"
    ''' <summary>
    ''' Packs key and descriptions into KEY_FIELDS and SUN_DATA and writes them through a stored
    ''' procedure that inserts or updates; Update reuses it.
    ''' </summary>
    Protected Overrides Sub DataPortal_Insert()

      Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
        Dim tmp As String = String.Empty
        ClassSchema(Of ESR).SetSubData("_accntCode", _accntCode, tmp)
        ClassSchema(Of ESR).SetSubData("_treference", _treference, tmp)
        ClassSchema(Of ESR).SetSubData("_jrnalNo", JrnalNo, tmp)
        ClassSchema(Of ESR).SetSubData("_jrnalLine", JrnalLine, tmp)
        ' Writes into _data, so a record fetched earlier keeps the rest of its stored string.
        ClassSchema(Of ESR).SetSubData("_extDescriptn1", _extDescriptn1, _data)
        ClassSchema(Of ESR).SetSubData("_extDescriptn2", _extDescriptn2, _data)
        ClassSchema(Of ESR).SetSubData("_extDescriptn3", _extDescriptn3, _data)
        ClassSchema(Of ESR).SetSubData("_extDescriptn4", _extDescriptn4, _data)
        ClassSchema(Of ESR).SetSubData("_extDescriptn5", _extDescriptn5, _data)
        ClassSchema(Of ESR).SetSubData("_extDescriptn6", _extDescriptn6, _data)

        tmp += _LDG.Replace("A", String.Empty)
        ' A new record whose descriptions are all empty is not written at all; an existing one is
        ' still saved, leaving a row with empty SUN_DATA that ClearDown removes.
        If Not (String.IsNullOrEmpty(_data.TrimEnd()) AndAlso Me.IsNew) Then
          ctx.DataContext.velvatix_SSRFMSC_InsertUpdate(_DTB, _SUNTB, tmp, _LDG, Today.ToSunDate, _data)
        End If
      End Using

    End Sub
#End Region

#Region "Update"
    ''' <summary>
    ''' Insert and update share one path because the stored procedure handles both cases.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()
      DataPortal_Insert()
    End Sub

#End Region

#Region "Delete"
    ''' <summary>
    ''' Deletes using the object's own key and ledger.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()
      DataPortal_Delete(New Criteria(_accntCode, _treference, _jrnalNo, _jrnalLine, _LDG))
    End Sub
#End Region

#Region "DataPortal_Delete"
    ''' <summary>
    ''' Builds the same key string as Fetch and deletes every row that matches it for this BE code
    ''' and table tag.
    ''' </summary>
    Private Sub DataPortal_Delete(ByVal criteria As Criteria)

      Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext

        Dim tmp As String = String.Empty
        ClassSchema(Of ESR).SetSubData("_accntCode", criteria._accntCode, tmp)
        ClassSchema(Of ESR).SetSubData("_treference", criteria._treference, tmp)
        ClassSchema(Of ESR).SetSubData("_jrnalNo", String.Format("{0:0000000}", criteria._jrnalNo), tmp)
        ClassSchema(Of ESR).SetSubData("_jrnalLine", String.Format("{0:0000000}", criteria._jrnalLine), tmp)
        tmp += criteria._LDG.Replace("A", String.Empty)

        Dim _to_delete = From _ESR In ctx.DataContext.SSRFMSCs _
                 Where _ESR.SUN_DB = _DTB _
                    AndAlso _ESR.SUN_TB = _SUNTB _
                    AndAlso _ESR.KEY_FIELDS = tmp
        ' Deletion happens only when SubmitChanges runs; no match deletes nothing.
        ctx.DataContext.SSRFMSCs.DeleteAllOnSubmit(_to_delete)
        ctx.DataContext.SubmitChanges()
      End Using

    End Sub
#End Region

#Region "Exists"

    ''' <summary>
    ''' Parses the identity string; the journal parts stay strings here and are converted to Integer
    ''' by the call below.
    ''' </summary>
    Public Shared Shadows Function Exists(ByVal ID As String) As Boolean
      Dim matches As MatchCollection
      matches = Regex.Matches(ID, "(?<=[\:])[^\:]*|^[^\:]*")
      Dim AccntCode As String = matches.Item(0).Value.Trim
      Dim Treference As String = matches.Item(1).Value.TrimEnd
      Dim JrnalNo As String = matches.Item(2).Value.Trim
      Dim JrnalLine As String = matches.Item(3).Value.Trim
      Return Exists(AccntCode, Treference, JrnalNo, JrnalLine)
    End Function

    ''' <summary>
    ''' Empty BE code or ledger fall back to the context values; the check runs as a CSLA command
    ''' through the data portal.
    ''' </summary>
    Public Shared Shadows Function Exists(ByVal pAccntCode As String, ByVal pTreference As String, ByVal pJrnalNo As Integer, ByVal pJrnalLine As Integer, Optional pDTB As String = "", Optional pLDG As String = "") As Boolean
      If String.IsNullOrEmpty(pDTB) Then pDTB = Context.velvatixContext.CurrentBECode()
      If String.IsNullOrEmpty(pLDG) Then pLDG = Context.velvatixContext.CurrentLDG()
      Dim cmd As New ExistsCommand(pAccntCode, pTreference, pJrnalNo, pJrnalLine)
      cmd._DTB = pDTB
      cmd._LDG = pLDG
      cmd = DataPortal.Execute(cmd)
      Return cmd.Exists
    End Function

#End Region

#Region " Exist SubClass "
    ''' <summary>
    ''' CSLA command that counts SSRFMSC rows for one key; the caller sets _DTB and _LDG after
    ''' construction.
    ''' </summary>
    <Serializable()> _
    Private Class ExistsCommand
      Inherits Csla.CommandBase
      Public _DTB As String = String.Empty
      Public _LDG As String = String.Empty
      Public _accntCode As String = String.Empty
      Public _treference As String = String.Empty
      Public _jrnalNo As Integer
      Public _jrnalLine As Integer

      Private mExists As Boolean
      Public ReadOnly Property Exists() As Boolean
        Get
          Return mExists
        End Get
      End Property

      ''' <summary>
      ''' Defaults the BE code from the context, which Exists then overwrites with its own argument.
      ''' </summary>
      Public Sub New(ByVal pAccntCode As String, ByVal pTreference As String, ByVal pJrnalNo As Integer, ByVal pJrnalLine As Integer)
        _DTB = Context.velvatixContext.CurrentBECode()
        _accntCode = pAccntCode
        _treference = pTreference
        _jrnalNo = pJrnalNo
        _jrnalLine = pJrnalLine

      End Sub
      ''' <summary>
      ''' Builds the key string the same way as Fetch and reports whether any matching row exists.
      ''' </summary>
      Protected Overrides Sub DataPortal_Execute()


        Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
          Dim tmp As String = String.Empty
          ClassSchema(Of ESR).SetSubData("_accntCode", _accntCode, tmp)
          ClassSchema(Of ESR).SetSubData("_treference", _treference, tmp)
          ClassSchema(Of ESR).SetSubData("_jrnalNo", String.Format("{0:0000000}", _jrnalNo), tmp)
          ClassSchema(Of ESR).SetSubData("_jrnalLine", String.Format("{0:0000000}", _jrnalLine), tmp)
          tmp += _LDG.Replace("A", String.Empty)
          _LDG = _LDG.Replace("A", String.Empty)

          Dim _rows = From _row In ctx.DataContext.SSRFMSCs _
                       Where _row.SUN_DB = _DTB _
                          AndAlso _row.SUN_TB = _SUNTB _
                          AndAlso _row.KEY_FIELDS = tmp
          ' Count is run by the database; more than zero rows means the key is taken.
          mExists = _rows.Count > 0
        End Using
      End Sub
    End Class
#End Region

#End Region

#Region " IGenPartObject "

    ''' <summary>
    ''' Delegates the mapping from shortcut to command to the shared Action helper.
    ''' </summary>
    Public Function CommandOf(shortcut As String) As String Implements IGenPartObject.CommandOf
      Return Action.CommandOf(shortcut)
    End Function

    Public Function getBusinessObject(id As String) As Object Implements IGenPartObject.getBO
      Return ESR.GetBO(id)
    End Function

    ''' <summary>
    ''' Seven entries; each "|" entry separates groups of commands.
    ''' </summary>
    Public Function myCommands() As String() Implements IGenPartObject.myCommands
      Return New String(6) {"Amend", "Delete", "|", "TransferIn", "TransferOut", "|", "ClearDown"}
    End Function

    Public Function myFullName() As String Implements IGenPartObject.myFullName
      Return GetType(ESR).ToString
    End Function

    Public Function myName() As String Implements IGenPartObject.myName
      Return GetType(ESR).ToString.Leaf
    End Function

    ''' <summary>
    ''' Supplies the list shown when browsing these records.
    ''' </summary>
    Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
      Return ESRInfoList.GetESRInfoList
    End Function

#End Region

#Region "Transfer In/Out"
    ''' <summary>
    ''' Stops with a business-rule error for an empty name or a missing file before loading the XML.
    ''' </summary>
    Public Shared Function NewESRs(ByVal iFileName) As Generic.List(Of ESR)
      If String.IsNullOrEmpty(iFileName) Then ExceptionThower.BusinessRuleStop("File name is empty")
      If My.Computer.FileSystem.FileExists(iFileName) = False Then ExceptionThower.BusinessRuleStop("File Not Found")
      Dim pXDoc As XDocument = XDocument.Load(iFileName)
      Return NewPROs(pXDoc)
    End Function

    ''' <summary>
    ''' Builds one new record per matching element; the first element that fails stops the whole
    ''' import, so nothing is returned for the earlier ones.
    ''' </summary>
    Private Shared Function NewPROs(ByVal pXDoc As XDocument) As Generic.List(Of ESR)
      Dim lst As New Generic.List(Of ESR)
      If pXDoc Is Nothing Then Return lst
      Dim q As IEnumerable(Of XElement)
      ' Only elements named "velvatix.BO.LA.ESR" with no XML namespace are imported, at any depth.
      q = From element In pXDoc.Descendants(
          XName.Get("velvatix.BO.LA.ESR", ""))
      For Each element In q
        Try
          Dim _PRO As ESR = NewESR(element)
          If _PRO IsNot Nothing Then lst.Add(_PRO)
        Catch ex As Exception
          ' The error names the failing element by its JrnalNo and JrnalLine attributes.
          ExceptionThower.BusinessRuleStop(ResStr("Import Ext Description of {0}-{1} failed.{2}"), element.@JrnalNo, element.@JrnalLine, ex.Message)
        End Try
      Next
      Return lst
    End Function
    ''' <summary>
    ''' Maps one element's attributes to a new record; missing description attributes become empty
    ''' strings through DNz.
    ''' </summary>
    Private Shared Function NewESR(ByVal pXElement As XElement) As ESR
      Dim _ESR As ESR = New ESR
      Dim DTB As String = Context.velvatixContext.CurrentBECode
      Dim LDG As String = Context.velvatixContext.CurrentLDG.Replace("A", String.Empty)
      _ESR._accntCode = pXElement.@AccntCode
      _ESR._treference = pXElement.@Treference
      ' The attribute text is converted to Integer implicitly, so a non-numeric value throws and
      ' is reported by NewPROs.
      _ESR._jrnalNo = pXElement.@JrnalNo
      _ESR._jrnalLine = pXElement.@JrnalLine
      _ESR._extDescriptn1 = DNz(pXElement.@ExtDescriptn1, String.Empty)
      _ESR._extDescriptn2 = DNz(pXElement.@ExtDescriptn2, String.Empty)
      _ESR._extDescriptn3 = DNz(pXElement.@ExtDescriptn3, String.Empty)
      _ESR._extDescriptn4 = DNz(pXElement.@ExtDescriptn4, String.Empty)
      _ESR._extDescriptn5 = DNz(pXElement.@ExtDescriptn5, String.Empty)
      _ESR._extDescriptn6 = DNz(pXElement.@ExtDescriptn6, String.Empty)


      ' Marked new after setting the fields directly, so no property-change rules have run yet.
      _ESR.MarkNew()
      Return _ESR
    End Function
#End Region

#Region "Clear down"

    ''' <summary>
    ''' Deletes every record of the current BE code whose stored data is empty and returns the
    ''' result of RunInsertUpdate.
    ''' </summary>
    Public Shared Function ClearDown() As Integer
      Dim tmp As XElement = _
           <Script> DELETE FROM SSRFMSC WHERE [SUN_TB] = 'ESR' AND [SUN_DB] = '<%= Context.velvatixContext.CurrentBECode.Replace("'", "''") %>' AND [SUN_DATA] = '' </Script>
      Return SQLCommander.RunInsertUpdate(tmp.Value(), "")
    End Function

    ''' <summary>
    ''' Finds journal-number-plus-line endings shared by more than one key and clears the rows of
    ''' each such journal that no longer match a ledger line.
    ''' </summary>
    Public Shared Function ClearDownOrphanESR() As Integer
      'Check ESR exits without journal
      'Remove orphan ESR
      'Return number of records was removed
      Dim tmp As XElement = _
           <Script>SELECT right(rtrim(KEY_FIELDS),14), count(*) as rec
  FROM [dbo].[SSRFMSC]
  where SUN_DB='<%= Context.velvatixContext.CurrentBECode.Replace("'", "''") %>' AND SUN_TB='ESR' AND KEY_FIELDS LIKE '%[0-9][0-9][0-9][0-9][0-9][0-9][0-9][0-9][0-9][0-9][0-9][0-9][0-9][0-9]'
  group by right(rtrim(KEY_FIELDS),14)
  having count(*) > 1</Script>
      Dim sqlStatement As String = tmp.Value().Trim
      Dim dt As DataTable = SQLCommander.Extract(sqlStatement, "")
      TextLogger.Debug(dt)
      Dim lst As New Generic.List(Of Integer)
      For Each dr As DataRow In dt.Rows
        ' The journal number is taken from the grouped text through Str.FitLeft to seven
        ' characters.
        Dim jno As Integer = Str.FitLeft(dr(0).ToString, 7, "0"c).ToInteger
        lst.Add(jno)
      Next
      TextLogger.Debug("Orphan ESR :{0}", lst.Count)
      Dim removeCount As Integer
      For Each jno As Integer In lst
        TextLogger.Debug("Clear orphan ESR for journal # {0}", jno)
        ' Each journal is cleared separately and the deleted counts are added up.
        removeCount += ClearESRForJournal(jno)
        TextLogger.Flush("LanletecCSM")
      Next
      TextLogger.Debug("Remove {0} orphan records", removeCount)
      Return removeCount
    End Function
    ''' <summary>
    ''' Deletes this BE code's ESR rows for the journal whose key no longer matches any of the
    ''' journal's lines; a journal with no lines deletes nothing and returns 0.
    ''' </summary>
    Public Shared Function ClearESRForJournal(ByVal _j As J) As Integer
      Dim lSQL As New Generic.List(Of String)
      For Each line In _j.Lines
        Dim tmp As String = String.Empty

        ClassSchema(Of ESR).SetSubData("_accntCode", line.AccntCode, tmp)
        ClassSchema(Of ESR).SetSubData("_treference", line.Treference, tmp)
        ClassSchema(Of ESR).SetSubData("_jrnalNo", String.Format("{0:0000000}", _j.JrnalNo), tmp)
        ClassSchema(Of ESR).SetSubData("_jrnalLine", String.Format("{0:0000000}", line.JrnalLine), tmp)
        tmp += Context.velvatixContext.CurrentLDG.Replace("A", String.Empty)
        ' Each expected key is quoted for the SQL IN list with its quotes doubled.
        lSQL.Add(String.Format("'{0}'", tmp.Replace("'", "''")))
      Next
      If lSQL.Count > 0 Then
        Dim iList As String = String.Join(",", lSQL.ToArray)
        Dim jNo As String = String.Format("{0:0000000}", _j.JrnalNo)
        ' For journal 123 the pattern is '%0000123' followed by seven digit classes, so it matches
        ' keys ending in the journal number and any seven-digit line.
        Dim tmp As XElement = _
                     <Script>DELETE [dbo].[SSRFMSC] WHERE SUN_DB='<%= _j._DTB.Replace("'", "''") %>' AND SUN_TB='ESR' AND KEY_FIELDS LIKE '%<%= jNo %>[0-9][0-9][0-9][0-9][0-9][0-9][0-9]' 
                                  AND NOT KEY_FIELDS IN (<%= iList %>)
                          </Script>
        Dim sqlStatement As String = tmp.Value().Trim
        Return SQLCommander.RunInsertUpdate(sqlStatement, "")
      Else
        'Current Journal does not have any ESR
      End If
    End Function
    ''' <summary>
    ''' Same cleanup as the overload above, but the journal lines are read from the ledger table for
    ''' the given journal number.
    ''' </summary>
    Public Shared Function ClearESRForJournal(jno As Integer) As Integer
      ' The table name is built from the current ledger, with "A" changed to "L", and the current
      ' BE code.
      Dim sqlSelect As XElement = _
           <Script>SELECT JRNAL_NO,JRNAL_LINE,ACCNT_CODE,TREFERENCE FROM SA<%= Context.velvatixContext.CurrentLDG.Replace("A", "L") %>FLDG<%= Context.velvatixContext.CurrentBECode %> WHERE JRNAL_NO=<%= jno %></Script>
      Dim sqlString As String = sqlSelect.Value.Trim
      Dim dt As DataTable = SQLCommander.Extract(sqlString, "")
      Dim lst As New Generic.List(Of String)
      For Each dr As DataRow In dt.Rows
        Dim tmp As String = String.Empty
        ClassSchema(Of ESR).SetSubData("_accntCode", DNz(dr("ACCNT_CODE"), String.Empty), tmp)
        ClassSchema(Of ESR).SetSubData("_treference", DNz(dr("TREFERENCE"), String.Empty), tmp)
        ClassSchema(Of ESR).SetSubData("_jrnalNo", String.Format("{0:0000000}", DNz(dr("JRNAL_NO"), 0).ToInteger), tmp)
        ClassSchema(Of ESR).SetSubData("_jrnalLine", String.Format("{0:0000000}", DNz(dr("JRNAL_LINE"), 0).ToInteger), tmp)
        tmp += Context.velvatixContext.CurrentLDG.Replace("A", String.Empty)
        lst.Add(String.Format("'{0}'", tmp.Replace("'", "''")))
      Next
      ' When the ledger table has no lines for the journal nothing is deleted and the function
      ' returns 0.
      If lst.Count > 0 Then
        Dim iList As String = String.Join(",", lst.ToArray)
        Dim jNoText As String = String.Format("{0:0000000}", jno)
        ' Keeps only rows whose key was rebuilt from the ledger lines and deletes the journal's
        ' other rows.
        sqlSelect = <Script>DELETE [dbo].[SSRFMSC] WHERE SUN_DB='<%= Context.velvatixContext.CurrentBECode.Replace("'", "''") %>' AND SUN_TB='ESR' AND KEY_FIELDS LIKE '%<%= jNoText %>[0-9][0-9][0-9][0-9][0-9][0-9][0-9]' 
                                  AND NOT KEY_FIELDS IN (<%= iList %>)
                          </Script>
        Dim sqlStatement As String = sqlSelect.Value.Trim
        Return SQLCommander.RunInsertUpdate(sqlStatement, "")
      Else
        'Current Journal does not have any ESR
      End If
    End Function


#End Region

  End Class
End Namespace
