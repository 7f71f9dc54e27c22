' Represents one journal line as a CSLA child object. It holds the line's ledger fields, turns
' typed shortcuts into values, keeps base and other-currency amounts in step through a currency
' converter, validates itself, and reads and writes its own rows. Each line expects its Parent to
' be a JLines collection: setters ask it for PrevLine when the user types ".", and the balance and
' numbering helpers scan it for sibling lines. Amounts are held with D_C naming the side; SAmount
' and SOtherAmt turn them into signed values, debit positive and credit negative, and the write
' path stores their negation. A line comes from NewJLine, from an XML row or from a data reader,
' and the owning journal then calls Insert, Update or DeleteSelf with an open connection.
Imports Csla
Imports Csla.Data
Imports Csla.Validation
Imports System.Text.RegularExpressions
Imports velvatix.Helper
Imports System.Data.SqlClient
Imports velvatix.Security
Imports System.ComponentModel

Namespace LA
    <Serializable()> Partial Public Class JLine : Inherits BusinessBase(Of JLine) : Implements ICurrencyConvertable, IXML, velvatix.Helper.iVariableBag

#Region "Business Properties and Methods"

        'fields pre-declaration

        Private _accntCode As String = String.Empty
        ''' <summary>
        ''' Period the line posts to. The Period setter replaces the whole object through
        ''' StringToPeriod, and calcPeriodBalance compares lines on it with Equals.
        ''' </summary>
        Private _period As New SmartPeriod
        Private _transDate As SmartDate
        ''' <summary>
        ''' Line number within the journal, Friend so the collection can set it. It is part of
        ''' GetIdValue, it excludes this line from the balance sums, and it is sent zero-padded to
        ''' seven digits as JRNAL_LINE. Numbers of 5000000 and above are ignored whenever the next
        ''' or last number is worked out.
        ''' </summary>
        Friend _jrnalLine As Integer
        ''' <summary>
        ''' Base amount. Its Float may carry either sign, but the Amount getter and SAmount take the
        ''' absolute value and let D_C decide the side.
        ''' </summary>
        Private _amount As New SmartFloat(0D)
        Private _dc As String = String.Empty
        Private _allocation As String = String.Empty
        Private _jrnalType As String = String.Empty
        Private _jrnalSrce As String = String.Empty
        Private _treference As String = String.Empty
        Private _descriptn As String = String.Empty
        Private _entryDate As SmartDate
        Private _entryPrd As New SmartPeriod
        Private _dueDate As SmartDate
        Private _allocRef As Integer
        Private _allocDate As SmartDate
        Private _allocPeriod As New SmartPeriod
        Private _assetInd As String = String.Empty
        Private _assetCode As String = String.Empty
        Private _assetSub As String = String.Empty
        Private _convCode As String = String.Empty
        Private _convRate As Decimal
        ''' <summary>
        ''' Amount in the line's conversion currency, tied to _amount through _convRate. When it is
        ''' non-zero, Normalize_DC lets its sign decide the side and forces the base amount to
        ''' match.
        ''' </summary>
        Private _otherAmt As New SmartFloat(0D)
        Private _otherDp As String = String.Empty
        ''' <summary>
        ''' Text form of the reference line number within the line's Treference. ReferenceLine
        ''' parses it and Cleardown pads it. New lines get it from NextLineNumber(Tref), clones from
        ''' LastLineNumber(Tref) + 1.
        ''' </summary>
        Friend _cleardown As String = String.Empty
        Private _reversal As String = String.Empty
        Private _lossGain As String = String.Empty
        Private _roughFlag As String = String.Empty
        Private _inUseFlag As String = String.Empty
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
        Private _postingDate As SmartDate
        Private _allocInProgress As String = String.Empty
        Private _holdRef As Integer
        Private _holdOpId As String = String.Empty
        Private _updateBudget As Boolean
        Private _prompt As String = String.Empty
        ''' <summary>
        ''' True for a base line. The journal, period and posted-Treference balances leave base
        ''' lines out, and Insert and Update mark them clean without writing them.
        ''' </summary>
        Friend _isBaseLine As Boolean


        ''' <summary>
        ''' Cached converter for _convCode. The CurrencyConverter getter rebuilds it when it is
        ''' missing or when its code no longer matches.
        ''' </summary>
        Private _converter As ICurrencyConverter

        Public _Touched As Boolean
        Public _SuppressPreset As Boolean
        ''' <summary>
        ''' Extended-description record for this line. GetMyESR creates it on demand, AssignESR
        ''' replaces it and SaveESR writes a keyed copy of it.
        ''' </summary>
        Private _ESR As ESR

        '----------------------------------------------------
        'Lines property
        '----------------------------------------------------

        Public Property Prompt() As String
            Get
                Return _prompt
            End Get
            Set(value As String)
                _prompt = value
            End Set
        End Property

        Public Property AccntCode() As String Implements ICurrencyConvertable.AccntCode
            Get
                CanReadProperty("AccntCode", True)
                Return _accntCode
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AccntCode", True)
                If value Is Nothing Then value = String.Empty
                ' A single dot copies the previous line's raw account code. Like every dotted
                ' setter in this class, it casts Parent to JLines and reads PrevLine, so it only
                ' works while the line sits in such a collection.
                If value = "." Then value = CType(Parent, JLines).PrevLine._accntCode

                ' The comparison uses the trimmed value, so retyping "1000 " over "1000" raises no
                ' change. On a real change, CalculateDueDate runs before PropertyHasChanged, so
                ' the due date already reflects the new account's payment terms when rules and
                ' bound controls react.
                If Not _accntCode.Equals(value.Trim) Then
                    _accntCode = value.Trim
                    'due date calculate with terms applied depend on accntCode and TransDate
                    CalculateDueDate()
                    PropertyHasChanged("AccntCode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Looks the account up in CAInfoList on every call rather than caching it. Validators,
        ''' balance sums, NeedT and GetVariable all call it repeatedly, so its cost is paid once per
        ''' use.
        ''' </summary>
        Public Function AccntInfo() As CAInfo
            Return CAInfoList.GetCAInfo(_accntCode)
        End Function

        Public Property Period() As String
            Get
                CanReadProperty("Period", True)
                Return _period.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("Period", True)
                If value = "." Then value = CType(Parent, JLines).PrevLine._period.Text
                ' The period is compared against the typed text first, and only a different value
                ' builds a new period object.
                If Not _period.Equals(value) Then
                    _period = SmartPeriod.StringToPeriod(value)
                    PropertyHasChanged("Period")
                End If
            End Set
        End Property

        Public Property TransDate() As String
            Get
                CanReadProperty("TransDate", True)
                Return _transDate.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("TransDate", True)
                If value = "." Then value = CType(Parent, JLines).PrevLine._transDate.Text
                ' The date is compared as text before anything runs. Retyping the same date
                ' therefore keeps a due date the user set by hand, while a real change recomputes
                ' it from the account's terms.
                If Not _transDate.Equals(value) Then
                    _transDate.Text = value
                    'due date calculate with terms applied depend on accntCode and TransDate
                    CalculateDueDate()
                    PropertyHasChanged("TransDate")
                End If
            End Set
        End Property

        Public ReadOnly Property JrnalLine() As String
            Get
                ' Pads the line number to seven digits: 42 becomes "0000042". The main insert
                ' sends this string, while the extension insert sends the raw integer.
                Return String.Format("{0:0000000}", _jrnalLine)
            End Get
        End Property

        Public Property D_C() As String
            Get
                CanReadProperty("D_C", True)
                Return _dc
            End Get
            Set(ByVal value As String)
                CanWriteProperty("D_C", True)
                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._dc
                ' The side is upper-cased and trimmed before the comparison, so " d" is stored as
                ' "D". SAmount, Debit, Credit, Normalize_DC and the D_C pattern rule all rely on
                ' that single upper-case letter.
                If Not _dc.Equals(value.ToUpper().Trim()) Then
                    _dc = value.ToUpper().Trim()
                    PropertyHasChanged("D_C")
                End If
            End Set
        End Property

        Public Property Allocation() As String
            Get
                CanReadProperty("Allocation", True)
                Return _allocation
            End Get
            Set(ByVal value As String)
                CanWriteProperty("Allocation", True)
                If value Is Nothing Then value = String.Empty

                If Not _allocation.Equals(value) Then
                    _allocation = value
                    PropertyHasChanged("Allocation")
                End If
            End Set
        End Property

        Public ReadOnly Property JrnalType() As String
            Get
                CanReadProperty("JrnalType", True)
                Return _jrnalType
            End Get
        End Property
        Public ReadOnly Property JrnalTypeInfo() As JDInfo
            Get
                ' Resolves the journal type's definition on every read. Conversion,
                ' PettyCashJournal, UniqueReference, the document-number patterns and NeedT all
                ' come from this object.
                Return JDInfoList.GetJDInfo(_jrnalType)
            End Get
        End Property

        Public Property JrnalSrce() As String
            Get
                CanReadProperty("JrnalSrce", True)

                Return _jrnalSrce
            End Get
            Set(ByVal value As String)
                CanWriteProperty("JrnalSrce", True)
                If value Is Nothing Then value = String.Empty

                If Not _jrnalSrce.Equals(value) Then
                    _jrnalSrce = value
                    PropertyHasChanged("JrnalSrce")
                End If
            End Set
        End Property

        Public Property Treference() As String
            Get
                CanReadProperty("Treference", True)
                Return _treference
            End Get
            Set(ByVal value As String)
                CanWriteProperty("Treference", True)
                If value Is Nothing Then value = String.Empty
                ' A dot copies the previous line's reference before the numbering below runs, so a
                ' copied reference still gets fresh numbers.
                If value = "." Then value = CType(Parent, JLines).PrevLine._treference

                If Not _treference.Equals(value) And IsNew Then
                    _treference = value
                    _cleardown = NextLineNumber(value)
                    _jrnalLine = NextLineNumber()
                    PropertyHasChanged("Treference")
                    PropertyHasChanged("JrnalLine")
                    PropertyHasChanged("Cleardown")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Renames the reference without the IsNew test, the dot shortcut, CanWriteProperty or
        ''' renumbering, so Cleardown and JrnalLine keep their current values.
        ''' </summary>
        Public Sub SetNewTreference(newReference As String)
            If Not _treference.Equals(newReference) Then
                _treference = newReference
                PropertyHasChanged("Treference")
            End If
        End Sub

        Public Property Descriptn() As String
            Get
                CanReadProperty("Descriptn", True)
                Return _descriptn
            End Get
            Set(ByVal value As String)
                CanWriteProperty("Descriptn", True)
                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._descriptn

                If Not _descriptn.Equals(value) Then
                    _descriptn = value
                    PropertyHasChanged("Descriptn")
                End If
            End Set
        End Property

        Public Property EntryDate() As String
            Get
                CanReadProperty("EntryDate", True)
                Return _entryDate.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("EntryDate", True)

                ' There is no dot shortcut here. The constructor and the XML Fetch stamp this
                ' field with today's date, and the inserts send today's date instead of the field.
                If Not _entryDate.Equals(value) Then
                    _entryDate.Text = value
                    PropertyHasChanged("EntryDate")
                End If
            End Set
        End Property

        Public Property EntryPrd() As String
            Get
                CanReadProperty("EntryPrd", True)
                Return _entryPrd.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("EntryPrd", True)
                If Not _entryPrd.Equals(value) Then
                    _entryPrd.Text = value
                    PropertyHasChanged("EntryPrd")
                End If
            End Set
        End Property

        Public Property DueDate() As String
            Get
                CanReadProperty("DueDate", True)
                Return _dueDate.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("DueDate", True)

                If value = "." Then value = CType(Parent, JLines).PrevLine._dueDate.Text

                ' A fresh SmartDate is built and compared with <>, so an equal date leaves both
                ' the field and the change notice untouched. A date set here is replaced the next
                ' time AccntCode or TransDate changes, because both setters call CalculateDueDate.
                Dim newDueDate As New SmartDate(value)
                If _dueDate <> newDueDate Then
                    _dueDate = newDueDate
                    PropertyHasChanged("DueDate")
                End If
            End Set
        End Property

        Public Property AllocRef() As Integer
            Get
                CanReadProperty("AllocRef", True)
                Return _allocRef
            End Get
            Set(ByVal value As Integer)
                CanWriteProperty("AllocRef", True)
                If Not _allocRef.Equals(value) Then
                    _allocRef = value
                    PropertyHasChanged("AllocRef")
                End If
            End Set
        End Property

        Public Property AllocDate() As String
            Get
                CanReadProperty("AllocDate", True)
                Return _allocDate.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AllocDate", True)
                If Not _allocDate.Equals(value) Then
                    _allocDate.Text = value
                    PropertyHasChanged("AllocDate")
                End If
            End Set
        End Property

        Public Property AllocPeriod() As String
            Get
                CanReadProperty("AllocPeriod", True)
                Return _allocPeriod.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AllocPeriod", True)
                If Not _allocPeriod.Equals(value) Then
                    _allocPeriod.Text = value
                    PropertyHasChanged("AllocPeriod")
                End If
            End Set
        End Property

        Public Property AssetInd() As String
            Get
                CanReadProperty("AssetInd", True)
                Return _assetInd
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AssetInd", True)
                If value Is Nothing Then value = String.Empty
                If Not _assetInd.Equals(value) Then
                    _assetInd = value
                    PropertyHasChanged("AssetInd")
                End If
            End Set
        End Property

        Public Property AssetCode() As String
            Get
                CanReadProperty("AssetCode", True)
                Return _assetCode
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AssetCode", True)
                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._assetCode
                If Not _assetCode.Equals(value) Then
                    _assetCode = value
                    PropertyHasChanged("AssetCode")
                End If
            End Set
        End Property

        Public Property AssetSub() As String
            Get
                CanReadProperty("AssetSub", True)
                Return _assetSub
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AssetSub", True)
                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._assetSub
                If Not _assetSub.Equals(value) Then
                    _assetSub = value
                    PropertyHasChanged("AssetSub")
                End If
            End Set
        End Property

        Public ReadOnly Property CurrencyConverter() As ICurrencyConverter
            Get
                ' For journal types other than SYSTM whose definition disables conversion, the
                ' cache is first replaced by an EmptyConverter for the current code. OrElse keeps
                ' JrnalTypeInfo from being looked up at all for SYSTM lines.
                If Not (_jrnalType.Trim = "SYSTM" OrElse JrnalTypeInfo.Conversion) Then _converter = New EmptyConverter(_convCode)

                ' The cached converter survives only while its trimmed CurrencyCode equals the
                ' trimmed _convCode. Otherwise CNInfoList builds a new one and receives this line,
                ' which exposes SPeriod, SDate and AccntCode for the rate lookup.
                If _converter Is Nothing OrElse _convCode.Trim <> _converter.CurrencyCode.Trim() Then
                    _converter = CNInfoList.GetConverter(_convCode, Me)
                End If
                Return _converter
            End Get
        End Property

        Public Property ConvCode() As String
            Get
                CanReadProperty("ConvCode", True)
                Return _convCode
            End Get
            Set(ByVal value As String)
                CanWriteProperty("ConvCode", True)
                If value = "." Then value = CType(Parent, JLines).PrevLine._convCode
                ' There is no equality test, so every assignment, even of the same code, reloads
                ' the default rate and zeroes both amounts. The field is set before
                ' CurrencyConverter is read, so the getter sees the new code and rebuilds its
                ' cache. Only ConvCode and ConvRate are announced, and the amounts must be entered
                ' again afterwards.
                _convCode = value
                _convRate = CurrencyConverter.DefaultRate
                _amount.Float = 0 : _otherAmt.Float = 0

                PropertyHasChanged("ConvCode")
                PropertyHasChanged("ConvRate")
            End Set
        End Property

        Public Property ConvRate() As Decimal
            Get
                CanReadProperty("ConvRate", True)
                Return _convRate
            End Get
            Set(ByVal value As Decimal)
                CanWriteProperty("ConvRate", True)
                ' A new rate keeps the other amount fixed and recomputes the base amount from it.
                ' Only ConvRate is announced, although the base amount changes too.
                If Not _convRate.Equals(value) Then
                    _convRate = value
                    _amount.Float = CurrencyConverter.Convert2BaseAmount(_otherAmt.Float, value)
                    PropertyHasChanged("ConvRate")
                End If
            End Set
        End Property

        Public Property OtherAmt() As String
            Get
                ' Shows the absolute other amount, formatted for _convCode; the side comes from
                ' D_C alone.
                Return Formating.ToOtherAmountString(Math.Abs(_otherAmt.Float), _convCode)
            End Get

            Set(ByVal value As String)
                CanWriteProperty("OtherAmt", True)
                Dim pAmount As Decimal = 0
                Dim npc As Decimal

                ' Shortcuts: "." copies the previous line's signed other amount. J, T, U and P
                ' fill in the amount that balances the journal, the reference, the reference
                ' including base lines, or the period.
                Select Case value '<.>:get properties from previous line
                    Case Is = "."
                        value = CType(Parent, JLines).PrevLine.SOtherAmt()
                    Case "J", "j"
                        ' The literal 0 receives the base-currency sum, which is then discarded;
                        ' pAmount receives the other-currency sum of the siblings. A positive sum
                        ' means the rest is net debit, so this line becomes a credit. Example:
                        ' siblings netting +150 give "C" and text "150", which SOtherAmt later
                        ' turns into -150. Siblings netting -80 give "D" and 80.
                        Call calcJournalBalance(0, pAmount)
                        ' The side is set through the D_C property here, so its write check and
                        ' change notice run. The Amount setter writes _dc directly instead.
                        D_C = IIf(pAmount >= 0, "C", "D")
                        value = pAmount.ToString
                    Case "T", "t"
                        ' Same as J, but only over lines with this line's Treference, leaving out
                        ' base lines.
                        Call calcTRefBalance(_treference, 0, pAmount)
                        D_C = IIf(pAmount >= 0, "C", "D")
                        value = pAmount.ToString
                    Case "U", "u"
                        ' Same as T, except that base lines are counted too.
                        Call calcTRefBalanceIncludeUnpostedLines(_treference, 0, pAmount)
                        D_C = IIf(pAmount >= 0, "C", "D")
                        value = pAmount.ToString
                    Case "P", "p"
                        ' Same as J, restricted to lines whose period equals this line's period.
                        Call calcPeriodBalance(SPeriod, 0, pAmount)
                        D_C = IIf(pAmount >= 0, "C", "D")
                        value = pAmount.ToString

                    Case Else
                        'Try handling by calculating expressions "XXG" or "XXN".

                        Try
                            ' Upper-casing lets "15g" and "15n" match the patterns below. Text
                            ' that matches neither, such as a plain number, passes through
                            ' unchanged to the assignment further down.
                            value = value.ToUpper

                            If value.MatchesRegExp("^[0-9\.]+G$") Then
                                'An amount like "1.1234G" takes the 1.1234% portion contained in the previous line's gross amount.
                                npc = Math.Abs(CType(value.Replace("G", String.Empty), Decimal))
                                value = CType(Parent, JLines).PrevLine.SOtherAmt()
                                ' Share contained in a gross figure: a previous signed other
                                ' amount of 115 with "15G" gives 115 * 15 / (15 + 100) = 15. The
                                ' previous line's sign does not survive, because SOtherAmt later
                                ' re-signs the stored value from this line's D_C.
                                value = CDbl(value) * npc / (npc + 100)
                            ElseIf value.MatchesRegExp("^[0-9\.]+N$") Then
                                'An amount like "1.1234N" takes 1.1234% of the previous line's net amount.
                                npc = CType(value.Replace("N", String.Empty), Decimal)
                                value = CType(Parent, JLines).PrevLine.SOtherAmt()
                                ' Plain percentage of the previous line: 200 with "12.5N" gives
                                ' 200 * 12.5 / 100 = 25.
                                value = CDbl(value) * npc / 100
                            End If

                        Catch ex As Exception
                            'Handle any ad hoc syntax errors by treating them as zero.
                            value = 0
                        End Try

                End Select

                ' Any text that failed to convert has already become 0, so a malformed expression
                ' clears the amount. On a change, the text is stored and rounded for the currency.
                ' The base amount is then recomputed from the signed other amount at the current
                ' rate, so on this path Amount follows OtherAmt.
                If Not _otherAmt.Equals(value) Then
                    _otherAmt.Text = value
                    _otherAmt.Float = AmountExtension.RoundOA(_otherAmt.Float, _convCode)
                    _amount.Float = CurrencyConverter.Convert2BaseAmount(SOtherAmt(), _convRate)

                    PropertyHasChanged("OtherAmt")
                    PropertyHasChanged("Amount")
                End If
            End Set
        End Property


        Public Property Amount() As String
            Get
                ' Shows the absolute base amount; D_C carries the side.
                Return Math.Abs(_amount.Float).ToFinancialAmountStr()
            End Get
            Set(ByVal value As String)
                CanWriteProperty("Amount", True)
                Dim pAmount As Decimal = 0
                Dim npc As Decimal

                ' The same shortcuts as OtherAmt, but on base-currency sums. The side is written
                ' straight to _dc, and its change is announced only if the amount itself changes.
                Select Case value
                    Case Is = "."
                        value = CType(Parent, JLines).PrevLine.SAmount()
                    Case "J", "j"
                        ' Here the base sum lands in pAmount and the other-currency sum is
                        ' discarded into the literal 0. Example: siblings netting -320 in base
                        ' currency give _dc "D" and amount 320.
                        Call calcJournalBalance(pAmount, 0)
                        _dc = IIf(pAmount >= 0, "C", "D")
                        value = pAmount.ToString
                    Case "T", "t"
                        Call calcTRefBalance(_treference, pAmount, 0)
                        _dc = IIf(pAmount >= 0, "C", "D")
                        value = pAmount.ToString
                    Case "U", "u"
                        Call calcTRefBalanceIncludeUnpostedLines(_treference, pAmount, 0)
                        _dc = IIf(pAmount >= 0, "C", "D")
                        value = pAmount.ToString
                    Case "P", "p"
                        Call calcPeriodBalance(SPeriod, pAmount, 0)
                        _dc = IIf(pAmount >= 0, "C", "D")
                        value = pAmount.ToString

                    Case Else
                        'Try handling by calculating expressions "XXG" or "XXN".

                        Try
                            value = value.ToUpper

                            If value.MatchesRegExp("^[0-9\.]+G$") Then
                                'An amount like "1.1234G" takes the 1.1234% portion contained in the previous line's gross amount.
                                npc = Math.Abs(CType(value.Replace("G", String.Empty), Decimal))
                                value = CType(Parent, JLines).PrevLine.SAmount()
                                ' The same gross share as in OtherAmt, taken from the previous
                                ' line's signed base amount: 1150 with "15G" gives 1150 * 15 / 115
                                ' = 150.
                                value = CDbl(value) * npc / (npc + 100)
                            ElseIf value.MatchesRegExp("^[0-9\.]+N$") Then
                                'An amount like "1.1234N" takes 1.1234% of the previous line's net amount.
                                npc = CType(value.Replace("N", String.Empty), Decimal)
                                value = CType(Parent, JLines).PrevLine.SAmount()
                                ' Net percentage of the previous base amount: 1000 with "10N"
                                ' gives 100.
                                value = CDbl(value) * npc / 100
                            End If

                        Catch ex As Exception
                            'Handle any ad hoc syntax errors by treating them as zero.
                            value = 0
                        End Try

                End Select

                ' IF PROPERTY IS CHANGED. 
                If Not _amount.Equals(value) Then
                    ' The base amount is stored as typed and rounded to base precision before
                    ' either currency figure is derived from it.
                    _amount.Text = value
                    _amount.Float = AmountExtension.RoundBA(_amount.Float)
                    ' An existing non-zero other amount stays fixed, and the rate is re-derived
                    ' from the two signed amounts. With no other amount yet, one is produced from
                    ' the base amount at the current rate. D_C and ConvRate are announced in both
                    ' branches, because the shortcuts may have changed _dc and either branch may
                    ' change the rate.
                    If _otherAmt.Float <> 0 Then
                        'otherAmt is set in the past. just recalculate convRate
                        _convRate = CurrencyConverter.SpotRate(SAmount(), SOtherAmt())
                    Else
                        _otherAmt.Float = CurrencyConverter.Convert2OtherAmount(SAmount(), _convRate)
                    End If
                    PropertyHasChanged("Amount")
                    PropertyHasChanged("D_C")
                    PropertyHasChanged("ConvRate")
                End If
            End Set
        End Property

        <Bindable(False)> Public Property OtherDp() As String
            Get
                CanReadProperty("OtherDp", True)
                Return _otherDp
            End Get
            Set(ByVal value As String)
                ' This setter has no dot shortcut; the value is stored as given, with Nothing
                ' turned into an empty string.
                CanWriteProperty("OtherDp", True)
                If value Is Nothing Then value = String.Empty

                If Not _otherDp.Equals(value) Then
                    _otherDp = value
                    PropertyHasChanged("OtherDp")
                End If
            End Set
        End Property

        <Bindable(False)> Public ReadOnly Property Cleardown() As String
            Get
                ' Pads the reference line number to five digits: a cleardown of "7" gives "00007".
                ' This string is what the insert sends as CLEARDOWN.
                Return String.Format("{0:00000}", ReferenceLine)
            End Get
        End Property

        <Bindable(False)> Public ReadOnly Property ReferenceLine() As Integer
            Get
                ' Applies Nz to _cleardown and converts the result with CInt, so non-numeric text
                ' throws. LastLineNumber(Tref) rewrites empty values on sibling lines to "0"
                ' before it reads this property.
                Return CInt(StrUtilities.Nz(_cleardown, "0"))
            End Get
        End Property

        <Bindable(False)> Public ReadOnly Property Reversal() As Boolean
            Get
                CanReadProperty("Reversal", True)
                ' The test is trimmed and case-insensitive, so " y" counts as a reversal.
                ' CloneReverseLineInNextPeriod sets "Y".
                Return _reversal.Trim().ToUpper = "Y"
            End Get
        End Property

        <Bindable(False)> Public Property LossGain() As String
            Get
                CanReadProperty("LossGain", True)
                Return _lossGain
            End Get
            Set(ByVal value As String)
                CanWriteProperty("LossGain", True)
                If value Is Nothing Then value = String.Empty

                If Not _lossGain.Equals(value) Then
                    _lossGain = value
                    PropertyHasChanged("LossGain")
                End If
            End Set
        End Property

        Public ReadOnly Property isRough() As Boolean
            Get
                ' The comparison with "Y" is exact and untrimmed. AddInsertParameters rewrites the
                ' flag from the journal status on every write.
                Return _roughFlag = "Y"
            End Get
        End Property

        <Bindable(False)> Public ReadOnly Property InUseFlag() As String
            Get
                CanReadProperty("InUseFlag", True)
                Return _inUseFlag
            End Get
        End Property

        Public Property AnalT0() As String
            Get
                CanReadProperty("AnalT0", True)
                Return _analT0
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalT0", True)
                If value Is Nothing Then value = String.Empty
                ' AnalT0 turns Nothing into an empty string before the dot test, while AnalT1 to
                ' AnalT9 test for the dot first. The outcome is the same, because VB compares
                ' Nothing as an empty string.
                If value = "." Then value = CType(Parent, JLines).PrevLine._analT0

                If Not _analT0.Equals(value) Then
                    _analT0 = value
                    PropertyHasChanged("AnalT0")
                End If
            End Set
        End Property
        Public Property AnalT1() As String
            Get
                CanReadProperty("AnalT1", True)
                Return _analT1
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalT1", True)
                If value = "." Then value = CType(Parent, JLines).PrevLine._analT1
                If value Is Nothing Then value = String.Empty

                If Not _analT1.Equals(value) Then
                    _analT1 = value
                    PropertyHasChanged("AnalT1")
                End If
            End Set
        End Property

        Public Property AnalT2() As String
            Get
                CanReadProperty("AnalT2", True)
                Return _analT2
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalT2", True)
                If value = "." Then value = CType(Parent, JLines).PrevLine._analT2
                If value Is Nothing Then value = String.Empty

                If Not _analT2.Equals(value) Then
                    _analT2 = value
                    PropertyHasChanged("AnalT2")
                End If
            End Set
        End Property

        Public Property AnalT3() As String
            Get
                CanReadProperty("AnalT3", True)
                Return _analT3
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalT3", True)
                If value = "." Then value = CType(Parent, JLines).PrevLine._analT3
                If value Is Nothing Then value = String.Empty

                If Not _analT3.Equals(value) Then
                    _analT3 = value
                    PropertyHasChanged("AnalT3")
                End If
            End Set
        End Property

        Public Property AnalT4() As String
            Get
                CanReadProperty("AnalT4", True)
                Return _analT4
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalT4", True)
                If value = "." Then value = CType(Parent, JLines).PrevLine._analT4
                If value Is Nothing Then value = String.Empty

                If Not _analT4.Equals(value) Then
                    _analT4 = value
                    PropertyHasChanged("AnalT4")
                End If
            End Set
        End Property

        Public Property AnalT5() As String
            Get
                CanReadProperty("AnalT5", True)
                Return _analT5
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalT5", True)
                If value = "." Then value = CType(Parent, JLines).PrevLine._analT5
                If value Is Nothing Then value = String.Empty

                If Not _analT5.Equals(value) Then
                    _analT5 = value
                    PropertyHasChanged("AnalT5")
                End If
            End Set
        End Property

        Public Property AnalT6() As String
            Get
                CanReadProperty("AnalT6", True)
                Return _analT6
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalT6", True)
                If value = "." Then value = CType(Parent, JLines).PrevLine._analT6
                If value Is Nothing Then value = String.Empty

                If Not _analT6.Equals(value) Then
                    _analT6 = value
                    PropertyHasChanged("AnalT6")
                End If
            End Set
        End Property

        Public Property AnalT7() As String
            Get
                CanReadProperty("AnalT7", True)
                Return _analT7
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalT7", True)
                If value = "." Then value = CType(Parent, JLines).PrevLine._analT7
                If value Is Nothing Then value = String.Empty

                If Not _analT7.Equals(value) Then
                    _analT7 = value
                    PropertyHasChanged("AnalT7")
                End If
            End Set
        End Property

        Public Property AnalT8() As String
            Get
                CanReadProperty("AnalT8", True)
                Return _analT8
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalT8", True)
                If value = "." Then value = CType(Parent, JLines).PrevLine._analT8
                If value Is Nothing Then value = String.Empty

                If Not _analT8.Equals(value) Then
                    _analT8 = value
                    PropertyHasChanged("AnalT8")
                End If
            End Set
        End Property

        Public Property AnalT9() As String
            Get
                CanReadProperty("AnalT9", True)
                Return _analT9
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalT9", True)
                If value = "." Then value = CType(Parent, JLines).PrevLine._analT9
                If value Is Nothing Then value = String.Empty

                If Not _analT9.Equals(value) Then
                    _analT9 = value
                    PropertyHasChanged("AnalT9")
                End If
            End Set
        End Property

        Public ReadOnly Property PostingDate() As String
            Get
                CanReadProperty("PostingDate", True)
                ' Only ever filled from the database row; inserts send today's date rather than
                ' this field.
                Return _postingDate.Text
            End Get

        End Property

        Public Property AllocInProgress() As String
            Get
                CanReadProperty("AllocInProgress", True)
                Return _allocInProgress
            End Get
            Set(ByVal value As String)
                ' Nothing becomes an empty string; the value is otherwise stored as given, with no
                ' dot shortcut.
                CanWriteProperty("AllocInProgress", True)
                If value Is Nothing Then value = String.Empty
                If Not _allocInProgress.Equals(value) Then
                    _allocInProgress = value
                    PropertyHasChanged("AllocInProgress")
                End If
            End Set
        End Property

        <Bindable(False)> Public ReadOnly Property HoldRef() As Integer
            Get
                CanReadProperty("HoldRef", True)
                Return _holdRef
            End Get
        End Property

        <Bindable(False)> Public Property HoldOpId() As String
            Get
                CanReadProperty("HoldOpId", True)
                Return _holdOpId
            End Get
            Set(ByVal value As String)
                CanWriteProperty("HoldOpId", True)
                If value Is Nothing Then value = String.Empty
                If Not _holdOpId.Equals(value) Then
                    _holdOpId = value
                    PropertyHasChanged("HoldOpId")
                End If
            End Set
        End Property

        '----------------------------------------------------
        'Business Methods
        '----------------------------------------------------
        Protected Overrides Function GetIdValue() As Object
            Return _treference & ":" & _jrnalLine & ":" & _analT0
        End Function

        Friend Sub SetAsNew()
            ' Lets the collection flag this line as unsaved, so the next save inserts it.
            ' DeleteSelf does the same after removing the stored row.
            MarkNew()
        End Sub

        Public Function CloneLine() As JLine
            'Follow Clone implement
            Dim clonedObj As JLine
            ' CSLA's Clone copies the object through serialization, so every field arrives
            ' duplicated, including both line numbers and the ESR reference.
            clonedObj = MyBase.Clone

            'SetAsNew() : SetAsChild : Add to Collection
            clonedObj.MarkNew()
            ' The copy is marked new and child before it joins the parent, so the collection
            ' treats it as an unsaved line in its own right.
            clonedObj.MarkAsChild()
            CType(Parent, JLines).Add(clonedObj)
            ' Setting the number to -1 first matters, because LastLineNumber() skips lines whose
            ' number equals the caller's, and the original still holds the copied number. Example:
            ' when the highest line, 5, is cloned, keeping 5 would skip both lines and give 4 + 1
            ' = 5 again. With -1 the maximum is 5, so the clone becomes 6.
            clonedObj._jrnalLine = -1

            ' The reference line goes one above the highest in the same Treference. The clone is
            ' already in the collection and is counted, but it only repeats the original's value.
            clonedObj._cleardown = clonedObj.LastLineNumber(clonedObj.Treference) + 1
            clonedObj._jrnalLine = clonedObj.LastLineNumber + 1
            ' ApplyEdit closes the edit level the clone inherited from the original before it is
            ' handed back.
            clonedObj.ApplyEdit()
            Return clonedObj
        End Function

        Public Function CloneReverseLineInNextPeriod() As JLine
            Dim clonedObj As JLine
            clonedObj = CloneLine()

            ' should not call SetTransDate here, because we don't want to touch any date field in clone obj
            clonedObj._period.PeriodSpan(1)

            ' Besides the PeriodSpan(1) call on the clone's own period field, the reversal flag is
            ' set and the side is flipped through D_C: "D" becomes "C" and anything else becomes
            ' "D". The amounts keep their values, so the clone offsets the original by side alone.
            clonedObj._reversal = "Y"
            clonedObj.D_C = IIf(clonedObj.D_C = "D", "C", "D")
            Return clonedObj
        End Function


        Public Sub SetConvByAccountCode()
            ' Only journal types that allow conversion take the account's currency. The code is
            ' written to the field directly, so, unlike the ConvCode setter, the amounts are not
            ' zeroed. The ConvRate setter then recomputes the base amount at the default rate, but
            ' only when that rate differs from the current one.
            If JrnalTypeInfo.Conversion Then
                Dim info As CAInfo = AccntInfo()
                If Not String.IsNullOrEmpty(info.ConvCode) Then
                    _convCode = info.ConvCode
                    ConvRate = CurrencyConverter.DefaultRate()
                    PropertyHasChanged("ConvCode")
                End If
            End If
        End Sub

        Public Function SOtherAmt() As Decimal
            ' Signed other amount: "D" gives +|x|, "C" gives -|x|, and any other side returns the
            ' stored value unchanged. Example: a stored -50 on a "D" line yields 50. The D_C
            ' getter runs its read check on each call.
            If D_C.ToUpper().Trim.Equals("D", StringComparison.OrdinalIgnoreCase) Then Return Math.Abs(_otherAmt.Float)
            If D_C.ToUpper().Trim.Equals("C", StringComparison.OrdinalIgnoreCase) Then Return -Math.Abs(_otherAmt.Float)
            Return _otherAmt.Float
        End Function

        Public Function SAmount() As Decimal
            ' The same rule applied to the base amount. The balance sums, the conversions,
            ' GetVariable and the database writes all use this signed form rather than the raw
            ' field.
            If D_C.ToUpper().Trim.Equals("D", StringComparison.OrdinalIgnoreCase) Then Return Math.Abs(_amount.Float)
            If D_C.ToUpper().Trim.Equals("C", StringComparison.OrdinalIgnoreCase) Then Return -Math.Abs(_amount.Float)
            Return _amount.Float
        End Function

        Public Function SPeriod() As SmartPeriod Implements ICurrencyConvertable.SPeriod
            ' ConvCodeValidator hands this period, and SDate's date below, to the period and daily
            ' rate lookups.
            Return _period
        End Function

        Public Function SDate() As SmartDate Implements ICurrencyConvertable.SDate
            Return _transDate
        End Function

        '=========== private method and function ==============
#Region "JLINE Private Methods and Functions"
        Private Sub calcJournalBalance(ByRef amount As Decimal, ByRef otherAmt As Decimal)
            ' Sums signed base and other amounts over every sibling except base lines and lines
            ' whose account type is "M". Lines sharing this line's number are also left out, which
            ' removes the line itself. AccntInfo is looked up once per sibling.
            Dim jBalance = Aggregate _line In CType(Parent, JLines) _
                    Where Not _line._isBaseLine AndAlso _line.AccntInfo().AccntType <> "M" AndAlso Not _line._jrnalLine = _jrnalLine _
                    Into ba = Sum(_line.SAmount()), oa = Sum(_line.SOtherAmt())

            amount = jBalance.ba
            otherAmt = jBalance.oa
        End Sub

        Private Sub calcPeriodBalance(ByVal pPeriod As SmartPeriod, ByRef amount As Decimal, ByRef otherAmt As Decimal)
            ' calculate period amount

            Dim pBalance = Aggregate _line In CType(Parent, JLines) _
                    Where Not _line._isBaseLine AndAlso _line._period.Equals(pPeriod) AndAlso _line.AccntInfo().AccntType <> "M" AndAlso Not _line._jrnalLine = _jrnalLine _
                    Into ba = Sum(_line.SAmount()), oa = Sum(_line.SOtherAmt())

            amount = pBalance.ba
            otherAmt = pBalance.oa
        End Sub

        Private Sub calcTRefBalance(ByVal Tref As String, ByRef amount As Decimal, ByRef otherAmt As Decimal)

            ' Calculate local currency amount Tref balance.
            ' This function does NOT include unposted (uncommited) lines for the specified Tref.

            Dim tBalance = Aggregate _line In CType(Parent, JLines) _
                    Where Not _line._isBaseLine AndAlso _line.Treference = Tref AndAlso _line.AccntInfo().AccntType <> "M" AndAlso Not _line._jrnalLine = _jrnalLine _
                    Into ba = Sum(_line.SAmount()), oa = Sum(_line.SOtherAmt())

            amount = tBalance.ba
            otherAmt = tBalance.oa

        End Sub

        Private Sub calcTRefBalanceIncludeUnpostedLines(ByVal Tref As String, ByRef amount As Decimal, ByRef otherAmt As Decimal)

            ' Calculate local currency amount Tref balance.

            Dim tBalance = Aggregate _line In CType(Parent, JLines) _
                    Where _line.Treference = Tref AndAlso _line.AccntInfo().AccntType <> "M" AndAlso Not _line._jrnalLine = _jrnalLine _
                    Into ba = Sum(_line.SAmount()), oa = Sum(_line.SOtherAmt())

            amount = tBalance.ba
            otherAmt = tBalance.oa

        End Sub
        Friend Function GetBaseLine(ByVal Tref As String, ByVal BaseLineNo As Integer) As JLine
            ' Returns the first other line with the given reference and reference line number, or
            ' Nothing if there is none. The plain And evaluates all three tests on every line, so
            ' each line's ReferenceLine is parsed even when its reference differs.
            For Each line As JLine In CType(Parent, JLines)
                If Not line.Equals(Me) And _
                        line.Treference = Tref And _
                        line.ReferenceLine = BaseLineNo Then
                    Return line
                End If
            Next

            Return Nothing

        End Function

        Friend Function NextLineNumber(ByVal Tref As String) As Integer

            Dim unFetchedLine = (From line In CType(Parent, JLines) Where line._treference = Tref AndAlso line._jrnalLine < 5000000 Order By line.ReferenceLine Descending Select line.ReferenceLine).Take(1)

            If unFetchedLine.Count = 0 Then Return 1

            Return CType(unFetchedLine(0), Integer) + 1

        End Function

        Friend Function NextLineNumber() As Integer
            Dim jrnalNo As Integer = 0

            For Each line As JLine In CType(Parent, JLines)
                If Not line.Equals(Me) AndAlso line._jrnalLine < 5000000 Then
                    jrnalNo = Math.Max(line._jrnalLine, jrnalNo)
                End If
            Next

            Return jrnalNo + 1
        End Function

        Private Function LastLineNumber(ByVal Tref As String) As Integer
            ' Like NextLineNumber(Tref), but returns the maximum itself, or 0 when there are none.
            ' It also writes "0" into any empty _cleardown it meets on sibling lines, a change
            ' that outlasts the call.
            Dim ReferenceLine As Integer = 0

            For Each aLine As JLine In CType(Parent, JLines)
                If aLine.Treference = Tref AndAlso aLine._jrnalLine < 5000000 Then
                    'work around old records with an empty cleardown
                    If String.IsNullOrEmpty(aLine._cleardown) Then
                        aLine._cleardown = "0"
                    End If
                    ReferenceLine = Math.Max(aLine.ReferenceLine, ReferenceLine)
                End If
            Next

            Return ReferenceLine
        End Function

        Private Function LastLineNumber() As Integer
            ' Highest number below 5000000 among lines whose number differs from this line's, or 0
            ' when there are none. CloneLine sets the clone's number to -1 beforehand so the
            ' original is counted.
            Dim unFetchedLine = (From line In CType(Parent, JLines) Where line._jrnalLine <> _jrnalLine AndAlso line._jrnalLine < 5000000 Order By line._jrnalLine Descending Select line._jrnalLine).Take(1)
            If unFetchedLine.Count = 0 Then Return 0
            Return CType(unFetchedLine(0), Integer)
        End Function

        Public Function BrokenRulesMsg() As String
            ' Empty when the line is valid, otherwise the text of the broken-rule collection.
            If IsValid Then Return String.Empty Else Return BrokenRulesCollection.ToString

        End Function
#End Region
#End Region

        '-------------------------------------------------------------
        'Validation Rules
        '------------------------------------------------------------

#Region "Lines Custom Validation Rules"

        Private Shared Function isMCAccount(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
            Dim aTarget As JLine = DirectCast(Target, JLine)
            ' Passes outright for the exact journal type "SYSTM" and for journal types that allow
            ' conversion. For every other type it fails when the account is flagged ConvCntrl,
            ' using a resource message that names the account and the journal type.
            If aTarget.JrnalType.Equals("SYSTM") Then Return True

            If aTarget.JrnalTypeInfo.Conversion Then Return True
            ' the others JournalType haven't convert help cell
            If aTarget.AccntInfo.ConvCntrl Then
                e.Description = String.Format(SatResourceProxy.ResStr("MC_ACC_NOT_MC_JD"), _
                                              aTarget.AccntInfo().Code, _
                                              aTarget._jrnalType)
                Return False
            End If
            Return True
        End Function

        Private Shared Function AssetValidator(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
            Return True
        End Function

        Private Shared Function DocNum1PrefValidator(Of T As JLine, R As Csla.Validation.RuleArgs)(Target As T, e As R) As Boolean
            ' Checks the first document-number prefix against the journal type's pattern. It
            ' passes when the type defines no DocNumPref1, when no pattern is set, or when the
            ' value matches. Otherwise the message quotes the type's sample if one exists, and the
            ' pattern if not.
            Dim typeInfo As JDInfo = Target.JrnalTypeInfo
            Dim val As String = Target.DocNumPref1
            Dim Regex As String = typeInfo.Regex1
            Dim sampleString As String = typeInfo.Sample1

            If String.IsNullOrEmpty(typeInfo.DocNumPref1) Then Return True

            If String.IsNullOrEmpty(Regex) OrElse val.MatchesRegExp(Regex) Then Return True

            If Not String.IsNullOrEmpty(sampleString) Then
                e.Description = String.Format("Bạn phải nhập giá trị giống như: {0}", sampleString)
            Else
                e.Description = String.Format("Dữ liệu phải tuân theo quy tắc {0}", Regex)
            End If

            Return False
        End Function

        Private Shared Function DocNum2PrefValidator(Of T As JLine, R As Csla.Validation.RuleArgs)(Target As T, e As R) As Boolean
            ' The same check as the first prefix, reading the second prefix, pattern and sample.
            Dim typeInfo As JDInfo = Target.JrnalTypeInfo
            Dim val As String = Target.DocNumPref2
            Dim Regex As String = typeInfo.Regex2
            Dim sampleString As String = typeInfo.Sample2

            If String.IsNullOrEmpty(typeInfo.DocNumPref2) Then Return True

            If String.IsNullOrEmpty(Regex) OrElse val.MatchesRegExp(Regex) Then Return True

            If Not String.IsNullOrEmpty(sampleString) Then
                e.Description = String.Format("Bạn phải nhập giá trị giống như: {0}", sampleString)
            Else
                e.Description = String.Format("Dữ liệu phải tuân theo quy tắc {0}", Regex)
            End If

            Return False
        End Function

        Private Shared Function DocNum3PrefValidator(Of T As JLine, R As Csla.Validation.RuleArgs)(Target As T, e As R) As Boolean
            ' The same check again, for the third prefix, pattern and sample.
            Dim typeInfo As JDInfo = Target.JrnalTypeInfo
            Dim val As String = Target.DocNumPref3
            Dim Regex As String = typeInfo.Regex3
            Dim sampleString As String = typeInfo.Sample3

            If String.IsNullOrEmpty(typeInfo.DocNumPref3) Then Return True

            If String.IsNullOrEmpty(Regex) OrElse val.MatchesRegExp(Regex) Then Return True

            If Not String.IsNullOrEmpty(sampleString) Then
                e.Description = String.Format("Bạn phải nhập giá trị giống như: {0}", sampleString)
            Else
                e.Description = String.Format("Dữ liệu phải tuân theo quy tắc {0}", Regex)
            End If

            Return False
        End Function

        Private Shared Function TValidator(Of T As JLine, R As AnalRuleArg)(Target As T, e As R) As Boolean

            ' The rule argument carries both the property name and its category, e.g. "AnalT3" and
            ' "T3". The category is upper-cased before any lookup.
            Dim AnalCategory = e.AnalysisCategory.ToUpper
            ' Fields that neither the account nor the journal type requires are accepted without
            ' further checks.
            If Not Target.NeedT(AnalCategory) Then Return True

            ' Reads the field late-bound by the property name in the rule argument, so one
            ' function serves all ten analysis fields.
            Dim targetValue As String = CallByName(Target, e.PropertyName, CallType.Get)
            Dim dinfo = Target.JrnalTypeInfo
            Dim tcinfo As NDInfo = Nothing ' user-define category (t10-Ty and more)

            ' For petty cash journals, a category definition under the C name is tried first;
            ' every "T" is replaced, so "T3" becomes "C3". When found, its input pattern decides
            ' first, then its NonValidated flag, then a live-code check against its own category.
            ' The message from that check is copied back.
            If dinfo.PettyCashJournal AndAlso NDInfoList.ContainsCode(AnalCategory.Replace("T", "C"), tcinfo) Then
                If Not String.IsNullOrEmpty(tcinfo.InputRule) AndAlso Not targetValue.MatchesRegExp(tcinfo.InputRule) Then
                    e.Description = String.Format("Bạn phải nhập giá trị giống như: {0}", tcinfo.Sample)
                    Return False
                End If

                If tcinfo.NonValidated Then
                    Return True
                End If

                Dim tarule As New AnalRuleArg(e.PropertyName, tcinfo.Category)
                Dim ok As Boolean = NCInfoList.ContainsLiveCode(Target, tarule)
                e.Description = tarule.Description

                Return ok
            End If

            '  use for any other ndinfo
            '  data input validation at JrnaltypeInfo, other rule validation user definition rule at LDGCategory
            If Not NDInfoList.ContainsCode(AnalCategory, tcinfo) Then
                ' A category with no definition accepts any value.
                Return True
            End If

            ' A value that fails the definition's input pattern is rejected with the definition's
            ' sample text.
            If Not String.IsNullOrEmpty(tcinfo.InputRule) AndAlso Not targetValue.MatchesRegExp(tcinfo.InputRule) Then
                e.Description = String.Format("Bạn phải nhập giá trị giống như: {0}", tcinfo.Sample)
                Return False
            End If

            '  use for petty cash journal validation
            If dinfo.PettyCashJournal AndAlso AnalCategory = "T1" Then
                ' Petty cash journals check T1 against NAInfoList instead of the ordinary code
                ' list. This point is reached only when no C-named definition was found above.
                Return NAInfoList.ContainsCode(Target, e)
            End If

            If tcinfo.NonValidated Then Return True

            ' Last step: the value must be a live code in the category's list, unless the
            ' definition is marked NonValidated.
            Return NCInfoList.ContainsLiveCode(Target, e)

        End Function

        Public Shared Function ConvCodeValidator(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
            Dim aTarget As JLine = DirectCast(Target, JLine)
            ' With no currency code, SYSTM lines pass, lines whose account is flagged ConvCntrl
            ' fail with a message naming the account, and every other line passes.
            If String.IsNullOrEmpty(aTarget.ConvCode) Then
                If aTarget.JrnalType.Equals("SYSTM") Then Return True
                If aTarget.AccntInfo.ConvCntrl Then
                    e.Description = String.Format(SatResourceProxy.ResStr("You must enter conversion code against account {0}"), aTarget._accntCode)
                    Return False
                End If
                Return True
            End If

            Dim convInfo As CNInfo = CNInfo.EmptyCNInfo(aTarget._convCode)

            ' An unknown code is handed to CNInfoList.ContainsCode(Target, e), which supplies both
            ' the outcome and the message. A known code goes on to the rate check, with convInfo
            ' as returned by the lookup.
            If Not CNInfoList.ContainsCode(aTarget._convCode.Trim(), convInfo) Then Return CNInfoList.ContainsCode(Target, e)

            Try
                ' Building a converter proves that a rate exists. Daily codes look up the
                ' transaction date and other codes the period, both for this account. Any
                ' exception's message becomes the rule's description.
                If convInfo.UseDaily Then
                    DCInfoList.GetConverter(aTarget._convCode, aTarget.SDate, aTarget.AccntCode)
                Else
                    CVInfoList.GetConverter(aTarget._convCode, aTarget.SPeriod, aTarget.AccntCode)
                End If

                Return True

            Catch ex As Exception
                e.Description = ex.Message
                Return False
            End Try
        End Function

        Public Shared Function RateValidator(ByVal Target As Object, ByVal e As RuleArgs) As Boolean

            ' Journal types without conversion skip the tolerance test.
            If Not DirectCast(Target, JLine).JrnalTypeInfo.Conversion Then Return True

            Dim aTarget As JLine = DirectCast(Target, JLine)
            Dim rowRate As Decimal = aTarget.CurrencyConverter.DefaultRate()
            Dim tolerance As Decimal = LDInfo.GetLDInfo.ConvTolerance

            ' A tolerance of zero or less turns the test off. An entered rate of zero or a default
            ' rate of zero is also accepted, so the division below never divides by zero.
            If tolerance <= 0 Then Return True

            If aTarget._convRate = 0 Then Return True

            If rowRate = 0 Then Return True

            ' Deviation as a percentage of the default rate. Example: a default of 25000, an
            ' entered 25500 and a tolerance of 5 give 500 * 100 / 25000 = 2, which passes. An
            ' entered 27000 gives 8 and fails.
            If (Math.Abs(aTarget._convRate - rowRate) * 100) / rowRate <= tolerance Then Return True

            e.Description = String.Format(SatResourceProxy.ResStr("RATE_OVER_TOLERANCE"), tolerance)

            Return False

        End Function

        Public Shared Function JournalSourceValidator(ByVal Target As Object, ByVal e As RuleArgs) As Boolean

            Dim Line As JLine = DirectCast(Target, JLine)
            If Line._jrnalType.Equals("SYSTM") Then
                ' SYSTM journals need a permission whose key is a type name followed by
                ' ".AmendSystemJournal".
                If Permission.isPermited(String.Format("{0}.{1}", GetType(J).ToString, "AmendSystemJournal")) Then Return True

                e.Description = SatResourceProxy.ResStr("You don't have permission to edit a SYSTM journal. Check OP - Operator Permission")

                Return False
            End If

            ' Lines created by the current user, or with no recorded source, pass. Lines from
            ' another user need the AmendJournalOfOtherUser permission.
            If Line.JrnalSrce.Equals(Context.velvatixContext.CurrentUserCode()) OrElse String.IsNullOrEmpty(Line.JrnalSrce) Then Return True

            If Permission.isPermited(String.Format("{0}.{1}", GetType(J).ToString, "AmendJournalOfOtherUser")) Then Return True

            e.Description = SatResourceProxy.ResStr("You don't have permission to edit a journal. Created by other user. Check OP - Operator Permission")

            Return False
        End Function

#End Region

#Region "Shared Validation Rules - add and remove only"

        Private Sub AddSharedCustomRules()
            'Rules for [fields] are....

            ValidationRules.AddRule(AddressOf LDInfo.ContainsValidPeriod, "Period")
            ValidationRules.AddRule(AddressOf LDInfo.ContainsValidDate, "TransDate")

            ' The account must be a live code and must pass isMCAccount's currency test for the
            ' journal type.
            ValidationRules.AddRule(AddressOf CAInfoList.ContainsLiveCode, "AccntCode")
            ValidationRules.AddRule(AddressOf isMCAccount, "AccntCode")

            ValidationRules.AddRule(AddressOf AssetValidator, "AssetCode")

            ' The currency code must resolve to a usable rate, and the rate must stay within the
            ' ledger tolerance of the default.
            ValidationRules.AddRule(AddressOf ConvCodeValidator, "ConvCode")
            ValidationRules.AddRule(AddressOf RateValidator, "ConvRate")
            ValidationRules.AddRule(AddressOf RateValidator, "ConvRate")

            ' The three document-number prefix checks run at low priority.
            ValidationRules.AddRule(Of JLine, RuleArgs)(AddressOf DocNum1PrefValidator, _
                New RuleArgs("DocNumPref1"), RulePriority.Low)
            ValidationRules.AddRule(Of JLine, RuleArgs)(AddressOf DocNum2PrefValidator, _
                New RuleArgs("DocNumPref2"), RulePriority.Low)
            ValidationRules.AddRule(Of JLine, RuleArgs)(AddressOf DocNum3PrefValidator, _
                New RuleArgs("DocNumPref3"), RulePriority.Low)

            ' One TValidator registration per analysis field, each naming its property and
            ' category.
            ValidationRules.AddRule(Of JLine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT0", "T0"))
            ValidationRules.AddRule(Of JLine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT1", "T1"))
            ValidationRules.AddRule(Of JLine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT2", "T2"))
            ValidationRules.AddRule(Of JLine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT3", "T3"))
            ValidationRules.AddRule(Of JLine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT4", "T4"))
            ValidationRules.AddRule(Of JLine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT5", "T5"))
            ValidationRules.AddRule(Of JLine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT6", "T6"))
            ValidationRules.AddRule(Of JLine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT7", "T7"))
            ValidationRules.AddRule(Of JLine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT8", "T8"))
            ValidationRules.AddRule(Of JLine, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT9", "T9"))

            ' These dependencies re-run rules on related fields. A change to Amount re-checks
            ' ConvRate's tolerance, and a change to AccntCode re-checks ConvCode and all ten
            ' analysis fields, because ConvCntrl and NeedT come from the account.
            ValidationRules.AddDependantProperty("Amount", "ConvRate")
            ValidationRules.AddDependantProperty("AccntCode", "ConvCode")

            'validate relative category list code by AccntChanged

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

        End Sub

        Private Sub AddSharedCommonRules()
            ' The required-field rules carry Critical1 priority; JrnalType must also be a live
            ' journal type.
            ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "JrnalType", RulePriority.Critical1)
            ValidationRules.AddRule(AddressOf JDInfoList.ContainsLiveCode, "JrnalType")
            ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "AccntCode", RulePriority.Critical1)
            ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "D_C", RulePriority.Critical1)
            ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "TransDate", RulePriority.Critical1)
            ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Period", RulePriority.Critical1)

            ' D_C must be a single character from the class [D,C]. AssetInd must be one character
            ' from [I,D,V] or consist only of whitespace, including being empty.
            ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
                    New CommonRules.RegExRuleArgs("D_C", "^[D,C]$"), RulePriority.Critical1)
            ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
                    New CommonRules.RegExRuleArgs("AssetInd", "^[I,D,V]$|^[\s]*$"), RulePriority.Critical1)

            'Add new rules in treference = blank. user such not to input a blank reference?
            ' because treference will default by unique value if it would be blank.
            ' offset check is not a normal journal case
            ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Treference", RulePriority.Critical1)

        End Sub

        Protected Overrides Sub AddBusinessRules()
            'Add shared rules that common for Lines and LinesCollection
            AddSharedCommonRules()
            ' Common rules are added before the custom ones, and the base class's rules come last.
            AddSharedCustomRules()
            MyBase.AddBusinessRules()

        End Sub

#End Region

#Region "Lines Factory Methods and Shared Methods - add here"

        '--------------------------------------
        'Friend Factory Methods and Shared Methods for Lines
        '--------------------------------------

        Friend Shared Function NewJLine(ByVal JrnalType As String) As JLine
            'Private user can not get new object of Line
            Return New JLine(JrnalType)
        End Function

        Friend Shared Function GetJLine(ByVal XMLrd As XElement) As JLine
            ' Builds a line from an XML row. The line stays new, so the journal inserts it when
            ' saved.
            Return New JLine(XMLrd)
        End Function

        Friend Shared Function GetJLine(ByVal dr As SafeDataReader) As JLine
            ' Builds a line from a database row. Fetch marks it old, so later saves go through
            ' Update.
            Return New JLine(dr)
        End Function

        ''' <summary>
        ''' A new line of the journal type, entered now by the current user, on the debit side
        ''' until an amount says otherwise.
        ''' </summary>
        Private Sub New(ByVal JrnalType As String)
            MarkAsChild()
            _jrnalType = JrnalType
            ' New lines start on the debit side.
            _dc = "D"
            _jrnalSrce = Context.velvatixContext.CurrentUserCode()
            _entryDate.Text = Today.ToSunDate()
            _entryPrd = SmartPeriod.CurrentPeriod()
        End Sub

        Private Sub New(ByVal xele As XElement)
            MarkAsChild()
            Fetch(xele)
        End Sub

        Private Sub New(ByVal dr As SafeDataReader)
            MarkAsChild()
            Fetch(dr)
        End Sub

        ''' <summary>
        ''' The due date: the transaction date plus the account's payment terms, in days.
        ''' </summary>
        Friend Sub CalculateDueDate()
            ' Nothing is computed until both a transaction date and an account are present. Once
            ' they are, any due date typed by hand is replaced.
            If _transDate.IsEmpty OrElse String.IsNullOrEmpty(_accntCode) Then Exit Sub
            _dueDate = New SmartDate(DueDateByTerms(_transDate.Date, AccntInfo()))
        End Sub

        Friend Shared Function DueDateByTerms(ByVal transDate As Date, ByVal account As CAInfo) As Date
            Dim days As Integer
            ' Payment terms that do not parse as an integer leave days at 0, so the due date
            ' equals the transaction date. Example: terms "30" add thirty days, while "net 30"
            ' adds none.
            Integer.TryParse(account.PaymntTrm, days)
            Return transDate.AddDays(days)
        End Function

#End Region

#Region " Data Access - add here"

        '----------------------------------------------------
        'Common Data Access 
        '----------------------------------------------------

        Private Sub Fetch(ByVal xele As XElement)
            ' Attributes absent from the XML come in as empty text, and amounts and the rate as "0".
            Dim dcwant As String
            Try
                ' Each field comes from the attribute of the same name that ToXMLRow writes,
                ' trimmed, with a missing attribute becoming empty text. The extension fields
                ' below use underscore-prefixed names such as _extDate0.
                _jrnalType = StrUtilities.Nz(xele.@JrnalType, String.Empty).Trim()
                _treference = StrUtilities.Nz(xele.@Treference, String.Empty).TrimEnd
                _period.Text = StrUtilities.Nz(xele.@Period, String.Empty).Trim()
                _transDate.Text = StrUtilities.Nz(xele.@TransDate, String.Empty).Trim()
                _descriptn = StrUtilities.Nz(xele.@Descriptn, String.Empty).TrimEnd()
                _accntCode = StrUtilities.Nz(xele.@AccntCode, String.Empty).Trim()
                _dueDate.Text = StrUtilities.Nz(xele.@DueDate, String.Empty).Trim()
                _assetCode = StrUtilities.Nz(xele.@AssetCode, String.Empty).Trim()
                _assetInd = StrUtilities.Nz(xele.@AssetInd, String.Empty).Trim()
                _assetSub = StrUtilities.Nz(xele.@AssetSub, String.Empty).Trim()
                _convCode = StrUtilities.Nz(xele.@ConvCode, String.Empty).Trim()
                ' The rate arrives as text and is converted implicitly to Decimal.
                _convRate = StrUtilities.Nz(xele.@ConvRate, "0").Trim()
                ' The requested side is held back until both amounts have been loaded.
                dcwant = StrUtilities.Nz(xele.@D_C, String.Empty).Trim()

                _otherAmt.Text = StrUtilities.Nz(xele.@OtherAmt, "0").Trim()
                _amount.Text = StrUtilities.Nz(xele.@Amount, "0").Trim()
                ' Normalize_DC first derives the side from the amounts' signs. If the XML asked
                ' for a different side, ReverseMe flips both signs to match. Example: OtherAmt
                ' "100" with D_C "C" normalises to "D", differs from the request and ends as a
                ' -100 credit. A request of "R" never equals D or C, so it always reverses the
                ' amounts.
                Normalize_DC()
                If Not String.IsNullOrEmpty(dcwant) AndAlso dcwant.MatchesRegExp("[D,C,R,d,c,r]") Then
                    If Not dcwant.Equals(_dc, StringComparison.OrdinalIgnoreCase) Then ReverseMe()
                End If

                ' The source, entry date and entry period always describe the import itself; the
                ' XML cannot supply them.
                _jrnalSrce = Context.velvatixContext.CurrentUserCode()
                _entryDate.Text = Today.ToSunDate()
                _entryPrd = SmartPeriod.CurrentPeriod()

                'Analtyics
                _analT0 = StrUtilities.Nz(xele.@AnalT0, String.Empty).Trim()
                _analT1 = StrUtilities.Nz(xele.@AnalT1, String.Empty).Trim()
                _analT2 = StrUtilities.Nz(xele.@AnalT2, String.Empty).Trim()
                _analT3 = StrUtilities.Nz(xele.@AnalT3, String.Empty).Trim()
                _analT4 = StrUtilities.Nz(xele.@AnalT4, String.Empty).Trim()
                _analT5 = StrUtilities.Nz(xele.@AnalT5, String.Empty).Trim()
                _analT6 = StrUtilities.Nz(xele.@AnalT6, String.Empty).Trim()
                _analT7 = StrUtilities.Nz(xele.@AnalT7, String.Empty).Trim()
                _analT8 = StrUtilities.Nz(xele.@AnalT8, String.Empty).Trim()
                _analT9 = StrUtilities.Nz(xele.@AnalT9, String.Empty).Trim()

                _extDate0.Text = StrUtilities.Nz(xele.@_extDate0, String.Empty).Trim()
                _extDate1.Text = StrUtilities.Nz(xele.@_extDate1, String.Empty).Trim()
                _extDate2.Text = StrUtilities.Nz(xele.@_extDate2, String.Empty).Trim()
                _extDate3.Text = StrUtilities.Nz(xele.@_extDate3, String.Empty).Trim()
                _extDate4.Text = StrUtilities.Nz(xele.@_extDate4, String.Empty).Trim()

                _docNumPref1 = StrUtilities.Nz(xele.@_docNumPref1, String.Empty).Trim()
                _docNumber1.Text = StrUtilities.Nz(xele.@_docNumber1, String.Empty).Trim()
                _docNumPref2 = StrUtilities.Nz(xele.@_docNumPref2, String.Empty).Trim()
                _docNumber2.Text = StrUtilities.Nz(xele.@_docNumber2, String.Empty).Trim()
                _docNumPref3 = StrUtilities.Nz(xele.@_docNumPref3, String.Empty).Trim()
                _docNumber3.Text = StrUtilities.Nz(xele.@_docNumber3, String.Empty).Trim()
                _docNumPref4 = StrUtilities.Nz(xele.@_docNumPref4, String.Empty).Trim()
                _docNumber4.Text = StrUtilities.Nz(xele.@_docNumber4, String.Empty).Trim()

                _extDesc0 = StrUtilities.Nz(xele.@_extDesc0, String.Empty).Trim()
                _extDesc1 = StrUtilities.Nz(xele.@_extDesc1, String.Empty).Trim()
                _extDesc2 = StrUtilities.Nz(xele.@_extDesc2, String.Empty).Trim()
                _extDesc3 = StrUtilities.Nz(xele.@_extDesc3, String.Empty).Trim()
                _extDesc4 = StrUtilities.Nz(xele.@_extDesc4, String.Empty).Trim()

                _memoAmt.Text = StrUtilities.Nz(xele.@_memoAmt, 0).Trim()

            Catch ex As Exception
                Throw
            End Try
            'Mark old, allow to check Rule
            ValidationRules.CheckRules()
        End Sub

        Private Sub Fetch(ByVal dr As SafeDataReader)
            'Value properties
            FetchObject(dr)
            ' Both column sets must be in the same row: FetchObject reads the ledger columns and
            ' FetchObject_Ext the extension columns. The line is then marked old before the rules
            ' run, so later edits save through Update.
            FetchObject_Ext(dr)
            'Mark old, allow to check Rule
            MarkOld()
            ValidationRules.CheckRules()
        End Sub

        Private Sub FetchObject(ByVal dr As SafeDataReader)
            _accntCode = dr.GetString("ACCNT_CODE").Trim
            _period.Text = dr.GetInt32("PERIOD")
            _transDate.Text = dr.GetInt32("TRANS_DATE")
            _jrnalLine = dr.GetInt32("JRNAL_LINE")
            ' Amount descript by Dc
            _amount.Float = dr.GetDecimal("AMOUNT")
            ' The amounts as read are also kept in _oldAmount and _oldOtherAmt. The side comes
            ' from D_C, so SAmount ignores the stored sign whenever D_C is D or C.
            _oldAmount = dr.GetDecimal("AMOUNT")
            _dc = dr.GetString("D_C").Trim()

            ' common field for added LDG
            _allocation = dr.GetString("ALLOCATION").Trim
            _jrnalType = dr.GetString("JRNAL_TYPE").Trim()
            _jrnalSrce = dr.GetString("JRNAL_SRCE").Trim()
            _treference = dr.GetString("TREFERENCE").TrimEnd
            _descriptn = dr.GetString("DESCRIPTN").TrimEnd

            _entryDate.Text = dr.GetInt32("ENTRY_DATE")
            _entryPrd.Text = dr.GetInt32("ENTRY_PRD")
            _dueDate.Text = dr.GetInt32("DUE_DATE")
            _allocRef = dr.GetInt32("ALLOC_REF")

            _allocDate.Text = dr.GetInt32("ALLOC_DATE")
            _allocPeriod.Text = dr.GetInt32("ALLOC_PERIOD")

            _assetInd = dr.GetString("ASSET_IND").Trim()
            _assetCode = dr.GetString("ASSET_CODE").Trim()
            _assetSub = dr.GetString("ASSET_SUB").Trim()
            _convRate = dr.GetDecimal("CONV_RATE")
            _otherAmt.Float = dr.GetDecimal("OTHER_AMT")
            _oldOtherAmt = dr.GetDecimal("OTHER_AMT")
            _otherDp = dr.GetString("OTHER_DP").Trim()

            ' The cleardown is kept exactly as read, possibly empty; LastLineNumber(Tref) turns
            ' empty values into "0" when it scans.
            _cleardown = dr.GetString("CLEARDOWN").Trim()

            _reversal = dr.GetString("REVERSAL").Trim()
            _lossGain = dr.GetString("LOSS_GAIN").Trim()
            _roughFlag = dr.GetString("ROUGH_FLAG").Trim()
            _inUseFlag = dr.GetString("IN_USE_FLAG").Trim

            _analT0 = dr.GetString("ANAL_T0").Trim()
            _analT1 = dr.GetString("ANAL_T1").Trim()
            _analT2 = dr.GetString("ANAL_T2").Trim()
            _analT3 = dr.GetString("ANAL_T3").Trim()
            _analT4 = dr.GetString("ANAL_T4").Trim()
            _analT5 = dr.GetString("ANAL_T5").Trim()
            _analT6 = dr.GetString("ANAL_T6").Trim()
            _analT7 = dr.GetString("ANAL_T7").Trim()
            _analT8 = dr.GetString("ANAL_T8").Trim()
            _analT9 = dr.GetString("ANAL_T9").Trim()

            _postingDate.Text = dr.GetInt32("POSTING_DATE")
            _allocInProgress = dr.GetString("ALLOC_IN_PROGRESS").Trim()
            _holdRef = dr.GetInt32("HOLD_REF")
            _holdOpId = dr.GetString("HOLD_OP_ID").Trim
            _convCode = dr.GetString("CONV_CODE").Trim


        End Sub

        Private Sub FetchObject_Ext(ByVal dr As SafeDataReader)
            _reportRate = dr.GetDecimal("REPORT_RATE")
            _reportOperator = dr.GetString("REPORT_OPERATOR").TrimEnd
            _reportAmt.Text = dr.GetDecimal("REPORT_AMT")
            _memoAmt.Text = dr.GetDecimal("MEMO_AMT")
            _cv4Amt.Text = dr.GetDecimal("CV4_AMT")
            _cv4ConvRate = dr.GetDecimal("CV4_CONV_RATE")
            _cv4Operator = dr.GetString("CV4_OPERATOR").TrimEnd
            _cv4Dp = dr.GetString("CV4_DP").TrimEnd
            _cv5ConvCode = dr.GetString("CV5_CONV_CODE").TrimEnd
            _cv5Amt.Text = dr.GetDecimal("CV5_AMT")
            _cv5ConvRate = dr.GetDecimal("CV5_CONV_RATE")
            _cv5Operator = dr.GetString("CV5_OPERATOR").TrimEnd
            _cv5Dp = dr.GetString("CV5_DP").TrimEnd
            _splitOrigLine = dr.GetInt32("SPLIT_ORIG_LINE")
            _vchrNum = dr.GetString("VCHR_NUM").TrimEnd
            _allocId = dr.GetString("ALLOC_ID").TrimEnd
            _doc1Datetime.Date = dr.GetSmartDate("DOC_1_DATETIME").Date
            _doc2Datetime.Date = dr.GetSmartDate("DOC_2_DATETIME").Date
            _doc3Datetime.Date = dr.GetSmartDate("DOC_3_DATETIME").Date
            _doc4Datetime.Date = dr.GetSmartDate("DOC_4_DATETIME").Date
            _docNumPref1 = dr.GetString("DOC_NUM_PREF_1").TrimEnd
            _docNumber1.Int = dr.GetInt32("DOC_NUMBER_1")
            _docNumPref2 = dr.GetString("DOC_NUM_PREF_2").TrimEnd
            _docNumber2.Int = dr.GetInt32("DOC_NUMBER_2")
            _docNumPref3 = dr.GetString("DOC_NUM_PREF_3").TrimEnd
            _docNumber3.Int = dr.GetInt32("DOC_NUMBER_3")
            _docNumPref4 = dr.GetString("DOC_NUM_PREF_4").TrimEnd
            _docNumber4.Int = dr.GetInt32("DOC_NUMBER_4")
            _extDesc0 = dr.GetString("EXT_DESC0").TrimEnd
            _extDesc1 = dr.GetString("EXT_DESC1").TrimEnd
            _extDesc2 = dr.GetString("EXT_DESC2").TrimEnd
            _extDesc3 = dr.GetString("EXT_DESC3").TrimEnd
            _extDesc4 = dr.GetString("EXT_DESC4").TrimEnd
            _extDate0.Text = dr.GetInt32("EXT_DATE0")
            _extDate1.Text = dr.GetInt32("EXT_DATE1")
            _extDate2.Text = dr.GetInt32("EXT_DATE2")
            _extDate3.Text = dr.GetInt32("EXT_DATE3")
            _extDate4.Text = dr.GetInt32("EXT_DATE4")
            ' The last-change time is set to the current time rather than read from the row.
            _lastChangeDatetime.Date = Now
            _originatedDatetime.Date = dr.GetSmartDate("ORIGINATED_DATETIME").Date


        End Sub

#Region "Data Access Insert/Update/Delete"

        Friend Sub Insert(ByVal cn As SqlConnection, ByVal journal As J)
            ' Clean lines are skipped, and base lines are marked clean without being written.
            ' Otherwise the row pair is inserted before the account value is adjusted, and then
            ' the line is marked old.
            If Not IsDirty Then Exit Sub
            'not insert the base line
            If _isBaseLine Then
                MarkClean()
                Exit Sub
            End If
            ExecuteInsert(cn, journal)
            UpdateAccountValue(cn, journal)
            MarkOld()

        End Sub

        Private Sub ExecuteInsert(ByVal cn As SqlConnection, ByVal journal As J)
            Using cm As SqlCommand = cn.CreateCommand

                cm.CommandType = CommandType.StoredProcedure

                ' The procedure name embeds the current user code, so each user writes through a
                ' per-user temporary-ledger insert procedure.
                cm.CommandText = $"velvatix_TEMPLDG{Context.velvatixContext.CurrentUserCode}_Insert"
                cm.CommandTimeout = Context.velvatixContext.CommandTimeout
                AddInsertParameters(cm, journal)
                cm.ExecuteNonQuery()

            End Using

            ' update Extend JRNAL Object if added only
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                ' The extension row follows the main row on the same connection. This command sets
                ' no timeout, so it keeps the default.
                cm.CommandText = $"velvatix_TEMPLDG{Context.velvatixContext.CurrentUserCode}_EXT_Insert"
                AddInsertExtParameters(cm, journal)
                cm.ExecuteNonQuery()
            End Using

        End Sub

        Private Sub AddInsertParameters(ByVal cm As SqlCommand, ByVal journal As J)
            cm.Parameters.AddWithValue("@ACCNT_CODE", _accntCode.Trim())
            cm.Parameters.AddWithValue("@PERIOD", _period.DBValue)
            cm.Parameters.AddWithValue("@TRANS_DATE", _transDate.DBValue)
            cm.Parameters.AddWithValue("@JRNAL_NO", journal.JrnalNo)
            ' JRNAL_LINE is sent as the seven-digit padded string from JrnalLine.
            cm.Parameters.AddWithValue("@JRNAL_LINE", JrnalLine)
            ' Amounts are stored negated: a 100 debit has SAmount 100 and is written as -100, and
            ' a 100 credit is written as +100.
            cm.Parameters.AddWithValue("@AMOUNT", -1 * SAmount())
            cm.Parameters.AddWithValue("@D_C", _dc)
            cm.Parameters.AddWithValue("@ALLOCATION", _allocation)
            cm.Parameters.AddWithValue("@JRNAL_TYPE", _jrnalType)
            cm.Parameters.AddWithValue("@JRNAL_SRCE", _jrnalSrce)
            cm.Parameters.AddWithValue("@TREFERENCE", _treference)
            cm.Parameters.AddWithValue("@DESCRIPTN", _descriptn)


            ' Entry date, entry period and, further down, posting date are today's values at write
            ' time, not the line's fields.
            cm.Parameters.AddWithValue("@ENTRY_DATE", New SmartDate(Today()).DBValue)
            cm.Parameters.AddWithValue("@ENTRY_PRD", SmartPeriod.CurrentPeriod().DBValue)

            cm.Parameters.AddWithValue("@DUE_DATE", _dueDate.DBValue)
            cm.Parameters.AddWithValue("@ALLOC_REF", _allocRef)
            cm.Parameters.AddWithValue("@ALLOC_DATE", _allocDate.DBValue)
            cm.Parameters.AddWithValue("@ALLOC_PERIOD", _allocPeriod.toSunPeriod)
            cm.Parameters.AddWithValue("@ASSET_IND", _assetInd)
            cm.Parameters.AddWithValue("@ASSET_CODE", _assetCode)
            cm.Parameters.AddWithValue("@ASSET_SUB", _assetSub)
            cm.Parameters.AddWithValue("@CONV_CODE", _convCode)
            cm.Parameters.AddWithValue("@CONV_RATE", _convRate)

            cm.Parameters.AddWithValue("@OTHER_AMT", -1 * SOtherAmt())
            cm.Parameters.AddWithValue("@OTHER_DP", _otherDp)

            ' CLEARDOWN is sent as the five-digit padded reference line.
            cm.Parameters.AddWithValue("@CLEARDOWN", Cleardown)

            cm.Parameters.AddWithValue("@REVERSAL", _reversal)
            cm.Parameters.AddWithValue("@LOSS_GAIN", _lossGain)
            ' The rough flag is rewritten from the journal status on every write: "Y" for a rough
            ' posting and empty otherwise. The field itself keeps the new value.
            If journal._status = JStatus.toPostRough Then
                _roughFlag = "Y"
            Else
                _roughFlag = String.Empty
            End If
            cm.Parameters.AddWithValue("@ROUGH_FLAG", _roughFlag)
            cm.Parameters.AddWithValue("@IN_USE_FLAG", _inUseFlag)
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
            cm.Parameters.AddWithValue("@POSTING_DATE", New SmartDate(Today()).DBValue)
            cm.Parameters.AddWithValue("@ALLOC_IN_PROGRESS", _allocInProgress)
            cm.Parameters.AddWithValue("@HOLD_REF", _holdRef)
            cm.Parameters.AddWithValue("@HOLD_OP_ID", _holdOpId)

        End Sub

        Private Sub AddInsertExtParameters(ByVal cm As SqlCommand, ByVal journal As J)
            cm.Parameters.AddWithValue("@ACCNT_CODE", _accntCode.Trim())
            ' The extension row sends the period through its period conversion method and sends
            ' the raw line number. The main row uses DBValue and the padded string.
            cm.Parameters.AddWithValue("@PERIOD", _period.toSunPeriod)
            cm.Parameters.AddWithValue("@TRANS_DATE", _transDate.DBValue)
            cm.Parameters.AddWithValue("@JRNAL_NO", journal.JrnalNo)
            cm.Parameters.AddWithValue("@JRNAL_LINE", _jrnalLine)
            cm.Parameters.AddWithValue("@REPORT_RATE", _reportRate)
            cm.Parameters.AddWithValue("@REPORT_OPERATOR", _reportOperator.Trim())
            ' Extension amounts follow the same negation as the main amounts, each signed from D_C
            ' first.
            cm.Parameters.AddWithValue("@REPORT_AMT", -1 * SReportAmt)
            cm.Parameters.AddWithValue("@MEMO_AMT", -1 * SMemoAmt)
            cm.Parameters.AddWithValue("@CV4_AMT", -1 * SCv4Amt)
            cm.Parameters.AddWithValue("@CV4_CONV_RATE", _cv4ConvRate)
            cm.Parameters.AddWithValue("@CV4_OPERATOR", _cv4Operator.Trim())
            cm.Parameters.AddWithValue("@CV4_DP", _cv4Dp.Trim())
            cm.Parameters.AddWithValue("@CV5_CONV_CODE", _cv5ConvCode.Trim())
            cm.Parameters.AddWithValue("@CV5_AMT", -1 * SCv5Amt)
            cm.Parameters.AddWithValue("@CV5_CONV_RATE", _cv5ConvRate)
            cm.Parameters.AddWithValue("@CV5_OPERATOR", _cv5Operator.Trim())
            cm.Parameters.AddWithValue("@CV5_DP", _cv5Dp.Trim())
            cm.Parameters.AddWithValue("@SPLIT_ORIG_LINE", _splitOrigLine)
            cm.Parameters.AddWithValue("@VCHR_NUM", _vchrNum.Trim())
            cm.Parameters.AddWithValue("@ALLOC_ID", _allocId.Trim())
            cm.Parameters.AddWithValue("@DOC_1_DATETIME", _doc1Datetime.DBValueTime)
            cm.Parameters.AddWithValue("@DOC_2_DATETIME", _doc2Datetime.DBValueTime)
            cm.Parameters.AddWithValue("@DOC_3_DATETIME", _doc3Datetime.DBValueTime)
            cm.Parameters.AddWithValue("@DOC_4_DATETIME", _doc4Datetime.DBValueTime)
            cm.Parameters.AddWithValue("@DOC_NUM_PREF_1", _docNumPref1.Trim())
            cm.Parameters.AddWithValue("@DOC_NUMBER_1", _docNumber1.Int)
            cm.Parameters.AddWithValue("@DOC_NUM_PREF_2", _docNumPref2.Trim())
            cm.Parameters.AddWithValue("@DOC_NUMBER_2", _docNumber2.Int)
            cm.Parameters.AddWithValue("@DOC_NUM_PREF_3", _docNumPref3.Trim())
            cm.Parameters.AddWithValue("@DOC_NUMBER_3", _docNumber3.Int)
            cm.Parameters.AddWithValue("@DOC_NUM_PREF_4", _analT0.Trim())
            cm.Parameters.AddWithValue("@DOC_NUMBER_4", _docNumber4.Int)
            cm.Parameters.AddWithValue("@EXT_DESC0", _extDesc0.Trim())
            cm.Parameters.AddWithValue("@EXT_DESC1", _extDesc1.Trim())
            cm.Parameters.AddWithValue("@EXT_DESC2", _extDesc2.Trim())
            cm.Parameters.AddWithValue("@EXT_DESC3", _extDesc3.Trim())
            cm.Parameters.AddWithValue("@EXT_DESC4", _extDesc4.Trim())
            cm.Parameters.AddWithValue("@EXT_DATE0", _extDate0.DBValue)
            cm.Parameters.AddWithValue("@EXT_DATE1", _extDate1.DBValue)
            cm.Parameters.AddWithValue("@EXT_DATE2", _extDate2.DBValue)
            cm.Parameters.AddWithValue("@EXT_DATE3", _extDate3.DBValue)
            cm.Parameters.AddWithValue("@EXT_DATE4", _extDate4.DBValue)
            cm.Parameters.AddWithValue("@LAST_CHANGE_DATETIME", Now)
            cm.Parameters.AddWithValue("@ORIGINATED_DATETIME", _originatedDatetime.DBValue)
        End Sub

        Friend Sub Update(ByVal cn As SqlConnection, ByVal journal As J)
            ' Base lines are cleaned and skipped. For a rough posting only dirty lines are
            ' written; for any other status every line is written again, clean or not.
            If _isBaseLine Then
                MarkClean()
                Exit Sub
            End If

            If journal._status = JStatus.toPostRough Then
                If Not IsDirty Then Exit Sub
            End If
            ' Unlike Insert, the account value is adjusted before the rows are written.
            UpdateAccountValue(cn, journal)
            ExecuteUpdate(cn, journal)
            MarkOld()
        End Sub

        Private Sub ExecuteUpdate(ByVal cn As SqlConnection, ByVal journal As J)
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                ' Updates go through the same per-user insert procedures as ExecuteInsert. The
                ' only difference is that AddUpdateExtParameters builds the extension row.
                cm.CommandText = $"velvatix_TEMPLDG{Context.velvatixContext.CurrentUserCode}_Insert"
                cm.CommandTimeout = Context.velvatixContext.CommandTimeout
                AddInsertParameters(cm, journal)
                cm.ExecuteNonQuery()

            End Using

            ' update Extend JRNAL Object if added only
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = $"velvatix_TEMPLDG{Context.velvatixContext.CurrentUserCode}_EXT_Insert"
                AddUpdateExtParameters(cm, journal)
                cm.ExecuteNonQuery()
            End Using

        End Sub

        Private Sub AddUpdateExtParameters(ByVal cm As SqlCommand, ByVal journal As J)
            ' Identical to AddInsertExtParameters except that ORIGINATED_DATETIME is sent with
            ' DBValueTime.
            cm.Parameters.AddWithValue("@ACCNT_CODE", _accntCode.Trim())
            cm.Parameters.AddWithValue("@PERIOD", _period.toSunPeriod)
            cm.Parameters.AddWithValue("@TRANS_DATE", _transDate.DBValue)
            cm.Parameters.AddWithValue("@JRNAL_NO", journal.JrnalNo)
            cm.Parameters.AddWithValue("@JRNAL_LINE", _jrnalLine)
            cm.Parameters.AddWithValue("@REPORT_RATE", _reportRate)
            cm.Parameters.AddWithValue("@REPORT_OPERATOR", _reportOperator.Trim())
            cm.Parameters.AddWithValue("@REPORT_AMT", -1 * SReportAmt)
            cm.Parameters.AddWithValue("@MEMO_AMT", -1 * SMemoAmt)
            cm.Parameters.AddWithValue("@CV4_AMT", -1 * SCv4Amt)
            cm.Parameters.AddWithValue("@CV4_CONV_RATE", _cv4ConvRate)
            cm.Parameters.AddWithValue("@CV4_OPERATOR", _cv4Operator.Trim())
            cm.Parameters.AddWithValue("@CV4_DP", _cv4Dp.Trim())
            cm.Parameters.AddWithValue("@CV5_CONV_CODE", _cv5ConvCode.Trim())
            cm.Parameters.AddWithValue("@CV5_AMT", -1 * SCv5Amt)
            cm.Parameters.AddWithValue("@CV5_CONV_RATE", _cv5ConvRate)
            cm.Parameters.AddWithValue("@CV5_OPERATOR", _cv5Operator.Trim())
            cm.Parameters.AddWithValue("@CV5_DP", _cv5Dp.Trim())
            cm.Parameters.AddWithValue("@SPLIT_ORIG_LINE", _splitOrigLine)
            cm.Parameters.AddWithValue("@VCHR_NUM", _vchrNum.Trim())
            cm.Parameters.AddWithValue("@ALLOC_ID", _allocId.Trim())
            cm.Parameters.AddWithValue("@DOC_1_DATETIME", _doc1Datetime.DBValueTime)
            cm.Parameters.AddWithValue("@DOC_2_DATETIME", _doc2Datetime.DBValueTime)
            cm.Parameters.AddWithValue("@DOC_3_DATETIME", _doc3Datetime.DBValueTime)
            cm.Parameters.AddWithValue("@DOC_4_DATETIME", _doc4Datetime.DBValueTime)
            cm.Parameters.AddWithValue("@DOC_NUM_PREF_1", _docNumPref1.Trim())
            cm.Parameters.AddWithValue("@DOC_NUMBER_1", _docNumber1.Int)
            cm.Parameters.AddWithValue("@DOC_NUM_PREF_2", _docNumPref2.Trim())
            cm.Parameters.AddWithValue("@DOC_NUMBER_2", _docNumber2.Int)
            cm.Parameters.AddWithValue("@DOC_NUM_PREF_3", _docNumPref3.Trim())
            cm.Parameters.AddWithValue("@DOC_NUMBER_3", _docNumber3.Int)
            cm.Parameters.AddWithValue("@DOC_NUM_PREF_4", _analT0.Trim())
            cm.Parameters.AddWithValue("@DOC_NUMBER_4", _docNumber4.Int)
            cm.Parameters.AddWithValue("@EXT_DESC0", _extDesc0.Trim())
            cm.Parameters.AddWithValue("@EXT_DESC1", _extDesc1.Trim())
            cm.Parameters.AddWithValue("@EXT_DESC2", _extDesc2.Trim())
            cm.Parameters.AddWithValue("@EXT_DESC3", _extDesc3.Trim())
            cm.Parameters.AddWithValue("@EXT_DESC4", _extDesc4.Trim())
            cm.Parameters.AddWithValue("@EXT_DATE0", _extDate0.DBValue)
            cm.Parameters.AddWithValue("@EXT_DATE1", _extDate1.DBValue)
            cm.Parameters.AddWithValue("@EXT_DATE2", _extDate2.DBValue)
            cm.Parameters.AddWithValue("@EXT_DATE3", _extDate3.DBValue)
            cm.Parameters.AddWithValue("@EXT_DATE4", _extDate4.DBValue)
            cm.Parameters.AddWithValue("@LAST_CHANGE_DATETIME", Now)
            cm.Parameters.AddWithValue("@ORIGINATED_DATETIME", _originatedDatetime.DBValueTime)
        End Sub

        '      delete when add new row in collection then delete oldLine in db.
        Friend Sub DeleteSelf(ByVal cn As SqlConnection, ByVal journal As J)
            ' Only dirty lines that already exist in the database are deleted; a new line has no
            ' stored row to remove.
            If Not IsDirty Then Exit Sub
            If IsNew Then Exit Sub

            ExecuteDelete(cn, journal)
            ' After deletion the line is marked new, so a later Insert writes it again as a fresh
            ' row.
            MarkNew()
        End Sub

        Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal journal As J)
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.Text
                Dim keyFields As String = String.Empty
                ' The ESR key is assembled from the account, the reference and the zero-padded
                ' journal number and line. The ledger code with "A" removed is appended after
                ' them.
                ClassSchema(Of ESR).SetSubData("_accntCode", _accntCode, keyFields)
                ClassSchema(Of ESR).SetSubData("_treference", _treference, keyFields)
                ClassSchema(Of ESR).SetSubData("_jrnalNo", String.Format("{0:0000000}", journal.JrnalNo), keyFields)
                ClassSchema(Of ESR).SetSubData("_jrnalLine", String.Format("{0:0000000}", _jrnalLine), keyFields)
                keyFields += journal.myLDG().Replace("A", "")

                ' Three deletes run in one batch: the ledger row, its extension row (matched on
                ' DOC_NUM_PREF_4 against ANAL_T0) and the ESR record. Table names come from the
                ' ledger code with "A" replaced by "L" plus the journal's database code. Values go
                ' in as parameters.
                cm.CommandText = $"
