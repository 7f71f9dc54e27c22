' Loads read-only lists of MInfo movement lines for the current business entity, either from the
' held-movement table or from the movement table filtered on LINKED_TEXT. Each factory builds the
' full SQL text by appending a filtered entity code to a fixed table-name prefix. It wraps that
' text in FilterCriteria and passes it to the CSLA DataPortal, which calls DataPortal_Fetch. That
' method opens a connection and runs the text through ExecuteFetch, which adds one MInfo per row
' while the list is briefly writable. The IQueryWorkSheet members return constant values for that
' contract.
Imports Csla
Imports Csla.Data
Imports QDBO
Imports System.Data.SqlClient
Imports velvatix.Helper
Imports velvatix.Helper.Context

Namespace PI
<Serializable()>
Public Class MInfoList
    Inherits ReadOnlyListBase(Of MInfoList, MInfo)
    Implements IQueryWorkSheet

    Private Shared _DTB As String = String.Empty

    Private Sub New()
        _DTB = velvatixContext.CurrentBECode
    End Sub


#Region " Factory Methods for Held Movements "


    ''' <summary>
    ''' Groups held movement rows so that each distinct combination of reference, date, RI
    ''' indicator, batch, period, type, ID_ENTERED and site becomes one line with its quantity and
    ''' values summed. The lines are ordered by site, then by batch.
    ''' </summary>
    Public Shared Function GetHeldMovements() As MInfoList

        Dim script As String
        Dim sq = <scripts>
SELECT [BATCH_NO],[MVMNT_REF],[MVMNT_DATE],[RI_IND], [ID_ENTERED], sum([QUANTITY]) as QUANTITY,sum([STD_VALUE]) AS STD_VALUE,
	sum([LAT_VALUE]) AS LAT_VALUE, sum([AVE_VALUE]) AS AVE_VALUE, [PERIOD], [MVMNT_TYPE], [ANAL_M0]
FROM
	dbo.SMMFMOH</scripts>
        ' The added text joins directly onto the prefix, so the table name becomes dbo.SMMFMOH
        ' plus the filtered code; for the code "ab-1" the FROM clause reads dbo.SMMFMOHab1.
        sq.Add(SafeIdentifier(velvatixContext.CurrentBECode))
        sq.Add(<scripts>
GROUP BY
	[MVMNT_REF], [MVMNT_DATE], [RI_IND], [BATCH_NO], [PERIOD], [MVMNT_TYPE], [ID_ENTERED], [ANAL_M0]
ORDER BY [ANAL_M0],[BATCH_NO]
</scripts>)
        ' Value concatenates the text of the outer element and the nested block, giving one
        ' complete statement.
        script = sq.Value

        Dim sc As New FilterCriteria(script)
        ' CSLA routes this criteria type to DataPortal_Fetch on a new list instance.
        Return DataPortal.Fetch(Of MInfoList)(sc)

    End Function

    ''' <summary>
    ''' Uses the same grouping and order as GetHeldMovements, but reads the movement table and keeps
    ''' only rows whose LINKED_TEXT is blank.
    ''' </summary>
    Public Shared Function GetInterfaceableMovements() As MInfoList

        Dim script As String
        Dim sq = <scripts>
SELECT [BATCH_NO],[MVMNT_REF],[MVMNT_DATE],[RI_IND], [ID_ENTERED], sum([QUANTITY]) as QUANTITY,sum([STD_VALUE]) AS STD_VALUE,
	sum([LAT_VALUE]) AS LAT_VALUE, sum([AVE_VALUE]) AS AVE_VALUE, [PERIOD], [MVMNT_TYPE], [ANAL_M0]
FROM dbo.SMMFMOV</scripts>
        sq.Add(SafeIdentifier(velvatixContext.CurrentBECode))
        sq.Add(<scripts>
WHERE [LINKED_TEXT] = ''    
GROUP BY [MVMNT_REF], [MVMNT_DATE], [RI_IND], [BATCH_NO], [PERIOD], [MVMNT_TYPE], [ID_ENTERED], [ANAL_M0]
ORDER BY [ANAL_M0],[BATCH_NO]
</scripts>)
        script = sq.Value

        Dim sc As New FilterCriteria(script)
        Return DataPortal.Fetch(Of MInfoList)(sc)

    End Function

    ''' <summary>
    ''' Keeps only letters, digits and underscores from the entity code, so no other character can
    ''' enter the table name. Nothing yields an empty suffix, which leaves the bare prefix as the
    ''' table name.
    ''' </summary>
    Private Shared Function SafeIdentifier(ByVal code As String) As String
        If code Is Nothing Then Return String.Empty
        Dim sb As New System.Text.StringBuilder
        For Each ch As Char In code
            If Char.IsLetterOrDigit(ch) OrElse ch = "_"c Then sb.Append(ch)
        Next
        Return sb.ToString
    End Function


#End Region

#Region "Synchronisation"
    Public Sub InvalidateCache()
    End Sub

#End Region

#Region "Data Access"

    <Serializable()>
    Private Class FilterCriteria

        Friend _sqltext As String = String.Empty

        Public Sub New(ByVal sqlText As String)
            _sqltext = sqlText
        End Sub

    End Class

    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)

        Me.RaiseListChangedEvents = False
        ' ReadOnlyListBase refuses Add while IsReadOnly is set, so the flag is lifted for the
        ' load. List-change notifications are muted until all rows are in.
        Me.IsReadOnly = False
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
        Me.IsReadOnly = True
        Me.RaiseListChangedEvents = True

    End Sub

    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)

        Using cm As SqlCommand = cn.CreateCommand()
            cm.CommandType = CommandType.Text
            cm.CommandText = criteria._sqltext
            ' The CSLA SafeDataReader lets MInfo read columns by name and turns database nulls
            ' into empty or zero values.
            Using dr As New SafeDataReader(cm.ExecuteReader)
                While dr.Read()
                    ' Rows arrive in the ORDER BY sequence of the chosen query, so the list keeps
                    ' the site-then-batch order.
                    Dim p As MInfo = MInfo.GetMInfo(dr)
                    Me.Add(p)
                End While
            End Using
        End Using

    End Sub

    Public Function CommandOf(shortcut As String) As String Implements IQueryWorkSheet.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    Public Function ExtendedDescriptn() As String Implements IQueryWorkSheet.ExtendedDescriptn
        Return String.Empty
    End Function

    Public Function IconName() As String Implements IQueryWorkSheet.IconName
        Return "ME"
    End Function

    Public Function IsolatedFileName() As String Implements IQueryWorkSheet.IsolatedFileName
        Return "MHUI"
    End Function

    Public Function myCommands() As String() Implements IQueryWorkSheet.myCommands
        Dim cmnds(2) As String
        cmnds(0) = "Amend"
        cmnds(1) = "Delete"
        cmnds(2) = "Report"
        Return cmnds
    End Function

    ''' <summary>
    ''' Returns the full type name, including its namespace, so it ends in PI.MInfoList.
    ''' </summary>
    Public Function myFullName() As String Implements IQueryWorkSheet.myFullName
        Return Me.GetType.ToString
    End Function

    Public Function PostRevision(Optional ByVal zPostOption As Boolean = False) As Object Implements IQueryWorkSheet.PostRevision
        Return Nothing
    End Function

    Public Sub UnlockAll() Implements IQueryWorkSheet.UnlockAll

    End Sub


#End Region

End Class
End Namespace
