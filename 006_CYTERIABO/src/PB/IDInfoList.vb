Imports velvatix
Imports velvatix.Helper
Imports Csla
Imports Csla.Data
Imports System.Text.RegularExpressions

Namespace PB

''' <summary>
''' Shared, process-wide cache of every record for the current business entity.
''' </summary>
<Serializable()> _
Public Class IDInfoList
  Inherits ReadOnlyListBase(Of IDInfoList, IDInfo)

#Region "Serailize Data"
    ''' <summary> 
    ''' Serialize filtered data to export it.  
    ''' </summary> 
    ''' <param name="Code_From">Start Code.</param>    
    ''' <param name="Code_To">End Code.</param>    
    ''' <param name="FileName">XML File to write the data to.</param>   
    ''' <remarks> Must be called only after ItemCode is in place.  
    ''' </remarks>    
  Public Shared Function TransferOut(ByVal Code_From As String, _
         ByVal Code_To As String, ByVal FileName As String) As Integer 
      ' Create a ADO table to populate it using ObjectAdapter (ADO.NET ObjectAdapter)
    Dim SpecialBo As New DataTable(GetType(ID).ToString())
    Dim adapt As New Csla.Data.ObjectAdapter
    For Each Trans In GetIDInfoList
      ' Inclusive string range on the item code; "item:record" is the key to load the record.
      If (Trans.ItemCode >= Code_From) And (Trans.ItemCode <= Code_To) Then
      ' Each row is a full ID fetched from the database, one query per record.
      adapt.Fill(SpecialBo, ID.GetBO(Trans.ToString))
    End if
  Next
    ' Drops the CSLA state columns. If no record fell in range, the table has no columns and
    ' Remove throws; the empty catch lets an empty file still be written.
    Try
      SpecialBo.Columns.Remove("IsNew")
      SpecialBo.Columns.Remove("IsValid")
      SpecialBo.Columns.Remove("IsSavable")
      SpecialBo.Columns.Remove("IsDeleted")
      SpecialBo.Columns.Remove("IsDirty")
      SpecialBo.Columns.Remove("BrokenRulesCollection")
    Catch ex As Exception          
    End Try
    For Each oColumn As DataColumn In SpecialBo.Columns
      ' Each property becomes an attribute of its row element rather than a child element.
      oColumn.ColumnMapping = MappingType.Attribute
    Next
    SpecialBo.WriteXml(FileName)
    ' Number of records written.
    Return SpecialBo.Rows.Count 
  End Function
    ''' <summary> 
    ''' Serialize and Transform filtered data to Xml to document it.     
    ''' <param name="Code_From">Start Code.</param>    
    ''' <param name="Code_To">End Code.</param>    
    ''' <param name="FileName">Output file.</param>    
    ''' <param name="XslFileName">XSL File to transform data.</param>    
    ''' <remarks>  Must be called only after ItemCode is in place.  
    ''' </remarks>
    ''' </summary> 
  Public Shared Sub Report(ByVal Code_From As String, ByVal Code_To As String, _
    ByVal FileName As String, ByVal XslFileName As String)

        Dim oTrans As New System.Xml.Xsl.XslCompiledTransform
        Try
            ' A load failure is replaced by the ERRORFORMAT message; the original exception is not
            ' kept.
            oTrans.Load(XslFileName)
        Catch Ex As System.Exception 
            Throw New System.Exception(velvatix.Helper.SatResourceProxy.ResStr("ERRORFORMAT"))
        End Try

        Dim oDs As New DataSet("DocumentElement")

        Dim coll = GetIDInfoList()
        Dim adapt1 As New Csla.Data.ObjectAdapter
        For Each Trans In coll
      ' Inclusive range compared on item code only.
      If (Trans.Code >= Code_From) And (Trans.Code <= Code_To) Then
          adapt1.Fill(oDs, GetType(ID).ToString(), ID.GetBO(Trans.ToString))
        End If
        Next
        ' If nothing fell in range, the DataSet has no table and the removals are skipped.
        If oDs.Tables.Count > 0 Then
        oDs.Tables(0).Columns.Remove("IsNew")
        oDs.Tables(0).Columns.Remove("IsValid")
        oDs.Tables(0).Columns.Remove("IsSavable")
        oDs.Tables(0).Columns.Remove("IsDeleted")
        oDs.Tables(0).Columns.Remove("IsDirty")
        oDs.Tables(0).Columns.Remove("BrokenRulesCollection")
        End If

        ' Creates a new XmlDataDocument and populates it with data from the DataSet 
        Dim isoDoc As New System.Xml.XmlDataDocument(oDs)

        'Name of the file,append mode=false 
        Using oSW = System.IO.File.CreateText(FileName)
            ' The output file is created or overwritten.
            oTrans.Transform(isoDoc, Nothing, oSW)
        End Using
    End Sub

#End Region

