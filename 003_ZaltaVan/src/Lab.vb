''' <summary>
''' Holds string constants reached as Lab.NAME, with no instance, state or required call order. Most
''' values repeat their identifier exactly, but IS_NOT holds "ISNOT" and Description keeps its mixed
''' case, so code that builds or matches these strings must follow the value, not the identifier's
''' spelling. DESCRIPTN and Description are separate entries with different values, as are DEBIT and
''' ODEBIT, and CREDIT and OCREDIT. As with any Visual Basic Const, the literal is compiled into
''' each caller, so an edited value reaches other assemblies only once they are recompiled.
''' </summary>
Public Class Lab

#Region "Public constants"
    Public Const ACCNTANAL As String = "ACCNTANAL"
    Public Const ACCNTCODE As String = "ACCNTCODE"
    Public Const ACCNTNAME As String = "ACCNTNAME"
    Public Const ACCNTOPTIONS As String = "ACCNTOPTIONS"
    Public Const ACCNTTYPE As String = "ACCNTTYPE"
    Public Const ADDCODE As String = "ADDCODE"
    Public Const ADDRESS1 As String = "ADDRESS1"
    Public Const ADDRESS2 As String = "ADDRESS2"
    Public Const ADDRESS3 As String = "ADDRESS3"
    Public Const ADDRESS4 As String = "ADDRESS4"
    Public Const ADDRESS5 As String = "ADDRESS5"
    Public Const ADDRESS6 As String = "ADDRESS6"
    Public Const ALLOCATION As String = "ALLOCATION"
    Public Const ALLOCDATE As String = "ALLOCDATE"
    Public Const ALLOCPERIOD As String = "ALLOCPERIOD"
    Public Const ALLOCREF As String = "ALLOCREF"
    Public Const AMEND As String = "AMEND"
    Public Const AMOUNT As String = "AMOUNT"
    Public Const ANALOPTIONS As String = "ANALOPTIONS"
    Public Const ANALT0 As String = "ANALT0"
    Public Const ANALT1 As String = "ANALT1"
    Public Const ANALT2 As String = "ANALT2"
    Public Const ANALT3 As String = "ANALT3"
    Public Const ANALT4 As String = "ANALT4"
    Public Const ANALT5 As String = "ANALT5"
    Public Const ANALT6 As String = "ANALT6"
    Public Const ANALT7 As String = "ANALT7"
    Public Const ANALT8 As String = "ANALT8"
    Public Const ANALT9 As String = "ANALT9"
    Public Const ANALYSIS As String = "ANALYSIS"
    Public Const AR As String = "AR"
    Public Const ASSETCODE As String = "ASSETCODE"
    Public Const ASSETIND As String = "ASSETIND"
    Public Const ASSETSUB As String = "ASSETSUB"
    Public Const BALNCEOPN As String = "BALNCEOPN"
    Public Const BD As String = "BD"
    Public Const BK As String = "BK"
    Public Const CA As String = "CA"
    Public Const CAUI As String = "CAUI"
    Public Const CL As String = "CL"
    Public Const CN As String = "CN"
    Public Const CODE As String = "CODE"
    Public Const COLUMNCHOOSER As String = "COLUMNCHOOSER"
    Public Const COMMENT1 As String = "COMMENT1"
    Public Const COMMENT2 As String = "COMMENT2"
    Public Const COMMENTS As String = "COMMENTS"
    Public Const CONTACT As String = "CONTACT"
    Public Const CONVCNTRL As String = "CONVCNTRL"
    Public Const CONVCODE As String = "CONVCODE"
    Public Const CONVRATE As String = "CONVRATE"
    Public Const CREDIT As String = "CREDIT"
    Public Const CV As String = "CV"
    Public Const DA As String = "DA"
    Public Const DAG As String = "DAG"
    Public Const DB As String = "DB"
    Public Const D_C As String = "D_C"
    Public Const DC As String = "DC"
    Public Const DEBIT As String = "DEBIT"
    Public Const Description As String = "Description"
    Public Const DUEDATE As String = "DUEDATE"
    Public Const EMAIL As String = "EMAIL"
    Public Const ENTERANAL As String = "ENTERANAL"
    Public Const ENTRYDATE As String = "ENTRYDATE"
    Public Const ENTRYPRD As String = "ENTRYPRD"
    Public Const GP As String = "GP"
    Public Const HOLDOPID As String = "HOLDOPID"
    Public Const HOLDREF As String = "HOLDREF"
    Public Const IB As String = "IB"
    Public Const ID As String = "ID"
    Public Const IR As String = "IR"
    Public Const IS_NOT As String = "ISNOT"
    Public Const ITMSUP As String = "ITMSUP"
    Public Const JD As String = "JD"
    Public Const JDUI As String = "JDUI"
    Public Const JE As String = "JE"
    Public Const JRNALLINE As String = "JRNALLINE"
    Public Const JRNALNO As String = "JRNALNO"
    Public Const JRNALSRCE As String = "JRNALSRCE"
    Public Const JRNALTYPE As String = "JRNALTYPE"
    Public Const JV As String = "JV"
    Public Const LD As String = "LD"
    Public Const LOOKUP As String = "LOOKUP"
    Public Const NA As String = "NA"
    Public Const NC As String = "NC"
    Public Const ND As String = "ND"
    Public Const OCREDIT As String = "OCREDIT"
    Public Const OD As String = "OD"
    Public Const ODEBIT As String = "ODEBIT"
    Public Const OG As String = "OG"
    Public Const OKBUTTON As String = "OKBUTTON"
    Public Const OP As String = "OP"
    Public Const OTHERAMT As String = "OTHERAMT"
    Public Const PERIOD As String = "PERIOD"
    Public Const QFIELD As String = "QFIELD"
    Public Const QOPERATOR As String = "QOPERATOR"
    Public Const QR As String = "QR"
    Public Const ROUGHFLAG As String = "ROUGHFLAG"
    Public Const SYSTM As String = "SYSTM"
    Public Const TB As String = "TB"
    Public Const TELEPHONE As String = "TELEPHONE"
    Public Const TELEX As String = "TELEX"
    Public Const TODAY As String = "TODAY"
    Public Const TOMORROW As String = "TOMORROW"
    Public Const TRANSDATE As String = "TRANSDATE"
    Public Const TRANSFERIN As String = "TRANSFERIN"
    Public Const TRANSFEROUT As String = "TRANSFEROUT"
    Public Const TRANSPRES As String = "TRANSPRES"
    Public Const TREFERENCE As String = "TREFERENCE"
    Public Const DESCRIPTN As String = "DESCRIPTN"
    Public Const TVALUE As String = "TVALUE"
    Public Const UNBALANCE As String = "UNBALANCE"
    Public Const VALUEFROM As String = "VALUEFROM"
    Public Const WEBPAGE As String = "WEBPAGE"
    Public Const YESTERDAY As String = "YESTERDAY"

    Public Const SN As String = "SN"
    Public Const PROTECTEDITEM As String = "PROTECTEDITEM"
    Public Const FOREX_DESCRIPTN As String = "FOREX_DESCRIPTN"
    Public Const DRILL_TO_ACCOUNT As String = "DRILL_TO_ACCOUNT"
    Public Const DRILL_TO_JOURNAL As String = "DRILL_TO_JOURNAL"
    Public Const FILTER As String = "FILTER"
    Public Const PREDEFINE_FILTERS As String = "PREDEFINE_FILTERS"
    Public Const SHOW_HIDDEN_COLUMN As String = "SHOW_HIDDEN_COLUMN"
    Public Const HIDE_COLUMN As String = "HIDE_COLUMN"
    Public Const COLLAPSE_GROUPS As String = "COLLAPSE_GROUPS"
    Public Const EXPAND_GROUPS As String = "EXPAND_GROUPS"
    Public Const FREEZE_COLUMN As String = "FREEZE_COLUMN"
    Public Const UNFREEZE_COLUMN As String = "UNFREEZE_COLUMN"
    Public Const PROPERTIES As String = "PROPERTIES"
    Public Const PRINT As String = "PRINT"
    Public Const SAVE_LAYOUT As String = "SAVE_LAYOUT"
    Public Const LOAD_LAYOUT As String = "LOAD_LAYOUT"
    Public Const HEADER_CONTEXT As String = "HEADER_CONTEXT"
    Public Const CANCEL_BUTTON As String = "CANCEL_BUTTON"

#End Region

End Class
