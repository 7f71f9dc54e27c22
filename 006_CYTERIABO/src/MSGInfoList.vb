' Holds a read-only list of message records that is fetched on first use and shared across the
' process. It offers lookups by message id, a filtered view for the current school, and an export
' of a code range to an XML file. GetMSGInfoList fills the shared cache through the data portal.
' GetMSGInfo, GetDescription, ContainsCode and TransferOut all read from that cache, while
' GetSR_MSGInfoList clears it first so its result comes from a fresh fetch. The class also answers
' the worksheet interface with fixed names and commands.
Imports Csla
Imports System.Linq
Imports Csla.Data
Imports System.Security.Principal
Imports velvatix.Helper
Imports velvatix.DataAccess

<Serializable()> _
Public Class MSGInfoList
    Inherits ReadOnlyListBase(Of MSGInfoList, MSGInfo)
    Implements IQueryWorkSheet

    Private Shared _list As MSGInfoList

    ''' <summary>
    ''' Takes every cached message whose Code lies between Code_From and Code_To inclusive, loads
    ''' each full MSG object into a DataTable, writes the table to FileName and returns the number
    ''' of rows written.
    ''' </summary>
    Public Shared Function TransferOut(Code_From As String, Code_To As String, FileName As String) As Integer
        Dim dt As New DataTable(GetType(MSG).ToString)
        Dim oa As New ObjectAdapter
        For Each item As MSGInfo In GetMSGInfoList()
            If item.Code >= Code_From AndAlso item.Code <= Code_To Then
                oa.Fill(dt, MSG.GetBO(item.ToString))
            End If
        Next

        ' Drops the business-object state columns so that only data fields reach the file; if one
        ' removal throws, the error is swallowed and the later removals are not attempted.
        Try
            dt.Columns.Remove("IsNew")
            dt.Columns.Remove("IsValid")
            dt.Columns.Remove("IsSavable")
            dt.Columns.Remove("IsDeleted")
            dt.Columns.Remove("IsDirty")
            dt.Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception

        End Try

        ' Writing each column as an XML attribute makes every record a single element with its
        ' fields as attributes.
        For Each col As DataColumn In dt.Columns
            col.ColumnMapping = MappingType.Attribute
        Next

        dt.WriteXml(FileName)

        Return dt.Rows.Count
    End Function

#Region " Members "

    <Serializable()> _
    Private Class FilterCriteria
    End Class

    ''' <summary>
    ''' Gives MSGInfo.EmptyMSGInfo rather than Nothing when no cached record has the id, through
    ''' ContainsCode's ByRef output.
    ''' </summary>
    Public Shared Function GetMSGInfo(ByVal pMsgId As Guid) As MSGInfo
        Dim RetInfo As MSGInfo
        RetInfo = MSGInfo.EmptyMSGInfo
        ContainsCode(pMsgId, RetInfo)
        Return RetInfo
    End Function

    Public Shared Function GetDescription(ByVal pMsgId As Guid) As String
        Return GetMSGInfo(pMsgId).Description
    End Function

    ''' <summary>
    ''' Fetches all records once and keeps them in the shared _list until InvalidateCache is called,
    ''' so later calls return the same instance.
    ''' </summary>
    Public Shared Function GetMSGInfoList() As MSGInfoList
        If _list Is Nothing Then
            _list = DataPortal.Fetch(Of MSGInfoList)(New FilterCriteria())
        End If
        Return _list
    End Function

    ''' <summary>
    ''' Builds a new read-only list of "CASHJ" messages after a forced refetch. For SchoolID "00"
    ''' every such message is kept; for any other school only those addressed to that school whose
    ''' status is neither Approved nor Cancel.
    ''' </summary>
    Public Shared Function GetSR_MSGInfoList() As MSGInfoList
        InvalidateCache()
        Dim ReturnList As New MSGInfoList

        With ReturnList
            ' Editing is unlocked and change events are suppressed only while items are added, and
            ' both are restored afterward.
            .RaiseListChangedEvents = False
            .IsReadOnly = False

            If psmContext.SchoolID = "00" Then
                For Each charges As MSGInfo In From info In GetMSGInfoList _
                    Where info.MsgType = "CASHJ"
                    .Add(charges)
                Next
            Else
                For Each msg As MSGInfo In From info In GetMSGInfoList _
                    Where info.MsgType = "CASHJ" _
                    AndAlso info.Receipient = psmContext.SchoolID _
                    AndAlso info.Status <> MSGStatus.Approved AndAlso info.Status <> MSGStatus.Cancel

                    .Add(msg)
                Next
            End If

            .RaiseListChangedEvents = True
            .IsReadOnly = True
        End With
        Return ReturnList

    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

    ''' <summary>
    ''' Returns True and sets RetInfo to the first cached record whose MsgId equals pMsgId;
    ''' otherwise it sets RetInfo to an empty MSGInfo and returns False.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal pMsgId As Guid, Optional ByRef RetInfo As MSGInfo = Nothing) As Boolean
        Dim RetVal As Boolean
        Dim selected As IEnumerable(Of MSGInfo)
        Dim info As MSGInfo = MSGInfo.EmptyMSGInfo()

        selected = From pInfo As MSGInfo In MSGInfoList.GetMSGInfoList _
            Where pInfo.MsgId.Equals(pMsgId)

        For Each info2 As MSGInfo In selected
            RetInfo = info2
            RetVal = True
            Return RetVal
        Next
        RetInfo = info

        Return RetVal

    End Function
#End Region 'Filter & Helper Function

#Region " Data Access "

    ''' <summary>
    ''' Loads every row of the message table without filtering and turns each into an MSGInfo; the
    ''' list is unlocked for the adds and locked again afterward.
    ''' </summary>
    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)

        Dim oInfo As MSGInfo
        Me.RaiseListChangedEvents = False
        Me.IsReadOnly = False
        Using ctx = ContextManager(Of MSGDataContext).GetDataContext
            Dim result = From _row In ctx.DataContext.psmMSGs Select _row
            For Each row In result
                oInfo = MSGInfo.GetMSGInfo(row)
                Me.Add(oInfo)
            Next

        End Using
        Me.IsReadOnly = True
        Me.RaiseListChangedEvents = True
    End Sub

#End Region 'Data Access

    Public Function CommandOf(shortcut As String) As String Implements IQueryWorkSheet.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function


    Public Function ExtendedDescriptn() As String Implements IQueryWorkSheet.ExtendedDescriptn
        Return String.Empty
    End Function


    Public Function IconName() As String Implements IQueryWorkSheet.IconName
        Return "MSG"
    End Function


    Public Function IsolatedFileName() As String Implements IQueryWorkSheet.IsolatedFileName
        Return "MSG"
    End Function


    ''' <summary>
    ''' Commands that the worksheet offers for this list.
    ''' </summary>
    Public Function myCommands() As String() Implements IQueryWorkSheet.myCommands
        Return New String() {"Approval", "StudentCancel"}
    End Function


    Public Function myFullName() As String Implements IQueryWorkSheet.myFullName
        Return "MSG"
    End Function


    Public Function PostRevision(Optional zPostOption As Boolean = False) As Object Implements IQueryWorkSheet.PostRevision
        Return 0
    End Function


    Public Sub UnlockAll() Implements IQueryWorkSheet.UnlockAll

    End Sub

End Class
