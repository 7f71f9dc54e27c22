Imports velvatix.Helper
Imports System.Xml.Linq
Imports velvatix
Imports System.Data

Namespace LA
  <Serializable()> _
  Partial Public Class JILine
    Inherits Csla.BusinessBase(Of JILine)
    Implements IXML
    Implements ICurrencyConvertable
    Implements iVariableBag

#Region " Business Methods "

    Public _Touched As Boolean
    ''' <summary>
    ''' Filled from the IMPORT_KEY column or attribute by both user-data Fetch overloads and trimmed
    ''' there; it is public and is not written to the database by the inserts below.
    ''' </summary>
    Public _importkey As String = String.Empty
    ''' <summary> 
    ''' po_hdr.ACCNT_CODE%TYPE               --Vendor/Customer code
    ''' </summary> 
    Private _accntCode As String = String.Empty 'Mandatory
    ''' <summary>
    ''' The value is stored trimmed and compared after trimming, so assigning " 1000 " over "1000"
    ''' raises no change. A real change re-runs the AccntCode rules and, through the dependencies
    ''' registered in AddSharedCustomRules, the TValidator rules of AnalT0 to AnalT9, because
    ''' whether an analysis code is needed depends on the account.
    ''' </summary>
    Public Property AccntCode() As String Implements ICurrencyConvertable.AccntCode
      Get
        Return Me._accntCode
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _accntCode = value.Trim Then
          _accntCode = value.Trim
          PropertyHasChanged("AccntCode")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Looks the account up in CAInfoList on every call with no caching, so NeedT, isMCAccount,
    ''' ConvCodeValidator, CalculateDueDate and GetVariable always see the current account code.
    ''' </summary>
    Public Function AccntInfo() As CAInfo
      Return CAInfoList.GetCAInfo(_accntCode)
    End Function

    ''' <summary> 
    ''' po_hdr.PERIOD%TYPE                   --period id
    ''' </summary>
    Private _period As New SmartPeriod
    ''' <summary>
    ''' The getter renders the period in the yyyy-ppp pattern. The setter compares the current
    ''' period with the raw text and, when they differ, replaces the whole period object with what
    ''' StringToPeriod parses, then re-runs the Period rules (required and
    ''' LDInfo.ContainsValidPeriod).
    ''' </summary>
    Public Property Period() As String
      Get
        Return _period.ToString("yyyy-ppp")
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _period.Equals(value) Then
          _period = SmartPeriod.StringToPeriod(value)
          PropertyHasChanged("Period")
        End If
      End Set
    End Property

    Private _transDate As SmartDate
    ''' <summary>
    ''' Exposed as text over a SmartDate. Through SDate it is also the date a daily-rate converter
    ''' uses in ConvCodeValidator, but no dependency from TransDate to ConvCode is registered, so
    ''' call CheckRules to recheck the rate after changing the date.
    ''' </summary>
    Public Property TransDate() As String
      Get
        Return _transDate.Text
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _transDate.Equals(value) Then
          _transDate.Text = value
          PropertyHasChanged("TransDate")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Line number within the journal and the value GetIdValue returns as the CSLA identity; in
    ''' this file only the SafeDataReader Fetch assigns it, so other lines keep 0 until Friend code
    ''' sets it.
    ''' </summary>
    Friend _jrnalLine As Integer
    Public ReadOnly Property JrnalLine() As String
      Get
        Return String.Format("{0:00000000}", _jrnalLine)
      End Get
    End Property

    Private _amount As New SmartFloat(0D)
    ''' <summary>
    ''' The getter formats the absolute value, so a credit stored as -250 shows as 250 and the sign
    ''' has to be read from D_C, SAmount, Debit or Credit. The setter parses the text, rounds it
    ''' with RoundBA and raises a change, which also re-runs the ConvRate tolerance rule because of
    ''' the Amount to ConvRate dependency.
    ''' </summary>
    Public Property Amount() As String
      Get
        Return Math.Abs(_amount.Float).ToFinancialAmountStr
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _amount.Equals(value) Then
          _amount.Text = value
          _amount.Float = RoundBA(_amount.Float)
          PropertyHasChanged("Amount")
        End If
      End Set
    End Property

    Private _dc As String = String.Empty
    ''' <summary>
    ''' Stored upper-cased and trimmed, so " c" becomes "C". Normalize_DC writes through this
    ''' setter, which is why loading, reversing or exporting a line can mark it dirty and re-check
    ''' D_C. The common rules require it to be non-empty and to match the single-character pattern
    ''' ^[D,C]$.
    ''' </summary>
    Public Property D_C() As String
      Get
        Return _dc
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _dc.Equals(value.ToUpper.Trim) Then
          _dc = value.ToUpper.Trim
          PropertyHasChanged("D_C")
        End If
      End Set
    End Property

    Private _allocation As String = String.Empty
    Public Property Allocation() As String
      Get
        Return _allocation
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _allocation.Equals(value) Then
          _allocation = value
          PropertyHasChanged("Allocation")
        End If
      End Set
    End Property

    ''' <summary> 
    ''' po_hdr.JRNAL_TYPE%TYPE           --source journal type
    ''' </summary>
    Private _jrnalType As String = String.Empty
    ''' <summary>
    ''' The equality check uses the trimmed input but the value is stored as given. Many rules
    ''' return early for "SYSTM", and GetJrnalTypeInfo resolves the journal definition from this
    ''' field; JTypeValidator and ConvCodeValidator compare "SYSTM" exactly, while isMCAccount
    ''' ignores case.
    ''' </summary>
    Public Property JrnalType() As String
      Get
        Return _jrnalType
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _jrnalType.Equals(value.Trim) Then
          _jrnalType = value
          PropertyHasChanged("JrnalType")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Fetched from JDInfoList on every call; its Conversion, PettyCashJournal and NeedT answers
    ''' steer currency handling, rate tolerance and analysis-code validation for this line.
    ''' </summary>
    Public Function GetJrnalTypeInfo() As JDInfo
      Return JDInfoList.GetJDInfo(_jrnalType)
    End Function

    ''' <summary> 
    ''' po_hdr.JRNAL_SRCE%TYPE           --source program
    ''' </summary>
    Private _jrnalSrce As String = String.Empty
    ''' <summary>
    ''' The new-line constructor and both user-data Fetch overloads overwrite this with the current
    ''' user code; only the SafeDataReader Fetch keeps the stored source.
    ''' </summary>
    Public Property JrnalSrce() As String
      Get
        Return _jrnalSrce
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _jrnalSrce.Equals(value) Then
          _jrnalSrce = value
          PropertyHasChanged("JrnalSrce")
        End If
      End Set
    End Property

    ''' <summary> 
    ''' po_hdr.TREFERENCE%TYPE              --transaction reference
    ''' </summary> 
    Private _treference As String = String.Empty
    ''' <summary>
    ''' The setter accepts a change only while the line is new, so after MarkOld (in the reader
    ''' Fetch or after Insert) assignments are ignored without any error. Loaders write the field
    ''' directly and only trim trailing spaces, and the getter trims trailing spaces again.
    ''' </summary>
    Public Property Treference() As String
      Get
        Return _treference.TrimEnd  '% workaround of QDBO bug
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _treference.Equals(value) AndAlso Me.IsNew Then
          _treference = value
          PropertyHasChanged("Treference")
        End If
      End Set
    End Property

    ''' <summary> 
    ''' po_hdr.DESCRIPTN%TYPE               --description to be printed
    ''' </summary> 
    Private _descriptn As String = String.Empty
    Public Property Descriptn() As String
      Get
        Return _descriptn
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _descriptn.Equals(value) Then
          _descriptn = value
          PropertyHasChanged("Descriptn")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Set to today and the current period when a line is created or loaded from user data, and
    ''' read from the row by the reader Fetch. ToXMLRow exports these fields, but
    ''' AddInsertParameters sends today's date and the current period instead of them.
    ''' </summary>
    Private _entryDate As SmartDate
    Private _entryPrd As New SmartPeriod

    Private _dueDate As SmartDate
    ''' <summary>
    ''' Left blank unless supplied; CalculateDueDate fills it from the account's payment terms only
    ''' while it is still empty, so a supplied due date is never replaced.
    ''' </summary>
    Public Property DueDate() As String
      Get
        Return _dueDate.Text
      End Get
      Set(ByVal value As String)
        value = Nz(value, String.Empty)
        If Not _dueDate.Equals(value) Then
          _dueDate.Text = value
          PropertyHasChanged("DueDate")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Allocation reference, date and period are filled only by the reader Fetch and passed through
    ''' on insert; lines built new or loaded from user data send their defaults.
    ''' </summary>
    Private _allocRef As Integer
    Private _allocDate As SmartDate
    Private _allocPeriod As New SmartPeriod

    Private _assetInd As String = String.Empty
    ''' <summary>
    ''' Validated by a pattern that accepts a single character matched by [I,D,V] or a value made
    ''' only of whitespace, which includes the empty default.
    ''' </summary>
    Public Property AssetInd() As String
      Get
        Return _assetInd
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _assetInd.Equals(value) Then
          _assetInd = value
          PropertyHasChanged("AssetInd")
        End If
      End Set
    End Property


    Private _assetCode As String = String.Empty
    Public Property AssetCode() As String
      Get
        Return _assetCode
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _assetCode.Equals(value) Then
          _assetCode = value
          PropertyHasChanged("AssetCode")
        End If
      End Set
    End Property

    Private _assetSub As String = String.Empty
    Public Property AssetSub() As String
      Get
        Return _assetSub
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _assetSub.Equals(value) Then
          _assetSub = value
          PropertyHasChanged("AssetSub")
        End If
      End Set
    End Property

    ''' <summary>
    ''' _converter caches the last converter built for this line; GetCurrencyConverter rebuilds it
    ''' when the trimmed currency codes differ, so it must not be read directly.
    ''' </summary>
    Private _convCode As String = String.Empty
    Private _convRate As Decimal
    Private _converter As ICurrencyConverter

    ''' <summary>
    ''' With a journal type that does not allow conversion, a fresh EmptyConverter for the current
    ''' code is returned each time and nothing is cached. Otherwise the cached converter is reused
    ''' while its CurrencyCode matches _convCode after trimming; changing the code from "USD" to
    ''' "EUR" forces a new CNInfoList.GetConverter call, given this line as the ICurrencyConvertable
    ''' that exposes AccntCode, SPeriod and SDate.
    ''' </summary>
    Public Function GetCurrencyConverter() As ICurrencyConverter
      If Not Me.GetJrnalTypeInfo.Conversion Then
        Return New EmptyConverter(_convCode)
      End If
      If _converter Is Nothing OrElse (Not _convCode.Trim = _converter.CurrencyCode.Trim) Then
        _converter = CNInfoList.GetConverter(_convCode, Me)
      End If
      Return _converter
    End Function
    ''' <summary>
    ''' There is no equality guard: every assignment, even of the same code, resets ConvRate to the
    ''' converter's DefaultRate and raises changes for both properties. Set ConvCode before
    ''' ConvRate, or a rate entered first is overwritten. With a non-conversion journal type the
    ''' rate comes from an EmptyConverter.
    ''' </summary>
    Public Property ConvCode() As String
      Get
        Return _convCode
      End Get
      Set(ByVal value As String)
        _convCode = Nz(value, String.Empty)
        _convRate = GetCurrencyConverter.DefaultRate
        PropertyHasChanged("ConvCode")
        PropertyHasChanged("ConvRate")
      End Set
    End Property

    ''' <summary>
    ''' A change re-runs RateToleranceValidator; the same rule also re-runs when Amount changes,
    ''' through the dependency registered in AddSharedCustomRules.
    ''' </summary>
    Public Property ConvRate() As Decimal
      Get
        Return _convRate
      End Get
      Set(ByVal value As Decimal)
        If Not _convRate.Equals(value) Then
          _convRate = value
          PropertyHasChanged("ConvRate")
        End If
      End Set
    End Property

    Private _otherAmt As New SmartFloat(0D)
    ''' <summary>
    ''' The getter formats the absolute value for the line's currency, so, as with Amount, the sign
    ''' lives in D_C. The setter rounds with RoundOA for the current _convCode, which is why the XML
    ''' Fetch reads the conversion code before the amounts.
    ''' </summary>
    Public Property OtherAmt() As String
      Get
        Return Formating.ToOtherAmountString(Math.Abs(_otherAmt.Float), _convCode)
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _otherAmt.Equals(value) Then
          _otherAmt.Text = value
          _otherAmt.Float = RoundOA(_otherAmt.Float, _convCode)
          PropertyHasChanged("OtherAmt")
        End If
      End Set
    End Property

    ''' <summary>
    ''' _roughFlag is recomputed from the parent's status on every insert; _otherDp is sent as
    ''' stored and nothing in this file assigns it.
    ''' </summary>
    Private _otherDp As String = String.Empty
    Private _roughFlag As String = String.Empty

    Private _analT0 As String = String.Empty
    ''' <summary>
    ''' AnalT0 to AnalT9 share one pattern: the setter stores the text untrimmed and, on a change,
    ''' runs the TValidator registered with the matching category T0 to T9; loaders trim these
    ''' values, but the setters do not.
    ''' </summary>
    Public Property AnalT0() As String
      Get
        Return _analT0
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _analT0.Equals(value) Then
          _analT0 = value
          PropertyHasChanged("AnalT0")
        End If
      End Set
    End Property

    Private _analT1 As String = String.Empty
    Public Property AnalT1() As String
      Get
        Return _analT1
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _analT1.Equals(value) Then
          _analT1 = value
          PropertyHasChanged("AnalT1")
        End If
      End Set
    End Property

    Private _analT2 As String = String.Empty
    Public Property AnalT2() As String
      Get
        Return _analT2
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _analT2.Equals(value) Then
          _analT2 = value
          PropertyHasChanged("AnalT2")
        End If
      End Set
    End Property

    Private _analT3 As String = String.Empty
    Public Property AnalT3() As String
      Get
        Return _analT3
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _analT3.Equals(value) Then
          _analT3 = value
          PropertyHasChanged("AnalT3")
        End If
      End Set
    End Property

    Private _analT4 As String = String.Empty
    Public Property AnalT4() As String
      Get
        Return _analT4
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _analT4.Equals(value) Then
          _analT4 = value
          PropertyHasChanged("AnalT4")
        End If
      End Set
    End Property

    Private _analT5 As String = String.Empty
    Public Property AnalT5() As String
      Get
        Return _analT5
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _analT5.Equals(value) Then
          _analT5 = value
          PropertyHasChanged("AnalT5")
        End If
      End Set
    End Property

    Private _analT6 As String = String.Empty
    Public Property AnalT6() As String
      Get
        Return _analT6
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _analT6.Equals(value) Then
          _analT6 = value
          PropertyHasChanged("AnalT6")
        End If
      End Set
    End Property

    Private _analT7 As String = String.Empty
    Public Property AnalT7() As String
      Get
        Return _analT7
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _analT7.Equals(value) Then
          _analT7 = value
          PropertyHasChanged("AnalT7")
        End If
      End Set
    End Property

    Private _analT8 As String = String.Empty
    Public Property AnalT8() As String
      Get
        Return _analT8
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _analT8.Equals(value) Then
          _analT8 = value
          PropertyHasChanged("AnalT8")
        End If
      End Set
    End Property

    Private _analT9 As String = String.Empty
    Public Property AnalT9() As String
      Get
        Return _analT9
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _analT9.Equals(value) Then
          _analT9 = value
          PropertyHasChanged("AnalT9")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Posting date and hold fields are filled only by the reader Fetch; on insert the hold
    ''' reference and operator are passed through, while today's date is sent as the posting date.
    ''' </summary>
    Private _postingDate As SmartDate
    Private _holdRef As Integer
    Private _holdOpId As String = String.Empty
    Private _updateBudget As Boolean

    ''' <summary>
    ''' CSLA uses this value as the object's identity, so lines whose _jrnalLine has not been set
    ''' all report 0.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
      Return _jrnalLine
    End Function

    Public Function GetJISignature() As String
      Return Me._accntCode
    End Function
    ''' <summary>
    ''' Returns the stored amount, sign included, when D_C is D, and 0 otherwise; after Normalize_DC
    ''' a D line holds a non-negative amount, so this is its positive value. IIf returns Object,
    ''' which is converted to Decimal here.
    ''' </summary>
    Public ReadOnly Property Debit() As Decimal
      Get
        Return IIf(_dc.Trim.ToUpper = "D", _amount.Float, 0)
      End Get
    End Property

    ''' <summary>
    ''' Counterpart of Debit: a normalised C line holds a negative amount, so a credit of 250
    ''' returns -250, not 250.
    ''' </summary>
    Public ReadOnly Property Credit() As Decimal
      Get
        Return IIf(_dc.Trim.ToUpper = "C", _amount.Float, 0)
      End Get
    End Property

    ''' <summary>
    ''' Uses the signed amounts, so a line counts as zero only when both the base and the other
    ''' amount are 0, whatever its side.
    ''' </summary>
    Public Function IsZero() As Boolean
      Return SAmount() = 0 AndAlso SOtherAmt() = 0
    End Function

    ''' <summary>
    ''' MarkNew makes the line new and dirty again, so the next Insert writes it and Treference
    ''' becomes editable once more.
    ''' </summary>
    Friend Sub SetAsNew()
      MarkNew()
    End Sub
    ''' <summary>
    ''' Makes a deep copy through CSLA Clone and marks it new and child so it is inserted as a fresh
    ''' line. It is then handed to the parent JI through AddLine, and ApplyEdit commits its edit
    ''' level. The cast of Parent fails when this line is not owned by a JI, and the copy keeps this
    ''' line's _jrnalLine.
    ''' </summary>
    Public Function CloneLine() As JILine
      CloneLine = Me.Clone
      CloneLine.MarkNew()
      CloneLine.MarkAsChild()
      CType(Me.Parent, JI).AddLine(CloneLine)
      CloneLine.ApplyEdit()
    End Function

#Region "Validating"

    ''' <summary>
    ''' Signs the other amount from D_C: with "C" a stored 10 or -10 returns -10, with "D" it
    ''' returns 10, and any other or empty side returns the stored value unchanged.
    ''' AddInsertParameters sends its negation, and GetVariable exposes it as OA.
    ''' </summary>
    Public Function SOtherAmt() As Decimal
      If (D_C.ToUpper.Trim.Equals("D", StringComparison.OrdinalIgnoreCase)) Then
        Return Math.Abs(_otherAmt.Float)
      ElseIf D_C.ToUpper.Trim.Equals("C", StringComparison.OrdinalIgnoreCase) Then
        Return (-Math.Abs(_otherAmt.Float))
      Else
        Return _otherAmt.Float
      End If
    End Function

    ''' <summary>
    ''' Same rule for the base amount: a stored -250 on a D line returns 250, and on a C line -250.
    ''' IsZero, GetVariable and AddInsertParameters all rely on this signed form rather than on the
    ''' raw field.
    ''' </summary>
    Public Function SAmount() As Decimal
      If (D_C.ToUpper.Trim.Equals("D", StringComparison.OrdinalIgnoreCase)) Then
        Return Math.Abs(_amount.Float)
      ElseIf D_C.ToUpper.Trim.Equals("C", StringComparison.OrdinalIgnoreCase) Then
        Return (-Math.Abs(_amount.Float))
      Else
        Return _amount.Float
      End If
    End Function

    ''' <summary>
    ''' SPeriod and SDate hand currency converters the period and transaction date that select a
    ''' rate; ConvCodeValidator passes the same values when it probes for a rate.
    ''' </summary>
    Public Function SPeriod() As SmartPeriod Implements ICurrencyConvertable.SPeriod
      Return _period
    End Function

    Public Function SDate() As SmartDate Implements ICurrencyConvertable.SDate
      Return _transDate
    End Function

    ''' <summary>
    ''' Decides whether an analysis category must be validated on this line. Categories unknown to
    ''' NDInfoList are never needed. The account's answer wins when it is 1 (needed) or 0 (not
    ''' needed); any other value defers to the journal type, so an account answering 2 for T3 on a
    ''' journal type that needs T3 gives True.
    ''' </summary>
    Public Function NeedT(ByVal TCategory As String) As Boolean
      If Not NDInfoList.ContainsCode(TCategory) Then
        Return False
      End If
      Select Case Me.AccntInfo.NeedT(TCategory)
        Case 1
          Return True
        Case 0
          Return False
        Case Else
          Return GetJrnalTypeInfo.NeedT(TCategory)
      End Select
    End Function

    Friend Sub UploadBudget()
    End Sub

    ''' <summary>
    ''' Writes the backing field directly, bypassing PropertyHasChanged, so the line is not marked
    ''' dirty and no TValidator runs; call CheckRules afterwards when validity matters. Categories
    ''' other than "T0" to "T9" (compared case-sensitively) are ignored.
    ''' </summary>
    Friend Sub Fill_TCode(ByVal Category As String, ByVal value As String)
      Select Case Category
        Case "T0"
          _analT0 = Nz(value, String.Empty)
        Case "T1"
          _analT1 = Nz(value, String.Empty)
        Case "T2"
          _analT2 = Nz(value, String.Empty)
        Case "T3"
          _analT3 = Nz(value, String.Empty)
        Case "T4"
          _analT4 = Nz(value, String.Empty)
        Case "T5"
          _analT5 = Nz(value, String.Empty)
        Case "T6"
          _analT6 = Nz(value, String.Empty)
        Case "T7"
          _analT7 = Nz(value, String.Empty)
        Case "T8"
          _analT8 = Nz(value, String.Empty)
        Case "T9"
          _analT9 = Nz(value, String.Empty)
      End Select
    End Sub

    ''' <summary>
    ''' Re-runs the rules of fields whose validity depends on lookup lists or on other fields, for
    ''' use after values were written straight to backing fields, as NewJILine(LQ) and Fill_TCode
    ''' do. Each property's rules are evaluated on their own; Amount, AssetCode, AssetInd and
    ''' Treference are not rechecked here.
    ''' </summary>
    Friend Sub CheckRules()
      ValidationRules.CheckRules("JrnalType")
      ValidationRules.CheckRules("D_C")
      ValidationRules.CheckRules("Period")
      ValidationRules.CheckRules("TransDate")
      ValidationRules.CheckRules("AccntCode")
      ValidationRules.CheckRules("ConvCode")
      ValidationRules.CheckRules("ConvRate")
      ValidationRules.CheckRules("OtherAmt")
      ValidationRules.CheckRules("AnalT0")
      ValidationRules.CheckRules("AnalT1")
      ValidationRules.CheckRules("AnalT2")
      ValidationRules.CheckRules("AnalT3")
      ValidationRules.CheckRules("AnalT4")
      ValidationRules.CheckRules("AnalT5")
      ValidationRules.CheckRules("AnalT6")
      ValidationRules.CheckRules("AnalT7")
      ValidationRules.CheckRules("AnalT8")
      ValidationRules.CheckRules("AnalT9")
    End Sub


