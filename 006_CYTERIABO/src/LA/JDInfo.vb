' Holds one read-only journal-type record. It is built from a row whose KEY_FIELDS becomes the key
' and whose SUN_DATA text is split into named parts by ClassSchema(Of JD).GetSubData. Most
' settings are exposed as raw strings. Several single-letter settings become Boolean on each read
' by comparing them with "Y", and Description converts the stored name through
' StrUtilities.VNI2UniCode. The key _journalType serves as Code, as the identity returned by
' GetIdValue and as the basis of CompareTo. Shared factories create a row-backed instance, an
' empty placeholder or the fixed SYSTM entry, and InvalidateCache forwards to JDInfoList.
Imports Csla
Imports velvatix.Helper

Namespace LA
''' <summary>
''' Marked Serializable so instances can pass through .NET serialization; every field is a String,
''' so all state serializes directly.
''' </summary>
<Serializable()> _
Public Class JDInfo
    Inherits ReadOnlyBase(Of JDInfo)
    Implements IInfo
    Implements IComparable

#Region "Properties"
    ''' <summary>
    ''' The key. Fetch sets it from KEY_FIELDS with only trailing spaces removed, and SYSTMJDInfo
    ''' sets it to "SYSTM". EmptyJDInfo leaves it as the empty string.
    ''' </summary>
    Private _journalType As String = String.Empty
    ''' <summary>
    ''' DataObjectField(True, False) marks this property as the primary key and not an identity
    ''' column for data-binding tools.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property JournalType() As String
        Get
            Return _journalType
        End Get
    End Property

    ''' <summary>
    ''' Returns the same key as JournalType, so IInfo consumers see the journal type as the code.
    ''' </summary>
    Public ReadOnly Property Code() As String Implements IInfo.Code
        Get
            Return _journalType
        End Get
    End Property
    ''' <summary>
    ''' Friend, so other code in the assembly can set the raw name; it is stored unconverted and
    ''' only converted when Description is read.
    ''' </summary>
    Friend _journalName As String = String.Empty
    Public ReadOnly Property Description() As String Implements IInfo.Description
        Get
            ' The conversion runs on every call and its result is not cached, so repeated reads in
            ' a loop repeat the work.
            Return StrUtilities.VNI2UniCode(_journalName)
        End Get
    End Property

    ''' <summary>
    ''' Exposed through IInfo.LookUp as the lookup value for this journal type.
    ''' </summary>
    Private _journalPresetCode As String = String.Empty
    Public ReadOnly Property LookUp() As String Implements IInfo.LookUp
        Get
            Return _journalPresetCode
        End Get
    End Property

    ''' <summary>
    ''' T0 to T9 are ten category slots that NeedT searches. Fetch trims each one, so a stored " A "
    ''' is compared as "A".
    ''' </summary>
    Private _t0 As String = String.Empty
    Public ReadOnly Property [T0]() As String
        Get
            Return _t0
        End Get
    End Property

    Private _t1 As String = String.Empty
    Public ReadOnly Property T1() As String
        Get
            Return _t1
        End Get
    End Property

    Private _t2 As String = String.Empty
    Public ReadOnly Property T2() As String
        Get
            Return _t2
        End Get
    End Property

    Private _t3 As String = String.Empty
    Public ReadOnly Property T3() As String
        Get
            Return _t3
        End Get
    End Property

    Private _t4 As String = String.Empty
    Public ReadOnly Property T4() As String
        Get
            Return _t4
        End Get
    End Property

    Private _t5 As String = String.Empty
    Public ReadOnly Property T5() As String
        Get
            Return _t5
        End Get

    End Property

    Private _t6 As String = String.Empty
    Public ReadOnly Property T6() As String
        Get
            Return _t6
        End Get
    End Property

    Private _t7 As String = String.Empty
    Public ReadOnly Property T7() As String
        Get
            Return _t7
        End Get
    End Property

    Private _t8 As String = String.Empty
    Public ReadOnly Property T8() As String
        Get
            Return _t8
        End Get
    End Property

    Private _t9 As String = String.Empty
    Public ReadOnly Property T9() As String
        Get
            Return _t9
        End Get
    End Property

    ''' <summary>
    ''' Unlike the later suppress settings, this one is kept as the raw string and not turned into a
    ''' Boolean.
    ''' </summary>
    Private _suppressAgeing As String = String.Empty
    Public ReadOnly Property SuppressAgeing() As String
        Get
            Return _suppressAgeing
        End Get
    End Property

    Private _descriptionPerLine As String = String.Empty
    Public ReadOnly Property DescriptionPerLine() As String
        Get
            Return _descriptionPerLine
        End Get

    End Property

    Private _allocationMarker As String = String.Empty
    Public ReadOnly Property AllocationMarker() As String
        Get
            Return _allocationMarker
        End Get
    End Property

    Private _nextPeriodReversal As String = String.Empty
    Public ReadOnly Property NextPeriodReversal() As String
        Get
            Return _nextPeriodReversal
        End Get
    End Property
    ''' <summary>
    ''' There is no Trim here; it relies on Fetch having trimmed the value already. Stored "y" gives
    ''' True, and empty or any other text gives False.
    ''' </summary>
    Public Function ReverseInNextPeriod() As Boolean
        Return _nextPeriodReversal.Equals("Y", StringComparison.OrdinalIgnoreCase)
    End Function

    Private _dueDateEntry As String = String.Empty
    ''' <summary>
    ''' Trim.ToUpper makes " y " count as True; the empty default, used by the empty and SYSTM
    ''' instances, gives False.
    ''' </summary>
    Public ReadOnly Property DueDateEntry() As Boolean
        Get
            Return _dueDateEntry.Trim.ToUpper = "Y"
        End Get
    End Property

    Private _uniqueReference As String = String.Empty
    Public ReadOnly Property UniqueReference() As Boolean
        Get
            Return _uniqueReference.Trim.ToUpper = "Y"
        End Get
    End Property

    Private _createWithoutPause As String = String.Empty
    Public ReadOnly Property CreateWithoutPause() As Boolean
        Get
            ' Trims, then compares ordinally without regard to case, so "y" and " Y " both give
            ' True.
            Return _createWithoutPause.Trim.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
    End Property

    Private _conversion As String = String.Empty
    Public ReadOnly Property Conversion() As Boolean
        Get
            Return _conversion.Trim.ToUpper = "Y"
        End Get
    End Property

    Private _assetEntry As String = String.Empty
    Public ReadOnly Property AssetEntry() As Boolean
        Get
            Return _assetEntry.Trim.ToUpper = "Y"
        End Get
    End Property

    ''' <summary>
    ''' Compares without Trim, so the result depends on Fetch having trimmed the value; an empty
    ''' value gives False.
    ''' </summary>
    Private _suppressJournalEntry As String = String.Empty
    Public ReadOnly Property SuppressJournalEntry() As Boolean
        Get
            Return _suppressJournalEntry.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
    End Property

    Private _suppressJournalImport As String = String.Empty
    Public ReadOnly Property SuppressJournalImport() As Boolean
        Get
            Return _suppressJournalImport.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
    End Property

    Private _suppressAccountAllocation As String = String.Empty
    Public ReadOnly Property SuppressAccountAllocation() As Boolean
        Get
            Return _suppressAccountAllocation.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
    End Property

    ''' <summary>
    ''' The sequence and numbering values below are kept as text and are not parsed or validated
    ''' here.
    ''' </summary>
    Private _sequenceCode As String = String.Empty
    Public ReadOnly Property SequenceCode() As String
        Get
            Return _sequenceCode
        End Get
    End Property

    Private _transactionSequenceNumber As String = String.Empty
    Public ReadOnly Property TransactionSequenceNumber() As String
        Get
            Return _transactionSequenceNumber
        End Get
    End Property

    Private _inputDiscountAccount As String = String.Empty
    Public ReadOnly Property InputDiscountAccount() As String
        Get
            Return _inputDiscountAccount
        End Get
    End Property

    Private _outputDiscountAccount As String = String.Empty
    Public ReadOnly Property OutputDiscountAccount() As String
        Get
            Return _outputDiscountAccount
        End Get
    End Property

    ''' <summary>
    ''' The percent and value are held as strings; callers must convert them, and an empty string is
    ''' what both factory placeholders carry.
    ''' </summary>
    Private _discountTotalPercent As String = String.Empty
    Public ReadOnly Property DiscountTotalPercent() As String
        Get
            Return _discountTotalPercent
        End Get
    End Property

    Private _discountTotalValue As String = String.Empty
    Public ReadOnly Property DiscountTotalValue() As String
        Get
            Return _discountTotalValue
        End Get
    End Property

    ''' <summary>
    ''' Tax and stop indicators are passed through unchanged as raw strings; no meaning is assigned
    ''' to their values in this class.
    ''' </summary>
    Private _autoTaxIndicator As String = String.Empty
    Public ReadOnly Property AutoTaxIndicator() As String
        Get
            Return _autoTaxIndicator
        End Get
    End Property

    Private _taxDebitIndicator As String = String.Empty
    Public ReadOnly Property TaxDebitIndicator() As String
        Get
            Return _taxDebitIndicator
        End Get
    End Property

    Private _taxCreditIndicator As String = String.Empty
    Public ReadOnly Property TaxCreditIndicator() As String
        Get
            Return _taxCreditIndicator
        End Get
    End Property

    Private _taxCreditorTradeIndicator As String = String.Empty
    Public ReadOnly Property TaxCreditorTradeIndicator() As String
        Get
            Return _taxCreditorTradeIndicator
        End Get
    End Property

    Private _taxProfitOrLossIndicator As String = String.Empty
    Public ReadOnly Property TaxProfitOrLossIndicator() As String
        Get
            Return _taxProfitOrLossIndicator
        End Get
    End Property

    Private _taxBalanceSheetIndicator As String = String.Empty
    Public ReadOnly Property TaxBalanceSheetIndicator() As String
        Get
            Return _taxBalanceSheetIndicator
        End Get
    End Property

    Private _taxMemoIndicator As String = String.Empty
    Public ReadOnly Property TaxMemoIndicator() As String
        Get
            Return _taxMemoIndicator
        End Get
    End Property

    Private _stopCreditIndicator As String = String.Empty
    Public ReadOnly Property StopCreditIndicator() As String
        Get
            Return _stopCreditIndicator
        End Get
    End Property

    Private _stopDebitIndicator As String = String.Empty
    Public ReadOnly Property StopDebitIndicator() As String
        Get
            Return _stopDebitIndicator
        End Get
    End Property

    Private _stopCreditorTradeIndicator As String = String.Empty
    Public ReadOnly Property StopCreditorTradeIndicator() As String
        Get
            Return _stopCreditorTradeIndicator
        End Get
    End Property

    Private _stopProfitOrLossIndicator As String = String.Empty
    Public ReadOnly Property StopProfitOrLossIndicator() As String
        Get
            Return _stopProfitOrLossIndicator
        End Get
    End Property

    Private _stopBalanceSheetIndicator As String = String.Empty
    Public ReadOnly Property StopBalanceSheetIndicator() As String
        Get
            Return _stopBalanceSheetIndicator
        End Get
    End Property

    Private _stopMemoIndicator As String = String.Empty
    Public ReadOnly Property StopMemoIndicator() As String
        Get
            Return _stopMemoIndicator
        End Get
    End Property

    Private _ioTaxIndicator As String = String.Empty
    Public ReadOnly Property IoTaxIndicator() As String
        Get
            Return _ioTaxIndicator
        End Get
    End Property

    ''' <summary>
    ''' Passed through unchanged, trimmed on both ends by Fetch.
    ''' </summary>
    Private _otherAmtBalOv As String = String.Empty
    Public ReadOnly Property OtherAmtBalOv() As String
        Get
            Return _otherAmtBalOv
        End Get
    End Property

    Private _dag As String = String.Empty
    Public ReadOnly Property Dag() As String
        Get
            Return _dag
        End Get
    End Property

    Private _reportDefinition As String = String.Empty
    Public ReadOnly Property ReportDefinition() As String
        Get
            Return _reportDefinition
        End Get
    End Property

    Private _extendedDescTemplate As String = String.Empty
    Public ReadOnly Property ExtendedDescTemplate() As String
        Get
            Return _extendedDescTemplate
        End Get
    End Property

    Private _trefSequence As String = String.Empty
    Public ReadOnly Property TrefSequence() As String
        Get
            Return _trefSequence
        End Get
    End Property

    ''' <summary>
    ''' Trimmed and upper-cased before comparing with "Y", so "y" counts as True.
    ''' </summary>
    Private _pettyCashJournal As String = String.Empty
    Public ReadOnly Property PettyCashJournal() As Boolean
        Get
            Return _pettyCashJournal.Trim.ToUpper = "Y"
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Gives the CSLA base class the journal type as this object's identity value, so identity
    ''' follows the key alone.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return _journalType
    End Function

    ''' <summary>
    ''' Compares the key with ID.ToString() using VB string operators. For example, key "PURCH"
    ''' against "SALES" returns -1 and against "PURCH" returns 0. A Nothing argument makes
    ''' ID.ToString throw.
    ''' </summary>
    Public Function CompareTo(ByVal ID As Object) As Integer Implements System.IComparable.CompareTo
        If _journalType < ID.ToString Then Return -1

        If _journalType > ID.ToString Then Return 1

        Return 0
    End Function

    ''' <summary>
    ''' Clears the shared JDInfoList cache as a whole, not just this entry.
    ''' </summary>
    Public Sub InvalidateCache() Implements IInfo.InvalidateCache
        JDInfoList.InvalidateCache()
    End Sub

    ''' <summary>
    ''' Three prefix, regex and sample triplets follow. Fetch trims only their ends, so leading
    ''' spaces survive, and a leading space in a regex pattern matches a literal space.
    ''' </summary>
    Private _docNumPref1 As String = String.Empty
    Public ReadOnly Property DocNumPref1() As String
        Get
            Return _docNumPref1
        End Get
    End Property

    Private _regex1 As String = String.Empty
    Public ReadOnly Property Regex1() As String
        Get
            Return _regex1
        End Get
    End Property

    Private _sample1 As String = String.Empty
    Public ReadOnly Property Sample1() As String
        Get
            Return _sample1
        End Get
    End Property

    Private _docNumPref2 As String = String.Empty
    Public ReadOnly Property DocNumPref2() As String
        Get
            Return _docNumPref2
        End Get
    End Property

    Private _regex2 As String = String.Empty
    Public ReadOnly Property Regex2() As String
        Get
            Return _regex2
        End Get
    End Property

    Private _sample2 As String = String.Empty
    Public ReadOnly Property Sample2() As String
        Get
            Return _sample2
        End Get
    End Property

    Private _docNumPref3 As String = String.Empty
    Public ReadOnly Property DocNumPref3() As String
        Get
            Return _docNumPref3
        End Get
    End Property

    Private _regex3 As String = String.Empty
    Public ReadOnly Property Regex3() As String
        Get
            Return _regex3
        End Get
    End Property

    Private _sample3 As String = String.Empty
    Public ReadOnly Property Sample3() As String
        Get
            Return _sample3
        End Get
    End Property

    ''' <summary>
    ''' SYSTM always returns False, whatever its slots hold. Otherwise the method returns True on
    ''' the first slot from T0 to T9 that equals TCategory. For example, T3 = "A1" and TCategory
    ''' "A1" gives True. Because VB treats Nothing and "" as equal, an empty or Nothing TCategory
    ''' matches any empty slot, so the empty instance returns True for it.
    ''' </summary>
    Public Function NeedT(ByVal TCategory As String) As Boolean
        If _journalType = "SYSTM" Then Return False
        If Me.T0 = TCategory Then Return True
        If Me.T1 = TCategory Then Return True
        If Me.T2 = TCategory Then Return True
        If Me.T3 = TCategory Then Return True
        If Me.T4 = TCategory Then Return True
        If Me.T5 = TCategory Then Return True
        If Me.T6 = TCategory Then Return True
        If Me.T7 = TCategory Then Return True
        If Me.T8 = TCategory Then Return True
        If Me.T9 = TCategory Then Return True
        Return False
    End Function

