' Keeps a cached read-only list of journals whose ledger lines are still flagged rough ('Y') in
' the current business entity's ledger table, and runs maintenance statements against that same
' table. GetHPInfoList loads the list through the data portal only when the cache is empty or the
' business entity code has changed. It reloads the memo-account list first, because the fetch
' query leaves those accounts out. HardPost clears the rough flag on chosen journals, and the
' unlock methods clear lock columns by holder. Every statement is built by appending text to an
' XElement and reading its Value; the table name comes from the current ledger and business entity
' codes.
Imports System.Data.SqlClient
Imports Csla
Imports Csla.Data
Imports Csla.Validation
Imports CYTERIA.BO.LA
Imports CYTERIA.BO.SecurityRoles
Imports velvatix
Imports velvatix.Helper
Imports velvatix.BO
Imports System.Linq
Imports System.Xml.Linq

Namespace LA
 Public Class HPInfoList
  Inherits ReadOnlyListBase(Of HPInfoList, HPInfo)
  Implements IQueryWorkSheet


#Region " Business Methods "

  Private Sub New()
    ' Every new instance, including the one the data portal builds during a fetch, records the
    ' business entity it was loaded for.
    _DTB = Context.velvatixContext.CurrentBECode
  End Sub
#End Region

#Region " Factory Methods "

  ''' <summary>
  ''' These are shared fields, so one cached list serves all callers; _DTB tells GetHPInfoList which
  ''' business entity the cache belongs to.
  ''' </summary>
  Shared _list As HPInfoList, _DTB As String = String.Empty
  ''' <summary>
  ''' Holds a SQL list literal that is pasted verbatim inside NOT IN (...), so it must stay a valid
  ''' comma-separated list.
  ''' </summary>
  Shared _memoAccounts As String = "''"

  Public Shared Function GetHPInfoList() As HPInfoList
    ' Uses Or, so both tests always run; a change of business entity forces a reload even when a
    ' list is cached.
    If _list Is Nothing Or _DTB <> Context.velvatixContext.CurrentBECode Then
      _DTB = Context.velvatixContext.CurrentBECode
      _memoAccounts = CAInfoList.GetMemoAccounts
      _list = DataPortal.Fetch(Of HPInfoList)(New FilterCriteria)
    End If
    Return _list
  End Function

  ''' <summary>
  ''' Only the list is cleared; the next GetHPInfoList call refetches it and reloads the memo
  ''' accounts.
  ''' </summary>
  Public Shared Sub InvalidateCache()
    _list = Nothing
  End Sub

  ''' <summary>
  ''' Linear scan that compares each member's ToString with Code; when nothing matches, the loop
  ''' ends and the function returns the Boolean default, False.
  ''' </summary>
  Public Shared Function ContainsCode(ByVal Code As String) As Boolean
    For Each nMember As HPInfo In GetHPInfoList()
      If nMember.ToString = Code Then
        Return True
      End If
    Next
  End Function

  ''' <summary>
  ''' Validation-rule form: reads the checked property by name through late binding, and on a miss
  ''' writes a not-found message into e.Description.
  ''' </summary>
  Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
    Dim strCode As String = CStr(CallByName(Target, e.PropertyName, CallType.Get))

    If ContainsCode(strCode) Then
      Return True
    Else
      e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("JE"), strCode)
      Return False
    End If

  End Function

