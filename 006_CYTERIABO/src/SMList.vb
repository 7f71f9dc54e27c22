Imports QD = velvatix.BO.SQLBuilder.QD
Imports Field = velvatix.BO.SQLBuilder.Field
Imports Helper = velvatix.Helper
Imports System.Data.SqlClient
Imports Csla.Data
Imports velvatix.Helper


''' <summary>
''' Holds a list of student movement records, loads it from SQL text that the static factories
''' build, and saves it back through the CSLA data portal. Each factory fills a query template with
''' the current BE code as the table suffix and with filter values, and adds a school condition
''' unless the context SchoolID is "00". It then sends the text in a FilterCriteria to
''' DataPortal_Fetch, which reads each row into an SM child. The IQueryWorkSheet members give a host
''' the command names, icon and file name, and PostRevision saves pending edits. The report method
''' builds five DataTables from two detail queries and two QD summaries.
''' </summary>
<Serializable()> _
   Public Class SMList
       Inherits Csla.BusinessListBase(Of SMList, SM)
       Implements IQueryWorkSheet

#Region " Authorization Rules "
       Private _DTB As String = String.Empty
       ''' <summary>
       ''' Uses SM.NewSMChild so that rows added through data binding are created as child objects
       ''' of this list.
       ''' </summary>
       Protected Overrides Function AddNewCore() As Object
           Dim item As SM = SM.NewSMChild()
           Me.Add(item)
           Return item
       End Function

       ''' <summary>
       ''' The read permission key is the full type name alone; the create, amend and delete checks
       ''' below append "." and the upper-cased action, e.g. "&lt;type name&gt;.AMEND".
       ''' </summary>
       Public Shared Function CanGetObject() As Boolean
           Return velvatix.Security.Permission.isPermited(GetType(SMList).ToString())
       End Function

       Public Shared Function CanAddObject() As Boolean
           Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(SMList).ToString, "Create".ToUpper))
       End Function

       Public Shared Function CanEditObject() As Boolean
           Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(SMList).ToString, "Amend".ToUpper))
       End Function

       Public Shared Function CanDeleteObject() As Boolean
           Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(SMList).ToString, "Delete".ToUpper))
       End Function
#End Region

#Region "Constructor"
       ''' <summary>
       ''' The constructor is private, so callers go through NewSMList or the Get factories; the
       ''' current BE code is captured once per instance.
       ''' </summary>
       Private Sub New()
           _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode()
       End Sub
#End Region

#Region " Factory Methods "

       Public Shared Function NewSMList() As SMList
           Return New SMList()
       End Function

       ''' <summary>
       ''' Matches REG_DATE between the two date strings, inclusive at both ends, for one school
       ''' year. The school year goes in through the XML literal with each single quote doubled so
       ''' it stays inside the SQL string. The placeholders are replaced afterwards, so each date
       ''' value must already be in the format the REG_DATE column compares against.
       ''' </summary>
       Private Shared Function SMListByRegDate_Script(pSunDate As String, pToSunDate As String, SchoolYear As String) As String
           Dim sqlText As String = String.Empty
           ' When SchoolID is "00" the template has no school condition, so the {@SchoolID}
           ' replacement below finds nothing to replace.
           If psmContext.SchoolID = "00" Then
               sqlText = <Script>
                             SELECT *  FROM psmSTMOV{XXX} MOV 
    LEFT OUTER JOIN psm_ST ON MOV.STCODE = psm_ST.STCODE 
WHERE MOV.[REG_DATE] &lt;= '{@ToDate}' AND MOV.[REG_DATE] &gt;= '{@FromDate}' AND MVMNT_REF='<%= If(SchoolYear, String.Empty).Replace("'", "''") %>'
                               </Script>.Value.Trim()
           Else
               sqlText = <Script>
                             SELECT *  FROM psmSTMOV{XXX} MOV 
    LEFT OUTER JOIN psm_ST ON MOV.STCODE = psm_ST.STCODE 
WHERE (MOV.SchoolID = '{@SchoolID}') AND MOV.[REG_DATE] &lt;= '{@ToDate}' AND MOV.[REG_DATE] &gt;= '{@FromDate}' AND MVMNT_REF='<%= If(SchoolYear, String.Empty).Replace("'", "''") %>'
                           </Script>.Value.Trim()
           End If

           sqlText = sqlText.Replace("{@ToDate}", pToSunDate)
           sqlText = sqlText.Replace("{@FromDate}", pSunDate)
           sqlText = sqlText.Replace("{XXX}", velvatix.Helper.Context.velvatixContext.CurrentBECode())
           sqlText = sqlText.Replace("{@SchoolID}", psmContext.SchoolID())

           Return sqlText

       End Function

       ''' <summary>
       ''' Identical to the school-year overload of SMListByRegDate_Script except that it filters on
       ''' START_DATE. The report uses it to build its second detail table.
       ''' </summary>
       Private Shared Function SMListByStartDate_Script(pSunDate As String, pToSunDate As String, SchoolYear As String) As String
           Dim sqlText As String = String.Empty
           If psmContext.SchoolID = "00" Then
               sqlText = <Script>
                             SELECT *  FROM psmSTMOV{XXX} MOV 
    LEFT OUTER JOIN psm_ST ON MOV.STCODE = psm_ST.STCODE 
WHERE MOV.[START_DATE] &lt;= '{@ToDate}' AND MOV.[START_DATE] &gt;= '{@FromDate}' AND MVMNT_REF='<%= If(SchoolYear, String.Empty).Replace("'", "''") %>'
                               </Script>.Value.Trim()
           Else
               sqlText = <Script>
                             SELECT *  FROM psmSTMOV{XXX} MOV 
    LEFT OUTER JOIN psm_ST ON MOV.STCODE = psm_ST.STCODE 
WHERE (MOV.SchoolID = '{@SchoolID}') AND MOV.[START_DATE] &lt;= '{@ToDate}' AND MOV.[START_DATE] &gt;= '{@FromDate}' AND MVMNT_REF='<%= If(SchoolYear, String.Empty).Replace("'", "''") %>'
                           </Script>.Value.Trim()
           End If

           sqlText = sqlText.Replace("{@ToDate}", pToSunDate)
           sqlText = sqlText.Replace("{@FromDate}", pSunDate)
           sqlText = sqlText.Replace("{XXX}", velvatix.Helper.Context.velvatixContext.CurrentBECode())
           sqlText = sqlText.Replace("{@SchoolID}", psmContext.SchoolID())

           Return sqlText

       End Function

       ''' <summary>
       ''' Turns period strings into a month range: "{0:0000}{1:00}" pads the year to four digits
       ''' and the period to two, and the suffix "01" or "31" marks the first and last day. For
       ''' example, period 3 yields a value ending in "0301" for the start and "0331" for the end.
       ''' Passing two arguments binds the call to the overload without a school year.
       ''' </summary>
       Private Shared Function GetSMListByRegPeriod_Script(ByVal pPeriod As String, Optional ByVal pToPeriod As String = "") As String
           Dim vPeriod = Helper.SmartPeriod.StringToPeriod(pPeriod)
           Dim vToPeriod = Helper.SmartPeriod.StringToPeriod(pPeriod)
           Dim sqlText As String

           ' The end period takes pToPeriod only when one is given and the start compares as
           ' earlier; otherwise the range covers the start period alone.
           If Not String.IsNullOrEmpty(pToPeriod) AndAlso vPeriod.CompareTo(pToPeriod) = -1 Then
               vToPeriod.Text = pToPeriod
           End If
           sqlText = String.Empty
           Return SMListByRegDate_Script(String.Format("{0:0000}{1:00}01", vPeriod.Year, vPeriod.Period), _
                                      String.Format("{0:0000}{1:00}31", vToPeriod.Year, vToPeriod.Period))
       End Function
       ''' <summary>
       ''' Same template as the school-year overload but without the MVMNT_REF condition, so all
       ''' years in the date range are returned.
       ''' </summary>
       Private Shared Function SMListByRegDate_Script(ByVal pSunDate As String, ByVal pToSunDate As String) As String
           Dim sqlText As String = String.Empty
           If psmContext.SchoolID = "00" Then
               sqlText = <Script>
                             SELECT *  FROM psmSTMOV{XXX} MOV 
    LEFT OUTER JOIN psm_ST ON MOV.STCODE = psm_ST.STCODE 
WHERE MOV.[REG_DATE] &lt;= '{@ToDate}' AND MOV.[REG_DATE] &gt;= '{@FromDate}'
                               </Script>.Value.Trim()
           Else
               sqlText = <Script>
                             SELECT *  FROM psmSTMOV{XXX} MOV 
    LEFT OUTER JOIN psm_ST ON MOV.STCODE = psm_ST.STCODE 
WHERE (MOV.SchoolID = '{@SchoolID}') AND MOV.[REG_DATE] &lt;= '{@ToDate}' AND MOV.[REG_DATE] &gt;= '{@FromDate}' 
                           </Script>.Value.Trim()
           End If

           sqlText = sqlText.Replace("{@ToDate}", pToSunDate)
           sqlText = sqlText.Replace("{@FromDate}", pSunDate)
           sqlText = sqlText.Replace("{XXX}", velvatix.Helper.Context.velvatixContext.CurrentBECode())
           sqlText = sqlText.Replace("{@SchoolID}", psmContext.SchoolID())

           Return sqlText

       End Function
       ''' <summary>
       ''' Loads movements whose registration date falls within the given period or period range.
       ''' </summary>
       Public Shared Function GetSMListByRegPeriod(ByVal fPeriod As String, Optional ByVal toPeriod As String = "") As SMList
           Dim sqlText As String

           sqlText = GetSMListByRegPeriod_Script(fPeriod, toPeriod)
           Return GetSMListByScript(sqlText)
       End Function
       Public Shared Function GetSMListByRegDate(ByVal pDate As Helper.SmartDate) As SMList
           Dim sqlText As String
           ' Only an upper bound is applied, so every movement registered up to and including
           ' pDate is returned. Here the "00" case is decided in SQL: '00' = '00' makes the OR
           ' true, so rows from every school match.
           sqlText = <Script>
                         SELECT *  FROM psmSTMOV<%= Helper.Context.velvatixContext.CurrentBECode() %> MOV LEFT OUTER JOIN psm_ST ON MOV.STCODE = psm_ST.STCODE 
