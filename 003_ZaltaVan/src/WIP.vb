''' <summary>
''' Groups string constants whose values equal their own names, so keys can be referenced by
''' identifier rather than typed as literals. The class holds only constants and no instance state.
''' The regions sort the keys into messages, persistent My.Resources keys and mutable keys, but
''' nothing in the code enforces that grouping. Because these are Const, their values are compiled
''' into each caller, so a changed value only takes effect in assemblies rebuilt against it.
''' </summary>
Public Class WIP
    Public Const AQUI As String = "AQUI"
    Public Const ARUI As String = "ARUI"
    Public Const BDUI As String = "BDUI"
    Public Const BKUI As String = "BKUI"
    Public Const CAUI As String = "CAUI"
    Public Const CBUI As String = "CBUI"
    ''' <summary>
    ''' Suffixed keys such as CBUIChanged and CDUI_InvalidDTB are separate strings, not built from
    ''' CBUI or CDUI at run time.
    ''' </summary>
    Public Const CBUIChanged As String = "CBUIChanged"
    Public Const CDUI As String = "CDUI"
    Public Const CDUI_InvalidDTB As String = "CDUI_InvalidDTB"
    Public Const CLUI As String = "CLUI"
    Public Const CNUI As String = "CNUI"
    Public Const CPUI As String = "CPUI"
    Public Const CPUI_RetypeNotMatch As String = "CPUI_RetypeNotMatch"
    Public Const CRUI As String = "CRUI"
    Public Const CurrentDB As String = "CurrentDB"
    Public Const CVUI As String = "CVUI"
    Public Const DAUI As String = "DAUI"
    Public Const DB_CodeH As String = "DB_CodeH"
    Public Const DB_LookUpH As String = "DB_LookUpH"
    Public Const DBRegisteredSP As String = "DBRegisteredSP"
    Public Const DCUI As String = "DCUI"

    Public Const Default_boUIName As String = "Default_boUIName"

    Public Const GDUI As String = "GDUI"
    Public Const GENERATED_J As String = "GENERATED_J"
    Public Const GPUI As String = "GPUI"
    Public Const IDUI As String = "IDUI"
    Public Const IRUI As String = "IRUI"
    Public Const JDUI As String = "JDUI"

    Public Const JEHold As String = "JEHold"

    Public Const JEUI As String = "JEUI"

    Public Const JQUI As String = "JQUI"
    Public Const LDUI As String = "LDUI"

    Public Const LQUI As String = "LQUI"
    ''' <summary>
    ''' LQUIS and LQUI differ only by the trailing S and are distinct keys.
    ''' </summary>
    Public Const LQUIS As String = "LQUIS"
    Public Const NAUI As String = "NAUI"
    Public Const NCUI As String = "NCUI"
    Public Const NDUI As String = "NDUI"
    Public Const ODUI As String = "ODUI"
    Public Const PROCESS_POSTING As String = "PROCESS_POSTING"

    Public Const QRUI As String = "QRUI"
    Public Const SNUI As String = "SNUI"
    Public Const TBUI As String = "TBUI"
    Public Const TIUI As String = "TIUI"
    Public Const JVUI As String = "JVUI"
    Public Const UIAmend As String = "UIAmend"
    Public Const UIReady As String = "UIReady"