#Region "Factory methods"
    ''' <summary>
    ''' The only factory that reads a row; every setting comes from Fetch.
    ''' </summary>
    Friend Shared Function GetJDInfo(ByVal dr As SSRFMSC) As JDInfo
        Return New JDInfo(dr)
    End Function

    ''' <summary>
    ''' Every setting stays empty, so all Boolean properties are False. Only the name is filled,
    ''' from the "EMPTY" resource text.
    ''' </summary>
    Friend Shared Function EmptyJDInfo() As JDInfo
        Return New JDInfo
    End Function

    ''' <summary>
    ''' Only the key and name are set; all other fields keep their empty defaults, so every flag
    ''' reads False.
    ''' </summary>
    Friend Shared Function SYSTMJDInfo() As JDInfo
        Dim reVal As New JDInfo
        reVal._journalType = "SYSTM"
        ' The name comes from SatResourceProxy.ResStr with the key "SYSTM" and is stored before
        ' Description converts it.
        reVal._journalName = velvatix.Helper.SatResourceProxy.ResStr("SYSTM")
        Return reVal
    End Function

    ''' <summary>
    ''' The constructors are Private, so instances can only come from the shared factory methods
    ''' above.
    ''' </summary>
    Private Sub New(ByVal dr As SSRFMSC)
        Fetch(dr)
    End Sub

    ''' <summary>
    ''' Leaves _journalType empty, which is what separates this placeholder from the SYSTM entry.
    ''' </summary>
    Private Sub New()
        _journalName = velvatix.Helper.SatResourceProxy.ResStr("EMPTY")
    End Sub

