''' <summary>
''' Provides message identifiers as string Const members referenced as Msg.NAME, holding no state
''' and needing no call order. Each value equals its identifier except CMD_NOT_AVAILABLE, whose
''' value is "CMDISNOTAVAILABLE" without underscores, so anything matching that key as text must use
''' the value. All values are upper case, and no two entries share a value. Because constants are
''' compiled into every referencing assembly, a changed value reaches other assemblies only after
''' they are recompiled. Renaming an identifier alone leaves the stored string unchanged.
''' </summary>
Public Class Msg

#Region "Public constants"
    Public Const CLOSED As String = "CLOSED"
    Public Const CONFIRM As String = "CONFIRM"

    Public Const DOREVERSAL As String = "DOREVERSAL"
    Public Const EMPTY As String = "EMPTY"
    Public Const ERRORCOMPARE As String = "ERRORCOMPARE"
    Public Const ERRORDATE As String = "ERRORDATE"
    Public Const ERRORFORMAT As String = "ERRORFORMAT"
    Public Const ERRORNUMBER As String = "ERRORNUMBER"
    Public Const ERRORPERIOD As String = "ERRORPERIOD"
    Public Const GENERATEDJ As String = "GENERATEDJ"
    Public Const GPNOJRNAL As String = "GPNOJRNAL"
    Public Const JHELD As String = "JHELD"
    Public Const JNOTEXISTS As String = "JNOTEXISTS"
    Public Const JNOTFOUND As String = "JNOTFOUND"
    Public Const JPOSTED As String = "JPOSTED"
    Public Const JUNBALANCE As String = "JUNBALANCE"
    Public Const JVINFODESC As String = "JVINFODESC"
    Public Const JVWITHJCANNOTDELETED As String = "JVWITHJCANNOTDELETED"
    Public Const LQSPLITAMOUNTTOOBIG As String = "LQSPLITAMOUNTTOOBIG"
    Public Const MCACCNOTMCJD As String = "MCACCNOTMCJD"

    Public Const NODATAFOUND As String = "NODATAFOUND"
    Public Const NOSUCHITEM As String = "NOSUCHITEM"
    Public Const NOTDIRTY As String = "NOTDIRTY"
    Public Const NOTHINGTOPOST As String = "NOTHINGTOPOST"
    'New messages
    Public Const ODINVALIDOLDPASS As String = "ODINVALIDOLDPASS"
    Public Const NOSUCHUSER As String = "NOSUCHUSER"
    Public Const PASSTOOSHORT As String = "PASSTOOSHORT"
    Public Const NOSUCHOG As String = "NOSUCHOG"
    'New messages
    Public Const PERIODNOTOPEN As String = "PERIODNOTOPEN"
    Public Const PERIODTOOBIG As String = "PERIODTOOBIG"
    Public Const POSTINGDATE As String = "POSTINGDATE"
    Public Const RATEOVERTOLERANCE As String = "RATEOVERTOLERANCE"
    Public Const SUSPENDED As String = "SUSPENDED"

    Public Const CONFIRM_DELETE As String = "CONFIRM_DELETE"
    Public Const AMENDING As String = "AMENDING"
    Public Const CMD_NOT_AVAILABLE As String = "CMDISNOTAVAILABLE"

#End Region
End Class