#Region "Messages"
    ''' <summary>
    ''' Values keep the exact casing of their names. If they are passed to ResStr, its first lookup
    ''' uses the key as given, and its second attempt only finds entries stored in upper case.
    ''' </summary>
    Public Const OB_DescH As String = "OB_DescH"
    Public Const OP_DescH As String = "OP_DescH"
    Public Const OP_CodeH As String = "OP_CodeH"
    Public Const OP_LookUpH As String = "OP_LookUpH"
    Public Const OG_CodeH1 As String = "OG_CodeH1"
    Public Const OG_DescH As String = "OG_DescH"
    Public Const OG_LookUpH As String = "OG_LookUpH"
    Public Const OD_CodeH As String = "OD_CodeH"
    Public Const OD_DescH As String = "OD_DescH"
    Public Const OD_LookUpH As String = "OD_LookUpH"
    Public Const PartLeaveWithoutSaving As String = "PartLeaveWithoutSaving"
    Public Const JELeaveWithoutSaving As String = "JELeaveWithoutSaving"
    Public Const Result_Transfer_In As String = "Result_Transfer_In"
    Public Const TransferIn_Prompt As String = "TransferIn_Prompt"
    Public Const TransferIn_Error As String = "TransferIn_Error"
    Public Const Result_Transfer_Out As String = "Result_Transfer_Out"
    Public Const TransferOut_Prompt As String = "TransferOut_Prompt"
    Public Const TransferOut_Result As String = "TransferOut_Result"
    Public Const Report_InvalidXSL As String = "Report_InvalidXSL"
    Public Const Report_Result As String = "Report_Result"
    ''' <summary>
    ''' If passed to ResStr with no "Result_Saved" or "RESULT_SAVED" entry, ResStr strips the
    ''' underscore, tries "ResultSaved" and its upper-case form, and finally returns "ResultSaved"
    ''' as text.
    ''' </summary>
    Public Const Result_Created As String = "Result_Created"
    Public Const Result_Saved As String = "Result_Saved"
    Public Const Result_Examine As String = "Result_Examine"
    Public Const JEJD As String = "JEJD"
    Public Const JHeld As String = "JHeld"
    Public Const JPosted As String = "JPosted"
    Public Const Result_Copy As String = "Result_Copy"
    Public Const Error_Copy As String = "Error_Copy"
    Public Const Result_Deleted As String = "Result_Deleted"

    Public Const JVNoJournal As String = "JVNoJournal"

    Public Const JVJournalNo As String = "JVJournalNo"
    Public Const JVHoldNo As String = "JVHoldNo"

    Public Const Prompt_Delete_Hold As String = "Prompt_Delete_Hold"
    Public Const Result_DeletedHoldJournal As String = "Result_DeletedHoldJournal"
    Public Const Result_PostRevision As String = "Result_PostRevision"
    Public Const JEAmendCreateResult As String = "JEAmendCreateResult"
    Public Const Result_ESC As String = "Result_ESC"
    Public Const SplitResult As String = "SplitResult"
    Public Const Result_DeleteRange As String = "Result_DeleteRange"

    Public Const SplitAbort As String = "SplitAbort"
    Public Const JEContext As String = "JEContext"
    Public Const Result_ChangeDTB As String = "Result_ChangeDTB"

    Public Const Save_NotSavable As String = "Save_NotSavable"
    Public Const Save_NoDataChange As String = "Save_NoDataChange"
    Public Const Information As String = "Information"

    Public Const Delete_Confirm_Heading As String = "Delete_Confirm_Heading"
    Public Const Delete_Confirm_Caption As String = "Delete_Confirm_Caption"
    Public Const Delete_Confirm_Text As String = "Delete_Confirm_Text"

    ''' <summary>
    ''' Each value must match its resource entry name character for character, spelling included,
    ''' since nothing here normalizes it.
    ''' </summary>
    Public Const SelectPromt As String = "SelectPromt"
    Public Const Select_PromtItem As String = "Select_PromtItem"
    Public Const Selector_transferOut As String = "Selector_transferOut"
    Public Const Report_Prompt As String = "Report_Prompt"
    Public Const Prompt_Delete_Line As String = "Prompt_Delete_Line"
    Public Const RequireFinishCurrentLine As String = "RequireFinishCurrentLine"
    Public Const JELineInvalid As String = "JELineInvalid"
#End Region


#Region "My.Resources - Persistent resource key"
    ''' <summary>
    ''' None of ResStr's strip patterns apply to "Description", so an unmatched lookup returns it
    ''' unchanged.
    ''' </summary>
    Public Const Description As String = "Description"

    Public Const RolePermissionInfoListDesc As String = "RolePermissionInfoListDesc"

    ''' <summary>
    ''' Through ResStr's fallback, these keys are tried without their underscore, for example
    ''' selector_DA as "selectorDA", after the exact and upper-case forms fail.
    ''' </summary>
    Public Const selector_DA As String = "selector_DA"
    Public Const selector_user As String = "selector_user"
    Public Const selector_Role As String = "selector_Role"
#End Region

#Region "Mutable resource key"

    ''' <summary>
    ''' Field_Required and Create_AlreadyExists would likewise fall back to "FieldRequired" and
    ''' "CreateAlreadyExists" in ResStr, while keys without separators or listed prefixes, such as
    ''' NoDataFound, are returned unchanged.
    ''' </summary>
    Public Const SaveError As String = "SaveError"
    Public Const NoDataFound As String = "NoDataFound"
    Public Const MustBeNumeric As String = "MustBeNumeric"
    Public Const Exists As String = "Exists"
    Public Const NotExists As String = "NotExists"
    Public Const Field_Required As String = "Field_Required"
    Public Const Create_AlreadyExists As String = "Create_AlreadyExists"

    Public Const GridEXFilterText As String = "GridEXFilterText"
    ''' <summary>
    ''' ResStr's upper-case attempt would look for "LOOKUP" after "LookUp" itself fails.
    ''' </summary>
    Public Const LookUp As String = "LookUp"
    Public Const PleaseWait As String = "PleaseWait"

    Public Const InvalidLedger As String = "InvalidLedger"
    Public Const InvalidPeriod As String = "InvalidPeriod"

#End Region

End Class