WHERE ('<%= psmContext.SchoolID %>' = '00' OR MOV.SchoolID = '<%= psmContext.SchoolID %>') AND MOV.[REG_DATE] &lt;= '<%= pDate.ToSunDate %>'
                       </Script>.Value.Trim()

           Return GetSMListByScript(sqlText)
       End Function


       ''' <summary>
       ''' Returns every movement for one student code; the code is trimmed and its single quotes
       ''' are doubled before substitution.
       ''' </summary>
       Public Shared Function GetSMList(ByVal pStCode As String) As SMList
           Dim sqlText As String = String.Empty

           If psmContext.SchoolID = "00" Then
               sqlText = "SELECT * FROM psmSTMOV{XXX} MOV LEFT OUTER JOIN psm_ST ON MOV.STCODE = psm_ST.STCODE WHERE MOV.STCODE = '{@STCODE}'"
               sqlText = sqlText.Replace("{XXX}", velvatix.Helper.Context.velvatixContext.CurrentBECode)
               sqlText = sqlText.Replace("{@STCODE}", pStCode.Trim.Replace("'", "''"))
           Else

               sqlText = "SELECT * FROM psmSTMOV{XXX} MOV LEFT OUTER JOIN psm_ST ON MOV.STCODE = psm_ST.STCODE WHERE (MOV.STCODE = '{@STCODE}' AND MOV.SchoolID = '{@SchoolID}')"
               sqlText = sqlText.Replace("{XXX}", velvatix.Helper.Context.velvatixContext.CurrentBECode)
               sqlText = sqlText.Replace("{@STCODE}", pStCode.Trim.Replace("'", "''"))
               sqlText = sqlText.Replace("{@SchoolID}", psmContext.SchoolID())
           End If
           Return GetSMListByScript(sqlText)
       End Function

       ''' <summary>
       ''' Returns movements with status AWAIT_APPR. Outside the "00" context the school is matched
       ''' with LIKE as a prefix, so SchoolID "01" also matches any longer ID starting with "01".
       ''' </summary>
       Public Shared Function GetUnApprovedSM() As SMList
           Dim sqlText As String = String.Empty

           If psmContext.SchoolID = "00" Then
               sqlText = "SELECT *  FROM psmSTMOV{XXX} MOV LEFT OUTER JOIN psm_ST ON MOV.STCODE = psm_ST.STCODE WHERE MOV.[STATUS] = 'AWAIT_APPR'"
           Else
               sqlText = "SELECT *  FROM psmSTMOV{XXX} MOV LEFT OUTER JOIN psm_ST ON MOV.STCODE = psm_ST.STCODE WHERE (MOV.SchoolID like '{@SchoolID}%') AND MOV.[STATUS] = 'AWAIT_APPR'"
           End If
           sqlText = sqlText.Replace("{XXX}", velvatix.Helper.Context.velvatixContext.CurrentBECode)
           sqlText = sqlText.Replace("{@SchoolID}", psmContext.SchoolID)
           Return GetSMListByScript(sqlText)
       End Function

       ''' <summary>
       ''' Every factory funnels through here, so DataPortal_Fetch receives ready-made SQL and does
       ''' no filtering of its own.
       ''' </summary>
       Private Shared Function GetSMListByScript(ByVal script As String) As SMList
           Return Csla.DataPortal.Fetch(Of SMList)(New FilterCriteria(script))
       End Function

