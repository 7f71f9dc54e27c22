Imports System.Data.SqlClient
Imports System.ComponentModel.DataObjectMethodType
Imports System.Collections.Generic
Imports velvatix.Helper
Imports Csla
Imports System.Security.Permissions
Imports System.Security
Imports Csla.Data
Imports Csla.Validation
Imports Csla.Validation.CommonRules
Imports velvatix

Namespace LA
''' <summary>
''' Editable CSLA business object for one record keyed by a journal type string. Data comes in
''' through FetchObject from velvatix_JD_Select. It changes through property setters, which mark the
''' object dirty and rerun the rules for that property. It goes out through AddInsertParameters,
''' which packs the fields into _data for the shared insert/update procedure. Serializable is
''' required because the data portal moves the whole object, with all its fields, between client and
''' server.
''' </summary>
<Serializable()> _
Public Class JD
    Inherits BusinessBase(Of JD)
    Implements IGenPartObject

#Region " Define Resources "
    ''' <summary>
    ''' Schema name handed to every TableSchema.SetSubData call when the fields are packed for
    ''' saving. FetchObject unpacks through ClassSchema(Of JD) by field name, so each name written
    ''' under this schema must be the same string FetchObject reads back.
    ''' </summary>
    Public Const RES_SchemaJD As String = "SCHEMAJD"
#End Region

#Region " Foreign References "
#End Region

#Region " Properties "

#Region " SUN Fixed Properties "
    Private _DTB As String = Context.velvatixContext.CurrentBECode
    Public Const _SUNTB As String = "AJD"
#End Region

#Region " Shared "
    Private _journalType As String = String.Empty
#End Region

#Region " Company Specific "
#Region " Generic "

    ''' <summary>
    ''' DataObjectField(True, False) declares the key as a primary key and not an identity column to
    ''' data-binding tools such as an ObjectDataSource.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property JournalType() As String
        Get
            CanReadProperty("JournalType", True)
            Return _journalType
        End Get
    End Property

    Private _lookup As String = String.Empty
    ''' <summary>
    ''' Every string property follows this pattern. Nothing is stored as empty, and
    ''' PropertyHasChanged fires only when the value really differs, so assigning the same value
    ''' leaves IsDirty unchanged.
    ''' </summary>
    Public Property Lookup() As String
        Get
            CanReadProperty("Lookup", True)
            Return _lookup
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Lookup", True)
            If value Is Nothing Then value = String.Empty
            If Not _lookup.Equals(value) Then
                _lookup = value
                PropertyHasChanged("Lookup")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Filled from the UPDATED column by FetchObject through SmartDate.Text. Saves do not send it,
    ''' so a value set through Updated lasts only until the object is reloaded.
    ''' </summary>
    Private _updated As SmartDate
    ''' <summary>
    ''' Exposed as text through SmartDate, so an empty string means an empty date rather than a
    ''' minimum date.
    ''' </summary>
    Public Property Updated() As String
        Get
            CanReadProperty("Updated", True)
            Return _updated.Text
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Updated", True)
            If value Is Nothing Then value = String.Empty
            If Not _updated.Text.Equals(value) Then
                _updated.Text = value
                PropertyHasChanged("Updated")
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Journal_Name has its own column on fetch, but saving writes this value only into the packed
    ''' _data. The same split holds for every field from JournalName down to ReportDefinition.
    ''' </summary>
    Private _journalName As String = String.Empty
    Public Property JournalName() As String
        Get
            CanReadProperty("JournalName", True)
            Return _journalName
        End Get
        Set(ByVal value As String)
            CanWriteProperty("JournalName", True)
            If value Is Nothing Then value = String.Empty
            If Not _journalName.Equals(value) Then
                _journalName = value
                PropertyHasChanged("JournalName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' No format rule is registered for the preset code, so any text is accepted and it never
    ''' affects IsValid.
    ''' </summary>
    Private _journalPresetCode As String = String.Empty
    Public Property JournalPresetCode() As String
        Get
            CanReadProperty("JournalPresetCode", True)
            Return _journalPresetCode
        End Get
        Set(ByVal value As String)
            CanWriteProperty("JournalPresetCode", True)
            If value Is Nothing Then value = String.Empty
            If Not _journalPresetCode.Equals(value) Then
                _journalPresetCode = value
                PropertyHasChanged("JournalPresetCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' T1 to T9 and T0 share one pattern rule. The setter stores any text. A value such as "X1" is
    ''' kept but breaks the rule, IsSavable turns False, and Save then throws before any database
    ''' call.
    ''' </summary>
    Private _T1 As String = String.Empty
    Public Property T1() As String
        Get
            CanReadProperty("T1", True)
            Return _T1
        End Get
        Set(ByVal value As String)
            CanWriteProperty("T1", True)
            If value Is Nothing Then value = String.Empty
            If Not _T1.Equals(value) Then
                _T1 = value
                PropertyHasChanged("T1")
            End If
        End Set
    End Property

    Private _T2 As String = String.Empty
    Public Property T2() As String
        Get
            CanReadProperty("T2", True)
            Return _T2
        End Get
        Set(ByVal value As String)
            CanWriteProperty("T2", True)
            If value Is Nothing Then value = String.Empty
            If Not _T2.Equals(value) Then
                _T2 = value
                PropertyHasChanged("T2")
            End If
        End Set
    End Property

    Private _T3 As String = String.Empty
    Public Property T3() As String
        Get
            CanReadProperty("T3", True)
            Return _T3
        End Get
        Set(ByVal value As String)
            CanWriteProperty("T3", True)
            If value Is Nothing Then value = String.Empty
            If Not _T3.Equals(value) Then
                _T3 = value
                PropertyHasChanged("T3")
            End If
        End Set
    End Property

    Private _T4 As String = String.Empty
    Public Property T4() As String
        Get
            CanReadProperty("T4", True)
            Return _T4
        End Get
        Set(ByVal value As String)
            CanWriteProperty("T4", True)
            If value Is Nothing Then value = String.Empty
            If Not _T4.Equals(value) Then
                _T4 = value
                PropertyHasChanged("T4")
            End If
        End Set
    End Property

    Private _T5 As String = String.Empty
    Public Property T5() As String
        Get
            CanReadProperty("T5", True)
            Return _T5
        End Get
        Set(ByVal value As String)
            CanWriteProperty("T5", True)
            If value Is Nothing Then value = String.Empty
            If Not _T5.Equals(value) Then
                _T5 = value
                PropertyHasChanged("T5")
            End If
        End Set
    End Property

    Private _T6 As String = String.Empty
    Public Property T6() As String
        Get
            CanReadProperty("T6", True)
            Return _T6
        End Get
        Set(ByVal value As String)
            CanWriteProperty("T6", True)
            If value Is Nothing Then value = String.Empty
            If Not _T6.Equals(value) Then
                _T6 = value
                PropertyHasChanged("T6")
            End If
        End Set
    End Property

    Private _T7 As String = String.Empty
    Public Property T7() As String
        Get
            CanReadProperty("T7", True)
            Return _T7
        End Get
        Set(ByVal value As String)
            CanWriteProperty("T7", True)
            If value Is Nothing Then value = String.Empty
            If Not _T7.Equals(value) Then
                _T7 = value
                PropertyHasChanged("T7")
            End If
        End Set
    End Property

    Private _T8 As String = String.Empty
    Public Property T8() As String
        Get
            CanReadProperty("T8", True)
            Return _T8
        End Get
        Set(ByVal value As String)
            CanWriteProperty("T8", True)
            If value Is Nothing Then value = String.Empty
            If Not _T8.Equals(value) Then
                _T8 = value
                PropertyHasChanged("T8")
            End If
        End Set
    End Property

    Private _T9 As String = String.Empty
    Public Property T9() As String
        Get
            CanReadProperty("T9", True)
            Return _T9
        End Get
        Set(ByVal value As String)
            CanWriteProperty("T9", True)
            If value Is Nothing Then value = String.Empty
            If Not _T9.Equals(value) Then
                _T9 = value
                PropertyHasChanged("T9")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same rule as T1 to T9. FetchObject trims the column on both sides, so a stored " T0 " loads
    ''' as "T0" and passes.
    ''' </summary>
    Private _T0 As String = String.Empty
    Public Property T0() As String
        Get
            CanReadProperty("T0", True)
            Return _T0
        End Get
        Set(ByVal value As String)
            CanWriteProperty("T0", True)
            If value Is Nothing Then value = String.Empty
            If Not _T0.Equals(value) Then
                _T0 = value
                PropertyHasChanged("T0")
            End If
        End Set
    End Property

    ''' <summary>
    ''' No rule covers SuppressAgeing, so unlike the other Suppress values it accepts any text,
    ''' including "N".
    ''' </summary>
    Private _suppressAgeing As String = String.Empty
    Public Property SuppressAgeing() As String
        Get
            CanReadProperty("SuppressAgeing", True)
            Return _suppressAgeing
        End Get
        Set(ByVal value As String)
            CanWriteProperty("SuppressAgeing", True)
            If value Is Nothing Then value = String.Empty
            If Not _suppressAgeing.Equals(value) Then
                _suppressAgeing = value
                PropertyHasChanged("SuppressAgeing")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the raw one-character code. Trimming in FetchObject turns a stored single space into
    ''' "", which also passes the rule.
    ''' </summary>
    Private _descriptionPerLine As String = String.Empty
    Public Property DescriptionPerLine() As String
        Get
            CanReadProperty("DescriptionPerLine", True)
            Return _descriptionPerLine
        End Get
        Set(ByVal value As String)
            CanWriteProperty("DescriptionPerLine", True)
            If value Is Nothing Then value = String.Empty
            If Not _descriptionPerLine.Equals(value) Then
                _descriptionPerLine = value
                PropertyHasChanged("DescriptionPerLine")
            End If
        End Set
    End Property

    ''' <summary>
    ''' AllocationMarker has no rule and is saved exactly as set, with null turned into "".
    ''' </summary>
    Private _allocationMarker As String = String.Empty
    Public Property AllocationMarker() As String
        Get
            CanReadProperty("AllocationMarker", True)
            Return _allocationMarker
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AllocationMarker", True)
            If value Is Nothing Then value = String.Empty
            If Not _allocationMarker.Equals(value) Then
                _allocationMarker = value
                PropertyHasChanged("AllocationMarker")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raw text behind AutoReverse. Setting "N" here keeps "N", and AutoReverse then reads False.
    ''' Setting "y" also reads False, because only an exact uppercase "Y" counts.
    ''' </summary>
    Private _nextPeriodReversal As String = String.Empty
    Public Property NextPeriodReversal() As String
        Get
            CanReadProperty("NextPeriodReversal", True)
            Return _nextPeriodReversal
        End Get
        Set(ByVal value As String)
            CanWriteProperty("NextPeriodReversal", True)
            If value Is Nothing Then value = String.Empty
            If Not _nextPeriodReversal.Equals(value) Then
                _nextPeriodReversal = value
                PropertyHasChanged("NextPeriodReversal")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the same stored flag as NextPeriodReversal. Only "Y" reads as True. Setting
    ''' False stores "", so a stored "N" stays "N" until it is set True and then False. The change
    ''' notice is raised for AutoReverse, not NextPeriodReversal.
    ''' </summary>
    Public Property AutoReverse() As Boolean
        Get
            CanReadProperty("AutoReverse", True)
            Return _nextPeriodReversal = "Y"
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AutoReverse", True)
            ' Compares the current truth value with the request before touching the field. Setting
            ' True when "Y" is stored, or False when "N" or "" is stored, changes nothing and
            ' raises no notice, so IsDirty stays as it was.
            If (_nextPeriodReversal = "Y") <> value Then
                If value Then _nextPeriodReversal = "Y" Else _nextPeriodReversal = String.Empty
                PropertyHasChanged("AutoReverse")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Raw value from Due_Date_Entry. Because FetchObject trims it, a stored " Y" loads as "Y" and
    ''' reads True, but a stored "y" reads False.
    ''' </summary>
    Private _dueDateEntry As String = String.Empty
    ''' <summary>
    ''' Same flag pattern as AutoReverse: only "Y" is True, and False is stored as "".
    ''' </summary>
    Public Property DueDateEntry() As Boolean
        Get
            CanReadProperty("DueDateEntry", True)
            Return _dueDateEntry = "Y"
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("DueDateEntry", True)
            If (_dueDateEntry = "Y") <> value Then
                If value Then _dueDateEntry = "Y" Else _dueDateEntry = String.Empty
                PropertyHasChanged("DueDateEntry")
            End If
        End Set
    End Property


    ''' <summary>
    ''' As with DueDateEntry, the Boolean is derived on each read from the text field. Clearing it
    ''' stores "", and packing then saves "" under "_uniqueReference".
    ''' </summary>
    Private _uniqueReference As String = String.Empty
    Public Property UniqueReference() As Boolean
        Get
            CanReadProperty("UniqueReference", True)
            Return _uniqueReference = "Y"
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("UniqueReference", True)
            If (_uniqueReference = "Y") <> value Then
                If value Then _uniqueReference = "Y" Else _uniqueReference = String.Empty
                PropertyHasChanged("UniqueReference")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept as text, not as a Boolean like its neighbours. Its rule accepts any run of Y, y and
    ''' whitespace, so "", "y" and "YY" all pass while "N" breaks the rule.
    ''' </summary>
    Private _createWithoutPause As String = String.Empty
    Public Property CreateWithoutPause() As String
        Get
            CanReadProperty("CreateWithoutPause", True)
            Return _createWithoutPause
        End Get
        Set(ByVal value As String)
            CanWriteProperty("CreateWithoutPause", True)
            If value Is Nothing Then value = String.Empty
            If Not _createWithoutPause.Equals(value) Then
                _createWithoutPause = value
                PropertyHasChanged("CreateWithoutPause")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Conversion follows the "Y"-only flag pattern. If a record is loaded with "N" and the flag is
    ''' never set, the save packs "N" back unchanged.
    ''' </summary>
    Private _conversion As String = String.Empty
    Public Property Conversion() As Boolean
        Get
            CanReadProperty("Conversion", True)
            Return _conversion = "Y"
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("Conversion", True)
            If (_conversion = "Y") <> value Then
                If value Then _conversion = "Y" Else _conversion = String.Empty
                PropertyHasChanged("Conversion")
            End If
        End Set
    End Property


    ''' <summary>
    ''' AssetEntry follows the same flag pattern: a fresh object reads False, and setting True
    ''' stores "Y".
    ''' </summary>
    Private _assetEntry As String = String.Empty
    Public Property AssetEntry() As Boolean
        Get
            CanReadProperty("AssetEntry", True)
            Return _assetEntry = "Y"
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AssetEntry", True)
            If (_assetEntry = "Y") <> value Then
                If value Then _assetEntry = "Y" Else _assetEntry = String.Empty
                PropertyHasChanged("AssetEntry")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This value and the next two share the Y/y/whitespace rule with CreateWithoutPause. An object
    ''' holding "N" in any of them is invalid and cannot be saved until the value is cleared or set
    ''' to "Y".
    ''' </summary>
    Private _suppressJournalEntry As String = String.Empty
    Public Property SuppressJournalEntry() As String
        Get
            CanReadProperty("SuppressJournalEntry", True)
            Return _suppressJournalEntry
        End Get
        Set(ByVal value As String)
            CanWriteProperty("SuppressJournalEntry", True)
            If value Is Nothing Then value = String.Empty
            If Not _suppressJournalEntry.Equals(value) Then
                _suppressJournalEntry = value
                PropertyHasChanged("SuppressJournalEntry")
            End If
        End Set
    End Property

    Private _suppressJournalImport As String = String.Empty
    Public Property SuppressJournalImport() As String
        Get
            CanReadProperty("SuppressJournalImport", True)
            Return _suppressJournalImport
        End Get
        Set(ByVal value As String)
            CanWriteProperty("SuppressJournalImport", True)
            If value Is Nothing Then value = String.Empty
            If Not _suppressJournalImport.Equals(value) Then
                _suppressJournalImport = value
                PropertyHasChanged("SuppressJournalImport")
            End If
        End Set
    End Property

    Private _suppressAccountAllocation As String = String.Empty
    Public Property SuppressAccountAllocation() As String
        Get
            CanReadProperty("SuppressAccountAllocation", True)
            Return _suppressAccountAllocation
        End Get
        Set(ByVal value As String)
            CanWriteProperty("SuppressAccountAllocation", True)
            If value Is Nothing Then value = String.Empty
            If Not _suppressAccountAllocation.Equals(value) Then
                _suppressAccountAllocation = value
                PropertyHasChanged("SuppressAccountAllocation")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as text. This class neither parses it nor checks its format, so "" and non-numeric text
    ''' are both stored.
    ''' </summary>
    Private _sequenceCode As String = String.Empty
    Public Property SequenceCode() As String
        Get
            CanReadProperty("SequenceCode", True)
            Return _sequenceCode
        End Get
        Set(ByVal value As String)
            CanWriteProperty("SequenceCode", True)
            If value Is Nothing Then value = String.Empty
            If Not _sequenceCode.Equals(value) Then
                _sequenceCode = value
                PropertyHasChanged("SequenceCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' As with SequenceCode, there is no rule and no conversion. The value is packed exactly as
    ''' set, after null becomes "".
    ''' </summary>
    Private _transactionSequenceNumber As String = String.Empty
    Public Property TransactionSequenceNumber() As String
        Get
            CanReadProperty("TransactionSequenceNumber", True)
            Return _transactionSequenceNumber
        End Get
        Set(ByVal value As String)
            CanWriteProperty("TransactionSequenceNumber", True)
            If value Is Nothing Then value = String.Empty
            If Not _transactionSequenceNumber.Equals(value) Then
                _transactionSequenceNumber = value
                PropertyHasChanged("TransactionSequenceNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Account codes are not validated in this class. Any code is accepted and saved as set, and
    ''' the same holds for the output account below.
    ''' </summary>
    Private _inputDiscountAccount As String = String.Empty
    Public Property InputDiscountAccount() As String
        Get
            CanReadProperty("InputDiscountAccount", True)
            Return _inputDiscountAccount
        End Get
        Set(ByVal value As String)
            CanWriteProperty("InputDiscountAccount", True)
            If value Is Nothing Then value = String.Empty
            If Not _inputDiscountAccount.Equals(value) Then
                _inputDiscountAccount = value
                PropertyHasChanged("InputDiscountAccount")
            End If
        End Set
    End Property

    Private _outputDiscountAccount As String = String.Empty
    Public Property OutputDiscountAccount() As String
        Get
            CanReadProperty("OutputDiscountAccount", True)
            Return _outputDiscountAccount
        End Get
        Set(ByVal value As String)
            CanWriteProperty("OutputDiscountAccount", True)
            If value Is Nothing Then value = String.Empty
            If Not _outputDiscountAccount.Equals(value) Then
                _outputDiscountAccount = value
                PropertyHasChanged("OutputDiscountAccount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Percent and value are stored as text and never converted. A value such as "12.5" is kept
    ''' character for character, and nothing here enforces a range or a relation to
    ''' DiscountTotalValue.
    ''' </summary>
    Private _discountTotalPercent As String = String.Empty
    Public Property DiscountTotalPercent() As String
        Get
            CanReadProperty("DiscountTotalPercent", True)
            Return _discountTotalPercent
        End Get
        Set(ByVal value As String)
            CanWriteProperty("DiscountTotalPercent", True)
            If value Is Nothing Then value = String.Empty
            If Not _discountTotalPercent.Equals(value) Then
                _discountTotalPercent = value
                PropertyHasChanged("DiscountTotalPercent")
            End If
        End Set
    End Property

    Private _discountTotalValue As String = String.Empty
    Public Property DiscountTotalValue() As String
        Get
            CanReadProperty("DiscountTotalValue", True)
            Return _discountTotalValue
        End Get
        Set(ByVal value As String)
            CanWriteProperty("DiscountTotalValue", True)
            If value Is Nothing Then value = String.Empty
            If Not _discountTotalValue.Equals(value) Then
                _discountTotalValue = value
                PropertyHasChanged("DiscountTotalValue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Tax and Stop indicator strings that follow are plain text fields with no rule. Each is
    ''' read from its own column, trimmed on both sides, and saved into the packed data under its
    ''' field name.
    ''' </summary>
    Private _autoTaxIndicator As String = String.Empty
    Public Property AutoTaxIndicator() As String
        Get
            CanReadProperty("AutoTaxIndicator", True)
            Return _autoTaxIndicator
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AutoTaxIndicator", True)
            If value Is Nothing Then value = String.Empty
            If Not _autoTaxIndicator.Equals(value) Then
                _autoTaxIndicator = value
                PropertyHasChanged("AutoTaxIndicator")
            End If
        End Set
    End Property

    Private _taxDebitIndicator As String = String.Empty
    Public Property TaxDebitIndicator() As String
        Get
            CanReadProperty("TaxDebitIndicator", True)
            Return _taxDebitIndicator
        End Get
        Set(ByVal value As String)
            CanWriteProperty("TaxDebitIndicator", True)
            If value Is Nothing Then value = String.Empty
            If Not _taxDebitIndicator.Equals(value) Then
                _taxDebitIndicator = value
                PropertyHasChanged("TaxDebitIndicator")
            End If
        End Set
    End Property

    Private _taxCreditIndicator As String = String.Empty
    Public Property TaxCreditIndicator() As String
        Get
            CanReadProperty("TaxCreditIndicator", True)
            Return _taxCreditIndicator
        End Get
        Set(ByVal value As String)
            CanWriteProperty("TaxCreditIndicator", True)
            If value Is Nothing Then value = String.Empty
            If Not _taxCreditIndicator.Equals(value) Then
                _taxCreditIndicator = value
                PropertyHasChanged("TaxCreditIndicator")
            End If
        End Set
    End Property

    Private _taxCreditorTradeIndicator As String = String.Empty
    Public Property TaxCreditorTradeIndicator() As String
        Get
            CanReadProperty("TaxCreditorTradeIndicator", True)
            Return _taxCreditorTradeIndicator
        End Get
        Set(ByVal value As String)
            CanWriteProperty("TaxCreditorTradeIndicator", True)
            If value Is Nothing Then value = String.Empty
            If Not _taxCreditorTradeIndicator.Equals(value) Then
                _taxCreditorTradeIndicator = value
                PropertyHasChanged("TaxCreditorTradeIndicator")
            End If
        End Set
    End Property

    Private _taxProfitOrLossIndicator As String = String.Empty
    Public Property TaxProfitOrLossIndicator() As String
        Get
            CanReadProperty("TaxProfitOrLossIndicator", True)
            Return _taxProfitOrLossIndicator
        End Get
        Set(ByVal value As String)
            CanWriteProperty("TaxProfitOrLossIndicator", True)
            If value Is Nothing Then value = String.Empty
            If Not _taxProfitOrLossIndicator.Equals(value) Then
                _taxProfitOrLossIndicator = value
                PropertyHasChanged("TaxProfitOrLossIndicator")
            End If
        End Set
    End Property

    Private _taxBalanceSheetIndicator As String = String.Empty
    Public Property TaxBalanceSheetIndicator() As String
        Get
            CanReadProperty("TaxBalanceSheetIndicator", True)
            Return _taxBalanceSheetIndicator
        End Get
        Set(ByVal value As String)
            CanWriteProperty("TaxBalanceSheetIndicator", True)
            If value Is Nothing Then value = String.Empty
            If Not _taxBalanceSheetIndicator.Equals(value) Then
                _taxBalanceSheetIndicator = value
                PropertyHasChanged("TaxBalanceSheetIndicator")
            End If
        End Set
    End Property

    Private _taxMemoIndicator As String = String.Empty
    Public Property TaxMemoIndicator() As String
        Get
            CanReadProperty("TaxMemoIndicator", True)
            Return _taxMemoIndicator
        End Get
        Set(ByVal value As String)
            CanWriteProperty("TaxMemoIndicator", True)
            If value Is Nothing Then value = String.Empty
            If Not _taxMemoIndicator.Equals(value) Then
                _taxMemoIndicator = value
                PropertyHasChanged("TaxMemoIndicator")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Stop indicators mirror the Tax indicators name for name. Nothing in this class ties a
    ''' Stop value to its Tax counterpart.
    ''' </summary>
    Private _stopCreditIndicator As String = String.Empty
    Public Property StopCreditIndicator() As String
        Get
            CanReadProperty("StopCreditIndicator", True)
            Return _stopCreditIndicator
        End Get
        Set(ByVal value As String)
            CanWriteProperty("StopCreditIndicator", True)
            If value Is Nothing Then value = String.Empty
            If Not _stopCreditIndicator.Equals(value) Then
                _stopCreditIndicator = value
                PropertyHasChanged("StopCreditIndicator")
            End If
        End Set
    End Property

    Private _stopDebitIndicator As String = String.Empty
    Public Property StopDebitIndicator() As String
        Get
            CanReadProperty("StopDebitIndicator", True)
            Return _stopDebitIndicator
        End Get
        Set(ByVal value As String)
            CanWriteProperty("StopDebitIndicator", True)
            If value Is Nothing Then value = String.Empty
            If Not _stopDebitIndicator.Equals(value) Then
                _stopDebitIndicator = value
                PropertyHasChanged("StopDebitIndicator")
            End If
        End Set
    End Property

    Private _stopCreditorTradeIndicator As String = String.Empty
    Public Property StopCreditorTradeIndicator() As String
        Get
            CanReadProperty("StopCreditorTradeIndicator", True)
            Return _stopCreditorTradeIndicator
        End Get
        Set(ByVal value As String)
            CanWriteProperty("StopCreditorTradeIndicator", True)
            If value Is Nothing Then value = String.Empty
            If Not _stopCreditorTradeIndicator.Equals(value) Then
                _stopCreditorTradeIndicator = value
                PropertyHasChanged("StopCreditorTradeIndicator")
            End If
        End Set
    End Property

    Private _stopProfitOrLossIndicator As String = String.Empty
    Public Property StopProfitOrLossIndicator() As String
        Get
            CanReadProperty("StopProfitOrLossIndicator", True)
            Return _stopProfitOrLossIndicator
        End Get
        Set(ByVal value As String)
            CanWriteProperty("StopProfitOrLossIndicator", True)
            If value Is Nothing Then value = String.Empty
            If Not _stopProfitOrLossIndicator.Equals(value) Then
                _stopProfitOrLossIndicator = value
                PropertyHasChanged("StopProfitOrLossIndicator")
            End If
        End Set
    End Property

    Private _stopBalanceSheetIndicator As String = String.Empty
    Public Property StopBalanceSheetIndicator() As String
        Get
            CanReadProperty("StopBalanceSheetIndicator", True)
            Return _stopBalanceSheetIndicator
        End Get
        Set(ByVal value As String)
            CanWriteProperty("StopBalanceSheetIndicator", True)
            If value Is Nothing Then value = String.Empty
            If Not _stopBalanceSheetIndicator.Equals(value) Then
                _stopBalanceSheetIndicator = value
                PropertyHasChanged("StopBalanceSheetIndicator")
            End If
        End Set
    End Property

    Private _stopMemoIndicator As String = String.Empty
    Public Property StopMemoIndicator() As String
        Get
            CanReadProperty("StopMemoIndicator", True)
            Return _stopMemoIndicator
        End Get
        Set(ByVal value As String)
            CanWriteProperty("StopMemoIndicator", True)
            If value Is Nothing Then value = String.Empty
            If Not _stopMemoIndicator.Equals(value) Then
                _stopMemoIndicator = value
                PropertyHasChanged("StopMemoIndicator")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Handled like the Tax group: read from its own column on fetch and packed on save, with no
    ''' rule.
    ''' </summary>
    Private _ioTaxIndicator As String = String.Empty
    Public Property IoTaxIndicator() As String
        Get
            CanReadProperty("IoTaxIndicator", True)
            Return _ioTaxIndicator
        End Get
        Set(ByVal value As String)
            CanWriteProperty("IoTaxIndicator", True)
            If value Is Nothing Then value = String.Empty
            If Not _ioTaxIndicator.Equals(value) Then
                _ioTaxIndicator = value
                PropertyHasChanged("IoTaxIndicator")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read from Other_Amt_Bal_Ov and saved under "_otherAmtBalOv". No rule applies.
    ''' </summary>
    Private _otherAmtBalOv As String = String.Empty
    Public Property OtherAmtBalOv() As String
        Get
            CanReadProperty("OtherAmtBalOv", True)
            Return _otherAmtBalOv
        End Get
        Set(ByVal value As String)
            CanWriteProperty("OtherAmtBalOv", True)
            If value Is Nothing Then value = String.Empty
            If Not _otherAmtBalOv.Equals(value) Then
                _otherAmtBalOv = value
                PropertyHasChanged("OtherAmtBalOv")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read from the DAG column and saved under "_dag". No rule applies.
    ''' </summary>
    Private _dag As String = String.Empty
    Public Property Dag() As String
        Get
            CanReadProperty("Dag", True)
            Return _dag
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Dag", True)
            If value Is Nothing Then value = String.Empty
            If Not _dag.Equals(value) Then
                _dag = value
                PropertyHasChanged("Dag")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Checked by the RDInfoList rule registered in AddSharedCommonRules, which runs again each
    ''' time this setter reports a change. FetchObject keeps leading blanks here, so "  R1" loaded
    ''' from the database is checked as "  R1".
    ''' </summary>
    Private _reportDefinition As String = String.Empty
    Public Property ReportDefinition() As String
        Get
            CanReadProperty("ReportDefinition", True)
            Return _reportDefinition
        End Get
        Set(ByVal value As String)
            CanWriteProperty("ReportDefinition", True)
            If value Is Nothing Then value = String.Empty
            If Not _reportDefinition.Equals(value) Then
                _reportDefinition = value
                PropertyHasChanged("ReportDefinition")
            End If
        End Set
    End Property

    Private _pettyCashJournal As String = String.Empty
    ''' <summary>
    ''' Stored only in the packed SUN_DATA string, not in a column of its own. Only "Y" reads as
    ''' True.
    ''' </summary>
    Public Property PettyCashJournal() As Boolean
        Get
            ' FetchObject applies only TrimEnd to the unpacked value, so a packed " Y" keeps its
            ' leading blank and reads False here.
            Return _pettyCashJournal = "Y"
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("PettyCashJournal", True)
            If (_pettyCashJournal = "Y") <> value Then
                If value Then _pettyCashJournal = "Y" Else _pettyCashJournal = String.Empty
                PropertyHasChanged("PettyCashJournal")
            End If
        End Set
    End Property

    Private _data As String = String.Empty

#End Region

#End Region

#Region " Validation Rules "

    ''' <summary>
    ''' Registers the field-format rules. Each T0 to T9 value must be "T" followed by one digit, or
    ''' blank. For example, "T3" and "   " pass, while "t3", "T" and "T10" fail.
    ''' </summary>
    Private Sub AddSharedCommonRules()
        'Add validation rules that are shared between all objects

        ValidationRules.AddRule(AddressOf RegExMatch, New RegExRuleArgs("T0", "^[T][0-9]$|^\s*$"))
        ValidationRules.AddRule(AddressOf RegExMatch, New RegExRuleArgs("T1", "^[T][0-9]$|^\s*$"))
        ValidationRules.AddRule(AddressOf RegExMatch, New RegExRuleArgs("T2", "^[T][0-9]$|^\s*$"))
        ValidationRules.AddRule(AddressOf RegExMatch, New RegExRuleArgs("T3", "^[T][0-9]$|^\s*$"))
        ValidationRules.AddRule(AddressOf RegExMatch, New RegExRuleArgs("T4", "^[T][0-9]$|^\s*$"))
        ValidationRules.AddRule(AddressOf RegExMatch, New RegExRuleArgs("T5", "^[T][0-9]$|^\s*$"))
        ValidationRules.AddRule(AddressOf RegExMatch, New RegExRuleArgs("T6", "^[T][0-9]$|^\s*$"))
        ValidationRules.AddRule(AddressOf RegExMatch, New RegExRuleArgs("T7", "^[T][0-9]$|^\s*$"))
        ValidationRules.AddRule(AddressOf RegExMatch, New RegExRuleArgs("T8", "^[T][0-9]$|^\s*$"))
        ValidationRules.AddRule(AddressOf RegExMatch, New RegExRuleArgs("T9", "^[T][0-9]$|^\s*$"))


        ' DescriptionPerLine accepts exactly one "Y", "-" or whitespace character, or the empty
        ' string. For example, "YY" breaks the rule.
        ValidationRules.AddRule(AddressOf RegExMatch, New RegExRuleArgs("DescriptionPerLine", "^[Y\-\s]$|^$"))

        ' Unlike the DescriptionPerLine rule, these four accept repeated characters and a
        ' lowercase y, and the star also lets the empty string pass.
        ValidationRules.AddRule(AddressOf RegExMatch, New RegExRuleArgs("CreateWithoutPause", "^[Yy\s]*$"))
        ValidationRules.AddRule(AddressOf RegExMatch, New RegExRuleArgs("SuppressJournalEntry", "^[Yy\s]*$"))
        ValidationRules.AddRule(AddressOf RegExMatch, New RegExRuleArgs("SuppressJournalImport", "^[Yy\s]*$"))
        ValidationRules.AddRule(AddressOf RegExMatch, New RegExRuleArgs("SuppressAccountAllocation", "^[Yy\s]*$"))


        ' This rule comes from RDInfoList rather than CommonRules. Because it is registered
        ' against ReportDefinition, CSLA reruns it whenever that property reports a change and on
        ' every full CheckRules call.
        ValidationRules.AddRule(AddressOf RDInfoList.LiveOrEmptyCode, "ReportDefinition")

    End Sub

    ''' <summary>
    ''' CSLA calls this to collect the validation rules; every rule for this type is added through
    ''' AddSharedCommonRules before the base call.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()
        'Add validation rules that are specific to this object

        AddSharedCommonRules()

        MyBase.AddBusinessRules()

    End Sub

#End Region

#Region " Authorisation Rules "

    ''' <summary>
    ''' No per-property roles are registered, so the CanReadProperty and CanWriteProperty calls in
    ''' the accessors allow every caller.
    ''' </summary>
    Protected Overrides Sub AddAuthorizationRules()

    End Sub

    ''' <summary>
    ''' Permission keys are the full type name, with ".CREATE", ".AMEND" or ".DELETE" appended for
    ''' the write checks. Renaming or moving the class changes every key.
    ''' </summary>
    Public Shared Function CanGetObject() As Boolean
        Return Security.Permission.isPermited(GetType(JD).ToString)
    End Function

    Public Shared Function CanAddObject() As Boolean
        ' For a full type name ending in "LA.JD", this checks the key ending in "LA.JD.CREATE".
        ' ToUpper only affects the suffix, so the type part keeps its own case.
        Return Security.Permission.isPermited(String.Format("{0}.{1}", GetType(JD).ToString, "Create".ToUpper))
    End Function

    Public Shared Function CanEditObject() As Boolean
        Return Security.Permission.isPermited(String.Format("{0}.{1}", GetType(JD).ToString, "Amend".ToUpper))
    End Function

    Public Shared Function CanDeleteObject() As Boolean
        Return Security.Permission.isPermited(String.Format("{0}.{1}", GetType(JD).ToString, "Delete".ToUpper))
    End Function

#End Region

#Region " Factory Methods "

    ''' <summary>
    ''' Calls the constructor directly and bypasses DataPortal.Create, so no rules are checked and
    ''' JournalType stays empty. CSLA still treats the object as new, so a save takes the insert
    ''' path.
    ''' </summary>
    Public Shared Function BlankJD() As JD
        Return New JD()
    End Function

    ''' <summary>
    ''' The key is fixed at creation. JournalType has no setter, so a different key needs a new
    ''' object or CloneJD.
    ''' </summary>
    Public Shared Function NewJD(ByVal journalType As String) As JD

        ' Creating a journal type that already exists in the database of the current business
        ' entity raises a SecurityException with the NOACCESS message. The check runs before any
        ' object is built.
        If KeyDuplicated(journalType) Then Throw New System.Security.SecurityException(String.Format(SatResourceProxy.ResStr("NOACCESS"), SatResourceProxy.ResStr("JD")))

        ' The RunLocal attribute on DataPortal_Create keeps this call in the caller's process, so
        ' no connection is opened for a new object.
        Return DataPortal.Create(Of JD)(New Criteria(journalType))

    End Function

    ''' <summary>
    ''' Delegates to NewJD, so the duplicate check and its exception apply here too.
    ''' </summary>
    Public Shared Function NewBO(ByVal journalType As String) As JD
        Return NewJD(journalType)
    End Function

    ''' <summary>
    ''' If velvatix_JD_Select returns no row, no exception is raised. The object comes back with
    ''' empty fields, JournalType included, and CSLA marks it as an existing record.
    ''' </summary>
    Public Shared Function GetJD(ByVal journalType As String) As JD
        Return DataPortal.Fetch(Of JD)(New Criteria(journalType))
    End Function

    ''' <summary>
    ''' Delegates to GetJD, with the same behavior when no row is found.
    ''' </summary>
    Public Shared Function GetBO(ByVal journalType As String) As JD
        Return GetJD(journalType)
    End Function

    ''' <summary>
    ''' Deletes by key without fetching first. The procedure runs whether or not a row with that key
    ''' exists, and the completion hook clears the cache afterwards when it runs on a server.
    ''' </summary>
    Public Shared Sub DeleteJD(ByVal journalType As String)
        DataPortal.Delete(New Criteria(journalType))
    End Sub

#End Region

#Region " Base Overrides "

    ''' <summary>
    ''' CSLA uses this value for object identity, so two JD objects with the same journal type
    ''' compare as equal.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return _journalType
    End Function

    ''' <summary>
    ''' Refuses to save a clean or invalid object, with a resource-based message, before anything is
    ''' sent. ApplyEdit commits any open edit level first, so the saved copy holds the latest
    ''' values.
    ''' </summary>
    Public Overrides Function Save() As JD
        If Not IsDirty Then Throw New Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
        If Not IsSavable Then Throw New Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("JD")))
        MyBase.ApplyEdit()
        ' Clears the cached list on the calling side. The data portal hook below clears it only
        ' when the portal actually runs on a server.
        JDInfoList.InvalidateCache()
        ' MyBase.Save returns the object produced by the data portal, which may be a different
        ' instance. Callers must carry on with the returned object.
        Return MyBase.Save
    End Function
#End Region

#Region " Standard Overrides "
    ''' <summary>
    ''' Copies every field under a new key and marks the copy new, so saving it inserts a record
    ''' instead of updating the source. ApplyEdit leaves the clone with no open edit level.
    ''' </summary>
    Public Function CloneJD(ByVal CloningCode As String) As JD
        Dim clone As JD
        ' CSLA's Clone copies through serialization, so the clone gets its own copy of every
        ' field, _DTB and _data included.
        clone = MyBase.Clone
        ' The key is changed on the clone only. No duplicate check like NewJD's runs here, so an
        ' existing code is not caught before saving.
        clone._journalType = CloningCode
        ' MarkNew also marks the object dirty. Save's IsDirty check therefore passes, and
        ' DataPortal_Insert is chosen over DataPortal_Update.
        clone.MarkNew()
        clone.ApplyEdit()
        Return clone
    End Function
#End Region

#Region " Data Access "

    ''' <summary>
    ''' Serializable because it travels through the data portal to wherever the fetch, create or
    ''' delete runs.
    ''' </summary>
    <Serializable()> _
      Private Class Criteria
        ''' <summary>
        ''' The key for fetch, create and delete. It is the only value the data portal carries for
        ''' those calls.
        ''' </summary>
        Public JournalType As String


        Public Sub New(ByVal journalType As String)
            Me.JournalType = journalType

        End Sub
    End Class

    ''' <summary>
    ''' Runs in the caller's process without a database trip. Checking rules at once lets a new
    ''' object report broken rules before any edit.
    ''' </summary>
    <RunLocal()> _
    Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
        'Initialize parent properties
        _journalType = criteria.JournalType
        ' Rules are checked right after the key is set, so the validity state reflects the new
        ' key.
        ValidationRules.CheckRules()
    End Sub

    ''' <summary>
    ''' Each fetch opens and disposes its own connection. Using closes it even when the reader or
    ''' FetchObject throws.
    ''' </summary>
    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
        'Fetch business object using passed criteria
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
    End Sub

    ''' <summary>
    ''' Runs the select on the connection opened by DataPortal_Fetch, fills the fields, then checks
    ''' the rules while the reader is still open.
    ''' </summary>
    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        'Fetch business object using passed criteria
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            ' Only the key and the entity code from _DTB are passed. The table code is not sent to
            ' this procedure.
            cm.CommandText = "velvatix_JD_Select"
            cm.Parameters.AddWithValue("@Journal_Type", criteria.JournalType)
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            ' SafeDataReader returns an empty string for a database null in GetString, so the Trim
            ' calls in FetchObject receive a string rather than Nothing.
            Using dr As New SafeDataReader(cm.ExecuteReader)
                FetchObject(dr)
                ' Rules are re-run after loading, because fetched data does not go through the
                ' property setters that normally trigger them.
                ValidationRules.CheckRules()
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Reads only the first row and ignores any extra rows. With no row, every field keeps its
    ''' current value.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As SafeDataReader)
        'Fetch business object using passed DataReader

        If dr.Read Then

            'Fill all Fields
            _journalType = dr.GetString("Journal_Type").Trim
            _lookup = dr.GetString("LOOKUP").Trim
            ' Assigning Text lets SmartDate parse the column, and an empty column gives an empty
            ' date.
            _updated.Text = dr.GetString("UPDATED").Trim
            _journalName = dr.GetString("Journal_Name").Trim
            _journalPresetCode = dr.GetString("Journal_Preset_Code").Trim
            _T1 = dr.GetString("T1").Trim
            _T2 = dr.GetString("T2").Trim
            _T3 = dr.GetString("T3").Trim
            _T4 = dr.GetString("T4").Trim
            _T5 = dr.GetString("T5").Trim
            _T6 = dr.GetString("T6").Trim
            _T7 = dr.GetString("T7").Trim
            _T8 = dr.GetString("T8").Trim
            _T9 = dr.GetString("T9").Trim
            _T0 = dr.GetString("T0").Trim
            _suppressAgeing = dr.GetString("Suppress_Ageing").Trim
            _descriptionPerLine = dr.GetString("Description_Per_Line").Trim
            _allocationMarker = dr.GetString("Allocation_Marker").Trim
            _nextPeriodReversal = dr.GetString("Next_Period_Reversal").Trim
            _dueDateEntry = dr.GetString("Due_Date_Entry").Trim
            _uniqueReference = dr.GetString("Unique_Reference").Trim
            _createWithoutPause = dr.GetString("Create_Without_Pause").Trim
            _conversion = dr.GetString("Conversion").Trim
            _assetEntry = dr.GetString("Asset_Entry").Trim
            _suppressJournalEntry = dr.GetString("Suppress_Journal_Entry").Trim
            _suppressJournalImport = dr.GetString("Suppress_Journal_Import").Trim
            _suppressAccountAllocation = dr.GetString("Suppress_Account_Allocation").Trim
            _sequenceCode = dr.GetString("Sequence_Code").Trim
            _transactionSequenceNumber = dr.GetString("Transaction_Sequence_Number").Trim
            _inputDiscountAccount = dr.GetString("Input_Discount_Account").Trim
            _outputDiscountAccount = dr.GetString("Output_Discount_Account").Trim
            _discountTotalPercent = dr.GetString("Discount_Total_Percent").Trim
            _discountTotalValue = dr.GetString("Discount_Total_Value").Trim
            _autoTaxIndicator = dr.GetString("Auto_Tax_Indicator").Trim
            _taxDebitIndicator = dr.GetString("Tax_Debit_Indicator").Trim
            _taxCreditIndicator = dr.GetString("Tax_Credit_Indicator").Trim
            _taxCreditorTradeIndicator = dr.GetString("Tax_Creditor_Trade_Indicator").Trim
            _taxProfitOrLossIndicator = dr.GetString("Tax_Profit_or_Loss_Indicator").Trim
            _taxBalanceSheetIndicator = dr.GetString("Tax_Balance_Sheet_Indicator").Trim
            _taxMemoIndicator = dr.GetString("Tax_Memo_Indicator").Trim
            _stopCreditIndicator = dr.GetString("Stop_Credit_Indicator").Trim
            _stopDebitIndicator = dr.GetString("Stop_Debit_Indicator").Trim
            _stopCreditorTradeIndicator = dr.GetString("Stop_Creditor_Trade_Indicator").Trim
            _stopProfitOrLossIndicator = dr.GetString("Stop_Profit_or_Loss_Indicator").Trim
            _stopBalanceSheetIndicator = dr.GetString("Stop_Balance_Sheet_Indicator").Trim
            _stopMemoIndicator = dr.GetString("Stop_Memo_Indicator").Trim
            _ioTaxIndicator = dr.GetString("IO_Tax_Indicator").Trim
            _otherAmtBalOv = dr.GetString("Other_Amt_Bal_Ov").Trim
            _dag = dr.GetString("DAG").Trim
            ' Only trailing blanks are removed here and on SUN_DATA, so leading spaces are kept.
            ' All other columns are trimmed on both sides.
            _reportDefinition = dr.GetString("Report_Definition").TrimEnd
            _data = dr.GetString("SUN_DATA").TrimEnd

            'Read Properties from Data
            _pettyCashJournal = ClassSchema(Of JD).GetSubData("_pettyCashJournal", _data).TrimEnd
            _docNumPref1 = ClassSchema(Of JD).GetSubData("_docNumPref1", _data).TrimEnd
            _docNumPref2 = ClassSchema(Of JD).GetSubData("_docNumPref2", _data).TrimEnd
            _docNumPref3 = ClassSchema(Of JD).GetSubData("_docNumPref3", _data).TrimEnd

            _regex1 = ClassSchema(Of JD).GetSubData("_regex1", _data).TrimEnd
            _regex2 = ClassSchema(Of JD).GetSubData("_regex2", _data).TrimEnd
            _regex3 = ClassSchema(Of JD).GetSubData("_regex3", _data).TrimEnd

            _sample1 = ClassSchema(Of JD).GetSubData("_sample1", _data).TrimEnd
            _sample2 = ClassSchema(Of JD).GetSubData("_sample2", _data).TrimEnd
            _sample3 = ClassSchema(Of JD).GetSubData("_sample3", _data).TrimEnd

        End If

    End Sub

    ''' <summary>
    ''' CSLA calls this when a new object is saved; the connection is opened here and handed to
    ''' ExecuteInsert.
    ''' </summary>
    Protected Overrides Sub DataPortal_Insert()
        'insert new object
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteInsert(cn)
        End Using
    End Sub

    ''' <summary>
    ''' Opened and disposed per call. No transaction spans this with other writes.
    ''' </summary>
    Private Sub ExecuteInsert(ByVal cn As SqlConnection)
        'insert new object
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            ' Insert and update share this procedure and the same parameters. Nothing sent by this
            ' class tells the two cases apart.
            cm.CommandText = "velvatix_SSRFMSC_InsertUpdate"
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()
        End Using
    End Sub
    Private Sub AddInsertParameters(ByVal cm As SqlCommand)

        ' _DTB is the value captured when this instance was constructed, and _SUNTB fixes the
        ' table for the shared procedure.
        cm.Parameters.AddWithValue("@SUN_DB", _DTB)
        cm.Parameters.AddWithValue("@SUN_TB", _SUNTB)

        cm.Parameters.AddWithValue("@LOOKUP", _lookup)
        ' UPDATED is always stamped with today's date on insert and update. The Updated property's
        ' own value is never sent.
        Dim UpDTE As SmartDate = New SmartDate(Today)
        ' Today has no time part, so the stamp is midnight of the current local date, and two
        ' saves on the same day send the same value.
        cm.Parameters.AddWithValue("@UPDATED", UpDTE.DBValue)

        ' The journal type is the record key for the shared insert/update and delete procedures.
        ' Both paths must pass the same value under @KEY_FIELDS.
        cm.Parameters.AddWithValue("@KEY_FIELDS", _journalType)

        ' Every field is written into the packed string by name before the string is sent,
        ' including fields that FetchObject reads back from their own columns. Adding a property
        ' means adding it here and, if it has no column, to FetchObject as well.
        TableSchema.SetSubData(RES_SchemaJD, "_journalName", _journalName, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_journalPresetCode", _journalPresetCode, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_T0", _T0, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_T1", _T1, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_T2", _T2, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_T3", _T3, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_T4", _T4, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_T5", _T5, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_T6", _T6, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_T7", _T7, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_T8", _T8, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_T9", _T9, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_suppressAgeing", _suppressAgeing, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_descriptionPerLine", _descriptionPerLine, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_allocationMarker", _allocationMarker, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_nextPeriodReversal", _nextPeriodReversal, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_dueDateEntry", _dueDateEntry, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_uniqueReference", _uniqueReference, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_createWithoutPause", _createWithoutPause, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_conversion", _conversion, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_assetEntry", _assetEntry, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_suppressJournalEntry", _suppressJournalEntry, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_suppressJournalImport", _suppressJournalImport, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_suppressAccountAllocation", _suppressAccountAllocation, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_sequenceCode", _sequenceCode, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_transactionSequenceNumber", _transactionSequenceNumber, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_inputDiscountAccount", _inputDiscountAccount, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_outputDiscountAccount", _outputDiscountAccount, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_discountTotalPercent", _discountTotalPercent, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_discountTotalValue", _discountTotalValue, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_autoTaxIndicator", _autoTaxIndicator, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_taxDebitIndicator", _taxDebitIndicator, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_taxCreditIndicator", _taxCreditIndicator, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_taxCreditorTradeIndicator", _taxCreditorTradeIndicator, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_taxProfitOrLossIndicator", _taxProfitOrLossIndicator, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_taxBalanceSheetIndicator", _taxBalanceSheetIndicator, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_taxMemoIndicator", _taxMemoIndicator, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_stopCreditIndicator", _stopCreditIndicator, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_stopDebitIndicator", _stopDebitIndicator, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_stopCreditorTradeIndicator", _stopCreditorTradeIndicator, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_stopProfitOrLossIndicator", _stopProfitOrLossIndicator, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_stopBalanceSheetIndicator", _stopBalanceSheetIndicator, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_stopMemoIndicator", _stopMemoIndicator, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_ioTaxIndicator", _ioTaxIndicator, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_otherAmtBalOv", _otherAmtBalOv, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_dag", _dag, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_reportDefinition", _reportDefinition, _data)

        ' PettyCashJournal and the three document number sets below have no columns, so these
        ' writes are their only route into the database.
        TableSchema.SetSubData(RES_SchemaJD, "_pettyCashJournal", _pettyCashJournal, _data)

        TableSchema.SetSubData(RES_SchemaJD, "_docNumPref1", _docNumPref1, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_regex1", _regex1, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_sample1", _sample1, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_docNumPref2", _docNumPref2, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_regex2", _regex2, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_sample2", _sample2, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_docNumPref3", _docNumPref3, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_regex3", _regex3, _data)
        TableSchema.SetSubData(RES_SchemaJD, "_sample3", _sample3, _data)

        ' Added only after all the packing, because AddWithValue takes the string present at this
        ' moment. Strings are immutable, so a parameter added earlier would not see later changes
        ' to _data.
        cm.Parameters.AddWithValue("@SUN_DATA", _data)

    End Sub

    ''' <summary>
    ''' CSLA calls this when an existing record is saved. The connection is opened before the dirty
    ''' check, so a clean object still opens one.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()
        'update object
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ' A clean object causes no database call, even if Save is reached by another route.
            If MyBase.IsDirty Then ExecuteUpdate(cn)
        End Using
    End Sub

    ''' <summary>
    ''' Builds the same command as ExecuteInsert; only the calling override differs.
    ''' </summary>
    Private Sub ExecuteUpdate(ByVal cn As SqlConnection)
        'update object
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            ' Update sends exactly the same parameters to the same procedure as insert. Any
            ' parameter change made in AddInsertParameters applies to both.
            cm.CommandText = "velvatix_SSRFMSC_InsertUpdate"
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Deleting the current object reuses the criteria path, so both delete routes send identical
    ''' parameters.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()
        DataPortal_Delete(New Criteria(_journalType))
    End Sub

    Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)
        'delete object
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteDelete(cn, criteria)
        End Using
    End Sub

    Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        'delete object
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            ' Delete also goes through a shared procedure, addressed by @SUN_DB, @SUN_TB and
            ' @KEY_FIELDS like the insert/update call.
            cm.CommandText = "velvatix_SSRFMSC_Delete"
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            cm.Parameters.AddWithValue("@SUN_TB", _SUNTB)
            ' The key comes from the criteria, not from _journalType, so the static DeleteJD route
            ' works on a fresh instance. On that route, _DTB comes from the instance the data
            ' portal constructs for the call.
            cm.Parameters.AddWithValue("@KEY_FIELDS", criteria.JournalType)
            cm.ExecuteNonQuery()
        End Using
    End Sub


    ''' <summary>
    ''' CSLA raises this after each data portal operation on this type, fetch and create included.
    ''' The cache is cleared only where the code runs on a server; a client-side save clears it in
    ''' Save instead.
    ''' </summary>
    Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As DataPortalEventArgs)
        'Invalidate cache if updates are done into the engine
        If ApplicationContext.ExecutionLocation = ApplicationContext.ExecutionLocations.Server Then
            JDInfoList.InvalidateCache()
        End If
    End Sub


    ''' <summary>
    ''' Answers from the cached list, not the database. A type saved elsewhere may not appear until
    ''' JDInfoList is reloaded.
    ''' </summary>
    Public Shared Function Exists(ByVal journalType As String) As Boolean
        ' ContainsCode fills LItem with the matching entry, but only the Boolean result is
        ' returned.
        Dim LCode As String = journalType
        Dim LItem As JDInfo = Nothing
        Return JDInfoList.ContainsCode(LCode, LItem)
    End Function

    Private Shared Function KeyDuplicated(ByVal journalType As String) As Boolean
        ' This asks the database through a command object. Exists instead answers from the cached
        ' JDInfoList, so the two can disagree until the cache is refreshed.
        Dim LCmd As ExistsCommand = DataPortal.Execute(Of ExistsCommand)(New ExistsCommand(Context.velvatixContext.CurrentBECode, journalType))
        Return LCmd.Exists
    End Function

    ''' <summary>
    ''' Serializable because it is executed through the data portal. _DTB is supplied by the caller
    ''' rather than taken from the business object.
    ''' </summary>
    <Serializable()> _
    Private Class ExistsCommand
        Inherits CommandBase
        ''' <summary>
        ''' Copies of the entity code and the key, carried with the command through the data portal.
        ''' </summary>
        Private _DTB As String = String.Empty
        Private _journalType As String = String.Empty

        ''' <summary>
        ''' Stays False until DataPortal_Execute runs. DataPortal.Execute returns the executed copy,
        ''' which is why KeyDuplicated reads Exists from its result.
        ''' </summary>
        Private mExists As Boolean

        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property
        Public Sub New(ByVal DTB As String, ByVal journalType As String)
            _DTB = DTB
            _journalType = journalType
        End Sub

        ''' <summary>
        ''' Runs wherever the data portal executes the command, with a connection of its own.
        ''' </summary>
        Protected Overrides Sub DataPortal_Execute()
            'Check if exists
            Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
                cn.Open()
                Using cm As SqlClient.SqlCommand = cn.CreateCommand
                    cm.CommandType = CommandType.StoredProcedure
                    cm.CommandText = "velvatix_JD_Exists"
                    cm.Parameters.AddWithValue("@SUN_DB", _DTB)
                    cm.Parameters.AddWithValue("@Journal_Type", _journalType)
                    ' When the procedure returns no row, ExecuteScalar gives Nothing, which CInt
                    ' turns into 0, so the key counts as absent.
                    Dim count As Integer = CInt(cm.ExecuteScalar())
                    ' Any positive count counts as existing.
                    mExists = (count > 0)
                End Using
            End Using
        End Sub

    End Class

#End Region

    Public Function CommandOf(ByVal shortcut As String) As String Implements velvatix.Helper.IGenPartObject.CommandOf
        ' Delegates to the shared Action helper; this object adds no commands of its own.
        Return Action.CommandOf(shortcut)
    End Function
    ''' <summary>
    ''' Always fetches a fresh copy from the database by key.
    ''' </summary>
    Public Function IGenPartObject_getBO(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO
        Return JD.GetJD(id)
    End Function
    Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands
        ' Returns the standard reference command set shared through Action.
        Return Action.StandardReferenceCommands
    End Function
    Public Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName
        ' Returns the same full type name that prefixes the permission keys in CanGetObject and
        ' the other permission checks.
        Return Me.GetType.ToString
    End Function

    Public Function myName() As String Implements velvatix.Helper.IGenPartObject.myName
        ' The same literal serves as the resource key for the messages in NewJD and Save.
        Return "JD"
    End Function
    Public Function myQueryList() As System.Collections.IList Implements velvatix.Helper.IGenPartObject.myQueryList
        ' Returns the cached list that Exists also consults, so both see the same snapshot.
        Return JDInfoList.GetJDInfoList
    End Function
#Region " xxf "

    'XXF common properties and methods


    Private _docNumPref1 As String = String.Empty
    ''' <summary>
    ''' Stored only inside the packed SUN_DATA string, together with Regex1 and Sample1 as a set.
    ''' The same applies to sets 2 and 3.
    ''' </summary>
    Public Property DocNumPref1() As String
        Get
            Return _docNumPref1
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _docNumPref1.Equals(value) Then
                _docNumPref1 = value
                PropertyHasChanged("DocNumPref1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as text and packed under "_regex1". Nothing in this class compiles it or matches
    ''' Sample1 against it, so any pattern text is saved as given.
    ''' </summary>
    Private _regex1 As String = String.Empty
    Public Property Regex1() As String
        Get
            Return _regex1
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Regex1", True)
            If value Is Nothing Then value = String.Empty
            If Not _regex1.Equals(value) Then
                _regex1 = value
                PropertyHasChanged("Regex1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Packed under "_sample1" and read back with TrimEnd, so a reload drops trailing blanks from a
    ''' sample but keeps leading ones.
    ''' </summary>
    Private _sample1 As String = String.Empty
    Public Property Sample1() As String
        Get
            Return _sample1
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Sample1", True)
            If value Is Nothing Then value = String.Empty
            If Not _sample1.Equals(value) Then
                _sample1 = value
                PropertyHasChanged("Sample1")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Second set, handled like the first: packed only, and read back with TrimEnd.
    ''' </summary>
    Private _docNumPref2 As String = String.Empty
    Public Property DocNumPref2() As String
        Get
            Return _docNumPref2
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _docNumPref2.Equals(value) Then
                _docNumPref2 = value
                PropertyHasChanged("DocNumPref2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like Regex1, kept as text with no check of its own.
    ''' </summary>
    Private _regex2 As String = String.Empty
    Public Property Regex2() As String
        Get
            Return _regex2
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Regex2", True)
            If value Is Nothing Then value = String.Empty
            If Not _regex2.Equals(value) Then
                _regex2 = value
                PropertyHasChanged("Regex2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Packed under "_sample2"; its trailing blanks do not survive a reload.
    ''' </summary>
    Private _sample2 As String = String.Empty
    Public Property Sample2() As String
        Get
            Return _sample2
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Sample2", True)
            If value Is Nothing Then value = String.Empty
            If Not _sample2.Equals(value) Then
                _sample2 = value
                PropertyHasChanged("Sample2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Third set, packed under "_docNumPref3" alongside its pattern and sample.
    ''' </summary>
    Private _docNumPref3 As String = String.Empty
    Public Property DocNumPref3() As String
        Get
            Return _docNumPref3
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _docNumPref3.Equals(value) Then
                _docNumPref3 = value
                PropertyHasChanged("DocNumPref3")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept as text like Regex1 and Regex2; no rule is registered for any of the three patterns.
    ''' </summary>
    Private _regex3 As String = String.Empty
    Public Property Regex3() As String
        Get
            Return _regex3
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Regex3", True)
            If value Is Nothing Then value = String.Empty
            If Not _regex3.Equals(value) Then
                _regex3 = value
                PropertyHasChanged("Regex3")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last of the packed-only fields; like the other samples, it loses trailing blanks on reload.
    ''' </summary>
    Private _sample3 As String = String.Empty
    Public Property Sample3() As String
        Get
            Return _sample3
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Sample3", True)
            If value Is Nothing Then value = String.Empty
            If Not _sample3.Equals(value) Then
                _sample3 = value
                PropertyHasChanged("Sample3")
            End If
        End Set
    End Property


#End Region


#Region " xxo "

#End Region

End Class
End Namespace
