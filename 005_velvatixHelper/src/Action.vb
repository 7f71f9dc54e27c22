''' <summary>
''' Defines the string identifiers for toolbar and menu commands as constants. It groups some of
''' them into shared arrays of commands for each kind of screen. It also maps typed shortcut codes
''' back to those identifiers. Callers compare or dispatch on the constant values, which mostly
''' repeat the name without its underscore but not always: _OverrideBudgetChecking is "OverrideBC"
''' and _JE is "JVJE". CommandOf and VECommandOf are two separate lookups over partly overlapping
''' codes, so one code can mean different commands, as "P" gives _Post in the first and _Previous in
''' the second; both return String.Empty for an unknown code, which callers must treat as no
''' command.
''' </summary>
Public Class Action
    Public Const _ZoomIn As String = "ZoomIn"
    Public Const _ZoomOut As String = "ZoomOut"
    Public Const _Excel As String = "Excel"
    Public Const _ExcelF As String = "ExcelF"

    'Primary List of commands
    Public Const _ItemAllocation As String = "ItemAllocation"
    Public Const _RegisterDB As String = "RegisterDB"
    Public Const _Exit As String = "Exit"
    Public Const _Escape As String = "Escape"
    Public Const _Help As String = "Help"
    Public Const _HelpWriter As String = "HelpWriter"


    'TOOLBAR COMMANDS
    '================
    'Primary commands
    Public Const _AmendDetails As String = "AmendDetails"
    Public Const _AmendReference As String = "AmendReference"
    Public Const _AmendSystemJournal As String = "AmendSystemJournal"
    Public Const _AmendJournalOfOtherUser As String = "AmendJournalOfOtherUser"
    Public Const _Amend As String = "Amend"
    Public Const _VATIN As String = "VATIN"
    Public Const _VATOUT As String = "VATOUT"

    Public Const _Report As String = "Report"
    Public Const _Print As String = "Print"
    Public Const _SaveAsPdf As String = "SaveAsPdf"
    Public Const _SignPdfDocument As String = "SignPdfDocument"
    Public Const _SaveQD As String = "SaveQD"

    Public Const _FilterSelection As String = "FilterSelection"

    '======
    ' Allocate
    '======
    Public Const _Split As String = "Split"
    Public Const _Document As String = "Document"
    Public Const _AmendAllocation As String = "AmendAllocation"
    Public Const _Select As String = "Select"
    Public Const _Complete As String = "Complete"
    Public Const _MatchBaseAmount As String = "MatchBaseAmount"
    Public Const _MatchTransactionAmount As String = "MatchTransactionAmount"

    '======
    ' Payment
    Public Const _GeneratePayment As String = "GeneratePayment"

    Public Const _GenerateDebit As String = "GenerateDebit"

    '======
    'Post
    '======
    Public Const _Post As String = "Post"
    Public Const _PostRevision As String = "PostRevision"
    Public Const _PostRough As String = "PostRough"
    Public Const _PostReversal As String = "PostReversal"
    'Post Comands for TemplateOnly
    Public Const _ZPost As String = "zPost"
    Public Const _ZPostRevision As String = "zPostRevision"

    '======
    'Budget Checking
    '======
    Public Const _OverrideBudgetChecking As String = "OverrideBC"
    Public Const _ViewBudgetStatus As String = "ViewBudgetStatus"

    Public Const _Recall As String = "Recall"


    Public Const _Import As String = "Import"

    Public Const _First As String = "First"
    Public Const _Previous As String = "Previous"
    Public Const _Next As String = "Next"
    Public Const _Last As String = "Last"
    Public Const _PageUp As String = "PageUp"
    Public Const _PageDown As String = "PageDown"
    Public Const _NavPosition As String = "NavPosition"

    Public Const _View As String = "View"
    Public Const _ZView As String = "ZView"
    Public Const _Copy As String = "Copy"
    Public Const _Delete As String = "Delete"
    Public Const _Clear As String = "Clear"
    Public Const _Create As String = "Create"
    Public Const _CreateSuppress As String = "CreateSuppress"
    Public Const _Hold As String = "Hold"

    ''' <summary>
    ''' The name capitalises the X but the value is plain "Explode"; matching is always done on the
    ''' value.
    ''' </summary>
    Public Const _eXplode As String = "Explode"
    Public Const _Extract As String = "Extract"
    Public Const _Test As String = "Test"

    '========
    ' Document
    '========
    Public Const _ExtendedDescriptn As String = "ExtendedDescriptn"

    Public Const _TransferIn As String = "TransferIn"
    Public Const _TransferOut As String = "TransferOut"

    Public Const _Examine As String = "Examine"
    Public Const _Query As String = "Query"
    Public Const _ClearDown As String = "ClearDown"

    '=======
    ' Audit
    '=======
    Public Const _ReportAudit As String = "ReportAudit"

    '=========================
    'COMMON MENU OPTIONS
    '=========================
    Public Const _DrillToAccount As String = "cmnDrillToAccount"
    ''' <summary>
    ''' This value and the drill and layout values that follow carry the "cmn" prefix in the string
    ''' itself, while _NoFilter and _Preview do not, so code matching on these must use the
    ''' constants rather than the bare names.
    ''' </summary>
    Public Const _DrillToJournal As String = "cmnDrillToJournal"
    Public Const _DrillToAsset As String = "cmnDrillToAsset"
    Public Const _DrillToItem As String = "cmnDrillToItem"
    Public Const _DrillDown As String = "cmnDrillDown"
    Public Const _SaveLayout As String = "cmnSaveLayout"
    Public Const _ResetLayout As String = "cmnResetLayout"
    Public Const _NoFilter As String = "NoFilter"
    Public Const _Preview As String = "Preview"

    '=========================
    'JOURNAL Menu Options
    '=========================
    Public Const _MarkAsInterfaced As String = "MarkAsInterfaced"
    ''' <summary>
    ''' These are ten parallel amend commands that differ only in the trailing digit 0 to 9, and
    ''' each value equals its name without the underscore.
    ''' </summary>
    Public Const _AmendT0 As String = "AmendT0"
    Public Const _AmendT1 As String = "AmendT1"
    Public Const _AmendT2 As String = "AmendT2"
    Public Const _AmendT3 As String = "AmendT3"
    Public Const _AmendT4 As String = "AmendT4"
    Public Const _AmendT5 As String = "AmendT5"
    Public Const _AmendT6 As String = "AmendT6"
    Public Const _AmendT7 As String = "AmendT7"
    Public Const _AmendT8 As String = "AmendT8"
    Public Const _AmendT9 As String = "AmendT9"

    '=========================
    'MATERIAL Menu Options
    '=========================
    Public Const _OverrideInsufficientStock As String = "OverrideNegativeBalance"

    '=========================
    'WORKFLOW Menu Options
    '=========================
    Public Const _Start As String = "Start"
    Public Const _Run As String = "Run"
    Public Const _Refresh As String = "Refresh"
    Public Const _Reset As String = "Reset"
    Public Const _Detail As String = "Detail"
    Public Const _Release As String = "Release"

    '========================
    'Menu Upload and Download
    '========================
    Public Const _Upload As String = "Upload"
    Public Const _Download As String = "Download"

    '=======================
    'Menu Item Close
    '=======================
    Public Const _Close As String = "Close"


    '==========================================================================================
    'DEPRECIATION LIST
    '==========================================================================================
    Public Const _CalculateDepn As String = "CalculateDepn"
    Public Const _Mark4Disposal As String = "Mark4Disposal"
    Public Const _Dispose As String = "Dispose"
    Public Const _PostDepn As String = "PostDepn"
    Public Const _PrintLabel As String = "PrintLabel"


    '========================================
    'ASSET DEPRECIATION REPORT
    '========================================
    Public Const _PreviewDepnPlan As String = "PreviewDepnPlan"
    Public Const _PreviewDispose As String = "PreviewDispose"

    'From SatGrid
    '============
    Public Const _AQ As String = "AQ"
    Public Const _AL As String = "AL"
    Public Const _IQ As String = "IQ"
    Public Const _SQ As String = "SQ"
    Public Const _CV As String = "CV"
    Public Const _DC As String = "DC"
    Public Const _WriteSQL As String = "WriteSQL"
    Public Const _HeadFoot As String = "HeadFoot"
    Public Const _viewHeld As String = "ViewHeld"
    ''' <summary>
    ''' The value is "JVJE" rather than the "JE" the name suggests.
    ''' </summary>
    Public Const _JE As String = "JVJE"
    Public Const _NewPeriod As String = "NewPeriod"

    Public Const _ResetPassword As String = "ResetPassword"
    Public Const _AddKeyWord As String = "AddKeyWord"
    Public Const _Design As String = "Design"

    ''' <summary>
    ''' These are the commands offered on standard reference screens. Each of the seven has a code
    ''' in CommandOf: C, A, E, D, O, TI and TO.
    ''' </summary>
    Public Shared StandardReferenceCommands As String() = _
        New String() {_Create, _Amend, _Examine, _Delete, _Copy, _TransferIn, _TransferOut}

    ''' <summary>
    ''' Compared with the reference set, this set adds _Report and _Detail and leaves out _Delete
    ''' and both transfers. VECommandOf has a code for every entry here except _Detail.
    ''' </summary>
    Public Shared VECommands As String() = _
        New String() {_Create, _Amend, _Examine, _Report, _Copy, _Detail}

    ''' <summary>
    ''' This set differs from VECommands only by having _Delete where that set has _Examine.
    ''' CommandOf has a code for every entry here except _Detail.
    ''' </summary>
    Public Shared TransCommands As String() = _
        New String() {_Create, _Amend, _Delete, _Report, _Copy, _Detail}

    ''' <summary>
    ''' Maps a typed shortcut code to a command identifier. The input is upper-cased first, so "pre"
    ''' becomes "PRE" and returns _PostRevision, while a Nothing argument throws on the ToUpper
    ''' call. Codes are matched whole, so "PR" matches no case and returns String.Empty.
    ''' </summary>
    Public Shared Function CommandOf(ByVal shortcut As String) As String
        Select Case shortcut.ToUpper
            Case "C"
                Return _Create
            Case "A"
                Return _Amend
            Case "E"
                Return _Examine
            Case "O"
                Return _Copy
            Case "TI"
                Return _TransferIn
            Case "TO"
                Return _TransferOut
            Case "R"
                Return _Report
            Case "D"
                Return _Delete
            Case "F"
                Return _First
            Case "N"
                Return _Next
            Case "B"
                Return _Previous
            Case "L"
                Return _Last
            Case "ZP"
                Return _ZPost
            Case "ZC"
                Return _ClearDown
            Case "ZR"
                Return _Reset
            Case "ZV"
                Return _ZView
            Case "P"
                Return _Post
            Case "PRE"
                Return _PostRevision
            Case "PRV"
                Return _PostReversal
            Case "RA"
                Return _ReportAudit
            Case "X"
                Return _Exit
            ' Two spellings reach the same command: "xl" and "Excel" both upper-case into this
            ' case and return _Excel.
            Case "XL", "EXCEL"
                Return _Excel
            ' Any code not listed above, including an empty string, returns String.Empty rather
            ' than throwing.
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Shortcut lookup for the command set in VECommands. The input is not upper-cased, so the
    ''' match is case-sensitive: "C" returns _Create but "c" falls through to String.Empty. A
    ''' Nothing shortcut compares as an empty string under VB string comparison and also returns
    ''' String.Empty.
    ''' </summary>
    Public Shared Function VECommandOf(ByVal shortcut As String) As String
        Select Case shortcut
            Case "C"
                Return _Create
            Case "A"
                Return _Amend
            Case "E"
                Return _Examine
            Case "O"
                Return _Copy
            Case "R"
                Return _Report
            Case "D"
                Return _Delete
            Case "F"
                Return _First
            Case "N"
                Return _Next
            ' Both B and P step back one record here, whereas CommandOf maps P to _Post.
            Case "B", "P"
                Return _Previous
            Case "L"
                Return _Last
            Case "R"
                Return _Release
            Case "H"
                Return _Hold
            ' RF and RA are the only two-letter codes in this lookup. TI, TO and the Z- and
            ' P-prefixed codes of CommandOf are absent here.
            Case "RF"
                Return _Refresh
            Case "RA"
                Return _ReportAudit
            Case "X"
                Return _Exit
            Case Else
                Return String.Empty
        End Select
    End Function

End Class
