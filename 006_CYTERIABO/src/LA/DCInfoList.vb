' Holds a read-only list of DCInfo records loaded through the CSLA DataPortal from the
' velvatix_DCs_Select stored procedure, with shared helpers that export, report on and search
' them. The shared _DTB keeps the context's CurrentBECode value; the private constructor and
' GetDCInfoList set it, and ExecuteFetch passes it to the procedure. GetDCInfoList refreshes the
' shared _list when that value changes or the cache was cleared, and it returns a newly fetched
' list on every call. TransferOut and Report load each DC in a code range through DC.GetBO and
' write XML. ContainsCode and GetConverter search a filtered view of the list.
Imports Csla
Imports Csla.Data
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports System.Text.RegularExpressions
Imports System.Xml
Imports System.Xml.XPath
Imports System.IO
Imports System.Xml.Xsl

Namespace LA
<Serializable()> Partial Public Class DCInfoList
    Inherits ReadOnlyListBase(Of DCInfoList, DCInfo)

#Region " List Functionality "

    ''' <summary>
    ''' Shared across callers; InvalidateCache sets it to Nothing so the next GetDCInfoList reloads
    ''' it.
    ''' </summary>
    Private Shared _list As DCInfoList
    Private Shared _DTB As String = String.Empty

    Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
        Dim tb As New DataTable(GetType(DC).ToString)
        Dim da As New ObjectAdapter
        For Each m As DCInfo In DCInfoList.GetDCInfoList
            ' The range is inclusive and uses string order, so with From "A1" and To "A2" the code
            ' "A10" is included.
            If m.Code >= Code_From And m.Code <= Code_To Then
                da.Fill(tb, DC.GetBO(m.ToString))
            End If
        Next
        ' If any of these columns is absent, Remove throws, the exception is ignored, and the
        ' removals after it do not run.
        Try
            tb.Columns.Remove("IsNew")
            tb.Columns.Remove("IsValid")
            tb.Columns.Remove("IsSavable")
            tb.Columns.Remove("IsDeleted")
            tb.Columns.Remove("IsDirty")
            tb.Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception

        End Try
        For Each c As DataColumn In tb.Columns
            ' Attribute mapping writes each field as an attribute of its row element rather than
            ' as a child element.
            c.ColumnMapping = MappingType.Attribute
        Next
        tb.WriteXml(FileName)

        ' Returns the number of DC records written, which is 0 when no code falls in the range.
        Return tb.Rows.Count
    End Function

    Public Shared Sub Report(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String, ByVal XslFileName As String)

        Dim myXPathDoc As XmlDataDocument, myWriter As StreamWriter
        Dim xslt As New XslCompiledTransform
        ' The stylesheet is loaded before any data is read, so a bad stylesheet fails early with
        ' the localized ERRORFORMAT message.
        Try
            xslt.Load(XslFileName) ' Load the stylesheet.
        Catch ex As Exception
            Throw New Exception(SatResourceProxy.ResStr("ERRORFORMAT"))
        End Try
        ' The DataSet name becomes the root element that the stylesheet matches against.
        Dim dt As New DataSet("DocumentElement")
        Dim lst As DCInfoList = DCInfoList.GetDCInfoList
        Dim da As New ObjectAdapter
        For Each m As DCInfo In lst
            If m.Code >= Code_From And m.Code <= Code_To Then
                da.Fill(dt, GetType(DC).ToString, DC.GetBO(m.ToString))
            End If
        Next
        ' The table exists only if at least one code matched; with no match, an empty document is
        ' still transformed and written.
        If dt.Tables.Count > 0 Then
            dt.Tables(0).Columns.Remove("IsNew")
            dt.Tables(0).Columns.Remove("IsValid")
            dt.Tables(0).Columns.Remove("IsSavable")
            dt.Tables(0).Columns.Remove("IsDeleted")
            dt.Tables(0).Columns.Remove("IsDirty")
            dt.Tables(0).Columns.Remove("BrokenRulesCollection")
        End If
        myXPathDoc = New XmlDataDocument(dt)
        ' CreateText replaces any existing file of that name.
        myWriter = File.CreateText(FileName)
        Using myWriter
            xslt.Transform(myXPathDoc, Nothing, myWriter)
        End Using
    End Sub

    Private Sub New()
        _DTB = velvatixContext.CurrentBECode()
    End Sub

    Public Shared Function GetDCInfoList() As DCInfoList
        If _list Is Nothing OrElse _DTB <> velvatixContext.CurrentBECode() Then
            _DTB = velvatixContext.CurrentBECode()
            _list = DataPortal.Fetch(Of DCInfoList)(New FilterCriteria)
        End If
        Return DataPortal.Fetch(Of DCInfoList)(New FilterCriteria)
    End Function

    Public Shared Function GetFilteredDCInfoList() As FilteredBindingList(Of DCInfo)
        Dim rtn As New FilteredBindingList(Of DCInfo)(GetDCInfoList)
        Return rtn
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

    Public Shared Function ContainsCode(ByVal ID As String, Optional ByRef RetInfo As DCInfo = Nothing) As Boolean
        Dim pattern As String = "(?<=[\:])[^\:]*|^[^\:]*"
        Dim _id As String = Regex.Match(ID, pattern).ToString
        Dim lst As FilteredBindingList(Of DCInfo) = GetFilteredDCInfoList()
        ' Uses the text before the first colon, so the ID "ABC:2" filters on "ABC". The full
        ' ToString must still equal ID; with no match the function returns False and leaves
        ' RetInfo unchanged.
        lst.ApplyFilter("Code", _id)
        For Each m As DCInfo In lst
            If m.ToString = ID Then
                RetInfo = m
                Return True
            End If
        Next
    End Function

    Public Shared Function GetConverter(ByVal code As String, ByVal convDate As velvatix.Helper.SmartDate, ByVal Acct As String) As DCInfo
        Dim lst As FilteredBindingList(Of DCInfo) = GetFilteredDCInfoList()
        lst.ApplyFilter("Code", code)

        ' DayLimit comes from the CNInfo record for the same code and sets how many days each rate
        ' stays valid.
        Dim daylimit As Integer = CNInfoList.GetCNInfo(code).DayLimit
        ' The latest rates come first, so the rate that applies is the last one dated on or
        ' before ConvDate.
        For Each m As DCInfo In lst.OrderByDescending(Function(r) r.ConvDate)
            ' A rate stays valid from its date for DayLimit days after it. With ConvDate on day 1
            ' and DayLimit 3, dates from day 1 up to day 4 match.
            If m.Code = code And m.ConvDate <= convDate And convDate <= (m.ConvDate + New TimeSpan(daylimit, 0, 0, 0, 0)) Then
                ' An empty FromAcct matches any account. Otherwise the match is Acct equal to
                ' FromAcct, or above FromAcct and up to ToAcct by string order. The first match in
                ' this order wins.
                If String.IsNullOrEmpty(m.FromAcct.Trim) Then
                    Return m
                ElseIf m.FromAcct.Trim = Acct Then
                    Return m
                ElseIf Acct <= m.ToAcct And Acct > m.FromAcct Then
                    Return m
                End If
            End If
        Next
        Throw New Exception(String.Format(SatResourceProxy.ResStr("DCRATENOTFOUND"), code))
    End Function

#End Region

#Region " Data Access "

    <Serializable()> _
    Private Class FilterCriteria
    End Class

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        ' Events are off and the list is unlocked only while rows are added, then it is locked
        ' again as read-only.
        Me.RaiseListChangedEvents = False
        IsReadOnly = False
        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
        IsReadOnly = True
        Me.RaiseListChangedEvents = True
    End Sub

    Private Overloads Sub ExecuteFetch(ByVal cn As SqlClient.SqlConnection, _
        ByVal criteria As FilterCriteria)

        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_DCs_Select"
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            Using dr As New SafeDataReader(cm.ExecuteReader)
                While dr.Read
                    ' Adds one DCInfo per result row, in the order the procedure returns them.
                    Add(DCInfo.GetDCInfo(dr))
                End While
            End Using
        End Using

    End Sub

#End Region

End Class
End Namespace
