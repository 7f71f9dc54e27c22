' Keeps a read-only list of ND info rows for the current business entity code, loaded through the
' CSLA data portal and cached in shared fields together with a dictionary keyed by category.
' GetNDInfoList reloads the list when nothing is cached or the current code has changed, and
' GetNDDic rebuilds the dictionary from that list under the same test, so the lookup helpers
' follow the active entity. ContainsCode, NonValidated, GetDescription and Amendable read the
' dictionary. TransferOut and Report walk the list, fetch the full ND object for each code in a
' range, and write XML or XSLT output. InvalidateCache forces both caches to reload on next use.
Imports Csla
Imports System.Xml.Linq
Imports System.Text.RegularExpressions
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.IO
Imports velvatix.Helper

Namespace LA

<Serializable()> _
Public Class NDInfoList
    Inherits ReadOnlyListBase(Of NDInfoList, NDInfo)

#Region " Business Methods "

    ''' <summary>
    ''' Business entity code that the cached list was loaded for. It is compared with the current
    ''' context code to decide whether to reload.
    ''' </summary>
    Private Shared _DTB As String = String.Empty
    Private Shared _list As NDInfoList
    Private Shared _ndDic As Dictionary(Of String, NDInfo)

    ''' <summary>
    ''' Code_From and Code_To are inclusive bounds compared as strings. For example, "B" to "D"
    ''' takes "B1" and "C9" but not "D1", because "D1" sorts after "D". Returns the number of rows
    ''' written.
    ''' </summary>
    Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
        Dim dt As New DataTable(GetType(ND).ToString)
        Dim da As New Data.ObjectAdapter
        For Each ndi As NDInfo In GetNDInfoList()
            If ndi.Code >= Code_From AndAlso ndi.Code <= Code_To Then
                da.Fill(dt, ND.GetND(ndi.Category, ndi.SubCategory))
            End If
        Next
        ' The CSLA state properties are dropped so only data fields reach the file. If no code
        ' fell in the range, the table has no columns, so the first Remove throws and the catch
        ' lets the export go on with an empty table.
        Try
            dt.Columns.Remove("IsNew")
            dt.Columns.Remove("IsValid")
            dt.Columns.Remove("IsSavable")
            dt.Columns.Remove("IsDeleted")
            dt.Columns.Remove("IsDirty")
            dt.Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception

        End Try

        ' Attribute mapping writes each row as a single element whose fields are attributes
        ' instead of child elements.
        For Each col As DataColumn In dt.Columns
            col.ColumnMapping = MappingType.Attribute
        Next

        dt.WriteXml(FileName)
        Return dt.Rows.Count

    End Function

    ''' <summary>
    ''' The stylesheet is loaded before any data is fetched, so a bad stylesheet fails early with
    ''' the localized ERRORFORMAT message in place of the load error.
    ''' </summary>
    Public Shared Sub Report(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String, ByVal XslFileName As String)
        Dim xslt As New System.Xml.Xsl.XslCompiledTransform
        Try
            xslt.Load(XslFileName)
        Catch ex As Exception
            Throw New Exception(SatResourceProxy.ResStr("ERRORFORMAT"))
        End Try

        Dim ds As New DataSet("DocumentElement")
        Dim fulllist As NDInfoList = GetNDInfoList()
        Dim da As New Data.ObjectAdapter
        For Each ndi As NDInfo In fulllist
            If ndi.Code >= Code_From AndAlso ndi.Code <= Code_To Then
                ' Every ND goes into one table named after the ND type, so Tables(0) below is that
                ' table.
                da.Fill(ds, GetType(ND).ToString, ND.GetND(ndi.Category, ndi.SubCategory))
            End If
        Next

        ' Tables(0) exists only when a code falls in the range.
        If ds.Tables.Count > 0 Then
            ds.Tables(0).Columns.Remove("IsNew")
            ds.Tables(0).Columns.Remove("IsValid")
            ds.Tables(0).Columns.Remove("IsSavable")
            ds.Tables(0).Columns.Remove("IsDeleted")
            ds.Tables(0).Columns.Remove("IsDirty")
            ds.Tables(0).Columns.Remove("BrokenRulesCollection")
        End If

        ' Wraps the DataSet as an XML document, with DocumentElement as the root, so the
        ' stylesheet can read the rows. The transform output replaces any existing file.
        Dim xmldoc As New System.Xml.XmlDataDocument(ds)

        Using sw As IO.StreamWriter = File.CreateText(FileName)
            xslt.Transform(xmldoc, Nothing, sw)
        End Using

    End Sub

    Private Sub New()
        ' Runs when the data portal creates the list during a fetch, and stamps the shared entity
        ' code.
        _DTB = Context.velvatixContext.CurrentBECode
    End Sub

    ''' <summary>
    ''' Never returns Nothing: a miss yields an empty NDInfo instead.
    ''' </summary>
    Public Shared Function GetNDInfo(ByVal cat As String) As NDInfo
        Dim retInfo As NDInfo = NDInfo.EmptyNDInfo("")
        ContainsCode(cat, retInfo)
        Return retInfo
    End Function

    Public Shared Function GetNDInfoList() As NDInfoList
        ' Clearing _ndDic here makes the next dictionary lookup rebuild from the freshly fetched
        ' list.
        If _list Is Nothing OrElse _DTB <> Context.velvatixContext.CurrentBECode Then
            _DTB = Context.velvatixContext.CurrentBECode
            _ndDic = Nothing
            _list = DataPortal.Fetch(Of NDInfoList)(New FilterCriteria)
        End If
        Return _list
    End Function

    Public Shared Function GetFilteredNDInfoList() As FilteredBindingList(Of NDInfo)
        ' Each call wraps the shared cached list in a new view, so filters applied by one caller
        ' do not affect another.
        Return New FilteredBindingList(Of NDInfo)(GetNDInfoList())
    End Function

    Public Shared Function GetNDInfoListByCategory(ByVal Category As String) As FilteredBindingList(Of NDInfo)
        Dim list As FilteredBindingList(Of NDInfo) = GetFilteredNDInfoList()
        list.ApplyFilter("Category", Category)
        Return list
    End Function


    Public Shared Sub InvalidateCache()
        _list = Nothing
        _ndDic = Nothing
    End Sub

    Public Shared Function ContainsCode(ByVal Code As String) As Boolean
        Return ContainsCode(Code, Nothing)
    End Function

    Public Shared Function ContainsID(ByVal ID As String) As Boolean
        ' The pattern takes the text before the first colon, and NextMatch takes the text after
        ' it. For "AB:C", Code is "AB" and SubCode is "C". With no colon, SubCode is empty.
        Dim Code As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString.Trim
        Dim SubCode As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString.Trim
        Dim list As FilteredBindingList(Of NDInfo) = GetFilteredNDInfoList()
        list.ApplyFilter("Code", Code)
        For Each item As NDInfo In list
            If item.Code = Code And item.SubCategory = SubCode Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Despite the name, Code is matched against Category keys after trimming, so " AB " finds
    ''' "AB". Code must not be Nothing, because Trim is called on it. On a miss, RetInfo is set to
    ''' an empty NDInfo.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Code As String, ByRef RetInfo As NDInfo) As Boolean
        Code = Code.Trim
        If GetNDDic.ContainsKey(Code) Then
            RetInfo = GetNDDic(Code)
            Return True
        Else
            RetInfo = NDInfo.EmptyNDInfo("")
            Return False
        End If

    End Function

    ''' <summary>
    ''' Validation rule form. It reads the property named in e.PropertyName from Target by late
    ''' binding. An empty value passes. An unknown value fails, with a localized "no such item"
    ''' description.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Validation.RuleArgs) As Boolean
        Dim Code As String = CallByName(Target, e.PropertyName, CallType.Get)
        If String.IsNullOrEmpty(Code) Then
            Return True
        ElseIf ContainsCode(Code) Then
            Return True
        Else
            e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), _
                                          SatResourceProxy.ResStr("ND"), _
                                          Code)
            Return False
        End If
    End Function

    Public Shared Function NonValidated(ByVal Category As String) As Boolean
        Dim di As NDInfo = Nothing
        If ContainsCode(Category, di) Then
            If di.NonValidated Then
                Return True
            Else
                Return False
            End If
        End If
        Return False

    End Function

    Public Shared Function GetDescription(ByVal CategoryCode As String) As String
        Dim di As NDInfo = Nothing
        If ContainsCode(CategoryCode, di) Then
            Return di.Description
        Else
            ' An unknown code still gets a description: the localized ANALYSIS prefix followed by
            ' the code.
            Return SatResourceProxy.ResStr("ANALYSIS") & CategoryCode
        End If
    End Function

    Public Shared Function Amendable(ByVal TCategory As String) As Boolean
        Dim di As NDInfo = Nothing
        If ContainsCode(TCategory, di) Then
            Return di.Amendable
        Else
            ' Unknown categories are treated as amendable.
            Return True
        End If
    End Function


