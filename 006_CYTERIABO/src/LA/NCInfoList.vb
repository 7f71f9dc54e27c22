' Loads NC records for the current business entity through a stored procedure, keeps only those
' the user's data access group allows, and caches the result in shared fields tagged with that
' entity code. Lookups go through GetNCDicByCategory, which builds a per-category code dictionary
' from the cached list on first use. GetNCInfoList refetches when the entity code changes, and
' InvalidateCache clears both caches. The validation helpers check a property's code against these
' dictionaries and the NDInfoList category settings. TransferOut and Report export the full NC
' records in a code range as XML or as XSL-transformed output.
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Xml.Xsl
Imports velvatix.Helper
Imports System.IO
Imports velvatix.Security
Imports Csla
Imports Csla.Core
Imports Csla.Validation
Imports Csla.Data

Namespace LA
''' <summary>
''' Serializable so DataPortal can carry the fetched list between tiers.
''' </summary>
<Serializable()> _
Public Class NCInfoList
    Inherits ReadOnlyListBase(Of NCInfoList, NCInfo)

    ''' <summary>
    ''' Shared by every caller; it is valid only for the entity code held in _DTB.
    ''' </summary>
    Private Shared _list As NCInfoList
    ''' <summary>
    ''' The outer key is the category and the inner key is the code; each inner dictionary is filled
    ''' lazily from _list.
    ''' </summary>
    Private Shared _ncDic As Dictionary(Of String, Dictionary(Of String, NCInfo))
    ''' <summary>
    ''' The entity code the caches were built for, compared with the current one to detect a switch.
    ''' </summary>
    Shared _DTB As String = String.Empty

    ''' <summary>
    ''' Walks the cached list and loads each full NC in range. Returns the number of rows written,
    ''' which is zero when nothing matches.
    ''' </summary>
    Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
        Dim dt As New DataTable(GetType(NC).ToString)
        Dim oa As New ObjectAdapter
        For Each info As NCInfo In GetNCInfoList
            ' Strings are compared, not numbers, so with the range "A100" to "A199" a code of
            ' "A15" is included.
            If info.Code >= Code_From And info.Code <= Code_To Then
                oa.Fill(dt, NC.GetNC(info.Category, info.Code))
            End If
        Next

        ' Drops the framework state columns from the export. The first missing column ends the
        ' removals silently, and with no rows there may be no columns at all.
        Try
            dt.Columns.Remove("IsNew")
            dt.Columns.Remove("IsValid")
            dt.Columns.Remove("IsSavable")
            dt.Columns.Remove("IsDeleted")
            dt.Columns.Remove("IsDirty")
            dt.Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception
        End Try

        ' Writes each field as an attribute of its row element instead of as a child element.
        For Each col As DataColumn In dt.Columns
            col.ColumnMapping = MappingType.Attribute
        Next
        dt.WriteXml(FileName)
        Return dt.Rows.Count
    End Function

    ''' <summary>
    ''' Builds the same in-range data as TransferOut and runs it through the stylesheet into
    ''' FileName.
    ''' </summary>
    Public Shared Sub Report(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String, ByVal XslFileName As String)
        Dim transFile As New XslCompiledTransform
        Try
            transFile.Load(XslFileName)
        Catch ex As Exception
            ' A stylesheet that fails to load is reported with a localized message, and the
            ' original exception is not kept.
            Throw New Exception(ResStr("ERRORFORMAT"))
        End Try

        ' The DataSet name becomes the root element that the stylesheet matches against.
        Dim dsXML As New DataSet("DocumentElement")
        Dim xmlDoc As XmlDataDocument
        Dim list As NCInfoList = GetNCInfoList()

        Dim da As New ObjectAdapter
        For Each info As NCInfo In list
            If info.Code >= Code_From And info.Code <= Code_To Then
                da.Fill(dsXML, GetType(NC).ToString, NC.GetNC(info.Category, info.Code))
            End If
        Next
        ' Tables(0) exists only when a code falls in range, because only Fill creates it.
        If dsXML.Tables.Count > 0 Then
        dsXML.Tables(0).Columns.Remove("IsNew")
        dsXML.Tables(0).Columns.Remove("IsValid")
        dsXML.Tables(0).Columns.Remove("IsSavable")
        dsXML.Tables(0).Columns.Remove("IsDeleted")
        dsXML.Tables(0).Columns.Remove("IsDirty")
        dsXML.Tables(0).Columns.Remove("BrokenRulesCollection")
        End If

        ' Wraps the DataSet so XslCompiledTransform can read it as an XML document.
        xmlDoc = New XmlDataDocument(dsXML)

        Using writer As StreamWriter = File.CreateText(FileName)
            transFile.Transform(xmlDoc, Nothing, writer)
        End Using
    End Sub

    Private Sub New()
        _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
    End Sub

    Public Shared Function GetNCInfoList() As NCInfoList
        ' A change of business entity forces a refetch. _ncDic is cleared so it is rebuilt from
        ' the new list.
        If _list Is Nothing OrElse _DTB <> velvatix.Helper.Context.velvatixContext.CurrentBECode Then
            _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
            _ncDic = Nothing
            _list = DataPortal.Fetch(Of NCInfoList)(New FilterCriteria())
        End If
        Return _list
    End Function

    Public Shared Function GetFilteredNCInfoList() As FilteredBindingList(Of NCInfo)
        ' The filter applies only to this wrapper view; the shared cached list is not changed.
        Return New FilteredBindingList(Of NCInfo)(GetNCInfoList)
    End Function

    Public Shared Function GetNCInfoListByCategory(ByVal Category As String) As FilteredBindingList(Of NCInfo)
        Dim myList As FilteredBindingList(Of NCInfo) = GetFilteredNCInfoList()
        myList.ApplyFilter("Category", Category)
        Return myList
    End Function

    Public Shared Function GetNCInfo(ByVal Category As String, ByVal Code As String) As NCInfo
        ' ContainsCode leaves the ByRef argument unchanged on a miss, so an unknown code returns
        ' EmptyNCInfo.
        Dim tmp As NCInfo = NCInfo.EmptyNCInfo
        NCInfoList.ContainsCode(Category, Code, tmp)
        Return tmp
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
        _ncDic = Nothing
    End Sub


#Region "Criteria"
    <Serializable()> _
    Private Class FilterCriteria
        Public _Category As String = String.Empty
        Public Sub New()
        End Sub
        Public Sub New(ByVal Category As String)
            _Category = Category
        End Sub
    End Class

#End Region


#Region "Helper Method"
    Public Shared Function ContainsCode(ByVal Category As String, ByVal code As String, Optional ByRef RetInfo As NCInfo = Nothing) As Boolean
        ' An empty category returns False before any cache is built.
        If String.IsNullOrEmpty(Category) Then Return False

        If GetNCDicByCategory(Category).ContainsKey(code) Then
            RetInfo = GetNCDicByCategory(Category)(code)
            Return True
        End If

        Return False
    End Function

    Public Shared Function GetDescription(ByVal Cat As String, ByVal Code As String) As String
        Dim SInfo As NCInfo = Nothing
        If NCInfoList.ContainsCode(Cat, Code, SInfo) Then
            Return SInfo.Description
        End If
        Return velvatix.Helper.ResStr("NODATAFOUND")
    End Function

    ''' <summary>
    ''' Reads the validated property by name through late binding. A blank or whitespace-only code
    ''' passes; anything else goes to ContainsLiveCode.
    ''' </summary>
    Public Shared Function LiveOrEmptyCode(Of T, R As AnalRuleArg)(ByVal Target As T, ByVal e As R) As Boolean
        Dim aCode As String = CStr(CallByName(Target, e.Propertyname, CallType.Get)).TrimEnd
        Dim aCat As String = e.AnalysisCategory

        If String.IsNullOrEmpty(aCode) Then
            Return True
        ElseIf String.IsNullOrEmpty(aCode.Trim) Then
            Return True
        Else
            Return ContainsLiveCode(Target, e)
        End If
    End Function

    ''' <summary>
    ''' Validation rule that writes its failure reason into e.Description. Only trailing spaces are
    ''' trimmed, so a leading space makes the lookup miss.
    ''' </summary>
    Public Shared Function ContainsLiveCode(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
        Dim aCode As String = CStr(CallByName(Target, e.Propertyname, CallType.Get)).TrimEnd
        Dim aCat As String = CType(e, AnalRuleArg).AnalysisCategory

        ' no such type or category, passed
        If NDInfoList.ContainsCode(aCat) = False Then Return True
        Dim dInfo As NDInfo = NDInfoList.GetNDInfo(aCat)

        If dInfo.NonValidated Then Return True

        If NCInfoList.GetNCDicByCategory(aCat).ContainsKey(aCode) Then
            Dim tInfo As NCInfo = NCInfoList.GetNCDicByCategory(aCat)(aCode)
            ' Closed and Suspended codes fail; every other status passes.
            Select Case tInfo.Status
                Case ccStatus.Closed
                    e.Description = String.Format(ResStr("CLOSED"), ResStr("NC"), aCode)
                    Return False
                Case ccStatus.Suspended
                    e.Description = String.Format(ResStr("SUSPENDED"), ResStr("NC"), aCode)
                    Return False
                Case Else
                    Return True
            End Select
        Else
            e.Description = String.Format(ResStr("NOSUCHITEM"), dInfo.Description, aCode)
            Return False
        End If
    End Function
#End Region

#Region "Data Access"
    Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        ' ReadOnlyListBase rejects Add while IsReadOnly is set, so it is unlocked, with change
        ' events muted, for the duration of the fill.
        Me.RaiseListChangedEvents = False
        IsReadOnly = False
        Using cn As New SqlConnection(velvatix.Helper.Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
        IsReadOnly = True
        Me.RaiseListChangedEvents = True
    End Sub

    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_NCs_Select"
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            cm.Parameters.AddWithValue("@CATEGORY", criteria._Category)
            Using dr As New SafeDataReader(cm.ExecuteReader)
                Do While dr.Read
                    Dim info As NCInfo = NCInfo.GetNCInfo(dr)
                    ' Rows outside the user's data access groups are dropped, so the cache
                    ' reflects the user at fetch time.
                    If velvatix.Security.DAG.CanAccess(info.DataAccessGroup) Then
                        Me.Add(info)
                    End If
                Loop
            End Using
        End Using
    End Sub

    Private Shared Function GetNCDicByCategory(ByVal pCategory As String) As Dictionary(Of String, NCInfo)
        ' A changed entity code starts a fresh outer dictionary.
        If _ncDic Is Nothing OrElse _DTB <> velvatix.Helper.Context.velvatixContext.CurrentBECode Then
            _ncDic = New Dictionary(Of String, Dictionary(Of String, NCInfo))
        End If

        If Not _ncDic.ContainsKey(pCategory) Then
            Dim ncInnerDic As New Dictionary(Of String, NCInfo)
            ' The inner dictionary is registered before it is filled. A code repeated within one
            ' category would make the Add below throw.
            _ncDic.Add(pCategory, ncInnerDic)
            For Each info As NCInfo In GetNCInfoListByCategory(pCategory)
                ncInnerDic.Add(info.Code, info)
            Next
            Return ncInnerDic
        Else
            Return _ncDic(pCategory)
        End If
    End Function

#End Region

End Class
End Namespace