#End Region

    ''' <summary>
    ''' Removes trailing spaces from KEY_FIELDS and SUN_DATA once, then pulls each setting out of
    ''' SUN_DATA by a name string through ClassSchema(Of JD). Most values are trimmed on both ends.
    ''' The doc-number prefixes, regexes and samples are trimmed only at the end.
    ''' </summary>
    Private Sub Fetch(ByVal dr As SSRFMSC)
        _journalType = dr.KEY_FIELDS.TrimEnd
        Dim SUN_DATA = dr.SUN_DATA.TrimEnd

        ' The lookup names are literal strings, so renaming a field here does not change which
        ' part of SUN_DATA is read; the string must still match the name known to ClassSchema(Of
        ' JD).
        _journalName = ClassSchema(Of JD).GetSubData("_journalName", SUN_DATA).Trim()
        _journalPresetCode = ClassSchema(Of JD).GetSubData("_journalPresetCode", SUN_DATA).Trim()
        _t1 = ClassSchema(Of JD).GetSubData("_T1", SUN_DATA).Trim()
        _t2 = ClassSchema(Of JD).GetSubData("_T2", SUN_DATA).Trim()
        _t3 = ClassSchema(Of JD).GetSubData("_T3", SUN_DATA).Trim()
        _t4 = ClassSchema(Of JD).GetSubData("_T4", SUN_DATA).Trim()
        _t5 = ClassSchema(Of JD).GetSubData("_T5", SUN_DATA).Trim()
        _t6 = ClassSchema(Of JD).GetSubData("_T6", SUN_DATA).Trim()
        _t7 = ClassSchema(Of JD).GetSubData("_T7", SUN_DATA).Trim()
        _t8 = ClassSchema(Of JD).GetSubData("_T8", SUN_DATA).Trim()
        _t9 = ClassSchema(Of JD).GetSubData("_T9", SUN_DATA).Trim()
        ' _t0 is read after _t9, but each GetSubData call is independent, so the order has no
        ' effect.
        _t0 = ClassSchema(Of JD).GetSubData("_T0", SUN_DATA).Trim()

        _suppressAgeing = ClassSchema(Of JD).GetSubData("_suppressAgeing", SUN_DATA).Trim()
        _descriptionPerLine = ClassSchema(Of JD).GetSubData("_descriptionPerLine", SUN_DATA).Trim()
        _allocationMarker = ClassSchema(Of JD).GetSubData("_allocationMarker", SUN_DATA).Trim()
        _nextPeriodReversal = ClassSchema(Of JD).GetSubData("_nextPeriodReversal", SUN_DATA).Trim()
        _dueDateEntry = ClassSchema(Of JD).GetSubData("_dueDateEntry", SUN_DATA).Trim()
        _uniqueReference = ClassSchema(Of JD).GetSubData("_uniqueReference", SUN_DATA).Trim()
        _createWithoutPause = ClassSchema(Of JD).GetSubData("_createWithoutPause", SUN_DATA).Trim()
        _conversion = ClassSchema(Of JD).GetSubData("_conversion", SUN_DATA).Trim()
        _assetEntry = ClassSchema(Of JD).GetSubData("_assetEntry", SUN_DATA).Trim()
        _suppressJournalEntry = ClassSchema(Of JD).GetSubData("_suppressJournalEntry", SUN_DATA).Trim()
        _suppressJournalImport = ClassSchema(Of JD).GetSubData("_suppressJournalImport", SUN_DATA).Trim()
        _suppressAccountAllocation = ClassSchema(Of JD).GetSubData("_suppressAccountAllocation", SUN_DATA).Trim()
        _sequenceCode = ClassSchema(Of JD).GetSubData("_sequenceCode", SUN_DATA).Trim()
        _transactionSequenceNumber = ClassSchema(Of JD).GetSubData("_transactionSequenceNumber", SUN_DATA).Trim()
        _inputDiscountAccount = ClassSchema(Of JD).GetSubData("_inputDiscountAccount", SUN_DATA).Trim()
        _outputDiscountAccount = ClassSchema(Of JD).GetSubData("_outputDiscountAccount", SUN_DATA).Trim()
        _discountTotalPercent = ClassSchema(Of JD).GetSubData("_discountTotalPercent", SUN_DATA).Trim()
        _discountTotalValue = ClassSchema(Of JD).GetSubData("_discountTotalValue", SUN_DATA).Trim()
        _autoTaxIndicator = ClassSchema(Of JD).GetSubData("_autoTaxIndicator", SUN_DATA).Trim()
        _taxDebitIndicator = ClassSchema(Of JD).GetSubData("_taxDebitIndicator", SUN_DATA).Trim()
        _taxCreditIndicator = ClassSchema(Of JD).GetSubData("_taxCreditIndicator", SUN_DATA).Trim()
        _taxCreditorTradeIndicator = ClassSchema(Of JD).GetSubData("_taxCreditorTradeIndicator", SUN_DATA).Trim()
        _taxProfitOrLossIndicator = ClassSchema(Of JD).GetSubData("_taxProfitOrLossIndicator", SUN_DATA).Trim()
        _taxBalanceSheetIndicator = ClassSchema(Of JD).GetSubData("_taxBalanceSheetIndicator", SUN_DATA).Trim()
        _taxMemoIndicator = ClassSchema(Of JD).GetSubData("_taxMemoIndicator", SUN_DATA).Trim()
        _stopCreditIndicator = ClassSchema(Of JD).GetSubData("_stopCreditIndicator", SUN_DATA).Trim()
        _stopDebitIndicator = ClassSchema(Of JD).GetSubData("_stopDebitIndicator", SUN_DATA).Trim()
        _stopCreditorTradeIndicator = ClassSchema(Of JD).GetSubData("_stopCreditorTradeIndicator", SUN_DATA).Trim()
        _stopProfitOrLossIndicator = ClassSchema(Of JD).GetSubData("_stopProfitOrLossIndicator", SUN_DATA).Trim()
        _stopBalanceSheetIndicator = ClassSchema(Of JD).GetSubData("_stopBalanceSheetIndicator", SUN_DATA).Trim()
        _stopMemoIndicator = ClassSchema(Of JD).GetSubData("_stopMemoIndicator", SUN_DATA).Trim()
        _ioTaxIndicator = ClassSchema(Of JD).GetSubData("_ioTaxIndicator", SUN_DATA).Trim()
        _otherAmtBalOv = ClassSchema(Of JD).GetSubData("_otherAmtBalOv", SUN_DATA).Trim()
        _dag = ClassSchema(Of JD).GetSubData("_dag", SUN_DATA).Trim()
        _reportDefinition = ClassSchema(Of JD).GetSubData("_reportDefinition", SUN_DATA).Trim()
        _extendedDescTemplate = ClassSchema(Of JD).GetSubData("_extendedDescTemplate", SUN_DATA).Trim()
        _trefSequence = ClassSchema(Of JD).GetSubData("_trefSequence", SUN_DATA).Trim()
        _pettyCashJournal = ClassSchema(Of JD).GetSubData("_pettyCashJournal", SUN_DATA).Trim()
        ' TrimEnd only, so any leading spaces in the prefix, pattern and sample values are kept
        ' exactly as stored.
        _docNumPref1 = ClassSchema(Of JD).GetSubData("_docNumPref1", SUN_DATA).TrimEnd
        _docNumPref2 = ClassSchema(Of JD).GetSubData("_docNumPref2", SUN_DATA).TrimEnd
        _docNumPref3 = ClassSchema(Of JD).GetSubData("_docNumPref3", SUN_DATA).TrimEnd
        _regex1 = ClassSchema(Of JD).GetSubData("_regex1", SUN_DATA).TrimEnd
        _regex2 = ClassSchema(Of JD).GetSubData("_regex2", SUN_DATA).TrimEnd
        _regex3 = ClassSchema(Of JD).GetSubData("_regex3", SUN_DATA).TrimEnd
        _sample1 = ClassSchema(Of JD).GetSubData("_sample1", SUN_DATA).TrimEnd
        _sample2 = ClassSchema(Of JD).GetSubData("_sample2", SUN_DATA).TrimEnd
        _sample3 = ClassSchema(Of JD).GetSubData("_sample3", SUN_DATA).TrimEnd

    End Sub

End Class
End Namespace
