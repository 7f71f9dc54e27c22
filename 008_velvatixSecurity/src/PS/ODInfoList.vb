Imports Csla
Imports Csla.Validation
Imports Csla.Data
Imports System.Xml.Xsl

Namespace PS

''' <summary>
''' Provides the list of all users as a read-only collection cached in a shared field. The list is
''' loaded once from velvatix_ODs_Select and reused by lookups, validation and exports until
''' InvalidateCache clears it. ContainsCode and GetName search the cached list, and one ContainsCode
''' overload serves as a CSLA validation rule. TransferOut and Report walk the cached list by code
''' range and fetch each full OD. They flatten the objects with ObjectAdapter and write them as XML,
''' with the report passing through an XSLT stylesheet.
''' </summary>
<Serializable()> _
Public Class ODInfoList
    Inherits ReadOnlyListBase(Of ODInfoList, ODInfo)

    ''' <summary>
    ''' Shared by all callers; Nothing means the next GetODInfoList call reloads the list from the
    ''' database.
    ''' </summary>
    Private Shared _list As ODInfoList

#Region " Export "

    Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
        Dim tbl As New DataTable(GetType(OD).ToString)
        Dim oa As New ObjectAdapter
        For Each info As ODInfo In GetODInfoList()
            ' Both range bounds are inclusive string comparisons. For example, From "A" and To "C"
            ' include "B01" but not "C01", since "C01" sorts after "C".
            If info.Code >= Code_From And info.Code <= Code_To Then
                ' Each matching user costs a separate database fetch of the full OD.
                oa.Fill(tbl, OD.GetOD(info.Code))
            End If
        Next
        ' Columns exist only after at least one object has been filled. The CSLA state columns are
        ' then dropped, so the XML holds only the user's fields.
        If tbl.Columns.Count > 0 Then
            tbl.Columns.Remove("IsNew")
            tbl.Columns.Remove("IsValid")
            tbl.Columns.Remove("IsSavable")
            tbl.Columns.Remove("IsDeleted")
            tbl.Columns.Remove("IsDirty")
            tbl.Columns.Remove("BrokenRulesCollection")
        End If
        tbl.WriteXml(FileName)
        Return tbl.Rows.Count
    End Function

    Public Shared Sub Report(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String, ByVal XslFile As String)
        Dim ds As DataSet
        Dim list As ODInfoList
        Dim oa As ObjectAdapter
        Dim writer As IO.StreamWriter
        Dim xmlDoc As System.Xml.XmlDataDocument
        Dim xslt As New XslCompiledTransform
        Try
            ' The stylesheet is loaded before any data is fetched, so a bad XSL file fails at once
            ' with a localized message naming the file.
            xslt.Load(XslFile)
        Catch ex As Exception
            Throw New Exception(String.Format(velvatix.Helper.SatResourceProxy.ResStr("ERRORFORMAT"), XslFile))
        End Try

        ' The dataset name becomes the root element of the XML that the stylesheet sees.
        ds = New DataSet("DocumentElement")
        list = GetODInfoList()
        oa = New ObjectAdapter
        For Each info As ODInfo In list
            If info.Code >= Code_From And info.Code <= Code_To Then
                oa.Fill(ds, GetType(OD).ToString, OD.GetOD(info.Code))
            End If
        Next
        If ds.Tables.Count > 0 Then
            ds.Tables(0).Columns.Remove("IsNew")
            ds.Tables(0).Columns.Remove("IsValid")
            ds.Tables(0).Columns.Remove("IsSavable")
            ds.Tables(0).Columns.Remove("IsDeleted")
            ds.Tables(0).Columns.Remove("IsDirty")
            ds.Tables(0).Columns.Remove("BrokenRulesCollection")
        End If
        xmlDoc = New System.Xml.XmlDataDocument(ds)
        writer = IO.File.CreateText(FileName)
        Using writer
            xslt.Transform(xmlDoc, Nothing, writer)
        End Using
    End Sub

#End Region

#Region " Factory Methods "

    Private Sub New()
    End Sub

    Public Shared Function GetName(ByVal UserID As Object) As String
        Dim info As ODInfo = Nothing
        ' Returns the user's name through Description, or an empty string for an unknown id.
        If ContainsCode(CStr(UserID), info) Then
            Return info.Description
        Else
            Return String.Empty
        End If
    End Function

    Public Shared Function GetODInfoList() As ODInfoList
        If _list Is Nothing Then
            _list = DataPortal.Fetch(Of ODInfoList)(New FilterCriteria())
        End If
        Return _list
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

    Public Shared Function ContainsCode(ByVal Code As String, Optional ByRef RetInfo As ODInfo = Nothing) As Boolean
        For Each info As ODInfo In GetODInfoList()
            ' ToString of a CSLA read-only object returns its id value, here the user id. That id
            ' is compared exactly with the trimmed code in a linear scan.
            If info.ToString = Code.Trim Then
                RetInfo = info
                Return True
            End If
        Next
        Return False
    End Function

    Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
        ' The rule reads the checked property by name through late binding, so it works for any
        ' string property it is attached to.
        Dim value As String = CStr(CallByName(Target, e.PropertyName, CallType.Get))
        If ContainsCode(value) Then
            Return True
        Else
            ' Sets the broken-rule text shown to the user, naming the type and the value that was
            ' not found.
            e.Description = String.Format(velvatix.Helper.SatResourceProxy.ResStr("NOSUCHITEM"), velvatix.Helper.SatResourceProxy.ResStr("OD"), value)
            Return False
        End If
    End Function

#End Region

#Region " Data Access "

    <Serializable()> _
    Private Class FilterCriteria
        Public Sub New()
        End Sub
    End Class

    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        RaiseListChangedEvents = False
        ' The list is unlocked only while it loads and is locked again afterwards, so callers
        ' cannot add or remove items.
        IsReadOnly = False
        Using cn As New SqlClient.SqlConnection(velvatix.Helper.Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub

    Private Sub ExecuteFetch(ByVal cn As SqlClient.SqlConnection, ByVal criteria As FilterCriteria)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_ODs_Select"
            Using dr As New SafeDataReader(cm.ExecuteReader)
                While dr.Read
                    Add(ODInfo.GetODInfo(dr))
                End While
            End Using
        End Using
    End Sub

#End Region

End Class
End Namespace
