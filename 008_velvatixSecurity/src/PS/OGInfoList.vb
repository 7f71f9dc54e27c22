' Read-only list of all role summaries, loaded by one stored procedure call, with shared helpers
' for lookup, export and reporting. ContainsCode, GetDescription and OG.Exists all go through
' GetOGInfoList, which returns the shared _list when set and otherwise fetches from the database.
' TransferOut and Report both walk that list and keep codes inside an inclusive range. They load
' each match as a full OG through GetBO, flatten it into a table with ObjectAdapter and drop the
' CSLA status columns before writing XML or XSL output.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Csla
Imports Csla.Data
Imports velvatix.Helper
Imports System.IO

Namespace PS

    ''' <summary>
    ''' OGInfoList (read only list).
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class OGInfoList
        Inherits ReadOnlyListBase(Of OGInfoList, OGInfo)

#Region " Business Methods "

        ''' <summary>
        ''' Codes are compared as strings, so the range is lexical. With Code_From "A" and Code_To
        ''' "C", "B1" is included but "C1" is not, because "C1" sorts after "C". Each match costs a
        ''' full database fetch. Returns the number of rows written, which is 0 when nothing
        ''' matches.
        ''' </summary>
        Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
            Dim dt As New DataTable(GetType(Security.PS.OG).ToString)

            Dim adp As New Csla.Data.ObjectAdapter
            For Each temInfo As OGInfo In OGInfoList.GetOGInfoList
                If (temInfo.Code >= Code_From) And _
                    (temInfo.Code <= Code_To) Then
                    adp.Fill(dt, Security.PS.OG.GetBO(temInfo.Code))
                End If
            Next

            ' Columns exist only after at least one Fill, so the guard leaves an empty table
            ' alone. The removed columns are CSLA status properties that ObjectAdapter picks up
            ' along with the data properties.
            If dt.Columns.Count > 0 Then
                dt.Columns.Remove("IsNew")
                dt.Columns.Remove("IsValid")          'current value
                dt.Columns.Remove("IsSavable")          'current value
                dt.Columns.Remove("IsDeleted")
                dt.Columns.Remove("IsDirty")
                dt.Columns.Remove("BrokenRulesCollection")
            End If
            dt.WriteXml(FileName)
            Return dt.Rows.Count
        End Function

        ''' <summary>
        ''' Loads the stylesheet first, so a bad XSL file fails before any data is fetched. The
        ''' underlying error is replaced by the ERRORFORMAT resource message.
        ''' </summary>
        Public Shared Sub Report(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String, ByVal XslFileName As String)
            Const STR_ROtempodyData As String = "DocumentElement"

            ' data transform
            Dim xmlDataDocument As System.Xml.XmlDataDocument
            Dim xslTransform As New System.Xml.Xsl.XslCompiledTransform
            Try
                xslTransform.Load(XslFileName)
            Catch ex As Exception
                Throw New Exception(SatResourceProxy.ResStr("ERRORFORMAT"))
            End Try
            Dim ds As DataSet
            ' The DataSet name becomes the XML root element the stylesheet sees. The table inside
            ' is named after OG's full type name, and the same range rule as TransferOut applies.
            ds = New DataSet(STR_ROtempodyData)
            Dim objList As OGInfoList
            objList = OGInfoList.GetOGInfoList
            Dim adp As New Csla.Data.ObjectAdapter

            For Each temInfo As OGInfo In objList
                If (temInfo.Code >= Code_From) And _
                    (temInfo.Code <= Code_To) Then
                    adp.Fill(ds, GetType(Security.PS.OG).ToString, Security.PS.OG.GetBO(temInfo.Code))
                End If
            Next
            If ds.Tables.Count > 0 Then
                ds.Tables(0).Columns.Remove("IsNew")
                ds.Tables(0).Columns.Remove("IsValid")          'current value
                ds.Tables(0).Columns.Remove("IsSavable")          'current value
                ds.Tables(0).Columns.Remove("IsDeleted")
                ds.Tables(0).Columns.Remove("IsDirty")
                ds.Tables(0).Columns.Remove("BrokenRulesCollection")
            End If
            ' XmlDataDocument presents the DataSet as XML for the transform. File.CreateText
            ' replaces any existing file at FileName.
            xmlDataDocument = New System.Xml.XmlDataDocument(ds)
            Dim removeOrder As StreamWriter = File.CreateText(FileName)
            Using removeOrder
                xslTransform.Transform(xmlDataDocument, Nothing, removeOrder)
            End Using
        End Sub