DELETE FROM SA{journal.myLDG.Replace("A", "L")}FLDG{journal._DTB} WHERE [JRNAL_NO] = @JRNAL_NO AND [JRNAL_LINE] = @JRNAL_LINE AND [ANAL_T0] = @ANAL_T0
DELETE FROM SA{journal.myLDG.Replace("A", "L")}FLDG{journal._DTB}_EXT WHERE [JRNAL_NO] = @JRNAL_NO AND [JRNAL_LINE] = @JRNAL_LINE  AND [DOC_NUM_PREF_4] = @ANAL_T0
DELETE FROM SSRFMSC WHERE (SUN_TB = 'ESR') AND (SUN_DB = @SUN_DB) AND ([KEY_FIELDS] = @KEY_FIELDS)
                              "
                cm.Parameters.AddWithValue("@JRNAL_NO", journal.JrnalNo)
                cm.Parameters.AddWithValue("@JRNAL_LINE", _jrnalLine)
                ' A null analysis code or database code is sent as an empty string.
                cm.Parameters.AddWithValue("@ANAL_T0", If(_analT0, String.Empty))
                cm.Parameters.AddWithValue("@SUN_DB", If(journal._DTB, String.Empty))
                cm.Parameters.AddWithValue("@KEY_FIELDS", keyFields)
                cm.ExecuteNonQuery()


            End Using

        End Sub