#End Region

#Region " Data Access "

    <Serializable()> _
    Private Class FilterCriteria

        ''' <summary>
        ''' Filled from the context only by the parameterless constructor. The Category constructor
        ''' leaves it empty.
        ''' </summary>
        Public _DTB As String = String.Empty

        Public _Category As String = String.Empty

        Public Sub New()
            _DTB = Context.velvatixContext.CurrentBECode
        End Sub

        Public Sub New(ByVal Category As String)
            _Category = Category
        End Sub
    End Class


    Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        ' Events are suspended and the read-only lock lifted so rows can be added during the
        ' fetch, and both are restored afterwards.
        Me.RaiseListChangedEvents = False
        IsReadOnly = False
        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            Me.ExecuteFetch(cn, criteria)
        End Using
        IsReadOnly = True
        Me.RaiseListChangedEvents = True
    End Sub

    Private Overloads Sub ExecuteFetch(ByVal cn As SqlClient.SqlConnection, ByVal criteria As FilterCriteria)

        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            With cm
                .CommandType = CommandType.Text
                ' Fields are fixed-width slices with 1-based offsets. For example, KEY_FIELDS
                ' "ABC" gives Category "AB" and SubCategory "C". SUN_DATA characters 1–20 form
                ' Description, 41 NonValidated and 42 Amendable. Only rows of table 'AND' for the
                ' requested database are read.
                .CommandText = <Script>