#End Region

#Region " Factory Methods "

        Private Sub New()
        End Sub

        Private Shared _list As OGInfoList

        ''' <summary>
        ''' Returns the shared _list when it is set; otherwise fetches every row from the database.
        ''' </summary>
        Public Shared Function GetOGInfoList() As OGInfoList
            If _list Is Nothing Then
                Return DataPortal.Fetch(Of OGInfoList)(New FilterCriteria())
            End If
            Return _list
        End Function

        ''' <summary>
        ''' Setting _list to Nothing makes the next GetOGInfoList call go to the database.
        ''' </summary>
        Public Shared Sub InvalidateCache()
            _list = Nothing
        End Sub

        ''' <summary>
        ''' Returns an empty string for an unknown code, because dfInfo then stays Nothing.
        ''' </summary>
        Public Shared Function GetDescription(ByVal OGCode As String) As String
            Dim dfInfo As OGInfo = Nothing
            ContainsCode(OGCode, dfInfo)
            If dfInfo Is Nothing Then
                Return String.Empty
            Else
                Return dfInfo.Description
            End If
        End Function

        ''' <summary>
        ''' Linear search that compares trimmed codes, so " ADM " matches "ADM". The first match is
        ''' returned through RetInfo. With no match the loop ends and the function returns False,
        ''' VB's default, leaving RetInfo unchanged. Code must not be Nothing, since Trim is called
        ''' on it.
        ''' </summary>
        Public Shared Function ContainsCode(ByVal Code As String, Optional ByRef RetInfo As OGInfo = Nothing) As Boolean
            For Each dfInfo As OGInfo In OGInfoList.GetOGInfoList
                If dfInfo.Code.Trim = Code.Trim Then
                    RetInfo = dfInfo
                    Return True
                End If
            Next
        End Function

        ' Temporary only
        Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Validation.RuleArgs) As Boolean
            ' Has the shape of a CSLA rule handler. It reads the property named in e.PropertyName
            ' from Target, late-bound through CallByName. When the code is not in the list, it
            ' sets e.Description to the NOSUCHITEM message naming that code.
            Dim listCode As String = CStr(CallByName(Target, e.PropertyName, CallType.Get))
            Dim dfInfo As OGInfo = Nothing
            If ContainsCode(listCode, dfInfo) Then
                Return True
            Else
                e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("OG"), listCode)
                Return False
            End If
        End Function
#End Region

#Region "Data Access Methods, Criteria"
        <Serializable()> _
        Private Class FilterCriteria
            'no filter criteria required
        End Class

        ''' <summary>
        ''' List-changed events and the read-only flag are switched off so Add can run while
        ''' loading, then switched back on after the connection closes.
        ''' </summary>
        Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
            Me.RaiseListChangedEvents = False
            Me.IsReadOnly = False

            Using cn As New SqlConnection(velvatix.Helper.Database.LanletecConnection)
                cn.Open()
                ExecuteFetch(cn, criteria)
            End Using
            IsReadOnly = True
            RaiseListChangedEvents = True
        End Sub

        ''' <summary>
        ''' Adds one OGInfo per row of velvatix_OGs_Select, in the order the procedure returns them.
        ''' </summary>
        Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_OGs_Select"
                Using dr As SafeDataReader = New SafeDataReader(cm.ExecuteReader)
                    While dr.Read
                        Me.Add(OGInfo.GetOGInfo(dr))
                    End While
                End Using
            End Using
        End Sub

#End Region

    End Class

End Namespace
