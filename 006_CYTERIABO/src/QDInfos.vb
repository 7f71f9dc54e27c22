' A list of QDinfo entries that also serves as a query worksheet. GetQDInfos fills a new list by
' copying every entry of QDInfoList.GetQDInfoList into it, and EmptyQDInfos returns one with no
' entries. The IQueryWorkSheet members return fixed values: a description, an icon name, a file
' name and the single command "Extract". Command lookup is passed on to Action.CommandOf.
Imports System.Linq.Expressions

Imports velvatix.BO.SQLBuilder
Imports velvatix.Helper

Public Class QDInfos
    Inherits System.Collections.Generic.List(Of QDinfo)
    Implements IQueryWorkSheet

    Public Shared Function GetQDInfos() As QDInfos
        Dim result As New QDInfos
        Dim ql As QDInfoList = QDInfoList.GetQDInfoList
        ' The entries are copied into this list, so later changes to this list do not alter the
        ' QDInfoList it was filled from.
        result.AddRange(ql)
        Return result
    End Function

    Public Shared Function EmptyQDInfos() As QDInfos
        Return New QDInfos
    End Function

    Public Function CommandOf(shortcut As String) As String Implements IQueryWorkSheet.CommandOf
        Return Action.CommandOf(shortcut)
    End Function

    Public Function ExtendedDescriptn() As String Implements IQueryWorkSheet.ExtendedDescriptn
        Return "Available Queries"
    End Function

    Public Function IconName() As String Implements IQueryWorkSheet.IconName
        Return "QDUI"
    End Function

    Public Function IsolatedFileName() As String Implements IQueryWorkSheet.IsolatedFileName
        Return "QDRUI"
    End Function

    Public Function myCommands() As String() Implements IQueryWorkSheet.myCommands
        Return {"Extract"}
    End Function

    Public Function myFullName() As String Implements IQueryWorkSheet.myFullName
        ' This reports the type name of QDInfoList, not of QDInfos.
        Return GetType(QDInfoList).ToString
    End Function

    ''' <summary>
    ''' The zPost flag is not read, and the result is the boxed Integer 0.
    ''' </summary>
    Public Function PostRevision(Optional zPost As Boolean = False) As Object Implements IQueryWorkSheet.PostRevision
        Return 0
    End Function

    Public Sub UnlockAll() Implements IQueryWorkSheet.UnlockAll

    End Sub

End Class