#End Region

#End Region

#Region "Temporary method --- code is not clear"
        Public Sub ReverseMe()
            ' Negates both amounts and lets Normalize_DC choose the matching side: a 100 debit
            ' becomes -100 and "C".
            _otherAmt.Float *= -1
            _amount.Float *= -1

            Normalize_DC()

        End Sub

        Public Sub Normalize_DC()
            ' When the other amount is non-zero, its sign wins and forces the base amount to the
            ' same sign: other -50 with base 1200 gives base -1200 and "C". Only a zero other
            ' amount lets the base sign decide, with zero counted as debit. D_C is set through its
            ' property, so the write check and change notices run.
            If _otherAmt.Float > 0 Then
                _amount.Float = Math.Abs(_amount.Float)
                D_C = "D"

            ElseIf _otherAmt.Float < 0 Then
                _amount.Float = -Math.Abs(_amount.Float)
                D_C = "C"

            Else
                If _amount.Float >= 0 Then
                    D_C = "D"
                Else
                    D_C = "C"
                End If
            End If
        End Sub

#End Region

#Region "XML helper for sml bridging (transaction bridging)"

        Friend Function ToXMLRow() As XElement
            ' JrnalNo is always 0, and the amounts are the raw signed floats. The attribute names
            ' match what Fetch(XElement) reads, but the extension, document and memo attributes it
            ' also reads are not written, so they come back empty on a round trip. ConvRate goes
            ' through its property getter.
            Dim nextLine As XElement = <row
                                           AccntCode=<%= _accntCode %>
                                           Period=<%= _period.DBValue %>
                                           TransDate=<%= _transDate.DBValue %>
                                           JrnalNo=<%= 0 %>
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
                                           OtherAmt=<%= _otherAmt.Float %>
                                           AnalT0=<%= _analT0 %>
                                           AnalT1=<%= _analT1 %>
                                           AnalT2=<%= _analT2 %>
                                           AnalT3=<%= _analT3 %>
                                           AnalT4=<%= _analT4 %>
                                           AnalT5=<%= _analT5 %>
                                           AnalT6=<%= _analT6 %>
                                           AnalT7=<%= _analT7 %>
                                           AnalT8=<%= _analT8 %>
                                           AnalT9=<%= _analT9 %>/>

            Return nextLine

        End Function

        Private Function velvatix_Helper_IXML_ToXMLRow() As XElement Implements IXML.ToXMLRow

            ' Exposes the Friend ToXMLRow through the IXML interface.
            Return ToXMLRow()

        End Function

