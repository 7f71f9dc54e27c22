''' <summary>
''' Supplies upper-case string codes as Const members, reached through the class name with no
''' instance or state involved. Every value is identical to its identifier, so a search for the name
''' also finds any place that spells out the literal. Visual Basic copies a constant's value into
''' each referencing assembly at compile time, so a changed value takes effect in other assemblies
''' only after they are rebuilt. Under ordinal comparison case matters, so new entries keep the same
''' upper-case spelling as the rest; no two entries here share a value.
''' </summary>
Public Class Exc

#Region "Public constants"
    Public Const AMPAIRISNOTALLOWED As String = "AMPAIRISNOTALLOWED"
    Public Const CANNOTCHANGEJT As String = "CANNOTCHANGEJT"
    Public Const CANNOTCREATEJ As String = "CANNOTCREATEJ"
    Public Const CANNOTEDITHOLDJ As String = "CANNOTEDITHOLDJ"
    Public Const CANNOTPOSTREVISION As String = "CANNOTPOSTREVISION"
    Public Const CANNOTREVERSEALLOCATED As String = "CANNOTREVERSEALLOCATED"
    Public Const CANOTFOUND As String = "CANOTFOUND"
    Public Const CVRATENOTFOUND As String = "CVRATENOTFOUND"
    Public Const DCRATENOTFOUND As String = "DCRATENOTFOUND"
    Public Const DAGSETPREVENT As String = "DAGSETPREVENT"
    Public Const DANOTFOUND As String = "DANOTFOUND"
    Public Const DATENOTOPEN As String = "DATENOTOPEN"
    Public Const DBCANNOTREGSP As String = "DBCANNOTREGSP"
    Public Const GPCREDITORACCONLY As String = "GPCREDITORACCONLY"
    Public Const GPDEBTORACCONLY As String = "GPDEBTORACCONLY"
    Public Const GPERROR As String = "GPERROR"
    Public Const GPNEWLINENOTALLOWED As String = "GPNEWLINENOTALLOWED"
    Public Const ICCNOTFOUND As String = "ICCNOTFOUND"
    Public Const INVALID As String = "INVALID"
    Public Const JDNOTEXISTS As String = "JDNOTEXISTS"
    Public Const JHOLDISNOTALLOWED As String = "JHOLDISNOTALLOWED"
    Public Const JINVALIDHOLD As String = "JINVALIDHOLD"
    Public Const JINVALIDPOST As String = "JINVALIDPOST"
    Public Const JISNOTBALANCE As String = "JISNOTBALANCE"
    Public Const JISNOTBALANCEBYPERIOD As String = "JISNOTBALANCEBYPERIOD"
    Public Const JPOSTINGNOTALLOWED As String = "JPOSTINGNOTALLOWED"
    Public Const EXPIRED As String = "EXPIRED"
    Public Const NOACCESS As String = "NOACCESS"
    Public Const NOADDING As String = "NOADDING"
    Public Const NODELETING As String = "NODELETING"
    Public Const NOEDITING As String = "NOEDITING"
    Public Const NOPOSTREVISION As String = "NOPOSTREVISION"
    Public Const NOSPLIT As String = "NOSPLIT"
    Public Const NO_RUNNING As String = "NO_RUNNING"

#End Region
End Class
