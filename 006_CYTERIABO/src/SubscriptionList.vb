' Builds a worksheet list of per-student subscriptions for one school year, period and site
' filter, and writes bulk changes and journal lines back to the database. The public constructor
' calls Fetch at once. Fetch keeps students at period end who belong to the chosen sites and have
' a name, decides whether each still needs a fee collected, and attaches their live registrations.
' It then fills start dates from balance info, sums posted ledger amounts per item group, and
' finally asks each subscription to compute revenue. The update methods rewrite rows for every
' distinct student code in the list, and GenerateJI gathers each subscription's lines into one
' journal with a balancing line.
Imports System.Globalization
Imports velvatix.Helper
Imports CYTERIA.BO.PB
Imports CYTERIA.BO.LA
Imports velvatix
Imports velvatix.BO

Public Class SubscriptionList
    Inherits List(Of Subscription)
    Implements IQueryWorkSheet
    ''' <summary>
    ''' Journal type used both to filter posted ledger rows in FillPostedRevenue_ByScript and to
    ''' create the balancing line in GenerateJI.
    ''' </summary>
    Public Const AccountReceivableSystemJournal As String = "ARSJ"
    ''' <summary>
    ''' Compared against MVMNT_REF, EFFECTIVE_FROM and passed to every lookup, so all queries share
    ''' one school year.
    ''' </summary>
    Public _schoolYear As String = String.Empty
    Public _period As New SmartPeriod
    ''' <summary>
    ''' Comma-separated site ids, where "ALL" turns off site filtering in Fetch; only the public
    ''' constructor sets it.
    ''' </summary>
    Dim _sites As String = String.Empty


    ''' <summary>
    ''' Loads the list at once; the period text is parsed by SmartPeriod through its Text property.
    ''' </summary>
    Public Sub New(ByVal pSchoolYear As String, ByVal sPeriod As String, ByVal sites As String)
        _schoolYear = pSchoolYear
        _period.Text = sPeriod
        _sites = sites
        Fetch(True)
    End Sub

    ''' <summary>
    ''' Uses the school year containing today and the current period but never fetches, so EmptyList
    ''' returns a list with no items.
    ''' </summary>
    Private Sub New()
        _schoolYear = SYInfoList.Date2FirstSYCode(DateAndTime.Today)
        _period = SmartPeriod.CurrentPeriod
    End Sub

    Public Shared Function EmptyList() As SubscriptionList
        Return New SubscriptionList
    End Function

#Region "Methods"
    ''' <summary>
    ''' Returns the number of subscriptions in the list, not the number of database rows changed; an
    ''' empty list sends no SQL.
    ''' </summary>
    Public Function UpdateStartDate(newDate As String) As Integer
        If Count = 0 Then Return 0

        ' Each code is quoted with single quotes doubled, then duplicates are removed, so codes
        ' A1, O'B, A1 give 'A1','O''B'.
        Dim stCodes = String.Join(",", Me.Select(Function(itm) String.Format("'{0}'", If(itm.StCode, String.Empty).Replace("'", "''"))).Distinct().ToArray())

        Dim sqlScript As String
        sqlScript = <Script>
     UPDATE psmSTMOV{XXX} SET START_DATE = <%= SmartDate.Parse(newDate).ToSunDate %>
     WHERE (MVMNT_TYPE='I') AND ([START_DATE]&lt;= '{@END_DATE}') AND ([STATUS] = '') AND ([MVMNT_REF] = '{@SchoolYear}') 
     AND STCODE IN (<%= stCodes %>)
                      </Script>.Value.Trim
        ' The literal 31 is appended after year and period, so year 2024 period 3 gives 20240331,
        ' and START_DATE is compared to it as text.
        sqlScript = sqlScript.Replace("{@END_DATE}", String.Format("{0:0000}{1:00}31", _period.Year, _period.Period))
        ' The current BE code completes the movement table name.
        sqlScript = sqlScript.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
        sqlScript = sqlScript.Replace("{@SchoolYear}", If(_schoolYear, String.Empty).Replace("'", "''"))

        velvatix.BO.SQLCommander.RunInsertUpdate(sqlScript, "")

        Return Count
    End Function

    ''' <summary>
    ''' Parses with the invariant culture, so "1.5" becomes 1.5 and non-numeric text throws before
    ''' any SQL runs; returns Count as in UpdateStartDate.
    ''' </summary>
    Public Function UpdateCoefficent(ByVal coefficent As String) As Integer
        If Count = 0 Then Return 0

        Dim coefficentValue = Decimal.Parse(coefficent, NumberStyles.Float, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)

        Dim stCodes = String.Join(",", Me.Select(Function(itm) String.Format("'{0}'", If(itm.StCode, String.Empty).Replace("'", "''"))).Distinct().ToArray())

        Dim sqlScript As String
        sqlScript = <Script>
     UPDATE psm_Subscription SET EFFECTIVE_TO = <%= coefficentValue %>
     WHERE PSM_DB='{XXX}' AND [EFFECTIVE_FROM] = '{@SchoolYear}' AND STCODE IN (<%= stCodes %>)
                      </Script>.Value.Trim
        sqlScript = sqlScript.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
        sqlScript = sqlScript.Replace("{@SchoolYear}", If(_schoolYear, String.Empty).Replace("'", "''"))

        velvatix.BO.SQLCommander.RunInsertUpdate(sqlScript, "")

        Return Count
    End Function

    ''' <summary>
    ''' CheckLedger only decides whether the fee-collected cache is invalidated; the rest of the
    ''' load always runs.
    ''' </summary>
    Private Sub Fetch(Optional CheckLedger As Boolean = True)

        ' Cleared first so FillReceivableWeeks reads fresh balances for this load.
        STBalanceInfoList.InvalidateCache()

        Me.Clear()

        'Create a list of STInfos at period end ===
        Dim stInfoList = CYTERIA.BO.STInfoList.GetSTInfoListAtPeriodEndBySchoolYear(_schoolYear, _period)

        If CheckLedger Then
            StudentListHasFeeCollected.InvalidateCache()
        End If

        'Create a list of Registration records ===
        Dim regList = SS.GetSSBySchoolYear(_schoolYear, _sites)

        ' The split does not trim, so "A, B" yields " B", which will not equal a site id without
        ' the space.
        Dim theSchoolSite = _sites.Split(",")

        For Each stInfo In stInfoList
            If Not (theSchoolSite.Contains("ALL") OrElse theSchoolSite.Contains(stInfo.CurrentSchoolId)) Then
                Continue For
            End If

            Dim stCode As String = stInfo.Stcode.Trim()

            ' Students without a name are left out of the sheet entirely.
            If String.IsNullOrEmpty(stInfo._studentName) Then Continue For

            Dim sub1 As New Subscription(stInfo)
            'We only set true if 
            'If fee was not already collected outside of this sheet 

            If stInfo.FeeCollected Then
                sub1.ToCollectFee = False
            Else
                If StudentListHasFeeCollected.ContainsStCode(stCode, False) Then
                    sub1.ToCollectFee = False
                Else
                    sub1.ToCollectFee = True
                End If
            End If

            ' Only live registrations whose trimmed code equals the trimmed student code are
            ' attached.
            Dim regList1 = (From itm In regList
                            Where itm.Live AndAlso itm.Stcode.Trim = stCode
                            Select itm).ToList()
            sub1.addServices(regList1)
            Add(sub1)
        Next

        'after list is filled let's fill receivable week
        FillReceivableWeeks()

        FillPostedRevenue_ByScript()

        CalculateRevenue()
    End Sub

    ''' <summary>
    ''' Fill Receivable week for each subscription
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillReceivableWeeks()
        For Each subs In Me
            'STMov bal
            Dim ST = STBalanceInfoList.GetSTBalanceInfo(_period, subs.StCode, _schoolYear)
            ' Students with no balance info keep whatever start date the Subscription constructor
            ' gave them.
            If ST Is Nothing Then
                Continue For
            End If
            subs._startDate.Date = ST.StartingDate.Date
        Next
    End Sub

    Private Sub CalculateRevenue()
        ' Invalidated before the loop so every subscription calculates against the same fresh
        ' data.
        ITVInfoList.InvalidateCache()

        For Each sub1 In Me
            sub1.CalculateRevenue()
        Next
    End Sub

    Private Sub FillPostedRevenue_ByScript()
        Dim sqlScript As String
        ' Sums amounts on account 131 of the receivable journal for the current period by student,
        ' item group and item code; the ledger table name swaps A for L in the current LDG, and
        ' only items with ANAL_I1 = 'Y' are kept.
        sqlScript = <Script>
SELECT LDG.ANAL_T6 as StCode,IR.ANAL_I3 as ItemGroup, LDG.ANAL_T8 as ItemCode, SUM(AMOUNT) AS AMOUNT 
FROM 
    SA<%= Context.velvatixContext.CurrentLDG().Replace("A", "L") %>FLDG<%= Context.velvatixContext.CurrentBECode() %> LDG
    LEFT OUTER JOIN SSRFITM IR ON LDG.ANAL_T8 = IR.ITEM_CODE AND (IR.SUN_DB='<%= Context.velvatixContext.CurrentBECode() %>' OR IR.SUN_DB IS NULL)
WHERE 
    JRNAL_TYPE='<%= AccountReceivableSystemJournal %>' AND ACCNT_CODE='131' 
    AND PERIOD='<%= _period.toSunPeriod() %>' AND [ANAL_T8] > '' AND [ANAL_T6] > '' 
    AND IR.ANAL_I1 ='Y'
GROUP BY LDG.ANAL_T6,IR.ANAL_I3,LDG.ANAL_T8
                     </Script>.Value.Trim

        Dim dt As DataTable

        dt = SQLCommander.Extract(sqlScript, "")

        For Each sub1 In Me
            ' Rows are matched on the trimmed first column against the student code, ignoring
            ' case; each subscription scans the whole table.
            Dim rows = (From row As DataRow In dt.Rows
                        Where row(0).ToString.Trim.Equals(sub1.StudentInfo.Stcode, StringComparison.OrdinalIgnoreCase)).ToList
            sub1._postedValues.Clear()
            For Each row In rows
                sub1._postedValues.Add(New Subscription.ServiceValue With {._itemGroup = StrUtilities.DNz(row(1), String.Empty).Trim(),
                    ._itemCode = StrUtilities.DNz(row(2), String.Empty).Trim(),
                    ._value = CDec(StrUtilities.DNz(row(3), CStr(0)))})
            Next

            ' Signs are flipped so credits show as positive: group "1" rows of -100 and -50 give
            ' 150. Any group other than "1", "2" or "3", including an empty one, lands in
            ' _osPosted.
            sub1._hpPosted = -1 * (From posted In sub1._postedValues Where posted._itemGroup = "1" Select posted._value).Sum
            sub1._taPosted = -1 * (From posted In sub1._postedValues Where posted._itemGroup = "2" Select posted._value).Sum
            sub1._txPosted = -1 * (From posted In sub1._postedValues Where posted._itemGroup = "3" Select posted._value).Sum
            sub1._osPosted = -1 * (From posted In sub1._postedValues Where Not (posted._itemGroup = "1" OrElse posted._itemGroup = "2" OrElse posted._itemGroup = "3") Select posted._value).Sum
        Next

    End Sub

    ''' <summary>
    ''' Journal is ByRef so the caller receives a newly created journal; in append mode an existing
    ''' journal keeps its lines, and they count toward the balancing amount.
    ''' </summary>
    Public Sub GenerateJI(ByRef Journal As LA.JI, Optional ByVal AppendMode As Boolean = False)
        If (Journal Is Nothing) OrElse (Not AppendMode) Then Journal = JI.NewSystemGeneratedJI(Context.velvatixContext.CurrentUserCode)

        STInfoList.InvalidateCache()

        For Each sub1 In Me
            sub1.GenerateJI(_period, _schoolYear, Journal, True)
        Next

        ' Sums SAmount over every line in the journal, so a total of 300 adds a 511 line of -300
        ' and the journal nets to zero.
        Dim amt = (From line In Journal Select line.SAmount).Sum

        If amt <> 0 Then
            Dim line = JILine.NewJILine(AccountReceivableSystemJournal, False)
            line.JrnalSrce = Context.velvatixContext.CurrentUserCode
            line.Period = CStr(_period.DBValue)
            line.TransDate = DateAndTime.Today.ToSunDate
            line.AccntCode = "511"
            line.AnalT7 = _schoolYear
            line.AnalT0 = psmContext.SchoolID
            line.Amount = CStr(-1 * amt)
            line.Normalize_DC()
            Journal.AddLine(line)
            Journal.Apply_Multi_Currency()

            'To display the description
            Dim lines = (From ln In Journal Order By ln.AnalT8).ToList

            Dim itemInfo = IRInfo.EmptyIRInfo("")
            For Each line01 In lines
                If Not itemInfo.ItemCode.Trim().Equals(line01.AnalT8.Trim()) Then
                    itemInfo = PB.IRInfoList.GetIRinfo(line01.AnalT8.WithoutFee())
                End If
                line01.Descriptn = itemInfo.Descriptn
            Next
        End If
    End Sub
#End Region

#Region "IWorkSheet interface implementation"
    ''' <summary>
    ''' Maps single-letter shortcuts to command names; any other text is passed through as given.
    ''' </summary>
    Function CommandOf(shortcut As String) As String Implements IQueryWorkSheet.CommandOf
        Select Case shortcut
            Case "A"
                Return "AddService"
            Case "R"
                Return "RemoveService"
            Case Else
                Return shortcut
        End Select
    End Function

    Function ExtendedDescriptn() As String Implements IQueryWorkSheet.ExtendedDescriptn
        Return SatResourceProxy.ResStr("Select Students and assign services")
    End Function

    Function IconName() As String Implements IQueryWorkSheet.IconName
        Return "ST"
    End Function

    Function IsolatedFileName() As String Implements IQueryWorkSheet.IsolatedFileName
        Return "SubscriptionSheet"
    End Function
    Function myCommands() As String() Implements IQueryWorkSheet.myCommands
        Return {"Select", "AddService", "RemoveService"}
    End Function

    Function myFullName() As String Implements IQueryWorkSheet.myFullName
        ' Reports the type name of SS, not of this list.
        Return GetType(SS).ToString
    End Function

    ''' <summary>
    ''' Posts nothing and returns Nothing; UnlockAll below likewise does nothing.
    ''' </summary>
    Function PostRevision(Optional ByVal zPostOption As Boolean = False) As Object Implements IQueryWorkSheet.PostRevision
        Return Nothing
    End Function

    Sub UnlockAll() Implements IQueryWorkSheet.UnlockAll
    End Sub

#End Region
End Class
