' Serves a cached, read-only list of calculation codes for the current business entity and exports
' ranges of them. GetCDInfoList keeps one shared list and reloads it through DataPortal_Fetch when
' the list has been cleared or the current business-entity code differs from the one it was loaded
' for. Lookups, the validation rule and both export methods read that list. The exports load a
' full CD object for each code in range, drop the CSLA state columns and write XML, either raw or
' through an XSL stylesheet.
Imports System.Data.SqlClient
Imports CYTERIA.BO.PB
Imports velvatix.Helper
Imports Csla
Imports Csla.Data
Imports System.Data
Imports System.IO
Imports System.Xml.Xsl
Imports System.Xml

Namespace PB
<Serializable()> _
Public Class CDInfoList
    Inherits ReadOnlyListBase(Of CDInfoList, CDInfo)

#Region " Business Methods "

    Public Shared Function TransferOut(ByVal Code_From As String, _
    ByVal Code_To As String, ByVal FileName As String) As Integer
        Dim Transfer As DataTable = New DataTable(GetType(CD).ToString())
        Dim Writer As ObjectAdapter = New ObjectAdapter()

        For Each item As CDInfo In GetCDInfoList()
            ' The range is inclusive and uses string comparison, so with From "A" and To "C", "B9"
            ' is included but "C1" is not.
            If item.ToString() >= Code_From And item.ToString() <= Code_To Then
                Writer.Fill(Transfer, CD.GetBO(item.ToString()))
            End If
        Next
        ' The removals run in order; if one column is absent, its exception is swallowed and the
        ' columns after it stay.
        Try
            Transfer.Columns.Remove("IsNew")
            Transfer.Columns.Remove("IsValid")
            Transfer.Columns.Remove("IsSavable")
            Transfer.Columns.Remove("IsDeleted")
            Transfer.Columns.Remove("IsDirty")
            Transfer.Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception
            '--- just don't bother if this methods cause error
        End Try
        ' Attribute mapping writes each row as a single element whose fields are attributes.
        For Each col As DataColumn In Transfer.Columns
            col.ColumnMapping = System.Data.MappingType.Attribute
        Next
        Transfer.WriteXml(FileName)
        Return Transfer.Rows.Count
    End Function

    Public Shared Sub Report(ByVal Code_From As String, _
    ByVal Code_To As String, ByVal FileName As String, ByVal XslFileName As String)
        Dim Loader As XslCompiledTransform = New XslCompiledTransform()
        Try
            ' The stylesheet is loaded before any data is read, so a bad file fails at once with
            ' the localized InvalidXSL message in place of the original exception.
            Loader.Load(XslFileName)
        Catch ex As Exception
            Throw New Exception(SatResourceProxy.ResStr("InvalidXSL"))
        End Try

        Dim ds As DataSet = New DataSet("DocumentElement")
        Dim list As CDInfoList = GetCDInfoList()
        Dim Writer As ObjectAdapter = New ObjectAdapter()
        For Each item As CDInfo In GetCDInfoList()
            If item.Code >= Code_From And item.Code <= Code_To Then
                Writer.Fill(ds, GetType(CD).ToString(), CD.GetBO(item.Code))
            End If
        Next
        ' When no code falls in range the DataSet has no table, so Tables(0) throws; the catch
        ' lets an empty document be transformed.
        Try
            ds.Tables(0).Columns.Remove("IsNew")
            ds.Tables(0).Columns.Remove("IsValid")
            ds.Tables(0).Columns.Remove("IsSavable")
            ds.Tables(0).Columns.Remove("IsDeleted")
            ds.Tables(0).Columns.Remove("IsDirty")
            ds.Tables(0).Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception
            '--- just don't bother if this methods cause error
        End Try
        Dim Doc As XmlDataDocument = New XmlDataDocument(ds)
        Using Rpt As StreamWriter = File.CreateText(FileName)
            Loader.Transform(Doc, Nothing, Rpt)
        End Using
    End Sub
