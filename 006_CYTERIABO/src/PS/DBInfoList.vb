' Builds and caches the list of database entries that the current user may access, and uses it to
' export, report on and validate database codes. GetDBInfoList loads the list once through the
' CSLA data portal, which runs a stored procedure. Each row is kept only if CanAccess allows its
' DataAccessGroup, and the result is stored in a shared field until InvalidateCache clears it.
' TransferOut and Report take the codes in an inclusive string range, load the full DB object for
' each, and flatten them into ADO.NET tables. They drop the CSLA state columns and then write
' plain XML or XSLT-transformed output. ContainsCode both answers lookups and serves as a CSLA
' validation rule handler.
Imports Csla
Imports Csla.Validation
Imports velvatix.Security.DAG
Imports velvatix.Helper.Database
Imports velvatix.Helper.SatResourceProxy

Imports Csla.Data

Namespace PS
    <Serializable()> _
    Public Class DBInfoList
        Inherits ReadOnlyListBase(Of DBInfoList, DBInfo)


#Region " Business Methods "

        Private Shared _list As DBInfoList
        ''' <summary>
        ''' Codes are compared as strings, inclusive at both ends. For example, From "A" and To "C"
        ''' includes "B", "BZ" and "C" but not "CA". Returns the number of rows written.
        ''' </summary>
        Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
            Dim d As New DataTable(GetType(DB).ToString)
            Dim Obj_Adapter As New ObjectAdapter
            Dim o As DBInfo
            For Each o In GetDBInfoList()
                If o.Code >= Code_From And o.Code <= Code_To Then
                    Obj_Adapter.Fill(d, DB.GetBO(o.Code))
                End If
            Next
            ' Removes the CSLA bookkeeping columns. If one is missing, Remove throws and the
            ' columns after it in this sequence are not removed.
            Try

                d.Columns.Remove("IsNew")
                d.Columns.Remove("IsValid")
                d.Columns.Remove("IsSavable")
                d.Columns.Remove("IsDeleted")
                d.Columns.Remove("IsDirty")
                d.Columns.Remove("BrokenRulesCollection")

            Catch ex As Exception

            End Try


            ' Mapping columns as attributes writes each row as one element with its fields as
            ' attributes.
            For Each col As System.Data.DataColumn In d.Columns
                col.ColumnMapping = System.Data.MappingType.Attribute
            Next
            d.WriteXml(FileName)
            Return d.Rows.Count
        End Function

        Public Shared Sub Report(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String, ByVal XslFileName As String)
            Dim xslTran As New System.Xml.Xsl.XslCompiledTransform
            ' The stylesheet is loaded first, so a bad XSL file fails before any data is fetched.
            Try
                xslTran.Load(XslFileName)
            Catch ex As Exception
                Throw New Exception(ResStr("ERRORFORMAT"))
            End Try

            Dim Ds As New DataSet("DocumentElement")
            Dim ls As DBInfoList = GetDBInfoList()
            Dim ObjAdapter As New ObjectAdapter
            Dim o As DBInfo

            For Each o In ls
                If o.Code >= Code_From And o.Code <= Code_To Then
                    ObjAdapter.Fill(Ds, GetType(DB).ToString, DB.GetBO(o.Code))
                End If
            Next

            ' When no code falls in the range, no table is created, and the column removal is
            ' skipped. Here a missing column is not caught.
            If Ds.Tables.Count > 0 Then
                Ds.Tables(0).Columns.Remove("IsNew")
                Ds.Tables(0).Columns.Remove("IsValid")
                Ds.Tables(0).Columns.Remove("IsSavable")
                Ds.Tables(0).Columns.Remove("IsDeleted")
                Ds.Tables(0).Columns.Remove("IsDirty")
                Ds.Tables(0).Columns.Remove("BrokenRulesCollection")
            End If

            ' Wrapping the DataSet lets the transform see a DocumentElement root that holds the
            ' row elements. CreateText overwrites any existing output file.
            Dim xmlDoc As New Xml.XmlDataDocument(Ds)
            Dim f As IO.StreamWriter
            f = IO.File.CreateText(FileName)
            Using (f)
                xslTran.Transform(xmlDoc, Nothing, f)
            End Using


        End Sub

        Public Shared Function CanGetObject() As Boolean
            Return True
        End Function
        Private Sub New()
            ' require use of factory methods
        End Sub
        ''' <summary>
        ''' Returns EmptyDBInfo when the code is unknown. It also returns EmptyDBInfo for "***",
        ''' since that code matches without setting RetInfo.
        ''' </summary>
        Public Shared Function GetDBInfo(ByVal DBCode As String) As DBInfo
            Dim ret As DBInfo = DBInfo.EmptyDBInfo
            ContainsCode(DBCode, ret)
            Return ret
        End Function
        ''' <summary>
        ''' The cached list is shared by all callers. Because rows are filtered by access at load
        ''' time, that filter stays in effect until InvalidateCache is called.
        ''' </summary>
        Public Shared Function GetDBInfoList() As DBInfoList
            If Not CanGetObject() Then _
               Throw New System.Security.SecurityException("User not authorized to view a DBInfoList")

            If _list Is Nothing Then
                _list = Csla.DataPortal.Fetch(Of DBInfoList)(New FilterCriteria)

            End If
            Return _list
        End Function

        Public Shared Sub InvalidateCache()
            _list = Nothing
        End Sub

        Public Shared Function ContainsCode(ByVal Code As String, Optional ByRef RetInfo As DBInfo = Nothing) As Boolean
            ' "***" is accepted as a wildcard code and leaves RetInfo unchanged. A code with no
            ' match returns the Boolean default, False.
            If Code = "***" Then Return True
            For Each info As DBInfo In GetDBInfoList()
                If info.Code = Code Then
                    RetInfo = info
                    Return True
                End If
            Next
        End Function
        ''' <summary>
        ''' Signature fits a CSLA rule handler. It reads the named property late-bound and, on
        ''' failure, sets a localized description naming the missing code.
        ''' </summary>
        Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
            Dim Code As String = CallByName(Target, e.PropertyName, CallType.Get)
            Dim dummy As DBInfo = Nothing
            If ContainsCode(Code, dummy) Then
                Return True
            Else
                e.Description = String.Format(ResStr("NOSUCHITEM"), ResStr("DB"), Code)

                Return False
            End If
        End Function
