''' <summary>
''' Holds regular expression patterns as string constants, used to validate input fields such as
''' yes/no flags, category codes, periods, dates, numbers and codes, and to extract parts of text.
''' Most validation patterns are anchored with ^ and $, and many accept an empty or blank value as
''' an alternative. The extraction patterns rely on lookbehinds for a colon or an ANAL prefix
''' instead.
''' </summary>
Public Class velvatixRegex
    Public Const YesBlank As String = "[Y,y,\s]*"
    Public Const YesNoBlank As String = "[Y,y,N,n,\s]*"
    Public Const YesNo As String = "[Y,y,N,n]"
    Public Const YesBlankMinus As String = "^[Y\-\s]$|^$"
    ''' <summary>
    ''' One letter and one digit, such as "A3", or an all-blank value; the C, F, I, M and T patterns
    ''' follow the same form.
    ''' </summary>
    Public Const ACategory As String = "^[A][0-9]$|^\s*$"
    Public Const CCategory As String = "^[C][0-9]$|^\s*$"
    Public Const FCategory As String = "^[F][0-9]$|^\s*$"
    Public Const ICategory As String = "^[I][0-9]$|^\s*$"
    Public Const MCategory As String = "^[M][0-9]$|^\s*$"
    Public Const TCategory As String = "^[T][0-9]$|^\s*$"
    Public Const AnalCat As String = "^[A,T,C,I,F,M,Q,D][0-9]$"

    Public Const AccountCode As String = "^[A-Za-z][A-Za-z0-9]*$"
    Public Const BalanceOption As String = "^[OB]$"
    Public Const AccountType As String = "^[B,P,C,D,T,M]$"
    Public Const AccountSuspend As String = "^[CS\s]$|^$"
    Public Const PaymentMethod As String = "^[B,C,S,\s]$|^$"
    Public Const PaymntTrm As String = "^[M,N,\s]$|^$"

    Public Const OneDigitNumber As String = "^[0-9]{0,1}$"
    Public Const TwoDigitNumber As String = "^[0-9]{0,2}$"
    Public Const ThreeDigitNumber As String = "^[0-9]{0,3}$"
    ''' <summary>
    ''' Inside the brackets the commas are literal characters, so in this and similar patterns a
    ''' comma is accepted alongside digits, dots and spaces.
    ''' </summary>
    Public Const Number As String = "^[0-9,\.,\,,\s]*$"
    Public Const NInteger As String = "^[0-9]*$"
    Public Const IntegerString As String = "^\-[0-9]+$|^\+[0-9]+$|^[0-9]+$"
    Public Const DecimalString As String = "^[0-9,\.,\,]+$|^\-[0-9,\.,\,]+$|^\+[0-9,\.,\,]+$"
    Public Const DC As String = "^[D,C]$"
    Public Const MCOperator As String = "^[\*,\/]$"


    ''' <summary>
    ''' Accepts "3-2024", "2024/3", seven digits such as "2024003", or blanks. The relative variants
    ''' below add signed offsets such as "+2" or "-1" and the letter "C".
    ''' </summary>
    Public Const Period As String = "^[0-9]{1,3}[\-,\/,\.][0-9]{2,4}$|^[0-9]{4}[\-,\/,\.][0-9]{1,3}$|^[0-9]{7}$|^\s*$"
    Public Const PeriodRelative As String = "^[0-9]{1,3}[\-,\/,\.][0-9]{2,4}$|^[0-9]{4}[\-,\/,\.][0-9]{1,3}$|^[\+,\-][0-9]+$|^\s*$|^C$"
    Public Const PeriodRelativeFrom As String = "^[0-9]{1,3}[\-,\/,\.][0-9]{2,4}$|^[0-9]{4}[\-,\/,\.][0-9]{1,3}$|^[\-][0-9]+$|^\s*$|^C$"
    Public Const PeriodRelativeTo As String = "^[0-9]{1,3}[\-,\/,\.][0-9]{2,4}$|^[0-9]{4}[\-,\/,\.][0-9]{1,3}$|^[\+][0-9]+$|^\s*$|^C$"

    ''' <summary>
    ''' Accepts "1/2/24", "01.02.2024", eight digits such as "01022024", or blanks. DateRelative
    ''' adds signed offsets and "T".
    ''' </summary>
    Public Const EntryDate As String = "^[0-9]{1,2}[\-,\/,\.][0-9]{1,2}[\-,\/,\.][0-9]{2,4}$|^[0-9]{8}$|^\s*$"
    Public Const DateRelative As String = "^[0-9]{1,2}[\-,\/,\.][0-9]{1,2}[\-,\/,\.][0-9]{2,4}$|^[\+,-][0-9]+$|^T$|^\s*$"

    ''' <summary>
    ''' Up to two whole digits with an optional point or comma and one to three decimals, e.g. "1.5"
    ''' or "12,125", or an empty value.
    ''' </summary>
    Public Const ConvTolerance As String = "^[0-9]{0,2}[\.\,][0-9]{1,3}$|^[0-9]{0,2}$|^$"
    Public Const ConsolidateRate As String = "^[0-9,\.,\,]+$|^$"

    Public Const Telephone As String = "^[0-9,\-,\(,\),\s,\.]*$"
    Public Const BudgetCode As String = "^[B-K]$"
    Public Const LedgerCode As String = "^[A-K]$"
    Public Const SequenceMode As String = "^[A,M,D,E]$"
    'Defaults
    Public Const AssetStatus As String = "^[S,D]$|^$"
    Public Const AssetInd As String = "^[I,D,V]$|^[\s]*$"
    Public Const DepnMethod As String = "^[S,D,B,M,T,J]$|^[\s]*$"

    'Inventory /Item
    Public Const ItemAllocationMethod As String = "^[F,E,L,M,B,O,S,\s]$|^$"
    Public Const ItemUpdatePrice As String = "^[O,I,Y,\s]$|^$"
    Public Const ItemAssemblyLevel As String = "^[0-9,\s]$|^$"
    Public Const psmProcessComp As String = "^[D,P,F]$|^$|^[\s]*$"

    Public Const ItemStockTakeFreq As String = "^[0-9]*$|^$"

    Public Const YYYY_MM_DD As String = "^[0-9]{4}[\-,\/,\.][0-1][0-9][\-,\/,\.][0-3][0-9]$"
    Public Const YYYYMMDD As String = "^[0-9]{2,4}[0-1][0-9][0-3][0-9]$"

    ''' <summary>
    ''' Each alternative matches the run of allowed characters right after a colon or at the start,
    ''' so Regex.Match on "AB:CD" returns "AB", the first match.
    ''' </summary>
    Public Const Database As String = "(?<=[\:])[A-Z,0-9,\*]*|^[A-Z,0-9,\*]*"
    Public Const AlphaNumericExt As String = "(?<=[\:])[^\:]*|^[^\:]*"
    Public Const AlphaNumericExt2 As String = "(?<=[\:])[A-Z,a-z,0-9,\&,\-,\/,_,\.,\*,\s]*|^[A-Z,a-z,0-9,\&,\-,\/,_,\.,\*,\s]*"
    Public Const Mask As String = "(?<=[\:])[A-Z,a-z,0-9,\-,\/,_,\.,\*]*|^[A-Z,a-z,0-9,\-,\/,_,\.,\*]*"
    Public Const AphaNumeric As String = "[A-Z,a-z,0-9]*"
    ''' <summary>
    ''' Finds a category code such as "T2" that follows ANAL_, ANAL, Anal or any non-alphanumeric
    ''' character, e.g. in "ANAL_T2".
    ''' </summary>
    Public Const AnalysisHeader As String = "(?<=ANAL_)[A,T,M,I,C,Q,F,D][0-9]|(?<=ANAL)[A,T,M,I,C,Q,F,D][0-9]|(?<=[^A-Za-z0-9])[A,T,M,I,C,Q,F,D][0-9]|(?<=Anal)[A,T,M,I,C,Q,F,D][0-9]"

    Public Const ControlPrefix As String = "btn|bts|lab|txt"

    Public Const email As String = "[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.(com|org|net|gov|mil|biz|info|mobi|name|aero|jobs|museum|[A-Za-z]{2})"

End Class
