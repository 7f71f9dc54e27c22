' Installs missing database objects (tables and procedures) from script templates in an embedded
' XML resource. The public Verifying functions compare required names against a cached list of
' existing objects read from the database catalog, then run the install script for each missing
' one and return a text log of results. Reference objects have fixed names. Entity objects are
' templates whose placeholders are filled per entity, ledger and current user. Every path that
' installs something clears the shared cache, so the next comparison re-reads the catalog.
Imports velvatix.Helper
Imports velvatix.Helper.Context

Partial Public Class DBO
    ''' <summary>
    ''' Cached catalog of existing objects; Nothing means it must be reloaded from the database on
    ''' the next GetDBOInfoList call.
    ''' </summary>
    Private Shared _list As List(Of DBOInfo)

    ''' <summary>
    ''' Loaded once when the type is first used; every later lookup reads this in-memory tree, not
    ''' the resource again.
    ''' </summary>
    Private Shared ReadOnly _DBOs As XElement = XElement.Load(GetType(DBO).Assembly.GetManifestResourceStream("DBO.xml"))
    ''' <summary>
    ''' Only the first Reference and first Entity child of the root are used as sources of
    ''' definitions.
    ''' </summary>
    Private Shared _required_Reference_DBO As XElement = _DBOs.<Reference>(0)
    Private Shared _required_Entity_DBO As XElement = _DBOs.<Entity>(0)
    ''' <summary>
    ''' if new DBO is required, this sub is to check wheather DBO is missing on not. Missing DBO right away is got new once
    ''' </summary>
    ''' <param name="SpecificDBOs"></param>
    ''' <remarks>each user will run this time to time. So do not leass any extra execution on it</remarks>
    Public Shared Function VeryfyingAndRepair_Specific_DBOs(ByVal SpecificDBOs As IEnumerable(Of String)) As String
        ' A Nothing request installs nothing and returns an empty log.
        If SpecificDBOs Is Nothing Then Return String.Empty

        Dim lSpecifìDBO As New List(Of String)
        ' The list is filled in place with the requested names absent from the database, each at
        ' most once.
        Get_Missing_Specific_DBOs(SpecificDBOs, lSpecifìDBO)
        Return Install_Reference_DBOs(lSpecifìDBO)
    End Function
    Public Shared Function VeryfyingAndRepair_All_DBOs() As String
        Dim lSpecifìDBO As New List(Of String)
        Get_All_Missing_DBOs(lSpecifìDBO)
        Dim str As String = Install_Reference_DBOs(lSpecifìDBO)

        Dim str2 As String
        ' Drops and re-creates the velvatix_DOCLINK primary key on (ID, DTB) on every full check. It
        ' has no Try, so a failure here throws and the install log is lost.
        Dim sc As XElement = <Script>ALTER TABLE [dbo].[velvatix_DOCLINK] DROP CONSTRAINT [PK_velvatix_DOCLINK]
GO_Splitter
ALTER TABLE [dbo].[velvatix_DOCLINK] ADD CONSTRAINT [PK_velvatix_DOCLINK] PRIMARY KEY  CLUSTERED 
	(
		[ID],
		[DTB]
	)  ON [PRIMARY] 
</Script>
        ' Value takes the element's text content; Trim drops the surrounding whitespace before the
        ' script is run.
        str2 = sc.Value.Trim
        velvatix.BO.SQLCommander.RunInsertUpdate(str2, "")

        Return str
    End Function
    Private Shared Sub Get_All_Missing_DBOs(ByRef missingDBO As List(Of String))
        ' Collects every DBO element at any depth under Reference, so nesting inside grouping
        ' elements still counts, with duplicate names removed.
        Dim lSpecifìDBO As IEnumerable(Of String) = _
              From a In _required_Reference_DBO.Descendants(XName.Get("DBO", ""))
              Select a.@name Distinct
        Get_Missing_Specific_DBOs(lSpecifìDBO, missingDBO)
    End Sub
    Private Shared Sub Get_Missing_Specific_DBOs(ByVal requiredDBOs As IEnumerable(Of String), ByRef missingDBO As List(Of String))
        If requiredDBOs Is Nothing Then Exit Sub
        ' Except is a set difference with default, case-sensitive string comparison, so "Foo" and
        ' "foo" count as different objects.
        Dim existing As IEnumerable(Of String) = From a In GetDBOInfoList() Select a.DBOName

        ' Example: required {"T1","T2","T2"} with existing {"T1"} gives {"T2"}, since Except also
        ' removes duplicates.
        Dim newDBOs As IEnumerable(Of String) = requiredDBOs.Except(existing)
        If missingDBO Is Nothing Then missingDBO = New List(Of String)
        For Each i As String In newDBOs
            ' Keeps names already in the caller's list from being added twice.
            If Not missingDBO.Contains(i) Then missingDBO.Add(i)
        Next
    End Sub
    Private Shared Function Install_Reference_DBOs(ByVal pDBONames As IEnumerable(Of String)) As String
        Dim lBatchDBO As New List(Of DBOInfo)

        For Each dboname As String In pDBONames
            ' Every definition whose name matches is queued, so a name defined twice runs both
            ' scripts, and a name with no definition queues nothing.
            Dim lchildDBO As IEnumerable(Of DBOInfo) = From M In _required_Reference_DBO.Descendants(XName.Get("DBO", ""))
                Where M.@name = dboname
                Select New DBOInfo With {.DBOName = M.@name, .Type = If(M.Attribute("type") Is Nothing, Nothing, M.Attribute("type").Value), .InstallScript = M.<Install>(0).Value}
            For Each dbo As DBOInfo In lchildDBO
                lBatchDBO.Add(dbo)
            Next
        Next
        Dim trace As New Text.StringBuilder
        ' Each script runs on its own; a failure logs that script and the error message, then the
        ' loop moves on to the next object.
        For Each dboinfo As DBOInfo In lBatchDBO
            Try
                velvatix.BO.SQLCommander.RunInsertUpdate(dboinfo.InstallScript, "")
                trace.AppendFormat(SatResourceProxy.ResStr("{0} has been install successfully"), dboinfo.DBOName)
                trace.AppendLine()
            Catch ex As Exception
                trace.AppendLine(dboinfo.InstallScript.Trim)
                trace.AppendLine(ex.Message)
            End Try
        Next
        ' Clears the cache even if every script failed, because any of them may have partly
        ' changed the catalog.
        If lBatchDBO.Count > 0 Then
            InvalidateCache()
        End If

        Return trace.ToString
    End Function
    Private Shared Sub Install_Entity_DBO(ByVal EntityCode As String, ByVal LedgerCode As String, ByVal _DBO As XElement, ByVal trace As Text.StringBuilder, ByVal existingDBOs As List(Of String))
        Dim dboname As String = _DBO.@name
        ' Example: EntityCode "E01", LedgerCode "A" gives {XXX}=E01, {LLL}=L, {AAA}=A; LedgerCode
        ' "H" leaves {LLL}=H, because only the letter A is swapped for L.
        dboname = dboname.Replace("{XXX}", EntityCode)
        dboname = dboname.Replace("{LLL}", LedgerCode.Replace("A", "L"))
        dboname = dboname.Replace("{AAA}", LedgerCode)
        dboname = dboname.Replace("{UUU}", velvatixContext.CurrentUserCode)

        ' The name is checked after substitution, so each ledger variant of one template is tested
        ' separately against the existing objects.
        If existingDBOs.Contains(dboname) Then Exit Sub
        Try
            ' Value on the element sequence reads the first Install child's text.
            Dim InstallScript As String = _DBO.<Install>.Value
            InstallScript = InstallScript.Replace("{XXX}", EntityCode)
            InstallScript = InstallScript.Replace("{LLL}", LedgerCode.Replace("A", "L"))
            InstallScript = InstallScript.Replace("{AAA}", LedgerCode)
            InstallScript = InstallScript.Replace("{UUU}", velvatixContext.CurrentUserCode)
            velvatix.BO.SQLCommander.RunInsertUpdate(InstallScript.Trim, "")
            trace.AppendFormat(SatResourceProxy.ResStr("{0} has been install successfully"), dboname)
            trace.AppendLine()
        Catch ex As Exception
            ' Unlike the reference path, only the error message is logged here, not the script.
            trace.AppendLine(ex.Message)
        End Try
    End Sub
    Public Shared Function Install_Entity_DBOs_If_Needed(ByVal EntityCode As String) As String
        Dim trace As New Text.StringBuilder
        Try
            ' Read once per call and shared by every template and ledger below.
            Dim existingDBOs As List(Of String) = (From a In GetDBOInfoList() Select a.DBOName).ToList
            Dim lchildDBO As IEnumerable(Of XElement) = From M In _required_Entity_DBO.Descendants(XName.Get("DBO", ""))
                                                        Select M
            For Each _DBO As XElement In lchildDBO
                Dim dboname As String = _DBO.@name
                Dim scope As String = _DBO.Parent.Name.ToString
                ' The scope is the parent element's name: Ledger templates are installed for
                ' ledgers A, H, C (where petty-cash journals post) and every BD code of the
                ' entity, others once with an empty ledger code.
                If scope.Trim = "Ledger" Then
                    Install_Entity_DBO(EntityCode, "A", _DBO, trace, existingDBOs)
                    Install_Entity_DBO(EntityCode, "H", _DBO, trace, existingDBOs)
                    Install_Entity_DBO(EntityCode, "C", _DBO, trace, existingDBOs)
                    For Each bDI As BO.LA.BDInfo In BO.LA.BDInfoList.GetBDInfoListOfEntity(EntityCode)
                        Install_Entity_DBO(EntityCode, bDI.Code.Trim, _DBO, trace, existingDBOs)
                    Next
                Else
                    Install_Entity_DBO(EntityCode, String.Empty, _DBO, trace, existingDBOs)
                End If
            Next
            ' The log gains a line for every attempted install, whether it succeeded or failed, so
            ' any attempt clears the cache.
            If Not String.IsNullOrEmpty(trace.ToString) Then
                InvalidateCache()
            End If
        Catch ex As Exception
            ' An error here stops the remaining templates; it is written to the text log and added
            ' to the returned log.
            velvatix.Helper.TextLogger.Log(ex)
            trace.AppendLine(ex.Message)
        End Try

        Return trace.ToString
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub
    Private Shared Function GetDBOInfoList() As IEnumerable(Of DBOInfo)
        If _list Is Nothing Then
            ' In sysobjects, type U is a user table and P a stored procedure; names are sorted by
            ' the query.
            Dim qrystr As String = "SELECT [name],[type] FROM dbo.sysobjects WHERE type like '[U,P]' ORDER BY [name]"
            Dim dt As DataTable = velvatix.BO.SQLCommander.Extract(qrystr, "")
            _list = New List(Of DBOInfo)
            For Each dr As DataRow In dt.Rows
                ' Names are trimmed so they compare equal to the trimmed names built from the XML.
                _list.Add(New DBOInfo With {.DBOName = dr("name").ToString.Trim, .Type = dr("type").ToString.Trim})
            Next
        End If

        Return _list
    End Function
End Class
