' Represents one ledger transaction line as a CSLA business object: account code, period,
' transaction date, amount, debit/credit flag, journal type, reference, description and ten
' analysis fields. Each setter normalises its input and calls PropertyHasChanged only on a real
' change, and that call makes CSLA run the rules registered in AddBusinessRules. The analysis
' fields are checked by TValidator, which asks NeedT whether a category is required. NeedT
' consults the account's settings first and the journal type's settings second, so changing
' AccntCode or JrnalType rechecks all ten analysis fields. CloneOffsetTrans derives the balancing
' line for the opposite side of the entry.
Imports System
Imports System.Data.SqlClient
Imports Csla
Imports Csla.Validation
Imports Csla.Data
Imports velvatix.Helper

Namespace LA
<Serializable()> Public Class SimpleLedgerTrans
    Inherits Csla.BusinessBase(Of SimpleLedgerTrans)
    ''' <summary>
    ''' Line number returned by GetIdValue and negated by CloneOffsetTrans. Because it is a public
    ''' field, writing it directly bypasses PropertyHasChanged and validation.
    ''' </summary>
    Public _jrnalLine As Integer
    Private _accntCode As String = String.Empty
    ''' <summary>
    ''' Created here so the Period getter can format it before any value is assigned.
    ''' </summary>
    Private _period As New SmartPeriod
    Private _transDate As SmartDate
    ''' <summary>
    ''' Public so CloneOffsetTrans on another instance can read and write its Float value. The
    ''' Amount property reads and writes its Text.
    ''' </summary>
    Public _amount As SmartFloat
    ''' <summary>
    ''' Holds the debit/credit flag, which the regex rule limits to exactly "D" or "C".
    ''' </summary>
    Private _dc As String = String.Empty
    Private _jrnalType As String = String.Empty
    Private _treference As String = String.Empty
    Private _descriptn As String = String.Empty
    Private _analT0 As String = String.Empty
    Private _analT1 As String = String.Empty
    Private _analT2 As String = String.Empty
    Private _analT3 As String = String.Empty
    Private _analT4 As String = String.Empty
    Private _analT5 As String = String.Empty
    Private _analT6 As String = String.Empty
    Private _analT7 As String = String.Empty
    Private _analT8 As String = String.Empty
    Private _analT9 As String = String.Empty

    Public Property AccntCode() As String
        Get
            Return _accntCode
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            ' The comparison ignores case and surrounding spaces, so "abc " over "ABC" does not
            ' count as a change. The value is stored trimmed. _accntCode must already
            ' be non-Nothing before the first assignment, because ToUpper is called on it.
            If _accntCode.ToUpper <> value.Trim.ToUpper Then
                _accntCode = value.Trim
                PropertyHasChanged("AccntCode")

            End If
        End Set
    End Property

    ''' <summary>
    ''' Looked up again on every read rather than cached, so it always reflects the current
    ''' _accntCode. NeedT relies on it.
    ''' </summary>
    ReadOnly Property AccntCodeInfo() As CAInfo
        Get
            Return CAInfoList.GetCAInfo(_accntCode)
        End Get
    End Property

    ''' <summary>
    ''' The getter always formats with the pattern "yyyy-ppp", so reading the property returns that
    ''' formatted form rather than the raw string that was assigned.
    ''' </summary>
    Public Property Period() As String
        Get
            Return _period.ToString("yyyy-ppp")
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If _period.Equals(value) = False Then
                ' The text is parsed into a new SmartPeriod, replacing the field instead of
                ' editing it in place.
                _period = SmartPeriod.StringToPeriod(value)
                PropertyHasChanged("Period")
            End If
        End Set
    End Property

    Public Property TransDate() As String
        Get
            Return _transDate.Text
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            ' The comparison is against text, so re-entering the same date text raises no change.
            If _transDate.Equals(value) = False Then
                _transDate.Text = value
                PropertyHasChanged("TransDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Exposed as text for binding. The StringRequired rule therefore checks that this text is
    ''' non-empty, not the numeric value.
    ''' </summary>
    Public Property Amount() As String
        Get
            Return _amount.Text
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If _amount.Equals(value) = False Then
                _amount.Text = value
                PropertyHasChanged("Amount")
            End If
        End Set
    End Property

    Public Property D_C() As String
        Get
            Return _dc
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            ' The stored value is always upper-cased and trimmed, and so is the input it is compared
            ' with. So "d" over "D" is no change and raises no PropertyHasChanged.
            If _dc.Equals(value.ToUpper.Trim()) = False Then
                _dc = value.ToUpper.Trim()
                PropertyHasChanged("D_C")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The trimmed input is compared but the untrimmed input is stored. With "GL" stored, assigning
    ''' "GL " counts as no change, while assigning " AB" stores the leading space.
    ''' </summary>
    Public Property JrnalType() As String
        Get
            Return _jrnalType
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If _jrnalType.Equals(value.Trim) = False Then
                _jrnalType = value
                PropertyHasChanged("JrnalType")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Resolved on every read from the current _jrnalType. NeedT falls back to it when the account
    ''' leaves the decision open.
    ''' </summary>
    ReadOnly Property JrnalTypeInfo() As JDInfo
        Get
            Return JDInfoList.GetJDInfo(_jrnalType)
        End Get
    End Property


    Public Property Treference() As String
        Get
            Return _treference
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            ' A reference can change only while the object is new. On a fetched object the
            ' assignment is silently ignored and raises no change.
            If _treference.Equals(value) = False AndAlso Me.IsNew Then
                _treference = value
                PropertyHasChanged("Treference")
            End If
        End Set
    End Property


    Public Property Descriptn() As String
        Get
            Return _descriptn
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If _descriptn.Equals(value) = False Then
                _descriptn = value
                PropertyHasChanged("Descriptn")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Each of AnalT0 to AnalT9 follows the same pattern: store exactly what is assigned, with
    ''' Nothing turned into an empty string. Each is validated by TValidator against the matching
    ''' category T0 to T9.
    ''' </summary>
    Public Property AnalT0() As String
        Get
            Return _analT0
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If _analT0.Equals(value) = False Then
                _analT0 = value
                PropertyHasChanged("AnalT0")
            End If
        End Set
    End Property
    Public Property AnalT1() As String
        Get
            Return _analT1
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If _analT1.Equals(value) = False Then
                _analT1 = value
                PropertyHasChanged("AnalT1")
            End If
        End Set
    End Property
    Public Property AnalT2() As String
        Get
            Return _analT2
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If _analT2.Equals(value) = False Then
                _analT2 = value
                PropertyHasChanged("AnalT2")
            End If
        End Set
    End Property
    Public Property AnalT3() As String
        Get
            Return _analT3
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If _analT3.Equals(value) = False Then
                _analT3 = value
                PropertyHasChanged("AnalT3")
            End If
        End Set
    End Property
    Public Property AnalT4() As String
        Get
            Return _analT4
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If _analT4.Equals(value) = False Then
                _analT4 = value
                PropertyHasChanged("AnalT4")
            End If
        End Set
    End Property
    Public Property AnalT5() As String
        Get
            Return _analT5
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If _analT5.Equals(value) = False Then
                _analT5 = value
                PropertyHasChanged("AnalT5")
            End If
        End Set
    End Property
    Public Property AnalT6() As String
        Get
            Return _analT6
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If _analT6.Equals(value) = False Then
                _analT6 = value
                PropertyHasChanged("AnalT6")
            End If
        End Set
    End Property
    Public Property AnalT7() As String
        Get
            Return _analT7
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If _analT7.Equals(value) = False Then
                _analT7 = value
                PropertyHasChanged("AnalT7")
            End If
        End Set
    End Property
    Public Property AnalT8() As String
        Get
            Return _analT8
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If _analT8.Equals(value) = False Then
                _analT8 = value
                PropertyHasChanged("AnalT8")
            End If
        End Set
    End Property
    Public Property AnalT9() As String
        Get
            Return _analT9
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If _analT9.Equals(value) = False Then
                _analT9 = value
                PropertyHasChanged("AnalT9")
            End If
        End Set
    End Property


    ''' <summary>
    ''' CSLA uses this value as the object's identity, so two lines with the same _jrnalLine count
    ''' as the same object.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return _jrnalLine
    End Function
    ''' <summary>
    ''' A category unknown to NDInfoList is never needed. Otherwise the account decides: NotNeed
    ''' gives False and Need gives True. Any other setting defers to the journal type. For example,
    ''' if the account has DefaultNeed for "T3" and the journal type needs T3, the result is True.
    ''' </summary>
    Public Function NeedT(ByVal TCategory As String) As Boolean
        If NDInfoList.ContainsCode(TCategory) = False Then Return False
        Select Case AccntCodeInfo.NeedT(TCategory)
            Case DataInputCode.NotNeed
                Return False
            Case DataInputCode.Need
                Return True
            Case Else   'DataInputCode.DefaultNeed
                Return JrnalTypeInfo.NeedT(TCategory)
        End Select
    End Function

#Region " Business Rules "
    ''' <summary>
    ''' A CSLA rule handler that returns True when the rule passes. A field whose category is not
    ''' needed always passes, as does a category that NDInfoList marks as not validated. In every
    ''' other case, NCInfoList.ContainsLiveCode decides using the target and the rule argument,
    ''' which carries both the property name and the category.
    ''' </summary>
    Private Shared Function TValidator(Of T As SimpleLedgerTrans, R As AnalRuleArg) _
                                      (ByVal Target As T, ByVal e As R) As Boolean
        Dim c As String = e.AnalysisCategory
        If Target.NeedT(c) = False Then
            Return True
        Else
            Dim PropValue As String = CallByName(Target, e.PropertyName, CallType.Get)
            If NDInfoList.NonValidated(c) Then Return True Else Return NCInfoList.ContainsLiveCode(Target, e)

        End If
    End Function

    ''' <summary>
    ''' Required-value rules are paired with lookup rules, so an empty code fails as required, and a
    ''' non-empty code fails if the lookup rejects it.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "JrnalType")
        ValidationRules.AddRule(AddressOf JDInfoList.ContainsCode, "JrnalType")
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "AccntCode")
        ValidationRules.AddRule(AddressOf CAInfoList.ContainsLiveCode, "AccntCode")
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "TransDate")
        ValidationRules.AddRule(AddressOf LDInfo.ContainsValidDate, "TransDate")
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Period")
        ValidationRules.AddRule(AddressOf LDInfo.ContainsValidPeriod, "Period")
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Amount")
        ' Exactly one character, D or C. Because the setter upper-cases and trims, an input of "
        ' c" is stored as "C" and passes, while an empty flag fails.
        ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs("D_C", "^[DC]$"))

        ' One rule per analysis field. The rule argument links the property name to its analysis
        ' category.
        ValidationRules.AddRule(AddressOf TValidator(Of SimpleLedgerTrans, AnalRuleArg), New AnalRuleArg("AnalT0", "T0"))
        ValidationRules.AddRule(AddressOf TValidator(Of SimpleLedgerTrans, AnalRuleArg), New AnalRuleArg("AnalT1", "T1"))
        ValidationRules.AddRule(AddressOf TValidator(Of SimpleLedgerTrans, AnalRuleArg), New AnalRuleArg("AnalT2", "T2"))
        ValidationRules.AddRule(AddressOf TValidator(Of SimpleLedgerTrans, AnalRuleArg), New AnalRuleArg("AnalT3", "T3"))
        ValidationRules.AddRule(AddressOf TValidator(Of SimpleLedgerTrans, AnalRuleArg), New AnalRuleArg("AnalT4", "T4"))
        ValidationRules.AddRule(AddressOf TValidator(Of SimpleLedgerTrans, AnalRuleArg), New AnalRuleArg("AnalT5", "T5"))
        ValidationRules.AddRule(AddressOf TValidator(Of SimpleLedgerTrans, AnalRuleArg), New AnalRuleArg("AnalT6", "T6"))
        ValidationRules.AddRule(AddressOf TValidator(Of SimpleLedgerTrans, AnalRuleArg), New AnalRuleArg("AnalT7", "T7"))
        ValidationRules.AddRule(AddressOf TValidator(Of SimpleLedgerTrans, AnalRuleArg), New AnalRuleArg("AnalT8", "T8"))
        ValidationRules.AddRule(AddressOf TValidator(Of SimpleLedgerTrans, AnalRuleArg), New AnalRuleArg("AnalT9", "T9"))

        ' NeedT depends on both AccntCode and JrnalType. Declaring these dependencies makes CSLA
        ' rerun the analysis rules whenever either code changes, so a field that just became
        ' required is flagged at once.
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
        ValidationRules.AddDependantProperty("JrnalType", "AnalT0")
        ValidationRules.AddDependantProperty("JrnalType", "AnalT1")
        ValidationRules.AddDependantProperty("JrnalType", "AnalT2")
        ValidationRules.AddDependantProperty("JrnalType", "AnalT3")
        ValidationRules.AddDependantProperty("JrnalType", "AnalT4")
        ValidationRules.AddDependantProperty("JrnalType", "AnalT5")
        ValidationRules.AddDependantProperty("JrnalType", "AnalT6")
        ValidationRules.AddDependantProperty("JrnalType", "AnalT7")
        ValidationRules.AddDependantProperty("JrnalType", "AnalT8")
        ValidationRules.AddDependantProperty("JrnalType", "AnalT9")
        MyBase.AddBusinessRules()
    End Sub
#End Region

#Region " Public Function "
    Function CloneOffsetTrans(ByVal pAccntCode As String) As SimpleLedgerTrans
        Dim result As SimpleLedgerTrans = Me.Clone
        result._jrnalLine = _jrnalLine * -1
        ' Stored exactly as passed, without the Nothing check and trimming that the AccntCode
        ' setter applies.
        result._accntCode = pAccntCode
        result._amount.Float = -_amount.Float
        ' Only "D" flips to "C". Any other value, including "C" or an empty flag, becomes "D".
        result._dc = If(D_C = "D", "C", "D")
        Return result
    End Function

#End Region

End Class
End Namespace