SELECT    SUBSTRING(KEY_FIELDS, 1, 2) AS Category, SUBSTRING(KEY_FIELDS, 3, 1) AS SubCategory, 
          LOOKUP AS LookUp, SUBSTRING(SUN_DATA, 1, 20) AS Description, 
          SUBSTRING(SUN_DATA, 21, 5) AS ShortDesc,
          SUBSTRING(SUN_DATA, 41, 1) AS NonValidated,
          SUBSTRING(SUN_DATA, 42, 1) AS Amendable,
          SUBSTRING(SUN_DATA, 125, 100) AS InputRule,SUBSTRING(SUN_DATA, 45, 30) AS OldInputRule,
          SUBSTRING(SUN_DATA, 75, 50) AS Sample
FROM  SSRFMSC
WHERE (SUN_TB = 'AND') AND (SUN_DB = @DTB)
                                 </Script>.Value.Trim
                .Parameters.AddWithValue("@DTB", criteria._DTB)
                Using dr As New Data.SafeDataReader(.ExecuteReader)
                    Do While dr.Read
                        Me.Add(NDInfo.GetNDInfo(dr))
                    Loop
                End Using

            End With
        End Using

    End Sub
#End Region

#Region " HELP FUNCTION "
    ''' <summary>
    ''' Keys are categories. When several rows share a category, only the first in list order is
    ''' kept, so subcategories beyond it cannot be reached by these lookups.
    ''' </summary>
    Private Shared Function GetNDDic() As Dictionary(Of String, NDInfo)

        If _ndDic Is Nothing OrElse _DTB <> Context.velvatixContext.CurrentBECode Then
            Dim ndList As NDInfoList = GetNDInfoList()
            _ndDic = New Dictionary(Of String, NDInfo)
            For Each ndInfo As NDInfo In ndList
                If Not _ndDic.ContainsKey(ndInfo.Category) Then
                    _ndDic.Add(ndInfo.Category, ndInfo)
                End If
            Next
        End If
        Return _ndDic
    End Function
#End Region

End Class
End Namespace
