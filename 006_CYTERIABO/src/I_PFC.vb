''' <summary>
''' Explicit numbers fix each value; code that casts these to or from integers depends on them
''' staying as they are.
''' </summary>
Public Enum AMPairEffect As Byte
    NotAllowed = 0
    Allowed = 1
    Accumulate = 2
    Decumulate = 3
    ' The same effects under the names of the allocation pair table (NVL_AM_Combination) and of
    ' the ledger lines that read it (LQ).
    Illegal = NotAllowed
    SollMinus = Allowed
    YearCheck = Decumulate
    AccumulatToAllocBalance = Accumulate
    RemoveFromAllocBalance = Decumulate
End Enum
Public Enum ProcessingMode
    SchemaOnly = 0
    TableData = 1
    Ignore = 2
End Enum
Public Interface ICurrencyConvertable
    Function SDate() As velvatix.Helper.SmartDate ' DocDate if VELVATIX_DOC, PostingDate13 if Journal entry ... is necessary for a currency conversion
    Function SPeriod() As velvatix.Helper.SmartPeriod ' DocDate if VELVATIX_DOC, PostingDate13 if Journal entry ... is necessary for a currency conversion
    Property AccntCode() As String ' for interest rate based exchange
End Interface
Namespace LA
    Public Interface ICurrencyConverter
        Function Convert2BaseAmount(ByVal otherAmount As Decimal, ByVal spotRate As Decimal) As Decimal
        Function Convert2OtherAmount(ByVal BaseAmount As Decimal, ByVal spotRate As Decimal) As Decimal
        Function SpotRate(ByVal BaseAmount As Decimal, ByVal otherAmount As Decimal) As Decimal
        Function DefaultRate() As Decimal
        Function CurrencyCode() As String
    End Interface
    ''' <summary>
    ''' Values are implicit: No = 0, Yes = 1, NA = 2, so a variable that is never assigned holds
    ''' No.
    ''' </summary>
    Public Enum TriState
        No
        Yes
        NA
    End Enum
    ''' <summary>
    ''' Values are implicit from NA = 0 to SystemGenerated = 5, so a variable that is never
    ''' assigned holds NA.
    ''' </summary>
    Public Enum JOrigin
        NA
        KeyIn
        Imported
        FromHeld
        FromRough
        SystemGenerated
    End Enum
    ''' <summary>
    ''' Friend, so this enum is visible only inside this assembly.
    ''' </summary>
    Friend Enum JStatus
        NewJ
        Hold
        Rough
        toPost
        toPostRough
        toHold
    End Enum
End Namespace
''' <summary>
''' No member has the value 1, so casting 1 gives an unnamed value. Create is 0 here but 1 in
''' PDXStatus.
''' </summary>
Public Enum MSGStatus ' for Mail Sent list and mail Received List
    Create = 0
    Approved = 2
    Cancel = 3
    Review = 4
    ' The same statuses under the names of a message's approval and denial (MSG).
    AnswerConfirmed = Approved
    RejectionConfirmed = Cancel
End Enum
Public Enum PDXStatus ' for Physical Document Exchange status
    Create = 1
    Approved = 2
    Cancel = 3
    Review = 4
End Enum
Public Enum InfoStatus ' for Inforecord status
    Open = 0
    Close = 1
    Suspense = 2
End Enum
Namespace PI
    Public Enum MIDest
        Hold = 0
        Movement = 1
    End Enum
    Public Enum IARule
        FIFO = 0
        FEFO = 1
        LIFO = 2
        Manual = 3
        NoIA = 4
    End Enum
End Namespace
Public Interface IDocLink
    Function Get_DOL_Reference() As String
    Function Get_TransType() As String
End Interface
Public Interface ILockable
    Function isLocked() As Boolean
    Function isLockedBy() As String
    Function LockingMessage() As String
    Function isLockedsomeWhereInFamily() As Boolean
    Function LockMe() As Boolean
    Function LockMyFamily() As Boolean
End Interface
Public Interface IQueryWorkSheet
    ''' <summary>
    ''' Declared without As, so it returns Object.
    ''' </summary>
    Function PostRevision(Optional ByVal zPostOption As Boolean = False) ' so that QWorkSheet can initiate a FullPost of current data or choice
    Function IsolatedFileName() As String
    Sub UnlockAll()
    Function ExtendedDescriptn() As String
    Function IconName() As String
    Function myFullName() As String
    Function myCommands() As String()
    Function CommandOf(ByVal shortcut As String) As String
End Interface
''' <summary>
''' Rule priorities: a rule runs before those of a higher number, and when it breaks they are
''' skipped, so a Critical1 rule stops the rules of the default priority 0.
''' </summary>
Public Enum RulePriority
    Critical1 = -1
    Low = 1
End Enum
Public Enum velvatixPaymentType
    Payment = 1
    Debit = 2
End Enum
