Imports System.Data.Common
Imports Csla
Imports System.Data.SqlClient

Namespace PI
''' <summary>
''' Codes are two-character strings compared as text; their numeric order does not follow the
''' workflow.
''' </summary>
Public Class MovStatus
    Public Const WaitReport As String = "00" 'All New Track
    Public Const WaitReport_Allocatable As String = "05" 'Update from LBO
    Public Const Allocatable As String = "85" 'Update from Broker , Reject from FP
    Public Const Allocated As String = "80" 'Update from FP (Allocated,Reject,Complete)
    Public Const Complete As String = "80" 'Update from Broker , Reject from FP
End Class


End Namespace