#Region "Fields"
    Private Shared _list As IDInfoList
    ''' <summary>
    ''' Entity the cached list was loaded for.
    ''' </summary>
    Private Shared _DTB As String = String.Empty
#End Region

#Region "Factory Methods"

    Private Sub New()
        ' Runs inside the data portal fetch and also updates the shared entity code.
        _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
    End Sub

    ''' <summary>
    ''' Returns a list of ID Info objects.
    ''' </summary>
    Public Shared Function GetIDInfoList() As IDInfoList

        ' Reloads when the cache was cleared or the current business entity has changed since the
        ' last load.
        If _list Is Nothing Or _DTB <> Helper.Context.velvatixContext.CurrentBECode Then
            ' Set before the fetch because ExecuteFetch reads this shared field for @SUN_DB.
            _DTB = Context.velvatixContext.CurrentBECode

            _list = DataPortal.Fetch(Of IDInfoList)(New FilterCriteria())
        End If
        Return _list

    End Function

    ''' <summary>
    ''' Returns a list of reference object information filtered by client specified criteria.
    ''' </summary>
    Public Shared Function GetFilteredIDInfoList() As FilteredBindingList(Of IDInfo)

        ' Warning: when using FilteredBindingList(Of T), db persistence must use a separate instance
        ' or else the filter will participate in db operations.

        Dim oList As New FilteredBindingList(Of IDInfo)(GetIDInfoList)

        Return oList

    End Function

#End Region

#Region "Cached Property Name Lists and Methods"

    ''' <summary>
    ''' Clears the in-memory object information list.
    ''' </summary>
    Public Shared Sub InvalidateCache()

        ' The next GetIDInfoList call reloads from the database.
        _list = Nothing

    End Sub
    ''' <Summary>
    '''  Returns True/False if an object exists and RetInfo as the object if it exists
    ''' </Summary>
    ''' <param Name="ID"> identifier of object to be retrieved
    '''<para>compose the identifier based on the primary keys values</para></param>
    Public Shared Function ContainsID(ByVal ID As String,
                Optional ByRef RetInfo As IDInfo = Nothing) As Boolean
        'Declare Variable
        Dim itemCode As String = Regex.Match(StrUtilities.Nz(ID, String.Empty), "(?<=[\:])[^\:]*|^[^\:]*").ToString()

        ' Filtering on item code only narrows the candidates; the loop below checks the whole id,
        ' such as "ABC:2".
        Dim criteriaValue As String = itemCode
        Dim CurrentObjectList As FilteredBindingList(Of IDInfo) = GetFilteredIDInfoList()
        CurrentObjectList.ApplyFilter("Code", criteriaValue)
        ' Comparison of whole ID here        
        For Each oItem As IDInfo In CurrentObjectList
            'This is full criteria
            If oItem.ToString = ID Then
                ' RetInfo is left unchanged when nothing matches.
                RetInfo = oItem
                Return True
            End If
        Next
        ' Null or empty ids end here, because every id contains a colon.
        Return False
    End Function

    Public Shared Function ContainsCode(ByVal Code As String, _
    Optional ByRef RetInfo As IDInfo = Nothing) As Boolean

        'Declare Variable
        Dim CurrentObjectList As FilteredBindingList(Of IDInfo) = GetFilteredIDInfoList()
        CurrentObjectList.ApplyFilter("Code", Code)
        For Each oItem As IDInfo In CurrentObjectList
            ' Exact match; the filter alone is not relied on.
            If oItem.Code = Code Then
                RetInfo = oItem
                Return True
            End If
        Next
        Return False
    End Function


    ''' <summary>
    ''' Validation-rule form. It reads the named property by late binding and reports NOSUCHITEM
    ''' when no record has that item code.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Validation.RuleArgs) As Boolean
        Dim Code As String = CallByName(Target, e.PropertyName, CallType.Get)
        'we just need the return code here for the existence test
        'So pass nothing as a place_holder
        If ContainsCode(Code) Then
            Return True
        Else
            e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("ID"), Code)
            Return False
        End If
    End Function

#End Region

#Region "Data Access"
  ''' <summary>
  ''' Loads list of available ID objects.
  ''' </summary>
  Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)

    'Get from back-end and load to list
    RaiseListChangedEvents = False
    ' The list is read-only once loaded and writable only while rows are added.
    IsReadOnly = False

    Using cn As New SqlClient.SqlConnection(velvatix.Helper.Database.LanletecConnection)
      cn.Open()
      ExecuteFetch(cn, criteria)
    End Using

    IsReadOnly = True
    RaiseListChangedEvents = True

  End Sub


  Private Sub ExecuteFetch(ByVal cn As SqlClient.SqlConnection, ByVal criteria As FilterCriteria)

    'Initialize command and add parameters
    Using cm As SqlClient.SqlCommand = cn.CreateCommand
      'Attributes/colunms
      cm.CommandType = CommandType.StoredProcedure
      cm.CommandText = "velvatix_IDs_Select"

      cm.Parameters.AddWithValue("@SUN_DB", _DTB)

      Using dr As SafeDataReader = New SafeDataReader(cm.ExecuteReader)
        While dr.Read
          Dim obj As IDInfo = IDInfo.GetIDInfo(dr)
          ' One IDInfo per row, in the order the procedure returns them.
          Me.Add(obj)
        End While
      End Using
    End Using

  End Sub


#End Region

#Region "Criteria"
  ''' <summary>
  ''' Carries no values, so every record for the entity is loaded.
  ''' </summary>
  <Serializable()> _
  Private Class FilterCriteria

  End Class

#End Region

End Class
End Namespace