#End Region


        Public Property Debit() As Decimal
            Get
                ' The absolute base amount when the side is "D", otherwise 0.
                Return IIf(_dc.Trim().ToUpper() = "D", Math.Abs(_amount.Float), 0)
            End Get
            Set(ByVal value As Decimal)
                ' The rounded value goes through Amount, so the rate or the other amount follows
                ' it. The side is forced to "D" afterwards, so even setting 0 leaves the line a
                ' debit.
                Amount = AmountExtension.RoundBA(value)
                _dc = "D"
                PropertyHasChanged("Debit")
            End Set
        End Property

        Public Property Credit() As Decimal
            Get
                Return IIf(_dc.Trim().ToUpper() = "C", Math.Abs(_amount.Float), 0)
            End Get
            Set(ByVal value As Decimal)
                ' Mirror of Debit: the value is rounded, passed through Amount, and then _dc is
                ' set to "C".
                Amount = AmountExtension.RoundBA(value)
                _dc = "C"
                PropertyHasChanged("Credit")
            End Set
        End Property

        Public Property oDebit() As String
            Get
                Return IIf(_dc.Trim().ToUpper() = "D", Math.Abs(_otherAmt.Float), 0)
            End Get
            Set(ByVal value As String)
                ' The text goes through OtherAmt, so shortcuts such as "J" work, but the side
                ' OtherAmt derives is then overridden by "D". The second rounding repeats the one
                ' OtherAmt already applied.
                OtherAmt = value
                _otherAmt.Float = AmountExtension.RoundOA(_otherAmt.Float, _convCode)
                D_C = "D"
                PropertyHasChanged("oDebit")
            End Set
        End Property

        Public Property oCredit() As String
            Get
                Return IIf(_dc.Trim().ToUpper() = "C", Math.Abs(_otherAmt.Float), 0)
            End Get
            Set(ByVal value As String)
                ' The same as oDebit, for the credit side.
                OtherAmt = value
                _otherAmt.Float = AmountExtension.RoundOA(_otherAmt.Float, _convCode)
                D_C = "C"
                PropertyHasChanged("oCredit")
            End Set
        End Property

        Public Function GetVariable(varname As String) As iEvalValue Implements iVariableBag.GetVariable

            ' Names are matched case-insensitively, and several aliases map to each field.
            Dim varTest = varname.ToUpper

            If varTest = "AC" OrElse varTest = "ACCOUNT" Then Return New EvalVariable(_accntCode, GetType(String))

            ' Amounts are exposed signed, with debit positive.
            If varTest = "BA" OrElse varTest = "AMT" OrElse varTest = "AMOUNT" Then Return New EvalVariable(SAmount(), GetType(Decimal))

            If varTest = "OA" OrElse varTest = "OTHER" OrElse varTest = "OTHERAMOUNT" Then Return New EvalVariable(SOtherAmt(), GetType(Decimal))

            If varTest = "TR" OrElse varTest = "TREF" OrElse varTest = "TREFERENCE" Then Return New EvalVariable(_treference, GetType(String))
            If varTest = "DESC" OrElse varTest = "DESCRIPTN" Then Return New EvalVariable(_descriptn, GetType(String))

            If varTest = "JT" OrElse varTest = "JD" OrElse varTest = "JRNALTYPE" Then Return New EvalVariable(_jrnalType, GetType(String))

            If varTest = "PRD" OrElse varTest = "PERIOD" Then
                ' The period is passed through its period conversion method as an integer, then
                ' turned into text.
                Dim sunPeriod As Integer = _period.toSunPeriod()
                Return New EvalVariable(sunPeriod.ToString(), GetType(String))
            End If


            If varTest = "T0" Then Return New EvalVariable(_analT0, GetType(String))
            If varTest = "T1" Then Return New EvalVariable(_analT1, GetType(String))
            If varTest = "T2" Then Return New EvalVariable(_analT2, GetType(String))
            If varTest = "T3" Then Return New EvalVariable(_analT3, GetType(String))
            If varTest = "T4" Then Return New EvalVariable(_analT4, GetType(String))
            If varTest = "T5" Then Return New EvalVariable(_analT5, GetType(String))
            If varTest = "T6" Then Return New EvalVariable(_analT6, GetType(String))
            If varTest = "T7" Then Return New EvalVariable(_analT7, GetType(String))
            If varTest = "T8" Then Return New EvalVariable(_analT8, GetType(String))
            If varTest = "T9" Then Return New EvalVariable(_analT9, GetType(String))

            ' A0 to A9 come from the account's own analysis codes, not from the line.
            If varTest = "A0" Then Return New EvalVariable(AccntInfo.AnalA0, GetType(String))
            If varTest = "A1" Then Return New EvalVariable(AccntInfo.AnalA1, GetType(String))
            If varTest = "A2" Then Return New EvalVariable(AccntInfo.AnalA2, GetType(String))
            If varTest = "A3" Then Return New EvalVariable(AccntInfo.AnalA3, GetType(String))
            If varTest = "A4" Then Return New EvalVariable(AccntInfo.AnalA4, GetType(String))
            If varTest = "A5" Then Return New EvalVariable(AccntInfo.AnalA5, GetType(String))
            If varTest = "A6" Then Return New EvalVariable(AccntInfo.AnalA6, GetType(String))
            If varTest = "A7" Then Return New EvalVariable(AccntInfo.AnalA7, GetType(String))
            If varTest = "A8" Then Return New EvalVariable(AccntInfo.AnalA8, GetType(String))
            If varTest = "A9" Then Return New EvalVariable(AccntInfo.AnalA9, GetType(String))


            ' An unknown name yields an empty string instead of an error.
            Return New EvalVariable(String.Empty, GetType(String))

        End Function

        Public Function NeedT(TCategory As String) As Boolean
            ' An unknown category never needs a value. Otherwise the account's setting wins when
            ' it says Need or NotNeed, and any other setting defers to the journal type.
            If Not NDInfoList.ContainsCode(TCategory) Then Return False

            Select Case AccntInfo.NeedT(TCategory)
                Case DataInputCode.Need
                    Return True
                Case DataInputCode.NotNeed
                    Return False
                Case Else
                    Return JrnalTypeInfo.NeedT(TCategory)
            End Select

        End Function

        Public Sub CheckBudget()

        End Sub

        Public Function IsDuplicatedTReference() As Boolean
            ' not check tref if ledger not A

            If Context.velvatixContext.CurrentLDG <> "A" Then Return False

            ' not check tref if journal is SYSTM journaltype
            If JrnalType.Equals("SYSTM", StringComparison.OrdinalIgnoreCase) Then Return False

            ' not check tref if journal type is UniqueReference = false
            If Not JrnalTypeInfo.UniqueReference Then Return False

            ' Only accounts of type C, D or T are checked, and only in ledger "A", for journal
            ' types other than SYSTM that demand unique references.
            If Not AccntInfo.AccntType.MatchesRegExp("[C,D,T]") Then Return False

            ' Every account code of those types is quoted, with single quotes doubled. An empty
            ' list becomes '', so the IN clause still parses.
            Dim accntCodes = From info In CAInfoList.GetCAInfoList Where info.AccntType.MatchesRegExp("[C,D,T]") Select $"'{If(info.AccntCode, String.Empty).Replace("'", "''")}'"
            Dim accntList As String = If(accntCodes.Count = 0, "''", String.Join(",", accntCodes.ToArray))

            ' Counts rows in the SALFLDG table named by CurrentBECode that carry this reference
            ' against any of those accounts; one or more rows marks the reference as already used.
            Dim cm As String = $"
