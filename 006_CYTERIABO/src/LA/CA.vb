' Wraps a single account row as an editable CSLA object whose property setters check write
' permission, turn null strings into empty ones, and mark the object dirty only on a real change.
' Shared factory methods go through the CSLA DataPortal into the private DataPortal_* handlers.
' Each handler opens its own connection, passes the business-entity code held in _DTB plus the
' account code to a stored procedure, and maps columns to fields by name. Fetch loads every field
' and then runs all validation rules, while insert and update both send the identical full
' parameter set. DeleteCA re-reads the row and refuses when the transactions flag is set, and
' NewCA checks new codes against the database through a nested command object before creation.
Imports System
Imports System.Data
Imports System.Data.SqlClient

Imports velvatix.Helper
Imports velvatix.Security

Namespace LA

''' <summary>
''' Ledger account business object. It reads, saves and deletes through the velvatix_CA_* stored
''' procedures, invalidates the cached CAInfoList after changes, and presents itself to generic
''' callers through IGenPartObject.
''' </summary>
<Serializable()> _
Public Class CA
  Inherits Csla.BusinessBase(Of CA)
  Implements IGenPartObject

#Region " Business Methods "

  Private _DTB As String = Context.velvatixContext.CurrentBECode
  ''' <summary>
  ''' Primary key with no public setter: only DataPortal_Create, FetchObject and CloneCA assign it,
  ''' and GetIdValue returns it.
  ''' </summary>
  Private _accntCode As String = String.Empty

  ''' <summary>
  ''' Plain construction skips DataPortal_Create, so the key stays empty and no validation rule has
  ''' run yet; BlankCA hands out objects in this state.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' Marks the property for data-bound designers as the primary key and not an identity column.
  ''' </summary>
  <System.ComponentModel.DataObjectField(True, False)> _
  Public ReadOnly Property AccntCode() As String
    Get
      Return _accntCode
    End Get
  End Property

  Private _lookup As String = String.Empty
  Public Property Lookup() As String
    Get
      Return _lookup
    End Get
    Set(ByVal value As String)
      ' With True as the second argument CanWriteProperty throws when write access is denied, so
      ' the field is left untouched in that case; every setter below repeats this pattern.
      CanWriteProperty("Lookup", True)
      ' Null is stored as empty, so the Equals call below and the later Trim and parameter code
      ' never meet Nothing.
      If value Is Nothing Then value = String.Empty
      ' Ordinal, case-sensitive comparison: changing "abc" to "ABC" counts as a change, while
      ' assigning the current text again leaves IsDirty as it was.
      If Not _lookup.Equals(value) Then
        _lookup = value
        ' PropertyHasChanged marks the object dirty and reruns the rules registered under this
        ' property name.
        PropertyHasChanged("Lookup")
      End If
    End Set
  End Property

  Private _updated As SmartDate
  ''' <summary>
  ''' Exposed as text: the getter and setter go through SmartDate.Text, so callers read and write
  ''' strings and SmartDate does the parsing.
  ''' </summary>
  Public Property Updated() As String
    Get
      Return _updated.Text
    End Get
    Set(ByVal value As String)
      CanWriteProperty("Updated", True)
      If value Is Nothing Then value = String.Empty
      ' The comparison is on the text form, so a value that formats to the same text as the
      ' current one is not treated as a change.
      If Not _updated.Text.Equals(value) Then
        _updated.Text = value
        PropertyHasChanged("Updated")
      End If
    End Set
  End Property

  Private _accntName As String = String.Empty
  Public Property AccntName() As String
    Get
      Return _accntName
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AccntName", True)
      If value Is Nothing Then value = String.Empty
      If Not _accntName.Equals(value) Then
        _accntName = value
        PropertyHasChanged("AccntName")
      End If
    End Set
  End Property

  Private _accntType As String = String.Empty
  Public Property AccntType() As String
    Get
      Return _accntType
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AccntType", True)
      If value Is Nothing Then value = String.Empty
      If Not _accntType.Equals(value) Then
        _accntType = value
        PropertyHasChanged("AccntType")
      End If
    End Set
  End Property

  Private _balnceOpn As String = String.Empty
  Public Property BalnceOpn() As String
    Get
      Return _balnceOpn
    End Get
    Set(ByVal value As String)
      CanWriteProperty("BalnceOpn", True)
      If value Is Nothing Then value = String.Empty
      If Not _balnceOpn.Equals(value) Then
        _balnceOpn = value
        PropertyHasChanged("BalnceOpn")
      End If
    End Set
  End Property

  Private _suspend As String = String.Empty
  Public Property Suspend() As String
    Get
      Return _suspend
    End Get
    Set(ByVal value As String)
      CanWriteProperty("Suspend", True)
      If value Is Nothing Then value = String.Empty
      If Not _suspend.Equals(value) Then
        _suspend = value
        PropertyHasChanged("Suspend")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Holds the column's string form, "Y" or empty, behind a Boolean property. A fetched "N" reads
  ''' as False and stays "N" when False is assigned, because no change is detected; it becomes empty
  ''' only after a True then False round trip.
  ''' </summary>
  Private _convCntrl As String = String.Empty
  Public Property ConvCntrl() As Boolean
    Get
      ' Unlike the other getters, this one checks read permission and throws when it is denied.
      CanReadProperty("ConvCntrl", True)
      Return _convCntrl = "Y"
    End Get
    Set(ByVal value As Boolean)
      CanWriteProperty("ConvCntrl", True)
      ' Compares the current Boolean meaning with the new value, so only a real flip marks the
      ' object dirty.
      If (_convCntrl = "Y") <> value Then
        If value = True Then
          _convCntrl = "Y"
        Else
          _convCntrl = String.Empty
        End If
        PropertyHasChanged("ConvCntrl")
      End If
    End Set
  End Property

  Private _convCode As String = String.Empty
  Public Property ConvCode() As String
    Get
      Return _convCode
    End Get
    Set(ByVal value As String)
      CanWriteProperty("ConvCode", True)
      If value Is Nothing Then value = String.Empty
      If Not _convCode.Equals(value) Then
        _convCode = value
        PropertyHasChanged("ConvCode")
      End If
    End Set
  End Property

  Private _suppReval As String = String.Empty
  Public Property SuppReval() As String
    Get
      Return _suppReval
    End Get
    Set(ByVal value As String)
      CanWriteProperty("SuppReval", True)
      If value Is Nothing Then value = String.Empty
      If Not _suppReval.Equals(value) Then
        _suppReval = value
        PropertyHasChanged("SuppReval")
      End If
    End Set
  End Property

  Private _commitAcc As String = String.Empty
  Public Property CommitAcc() As String
    Get
      Return _commitAcc
    End Get
    Set(ByVal value As String)
      CanWriteProperty("CommitAcc", True)
      If value Is Nothing Then value = String.Empty
      If Not _commitAcc.Equals(value) Then
        _commitAcc = value
        PropertyHasChanged("CommitAcc")
      End If
    End Set
  End Property

  Private _comments As String = String.Empty
  Public Property Comments() As String
    Get
      Return _comments
    End Get
    Set(ByVal value As String)
      CanWriteProperty("Comments", True)
      If value Is Nothing Then value = String.Empty
      If Not _comments.Equals(value) Then
        _comments = value
        PropertyHasChanged("Comments")
      End If
    End Set
  End Property

  Private _enterAnal As String = String.Empty
  Public Property EnterAnal() As String
    Get
      Return _enterAnal
    End Get
    Set(ByVal value As String)
      CanWriteProperty("EnterAnal", True)
      If value Is Nothing Then value = String.Empty
      If Not _enterAnal.Equals(value) Then
        _enterAnal = value
        PropertyHasChanged("EnterAnal")
      End If
    End Set
  End Property

  Private _addCode As String = String.Empty
  Public Property AddCode() As String
    Get
      Return _addCode
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AddCode", True)
      If value Is Nothing Then value = String.Empty
      If Not _addCode.Equals(value) Then
        _addCode = value
        PropertyHasChanged("AddCode")
      End If
    End Set
  End Property

  Private _directDb As String = String.Empty
  Public Property DirectDb() As String
    Get
      Return _directDb
    End Get
    Set(ByVal value As String)
      CanWriteProperty("DirectDb", True)
      If value Is Nothing Then value = String.Empty
      If Not _directDb.Equals(value) Then
        _directDb = value
        PropertyHasChanged("DirectDb")
      End If
    End Set
  End Property

  Private _priority As String = String.Empty
  Public Property Priority() As String
    Get
      Return _priority
    End Get
    Set(ByVal value As String)
      CanWriteProperty("Priority", True)
      If value Is Nothing Then value = String.Empty
      If Not _priority.Equals(value) Then
        _priority = value
        PropertyHasChanged("Priority")
      End If
    End Set
  End Property

  Private _payMethod As String = String.Empty
  Public Property PayMethod() As String
    Get
      Return _payMethod
    End Get
    Set(ByVal value As String)
      CanWriteProperty("PayMethod", True)
      If value Is Nothing Then value = String.Empty
      If Not _payMethod.Equals(value) Then
        _payMethod = value
        PropertyHasChanged("PayMethod")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Numeric properties skip the null handling of the string ones; Decimal.Equals compares values,
  ''' so assigning 10.0 over 10 does not mark the object dirty.
  ''' </summary>
  Private _creditLim As Decimal
  Public Property CreditLim() As Decimal
    Get
      Return _creditLim
    End Get
    Set(ByVal value As Decimal)
      CanWriteProperty("CreditLim", True)
      If Not _creditLim.Equals(value) Then
        _creditLim = value
        PropertyHasChanged("CreditLim")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Int16 fields are read with GetInt16 and sent back as Int16 parameters, so only values from
  ''' -32768 to 32767 can be held.
  ''' </summary>
  Private _paymntDay As Int16
  Public Property PaymntDay() As Int16
    Get
      Return _paymntDay
    End Get
    Set(ByVal value As Int16)
      CanWriteProperty("PaymntDay", True)
      If Not _paymntDay.Equals(value) Then
        _paymntDay = value
        PropertyHasChanged("PaymntDay")
      End If
    End Set
  End Property

  Private _paymntTrm As String = String.Empty
  Public Property PaymntTrm() As String
    Get
      Return _paymntTrm
    End Get
    Set(ByVal value As String)
      CanWriteProperty("PaymntTrm", True)
      If value Is Nothing Then value = String.Empty
      If Not _paymntTrm.Equals(value) Then
        _paymntTrm = value
        PropertyHasChanged("PaymntTrm")
      End If
    End Set
  End Property

  Private _discDays As Int16
  Public Property DiscDays() As Int16
    Get
      Return _discDays
    End Get
    Set(ByVal value As Int16)
      CanWriteProperty("DiscDays", True)
      If Not _discDays.Equals(value) Then
        _discDays = value
        PropertyHasChanged("DiscDays")
      End If
    End Set
  End Property

  Private _discount As Decimal
  Public Property Discount() As Decimal
    Get
      Return _discount
    End Get
    Set(ByVal value As Decimal)
      CanWriteProperty("Discount", True)
      If Not _discount.Equals(value) Then
        _discount = value
        PropertyHasChanged("Discount")
      End If
    End Set
  End Property

  Private _discDays2 As Int16
  Public Property DiscDays2() As Int16
    Get
      Return _discDays2
    End Get
    Set(ByVal value As Int16)
      CanWriteProperty("DiscDays2", True)
      If Not _discDays2.Equals(value) Then
        _discDays2 = value
        PropertyHasChanged("DiscDays2")
      End If
    End Set
  End Property

  Private _discount2 As Decimal
  Public Property Discount2() As Decimal
    Get
      Return _discount2
    End Get
    Set(ByVal value As Decimal)
      CanWriteProperty("Discount2", True)
      If Not _discount2.Equals(value) Then
        _discount2 = value
        PropertyHasChanged("Discount2")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Read-only to callers; only FetchObject fills it, and insert and update write it back
  ''' unchanged.
  ''' </summary>
  Private _lastTrans As SmartDate
  Public ReadOnly Property LastTrans() As String
    Get
      Return _lastTrans.Text
    End Get
  End Property

  ''' <summary>
  ''' Also filled only by FetchObject. DeleteCA refuses deletion when its trimmed, upper-cased value
  ''' is "Y"; on a new or blank object it is empty.
  ''' </summary>
  Private _transPres As String = String.Empty
  Public ReadOnly Property TransPres() As String
    Get
      Return _transPres
    End Get
  End Property

  Private _accBalnce As Decimal
  Public Property AccBalnce() As Decimal
    Get
      Return _accBalnce
    End Get
    Set(ByVal value As Decimal)
      CanWriteProperty("AccBalnce", True)
      If Not _accBalnce.Equals(value) Then
        _accBalnce = value
        PropertyHasChanged("AccBalnce")
      End If
    End Set
  End Property

  Private _ordBalnce As Decimal
  Public Property OrdBalnce() As Decimal
    Get
      Return _ordBalnce
    End Get
    Set(ByVal value As Decimal)
      CanWriteProperty("OrdBalnce", True)
      If Not _ordBalnce.Equals(value) Then
        _ordBalnce = value
        PropertyHasChanged("OrdBalnce")
      End If
    End Set
  End Property

  Private _allocProg As String = String.Empty
  Public Property AllocProg() As String
    Get
      Return _allocProg
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AllocProg", True)
      If value Is Nothing Then value = String.Empty
      If Not _allocProg.Equals(value) Then
        _allocProg = value
        PropertyHasChanged("AllocProg")
      End If
    End Set
  End Property

  Private _userArea As String = String.Empty
  Public Property UserArea() As String
    Get
      Return _userArea
    End Get
    Set(ByVal value As String)
      CanWriteProperty("UserArea", True)
      If value Is Nothing Then value = String.Empty
      If Not _userArea.Equals(value) Then
        _userArea = value
        PropertyHasChanged("UserArea")
      End If
    End Set
  End Property

  Private _analA0 As String = String.Empty
  Public Property AnalA0() As String
    Get
      Return _analA0
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalA0", True)
      If value Is Nothing Then value = String.Empty
      If Not _analA0.Equals(value) Then
        _analA0 = value
        PropertyHasChanged("AnalA0")
      End If
    End Set
  End Property

  Private _analA1 As String = String.Empty
  Public Property AnalA1() As String
    Get
      Return _analA1
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalA1", True)
      If value Is Nothing Then value = String.Empty
      If Not _analA1.Equals(value) Then
        _analA1 = value
        PropertyHasChanged("AnalA1")
      End If
    End Set
  End Property

  Private _analA2 As String = String.Empty
  Public Property AnalA2() As String
    Get
      Return _analA2
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalA2", True)
      If value Is Nothing Then value = String.Empty
      If Not _analA2.Equals(value) Then
        _analA2 = value
        PropertyHasChanged("AnalA2")
      End If
    End Set
  End Property

  Private _analA3 As String = String.Empty
  Public Property AnalA3() As String
    Get
      Return _analA3
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalA3", True)
      If value Is Nothing Then value = String.Empty
      If Not _analA3.Equals(value) Then
        _analA3 = value
        PropertyHasChanged("AnalA3")
      End If
    End Set
  End Property

  Private _analA4 As String = String.Empty
  Public Property AnalA4() As String
    Get
      Return _analA4
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalA4", True)
      If value Is Nothing Then value = String.Empty
      If Not _analA4.Equals(value) Then
        _analA4 = value
        PropertyHasChanged("AnalA4")
      End If
    End Set
  End Property

  Private _analA5 As String = String.Empty
  Public Property AnalA5() As String
    Get
      Return _analA5
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalA5", True)
      If value Is Nothing Then value = String.Empty
      If Not _analA5.Equals(value) Then
        _analA5 = value
        PropertyHasChanged("AnalA5")
      End If
    End Set
  End Property

  Private _analA6 As String = String.Empty
  Public Property AnalA6() As String
    Get
      Return _analA6
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalA6", True)
      If value Is Nothing Then value = String.Empty
      If Not _analA6.Equals(value) Then
        _analA6 = value
        PropertyHasChanged("AnalA6")
      End If
    End Set
  End Property

  Private _analA7 As String = String.Empty
  Public Property AnalA7() As String
    Get
      Return _analA7
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalA7", True)
      If value Is Nothing Then value = String.Empty
      If Not _analA7.Equals(value) Then
        _analA7 = value
        PropertyHasChanged("AnalA7")
      End If
    End Set
  End Property

  Private _analA8 As String = String.Empty
  Public Property AnalA8() As String
    Get
      Return _analA8
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalA8", True)
      If value Is Nothing Then value = String.Empty
      If Not _analA8.Equals(value) Then
        _analA8 = value
        PropertyHasChanged("AnalA8")
      End If
    End Set
  End Property

  Private _analA9 As String = String.Empty
  Public Property AnalA9() As String
    Get
      Return _analA9
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalA9", True)
      If value Is Nothing Then value = String.Empty
      If Not _analA9.Equals(value) Then
        _analA9 = value
        PropertyHasChanged("AnalA9")
      End If
    End Set
  End Property

  Private _taxCode As String = String.Empty
  Public Property TaxCode() As String
    Get
      Return _taxCode
    End Get
    Set(ByVal value As String)
      CanWriteProperty("TaxCode", True)
      If value Is Nothing Then value = String.Empty
      If Not _taxCode.Equals(value) Then
        _taxCode = value
        PropertyHasChanged("TaxCode")
      End If
    End Set
  End Property

  Private _data1 As String = String.Empty
  ''' <summary>
  ''' Backed by _data1 and the DATA_1 column. Write permission uses the name "Data1" and change
  ''' notification uses "DataAccessGroup".
  ''' </summary>
  Public Property DataAccessGroup() As String
    Get
      Return _data1
    End Get
    Set(ByVal value As String)
      CanWriteProperty("Data1", True)
      If value Is Nothing Then value = String.Empty
      If Not _data1.Equals(value) Then
        _data1 = value
        ' The permission check uses the name Data1, but the 5-character rule is registered under
        ' DataAccessGroup, which is the name passed here, so that rule reruns on each change.
        PropertyHasChanged("DataAccessGroup")
      End If
    End Set
  End Property

  Private _settlement As String = String.Empty
  Public Property Settlement() As String
    Get
      Return _settlement
    End Get
    Set(ByVal value As String)
      CanWriteProperty("Settlement", True)
      If value Is Nothing Then value = String.Empty
      If Not _settlement.Equals(value) Then
        _settlement = value
        PropertyHasChanged("Settlement")
      End If
    End Set
  End Property

  Private _linkAcc As String = String.Empty
  Public Property LinkAcc() As String
    Get
      Return _linkAcc
    End Get
    Set(ByVal value As String)
      CanWriteProperty("LinkAcc", True)
      If value Is Nothing Then value = String.Empty
      If Not _linkAcc.Equals(value) Then
        _linkAcc = value
        PropertyHasChanged("LinkAcc")
      End If
    End Set
  End Property

  Private _defBankCode As String = String.Empty
  Public Property DefBankCode() As String
    Get
      Return _defBankCode
    End Get
    Set(ByVal value As String)
      CanWriteProperty("DefBankCode", True)
      If value Is Nothing Then value = String.Empty
      If Not _defBankCode.Equals(value) Then
        _defBankCode = value
        PropertyHasChanged("DefBankCode")
      End If
    End Set
  End Property

  Private _overTolInd As String = String.Empty
  Public Property OverTolInd() As String
    Get
      Return _overTolInd
    End Get
    Set(ByVal value As String)
      CanWriteProperty("OverTolInd", True)
      If value Is Nothing Then value = String.Empty
      If Not _overTolInd.Equals(value) Then
        _overTolInd = value
        PropertyHasChanged("OverTolInd")
      End If
    End Set
  End Property

  Private _tolDays As Int16
  Public Property TolDays() As Int16
    Get
      Return _tolDays
    End Get
    Set(ByVal value As Int16)
      CanWriteProperty("TolDays", True)
      If Not _tolDays.Equals(value) Then
        _tolDays = value
        PropertyHasChanged("TolDays")
      End If
    End Set
  End Property

