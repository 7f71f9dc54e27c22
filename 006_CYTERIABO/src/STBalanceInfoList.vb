' Loads per-student balance rows for one period and school year and keeps the loaded list in a
' shared, process-wide cache. STBalanceInfoList.GetSTBalanceInfoList decides whether the cache is
' stale and stores the period and school year in shared fields. It then runs a data-portal fetch
' whose DataPortal_Fetch and ExecuteFetch read those fields to build the query, and each row
' becomes an STBalanceInfo through its Friend factory. ContainsCode and GetSTBalanceInfo search
' that cached list by student code, so any lookup may reload it when its period, school year or
' business-entity code differs from the last load.
Imports System.Linq
Imports System.Text
Imports Csla
Imports Csla.Data
Imports velvatix.Helper
Imports System.Data.SqlClient

<Serializable()>
Public Class STBalanceInfo
    Inherits ReadOnlyBase(Of STBalanceInfo)

    Public Const RES_SchemaSTBalanceInfo As String = "SCHEMASTBalanceInfo"

    <NotUndoable()> Private _DTB As String = String.Empty
#Region " Business Properties and Methods "

    <NotUndoable()> Private _stcode As String = String.Empty
    <NotUndoable()> Private _startingDate As SmartDate = New SmartDate()
    <NotUndoable()> Private _stMovBalance As Integer = 0

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Stcode() As String
        Get
            Return Me._stcode
        End Get
    End Property


    Public ReadOnly Property Code() As String
        Get
            Return Me._stcode
        End Get
    End Property

    Public ReadOnly Property StartingDate() As SmartDate
        Get
            Return _startingDate
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the current period when no starting date was read. Otherwise it builds the
    ''' period text as a four-digit year followed by a three-digit month, so 15 May 2023 gives
    ''' "2023005".
    ''' </summary>
    Public ReadOnly Property StartingPeriod() As SmartPeriod
        Get
            If _startingDate.IsEmpty Then
                Return velvatix.Helper.SmartPeriod.CurrentPeriod
            Else
                Dim strP As String = String.Format("{0:0000}{1:000}", _startingDate.Date.Year, _startingDate.Date.Month)
                Return New SmartPeriod(strP)
            End If
        End Get
    End Property

    Public ReadOnly Property StMovBalance() As Integer
        Get
            Return Me._stMovBalance
        End Get
    End Property


    Protected Overrides Function GetIdValue() As Object
        Return _stcode
    End Function

    ''' <summary>
    ''' Returns -1, 0 or 1 by comparing the student code with ID through the VB string comparison
    ''' operators.
    ''' </summary>
    Public Function CompareTo(ByVal ID As String) As Integer
        If _stcode < ID Then Return -1
        If _stcode > ID Then Return 1
        Return 0
    End Function

#End Region

#Region " Factory Methods "

    Friend Shared Function EmptySTBalanceInfo() As STBalanceInfo
        Return New STBalanceInfo()
    End Function

    Friend Shared Function GetSTBalanceInfo(ByVal dr As SafeDataReader) As STBalanceInfo
        Return New STBalanceInfo(dr)
    End Function

    Private Sub New(ByVal dr As SafeDataReader)
        Fetch(dr)
    End Sub

    Private Sub New()
        ' require use of factory methods
    End Sub

    Private Sub Fetch(ByVal dr As SafeDataReader)
        FetchObject(dr)
    End Sub

    ''' <summary>
    ''' START_DATE is parsed through the SmartDate text setter, and QTY becomes the movement
    ''' balance; the code is trimmed so that ContainsCode can match it against trimmed input.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As SafeDataReader)
        _stcode = dr.GetString("STCODE").Trim()
        _startingDate.Text = dr.GetString("START_DATE")
        _stMovBalance = dr.GetInt32("QTY")
    End Sub

#End Region

End Class

<Serializable()> _
Public Class STBalanceInfoList
    Inherits ReadOnlyListBase(Of STBalanceInfoList, STBalanceInfo)