#End Region

#Region " Data Access "

       ''' <summary>
       ''' Marked Serializable so the SQL text can travel through the data portal to wherever the
       ''' fetch runs.
       ''' </summary>
       <Serializable()> _
       Private Class FilterCriteria
           Friend _sqlText As String = String.Empty
           Public Sub New(ByVal sqlText As String)
               _sqlText = sqlText
           End Sub
       End Class


       ''' <summary>
       ''' List-changed events are switched off while rows are added, so bound controls are not
       ''' notified once per row; they are switched back on after the connection is disposed.
       ''' </summary>
       Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
           RaiseListChangedEvents = False
           Using cn As New SqlConnection(Helper.Database.LanletecConnection)
               cn.Open()
               ExecuteFetch(cn, criteria)
           End Using
           RaiseListChangedEvents = True
       End Sub

       ''' <summary>
       ''' The query selects all columns of the movement table joined with psm_ST. SM.GetSM reads
       ''' each row through CSLA's SafeDataReader, and the rows are added in the order the database
       ''' returns them.
       ''' </summary>
       Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)
           Dim cm As SqlCommand = cn.CreateCommand
           Dim info As SM
           Using cm
               cm.CommandType = CommandType.Text
               cm.CommandText = criteria._sqlText
               Using dr As New SafeDataReader(cm.ExecuteReader)
                   While dr.Read
                       info = SM.GetSM(dr)
                       Me.Add(info)
                   End While
               End Using
           End Using

       End Sub

       ''' <summary>
       ''' Removed children are deleted first and DeletedList is cleared, so a later save does not
       ''' delete them again. Each remaining child is then inserted or updated according to IsNew,
       ''' all on the same open connection.
       ''' </summary>
       Protected Overrides Sub DataPortal_Update()
           RaiseListChangedEvents = False
           Using cn As New SqlConnection(Helper.Database.LanletecConnection)
               cn.Open()
               For Each item As SM In DeletedList
                   item.DeleteSelf(cn)
               Next
               DeletedList.Clear()
               For Each item As SM In Me
                   If item.IsNew Then
                       item.Insert(cn)
                   Else
                       item.Update(cn)
                   End If
               Next
           End Using

           RaiseListChangedEvents = True
       End Sub

