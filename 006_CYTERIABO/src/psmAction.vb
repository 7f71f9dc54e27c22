''' <summary>
''' This Class Declare Action Code.
''' </summary>
Public Class psmAction
    ''' <summary>
    ''' Action code strings. Each value is its constant name without the leading underscore, and
    ''' callers receive the value, not the name, so editing a value changes the string handed to
    ''' every user of that constant.
    ''' </summary>
    Public Const _Subscription As String = "Subscription"
    Public Const _EnrollToClass As String = "EnrollToClass"
    Public Const _EnrollToSchool As String = "EnrollToSchool"
    Public Const _Save As String = "Save"
    Public Const _StudentIn As String = "StudentIn"
    Public Const _StudentOut As String = "StudentOut"
    Public Const _StudentMove As String = "StudentMove"
    Public Const _Approval As String = "Approval"
    Public Const _Reject As String = "Reject"
    Public Const _StudentCancel As String = "StudentCancel"
    Public Const _GenerateRevenue As String = "GenerateRevenue"
    Public Const _AddService As String = "AddService"
    Public Const _RemoveService As String = "RemoveService"
    Public Const _SendData As String = "SendData"
    Public Const _MatchOtherAmount As String = "MatchOtherAmount"
    Public Const _CashJournal As String = "CashJournal"
    Public Const _AutoMatch As String = "AutoMatch"
    Public Const _AutoSplitAndMatch As String = "AutoSplitAndMatch"
    Public Const _ManualMatch As String = "ManualMatch"
    Public Const _OverridePrice As String = "OverridePrice"
    Public Const _OverrideTaxRate As String = "OverrideTaxRate"
    Public Const _Preview As String = "Preview"
    Public Const _ChangeStudent As String = "ChangeStudent"
    Public Const _SchoolYear As String = "SchoolYear"
    Public Const _UpdateStartDate As String = "UpdateStartDate"
    ''' <summary>
    ''' The name starts in lower case, yet the value is "Update"; anything compared against the
    ''' value is unaffected by the casing of the name.
    ''' </summary>
    Public Const _update As String = "Update"
    Public Const _Transaction As String = "Transaction"
    Public Const _Movement As String = "Movement"
    Public Const _CashReceipt As String = "CashReceipt"
    Public Const _Services As String = "Services"
    ''' <summary>
    ''' These three codes differ only in their last three letters, so each one must be passed
    ''' exactly as declared.
    ''' </summary>
    Public Const _CalculateRec As String = "CalculateRec"
    Public Const _CalculateIss As String = "CalculateIss"
    Public Const _CalculateTrn As String = "CalculateTrn"
End Class