#Region "Basic rule"
    ''' <summary>
    ''' A non-zero other amount needs a conversion code; a zero other amount passes with or without
    ''' one.
    ''' </summary>
    Private Shared Function OtherAmtValidator(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
      Dim JL As JILine = CType(Target, JILine)
      If JL._otherAmt.Float <> 0 AndAlso String.IsNullOrEmpty(JL._convCode) Then
        e.Description = SatResourceProxy.ResStr("Missing conversion code")
        Return False
      Else
        Return True
      End If
    End Function
    ''' <summary>
    ''' SYSTM lines pass regardless of case. Otherwise an account flagged ConvCntrl may only be used
    ''' on a journal type whose Conversion is on, and the message names both the account code and
    ''' the journal type.
    ''' </summary>
    Private Shared Function isMCAccount(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
      Dim JL As JILine = CType(Target, JILine)
      If JL.JrnalType.Equals("SYSTM", StringComparison.OrdinalIgnoreCase) Then
        Return True
      ElseIf JL.AccntInfo.ConvCntrl AndAlso (Not JL.GetJrnalTypeInfo.Conversion) Then ' jrnaltype does not allow to mc   
        e.Description = String.Format(SatResourceProxy.ResStr("MC_ACC_NOT_MC_JD"), JL.AccntInfo.Code, JL._jrnalType) 'CAInfo.MC_ACC_NOT_MC_JD
        Return False
      Else
        Return True
      End If
    End Function

    Private Shared Function AssetValidator(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
      Return True
    End Function
#End Region

#Region "TCode Validator"

    ''' <summary>
    ''' Validates one analysis field, with the property name and category taken from the AnalRuleArg
    ''' registered for it. The field passes when NeedT says the category is not needed. Petty-cash
    ''' journal types first look for a C category matching the T one: if it is found, the value must
    ''' match its InputRule when one is set, non-validated categories pass, and otherwise the value
    ''' must be a live code of that entry's Category, whose message is copied back.
    ''' </summary>
    Private Shared Function TValidator(Of T As JILine, R As AnalRuleArg)(ByVal Target As T, ByVal e As R) As Boolean
      Dim AValue As String
      Dim AnaCat As String = e.AnalysisCategory
      If Not Target.NeedT(AnaCat) Then
        Return True
      End If
      ' Reads the property named in the rule argument, such as AnalT3, by late binding, so one
      ' rule method serves all ten fields.
      AValue = CallByName(Target, e.PropertyName, CallType.Get, New Object(-1) {})
      Dim NDInfo As NDInfo = Nothing
      ' The category name is mapped by replacing T with C, so T3 is looked up as C3; the entry
      ' found there supplies InputRule, Sample, NonValidated and Category for this branch.
      If Target.GetJrnalTypeInfo.PettyCashJournal AndAlso
         NDInfoList.ContainsCode(AnaCat.Replace("T", "C"), NDInfo) Then
        If Not String.IsNullOrEmpty(NDInfo.InputRule) AndAlso Not AValue.MatchesRegExp(NDInfo.InputRule) Then
          e.Description = $"Bạn phải nhập giá trị giống như: {NDInfo.Sample}"
          Return False
        ElseIf NDInfo.NonValidated Then
          Return True
        Else
          Dim CodeArg As New AnalRuleArg(e.PropertyName, NDInfo.Category)
          Dim Result As Boolean = NCInfoList.ContainsLiveCode(Target, CodeArg)
          e.Description = CodeArg.Description
          Return Result
        End If
      ElseIf Not NDInfoList.ContainsCode(AnaCat, NDInfo) Then
        Return True
      ElseIf Not String.IsNullOrEmpty(NDInfo.InputRule) AndAlso Not AValue.MatchesRegExp(NDInfo.InputRule) Then
        e.Description = $"Bạn phải nhập giá trị giống như: {NDInfo.Sample}"
        Return False
      ElseIf Target.GetJrnalTypeInfo.PettyCashJournal AndAlso AnaCat = "T1" Then
        Return NAInfoList.ContainsCode(Target, e)
      ElseIf NDInfo.NonValidated Then
        Return True
      Else
        Return NCInfoList.ContainsLiveCode(Target, e)
      End If
    End Function

#End Region

    ''' <summary> 
    ''' po_hdr.JRNAL_TYPE%TYPE           --source journal type
    ''' </summary>
    Public Shared Function JTypeValidator(Of T As JILine)(ByVal Target As T, ByVal e As Csla.Validation.RuleArgs) As Boolean
      ' The SYSTM bypass compares exactly, so "systm" or a value with spaces goes on to the
      ' JDInfoList lookup; every other type must exist there.
      With CType(Target, JILine)
        If ._jrnalType = "SYSTM" Then Return True
      End With
      Return JDInfoList.ContainsCode(Target, e)
    End Function 'JTypeValidator

    ''' <summary>
    ''' SYSTM lines pass. An empty code fails only for accounts flagged ConvCntrl. A code on a
    ''' journal type without Conversion fails, naming both. An unknown code is left to
    ''' CNInfoList.ContainsCode to report. A known code passes only if a converter can be built: by
    ''' transaction date when the currency uses daily rates, otherwise by period, both for the
    ''' line's account.
    ''' </summary>
    Public Shared Function ConvCodeValidator(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
      Dim NewConverter As ICurrencyConverter
      Dim CNInfoElement As CNInfo
      Dim JILine As JILine = CType(Target, JILine)
      With JILine
        If .JrnalType.Equals("SYSTM") Then Return True
        If String.IsNullOrEmpty(._convCode.Trim) Then
          If .AccntInfo().ConvCntrl Then
            e.Description = String.Format(SatResourceProxy.ResStr("You must enter conversion code against account {0}"), ._accntCode) 'CALine.MISSING_CONV_CODE
            Return False
          Else
            Return True
          End If
        ElseIf Not .GetJrnalTypeInfo.Conversion Then
          e.Description = String.Format(SatResourceProxy.ResStr("Journal Type {0} is not multicurrency, but import data contains currency code {1}"), .JrnalType, .ConvCode) 'CALine.NON_MC_JTYPE
          Return False
        Else
          ' Starts from an empty entry for the code; when ContainsCode finds the code, it is the
          ' entry it hands back whose UseDaily decides which rate list is probed.
          CNInfoElement = CNInfo.EmptyCNInfo(._convCode)
          If Not CNInfoList.ContainsCode(._convCode.Trim, CNInfoElement) Then
            Return CNInfoList.ContainsCode(Target, e)
          Else
            ' The converter is built only to prove that a rate exists for the date or period and
            ' is then discarded; any exception's message becomes the rule's description.
            Try
              If CNInfoElement.UseDaily Then
                DCInfoList.GetConverter(._convCode, .SDate, .AccntCode)
              Else
                CVInfoList.GetConverter(._convCode, .SPeriod, .AccntCode)
              End If
              Return True
            Catch ex As Exception
              '> GC_OLD_RATE_SET log je v ICurrencyConverter
              e.Description = ex.Message
              Return False
            End Try
          End If
        End If
      End With
    End Function 'ConvCodeValidator


    ''' <summary>
    ''' Checks that an entered rate is within the ledger's tolerance, in percent, of the converter's
    ''' default rate, for conversion journal types other than SYSTM. Example: default 25000, entered
    ''' 25500, tolerance 1 gives 500 * 100 / 25000 = 2, which exceeds 1 and fails; 25200 gives 0.8
    ''' and passes.
    ''' </summary>
    Public Shared Function RateToleranceValidator(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
      Dim memConvRate As Decimal
      Dim JILine As JILine = CType(Target, JILine)
      If Not (JILine.GetJrnalTypeInfo.Conversion AndAlso
              Not JILine.JrnalType.Equals("SYSTM")) Then Return True
      ' GetCurrencyConverter may rebuild and cache the converter here, so running this rule can
      ' refresh _converter after a currency change.
      memConvRate = JILine.GetCurrencyConverter.DefaultRate
      Dim tole As Decimal = LDInfo.GetLDInfo.ConvTolerance
      ' A tolerance of zero or less disables the check, and an entered rate of 0 is not compared
      ' at all.
      If tole <= 0 Then Return True
      If JILine._convRate = 0 Then Return True
      ' A default rate of 0 would divide by zero, so such lines pass.
      If Not memConvRate = 0 Then
        If ((Math.Abs(JILine._convRate - memConvRate)) * 100 / memConvRate _
            > tole) Then
          e.Description = String.Format(SatResourceProxy.ResStr("RATE_OVER_TOLERANCE"), tole)
          Return False
        End If
      End If

      Return True
    End Function
#End Region

#Region "AddRemoveRules"
    ''' <summary>
    ''' Registers the lookup rules at priority 1 for period, date, journal type, account, asset,
    ''' currency, rate and other amount, plus one TValidator per analysis field carrying its
    ''' category.
    ''' </summary>
    Private Sub AddSharedCustomRules()
      ValidationRules.AddRule(AddressOf LDInfo.ContainsValidPeriod, "Period", 1)
      ValidationRules.AddRule(AddressOf LDInfo.ContainsValidDate, "TransDate", 1)
      ValidationRules.AddRule(Of JILine)(AddressOf JTypeValidator, "JrnalType", 1)
      ValidationRules.AddRule(AddressOf CAInfoList.ContainsLiveCode, "AccntCode", 1)
      ValidationRules.AddRule(AddressOf isMCAccount, "AccntCode", 1)
      ValidationRules.AddRule(AddressOf AssetValidator, "AssetCode", 1)
      ValidationRules.AddRule(AddressOf ConvCodeValidator, "ConvCode", 1)
      ValidationRules.AddRule(AddressOf RateToleranceValidator, "ConvRate", 1)
      ValidationRules.AddRule(AddressOf OtherAmtValidator, "OtherAmt")
      ValidationRules.AddRule(Of JILine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT0", "T0"))
      ValidationRules.AddRule(Of JILine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT1", "T1"))
      ValidationRules.AddRule(Of JILine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT2", "T2"))
      ValidationRules.AddRule(Of JILine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT3", "T3"))
      ValidationRules.AddRule(Of JILine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT4", "T4"))
      ValidationRules.AddRule(Of JILine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT5", "T5"))
      ValidationRules.AddRule(Of JILine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT6", "T6"))
      ValidationRules.AddRule(Of JILine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT7", "T7"))
      ValidationRules.AddRule(Of JILine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT8", "T8"))
      ValidationRules.AddRule(Of JILine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT9", "T9"))

      ' A change to Amount re-runs the ConvRate rules, and a change to AccntCode re-runs all ten
      ' analysis-field rules, because NeedT consults the account.
      ValidationRules.AddDependantProperty("Amount", "ConvRate")
      ValidationRules.AddDependantProperty("AccntCode", "AnalT0")
      ValidationRules.AddDependantProperty("AccntCode", "AnalT1")
      ValidationRules.AddDependantProperty("AccntCode", "AnalT2")
      ValidationRules.AddDependantProperty("AccntCode", "AnalT3")
      ValidationRules.AddDependantProperty("AccntCode", "AnalT4")
      ValidationRules.AddDependantProperty("AccntCode", "AnalT5")
      ValidationRules.AddDependantProperty("AccntCode", "AnalT6")
      ValidationRules.AddDependantProperty("AccntCode", "AnalT7")
      ValidationRules.AddDependantProperty("AccntCode", "AnalT8")
      ValidationRules.AddDependantProperty("AccntCode", "AnalT9")
      Return
    End Sub

    ''' <summary>
    ''' Required-field rules, registered at CSLA's default priority, cover the fields every line
    ''' needs before the priority-1 lookup rules are meaningful.
    ''' </summary>
    Private Sub AddSharedCommonRules()
      ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, "JrnalType")
      ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, "AccntCode")
      ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, "D_C")
      ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, "TransDate")
      ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, "Period")
      ' D_C must be a single character matched by [D,C]; Normalize_DC always leaves D or C, so
      ' loaded lines satisfy this.
      ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, New Csla.Validation.CommonRules.RegExRuleArgs("D_C", "^[D,C]$"))

      ' The second alternative accepts an empty or all-whitespace indicator, which is the default
      ' for lines without asset data.
      ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, New Csla.Validation.CommonRules.RegExRuleArgs("AssetInd", "^[I,D,V]$|^[\s]*$"))
    End Sub

    ''' <summary>
    ''' CSLA evaluates a property's default-priority rules before its priority-1 rules and, with its
    ''' default settings, does not run the later priority once an earlier rule has broken, so an
    ''' empty AccntCode reports only the required message and not the account lookup failure.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()
      ' If you have a validation rule for a property make sure you update
      ' this code to include your rule.
      AddSharedCommonRules()
      AddSharedCustomRules()
      MyBase.AddBusinessRules()
    End Sub
#End Region
#End Region
    ''' <summary>
    ''' Copies the LQ's fields through the private constructor with validation suppressed, then
    ''' replaces the journal type when one is given. The result has not been validated, so callers
    ''' set period, date, amounts and side and then run CheckRules.
    ''' </summary>
    Friend Shared Function NewJILine(ByVal pLQ As LQ, ByVal pJrnalType As String) As JILine
      NewJILine = New JILine(pLQ)
      If Not String.IsNullOrEmpty(pJrnalType) Then
        NewJILine._jrnalType = pJrnalType
      End If
      Return NewJILine
    End Function
    ''' <summary>
    ''' Builds an empty new child line; passing True for SuppressValidation leaves the broken-rule
    ''' list empty until CheckRules runs.
    ''' </summary>
    Public Shared Function NewJILine(ByVal pJrnalType As String, Optional ByVal SuppressValidation As Boolean = False) As JILine
      Return New JILine(pJrnalType, SuppressValidation)
    End Function

    ''' <summary>
    ''' Loads a line from XML attributes; that Fetch always validates afterwards.
    ''' </summary>
    Friend Shared Function GetJILine(ByVal xele As XElement) As JILine
      Return New JILine(xele)
    End Function

    ''' <summary>
    ''' Loads a line from a user-data row; validation runs unless it is suppressed.
    ''' </summary>
    Friend Shared Function GetJILine(ByVal dr As DataRow, Optional ByVal SuppressValidation As Boolean = False) As JILine
      Return New JILine(dr, SuppressValidation)
    End Function

    ''' <summary>
    ''' Loads a stored line and marks it old, so it is not inserted again unless changed.
    ''' </summary>
    Friend Shared Function GetJILine(ByVal dr As Csla.Data.SafeDataReader) As JILine
      Return New JILine(dr)
    End Function

    ''' <summary>
    ''' A new line of the journal type, entered now by the current user.
    ''' </summary>
    Private Sub New(ByVal pJrnalType As String, ByVal SuppressValidation As Boolean)
      ' MarkAsChild makes the line a child, so it is saved through its parent's Insert rather than
      ' on its own.
      MarkAsChild()
      _jrnalType = pJrnalType
      _jrnalSrce = Context.velvatixContext.CurrentUserCode()
      _entryDate.Text = Today.ToSunDate()
      _entryPrd = SmartPeriod.CurrentPeriod()
      ' Without suppression the rules run at once, so a bare new line starts with required-field
      ' rules broken, such as those for account, side and transaction date.
      If Not SuppressValidation Then ValidationRules.CheckRules()
    End Sub

    ''' <summary>
    ''' A new line on the ledger line's account, reference, conversion, asset and analysis codes;
    ''' the caller sets its period, date, amounts and side.
    ''' </summary>
    Private Sub New(ByVal pLQ As LQ)
      ' Chains to the new-line constructor with validation suppressed; the fields below are
      ' written straight to backing fields, so no change events or rules fire during the copy.
      Me.New(pLQ.JrnalType, True)
      _accntCode = pLQ.AccntCode
      _treference = pLQ.Treference
      _descriptn = pLQ.Descriptn
      _convCode = pLQ.ConvCode
      _convRate = pLQ.ConvRate
      _assetInd = pLQ.AssetInd
      _assetCode = pLQ.AssetCode
      _assetSub = pLQ.AssetSub
      _analT0 = pLQ.AnalT0
      _analT1 = pLQ.AnalT1
      _analT2 = pLQ.AnalT2
      _analT3 = pLQ.AnalT3
      _analT4 = pLQ.AnalT4
      _analT5 = pLQ.AnalT5
      _analT6 = pLQ.AnalT6
      _analT7 = pLQ.AnalT7
      _analT8 = pLQ.AnalT8
      _analT9 = pLQ.AnalT9
    End Sub

    ''' <summary>
    ''' MarkAsChild precedes Fetch so the line is already a child when its rules run at the end of
    ''' loading.
    ''' </summary>
    Private Sub New(ByVal xele As XElement)
      MarkAsChild()
      Fetch(xele)
    End Sub

    ''' <summary>
    ''' The DataRow Fetch decides whether to validate from SuppressValidation.
    ''' </summary>
    Private Sub New(ByVal dr As DataRow, ByVal SuppressValidation As Boolean)
      MarkAsChild()
      Fetch(dr, SuppressValidation)
    End Sub

    ''' <summary>
    ''' The reader Fetch marks the line old after loading.
    ''' </summary>
    Private Sub New(ByVal dr As Csla.Data.SafeDataReader)
      MarkAsChild()
      Fetch(dr)
    End Sub

    ''' <summary>
    ''' A line without a due date takes the one its account's payment terms give.
    ''' </summary>
    Friend Sub CalculateDueDate()
      ' Only a line with no due date, a transaction date and an account gets one; any other line
      ' is left unchanged.
      If Not _dueDate.IsEmpty OrElse _transDate.IsEmpty OrElse String.IsNullOrEmpty(_accntCode) Then Exit Sub
      ' DueDateByTerms receives the transaction date and the account record, and its result
      ' replaces the empty due date; no change event is raised.
      _dueDate = New SmartDate(JLine.DueDateByTerms(_transDate.Date, AccntInfo()))
    End Sub

#Region "Data Access & Factory Methods"

    ''' <summary>
    ''' Loads a line from user data by column name, trimming every value. Amounts are set through
    ''' the SmartFloat text without the property setters, so no rounding or change events happen
    ''' here, unlike the XML Fetch. The supplied side is then reconciled with the amount signs
    ''' before source and entry fields are reset.
    ''' </summary>
    Private Sub Fetch(ByVal dr As DataRow, Optional ByVal SuppressValidation As Boolean = False)
      Dim _dcString As String = String.Empty
      Dim reverse As Boolean
      Try   'data from user, log but can do nothing
        ' A missing column throws; the catch below logs it, and the fields not yet read keep their
        ' defaults.
        _importkey = DNz(dr("IMPORT_KEY"), String.Empty).Trim
        _jrnalType = DNz(dr("JrnalType"), String.Empty).Trim
        _treference = DNz(dr("Treference"), String.Empty).TrimEnd
        _period.Text = DNz(dr("Period"), String.Empty).Trim
        _transDate.Text = DNz(dr("TransDate"), String.Empty).Trim
        _descriptn = DNz(dr("Descriptn"), String.Empty).TrimEnd

        'AccntCode
        _accntCode = DNz(dr("AccntCode"), String.Empty).Trim
        _dueDate.Text = DNz(dr("DueDate"), String.Empty).Trim
        _assetCode = DNz(dr("AssetCode"), String.Empty).Trim
        _assetInd = DNz(dr("AssetInd"), String.Empty).Trim
        _assetSub = DNz(dr("AssetSub"), String.Empty).Trim
        _convCode = DNz(dr("ConvCode"), String.Empty).Trim
        ' The amounts keep whatever sign the data carries; Normalize_DC below derives the side
        ' from them.
        _otherAmt.Text = DNz(dr("OtherAmt"), 0).Trim
        _amount.Text = DNz(dr("Amount"), 0).Trim
        _dcString = DNz(dr("D_C"), String.Empty).Trim
        ' The supplied letter is set aside in _dcString because Normalize_DC overwrites _dc from
        ' the signs. Example: amount 250 with "C" supplied normalises to D, differs, and ReverseMe
        ' yields -250 and C; "d" matches D and nothing changes; "R" never equals D or C, so the
        ' line is always reversed.
        Normalize_DC()
        ' An empty or non-matching letter keeps the side that the signs gave.
        If Not String.IsNullOrEmpty(_dcString) AndAlso _dcString.MatchesRegExp("[D,C,R,d,c,r]") Then
          reverse = _dcString.Equals(_dc, StringComparison.OrdinalIgnoreCase)
          If Not reverse Then ReverseMe()
        End If
        ' Whatever the data says, the source becomes the current user and the entry date and
        ' period become today's.
        _jrnalSrce = Context.velvatixContext.CurrentUserCode()
        _entryDate.Text = (Today).ToSunDate
        _entryPrd = SmartPeriod.CurrentPeriod

        _analT0 = DNz(dr("AnalT0"), String.Empty).Trim
        _analT1 = DNz(dr("AnalT1"), String.Empty).Trim
        _analT2 = DNz(dr("AnalT2"), String.Empty).Trim
        _analT3 = DNz(dr("AnalT3"), String.Empty).Trim
        _analT4 = DNz(dr("AnalT4"), String.Empty).Trim
        _analT5 = DNz(dr("AnalT5"), String.Empty).Trim
        _analT6 = DNz(dr("AnalT6"), String.Empty).Trim
        _analT7 = DNz(dr("AnalT7"), String.Empty).Trim
        _analT8 = DNz(dr("AnalT8"), String.Empty).Trim
        _analT9 = DNz(dr("AnalT9"), String.Empty).Trim

        ' Extended memo, description, date and document fields are read from the same row; a
        ' column missing here ends the load at that point, after the core fields are already set.
        _memoAmt.Text = (DNz(dr("MemoAmt"), 0).Trim)

        _extDesc0 = DNz(dr("ExtDesc0"), String.Empty).Trim
        _extDesc1 = DNz(dr("ExtDesc1"), String.Empty).Trim
        _extDesc2 = DNz(dr("ExtDesc2"), String.Empty).Trim
        _extDesc3 = DNz(dr("ExtDesc3"), String.Empty).Trim
        _extDesc4 = DNz(dr("ExtDesc4"), String.Empty).Trim

        _extDate0.Text = DNz(dr("ExtDate0"), String.Empty).Trim
        _extDate1.Text = DNz(dr("ExtDate1"), String.Empty).Trim
        _extDate2.Text = DNz(dr("ExtDate2"), String.Empty).Trim
        _extDate3.Text = DNz(dr("ExtDate3"), String.Empty).Trim
        _extDate4.Text = DNz(dr("ExtDate4"), String.Empty).Trim

        ' Document numbers are converted to integers before being stored in SmartInt32 fields;
        ' prefixes are kept as trimmed text.
        _docNumber1.Int = DNz(dr("DocNumber1"), 0).ToInteger()
        _docNumPref1 = DNz(dr("DocNumPref1"), String.Empty).Trim

        _docNumber2.Int = DNz(dr("DocNumber2"), 0).ToInteger()
        _docNumPref2 = DNz(dr("DocNumPref2"), String.Empty).Trim

        _docNumber3.Int = DNz(dr("DocNumber3"), 0).ToInteger()
        _docNumPref3 = DNz(dr("DocNumPref3"), String.Empty).Trim

        _docNumber4.Int = DNz(dr("DocNumber4"), 0).ToInteger()
        _docNumPref4 = DNz(dr("DocNumPref4"), String.Empty).Trim

      Catch ex As Exception
        ' Only the log records a failure; the caller gets a partly filled line, and the validation
        ' below reports whatever is still broken.
        TextLogger.Log("Fetch JI Line from datarow failed. Do you remember to decorate LILineInfo.BuildQD?")
        TextLogger.Log(ex.Message)
      End Try
      ' Validation runs after the catch, so a line that failed to load is still checked unless the
      ' caller suppressed it.
      If Not SuppressValidation Then ValidationRules.CheckRules()
    End Sub

    ''' <summary>
    ''' Loads a line from XML attributes named like the properties, the same names ToXMLRow writes.
    ''' Amounts go through the property setters, so they are rounded and raise changes, and
    ''' validation always runs at the end.
    ''' </summary>
    Private Sub Fetch(ByVal xele As XElement)
      Try   'data from user, log but can do nothing
        ' A missing attribute yields Nothing from the XML axis property before Nz is applied.
        _importkey = Nz(xele.@IMPORT_KEY, String.Empty).Trim
        _jrnalType = Nz(xele.@JrnalType, String.Empty).Trim
        _treference = Nz(xele.@Treference, String.Empty).TrimEnd
        _period.Text = Nz(xele.@Period, String.Empty).Trim
        _transDate.Text = Nz(xele.@TransDate, String.Empty).Trim
        _descriptn = Nz(xele.@Descriptn, String.Empty).TrimEnd

        'AccntCode
        _accntCode = Nz(xele.@AccntCode, String.Empty).Trim
        _dueDate.Text = Nz(xele.@DueDate, String.Empty).Trim
        _assetCode = Nz(xele.@AssetCode, String.Empty).Trim
        _assetInd = Nz(xele.@AssetInd, String.Empty).Trim
        _assetSub = Nz(xele.@AssetSub, String.Empty).Trim
        _convCode = Nz(xele.@ConvCode, String.Empty).Trim
        ' The rate text is converted to Decimal implicitly; a non-numeric value throws and ends
        ' the load in the catch below.
        _convRate = Nz(xele.@ConvRate, 0).Trim
        ' This local _dc shadows the field for the rest of the method, keeping the supplied side
        ' apart from the field that Normalize_DC sets; Me._dc below names the field.
        Dim _dc As String = Nz(xele.@D_C, String.Empty).Trim
        ' OtherAmt is set after ConvCode so RoundOA rounds for the line's own currency; RoundBA
        ' rounds the base amount.
        OtherAmt = Nz(xele.@OtherAmt, "0").Trim
        Amount = Nz(xele.@Amount, "0").Trim
        ' Round trip with ToXMLRow: OtherAmt is exported as an absolute value, so a credit row
        ' (Amount -250, OtherAmt 10, D_C C) reloads as amount -250, other 10; Normalize_DC makes
        ' it 250 and D, the supplied C differs, and ReverseMe restores -250, -10 and C.
        Normalize_DC()
        If Not String.IsNullOrEmpty(_dc) AndAlso _dc.MatchesRegExp("[D,C,R,d,c,r]") Then
          If Not _dc.Equals(Me._dc, StringComparison.OrdinalIgnoreCase) Then ReverseMe()
        End If
        'Workaround bug in FCW: D/C field is reused in each line after high light it once
        _jrnalSrce = Context.velvatixContext.CurrentUserCode()
        _entryDate.Text = (Today).ToSunDate
        _entryPrd = SmartPeriod.CurrentPeriod

        _analT0 = Nz(xele.@AnalT0, String.Empty).Trim
        _analT1 = Nz(xele.@AnalT1, String.Empty).Trim
        _analT2 = Nz(xele.@AnalT2, String.Empty).Trim
        _analT3 = Nz(xele.@AnalT3, String.Empty).Trim
        _analT4 = Nz(xele.@AnalT4, String.Empty).Trim
        _analT5 = Nz(xele.@AnalT5, String.Empty).Trim
        _analT6 = Nz(xele.@AnalT6, String.Empty).Trim
        _analT7 = Nz(xele.@AnalT7, String.Empty).Trim
        _analT8 = Nz(xele.@AnalT8, String.Empty).Trim
        _analT9 = Nz(xele.@AnalT9, String.Empty).Trim
        ' ReportAmt is read only here; the DataRow Fetch does not read it.
        _reportAmt.Text = (Nz(xele.@ReportAmt, 0).Trim)
        _memoAmt.Text = (Nz(xele.@MemoAmt, 0).Trim)

        _extDate0.Text = Nz(xele.@ExtDate0, String.Empty).Trim
        _extDate1.Text = Nz(xele.@ExtDate1, String.Empty).Trim
        _extDate2.Text = Nz(xele.@ExtDate2, String.Empty).Trim
        _extDate3.Text = Nz(xele.@ExtDate3, String.Empty).Trim
        _extDate4.Text = Nz(xele.@ExtDate4, String.Empty).Trim

        _extDesc0 = Nz(xele.@ExtDesc0, String.Empty).Trim
        _extDesc1 = Nz(xele.@ExtDesc1, String.Empty).Trim
        _extDesc2 = Nz(xele.@ExtDesc2, String.Empty).Trim
        _extDesc3 = Nz(xele.@ExtDesc3, String.Empty).Trim
        _extDesc4 = Nz(xele.@ExtDesc4, String.Empty).Trim

        _doc1Datetime.Text = Nz(xele.@Doc1Datetime, String.Empty).Trim
        _doc2Datetime.Text = Nz(xele.@Doc2Datetime, String.Empty).Trim
        _doc3Datetime.Text = Nz(xele.@Doc3Datetime, String.Empty).Trim
        _doc4Datetime.Text = Nz(xele.@Doc4Datetime, String.Empty).Trim

        _docNumPref1 = Nz(xele.@DocNumPref1, String.Empty).Trim
        _docNumPref2 = Nz(xele.@DocNumPref2, String.Empty).Trim
        _docNumPref3 = Nz(xele.@DocNumPref3, String.Empty).Trim
        _docNumPref4 = Nz(xele.@DocNumPref4, String.Empty).Trim

        ' Document datetimes are read only by this Fetch; numbers are converted to integers before
        ' being stored.
        _docNumber1.Int = Nz(xele.@DocNumber1, 0).ToInteger()
        _docNumber2.Int = Nz(xele.@DocNumber2, 0).ToInteger()
        _docNumber3.Int = Nz(xele.@DocNumber3, 0).ToInteger()
        _docNumber4.Int = Nz(xele.@DocNumber4, 0).ToInteger()

      Catch ex As Exception   'data from user, log but can do nothing
        ' The whole exception is logged; fields after the failing one keep their defaults.
        TextLogger.Log(ex)
      End Try
      ' Validation always runs, even after a failed load, so the broken rules describe what is
      ' missing.
      ValidationRules.CheckRules()
    End Sub

    ''' <summary>
    ''' Reads a stored row as is: side and signed amount are taken without normalising, rounding or
    ''' reversal, period and dates come from integers, and the line number comes from the row.
    ''' Extension fields are not read and keep their defaults.
    ''' </summary>
    Private Sub Fetch(ByVal dr As Csla.Data.SafeDataReader)
      _accntCode = dr.GetString("ACCNT_CODE").Trim
      ' Integer period and date values are converted to text and parsed by the Smart types.
      _period.Text = dr.GetInt32("PERIOD")
      _transDate.Text = dr.GetInt32("TRANS_DATE")
      _jrnalLine = dr.GetInt32("JRNAL_LINE")
      _convCode = dr.GetString("CONV_CODE").Trim
      _amount.Float = dr.GetDecimal("AMOUNT")
      _dc = dr.GetString("D_C").Trim
      _allocation = dr.GetString("ALLOCATION").Trim
      _jrnalType = dr.GetString("JRNAL_TYPE").Trim
      _jrnalSrce = dr.GetString("JRNAL_SRCE").Trim
      _treference = dr.GetString("TREFERENCE").TrimEnd
      _descriptn = dr.GetString("DESCRIPTN").TrimEnd
      _entryDate.Text = dr.GetInt32("ENTRY_DATE")
      _entryPrd.Text = dr.GetInt32("ENTRY_PRD")
      _dueDate.Text = dr.GetInt32("DUE_DATE")
      _allocRef = dr.GetInt32("ALLOC_REF")
      _allocDate.Text = dr.GetInt32("ALLOC_DATE")
      _allocPeriod.Text = dr.GetInt32("ALLOC_PERIOD")
      _assetInd = dr.GetString("ASSET_IND").Trim
      _assetCode = dr.GetString("ASSET_CODE").Trim
      _assetSub = dr.GetString("ASSET_SUB").Trim
      _convRate = dr.GetDecimal("CONV_RATE")
      _otherAmt.Float = dr.GetDecimal("OTHER_AMT")
      _analT0 = dr.GetString("ANAL_T0").Trim
      _analT1 = dr.GetString("ANAL_T1").Trim
      _analT2 = dr.GetString("ANAL_T2").Trim
      _analT3 = dr.GetString("ANAL_T3").Trim
      _analT4 = dr.GetString("ANAL_T4").Trim
      _analT5 = dr.GetString("ANAL_T5").Trim
      _analT6 = dr.GetString("ANAL_T6").Trim
      _analT7 = dr.GetString("ANAL_T7").Trim
      _analT8 = dr.GetString("ANAL_T8").Trim
      _analT9 = dr.GetString("ANAL_T9").Trim
      _postingDate.Text = dr.GetInt32("POSTING_DATE")
      _holdRef = dr.GetInt32("HOLD_REF")
      _holdOpId = dr.GetString("HOLD_OP_ID").Trim

      ' MarkOld makes the line clean and not new, so Insert skips it until something changes, and
      ' Treference can no longer be set.
      MarkOld()
      ValidationRules.CheckRules()
    End Sub

    ''' <summary>
    ''' Inserts only dirty lines and marks them old afterwards, so saving the same parent twice
    ''' writes each unchanged line once.
    ''' </summary>
    Friend Sub Insert(ByVal cn As SqlClient.SqlConnection, ByVal parent As JI)
      ' A clean line, such as one just read by the reader Fetch, is skipped entirely, including
      ' its extension row.
      If Not IsDirty Then Return
      ExecuteInsert(cn, parent)
      MarkOld()
    End Sub

    ''' <summary>
    ''' Runs two stored procedures on the caller's connection, main row first and then extension
    ''' row, both keyed by account, period, date, journal number and line. Their names embed the
    ''' current user code, so user "AB" calls velvatix_TEMPLDGAB_Insert and then
    ''' velvatix_TEMPLDGAB_EXT_Insert.
    ''' </summary>
    Private Sub ExecuteInsert(ByVal cn As SqlClient.SqlConnection, ByVal parent As JI)
      'Inserts TEMPLDG main part
      Using cm As SqlClient.SqlCommand = cn.CreateCommand
        cm.CommandType = CommandType.StoredProcedure
        ' The main insert takes the context's command timeout.
        cm.CommandText = String.Format("velvatix_TEMPLDG{0}_Insert", Context.velvatixContext.CurrentUserCode())
        cm.CommandTimeout = Context.velvatixContext.CommandTimeout
        Me.AddInsertParameters(cm, parent)
        cm.ExecuteNonQuery()
      End Using 'cm As New SqlClient.SqlCommand
      'Inserts TEMPLDG extended part
      Using cm As SqlClient.SqlCommand = cn.CreateCommand
        cm.CommandType = CommandType.StoredProcedure
        ' The extension insert follows the main insert so both rows carry the same key values.
        cm.CommandText = String.Format("velvatix_TEMPLDG{0}_EXT_Insert", Context.velvatixContext.CurrentUserCode())
        Me.AddInsertExtParameters(cm, parent)
        cm.ExecuteNonQuery()
      End Using 'With cm As New SqlClient.SqlCommand 
    End Sub


    ''' <summary>
    ''' Builds the main-row parameters; amounts go out as the negation of the side-signed values, so
    ''' a 250 debit is sent as -250 and a 250 credit as 250.
    ''' </summary>
    Private Sub AddInsertParameters(ByVal cm As SqlClient.SqlCommand, ByVal parent As JI)
      cm.Parameters.AddWithValue("@ACCNT_CODE", _accntCode.Trim)
      cm.Parameters.AddWithValue("@PERIOD", _period.DBValue)
      cm.Parameters.AddWithValue("@TRANS_DATE", _transDate.DBValue)
      cm.Parameters.AddWithValue("@JRNAL_NO", parent.JrnalNo)
      cm.Parameters.AddWithValue("@JRNAL_LINE", JrnalLine)
      ' @AMOUNT is added before the empty-side default below, so with no side SAmount returns the
      ' raw amount: a stored 250 goes out as -250 and the side then becomes D.
      cm.Parameters.AddWithValue("@AMOUNT", -SAmount())
      'if _dc is not set, use the sign of the amount to determine _dc
      If String.IsNullOrEmpty(Me._dc) Then
        ' A zero amount counts as a debit here, matching Normalize_DC.
        If SAmount() >= 0 Then
          Me._dc = "D"
        Else
          Me._dc = "C"
        End If
      End If
      cm.Parameters.AddWithValue("@D_C", Me._dc)
      cm.Parameters.AddWithValue("@ALLOCATION", _allocation)
      cm.Parameters.AddWithValue("@JRNAL_TYPE", _jrnalType)
      cm.Parameters.AddWithValue("@JRNAL_SRCE", _jrnalSrce)
      cm.Parameters.AddWithValue("@TREFERENCE", _treference.TrimEnd)
      cm.Parameters.AddWithValue("@DESCRIPTN", _descriptn.TrimEnd)
      ' Entry date, entry period and posting date are taken from today at insert time, not from
      ' the line's stored fields.
      cm.Parameters.AddWithValue("@ENTRY_DATE", Today.ToSunDate)
      cm.Parameters.AddWithValue("@ENTRY_PRD", SmartPeriod.CurrentPeriod.DBValue)
      cm.Parameters.AddWithValue("@DUE_DATE", _dueDate.DBValue)
      cm.Parameters.AddWithValue("@ALLOC_REF", _allocRef)
      cm.Parameters.AddWithValue("@ALLOC_DATE", _allocDate.DBValue)
      cm.Parameters.AddWithValue("@ALLOC_PERIOD", _allocPeriod.toSunPeriod)
      cm.Parameters.AddWithValue("@ASSET_IND", _assetInd)
      cm.Parameters.AddWithValue("@ASSET_CODE", _assetCode)
      cm.Parameters.AddWithValue("@ASSET_SUB", _assetSub)
      cm.Parameters.AddWithValue("@CONV_CODE", _convCode)
      cm.Parameters.AddWithValue("@CONV_RATE", _convRate)

      cm.Parameters.AddWithValue("@OTHER_AMT", -SOtherAmt)
      cm.Parameters.AddWithValue("@OTHER_DP", _otherDp)
      cm.Parameters.AddWithValue("@CLEARDOWN", 0)         'M: absent on Import
      cm.Parameters.AddWithValue("@REVERSAL", String.Empty)      ' M: not set 
      cm.Parameters.AddWithValue("@LOSS_GAIN", String.Empty)   'M: Empty on import
      ' The flag is recomputed from the parent's status on every insert, so changing the parent
      ' status between saves changes what later inserts send.
      If parent._status = JStatus.toPostRough Then
        _roughFlag = "Y" 'M: if POST ROUGH, ="Y", calc from memory, ortherwise = " " on Import
      Else
        _roughFlag = String.Empty
      End If
      cm.Parameters.AddWithValue("@ROUGH_FLAG", _roughFlag)
      cm.Parameters.AddWithValue("@IN_USE_FLAG", String.Empty)
      cm.Parameters.AddWithValue("@ANAL_T0", _analT0)
      cm.Parameters.AddWithValue("@ANAL_T1", _analT1)
      cm.Parameters.AddWithValue("@ANAL_T2", _analT2)
      cm.Parameters.AddWithValue("@ANAL_T3", _analT3)
      cm.Parameters.AddWithValue("@ANAL_T4", _analT4)
      cm.Parameters.AddWithValue("@ANAL_T5", _analT5)
      cm.Parameters.AddWithValue("@ANAL_T6", _analT6)
      cm.Parameters.AddWithValue("@ANAL_T7", _analT7)
      cm.Parameters.AddWithValue("@ANAL_T8", _analT8)
      cm.Parameters.AddWithValue("@ANAL_T9", _analT9)
      cm.Parameters.AddWithValue("@POSTING_DATE", Today.ToSunDate)
      cm.Parameters.AddWithValue("@ALLOC_IN_PROGRESS", String.Empty)
      cm.Parameters.AddWithValue("@HOLD_REF", _holdRef)
      cm.Parameters.AddWithValue("@HOLD_OP_ID", _holdOpId)
    End Sub

    ''' <summary>
    ''' Builds the extension-row parameters, repeating the main row's key values so both rows join
    ''' on them.
    ''' </summary>
    Private Sub AddInsertExtParameters(ByVal cm As SqlClient.SqlCommand, ByVal parent As JI)
      'Add parameters associated with main part
      cm.Parameters.AddWithValue("@ACCNT_CODE", _accntCode.Trim)
      cm.Parameters.AddWithValue("@PERIOD", _period.toSunPeriod)
      cm.Parameters.AddWithValue("@TRANS_DATE", _transDate.DBValue)
      cm.Parameters.AddWithValue("@JRNAL_NO", parent.JrnalNo)
      ' The integer line number is sent here, while the main insert sends the zero-padded text
      ' from JrnalLine.
      cm.Parameters.AddWithValue("@JRNAL_LINE", _jrnalLine)
      'Add parameters associated with extended part
      cm.Parameters.AddWithValue("@REPORT_RATE", _reportRate)
      cm.Parameters.AddWithValue("@REPORT_OPERATOR", _reportOperator.Trim)
      ' The report amount is signed by D_C through SReportAmt and then negated, like the base
      ' amount.
      cm.Parameters.AddWithValue("@REPORT_AMT", -SReportAmt)

      ' Memo and CV amounts are negated as stored, without applying the side, unlike the base,
      ' other and report amounts.
      cm.Parameters.AddWithValue("@MEMO_AMT", -_memoAmt.Float)
      cm.Parameters.AddWithValue("@CV4_AMT", -_cv4Amt.Float)
      cm.Parameters.AddWithValue("@CV4_CONV_RATE", _cv4ConvRate)
      cm.Parameters.AddWithValue("@CV4_OPERATOR", _cv4Operator.Trim)
      cm.Parameters.AddWithValue("@CV4_DP", _cv4Dp.Trim)
      cm.Parameters.AddWithValue("@CV5_CONV_CODE", _cv5ConvCode.Trim)
      cm.Parameters.AddWithValue("@CV5_AMT", -_cv5Amt.Float)
      cm.Parameters.AddWithValue("@CV5_CONV_RATE", _cv5ConvRate)
      cm.Parameters.AddWithValue("@CV5_OPERATOR", _cv5Operator.Trim)
      cm.Parameters.AddWithValue("@CV5_DP", _cv5Dp.Trim)
      cm.Parameters.AddWithValue("@SPLIT_ORIG_LINE", _splitOrigLine)
      cm.Parameters.AddWithValue("@VCHR_NUM", _vchrNum.Trim)
      cm.Parameters.AddWithValue("@ALLOC_ID", _allocId.Trim)
      ' Document datetimes are sent with their time through DBValueTime; the extension dates below
      ' use DBValue.
      cm.Parameters.AddWithValue("@DOC_1_DATETIME", _doc1Datetime.DBValueTime)
      cm.Parameters.AddWithValue("@DOC_2_DATETIME", _doc2Datetime.DBValueTime)
      cm.Parameters.AddWithValue("@DOC_3_DATETIME", _doc3Datetime.DBValueTime)
      cm.Parameters.AddWithValue("@DOC_4_DATETIME", _doc4Datetime.DBValueTime)
      cm.Parameters.AddWithValue("@DOC_NUM_PREF_1", _docNumPref1.Trim)
      cm.Parameters.AddWithValue("@DOC_NUMBER_1", _docNumber1.Int)
      cm.Parameters.AddWithValue("@DOC_NUM_PREF_2", _docNumPref2.Trim)
      cm.Parameters.AddWithValue("@DOC_NUMBER_2", _docNumber2.Int)
      cm.Parameters.AddWithValue("@DOC_NUM_PREF_3", _docNumPref3.Trim)
      cm.Parameters.AddWithValue("@DOC_NUMBER_3", _docNumber3.Int)
      cm.Parameters.AddWithValue("@DOC_NUM_PREF_4", _docNumPref4.Trim)
      cm.Parameters.AddWithValue("@DOC_NUMBER_4", _docNumber4.Int)
      cm.Parameters.AddWithValue("@EXT_DESC0", _extDesc0.Trim)
      cm.Parameters.AddWithValue("@EXT_DESC1", _extDesc1.Trim)
      cm.Parameters.AddWithValue("@EXT_DESC2", _extDesc2.Trim)
      cm.Parameters.AddWithValue("@EXT_DESC3", _extDesc3.Trim)
      cm.Parameters.AddWithValue("@EXT_DESC4", _extDesc4.Trim)
      cm.Parameters.AddWithValue("@EXT_DATE0", _extDate0.DBValue)
      cm.Parameters.AddWithValue("@EXT_DATE1", _extDate1.DBValue)
      cm.Parameters.AddWithValue("@EXT_DATE2", _extDate2.DBValue)
      cm.Parameters.AddWithValue("@EXT_DATE3", _extDate3.DBValue)
      cm.Parameters.AddWithValue("@EXT_DATE4", _extDate4.DBValue)
      ' Both timestamps take the current time, so every insert records the same moment as last
      ' change and origin.
      cm.Parameters.AddWithValue("@LAST_CHANGE_DATETIME", Now)
      cm.Parameters.AddWithValue("@ORIGINATED_DATETIME", Now)
    End Sub

    ''' <summary>
    ''' Writes the same two rows as Insert, without the dirty check or MarkOld.
    ''' </summary>
    Friend Sub Update(ByVal cn As SqlClient.SqlConnection, ByVal parent As JI)
      ExecuteInsert(cn, parent)
    End Sub

#End Region
    ''' <summary>
    ''' Normalize_DC runs first so the exported side agrees with the amount signs, which can mark
    ''' the line dirty. Amount is written raw and signed, while OtherAmt and ConvRate go through
    ''' their properties, so OtherAmt is an absolute, formatted value. JrnalNo comes from the
    ''' parent, which must be a JI.
    ''' </summary>
    Public Function ToXMLRow() As XElement Implements IXML.ToXMLRow
      Normalize_DC()
      Dim xRow As XElement = <row
                               AccntCode=<%= _accntCode %>
                               Period=<%= _period.DBValue %>
                               TransDate=<%= _transDate.DBValue %>
                               JrnalNo=<%= CType(Me.Parent, JI).JrnalNo %>
                               JrnalLine=<%= JrnalLine %>
                               Amount=<%= _amount.Float %>
                               D_C=<%= _dc %>
                               Allocation=<%= _allocation %>
                               JrnalType=<%= _jrnalType %>
                               JrnalSrce=<%= _jrnalSrce %>
                               Treference=<%= _treference %>
                               Descriptn=<%= _descriptn %>
                               EntryDate=<%= _entryDate.DBValue %>
                               EntryPrd=<%= _entryPrd.DBValue %>
                               DueDate=<%= _dueDate.DBValue %>
                               AssetInd=<%= _assetInd %>
                               AssetCode=<%= _assetCode %>
                               AssetSub=<%= _assetSub %>
                               ConvCode=<%= _convCode %>
                               ConvRate=<%= ConvRate %>
                               OtherAmt=<%= OtherAmt %>
                               AnalT0=<%= _analT0 %>
                               AnalT1=<%= _analT1 %>
                               AnalT2=<%= _analT2 %>
                               AnalT3=<%= _analT3 %>
                               AnalT4=<%= _analT4 %>
                               AnalT5=<%= _analT5 %>
                               AnalT6=<%= _analT6 %>
                               AnalT7=<%= _analT7 %>
                               AnalT8=<%= _analT8 %>
                               AnalT9=<%= _analT9 %>
                             />
      Return xRow
    End Function

    ''' <summary>
    ''' Negates both amounts and then re-derives the side: 250 with other 10 on D becomes -250, -10
    ''' and C; applied twice, it restores the original values.
    ''' </summary>
    Public Sub ReverseMe()
      _otherAmt.Float = _otherAmt.Float * -1
      _amount.Float = _amount.Float * -1
      Normalize_DC()
    End Sub
    ''' <summary>
    ''' The other amount's sign takes precedence and forces the base amount's sign to match: other
    ''' -10 with amount 250 gives -250 and C. With a zero other amount the base amount decides, and
    ''' 0 counts as D. The side is written through D_C, so rules and change events run.
    ''' </summary>
    Public Sub Normalize_DC()
      If _otherAmt.Float > 0 Then
        _amount.Float = Math.Abs(_amount.Float)
        Me.D_C = "D"
      ElseIf _otherAmt.Float < 0 Then
        _amount.Float = -Math.Abs(_amount.Float)
        Me.D_C = "C"
      Else
        If _amount.Float >= 0 Then
          Me.D_C = "D"
        Else
          Me.D_C = "C"
        End If
      End If
    End Sub
#Region "report feature"
    ''' <summary>
    ''' Plain fields without change tracking: setting them does not mark the line dirty or run
    ''' rules, and this file's loaders and inserts do not read them.
    ''' </summary>
    Private _sourceAmount, _ratioValue As Decimal
    Private _allocationOption As String = String.Empty
    Public Property SourceAmount() As Decimal
      Get
        Return Me._sourceAmount
      End Get
      Set(ByVal value As Decimal)
        Me._sourceAmount = value
      End Set
    End Property

    Public Property RatioValue() As Decimal
      Get
        Return Me._ratioValue
      End Get
      Set(ByVal value As Decimal)
        Me._ratioValue = value
      End Set
    End Property

    Public Property AllocationOption() As String
      Get
        Return Me._allocationOption
      End Get
      Set(ByVal value As String)
        Me._allocationOption = value
      End Set
    End Property

    ''' <summary>
    ''' Resolves a variable name for expression evaluation. Names are matched case-insensitively, so
    ''' "amt", "BA" and "Amount" all give the signed base amount. A0 to A9 read the account record,
    ''' and any unknown name gives an empty string instead of failing.
    ''' </summary>
    Public Function GetVariable(ByVal varname As String) As iEvalValue Implements iVariableBag.GetVariable
      Dim PSes As Integer
      ' ToUpper is applied only for matching; the returned values are the stored ones.
      Select Case varname.ToUpper
        Case "AC", "ACCOUNT"
          Return New EvalVariable(_accntCode, GetType(String))
        Case "BA", "AMT", "AMOUNT"
          Return New EvalVariable(SAmount, GetType(Decimal))
        Case "OA", "OTHER", "OTHERAMOUNT"
          Return New EvalVariable(SOtherAmt, GetType(Decimal))
        Case "TR", "TREF", "TREFERENCE"
          Return New EvalVariable(_treference, GetType(String))
        Case "DESC", "DESCRIPTN"
          Return New EvalVariable(_descriptn, GetType(String))
        Case "JT", "JD", "JRNALTYPE"
          Return New EvalVariable(_jrnalType, GetType(String))
        Case "PRD", "PERIOD"
          ' The period is converted to its integer form and returned as text.
          PSes = _period.toSunPeriod
          Return New EvalVariable(PSes.ToString, GetType(String))
        Case "T0"
          Return New EvalVariable(_analT0, GetType(String))
        Case "T1"
          Return New EvalVariable(_analT1, GetType(String))
        Case "T2"
          Return New EvalVariable(_analT2, GetType(String))
        Case "T3"
          Return New EvalVariable(_analT3, GetType(String))
        Case "T4"
          Return New EvalVariable(_analT4, GetType(String))
        Case "T5"
          Return New EvalVariable(_analT5, GetType(String))
        Case "T6"
          Return New EvalVariable(_analT6, GetType(String))
        Case "T7"
          Return New EvalVariable(_analT7, GetType(String))
        Case "T8"
          Return New EvalVariable(_analT8, GetType(String))
        Case "T9"
          Return New EvalVariable(_analT9, GetType(String))
        Case "A0"
          Return New EvalVariable(AccntInfo.AnalA0, GetType(String))
        Case "A1"
          Return New EvalVariable(AccntInfo.AnalA1, GetType(String))
        Case "A2"
          Return New EvalVariable(AccntInfo.AnalA2, GetType(String))
        Case "A3"
          Return New EvalVariable(AccntInfo.AnalA3, GetType(String))
        Case "A4"
          Return New EvalVariable(AccntInfo.AnalA4, GetType(String))
        Case "A5"
          Return New EvalVariable(AccntInfo.AnalA5, GetType(String))
        Case "A6"
          Return New EvalVariable(AccntInfo.AnalA6, GetType(String))
        Case "A7"
          Return New EvalVariable(AccntInfo.AnalA7, GetType(String))
        Case "A8"
          Return New EvalVariable(AccntInfo.AnalA8, GetType(String))
        Case "A9"
          Return New EvalVariable(AccntInfo.AnalA9, GetType(String))
        ' Unrecognised names evaluate to an empty string, so a misspelt variable gives no error.
        Case Else
          Return New EvalVariable(String.Empty, GetType(String))
      End Select
    End Function
#End Region
    ''' <summary>
    ''' Report rate and operator are sent on the extension insert as stored; nothing in this class
    ''' sets them.
    ''' </summary>
    Friend _reportRate As Decimal
    Friend _reportOperator As String = String.Empty
    Private _reportAmt As New SmartFloat(0D)
    Public _isImportReportAmt As Boolean
    ''' <summary>
    ''' Unlike Amount, the getter keeps the sign of the stored value; SReportAmt applies the side.
    ''' </summary>
    Public Property ReportAmt() As String
      Get
        Return _reportAmt.Float.ToBusinessAmountStr
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _reportAmt.Equals(value) Then
          _reportAmt.Text = value
          PropertyHasChanged("ReportAmt")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Signs the report amount from D_C in the same way as SAmount; the extension insert sends its
    ''' negation.
    ''' </summary>
    Public ReadOnly Property SReportAmt() As Decimal
      Get
        If (D_C.ToUpper.Trim.Equals("D", StringComparison.OrdinalIgnoreCase)) Then
          Return Math.Abs(_reportAmt.Float)
        ElseIf D_C.ToUpper.Trim.Equals("C", StringComparison.OrdinalIgnoreCase) Then
          Return (-Math.Abs(_reportAmt.Float))
        Else
          Return _reportAmt.Float
        End If
      End Get
    End Property
    Private _memoAmt As New SmartFloat(0D)
    Public Property MemoAmt() As String
      Get
        Return _memoAmt.Float.ToBusinessAmountStr
      End Get
      Set(ByVal value As String)
        ' Passing True makes CanWriteProperty throw when the current user may not write the
        ' property, before any change; the extended setters below share this check, while the core
        ' setters above do not.
        Me.CanWriteProperty("MemoAmt", True)
        If value Is Nothing Then value = String.Empty
        If Not _memoAmt.Equals(value) Then
          _memoAmt.Text = value
          PropertyHasChanged("MemoAmt")
        End If
      End Set
    End Property

    Private _cv4Amt As New SmartFloat(0D)
    Public Property Cv4Amt() As String
      Get
        Return _cv4Amt.Float.ToBusinessAmountStr
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("Cv4Amt", True)
        If value Is Nothing Then value = String.Empty
        If Not _cv4Amt.Equals(value) Then
          _cv4Amt.Text = value
          PropertyHasChanged("Cv4Amt")
        End If
      End Set
    End Property
    ''' <summary>
    ''' The CV4 and CV5 rate, operator and decimal fields are sent on the extension insert as
    ''' stored; nothing in this class assigns them.
    ''' </summary>
    Private _cv4ConvRate As Decimal
    Private _cv4Operator As String = String.Empty
    Private _cv4Dp As String = String.Empty
    Private _cv5ConvCode As String = String.Empty
    Public Property Cv5ConvCode() As String
      Get
        Return _cv5ConvCode
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("Cv5ConvCode", True)
        If value Is Nothing Then value = String.Empty
        If Not _cv5ConvCode.Equals(value) Then
          _cv5ConvCode = value
          PropertyHasChanged("Cv5ConvCode")
        End If
      End Set
    End Property
    Private _cv5Amt As New SmartFloat(0D)
    Public Property Cv5Amt() As String
      Get
        Return _cv5Amt.Float.ToBusinessAmountStr
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("Cv5Amt", True)
        If value Is Nothing Then value = String.Empty
        If Not _cv5Amt.Equals(value) Then
          _cv5Amt.Text = value
          PropertyHasChanged("Cv5Amt")
        End If
      End Set
    End Property
    Private _cv5ConvRate As Decimal
    Private _cv5Operator As String = String.Empty
    Private _cv5Dp As String = String.Empty
    Private _splitOrigLine As Integer
    Public ReadOnly Property Cv4Operator() As String
      Get
        Return _cv4Operator
      End Get
    End Property
    Public ReadOnly Property Cv4Dp() As String
      Get
        Return _cv4Dp
      End Get
    End Property
    Public ReadOnly Property Cv5Operator() As String
      Get
        Return _cv5Operator
      End Get
    End Property
    Public ReadOnly Property Cv5Dp() As String
      Get
        Return _cv5Dp
      End Get
    End Property
    Public ReadOnly Property SplitOrigLine() As Integer
      Get
        Return _splitOrigLine
      End Get
    End Property
    Private _vchrNum As String = String.Empty

    Public Property VchrNum() As String
      Get
        Return _vchrNum
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then value = String.Empty
        If Not _vchrNum.Equals(value) Then
          _vchrNum = value
          PropertyHasChanged("VchrNum")
        End If
      End Set
    End Property

    Private _allocId As String = String.Empty
    ''' <summary>
    ''' Read-only and sent trimmed on the extension insert; nothing in this class assigns it.
    ''' </summary>
    Public ReadOnly Property AllocId() As String
      Get
        Return _allocId
      End Get
    End Property

    ''' <summary>
    ''' The XML Fetch is the only loader here that sets the four document datetimes; they are
    ''' inserted with their time part.
    ''' </summary>
    Private _doc1Datetime As SmartDate
    Public Property Doc1Datetime() As String
      Get
        Return _doc1Datetime.Text
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("Doc1Datetime", True)
        If value Is Nothing Then value = String.Empty
        If Not _doc1Datetime.Equals(value) Then
          _doc1Datetime.Text = value
          PropertyHasChanged("Doc1Datetime")
        End If
      End Set
    End Property
    Private _doc2Datetime As SmartDate
    Public Property Doc2Datetime() As String
      Get
        Return _doc2Datetime.Text
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("Doc2Datetime", True)
        If value Is Nothing Then value = String.Empty
        If Not _doc2Datetime.Equals(value) Then
          _doc2Datetime.Text = value
          PropertyHasChanged("Doc2Datetime")
        End If
      End Set
    End Property

    Private _doc3Datetime As SmartDate
    Public Property Doc3Datetime() As String
      Get
        Return _doc3Datetime.Text
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("Doc3Datetime", True)
        If value Is Nothing Then value = String.Empty
        If Not _doc3Datetime.Equals(value) Then
          _doc3Datetime.Text = value
          PropertyHasChanged("Doc3Datetime")
        End If
      End Set
    End Property

    Private _doc4Datetime As SmartDate
    Public Property Doc4Datetime() As String
      Get
        Return _doc4Datetime.Text
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("Doc4Datetime", True)
        If value Is Nothing Then value = String.Empty
        If Not _doc4Datetime.Equals(value) Then
          _doc4Datetime.Text = value
          PropertyHasChanged("Doc4Datetime")
        End If
      End Set
    End Property

    ''' <summary>
    ''' The four document number prefixes are read trimmed by both user-data loaders and sent
    ''' trimmed on the extension insert.
    ''' </summary>
    Private _docNumPref1 As String = String.Empty
    Public Property DocNumPref1() As String
      Get
        Return _docNumPref1
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("DocNumPref1", True)
        If value Is Nothing Then value = String.Empty
        If Not _docNumPref1.Equals(value) Then
          _docNumPref1 = value
          PropertyHasChanged("DocNumPref1")
        End If
      End Set
    End Property

    Private _docNumPref2 As String = String.Empty
    Public Property DocNumPref2() As String
      Get
        Return _docNumPref2
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("DocNumPref2", True)
        If value Is Nothing Then value = String.Empty
        If Not _docNumPref2.Equals(value) Then
          _docNumPref2 = value
          PropertyHasChanged("DocNumPref2")
        End If
      End Set
    End Property

    Private _docNumPref3 As String = String.Empty
    Public Property DocNumPref3() As String
      Get
        Return _docNumPref3
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("DocNumPref3", True)
        If value Is Nothing Then value = String.Empty
        If Not _docNumPref3.Equals(value) Then
          _docNumPref3 = value
          PropertyHasChanged("DocNumPref3")
        End If
      End Set
    End Property

    Private _docNumPref4 As String = String.Empty
    Public Property DocNumPref4() As String
      Get
        Return _docNumPref4
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("DocNumPref4", True)
        If value Is Nothing Then value = String.Empty
        If Not _docNumPref4.Equals(value) Then
          _docNumPref4 = value
          PropertyHasChanged("DocNumPref4")
        End If
      End Set
    End Property
    Friend _docNumber1 As SmartInt32
    ''' <summary>
    ''' Held as a SmartInt32 and exposed as text; loaders set the integer directly, and the
    ''' extension insert sends the integer value.
    ''' </summary>
    Public Property DocNumber1() As String
      Get
        Return _docNumber1.Text
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("DocNumber1", True)
        value = Nz(value, 0)
        If Not _docNumber1.Equals(value) Then
          _docNumber1.Text = value
          PropertyHasChanged("DocNumber1")
        End If
      End Set
    End Property
    Friend _docNumber2 As SmartInt32
    Public Property DocNumber2() As String
      Get
        Return _docNumber2.Text
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("DocNumber2", True)
        value = Nz(value, 0)
        If Not _docNumber2.Equals(value) Then
          _docNumber2.Text = value
          PropertyHasChanged("DocNumber2")
        End If
      End Set
    End Property
    Friend _docNumber3 As SmartInt32
    Public Property DocNumber3() As String
      Get
        Return _docNumber3.Text
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("DocNumber3", True)
        value = Nz(value, 0)
        If Not _docNumber3.Equals(value) Then
          _docNumber3.Text = value
          PropertyHasChanged("DocNumber3")
        End If
      End Set
    End Property
    Friend _docNumber4 As SmartInt32
    Public Property DocNumber4() As String
      Get
        Return _docNumber4.Text
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("DocNumber4", True)
        value = Nz(value, 0)
        If Not _docNumber4.Equals(value) Then
          _docNumber4.Text = value
          PropertyHasChanged("DocNumber4")
        End If
      End Set
    End Property

    Private _extDesc0 As String = String.Empty
    ''' <summary>
    ''' The five extended descriptions are stored untrimmed by their setters, trimmed by both
    ''' user-data loaders, and trimmed again on insert.
    ''' </summary>
    Public Property ExtDesc0() As String
      Get
        Return _extDesc0
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("ExtDesc0", True)
        If value Is Nothing Then value = String.Empty
        If Not _extDesc0.Equals(value) Then
          _extDesc0 = value
          PropertyHasChanged("ExtDesc0")
        End If
      End Set
    End Property

    Private _extDesc1 As String = String.Empty
    Public Property ExtDesc1() As String
      Get
        Return _extDesc1
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("ExtDesc1", True)
        If value Is Nothing Then value = String.Empty
        If Not _extDesc1.Equals(value) Then
          _extDesc1 = value
          PropertyHasChanged("ExtDesc1")
        End If
      End Set
    End Property

    Private _extDesc2 As String = String.Empty
    Public Property ExtDesc2() As String
      Get
        Return _extDesc2
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("ExtDesc2", True)
        If value Is Nothing Then value = String.Empty
        If Not _extDesc2.Equals(value) Then
          _extDesc2 = value
          PropertyHasChanged("ExtDesc2")
        End If
      End Set
    End Property

    Private _extDesc3 As String = String.Empty
    Public Property ExtDesc3() As String
      Get
        Return _extDesc3
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("ExtDesc3", True)
        If value Is Nothing Then value = String.Empty
        If Not _extDesc3.Equals(value) Then
          _extDesc3 = value
          PropertyHasChanged("ExtDesc3")
        End If
      End Set
    End Property

    Private _extDesc4 As String = String.Empty
    Public Property ExtDesc4() As String
      Get
        Return _extDesc4
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("ExtDesc4", True)
        If value Is Nothing Then value = String.Empty
        If Not _extDesc4.Equals(value) Then
          _extDesc4 = value
          PropertyHasChanged("ExtDesc4")
        End If
      End Set
    End Property
    ''' <summary>
    ''' The extended dates are Friend, so other code can set them without a change event; they are
    ''' inserted through DBValue.
    ''' </summary>
    Friend _extDate0 As SmartDate
    Public Property ExtDate0() As String
      Get
        Return _extDate0.Text
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("ExtDate0", True)
        If value Is Nothing Then value = String.Empty
        If Not _extDate0.Equals(value) Then
          _extDate0.Text = value
          PropertyHasChanged("ExtDate0")
        End If
      End Set
    End Property
    Friend _extDate1 As SmartDate
    Public Property ExtDate1() As String
      Get
        Return _extDate1.Text
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("ExtDate1", True)
        If value Is Nothing Then value = String.Empty
        If Not _extDate1.Equals(value) Then
          _extDate1.Text = value
          PropertyHasChanged("ExtDate1")
        End If
      End Set
    End Property
    Friend _extDate2 As SmartDate
    Public Property ExtDate2() As String
      Get
        Return _extDate2.Text
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("ExtDate2", True)
        If value Is Nothing Then value = String.Empty
        If Not _extDate2.Equals(value) Then
          _extDate2.Text = value
          PropertyHasChanged("ExtDate2")
        End If
      End Set
    End Property
    Friend _extDate3 As SmartDate
    Public Property ExtDate3() As String
      Get
        Return _extDate3.Text
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("ExtDate3", True)
        If value Is Nothing Then value = String.Empty
        If Not _extDate3.Equals(value) Then
          _extDate3.Text = value
          PropertyHasChanged("ExtDate3")
        End If
      End Set
    End Property
    Friend _extDate4 As SmartDate
    Public Property ExtDate4() As String
      Get
        Return _extDate4.Text
      End Get
      Set(ByVal value As String)
        Me.CanWriteProperty("ExtDate4", True)
        If value Is Nothing Then value = String.Empty
        If Not _extDate4.Equals(value) Then
          _extDate4.Text = value
          PropertyHasChanged("ExtDate4")
        End If
      End Set
    End Property
    Private _lastChangeDatetime As SmartDate
    Private _originatedDatetime As SmartDate
  End Class
End Namespace