SELECT COUNT(TREFERENCE) FROM SALFLDG{Context.velvatixContext.CurrentBECode} WHERE [TREFERENCE] = '{If(_treference, String.Empty).Replace("'", "''")}' AND ACCNT_CODE IN ({accntList})
                              "
            Return velvatix.BO.SQLCommander.GetScalarInteger(cm, "") > 0

        End Function

        Friend Sub Fill_TCode(Category As String, value As String)

            ' Writes straight to the field, with no dot shortcut, write check, change notice or
            ' validation. Unknown categories are ignored, and Nothing becomes an empty string.
            Select Case Category
                Case "T0"
                    _analT0 = StrUtilities.Nz(value, String.Empty)
                Case "T1"
                    _analT1 = StrUtilities.Nz(value, String.Empty)
                Case "T2"
                    _analT2 = StrUtilities.Nz(value, String.Empty)
                Case "T3"
                    _analT3 = StrUtilities.Nz(value, String.Empty)
                Case "T4"
                    _analT4 = StrUtilities.Nz(value, String.Empty)
                Case "T5"
                    _analT5 = StrUtilities.Nz(value, String.Empty)
                Case "T6"
                    _analT6 = StrUtilities.Nz(value, String.Empty)
                Case "T7"
                    _analT7 = StrUtilities.Nz(value, String.Empty)
                Case "T8"
                    _analT8 = StrUtilities.Nz(value, String.Empty)
                Case "T9"
                    _analT9 = StrUtilities.Nz(value, String.Empty)
            End Select

        End Sub