#End Region

#Region " Data Access "

        <Serializable()> _
        Private Class FilterCriteria
        End Class
        Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
            ' ReadOnlyListBase rejects Add while IsReadOnly is True, so the flag is opened for the
            ' load and closed afterwards. List change events are muted while the list fills.
            Me.RaiseListChangedEvents = False
            IsReadOnly = False
            Using cn As New SqlClient.SqlConnection(LanletecConnection)
                cn.Open()
                ExecuteFetch(cn, criteria)
            End Using
            IsReadOnly = True
            Me.RaiseListChangedEvents = True
        End Sub
        Private Sub ExecuteFetch(ByVal cn As SqlClient.SqlConnection, ByVal criteria As FilterCriteria)
            Using cmd As SqlClient.SqlCommand = cn.CreateCommand
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandText = "velvatix_DBs_Select"
                Using dr As New SafeDataReader(cmd.ExecuteReader)
                    Dim x As DBInfo
                    Do While dr.Read
                        x = DBInfo.GetDBInfo(dr)
                        ' Only rows whose data access group passes CanAccess are kept. The item
                        ' added is built a second time from the same current row.
                        If CanAccess(x.DataAccessGroup) Then
                            Me.Add(DBInfo.GetDBInfo(dr))
                        End If
                    Loop
                End Using
            End Using
        End Sub

#End Region

    End Class

    
End Namespace