#End Region

#Region " Factory Methods "

    ' Private constructor to restrict its scope and avoid public creation of the object
    Private Shared _list As CDInfoList
    Private Shared _DTB As String = String.Empty

    Private Sub New()
        ' require use of factory methods 
        _DTB = Context.velvatixContext.CurrentBECode()
    End Sub

    Public Shared Function GetCDInfoList() As CDInfoList
        ' Reload when nothing is cached or the current business entity has changed; _DTB is set
        ' before the fetch so ExecuteFetch queries the new entity.
        If _list Is Nothing Or _DTB <> Context.velvatixContext.CurrentBECode() Then
            _list = Nothing
            _DTB = Context.velvatixContext.CurrentBECode()
            _list = DataPortal.Fetch(Of CDInfoList)(New FilterCriteria())
        End If
        Return _list
    End Function

    Public Shared Function GetFilteredCDInfoList() As FilteredBindingList(Of CDInfo)
        Dim Filtered As FilteredBindingList(Of CDInfo) = New FilteredBindingList(Of CDInfo)(GetCDInfoList())
        Return Filtered
    End Function

    ''' <summary>
    ''' Clearing only _list forces the next GetCDInfoList call to fetch again.
    ''' </summary>
    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

    Public Shared Function GetCDInfo(ByVal CDCode As String) As CDInfo
        Dim RetInfo As CDInfo = Nothing
        ContainsCode(CDCode, RetInfo)
        Return RetInfo
    End Function

    Public Shared Function GetDescription(ByVal CDCode As String) As String
        ' Returns an empty string when the code is not in the list.
        Return CStr(If(GetCDInfo(CDCode) Is Nothing, String.Empty, GetCDInfo(CDCode).Description))
    End Function

    ''' <summary>
    ''' The filter narrows by the Code property, then an exact match on the end-trimmed code
    ''' confirms the hit. With no match the function falls through and returns False, leaving
    ''' RetInfo unchanged.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Code As String, Optional ByRef RetInfo As CDInfo = Nothing) As Boolean
        Dim Filtered As FilteredBindingList(Of CDInfo) = GetFilteredCDInfoList()
        Filtered.ApplyFilter("Code", Code.TrimEnd)
        For Each item As CDInfo In Filtered
            If item.ToString() = Code.TrimEnd Then
                RetInfo = item
                Return True
            End If
        Next
    End Function


    ''' <summary>
    ''' CSLA rule method: it reads the property named in e.PropertyName late-bound and lets null or
    ''' empty values pass. Otherwise it fails with a localized no-such-item message naming the code.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean

        Dim Code As String = CType(CallByName(Target, e.PropertyName, CallType.Get), String)
        If String.IsNullOrEmpty(Code) Then
            Return True
        End If
        If CDInfoList.ContainsCode(Code, Nothing) Then
            Return True
        Else
            e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("CD"), Code)
            Return False
        End If
    End Function


    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        ' Change events and the read-only flag are suspended while rows are added and restored
        ' once loading completes.
        Me.RaiseListChangedEvents = False
        IsReadOnly = False

        Using cn As SqlConnection = New SqlConnection(Database.LanletecConnection)
            cn.Open()
            Me.ExecuteFetch(cn, criteria)
        End Using
        IsReadOnly = True
        Me.RaiseListChangedEvents = True
    End Sub

    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)

        Using cmd As SqlCommand = cn.CreateCommand()
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "velvatix_CDs_Select"
            cmd.Parameters.AddWithValue("@SUN_DB", _DTB)
            Using dr As SafeDataReader = New SafeDataReader(cmd.ExecuteReader())
                While dr.Read()
                    Me.Add(CDInfo.GetCDInfo(dr))
                End While
            End Using
        End Using
    End Sub

    <Serializable()> _
    Private Class FilterCriteria
        Public Sub New()
        End Sub

    End Class
#End Region

End Class
End Namespace