#End Region

#Region " BusinessBase "
  ''' <summary>
  ''' CSLA uses this value as the object's identity for equality and hashing, so two instances with
  ''' the same account code compare as the same object.
  ''' </summary>
  Protected Overrides Function GetIdValue() As Object
    Return _accntCode
  End Function

#End Region

#Region " Validation Rules "
  ''' <summary>
  ''' Rules are keyed by property name and run when PropertyHasChanged fires for that name or when
  ''' CheckRules runs them all. AccntCode has no setter, so its required and 10-character rules only
  ''' run in the full CheckRules calls of DataPortal_Create and ExecuteFetch.
  ''' </summary>
  Private Sub AddSharedCommonRules()
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, "AccntCode")
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("AccntCode", 10))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("AccntName", 30))
    ' Exactly one of the letters B, P, C, D, T or M. Empty, lower case and "BP" all fail, so a new
    ' object stays invalid until a type is set.
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, New Csla.Validation.CommonRules.RegExRuleArgs("AccntType", "^[BPCDTM]$"))
    ' Exactly "O" or "B"; the default empty string fails.
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, New Csla.Validation.CommonRules.RegExRuleArgs("BalnceOpn", "^[OB]$"))
    ' Accepts "C", "S", a single whitespace character, or empty; "CS" and "c" fail.
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, New Csla.Validation.CommonRules.RegExRuleArgs("Suspend", "^[CS\s]$|^$"))
    ' Zero or more of Y, y and whitespace: "", "Y" and "y " pass, "N" fails.
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, New Csla.Validation.CommonRules.RegExRuleArgs("SuppReval", "^[Yy\s]*$"))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, New Csla.Validation.CommonRules.RegExRuleArgs("CommitAcc", "^[Yy\s]*$"))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("Comments", 20))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, New Csla.Validation.CommonRules.RegExRuleArgs("SuppReval", "^[Yy\s]*$"))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, New Csla.Validation.CommonRules.RegExRuleArgs("DirectDb", "^[Yy\s]*$"))
    ' Letters and digits only, any length including empty; "A 1" fails on the space.
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, New Csla.Validation.CommonRules.RegExRuleArgs("Priority", "^[A-Za-z0-9]*$"))
    ' Same shape as the Suspend rule, with the letters B, C and S.
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, New Csla.Validation.CommonRules.RegExRuleArgs("PayMethod", "^[BCS\s]$|^$"))
    ' Up to three digits: "", "30" and "120" pass, "1000" and "3a" fail.
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, New Csla.Validation.CommonRules.RegExRuleArgs("PaymntTrm", "^[0-9]{0,3}$"))

    ' The length limits below cap text before it reaches the procedure parameters; string fields
    ' with no rule here have no length limit in this class.
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("UserArea", 30))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("AnalA0", 15))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("AnalA1", 15))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("AnalA2", 15))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("AnalA3", 15))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("AnalA4", 15))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("AnalA5", 15))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("AnalA6", 15))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("AnalA7", 15))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("AnalA8", 15))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("AnalA9", 15))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("TaxCode", 20))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("DataAccessGroup", 5))

    ' Single-character fields: empty and "A" pass, "AB" fails.
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("Settlement", 1))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("LinkAcc", 10))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("DefBankCode", 5))
    ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, New Csla.Validation.CommonRules.MaxLengthRuleArgs("OverTolInd", 1))

  End Sub

  ''' <summary>
  ''' Registers this class's rules before handing over to the base implementation.
  ''' </summary>
  Protected Overrides Sub AddBusinessRules()
    AddSharedCommonRules()
    MyBase.AddBusinessRules()
  End Sub