#Region " Business Methods "
    ''' <summary>
    ''' These shared fields are both the cache key and the query inputs. ExecuteFetch reads
    ''' _schoolYear and _period directly because FilterCriteria carries nothing.
    ''' </summary>
    Friend Shared _period As SmartPeriod = New SmartPeriod
    Friend Shared _schoolYear As String = String.Empty
    Private Shared _DTB As String = String.Empty

    Private Shared _list As STBalanceInfoList


    Public Shared Function GetSTBalanceInfoList(ByVal Period As SmartPeriod, ByVal pSchoolYear As String) As STBalanceInfoList

        ' The list is reloaded when nothing is loaded yet or when the current business-entity code
        ' differs. It is also reloaded when the period differs or the school year differs ignoring
        ' case; otherwise the same list instance is returned.
        Dim UpdateCache As Boolean = (_list Is Nothing) OrElse _DTB <> Context.velvatixContext.CurrentBECode
        If UpdateCache = False Then
            If _period.Equals(Period) = False Then
                UpdateCache = True
            End If
        End If

        If UpdateCache = False AndAlso pSchoolYear.Equals(_schoolYear, StringComparison.OrdinalIgnoreCase) = False Then
            UpdateCache = True
        End If

        ' The key fields must be set before DataPortal.Fetch, because the fetch reads them to
        ' build its SQL.
        If UpdateCache Then
            _schoolYear = pSchoolYear
            _DTB = Context.velvatixContext.CurrentBECode
            _period.Text = Period.DBValue
            _list = DataPortal.Fetch(Of STBalanceInfoList)(New FilterCriteria)
        End If
        Return _list

    End Function

    ''' <summary>
    ''' Clearing the list forces the next GetSTBalanceInfoList call to reload, whatever key it
    ''' passes.
    ''' </summary>
    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

    Private Sub New()
        _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
    End Sub

#End Region

#Region " Data Access "

    <Serializable()> _
    Private Class FilterCriteria
    End Class

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)

        ' Change notifications and the read-only flag are lifted while rows are added, then
        ' restored after the connection closes.
        Me.RaiseListChangedEvents = False
        Me.IsReadOnly = False

        Using cn As New SqlConnection(velvatix.Helper.Database.LanletecConnection)
            cn.Open()
            Me.ExecuteFetch(cn, criteria)
        End Using

        Me.IsReadOnly = True
        Me.RaiseListChangedEvents = True

    End Sub

    Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text

            ' The statement is built from the shared school year and period; each row read becomes
            ' one STBalanceInfo appended in query order.
            Dim stm As String = QDFactory.Student.GetStudentBalanceByMonth_SchoolYear(_schoolYear, _period)
            cm.CommandText = stm

            cm.CommandTimeout = velvatix.Helper.Context.velvatixContext.CommandTimeout
            Using dr As New SafeDataReader(cm.ExecuteReader)
                While dr.Read
                    Dim info As STBalanceInfo = STBalanceInfo.GetSTBalanceInfo(dr)
                    Me.Add(info)
                End While
            End Using
        End Using
    End Sub

#End Region

    Public Shared Function GetSTBalanceInfo(
                ByVal period As SmartPeriod,
                ByVal STCode As String, ByVal pSchoolYear As String) As STBalanceInfo

        Dim bl As STBalanceInfo = Nothing
        ContainsCode(period, STCode, pSchoolYear, bl)
        Return bl
    End Function

    Public Shared Function GetDescription(ByVal STCode As String) As String
        Return STInfoList.GetDescription(STCode)
    End Function

    ''' <summary>
    ''' A Nothing or padded code is normalised with Nz and Trim, and the match ignores case. RetInfo
    ''' is assigned only on a match, so on False it keeps whatever the caller passed, and
    ''' GetSTBalanceInfo then returns Nothing.
    ''' </summary>
    Public Shared Function ContainsCode(
                ByVal Period As SmartPeriod,
                ByVal StCode As String, ByVal pSchoolYear As String,
                Optional ByRef RetInfo As STBalanceInfo = Nothing) As Boolean

        StCode = Nz(StCode, String.Empty).Trim
        Dim res = (From info As STBalanceInfo In GetSTBalanceInfoList(Period, pSchoolYear)
                   Where info.Stcode.Equals(StCode, StringComparison.OrdinalIgnoreCase)
                   Take 1
                   Select info)
        If res.Count > 0 Then
            RetInfo = res.Single
            Return True
        Else
            Return False
        End If
    End Function
End Class
