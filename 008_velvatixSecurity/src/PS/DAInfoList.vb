' Keeps a shared, read-only list of every DAG record, loaded once from velvatix_DAs_Select, and
' answers code lookups from it, including a validation-rule handler. TransferOut and Report pick
' the codes in an inclusive range from that list, load the full DA object for each one, and
' flatten them into tables through ObjectAdapter. They then drop the status columns and write
' either plain XML or the output of an XSL transform.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Xml.Xsl
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports Csla
Imports Csla.Data
Imports Csla.Validation
Imports velvatix.Helper

Namespace PS
    <Serializable()> _
    Public Class DAInfoList
        Inherits ReadOnlyListBase(Of DAInfoList, DAInfo)

#Region " shared moving functions "

        ''' <summary>
        ''' Ranges compare strings and include both ends. From "A" to "C" takes "B1" but leaves out
        ''' "C1", because "C1" sorts after "C". Each match loads a full DA with its own query, and
        ''' the number of rows written is returned.
        ''' </summary>
        Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
            Dim dt As New DataTable(GetType(DA).ToString)
            Dim o As New ObjectAdapter
            For Each obj As DAInfo In GetDAInfoList()
                If obj.Code >= Code_From And obj.Code <= Code_To Then
                    o.Fill(dt, DA.GetBO(obj.Code))
                End If
            Next
            ' When nothing matched, the table has no columns and the removal is skipped, so an
            ' empty table is still written.
            If dt.Columns.Count > 0 Then
                dt.Columns.Remove("IsNew")
                dt.Columns.Remove("IsValid")
                dt.Columns.Remove("IsSavable")
                dt.Columns.Remove("IsDeleted")
                dt.Columns.Remove("IsDirty")
                dt.Columns.Remove("BrokenRulesCollection")
            End If
            dt.WriteXml(FileName)
            Return dt.Rows.Count
        End Function
        ''' <summary>
        ''' Any failure to load the stylesheet is rethrown with the ERRORFORMAT resource text. The
        ''' data set name becomes the XML root element and the table takes DA's type name, which the
        ''' stylesheet will see. File.CreateText overwrites an existing output file.
        ''' </summary>
        Public Shared Sub Report(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String, ByVal XslFileName As String)

            Dim transform As New XslCompiledTransform
            Try
                transform.Load(XslFileName)
            Catch e As Exception
                Throw New Exception(SatResourceProxy.ResStr("ERRORFORMAT"))
            End Try
            Dim ds As New DataSet("DocumentElement")
            Dim dataB As DAInfoList = GetDAInfoList()
            Dim o As New ObjectAdapter
            For Each obj As DAInfo In dataB
                If obj.Code >= Code_From And obj.Code <= Code_To Then
                    o.Fill(ds, GetType(DA).ToString(), DA.GetBO(obj.Code))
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
            Dim dt As XmlDataDocument = New XmlDataDocument(ds)

            Using writer As StreamWriter = File.CreateText(FileName)
                transform.Transform(dt, Nothing, writer)
            End Using
        End Sub
#End Region

#Region " Business Methods "

        Private Sub New()
        End Sub

#End Region

#Region " Factory Methods "

        ''' <summary>
        ''' Filled on first request and kept until InvalidateCache. DA.Exists and ContainsDAG both
        ''' read it.
        ''' </summary>
        Private Shared _list As DAInfoList

        Public Shared Function GetDAInfoList() As DAInfoList
            If _list Is Nothing Then
                _list = DataPortal.Fetch(Of DAInfoList)(New FilterCriteria())
            End If

            Return _list
        End Function

        Public Shared Sub InvalidateCache()
            _list = Nothing
        End Sub

        ''' <summary>
        ''' The first exact match is returned through RetInfo; when nothing matches, RetInfo keeps
        ''' its incoming value and False is returned.
        ''' </summary>
        Public Shared Function ContainsCode(ByVal Code As String, Optional ByRef RetInfo As DAInfo = Nothing) As Boolean
            For Each info As DAInfo In GetDAInfoList()
                If info.Code = Code Then
                    RetInfo = info
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Rule handler: reads the named property from the target by late binding. An empty value
        ''' passes, so "required" must be a separate rule, and an unknown code sets the NOSUCHITEM
        ''' message.
        ''' </summary>
        Public Shared Function ContainsDAG(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
            ' get value of the property to validate
            Dim lookupField As String = CallByName(Target, e.PropertyName, CallType.Get)

            ' if no value then we're ok
            If String.IsNullOrEmpty(lookupField) Then
                Return True
            End If

            ' call lookup list object to see if value exists
            If ContainsCode(lookupField) Then
                Return True
            Else
                e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("DA"), lookupField)
                Return False
            End If
        End Function

#End Region

#Region " Data Access "

        <Serializable()> _
        Private Class FilterCriteria
        End Class

        ''' <summary>
        ''' The list is made writable only while it loads and change events are held back, then both
        ''' are restored.
        ''' </summary>
        Private Overloads Sub DataPortal_Fetch(ByVal crit As FilterCriteria)
            RaiseListChangedEvents = False
            IsReadOnly = False

            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ExecuteFetch(cn, crit)
            End Using

            IsReadOnly = True
            RaiseListChangedEvents = True
        End Sub
        Private Overloads Sub ExecuteFetch(ByVal cn As SqlClient.SqlConnection, ByVal crit As FilterCriteria)
            Dim cm As SqlClient.SqlCommand
            cm = cn.CreateCommand
            Try
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_DAs_Select"
                Dim dr As SafeDataReader
                dr = New SafeDataReader(cm.ExecuteReader)
                Try
                    ' Each row becomes one DAInfo in the order the procedure returns them.
                    While dr.Read()
                        Dim info As DAInfo = DAInfo.GetDAInfo(dr)
                        Me.Add(info)
                    End While
                Finally
                    If Not dr Is Nothing Then
                        CType(dr, IDisposable).Dispose()
                    End If
                End Try
            Finally
                If Not cm Is Nothing Then
                    CType(cm, IDisposable).Dispose()
                End If
            End Try
        End Sub

#End Region

    End Class
End Namespace