#End Region
#Region " Authorization "

  ''' <summary>
  ''' No per-property rules are added here; object-level access is exposed through the shared
  ''' Can*Object functions below.
  ''' </summary>
  Protected Overrides Sub AddAuthorizationRules()
  End Sub

  ''' <summary>
  ''' Permission keys come from the type's full name N: reading uses N itself, and the functions
  ''' below use N.CREATE, N.AMEND and N.DELETE, since each verb is upper-cased before formatting.
  ''' The factory methods in this class do not call these functions themselves.
  ''' </summary>
  Public Shared Function CanGetObject() As Boolean
    Return Permission.isPermited(GetType(CA).ToString)
  End Function

  Public Shared Function CanAddObject() As Boolean
      Return Permission.isPermited(String.Format("{0}.{1}", GetType(CA).ToString, "Create".ToUpper))
  End Function

  Public Shared Function CanEditObject() As Boolean
      Return Permission.isPermited(String.Format("{0}.{1}", GetType(CA).ToString, "Amend".ToUpper))
  End Function

  Public Shared Function CanDeleteObject() As Boolean
      Return Permission.isPermited(String.Format("{0}.{1}", GetType(CA).ToString, "Delete".ToUpper))
  End Function

#End Region
#Region " Factory Methods "

  ''' <summary>
  ''' Returns an object built without the DataPortal: empty key, default values everywhere and no
  ''' rule check yet.
  ''' </summary>
  Public Shared Function BlankCA() As CA
    Return New CA()
  End Function

  ''' <summary>
  ''' Queries the database through KeyDuplicated and throws, with the code formatted into the
  ''' NOACCESS resource text, when the code already exists. Otherwise the DataPortal runs
  ''' DataPortal_Create, which stores the code and checks all rules.
  ''' </summary>
  Public Shared Function NewCA(ByVal accntCode As String) As CA
    If KeyDuplicated(accntCode) Then
      Throw New Exception(String.Format(SatResourceProxy.ResStr("NOACCESS"), accntCode))
    End If
    ' Criteria is nested in CA, which lets the DataPortal identify CA as the type to create.
    Return Csla.DataPortal.Create(Of CA)(New Criteria(accntCode))
  End Function

  ''' <summary>
  ''' Generic-named alias of NewCA, with the same duplicate check.
  ''' </summary>
  Public Shared Function NewBO(ByVal accntCode As String) As CA
    Return NewCA(accntCode)
  End Function

  ''' <summary>
  ''' Runs DataPortal_Fetch through the portal; the returned object has already had every rule
  ''' checked against the loaded values.
  ''' </summary>
  Public Shared Function GetCA(ByVal accntCode As String) As CA
    Return Csla.DataPortal.Fetch(Of CA)(New Criteria(accntCode))
  End Function

  Public Shared Function GetBO(ByVal accntCode As String) As CA
    Return GetCA(accntCode)
  End Function

  ''' <summary>
  ''' Fetches the full row only to read TransPres. A flag of "Y" in any case or padding throws
  ''' AccountHasTransactions and nothing is deleted; a failed fetch also stops the delete.
  ''' </summary>
  Public Shared Sub DeleteCA(ByVal accntCode As String)
    If GetCA(accntCode).TransPres.Trim.ToUpper = "Y" Then
      Throw New Exception(String.Format(velvatix.Helper.SatResourceProxy.ResStr("AccountHasTransactions"), _
                                        velvatix.Helper.SatResourceProxy.ResStr("CA")))
    End If
    ' The portal builds a fresh CA to handle this, so its _DTB is the BE code current at that
    ' moment. The cache is cleared only after the delete returns, and
    ' DataPortal_OnDataPortalInvokeComplete also clears it when the delete runs on the server.
    Csla.DataPortal.Delete(New Criteria(accntCode))
    CAInfoList.InvalidateCache()
  End Sub

  ''' <summary>
  ''' Checks dirtiness before savability, so an unchanged object gets the NOTDIRTY message rather
  ''' than INVALID. The cache is cleared before the base save, so it is cleared even when the save
  ''' then fails. Callers should keep the returned object, because the base save returns the saved
  ''' instance, which may differ from this one.
  ''' </summary>
  Public Overloads Overrides Function Save() As CA
    If Not Me.IsDirty Then Throw New Csla.Validation.ValidationException(velvatix.Helper.SatResourceProxy.ResStr("NOTDIRTY"))
    If Not Me.IsSavable Then
      Throw New Csla.Validation.ValidationException( _
         String.Format(velvatix.Helper.SatResourceProxy.ResStr("INVALID"), _
                       velvatix.Helper.SatResourceProxy.ResStr("CA")))
    End If
    CAInfoList.InvalidateCache()
    Return MyBase.Save()
  End Function

  ''' <summary>
  ''' Deep-copies the object through the base Clone, then gives the copy the new code and marks it
  ''' new, which in CSLA also marks it dirty, so its next Save goes to DataPortal_Insert. Every
  ''' other field, including TransPres, balances and LastTrans, carries over. The code is written
  ''' straight to the field, so no PropertyHasChanged or rule check runs for it.
  ''' </summary>
  Public Function CloneCA(ByVal CloningCode As String) As CA
    Dim cln As CA
    cln = MyBase.Clone()
    cln._accntCode = CloningCode
    cln.MarkNew()
    cln.ApplyEdit()
    Return cln
  End Function

#End Region
#Region " Data Access "

  ''' <summary>
  ''' Serializable so it can cross the DataPortal; it carries only the account code, while the BE
  ''' code comes from the handling instance's _DTB.
  ''' </summary>
  <Serializable()> Private Class Criteria
    Public AccntCode As String
    Public Sub New(ByVal accntCode As String)
      Me.AccntCode = accntCode
    End Sub
  End Class

  ''' <summary>
  ''' RunLocal keeps creation on the calling side; nothing here touches the database.
  ''' </summary>
  <Csla.RunLocal()> _
  Private Sub DataPortal_Create(ByVal criteria As Criteria)
    _accntCode = criteria.AccntCode

    ' Runs every rule at once, so a new object immediately reports broken rules on its blank
    ' fields, such as AccntType and BalnceOpn.
    ValidationRules.CheckRules()
  End Sub

  Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
    ' Each fetch opens and closes its own connection; the Using block closes it even when reading
    ' throws.
    Using cn As New SqlConnection(Database.LanletecConnection)
      cn.Open()
      ExecuteFetch(cn, criteria)
    End Using
  End Sub

  Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)
    Using cm As SqlCommand = cn.CreateCommand
      cm.CommandType = CommandType.StoredProcedure
      cm.CommandText = "velvatix_CA_Select"

      cm.Parameters.AddWithValue("@SUN_DB", _DTB)
      cm.Parameters.AddWithValue("@ACCNT_CODE", criteria.AccntCode)
      ' SafeDataReader returns empty strings and zero for null columns, so the Trim calls in
      ' FetchObject do not meet Nothing.
      Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader)
        FetchObject(dr)
        ' Rules are checked after loading so IsValid reflects the stored values; a row that breaks
        ' a rule still loads but cannot be saved until it is corrected.
        ValidationRules.CheckRules()
        ' FetchChildren has an empty body, so the reader's first row is all this object uses.
        FetchChildren(dr)
      End Using
    End Using
  End Sub

  Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)
    ' Advances to a single row; only the first row returned by the procedure is mapped.
    dr.Read()

    ' String columns are trimmed on load, so padded database values arrive without surrounding
    ' blanks and the setters compare against clean text.
    _accntCode = dr.GetString("ACCNT_CODE").Trim
    _lookup = dr.GetString("LOOKUP").Trim
    _updated.Text = dr.GetString("UPDATED").Trim
    _accntName = dr.GetString("ACCNT_NAME").Trim
    _accntType = dr.GetString("ACCNT_TYPE").Trim
    _balnceOpn = dr.GetString("BALNCE_OPN").Trim
    _suspend = dr.GetString("SUSPEND").Trim
    _convCntrl = dr.GetString("CONV_CNTRL").Trim
    _convCode = dr.GetString("CONV_CODE").Trim
    _suppReval = dr.GetString("SUPP_REVAL").Trim
    _commitAcc = dr.GetString("COMMIT_ACC").Trim
    _comments = dr.GetString("COMMENTS").Trim
    ' Only trailing blanks are removed here, so leading spaces in ENTER_ANAL survive and are
    ' written back as they were.
    _enterAnal = dr.GetString("ENTER_ANAL").TrimEnd
    _addCode = dr.GetString("ADD_CODE").Trim
    _directDb = dr.GetString("DIRECT_DB").Trim
    _priority = dr.GetString("PRIORITY").Trim
    _payMethod = dr.GetString("PAY_METHOD").Trim
    _creditLim = dr.GetDecimal("CREDIT_LIM")
    _paymntDay = dr.GetInt16("PAYMNT_DAY")
    _paymntTrm = dr.GetString("PAYMNT_TRM").Trim
    _discDays = dr.GetInt16("DISC_DAYS")
    _discount = dr.GetDecimal("DISCOUNT")
    _discDays2 = dr.GetInt16("DISC_DAYS2")
    _discount2 = dr.GetDecimal("DISCOUNT_2")
    ' LAST_TRANS is read as text and handed to SmartDate, which parses it.
    _lastTrans.Text = dr.GetString("LAST_TRANS").Trim
    _transPres = dr.GetString("TRANS_PRES").Trim
    _accBalnce = dr.GetDecimal("ACC_BALNCE")
    _ordBalnce = dr.GetDecimal("ORD_BALNCE")
    _allocProg = dr.GetString("ALLOC_PROG").Trim
    _userArea = dr.GetString("USER_AREA").Trim
    _analA0 = dr.GetString("ANAL_A0").Trim
    _analA1 = dr.GetString("ANAL_A1").Trim
    _analA2 = dr.GetString("ANAL_A2").Trim
    _analA3 = dr.GetString("ANAL_A3").Trim
    _analA4 = dr.GetString("ANAL_A4").Trim
    _analA5 = dr.GetString("ANAL_A5").Trim
    _analA6 = dr.GetString("ANAL_A6").Trim
    _analA7 = dr.GetString("ANAL_A7").Trim
    _analA8 = dr.GetString("ANAL_A8").Trim
    _analA9 = dr.GetString("ANAL_A9").Trim
    _taxCode = dr.GetString("TAX_CODE").Trim
    _data1 = dr.GetString("DATA_1").Trim

    _settlement = dr.GetString("SETTLEMENT").Trim
    _linkAcc = dr.GetString("LINK_ACC").Trim
    _defBankCode = dr.GetString("DEF_BANK_CODE").Trim
    _overTolInd = dr.GetString("OVER_TOL_IND").Trim
    _tolDays = dr.GetInt16("TOL_DAYS")
  End Sub

  Private Sub FetchChildren(ByVal dr As Csla.Data.SafeDataReader)

  End Sub

  ''' <summary>
  ''' Called by the base Save for a new object. Insert and update both call
  ''' velvatix_CA_InsertUpdate, so this class sends the same call whether or not the code already
  ''' exists.
  ''' </summary>
  Protected Overrides Sub DataPortal_Insert()
    Using cn As New SqlConnection(Database.LanletecConnection)
      cn.Open()
      ExecuteInsert(cn)
      UpdateChildren(cn)
    End Using
  End Sub

  ''' <summary>
  ''' Parameters are bound by name for a stored procedure, so their order is free, but each name
  ''' must match a parameter the procedure declares.
  ''' </summary>
  Private Sub ExecuteInsert(ByVal cn As SqlConnection)
    Using cm As SqlCommand = cn.CreateCommand
      cm.CommandType = CommandType.StoredProcedure
      cm.CommandText = "velvatix_CA_InsertUpdate"
      AddInsertParameters(cm)
      cm.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' Must list the same parameters as AddUpdateParameters, since both feed velvatix_CA_InsertUpdate. A
  ''' column added to one list has to be added to the other.
  ''' </summary>
  Private Sub AddInsertParameters(ByVal cm As SqlCommand)
    ' @SUN_DB comes from _DTB, which was read at construction, not from the current context.
    cm.Parameters.AddWithValue("@SUN_DB", _DTB)
    cm.Parameters.AddWithValue("@ACCNT_CODE", _accntCode)
    cm.Parameters.AddWithValue("@LOOKUP", _lookup)
    cm.Parameters.AddWithValue("@UPDATED", _updated.DBValue)
    cm.Parameters.AddWithValue("@ACCNT_NAME", _accntName)
    cm.Parameters.AddWithValue("@ACCNT_TYPE", _accntType)
    cm.Parameters.AddWithValue("@BALNCE_OPN", _balnceOpn)
    cm.Parameters.AddWithValue("@SUSPEND", _suspend)
    cm.Parameters.AddWithValue("@CONV_CNTRL", _convCntrl)
    cm.Parameters.AddWithValue("@CONV_CODE", _convCode)
    cm.Parameters.AddWithValue("@SUPP_REVAL", _suppReval)
    cm.Parameters.AddWithValue("@COMMIT_ACC", _commitAcc)
    cm.Parameters.AddWithValue("@COMMENTS", _comments)
    cm.Parameters.AddWithValue("@ENTER_ANAL", _enterAnal)
    cm.Parameters.AddWithValue("@ADD_CODE", _addCode)
    cm.Parameters.AddWithValue("@DIRECT_DB", _directDb)
    cm.Parameters.AddWithValue("@PRIORITY", _priority)
    cm.Parameters.AddWithValue("@PAY_METHOD", _payMethod)
    cm.Parameters.AddWithValue("@CREDIT_LIM", _creditLim)
    cm.Parameters.AddWithValue("@PAYMNT_DAY", _paymntDay)
    cm.Parameters.AddWithValue("@PAYMNT_TRM", _paymntTrm)
    cm.Parameters.AddWithValue("@DISC_DAYS", _discDays)
    cm.Parameters.AddWithValue("@DISCOUNT", _discount)
    cm.Parameters.AddWithValue("@DISC_DAYS2", _discDays2)
    cm.Parameters.AddWithValue("@DISCOUNT_2", _discount2)
    cm.Parameters.AddWithValue("@LAST_TRANS", _lastTrans.DBValue)
    cm.Parameters.AddWithValue("@TRANS_PRES", _transPres)
    cm.Parameters.AddWithValue("@ACC_BALNCE", _accBalnce)
    cm.Parameters.AddWithValue("@ORD_BALNCE", _ordBalnce)
    cm.Parameters.AddWithValue("@ALLOC_PROG", _allocProg)
    cm.Parameters.AddWithValue("@USER_AREA", _userArea)
    cm.Parameters.AddWithValue("@ANAL_A0", _analA0)
    cm.Parameters.AddWithValue("@ANAL_A1", _analA1)
    cm.Parameters.AddWithValue("@ANAL_A2", _analA2)
    cm.Parameters.AddWithValue("@ANAL_A3", _analA3)
    cm.Parameters.AddWithValue("@ANAL_A4", _analA4)
    cm.Parameters.AddWithValue("@ANAL_A5", _analA5)
    cm.Parameters.AddWithValue("@ANAL_A6", _analA6)
    cm.Parameters.AddWithValue("@ANAL_A7", _analA7)
    cm.Parameters.AddWithValue("@ANAL_A8", _analA8)
    cm.Parameters.AddWithValue("@ANAL_A9", _analA9)
    cm.Parameters.AddWithValue("@TAX_CODE", _taxCode)
    cm.Parameters.AddWithValue("@DATA_1", _data1)
    cm.Parameters.AddWithValue("@SETTLEMENT", _settlement)
    cm.Parameters.AddWithValue("@LINK_ACC", _linkAcc)
    cm.Parameters.AddWithValue("@DEF_BANK_CODE", _defBankCode)
    cm.Parameters.AddWithValue("@OVER_TOL_IND", _overTolInd)
    cm.Parameters.AddWithValue("@TOL_DAYS", _tolDays)
  End Sub

  ''' <summary>
  ''' Called by the base Save for an existing object. The IsDirty test skips the procedure call when
  ''' nothing changed, although Save already throws for a clean object before reaching here.
  ''' </summary>
  Protected Overrides Sub DataPortal_Update()
    Using cn As New SqlConnection(Database.LanletecConnection)
      cn.Open()
      If Me.IsDirty Then ExecuteUpdate(cn)
      UpdateChildren(cn)
    End Using
  End Sub

  Private Sub ExecuteUpdate(ByVal cn As SqlConnection)
    Using cm As SqlCommand = cn.CreateCommand
      cm.CommandType = CommandType.StoredProcedure
      cm.CommandText = "velvatix_CA_InsertUpdate"
      AddUpdateParameters(cm)
      cm.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' The read-only fields TransPres and LastTrans are sent as well, so an update writes back
  ''' exactly what was fetched for them.
  ''' </summary>
  Private Sub AddUpdateParameters(ByVal cm As SqlCommand)
    cm.Parameters.AddWithValue("@SUN_DB", _DTB)
    cm.Parameters.AddWithValue("@ACCNT_CODE", _accntCode)
    cm.Parameters.AddWithValue("@LOOKUP", _lookup)
    cm.Parameters.AddWithValue("@UPDATED", _updated.DBValue)
    cm.Parameters.AddWithValue("@ACCNT_NAME", _accntName)
    cm.Parameters.AddWithValue("@ACCNT_TYPE", _accntType)
    cm.Parameters.AddWithValue("@BALNCE_OPN", _balnceOpn)
    cm.Parameters.AddWithValue("@SUSPEND", _suspend)
    cm.Parameters.AddWithValue("@CONV_CNTRL", _convCntrl)
    cm.Parameters.AddWithValue("@CONV_CODE", _convCode)
    cm.Parameters.AddWithValue("@SUPP_REVAL", _suppReval)
    cm.Parameters.AddWithValue("@COMMIT_ACC", _commitAcc)
    cm.Parameters.AddWithValue("@COMMENTS", _comments)
    cm.Parameters.AddWithValue("@ENTER_ANAL", _enterAnal)
    cm.Parameters.AddWithValue("@ADD_CODE", _addCode)
    cm.Parameters.AddWithValue("@DIRECT_DB", _directDb)
    cm.Parameters.AddWithValue("@PRIORITY", _priority)
    cm.Parameters.AddWithValue("@PAY_METHOD", _payMethod)
    cm.Parameters.AddWithValue("@CREDIT_LIM", _creditLim)
    cm.Parameters.AddWithValue("@PAYMNT_DAY", _paymntDay)
    cm.Parameters.AddWithValue("@PAYMNT_TRM", _paymntTrm)
    cm.Parameters.AddWithValue("@DISC_DAYS", _discDays)
    cm.Parameters.AddWithValue("@DISCOUNT", _discount)
    cm.Parameters.AddWithValue("@DISC_DAYS2", _discDays2)
    cm.Parameters.AddWithValue("@DISCOUNT_2", _discount2)
    cm.Parameters.AddWithValue("@LAST_TRANS", _lastTrans.DBValue)
    cm.Parameters.AddWithValue("@TRANS_PRES", _transPres)
    cm.Parameters.AddWithValue("@ACC_BALNCE", _accBalnce)
    cm.Parameters.AddWithValue("@ORD_BALNCE", _ordBalnce)
    cm.Parameters.AddWithValue("@ALLOC_PROG", _allocProg)
    cm.Parameters.AddWithValue("@USER_AREA", _userArea)
    cm.Parameters.AddWithValue("@ANAL_A0", _analA0)
    cm.Parameters.AddWithValue("@ANAL_A1", _analA1)
    cm.Parameters.AddWithValue("@ANAL_A2", _analA2)
    cm.Parameters.AddWithValue("@ANAL_A3", _analA3)
    cm.Parameters.AddWithValue("@ANAL_A4", _analA4)
    cm.Parameters.AddWithValue("@ANAL_A5", _analA5)
    cm.Parameters.AddWithValue("@ANAL_A6", _analA6)
    cm.Parameters.AddWithValue("@ANAL_A7", _analA7)
    cm.Parameters.AddWithValue("@ANAL_A8", _analA8)
    cm.Parameters.AddWithValue("@ANAL_A9", _analA9)
    cm.Parameters.AddWithValue("@TAX_CODE", _taxCode)
    cm.Parameters.AddWithValue("@DATA_1", _data1)
    cm.Parameters.AddWithValue("@SETTLEMENT", _settlement)
    cm.Parameters.AddWithValue("@LINK_ACC", _linkAcc)
    cm.Parameters.AddWithValue("@DEF_BANK_CODE", _defBankCode)
    cm.Parameters.AddWithValue("@OVER_TOL_IND", _overTolInd)
    cm.Parameters.AddWithValue("@TOL_DAYS", _tolDays)
  End Sub

  Private Sub UpdateChildren(ByVal cn As SqlConnection)
  End Sub

  ''' <summary>
  ''' Used when an object that has been marked for deletion is saved; it deletes by this object's
  ''' own code.
  ''' </summary>
  Protected Overrides Sub DataPortal_DeleteSelf()
    DataPortal_Delete(New Criteria(_accntCode))
  End Sub

  ''' <summary>
  ''' No TransPres check happens on this path; only the shared DeleteCA tests the transactions flag
  ''' first.
  ''' </summary>
  Private Sub DataPortal_Delete(ByVal criteria As Criteria)
    Using cn As New SqlConnection(Database.LanletecConnection)
      cn.Open()
      ExecuteDelete(cn, criteria)
    End Using
  End Sub

  Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)
    Using cm As SqlCommand = cn.CreateCommand
      cm.CommandType = CommandType.StoredProcedure
      cm.CommandText = "velvatix_CA_Delete"
      ' When DeleteCA starts the delete, the portal has built a new instance, so this _DTB is the
      ' BE code current when that instance was made.
      cm.Parameters.AddWithValue("@SUN_DB", _DTB)
      cm.Parameters.AddWithValue("@ACCNT_CODE", criteria.AccntCode)
      cm.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' Runs after every DataPortal operation on this type, fetch and create included, and clears the
  ''' cached list only when the execution location is the server; other runs rely on the explicit
  ''' InvalidateCache calls in DeleteCA and Save.
  ''' </summary>
  Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As Csla.DataPortalEventArgs)
    If Csla.ApplicationContext.ExecutionLocation = Csla.ApplicationContext.ExecutionLocations.Server Then
      CAInfoList.InvalidateCache()
    End If
  End Sub

