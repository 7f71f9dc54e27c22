' Holds student movements as an editable list of SMMOV children and offers them to a worksheet
' host through IQueryWorkSheet. GetSMMOVINGList loads every row returned by the SQL text from
' QDFactory, and each row becomes an old child through SMMOV.GetSMMOV. GetSMListThisMonth narrows
' that result to the current period and school. Saving uses one connection for the whole list:
' removed items are deleted first, then each remaining item inserts or updates itself.
Imports System.Data.SqlClient
Imports Csla
Imports Csla.Data
Imports velvatix.Helper
Imports velvatix.Security

<Serializable()> _
Public Class SMMOVINGList
    Inherits BusinessListBase(Of SMMOVINGList, SMMOV)
    Implements IQueryWorkSheet

    Private _DTB As String = String.Empty

    Protected Overrides Function AddNewCore() As Object
        ' New rows come from NewSMMOVINGChild, so they start as children with their rules already
        ' checked and are inserted when the list is saved.
        Dim sm As SMMOV = SMMOV.NewSMMOVINGChild
        MyBase.Add(sm)
        Return sm
    End Function

    Public Shared Function GetSMListThisMonth() As SMMOVINGList
        ' Both the add and the view permission are needed, because both factories are called and
        ' each throws SecurityException when denied.
        Dim list As SMMOVINGList = NewSMMOVINGList()
        Dim smlist As SMMOVINGList = GetSMMOVINGList()

        For Each sm As SMMOV In smlist
            ' Only the month number is compared with the period, not the year: with Period 3, a
            ' movement registered in March of any year matches, provided its school is the current
            ' one.
            If sm.SRegDate.Date.Month = SmartPeriod.CurrentPeriod.Period AndAlso sm.SchoolID = psmContext.SchoolID Then
                list.Add(sm)
            End If
        Next
        Return list
    End Function

    Public Shared Function CanGetObject() As Boolean
        Return Permission.isPermited(GetType(SMList).ToString)
    End Function
    Public Shared Function CanAddObject() As Boolean
        Return Permission.isPermited(GetType(SMList).ToString & "." & "Create".ToUpper)
    End Function
    Public Shared Function CanEditObject() As Boolean
        Return Permission.isPermited(GetType(SMList).ToString & "." & "Amend".ToUpper)
    End Function
    Public Shared Function CanDeleteObject() As Boolean
        Return Permission.isPermited(GetType(SMList).ToString & "." & "Delete".ToUpper)
    End Function

    Private Sub New()
        _DTB = Context.velvatixContext.CurrentBECode
    End Sub

    Public Shared Function NewSMMOVINGList() As SMMOVINGList
        If Not CanAddObject() Then _
            Throw New System.Security.SecurityException("User Not authorized to add a SMList")

        ' Built directly without the data portal, so the list starts empty.
        Return New SMMOVINGList()
    End Function

    Public Shared Function GetSMMOVINGList() As SMMOVINGList
        If Not CanGetObject() Then _
            Throw New System.Security.SecurityException("User Not authorized to view a SMList")

        Return DataPortal.Fetch(Of SMMOVINGList)(New FilterCriteria)
    End Function

    <Serializable()> _
    Private Class FilterCriteria

    End Class

    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        ' Suppresses a ListChanged event for every row added during the load; notifications resume
        ' once the connection is closed.
        RaiseListChangedEvents = False
        Using conn As New SqlConnection(Database.LanletecConnection)
            conn.Open()
            ExecuteFetch(conn, criteria)
        End Using
        RaiseListChangedEvents = True
    End Sub

    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)
        Using cm As SqlCommand = cn.CreateCommand
            With cm
                .CommandType = CommandType.Text
                ' The query text comes whole from QDFactory with no parameters, so any filtering
                ' happens inside that text.
                .CommandText = QDFactory.Student.GetStudentMovAwaitingApproval
                Using dr As New SafeDataReader(.ExecuteReader())
                    While dr.Read()
                        ' GetSMMOV marks each row as child and old, so a later save updates it
                        ' rather than inserting it.
                        Dim new_sm As SMMOV = SMMOV.GetSMMOV(dr)
                        Me.Add(new_sm)
                    End While
                End Using
            End With
        End Using
    End Sub

    Protected Overrides Sub DataPortal_Update()
        RaiseListChangedEvents = False
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ' Do the delete ops first
            For Each item As SMMOV In DeletedList
                ' Deletes run first, and DeletedList is then cleared so a second save does not
                ' repeat them.
                item.DeleteSelf(cn)
            Next
            DeletedList.Clear()

            ' Now do the inserts and updates
            For Each item As SMMOV In Me
                ' Insert and Update both return early for clean items, so unchanged rows make no
                ' database call.
                If item.IsNew Then
                    item.Insert(cn)
                Else
                    item.Update(cn)
                End If
            Next
        End Using
        RaiseListChangedEvents = True
    End Sub

#Region " IQueryWorkSheet implementaston "
    Public Function CommandOf(ByVal shortcut As String) As String Implements IQueryWorkSheet.CommandOf
        ' Maps the shortcut "A" to "Approval" and returns any other text, such as "Select",
        ' unchanged, which matches the names in myCommands.
        Select Case shortcut
            Case "A"
                Return "Approval"
            Case Else
                Return shortcut
        End Select
    End Function

    Public Function ExtendedDescriptn() As String Implements IQueryWorkSheet.ExtendedDescriptn
        Return String.Empty
    End Function

    Public Function IconName() As String Implements IQueryWorkSheet.IconName
        Return "ST"
    End Function

    Public Function IsolatedFileName() As String Implements IQueryWorkSheet.IsolatedFileName
        Return "STMOVAW"
    End Function

    Public Function myCommands() As String() Implements IQueryWorkSheet.myCommands
        Return New String() {"Select", "Approval"}
    End Function

    Public Function myFullName() As String Implements IQueryWorkSheet.myFullName
        Return Me.GetType.ToString
    End Function

    ''' <summary>
    ''' ApplyEdit commits open edit levels first, since CSLA refuses to save a list that is still
    ''' being edited. zPostOption is not used. Callers get the number of movements saved, as the
    ''' sheets count what they post.
    ''' </summary>
    Public Function PostRevision(Optional ByVal zPostOption As Boolean = False) As Object Implements IQueryWorkSheet.PostRevision
        ApplyEdit()
        ' Count is taken on the list that Save returns, which holds every remaining item, changed
        ' or not.
        Return Save().Count
    End Function

    Public Sub UnlockAll() Implements IQueryWorkSheet.UnlockAll

    End Sub
#End Region
End Class