#Region "JLine extension for ESR"
        Public Function GetMyESRTemplateCode() As String
            ' The account's template takes precedence over the journal type's.
            If Not String.IsNullOrEmpty(AccntInfo.EsrTemplate) Then Return AccntInfo.EsrTemplate
            Return JrnalTypeInfo.ExtendedDescTemplate
        End Function

        Public Function NeedESR() As Boolean
            ' True when either the account or the journal type names a template.
            If Not String.IsNullOrEmpty(AccntInfo.EsrTemplate) Then Return True
            If Not String.IsNullOrEmpty(JrnalTypeInfo.ExtendedDescTemplate) Then Return True

            Return False
        End Function

        Public Function GetMyESR() As ESR

            ' Created blank on first request and kept for later calls.
            If _ESR Is Nothing Then _ESR = ESR.BlankESR()

            Return _ESR

        End Function

        Public Sub AssignESR(ByVal pESR As ESR)

            ' Nothing is ignored, so an attached ESR cannot be cleared through this method.
            If pESR Is Nothing Then Exit Sub

            _ESR = pESR
        End Sub

        Friend Sub SaveESR(ByVal pJrnalNo As Integer, ByVal pLedger As String)

            If _ESR Is Nothing Then Exit Sub

            ' Saves a copy keyed by the account, the reference, the given journal number, this
            ' line's number and the ledger. The ESR held by the line is not itself saved.
            Dim lESR = _ESR.CloneESR(_accntCode, _treference, pJrnalNo, _jrnalLine, pLedger)
            lESR.ApplyEdit()
            lESR.Save()

        End Sub
