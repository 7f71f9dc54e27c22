Imports System.Xml.Xsl
Imports System.Xml
Imports System.Xml.XPath
Imports System.IO
Imports System.Text.RegularExpressions
Imports Csla


Namespace PS
''' <summary>
''' OPInfoList (read only) list.
''' </summary>
<Serializable()> _
Public Class OPInfoList
    Inherits ReadOnlyListBase(Of OPInfoList, OPInfo)

    ''' <summary>
    ''' One shared cache for all callers. It stays in place until InvalidateCache clears it.
    ''' </summary>
    Shared _list As OPInfoList

    ''' <summary>
    ''' The range test includes both ends. Each matching entry is reloaded as a full OP business
    ''' object, and the adapter turns its public properties into columns.
    ''' </summary>
    Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
        Dim dt As New DataTable(GetType(OP).ToString)
        Dim oa As New Csla.Data.ObjectAdapter
        For Each iOP As OPInfo In GetOPInfoList()
            If iOP.RoleId >= Code_From And iOP.RoleId <= Code_To Then
                oa.Fill(dt, OP.GetBO(iOP.ToString))
            End If
        Next

        ' Drops the framework's status columns. Remove throws when a column is absent, for example
        ' when no rows were filled, and any columns after the missing one are left in place.
        Try
            dt.Columns.Remove("IsNew")
            dt.Columns.Remove("IsValid")
            dt.Columns.Remove("IsSavable")
            dt.Columns.Remove("IsDeleted")
            dt.Columns.Remove("IsDirty")
            dt.Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception

        End Try

        ' Writes the table under its type-name table name and returns how many objects were
        ' exported.
        dt.WriteXml(FileName)
        Return dt.Rows.Count

    End Function

    ''' <summary>
    ''' A bad stylesheet is reported with a localized message before any data is loaded.
    ''' </summary>
    Shared Sub Report(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String, ByVal XslFileName As String)
        Dim xsl As New XslCompiledTransform()

        Try
            xsl.Load(XslFileName)
        Catch ex As Exception
            Throw New Exception(Helper.SatResourceProxy.ResStr("ERRORFORMAT"))
        End Try

        ' The DataSet name becomes the XML root element that the stylesheet sees, and each row
        ' appears under the OP type's full name.
        Dim ds As New DataSet("DocumentElement")
        Dim oa As New Csla.Data.ObjectAdapter
        For Each iOP As OPInfo In GetOPInfoList()
            If iOP.RoleId >= Code_From And iOP.RoleId <= Code_To Then
                oa.Fill(ds, GetType(OP).ToString, OP.GetBO(iOP.ToString))
            End If
        Next

        Try
            ds.Tables(0).Columns.Remove("IsNew")
            ds.Tables(0).Columns.Remove("IsValid")
            ds.Tables(0).Columns.Remove("IsSavable")
            ds.Tables(0).Columns.Remove("IsDeleted")
            ds.Tables(0).Columns.Remove("IsDirty")
            ds.Tables(0).Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception
        End Try

        Dim doc As New XmlDataDocument(ds)
        ' File.CreateText replaces any existing file.
        Using writer As StreamWriter = File.CreateText(FileName)
            xsl.Transform(doc, Nothing, writer)
        End Using

    End Sub
#Region " Singleton Pattern "
    Private Sub New()
    End Sub
    ''' <summary>
    ''' The first call loads the list through the data portal; later calls reuse the cached list.
    ''' </summary>
    Public Shared Function GetOPInfoList() As OPInfoList
        If _list Is Nothing Then
            _list = DataPortal.Fetch(Of OPInfoList)(New FilterCriteria())
        End If
        Return _list
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub
    ''' <summary>
    ''' The ID is split at the first colon, e.g. "ADMIN:DB1" gives RoleId "ADMIN" and Dtb "DB1".
    ''' Without a colon, NextMatch fails and Dtb is "". RetInfo is set only on a match; otherwise
    ''' the function falls through and returns False.
    ''' </summary>
    Shared Function ContainsCode(ByVal ID As String, Optional ByRef RetInfo As OPInfo = Nothing) As Boolean
        Dim RoleId As Object = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString
        Dim Dtb As Object = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString

        For Each iOP As OPInfo In GetOPInfoList()
            If iOP.RoleId = RoleId And iOP.Dtb = Dtb Then
                RetInfo = iOP
                Return True
            End If
        Next
    End Function

#End Region
#Region " Data Access "
    ''' <summary>
    ''' Used by DataPortal to fetch/populate list through DataPortal.Fetch()
    ''' </summary>
    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)

        ' The list is opened for writing and events are muted during the load; both are restored
        ' once the connection closes.
        RaiseListChangedEvents = False
        IsReadOnly = False

        Using cn As SqlClient.SqlConnection = New SqlClient.SqlConnection(Helper.Database.LanletecConnection)
            cn.Open() ' open the connection
            ExecuteFetch(cn, criteria) ' execute the actual get of data
        End Using
        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub
    ''' <summary>
    ''' Each row from the stored procedure becomes one OPInfo, in reader order.
    ''' </summary>
    Private Sub ExecuteFetch(ByVal cn As SqlClient.SqlConnection, ByVal criteria As FilterCriteria)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_OPs_Select"
            Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader)
                While dr.Read
                    Me.Add(OPInfo.GetOPInfo(dr))
                End While
            End Using
        End Using

    End Sub
#End Region


    ''' <summary>
    ''' Carries no data; it only selects the DataPortal_Fetch overload.
    ''' </summary>
    <Serializable()> _
    Private Class FilterCriteria
    End Class
End Class

End Namespace