#End Region

  ''' <summary>
  ''' Expects journal numbers separated by commas, optionally quoted. Any other character ends the
  ''' method without an update: "12, 15" passes, but "12;15" exits.
  ''' </summary>
  Public Shared Sub HardPost(HPJournalNo As String)
    HPJournalNo = HPJournalNo.Trim

    If HPJournalNo.Any(Function(ch) Not (Char.IsDigit(ch) OrElse ch = ","c OrElse ch = " "c OrElse ch = "'"c)) Then Exit Sub

    ' XElement serves only as a text accumulator; its Value is the concatenation of the added
    ' strings.
    Dim SQL As String, XE As New XElement("script")

    XE.Add("
UPDATE SA")
    ' The table name is "SA", then the ledger code with each "A" turned into "L", then "FLDG",
    ' then the business entity code. Ledger "A" with entity "X1" gives SALFLDGX1.
    XE.Add(Context.velvatixContext.CurrentLDG.Replace("A", "L"))
    XE.Add("FLDG")
    XE.Add(Context.velvatixContext.CurrentBECode)
    XE.Add(" SET [ROUGH_FLAG]='' WHERE [JRNAL_NO] IN (")
    XE.Add(HPJournalNo)
    XE.Add(")                             
                         ")
    SQL = XE.Value
    SQLCommander.RunInsertUpdate(SQL, "")
  End Sub

#Region " Data Access "

  <Serializable()> _
  Private Class FilterCriteria
  End Class

  Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
    ' Read-only must be lifted so Add works while loading, and list-change events stay off until
    ' the list is complete.
    Me.RaiseListChangedEvents = False
    Me.IsReadOnly = False
    Using cm As ConnectionManager = ConnectionManager.GetManager()
      ExecuteFetch(cm.Connection, criteria)
    End Using
    Me.IsReadOnly = True
    Me.RaiseListChangedEvents = True
  End Sub

  Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)

    Using Cmd As SqlCommand = cn.CreateCommand

      Dim strCommand As String
      Dim XE As New XElement("Script")

      ' Groups the rough ledger lines per journal, counting lines, taking the latest posting date
      ' and totalling debits and credits separately by D_C.
      XE.Add("
SELECT  JRNAL_NO, 
		JRNAL_TYPE,
        TREFERENCE, 
		COUNT(JRNAL_LINE) AS LINES, 
		JRNAL_SRCE, 
		PERIOD, 
		IN_USE_FLAG,  
        MAX(POSTING_DATE) as POSTING_DATE,  
        HOLD_OP_ID,  
		SUM(CASE [D_C] WHEN 'D' THEN AMOUNT ELSE 0 END) AS DEBIT, 
        SUM(CASE [D_C] WHEN 'C' THEN AMOUNT ELSE 0 END) AS CREDIT
FROM
	[dbo].[SA")
      XE.Add(Context.velvatixContext.CurrentLDG.Replace("A", "L"))
      XE.Add("FLDG")
      XE.Add(Context.velvatixContext.CurrentBECode)
      XE.Add("]
WHERE
    [ROUGH_FLAG] = 'Y' AND NOT [ACCNT_CODE] IN (")
      XE.Add(_memoAccounts)
      XE.Add(") 
GROUP BY JRNAL_NO, PERIOD,  JRNAL_TYPE, JRNAL_SRCE,TREFERENCE,IN_USE_FLAG,HOLD_OP_ID
                ")
      strCommand = XE.Value

      Cmd.CommandType = CommandType.Text
      ' Trim drops the leading line break left by the script's first literal.
      Cmd.CommandText = strCommand.Trim

      Using dr As SafeDataReader = New SafeDataReader(Cmd.ExecuteReader)
        While dr.Read
          Dim tmp As HPInfo = HPInfo.GetHPInfo(dr)
          Me.Add(tmp)
        End While
      End Using
    End Using
  End Sub

#End Region

#Region "IQueryWorkSheet"

  Public Function CommandOf(shortcut As String) As String Implements IQueryWorkSheet.CommandOf
    Return Helper.Action.CommandOf(shortcut)
  End Function

  Public Function ExtendedDescriptn() As String Implements IQueryWorkSheet.ExtendedDescriptn
    Return ""
  End Function

  Public Function IconName() As String Implements IQueryWorkSheet.IconName
    Return "HPUI"
  End Function

  Public Function IsolatedFileName() As String Implements IQueryWorkSheet.IsolatedFileName
    Return "HPUI"
  End Function

  Public Function myCommands() As String() Implements IQueryWorkSheet.myCommands
    Return {"Recall", "Post", "|", "Report"}
  End Function

  Public Function myFullName() As String Implements IQueryWorkSheet.myFullName
    Return Me.GetType.ToString
  End Function

  Public Function PostRevision(Optional zPostOption As Boolean = False) As [Object] Implements IQueryWorkSheet.PostRevision
    Return 0
  End Function

  ''' <summary>
  ''' Clears the lock columns on every row held by the current user, whatever their flags. Quotes
  ''' are doubled so the user code stays a single literal, and a missing code becomes an empty
  ''' string.
  ''' </summary>
  Public Sub UnlockAll() Implements IQueryWorkSheet.UnlockAll
    Dim SAFLDG = String.Format("SA{0}FLDG{1}", Context.velvatixContext.CurrentLDG.Replace("A", "L"), Context.velvatixContext.CurrentBECode)

    Dim SQL As String, XE As XElement

    XE = New XElement("Script")

    XE.Add("
UPDATE  ")
    XE.Add(SAFLDG)
    XE.Add(" SET [ALLOC_IN_PROGRESS] = '', [IN_USE_FLAG] = '',   HOLD_OP_ID = '' 
WHERE [HOLD_OP_ID] = '")
    XE.Add(If(Context.velvatixContext.CurrentUserCode, "").Replace("'", "''"))
    XE.Add("'
                   ")
    SQL = XE.Value
    SQLCommander.RunInsertUpdate(SQL, "")
  End Sub

  ''' <summary>
  ''' Unlike UnlockAll, this only touches the user's rows where ALLOC_IN_PROGRESS or IN_USE_FLAG is
  ''' 'Y'.
  ''' </summary>
  Public Shared Sub UnlockTransForUser(UserID As String)
    Dim SAFLDG = String.Format("SA{0}FLDG{1}", Context.velvatixContext.CurrentLDG.Replace("A", "L"), Context.velvatixContext.CurrentBECode)

    Dim SQL As String, XE As XElement

    XE = New XElement("Script")

    XE.Add("
        UPDATE  ")
    XE.Add(SAFLDG)
    XE.Add(" SET [ALLOC_IN_PROGRESS] = '',[IN_USE_FLAG] = '',  HOLD_OP_ID = '' 
        WHERE ([HOLD_OP_ID] = '")
    XE.Add(If(UserID, "").Replace("'", "''"))
    XE.Add("') AND ([ALLOC_IN_PROGRESS] = 'Y' OR [IN_USE_FLAG] = 'Y')
                          ")
    SQL = XE.Value
    SQLCommander.RunInsertUpdate(SQL, "")
  End Sub

  ''' <summary>
  ''' Returns one entry per lock holder, with Code set to HOLD_OP_ID and Description set to the
  ''' locked-row count as text. Two rows held by "U1" give Code "U1", Description "2".
  ''' </summary>
  Public Shared Function GetUsersWhoLockingLedger() As List(Of SimpleInfo)
    Dim SAFLDG = String.Format("SA{0}FLDG{1}", Context.velvatixContext.CurrentLDG.Replace("A", "L"), Context.velvatixContext.CurrentBECode)

    Dim SQL As String, XE As XElement

    XE = New XElement("Script")

    XE.Add("
SELECT     HOLD_OP_ID, COUNT(*) AS LOCKED_TRANS
FROM    ")
    XE.Add(SAFLDG)
    XE.Add("
WHERE     (IN_USE_FLAG = 'Y') OR (ALLOC_IN_PROGRESS = 'Y')
GROUP BY HOLD_OP_ID
                          ")
    SQL = XE.Value
    Dim DT As DataTable = SQLCommander.Extract(SQL, "")
    Dim sList As New List(Of SimpleInfo)

    For Each dr As DataRow In DT.Rows
      sList.Add(New SimpleInfo With {._Code = dr(0).ToString, ._Description = dr(1).ToString})
    Next

    Return sList
  End Function

#End Region

 End Class
End Namespace
