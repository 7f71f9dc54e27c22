' Loads every SSINSTALs row tagged "UTR" into a read-only list of UTRInfo, one per signed-in user,
' and offers shared lookups by user code on top of it. Each GetUTRInfoList call queries the
' database again, and GetUTRInfo, GetDescription and ContainsCode each make one such full fetch
' before scanning it. The IQueryWorkSheet members return fixed values.
Imports Csla
Imports Csla.Validation
Imports velvatix.Helper
Imports velvatix.Security
Imports System.ComponentModel
Namespace PS
''' <summary>
''' Read Only List of Users Logged In 
''' </summary>
<Serializable()> _
Public Class UTRInfoList
    Inherits ReadOnlyListBase(Of UTRInfoList, UTRInfo)
    Implements IQueryWorkSheet
    ''' <summary>
    ''' Must equal the tag in UTR so that this list sees the rows UTR writes.
    ''' </summary>
    Private Const _SUNTB As String = "UTR"

#Region " Business Methods "
    Private Sub New()
        ' require use of factory methods
    End Sub

#End Region
#Region " Shared Methods "
    Public Shared Function GetUTRInfo(ByVal pOdCode As String) As UTRInfo
        ' Starts from an empty info so that callers get a non-Nothing object even when the code is
        ' absent.
        Dim RetInfo As UTRInfo = UTRInfo.EmptyUTRInfo
        ContainsCode(pOdCode, RetInfo)
        Return RetInfo
    End Function

    Public Shared Function GetDescription(ByVal pOdCode As String) As String
        ' Description holds the current activity, so an absent user yields an empty string.
        Return GetUTRInfo(pOdCode).Description
    End Function

    Public Shared Function EmptyUTRInfoList() As UTRInfoList
        Return New UTRInfoList
    End Function
    Public Shared Function GetUTRInfoList() As UTRInfoList
        Return DataPortal.Fetch(Of UTRInfoList)(New FilterCriteria)
    End Function

    Public Shared Sub InvalidateCache()
    End Sub


#End Region

#Region " Data Access "
    <Serializable()> _
    Private Class FilterCriteria
    End Class

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        ' List change events are silenced and the read-only guard is lifted only while rows are
        ' added, then both are restored so consumers see a finished read-only list.
        Me.RaiseListChangedEvents = False
        Me.IsReadOnly = False
        Using ctx As ContextManager(Of REF_DATADataContext) = ContextManager(Of REF_DATADataContext).GetDataContext
            Dim q = From _row In ctx.DataContext.SSINSTALs Where _row.INS_TB = _SUNTB
            For Each _row In q
                Dim oInfo = UTRInfo.GetUTRInfo(_row)
                Me.Add(oInfo)
            Next
        End Using
        Me.IsReadOnly = True
        Me.RaiseListChangedEvents = True
    End Sub

#End Region


    ''' <summary>
    ''' Check it to see whether pOdCode is contained in the list. 
    ''' The full information of info will be assigned to RetInfo if it is passed in and pOdCode is contained in the list. 
    ''' Return True if pOdCode is contained in the list otherwise returns False
    ''' </summary>
    ''' <param name="pOdCode"></param>
    ''' <param name="RetInfo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ContainsCode(ByVal pOdCode As String, Optional ByRef RetInfo As UTRInfo = Nothing) As Boolean
        ' Matches through UTRInfo.CompareTo, so spaces around pOdCode are ignored, and only the
        ' first match is returned.
        Dim q = From info In GetUTRInfoList() Where info.CompareTo(pOdCode) = 0
        Dim emptyInfo = UTRInfo.EmptyUTRInfo
        For Each info As UTRInfo In q
            RetInfo = info
            Return True
        Next
        ' RetInfo always ends as a real object: either the matching info or a fresh empty one.
        RetInfo = emptyInfo
        Return False
    End Function

#Region " IQueryWorkSheet Implementation"
    Public Function myFullName() As String _
           Implements IQueryWorkSheet.myFullName

        ' Reports the type name of the OD class, not of this list.
        Return GetType(velvatix.Security.PS.OD).ToString
    End Function

    Public Function IconName() As String _
      Implements IQueryWorkSheet.IconName
        Return "ODUI"
    End Function

    Public Function myCommands() As String() _
       Implements IQueryWorkSheet.myCommands
        Dim str(0) As String
        str(0) = "Clear"
        Return str
    End Function

    Public Function CommandOf(ByVal shortcut As String) As String _
      Implements IQueryWorkSheet.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    Public Sub UnlockAll() _
  Implements IQueryWorkSheet.UnlockAll
    End Sub

    Public Function IsolatedFileName() As String _
Implements IQueryWorkSheet.IsolatedFileName
        ' Returns the record tag "UTR".
        Return _SUNTB
    End Function

    Public Function ExtendedDescriptn() As String _
  Implements IQueryWorkSheet.ExtendedDescriptn
        Return String.Empty
    End Function

    Public Function PostRevision(Optional ByVal zPostOption As Boolean = False) As Object _
   Implements IQueryWorkSheet.PostRevision
        Return 0
    End Function

#End Region

End Class


End Namespace
