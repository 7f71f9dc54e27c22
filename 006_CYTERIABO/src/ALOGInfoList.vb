' Loads read-only lists of audit log rows from the velvatix_AUDLOG table, filtered by source,
' record key, operator or business entity code, and also lists the distinct logged sources. Each
' public query builds its SQL text with single quotes doubled. GetLog then wraps that text in a
' FilterCriteria and passes it to the CSLA data portal. DataPortal_Fetch opens a connection, and
' ExecuteFetch adds one ALOGInfo per reader row. The shared _DTB is set from the current business
' entity code whenever an instance is constructed, and it feeds the report's parameter table.
Imports Csla
Imports System.Linq
Imports System.Data.SqlClient
Imports velvatix.BO
Imports velvatix.Helper

<Serializable()> Public Class ALOGInfoList
  Inherits ReadOnlyListBase(Of ALOGInfoList, ALOGInfo)

  Private Shared _DTB As String = String.Empty

  Private Sub New()
    _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
  End Sub

  ''' <summary>
  ''' Doubles single quotes so a value can sit inside a quoted SQL literal, e.g. O'Brien becomes
  ''' O''Brien. Nothing becomes an empty string.
  ''' </summary>
  Private Shared Function SqlLiteral(ByVal value As String) As String
    Return If(value, String.Empty).Replace("'", "''")
  End Function

  Public Shared Function GetLogForCategory(ByVal Source As String) As ALOGInfoList

    Dim sqlText As String = <Script>SELECT * FROM velvatix_AUDLOG WHERE [SOURCE] = '<%= SqlLiteral(Source) %>' AND DTB='<%= SqlLiteral(velvatix.Helper.Context.velvatixContext.CurrentBECode()) %>'</Script>.Value

    Return GetLog(sqlText)

  End Function

  Public Shared Function GetLoggedCategories() As List(Of SimpleInfo)

    Dim sqlText As String = <Script>SELECT DISTINCT(SOURCE) FROM velvatix_AUDLOG WHERE DTB='<%= SqlLiteral(velvatix.Helper.Context.velvatixContext.CurrentBECode) %>'</Script>.Value.Trim
    Dim res As New List(Of SimpleInfo)

    With velvatix.BO.SQLCommander.Extract(sqlText, "")

      For Each row As DataRow In .Rows

        Dim itm As String = velvatix.Helper.StrUtilities.DNz(row.Item(0), String.Empty).Trim

        Dim nfo As New SimpleInfo()
        nfo._Code = itm
        ' The code keeps the whole trimmed source, while the description is looked up from
        ' resources by its Leaf.
        nfo._Description = velvatix.Helper.SatResourceProxy.ResStr(itm.Leaf)

        res.Add(nfo)

      Next

    End With

    Return res

  End Function

  Public Shared Function GetLogForRecord(ByVal Source As String, ByVal pKey As String) As ALOGInfoList

    Dim sqlText As String = <Script>
                         SELECT * FROM velvatix_AUDLOG WHERE [SOURCE] = '<%= SqlLiteral(Source) %>' AND [DATA_KEY] = '<%= SqlLiteral(pKey) %>' AND DTB='<%= SqlLiteral(velvatix.Helper.Context.velvatixContext.CurrentBECode) %>'
                     </Script>.Value

    Return GetLog(sqlText)

  End Function

  Public Shared Function GetLogForRecord(ByVal Obj As Object) As ALOGInfoList

    ' A null object yields an empty list without querying; otherwise the source is the Leaf of the
    ' type's class schema name and the key is the object's ToString.
    If Obj Is Nothing Then
      Return New ALOGInfoList
    Else
      Return GetLogForRecord(Obj.GetType.ToClassSchemaName.Leaf, Obj.ToString())

    End If

  End Function

  Public Shared Function GetLogOfUser(ByVal pUser As String) As ALOGInfoList

    ' Unlike the other queries, no DTB filter is applied, so entries for every business entity are
    ' returned.
    Dim sqlText As String = <Script>
                         SELECT * FROM velvatix_AUDLOG WHERE [OPERATOR] = '<%= SqlLiteral(pUser) %>'
                     </Script>.Value

    Return GetLog(sqlText)

  End Function

  ''' <summary>
  ''' The audit report's tables: its Parameters, as the reporter's filter list (the category and the
  ''' entity the log was read for), then the log entries when there are any.
  ''' </summary>
  Public Function GetMyReportDataset() As List(Of DataTable)
    Dim prm As New DataTable("Parameters")
    For Each col As String In {"MyCode", "Description", "FilterFrom", "FilterTo"}
      prm.Columns.Add(col)
    Next
    ' The source comes from the first entry; an empty list gives an empty source and a dataset
    ' holding only the Parameters table.
    Dim src As String = If(Count > 0, Me(0).Source, String.Empty)
    prm.Rows.Add("SOURCE", "Source", src, src)
    prm.Rows.Add("DTB", "Database", _DTB, _DTB)
    Dim dtList As New List(Of DataTable) From {prm}
    If Count > 0 Then dtList.Add(New ObjectShredder(Of ALOGInfo)().Shred(Me, Nothing, LoadOption.OverwriteChanges))
    Return dtList
  End Function

  Private Shared Function GetLog(ByVal pSQLText As String) As ALOGInfoList
    Dim crit As New FilterCriteria
    crit._sqlText = pSQLText

    Return DataPortal.Fetch(Of ALOGInfoList)(crit)
  End Function

  <Serializable()> Private Class FilterCriteria
    Public _sqlText As String = String.Empty
  End Class

  Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)

    ' The list is unlocked and change events are muted only while rows are added, then both are
    ' restored.
    RaiseListChangedEvents = False
    IsReadOnly = False
    Using ctx = ConnectionManager.GetManager()
      Me.ExecuteFetch(ctx.Connection, criteria)
    End Using
    IsReadOnly = True
    RaiseListChangedEvents = True

  End Sub

  Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)

    Using cmd As SqlCommand = cn.CreateCommand()
      cmd.CommandType = CommandType.Text
      cmd.CommandText = criteria._sqlText

      Using dr As New Csla.Data.SafeDataReader(cmd.ExecuteReader)
        While dr.Read()

          Dim alo As ALOGInfo = ALOGInfo.GetALOGInfo(dr)
          Me.Add(alo)

        End While
      End Using
    End Using

  End Sub

End Class