#End Region

#Region "Exist and Duplicate routines"

  ''' <summary>
  ''' Answers from CAInfoList, not from the database as KeyDuplicated does; the info variable passed
  ''' in is not used afterwards.
  ''' </summary>
  Public Shared Function Exists(ByVal accntCode As String) As Boolean
    Dim info As CAInfo = Nothing
    Return CAInfoList.ContainsCode( _
                     accntCode, _
                     info _
                     )

  End Function

  ''' <summary>
  ''' Checks the database for the code under the current BE code from velvatixContext, not under this
  ''' object's own database field. Every call is a database round trip.
  ''' </summary>
  Public Shared Function KeyDuplicated(ByVal accntCode As String) As Boolean
    ' DataPortal.Execute returns the executed command, which may be a different instance from the
    ' one passed in, so the result is read from the returned object.
    Dim cmd As ExistsCommand
    cmd = Csla.DataPortal.Execute(New ExistsCommand( _
                                      Context.velvatixContext.CurrentBECode, _
                                      accntCode _
                                      ))
    Return cmd.Exists
  End Function

  <Serializable()> _
  Private Class ExistsCommand
    Inherits Csla.CommandBase

    ''' <summary>
    ''' Public fields so both values travel with the serialized command through the portal.
    ''' </summary>
    Public SunDb As String
    Public AccntCode As String
    Private mExists As Boolean

    Public ReadOnly Property Exists() As Boolean
      Get
        Return mExists
      End Get
    End Property

    Public Sub New(ByVal sunDb As String, ByVal accntCode As String)
      Me.SunDb = sunDb
      Me.AccntCode = accntCode
    End Sub

    ''' <summary>
    ''' Any positive count from velvatix_CA_Exists means the code is already taken.
    ''' </summary>
    Protected Overrides Sub DataPortal_Execute()
      ' The command opens its own connection and shares none with the fetch or save paths.
      Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
        cn.Open()
        Using cm As SqlCommand = cn.CreateCommand
          cm.CommandType = CommandType.StoredProcedure
          cm.CommandText = "velvatix_CA_Exists"
          cm.Parameters.AddWithValue("@SUN_DB", SunDb)
          cm.Parameters.AddWithValue("@ACCNT_CODE", AccntCode)
          Dim found As Int32 = CType(cm.ExecuteScalar, Int32)
          mExists = (found > 0)
        End Using
      End Using
    End Sub

  End Class

  ''' <summary>
  ''' Hands shortcut translation to the shared Action helper; nothing in it depends on this account.
  ''' </summary>
  Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
    Return velvatix.Helper.Action.CommandOf(shortcut)
  End Function

  ''' <summary>
  ''' Lets generic callers load an account by code through the same path as GetCA, typed as Object.
  ''' </summary>
  Public Function IGenPartObject_getBO(ByVal id As String) As Object Implements IGenPartObject.getBO
    Return GetCA(id)
  End Function

  ''' <summary>
  ''' Builds the list as the standard reference commands followed by "|" and "AQ". VB array bounds
  ''' are inclusive, so csc(comdNo + 1) has comdNo + 2 slots: with 5 standard commands they fill 0
  ''' to 4, "|" goes to 5 and "AQ" to 6.
  ''' </summary>
  Public Function myCommands() As String() Implements IGenPartObject.myCommands
    Dim comdNo As Integer = velvatix.Helper.Action.StandardReferenceCommands.Length
    Dim csc(comdNo + 1) As String ' Common supporting commands

    ' Copies the commands in order; with none, the loop does not run and the result is just "|"
    ' and "AQ".
    For i As Integer = 0 To comdNo - 1
      csc(i) = velvatix.Helper.Action.StandardReferenceCommands(i)
    Next
    csc(comdNo) = "|"
    csc(comdNo + 1) = "AQ"

    Return csc
  End Function

  ''' <summary>
  ''' Fixed text, not derived from GetType, so a rename or namespace move has to be reflected here
  ''' by hand.
  ''' </summary>
  Public Function myFullName() As String Implements IGenPartObject.myFullName
    Return "velvatix.BO.LA.CA"
  End Function

  Public Function myName() As String Implements IGenPartObject.myName
    Return "CA"
  End Function

  ''' <summary>
  ''' Returns the list from CAInfoList, the same source that Exists searches.
  ''' </summary>
  Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
    Return CAInfoList.GetCAInfoList()
  End Function

#End Region

End Class

End Namespace
