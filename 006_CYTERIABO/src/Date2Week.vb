' Keeps a cached lookup, per business entity, from database-format date strings to week numbers,
' and adds new entries. GetDate2Week holds one shared list and refetches it through the CSLA data
' portal when the current business-entity code changes or the cache has been cleared. The month
' filters and Convert all read through it. Writes go one day at a time through
' AddDate2WeekCommand, and afterwards the cache is dropped so the next read reloads.
Imports Csla.Data
Imports System.Text.RegularExpressions
Imports velvatix.Helper
Imports velvatix.Helper.Context

<Serializable()> Public Class Date2Week
    Inherits Csla.NameValueListBase(Of String, Integer)

    ''' <summary>
    ''' Business-entity code the cached list was loaded for; DataPortal_Fetch also sends it as the
    ''' query parameter.
    ''' </summary>
    Private Shared _DTB As String
    Private Shared _list As Date2Week

#Region " Factory Methods "

    Private Sub New()
        ' require use of factory methods
    End Sub

    Public Shared Function GetDate2Week() As Date2Week
        ' _DTB is set before the fetch because DataPortal_Fetch sends it as @PSM_DB. All callers
        ' share the list, so switching entity replaces it for everyone.
        If _list Is Nothing OrElse _DTB <> velvatixContext.CurrentBECode Then
            _DTB = velvatixContext.CurrentBECode
            _list = Csla.DataPortal.Fetch(Of Date2Week)(New Criteria(GetType(Date2Week)))
        End If
        Return _list
    End Function
    ''' <summary>
    ''' Keeps the entries whose month number equals the current period number, from any year, keyed
    ''' by SmartDate.Text instead of the stored string.
    ''' </summary>
    Public Shared Function GetDate2WeekThisMonth() As Dictionary(Of String, Integer)
        Dim _d2w As New Dictionary(Of String, Integer)
        For Each nvp As Csla.NameValueListBase(Of String, Int32).NameValuePair In GetDate2Week()
            Dim sd As New SmartDate(nvp.Key)
            If sd.Date.Month = SmartPeriod.CurrentPeriod.Period Then _d2w.Add(sd.Text, nvp.Value)
        Next
        Return _d2w
    End Function

    Public Shared Function GetDate2WeekForMonth(ByVal DateInMonth As Date) As Dictionary(Of String, Integer)
        Dim _d2w As New Dictionary(Of String, Integer)
        For Each nvp As Csla.NameValueListBase(Of String, Int32).NameValuePair In GetDate2Week()
            Dim sd As New SmartDate(nvp.Key)
            If sd.Date.Month = DateInMonth.Month Then _d2w.Add(sd.Text, nvp.Value)
        Next
        Return _d2w
    End Function
    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

    ''' <summary>
    ''' Looks the date up by its SmartDate DBValue, the format AddWeekValue stores, and returns 0
    ''' for a date that has no entry.
    ''' </summary>
    Public Shared Function Convert(ByVal psmDate As Date) As Int32
        Dim sD As New SmartDate(psmDate)
        Dim Tb As String = sD.DBValue
        If GetDate2Week.ContainsKey(Tb) Then
            Return GetDate2Week.Value(Tb)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Sends one command per day from fromDate through toDate inclusive, so the 1st to the 7th
    ''' sends seven, then clears the cache once. A fromDate after toDate sends nothing but still
    ''' clears it.
    ''' </summary>
    Public Shared Sub AddWeekValues(ByVal fromDate As Date, ByVal toDate As Date, ByVal WeekValue As Int32)
        Dim d As Date = fromDate
        While d <= toDate AndAlso d.Day <= 31
            AddWeekValue(d, WeekValue)
            d = d.AddDays(1)
        End While
        InvalidateCache()
    End Sub

    Public Shared Sub AddWeekValues(ByVal fromStr As String, ByVal toStr As String, ByVal WeekStr As String)
        If String.IsNullOrEmpty(fromStr) Then Throw New Exception("From Date is empty")
        If String.IsNullOrEmpty(toStr) Then Throw New Exception("To Date is empty")
        Dim fromDate As Date = (New SmartDate(fromStr)).Date
        Dim toDate As Date = (New SmartDate(toStr)).Date
        Dim WeekValue As Int32
        ' Only a single digit from 1 to 4 passes; the Date overload checks only for zero.
        If Regex.IsMatch(WeekStr, "^[1-4]$") Then
            WeekValue = CInt(WeekStr)
        Else
            Throw New Exception("Week Value not valid, enter 1 - 4")
        End If
        AddWeekValues(fromDate, toDate, WeekValue)
    End Sub
    ''' <summary>
    ''' Does not clear the cache itself, so a lone call leaves GetDate2Week stale until
    ''' InvalidateCache runs.
    ''' </summary>
    Public Shared Sub AddWeekValue(ByVal fromDate As Date, ByVal WeekValue As Int32)
        If WeekValue = 0 Then Throw New Exception("Week Value not valid, enter 1 - 4")
        Dim sD As New SmartDate(fromDate)
        Dim tB As String = sD.DBValue
        Csla.DataPortal.Execute(Of AddDate2WeekCommand)(New AddDate2WeekCommand(tB, WeekValue))
    End Sub

    Protected Overrides Sub DataPortal_Fetch(ByVal criteria As Object)
        ' Change events are suppressed, and IsReadOnly is lifted only while loading before the
        ' list is locked again. PSM_WEEK is read as a string and converted, so a non-numeric value
        ' throws.
        Me.RaiseListChangedEvents = False
        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            Using cm As SqlClient.SqlCommand = cn.CreateCommand
                cn.Open()
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "psm_D2Ws_Select"
                cm.Parameters.AddWithValue("@PSM_DB", _DTB)
                Using dr As New SafeDataReader(cm.ExecuteReader)
                    Me.IsReadOnly = False
                    While dr.Read
                        Me.Add(New NameValuePair(dr.GetString("PSM_DATE"), CType(dr.GetString("PSM_WEEK"), Integer)))
                    End While
                    Me.IsReadOnly = True
                End Using
            End Using
        End Using
        Me.RaiseListChangedEvents = True
    End Sub

#End Region

#Region "Commands: Add Record"

    <Serializable()> _
    Private Class AddDate2WeekCommand
        Inherits Csla.CommandBase

        ''' <summary>
        ''' Set when the command is built on the caller's side, so that entity code travels with the
        ''' command to DataPortal_Execute.
        ''' </summary>
        Public SunDb As String = velvatixContext.CurrentBECode
        Public _psmDate As String
        Public _psmWeek As Integer

        Public Sub New(ByVal psmDate As String, ByVal psmWeek As Integer)
            _psmDate = psmDate
            _psmWeek = psmWeek
        End Sub

        Protected Overrides Sub DataPortal_Execute()
            Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
                cn.Open()
                Using cm As SqlClient.SqlCommand = cn.CreateCommand
                    cm.CommandType = CommandType.StoredProcedure
                    ' The date string is sent as both the lookup and the key fields under table
                    ' tag D2W, with today's date as the update stamp and the week as the data.
                    cm.CommandText = "psm_RFMSC_InsertUpdate"
                    cm.Parameters.AddWithValue("@PSM_DB", SunDb)
                    cm.Parameters.AddWithValue("@PSM_TB", "D2W")
                    cm.Parameters.AddWithValue("@LOOKUP", _psmDate)
                    cm.Parameters.AddWithValue("@UPDATED", New SmartDate(Today).DBValue)
                    cm.Parameters.AddWithValue("@KEY_FIELDS", _psmDate)
                    cm.Parameters.AddWithValue("@PSM_DATA", _psmWeek)
                    cm.ExecuteNonQuery()
                End Using
            End Using
        End Sub

    End Class

#End Region
End Class