#End Region

#Region "JLine temporary tobe removed"

        '================REPORT/OP_AMOUNT/...========================

        '----------------------------------------------------
        'Lines Fields 
        '----------------------------------------------------
        Private _reportRate As Decimal
        Private _reportOperator As String = String.Empty
        Private _reportAmt As New SmartFloat(0D)
        Private _memoAmt As New SmartFloat(0D)
        Private _cv4Amt As New SmartFloat(0D)
        Private _cv4ConvRate As Decimal
        Private _cv4Operator As String = String.Empty
        Private _cv4Dp As String = String.Empty
        Private _cv5ConvCode As String = String.Empty
        Private _cv5Amt As New SmartFloat(0D)
        Private _cv5ConvRate As Decimal
        Private _cv5Operator As String = String.Empty
        Private _cv5Dp As String = String.Empty
        Private _splitOrigLine As Integer
        Private _vchrNum As String = String.Empty
        Private _allocId As String = String.Empty
        Private _doc1Datetime As SmartDate
        Private _doc2Datetime As SmartDate
        Private _doc3Datetime As SmartDate
        Private _doc4Datetime As SmartDate
        Private _docNumPref1 As String = String.Empty
        Private _docNumPref2 As String = String.Empty
        Private _docNumPref3 As String = String.Empty
        Private _docNumPref4 As String = String.Empty
        Private _docNumber1 As SmartInt32
        Private _docNumber2 As SmartInt32
        Private _docNumber3 As SmartInt32
        Private _docNumber4 As SmartInt32

        Private _extDesc0 As String = String.Empty
        Private _extDesc1 As String = String.Empty
        Private _extDesc2 As String = String.Empty
        Private _extDesc3 As String = String.Empty
        Private _extDesc4 As String = String.Empty
        ''' <summary>
        ''' Friend, so the collection and other classes in the assembly can set the extension dates
        ''' directly.
        ''' </summary>
        Friend _extDate0 As SmartDate
        Friend _extDate1 As SmartDate
        Friend _extDate2 As SmartDate
        Friend _extDate3 As SmartDate
        Friend _extDate4 As SmartDate

        Private _lastChangeDatetime As SmartDate
        Private _originatedDatetime As SmartDate

        ''' <summary>
        ''' Amounts as read from the database, kept apart from the live values.
        ''' </summary>
        Private _oldAmount As Decimal
        Private _oldOtherAmt As Decimal


        '----------------------------------------------------
        'Lines Properties 
        '----------------------------------------------------

        Public ReadOnly Property SReportAmt() As Decimal
            Get
                ' SReportAmt, SMemoAmt, SCv4Amt and SCv5Amt all follow SAmount's rule: the sign
                ' comes from D_C, and the raw value is returned when the side is neither letter.
                If D_C.ToUpper().Trim.Equals("D", StringComparison.OrdinalIgnoreCase) Then Return Math.Abs(_reportAmt.Float)
                If D_C.ToUpper().Trim.Equals("C", StringComparison.OrdinalIgnoreCase) Then Return -Math.Abs(_reportAmt.Float)
                Return _reportAmt.Float
            End Get
        End Property

        Public ReadOnly Property SMemoAmt() As Decimal
            Get
                If D_C.ToUpper().Trim.Equals("D", StringComparison.OrdinalIgnoreCase) Then Return Math.Abs(_memoAmt.Float)
                If D_C.ToUpper().Trim.Equals("C", StringComparison.OrdinalIgnoreCase) Then Return -Math.Abs(_memoAmt.Float)
                Return _memoAmt.Float
            End Get
        End Property

        Public ReadOnly Property SCv4Amt() As Decimal
            Get
                If D_C.ToUpper().Trim.Equals("D", StringComparison.OrdinalIgnoreCase) Then Return Math.Abs(_cv4Amt.Float)
                If D_C.ToUpper().Trim.Equals("C", StringComparison.OrdinalIgnoreCase) Then Return -Math.Abs(_cv4Amt.Float)
                Return _cv4Amt.Float
            End Get
        End Property

        Public ReadOnly Property SCv5Amt() As Decimal
            Get
                If D_C.ToUpper().Trim.Equals("D", StringComparison.OrdinalIgnoreCase) Then Return Math.Abs(_cv5Amt.Float)
                If D_C.ToUpper().Trim.Equals("C", StringComparison.OrdinalIgnoreCase) Then Return -Math.Abs(_cv5Amt.Float)
                Return _cv5Amt.Float
            End Get
        End Property

        Public Property ReportRate() As Decimal
            Get
                Return _reportRate.ToDecimal5()
            End Get
            Set(ByVal value As Decimal)
                ' This setter runs no write check; only a different rate is stored and announced.
                If Not _reportRate.Equals(value) Then
                    _reportRate = value
                    PropertyHasChanged("ReportRate")
                End If
            End Set

        End Property
        Public Property ReportOperator() As String
            Get
                Return _reportOperator
            End Get
            Set(ByVal value As String)
                CanWriteProperty("ReportOperator", True)
                If value Is Nothing Then value = String.Empty
                If Not _reportOperator.Equals(value) Then
                    _reportOperator = value
                    PropertyHasChanged("ReportOperator")
                End If
            End Set
        End Property

        Public Property ReportAmt() As String
            Get
                Return _reportAmt.Text
            End Get
            Set(ByVal value As String)
                ' Nothing becomes 0, and the change test compares the parsed decimal with the
                ' stored float rather than the text.
                value = StrUtilities.Nz(value, 0)

                If Not (_reportAmt.Float = value.ToDecimal) Then
                    _reportAmt.Text = value
                    PropertyHasChanged("ReportAmt")
                End If
            End Set
        End Property

        Public Property MemoAmt() As String
            Get
                ' Shows the absolute memo amount; the side comes from D_C.
                Return Math.Abs(_memoAmt.Float).ToBusinessAmountStr
            End Get
            Set(ByVal value As String)
                value = StrUtilities.Nz(value, 0)

                If Not _memoAmt.Equals(value) Then
                    _memoAmt.Text = value
                    PropertyHasChanged("MemoAmt")
                End If
            End Set
        End Property
        Public Property Cv4Amt() As String
            Get
                Return _cv4Amt.Float.ToBusinessAmountStr
            End Get
            Set(ByVal value As String)
                CanWriteProperty("Cv4Amt", True)
                If value Is Nothing Then value = String.Empty
                If Not _cv4Amt.Equals(value) Then
                    _cv4Amt.Text = value
                    PropertyHasChanged("Cv4Amt")
                End If
            End Set
        End Property
        Public Property Cv4ConvRate() As Decimal
            Get
                Return _cv4ConvRate
            End Get
            Set(ByVal value As Decimal)
                If Not _cv4ConvRate.Equals(value) Then
                    _cv4ConvRate = value
                    PropertyHasChanged("Cv4ConvRate")
                End If
            End Set
        End Property
        Public ReadOnly Property Cv4Operator() As String
            Get
                Return _cv4Operator
            End Get
        End Property

        Public Property Cv5ConvCode() As String
            Get
                Return _cv5ConvCode
            End Get
            Set(ByVal value As String)
                CanWriteProperty("Cv5ConvCode", True)
                If value Is Nothing Then value = String.Empty
                If Not _cv5ConvCode.Equals(value) Then
                    _cv5ConvCode = value
                    PropertyHasChanged("Cv5ConvCode")
                End If
            End Set
        End Property

        Public Property Cv5Amt() As String
            Get
                Return _cv5Amt.Float.ToBusinessAmountStr
            End Get
            Set(ByVal value As String)
                CanWriteProperty("Cv5Amt", True)
                If value Is Nothing Then value = String.Empty
                If Not _cv5Amt.Equals(value) Then
                    _cv5Amt.Text = value
                    PropertyHasChanged("Cv5Amt")
                End If
            End Set
        End Property

        Public Property Cv5ConvRate() As Decimal
            Get
                Return _cv5ConvRate
            End Get
            Set(ByVal value As Decimal)
                If Not _cv5ConvRate.Equals(value) Then
                    _cv5ConvRate = value
                    PropertyHasChanged("Cv5ConvRate")
                End If
            End Set
        End Property
        Public ReadOnly Property Cv5Operator() As String
            Get
                Return _cv5Operator
            End Get
        End Property

        Public Property VchrNum() As String
            Get
                Return _vchrNum
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = String.Empty
                ' Unlike most setters here, VchrNum runs no CanWriteProperty check before storing.
                If value = "." Then value = CType(Parent, JLines).PrevLine._vchrNum
                If Not _vchrNum.Equals(value) Then
                    _vchrNum = value
                    PropertyHasChanged("VchrNum")
                End If
            End Set
        End Property

        Public Property Doc1Datetime() As String
            Get
                Return _doc1Datetime.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("Doc1Datetime", True)
                If value Is Nothing Then value = String.Empty
                ' A dot copies the previous line's date text.
                If value = "." Then value = CType(Parent, JLines).PrevLine._doc1Datetime.Text
                If Not _doc1Datetime.Equals(value) Then
                    _doc1Datetime.Text = value
                    PropertyHasChanged("Doc1Datetime")
                End If
            End Set
        End Property

        Public Property Doc2Datetime() As String
            Get
                Return _doc2Datetime.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("Doc2Datetime", True)
                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._doc2Datetime.Text
                If Not _doc2Datetime.Equals(value) Then
                    _doc2Datetime.Text = value
                    PropertyHasChanged("Doc2Datetime")
                End If
            End Set
        End Property

        Public Property Doc3Datetime() As String
            Get
                Return _doc3Datetime.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("Doc3Datetime", True)
                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._doc3Datetime.Text
                If Not _doc3Datetime.Equals(value) Then
                    _doc3Datetime.Text = value
                    PropertyHasChanged("Doc3Datetime")
                End If
            End Set
        End Property

        Public Property Doc4Datetime() As String
            Get
                Return _doc4Datetime.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("Doc4Datetime", True)
                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._doc4Datetime.Text
                If Not _doc4Datetime.Equals(value) Then
                    _doc4Datetime.Text = value
                    PropertyHasChanged("Doc4Datetime")
                End If
            End Set
        End Property

        Public Property DocNumPref1() As String
            Get
                Return _docNumPref1
            End Get
            Set(ByVal value As String)
                CanWriteProperty("DocNumPref1", True)
                If value Is Nothing Then value = String.Empty
                ' The prefixes are checked by the document-number prefix rules registered at low
                ' priority.
                If value = "." Then value = CType(Parent, JLines).PrevLine._docNumPref1
                If Not _docNumPref1.Equals(value) Then
                    _docNumPref1 = value
                    PropertyHasChanged("DocNumPref1")
                End If
            End Set
        End Property

        Public Property DocNumPref2() As String
            Get
                Return _docNumPref2
            End Get
            Set(ByVal value As String)
                CanWriteProperty("DocNumPref2", True)
                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._docNumPref2
                If Not _docNumPref2.Equals(value) Then
                    _docNumPref2 = value
                    PropertyHasChanged("DocNumPref2")
                End If
            End Set
        End Property

        Public Property DocNumPref3() As String

            Get
                Return _docNumPref3
            End Get
            Set(ByVal value As String)
                CanWriteProperty("DocNumPref3", True)

                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._docNumPref3
                If Not _docNumPref3.Equals(value) Then
                    _docNumPref3 = value
                    PropertyHasChanged("DocNumPref3")
                End If
            End Set

        End Property

        Public Property DocNumPref4() As String

            Get
                Return _docNumPref4
            End Get
            Set(ByVal value As String)
                CanWriteProperty("DocNumPref4", True)

                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._docNumPref4

                If Not _docNumPref4.Equals(value) Then
                    _docNumPref4 = value
                    PropertyHasChanged("DocNumPref4")
                End If
            End Set

        End Property

        Public Property DocNumber1() As String
            Get
                Return _docNumber1.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("DocNumber1", True)

                ' Nothing becomes 0, and a dot copies the previous line's integer value.
                If value Is Nothing Then value = 0
                If value = "." Then value = CType(Parent, JLines).PrevLine._docNumber1.Int
                If Not _docNumber1.Equals(value) Then
                    _docNumber1.Text = value
                    PropertyHasChanged("DocNumber1")
                End If
            End Set
        End Property
        Public Property DocNumber2() As String
            Get
                Return _docNumber2.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("DocNumber2", True)

                If value Is Nothing Then value = 0
                If value = "." Then value = CType(Parent, JLines).PrevLine._docNumber2.Int
                If Not _docNumber2.Equals(value) Then
                    _docNumber2.Text = value
                    PropertyHasChanged("DocNumber2")
                End If
            End Set
        End Property
        Public Property DocNumber3() As String
            Get
                Return _docNumber3.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("DocNumber3", True)

                If value Is Nothing Then value = 0
                If value = "." Then value = CType(Parent, JLines).PrevLine._docNumber3.Int
                If Not _docNumber3.Equals(value) Then
                    _docNumber3.Text = value
                    PropertyHasChanged("DocNumber3")
                End If
            End Set
        End Property
        Public Property DocNumber4() As String
            Get
                Return _docNumber4.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("DocNumber4", True)

                If value Is Nothing Then value = 0
                If value = "." Then value = CType(Parent, JLines).PrevLine._docNumber4.Int
                If Not _docNumber4.Equals(value) Then
                    _docNumber4.Text = value
                    PropertyHasChanged("DocNumber4")
                End If
            End Set
        End Property
        Public Property ExtDesc0() As String
            Get
                Return _extDesc0
            End Get
            Set(ByVal value As String)
                CanWriteProperty("ExtDesc0", True)
                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._extDesc0

                If Not _extDesc0.Equals(value) Then
                    _extDesc0 = value
                    PropertyHasChanged("ExtDesc0")
                End If
            End Set
        End Property
        Public Property ExtDesc1() As String
            Get
                Return _extDesc1
            End Get
            Set(ByVal value As String)
                CanWriteProperty("ExtDesc1", True)

                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._extDesc1
                If Not _extDesc1.Equals(value) Then
                    _extDesc1 = value
                    PropertyHasChanged("ExtDesc1")
                End If
            End Set
        End Property
        Public Property ExtDesc2() As String
            Get
                Return _extDesc2
            End Get
            Set(ByVal value As String)
                CanWriteProperty("ExtDesc2", True)

                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._extDesc2
                If Not _extDesc2.Equals(value) Then
                    _extDesc2 = value
                    PropertyHasChanged("ExtDesc2")
                End If
            End Set
        End Property
        Public Property ExtDesc3() As String
            Get
                Return _extDesc3
            End Get
            Set(ByVal value As String)
                CanWriteProperty("ExtDesc3", True)

                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._extDesc3
                If Not _extDesc3.Equals(value) Then
                    _extDesc3 = value
                    PropertyHasChanged("ExtDesc3")
                End If
            End Set
        End Property
        Public Property ExtDesc4() As String
            Get
                Return _extDesc4
            End Get
            Set(ByVal value As String)
                CanWriteProperty("ExtDesc4", True)

                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._extDesc4
                If Not _extDesc4.Equals(value) Then
                    _extDesc4 = value
                    PropertyHasChanged("ExtDesc4")
                End If
            End Set
        End Property

        Public Property ExtDate0() As String
            Get
                Return _extDate0.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("ExtDate0", True)

                If value Is Nothing Then value = String.Empty
                ' Here a dot copies the previous line's DBValue rather than its text.
                If value = "." Then value = CType(Parent, JLines).PrevLine._extDate0.DBValue
                If Not _extDate0.Equals(value) Then
                    _extDate0.Text = value
                    PropertyHasChanged("ExtDate0")
                End If
            End Set
        End Property
        Public Property ExtDate1() As String
            Get
                Return _extDate1.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("ExtDate1", True)
                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._extDate1.DBValue

                If Not _extDate1.Equals(value) Then
                    _extDate1.Text = value
                    PropertyHasChanged("ExtDate1")
                End If
            End Set
        End Property
        Public Property ExtDate2() As String
            Get
                Return _extDate2.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("ExtDate2", True)

                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._extDate2.DBValue
                If Not _extDate2.Equals(value) Then
                    _extDate2.Text = value
                    PropertyHasChanged("ExtDate2")
                End If
            End Set
        End Property
        Public Property ExtDate3() As String
            Get
                Return _extDate3.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("ExtDate3", True)

                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._extDate3.DBValue
                If Not _extDate3.Equals(value) Then
                    _extDate3.Text = value
                    PropertyHasChanged("ExtDate3")
                End If
            End Set
        End Property

        Public Property ExtDate4() As String
            Get
                Return _extDate4.Text
            End Get
            Set(ByVal value As String)
                CanWriteProperty("ExtDate4", True)
                If value Is Nothing Then value = String.Empty
                If value = "." Then value = CType(Parent, JLines).PrevLine._extDate4.DBValue
                If Not _extDate4.Equals(value) Then
                    _extDate4.Text = value
                    PropertyHasChanged("ExtDate4")
                End If
            End Set
        End Property

        '----------------------------------------------------
        'Data Access
        '----------------------------------------------------

        Private Sub UpdateAccountValue(ByVal cn As SqlConnection, ByVal journal As J)
            ' Only the two posting statuses, rough or not, adjust the account. The stored
            ' procedure receives the database code, the account and this line's transaction date
            ' as the last transaction.
            If journal._status = JStatus.toPost OrElse journal._status = JStatus.toPostRough Then
                Using cm As SqlCommand = cn.CreateCommand()
                    cm.CommandType = CommandType.StoredProcedure
                    cm.CommandText = "velvatix_CA_Adjust"
                    cm.Parameters.AddWithValue("@SUN_DB", journal._DTB)
                    cm.Parameters.AddWithValue("@ACCNT_CODE", _accntCode)
                    cm.Parameters.AddWithValue("@LAST_TRANS", _transDate.DBValue)
                    cm.ExecuteNonQuery()
                End Using
            End If
        End Sub

#End Region

    End Class
End Namespace