#End Region

#Region "IQueryWR"
       ''' <summary>
       ''' Maps the one-letter shortcuts to the command names listed in myCommands. Any other input,
       ''' including a full command name, is returned unchanged.
       ''' </summary>
       Public Function CommandOf(ByVal shortcut As String) As String Implements IQueryWorkSheet.CommandOf
           Select Case shortcut
               Case "I"
                   Return "StudentIn"
               Case "O"
                   Return "StudentOut"
               Case "M"
                   Return "StudentMove"
               Case "A"
                   Return "Amend"
               Case "P"
                   Return "PostRevision"
               Case "S"
                   Return "Select"
               Case "G"
                   Return "GenerateRevenue"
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
           Return "STMOV"
       End Function

       ''' <summary>
       ''' The "|" entry sits between the command names and has no shortcut in CommandOf.
       ''' </summary>
       Public Function myCommands() As String() Implements IQueryWorkSheet.myCommands
           Return New String() {"StudentIn", "StudentOut", "StudentMove", "Amend", "PostRevision", _
                                "|", "Select", "GenerateRevenue"}
       End Function

       Public Function myFullName() As String Implements IQueryWorkSheet.myFullName
           Return Me.GetType.ToString
       End Function

       ''' <summary>
       ''' Collects the dirty children into a new list and saves this list; the return value is the
       ''' number of children that were dirty, as an Object.
       ''' </summary>
       Public Function PostRevision(Optional ByVal zPostOption As Boolean = False) As Object Implements IQueryWorkSheet.PostRevision
           Dim RevisedList As SMList = New SMList()
           For Each child As SM In Me
               If child.IsDirty Then
                   RevisedList.Add(child)
               End If
           Next
           RevisedList.ApplyEdit()
           Me.Save()
           Return RevisedList.Count
       End Function

       Public Sub UnlockAll() Implements IQueryWorkSheet.UnlockAll

       End Sub

       ''' <summary>
       ''' Builds the student movement report for a date range and school year. It returns, in
       ''' order: detail rows by registration date (NDK_CT), detail rows by start date (NBD_CT), the
       ''' parameters of the registration summary, the registration summary data (NDK_TH), and the
       ''' start-date summary data (NBD_TH).
       ''' </summary>
       Public Shared Function BaoCaoLuuChuyenHocSinh_Dataset(ByVal fDate As String, ByVal tDate As String, _
                                                             ByVal SchoolYear As String) As List(Of DataTable)
           Dim lstDT As New List(Of DataTable)
           Dim fromDate = Helper.SmartDate.Parse(fDate)
           Dim toDate = Helper.SmartDate.Parse(tDate)
           ' An empty from-date stops the report with a business-rule error.
           If fromDate.IsEmpty Then Helper.ExceptionThower.BusinessRuleStop("Chưa chọn ngày để chạy báo cáo")
           ' A missing or earlier to-date is set to the from-date. For example, from the 10th to
           ' the 5th becomes the 10th to the 10th, a one-day range.
           If toDate.IsEmpty OrElse fromDate.CompareTo(toDate) = 1 Then
               toDate.Date = fromDate.Date
           End If
           ' Lay danh sach lay HS nhap (regDate)
           Dim stmovs As SMList
           Dim NhapDK_CT_obs As ObjectShredder(Of SM)
           Dim NhapDK_CT_DT As DataTable
           Dim NhapDK_TH As QD

           ' Lay danh sach lay HS nhap (StartDate)
           Dim NhapDB_CT_obs As ObjectShredder(Of SM)
           Dim NhapDB_CT_DT As DataTable
           Dim stmovs2 As SMList
           Dim NhapDB_TH As QD

           NhapDK_CT_obs = New ObjectShredder(Of SM)
           ' The detail lists are loaded through the school-year query overloads and then turned
           ' into DataTables by ObjectShredder, one column set per SM property.
           stmovs = GetSMListByScript(SMListByRegDate_Script(fromDate.ToSunDate, toDate.ToSunDate, SchoolYear))
           NhapDK_CT_DT = NhapDK_CT_obs.Shred(stmovs, Nothing, LoadOption.OverwriteChanges)
           ' The table names are what identify each table in the returned list, so renaming them
           ' changes what report consumers receive.
           NhapDK_CT_DT.TableName = "NDK_CT"
           lstDT.Add(NhapDK_CT_DT)

           stmovs2 = GetSMListByScript(SMListByStartDate_Script(fromDate.ToSunDate, toDate.ToSunDate, SchoolYear))
           NhapDB_CT_obs = New ObjectShredder(Of SM)
           NhapDB_CT_DT = NhapDB_CT_obs.Shred(stmovs2, Nothing, LoadOption.OverwriteChanges)
           NhapDB_CT_DT.TableName = "NBD_CT"
           lstDT.Add(NhapDB_CT_DT)

           ' The summary is defined as a QD over STIORD with date, school year and, outside the
           ' "00" context, school filters. It selects school, master class, current class and
           ' school year, plus sums of ST_LP, ST_IN, ST_OUT and ST_BP.
           NhapDK_TH = QD.NewQD("NDK_TH")
           NhapDK_TH.Descriptn = "Tổng hợp tăng giảm hs theo ngày đăng ký"
           NhapDK_TH.AnalQ0 = "STIORD"
           NhapDK_TH.AddFilter("@FROM_DATE", "SD", fromDate.ToSunDate)
           NhapDK_TH.AddFilter("@TO_DATE", "SD", toDate.ToSunDate)
           NhapDK_TH.AddFilter("STIORD\SCHOOLYEAR", "", SchoolYear)
           If Not psmContext.SchoolID = "00" Then
               NhapDK_TH.AddFilter("STIORD\SchoolID", "", psmContext.SchoolID)
           End If

           NhapDK_TH.AddSelectedField("STIORD\SchoolID")
           NhapDK_TH.AddSelectedField("STIORD\ST\CL\MasterClass")
           NhapDK_TH.AddSelectedField("STIORD\ST\CURRENT_CLASS_ID")
           NhapDK_TH.AddSelectedField(New Field("SUM", "STIORD\ST_LP", "", "N", False))
           NhapDK_TH.AddSelectedField(New Field("SUM", "STIORD\ST_IN", "", "N", False))
           NhapDK_TH.AddSelectedField(New Field("SUM", "STIORD\ST_OUT", "", "N", False))
           NhapDK_TH.AddSelectedField(New Field("SUM", "STIORD\ST_BP", "", "N", False))
           NhapDK_TH.AddSelectedField("STIORD\SCHOOLYEAR")

           ' The parameters table is added before the data table; only this summary contributes a
           ' parameters table.
           lstDT.Add(FlexelReporter.QD2Parameters(NhapDK_TH))
           lstDT.Add(FlexelReporter.QD2Datatable(NhapDK_TH))

           ' Mirrors the registration summary but is based on STIOSD, with the same filters and
           ' selected fields.
           NhapDB_TH = QD.NewQD("NBD_TH")
           NhapDB_TH.Descriptn = "Tổng hợp tăng giảm hs theo ngày bắt đầu"
           NhapDB_TH.AnalQ0 = "STIOSD"
           NhapDB_TH.AddFilter("@FROM_DATE", "SD", fromDate.ToSunDate)
           NhapDB_TH.AddFilter("@TO_DATE", "SD", toDate.ToSunDate)
           NhapDB_TH.AddFilter("STIOSD\SCHOOLYEAR", "", SchoolYear)

           If Not psmContext.SchoolID = "00" Then
               NhapDB_TH.AddFilter("STIOSD\SchoolID", "", psmContext.SchoolID)
           End If


           NhapDB_TH.AddSelectedField("STIOSD\SchoolID")
           NhapDB_TH.AddSelectedField("STIOSD\ST\CL\MasterClass")
           NhapDB_TH.AddSelectedField("STIOSD\ST\CURRENT_CLASS_ID")
           NhapDB_TH.AddSelectedField(New Field("SUM", "STIOSD\ST_LP", "", "N", False))
           NhapDB_TH.AddSelectedField(New Field("SUM", "STIOSD\ST_IN", "", "N", False))
           NhapDB_TH.AddSelectedField(New Field("SUM", "STIOSD\ST_OUT", "", "N", False))
           NhapDB_TH.AddSelectedField(New Field("SUM", "STIOSD\ST_BP", "", "N", False))
           NhapDB_TH.AddSelectedField("STIOSD\SCHOOLYEAR")

           ' Only the data table is added for this summary, which makes five tables in the
           ' returned list.
           lstDT.Add(FlexelReporter.QD2Datatable(NhapDB_TH))

           Return lstDT
       End Function

#End Region
   End Class
