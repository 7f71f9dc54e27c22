' Loads user table definitions, stored as XML in reference data rows, as read-only info objects,
' and converts DataRow values to and from fixed-position key and data strings. UTDInfoList fetches
' the rows for the current BE code and the "UTD" table, builds one UTDInfo per row, and adds it
' only if its DAG passes the access check. The list is cached in a shared field and fetched again
' when the BE code changes or the cache is cleared. Each UTDInfo parses its field schema lazily.
' GetKeys, GetData, SetKeys and SetData place each field by its Start and Len, sending key fields
' to the keys string and all other fields to the data string.
Imports System.ComponentModel
Imports Csla
Imports velvatix.Helper
Imports velvatix.BO.SQLBuilder
Imports System.Linq
Imports System.Windows.Forms
Imports System.Linq.Expressions


Namespace TM
 <Serializable() > _
Public Class UTDInfo
    Inherits Csla.ReadOnlyBase(Of UTDInfo)
    Implements IComparable, IInfo

    ''' <summary>
    ''' These hold the trimmed element values read from the row's XML; they stay empty when parsing
    ''' fails.
    ''' </summary>
    Private _utdCode As String = String.Empty
    Private _descriptn As String = String.Empty
    Private _importQdId As String = String.Empty
    Private _utdSchema As String = String.Empty
    Private _dag As String = String.Empty
    Private _allowInsert As String = String.Empty
    Private _allowDelete As String = String.Empty
 ''' <summary>
 ''' This is not serialized, so after deserialization it is Nothing and GetMyFields rebuilds it from
 ''' _utdSchema.
 ''' </summary>
 <NonSerialized()> _
    Private _schema As List(Of UserTableField) = Nothing

    Public ReadOnly Property UtdCode() As String
        Get
            Return _utdCode
        End Get
    End Property
    Public ReadOnly Property Descriptn() As String
        Get
            Return _descriptn
        End Get
    End Property
    Public ReadOnly Property ImportQdId() As String
        Get
            Return _importQdId
        End Get
    End Property
    Public ReadOnly Property UtdSchema() As String
        Get
            Return _utdSchema
        End Get
    End Property
    Public ReadOnly Property DAG() As String
        Get
            Return _dag
        End Get
    End Property
    ''' <summary>
    ''' True only for "Y" in either case; an empty or any other value gives False, and the same
    ''' holds for AllowDelete.
    ''' </summary>
    Public ReadOnly Property AllowInsert() As Boolean
        Get
            Return _allowInsert.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
    End Property
    Public ReadOnly Property AllowDelete() As Boolean
        Get
            Return _allowDelete.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
    End Property

    Protected Overrides Function GetIdValue() As Object
        Return _utdCode
    End Function

#Region " IComparable Members "

    ''' <summary>
    ''' Compares the trimmed code with the trimmed ToString of the argument using VB string
    ''' operators; for example " A1 " against "A1" gives 0. A Nothing argument throws at ToString.
    ''' </summary>
    Public Function CompareTo(ByVal IDObject As Object) As Integer Implements System.IComparable.CompareTo
        Dim i0 As String = IDObject.ToString()
        Dim i1 As String = i0.Trim()
        If _utdCode.Trim() < i1 Then
            ' Current instance precedes obj. 
            Return -1
        ElseIf _utdCode.Trim() > i1 Then
            ' Current instance follows obj. 
            Return 1
        Else
            ' Current instance is at the same position in the sort order as obj. 
            Return 0
        End If
    End Function
#End Region

#Region " IInfo Member"

    Public ReadOnly Property Code() As String Implements velvatix.Helper.IInfo.Code
        Get
            Return _utdCode
        End Get
    End Property

    Public ReadOnly Property LookUp() As String Implements velvatix.Helper.IInfo.LookUp
        Get
            Return _importQdId
        End Get
    End Property

    Public ReadOnly Property Description() As String Implements velvatix.Helper.IInfo.Description
        Get
            Return _descriptn
        End Get
    End Property
#End Region

    ''' <summary>
    ''' This clears the whole shared list cache, not just this item.
    ''' </summary>
    Public Sub InvalidateCache() Implements IInfo.InvalidateCache
        UTDInfoList.InvalidateCache()
    End Sub


#Region " Factory Methods"

    Friend Shared Function GetUTDInfo(ByVal dr As velvatix_RFMSC) As UTDInfo
        Return New UTDInfo(dr)
    End Function

    ''' <summary>
    ''' Only the code is set, so every other property is empty, AllowInsert and AllowDelete are
    ''' False, and the schema has no fields.
    ''' </summary>
    Friend Shared Function EmptyUTDInfo(Optional ByVal pUtdCode As String = "") As UTDInfo
        Dim z As New UTDInfo
        With z
            ._utdCode = pUtdCode
        End With

        Return z
    End Function
#End Region

#Region "Info Constructor"

    ''' <summary>
    ''' The code comes from KEY_FIELDS and the other values from child elements of the PSM_DATA XML.
    ''' A missing element yields Nothing and Trim then throws, so parsing stops at that point:
    ''' fields read before it keep their values and the rest stay empty.
    ''' </summary>
    Private Sub New(ByVal _UTD As velvatix_RFMSC)
        _utdCode = _UTD.KEY_FIELDS.Trim
        Dim _CYTERIA_DATA As String = _UTD.PSM_DATA.TrimEnd
        Try
            Dim _UTDdetail As XElement = XElement.Parse(_CYTERIA_DATA)
            _descriptn = CStr(_UTDdetail.<_descriptn>.Value).Trim
            _importQdId = CStr(_UTDdetail.<_importQdId>.Value).Trim
            _utdSchema = CStr(_UTDdetail.<_utdSchema>.Value).Trim
            _dag = CStr(_UTDdetail.<_dag>.Value).Trim
            _allowInsert = CStr(_UTDdetail.<_allowInsert>.Value).Trim
            _allowDelete = CStr(_UTDdetail.<_allowDelete>.Value).Trim
        Catch ex As Exception
            ' this can happen when a BO has been saved as a TextDocument earlier with a simplified serialization method not supported by newer method
            Exit Sub
        End Try
    End Sub

    Private Sub New()
        ' require use of factory methods
    End Sub
#End Region

    ''' <summary>
    ''' When the query id does not exist, BusinessRuleStop is called with it, and Nothing is
    ''' returned if execution continues.
    ''' </summary>
    Public Function GetExternalDataTable() As DataTable
        If QD.Exists(_importQdId) Then
            Dim importQuery As QD = velvatix.BO.SQLBuilder.QD.GetQD(_importQdId)
            Return importQuery.Extract
        Else
            ExceptionThower.BusinessRuleStop("Importing Query '{0}' is not defined yet.", _importQdId)
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Parses the schema only when the list is Nothing or empty, so a schema that fails or has no
    ''' field elements is parsed again on each call. Missing attributes default to caption
    ''' "caption", start "1" and len "15". On failure the error is logged and the list as built so
    ''' far is returned.
    ''' </summary>
    Public Function GetMyFields() As List(Of UserTableField)
        If _schema Is Nothing OrElse _schema.Count = 0 Then
            _schema = New List(Of UserTableField)
            Try
                Dim _UTDdetail As XElement = XElement.Parse(_utdSchema)
                For Each _field In _UTDdetail.Elements("field")
                    _schema.Add(New UserTableField With {._fieldId = DNz(_field.@fieldId, ""), _
                                                   ._fieldType = DNz(_field.@fieldType, ""), _
                                                   ._caption = DNz(_field.@caption, "caption"), _
                                                   ._lookup = DNz(_field.@lookup, ""), _
                                                   ._isPK = DNz(_field.@IsPK, ""), _
                                                   ._validationRegex = DNz(_field.@validationRegex, ""), _
                                                   ._sample = DNz(_field.@sample, ""), _
                                                   ._readonly = DNz(_field.@readonly, ""), _
                                                   ._start = DNz(_field.@start, "1"), _
                                                   ._len = DNz(_field.@len, "15") _
                                                  })
                Next
            Catch ex As Exception
                TextLogger.Log("Parsing schema for user table {0} failed", _utdCode)
            End Try
        End If
        Return _schema
    End Function

    ''' <summary>
    ''' Matching ignores case. An unknown id never returns Nothing; it returns a new field with only
    ''' its id set.
    ''' </summary>
    Public Function GetField(ByVal fieldId As String) As UserTableField
        For Each uf In GetMyFields()
            If uf._fieldId.Equals(fieldId, StringComparison.OrdinalIgnoreCase) Then
                Return uf
            End If
        Next
        Dim empty As New UserTableField
        empty._fieldId = fieldId
        Return empty
    End Function

    ''' <summary>
    ''' Unlike GetField, matching here is case-sensitive. Start is 1-based; for example, Start 3 and
    ''' Len 4 on "ABCDEFG" give "CDEF", on "ABCD" give "CD", and on "AB" give an empty string.
    ''' Trailing spaces are trimmed.
    ''' </summary>
    Friend Function GetSubData(ByVal fieldId As String, ByVal _data As String) As String
        For Each uf In GetMyFields()
            If uf._fieldId = fieldId Then
                ' get klice
                If _data.Length < uf.Start Then Return String.Empty
                Return _data.Substring(uf.Start - 1, Math.Min(uf.Len, _data.Length - uf.Start + 1)).TrimEnd
            End If
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' _data is changed in place at the first matching field's Start and Len. An unknown field id
    ''' leaves it unchanged.
    ''' </summary>
    Public Sub SetSubData(ByVal fieldId As String, ByVal substr As String, ByRef _data As String)
        For Each uf In GetMyFields()
            If uf._fieldId = fieldId Then
                ' get klice
                velvatix.Helper.Str.Fill(_data, uf.Start, uf.Len, substr)
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Starts from an empty string and writes each key field at its own position. There is no error
    ''' handling, so a column missing from the row throws here.
    ''' </summary>
    Public Function GetKeys(ByVal dr As DataRow) As String
        Dim Result As String = String.Empty
        For Each uf In (From uf1 In GetMyFields() Where uf1.IsPK)
            velvatix.Helper.Str.Fill(Result, uf.Start, uf.Len, DNz(dr(uf._fieldId), String.Empty))
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Each field has its own Try, so a field that fails is logged and left out while the others
    ''' are still packed. Field types starting with SD are written as yyyy-MM-dd and those starting
    ''' with SP as yyyy-ppp.
    ''' </summary>
    Public Function GetData(ByVal dr As DataRow) As String
        Dim Result As String = String.Empty
        For Each uf In (From uf1 In GetMyFields() Where Not uf1.IsPK)
            Try
                Dim _fieldValue As String = DNz(dr(uf._fieldId), String.Empty).Trim

                ' handle SmartDates
                If uf._fieldType.MatchesRegExp("^SD") Then
                    Dim sd As SmartDate = SmartDate.Parse(_fieldValue)
                    _fieldValue = sd.ToString("yyyy-MM-dd")
                ElseIf uf._fieldType.MatchesRegExp("^SP") Then
                    _fieldValue = New SmartPeriod(_fieldValue).ToString("yyyy-ppp")
                End If

                velvatix.Helper.Str.Fill(Result, uf.Start, uf.Len, _fieldValue)
            Catch ex As Exception
                TextLogger.Log("Packing data field for user table {0} failed", _utdCode & "." & uf._fieldId & ": " & ex.Message)
            End Try
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Does the reverse of GetKeys; each key column receives the right-trimmed substring at that
    ''' field's position.
    ''' </summary>
    Public Sub SetKeys(ByRef dr As DataRow, ByVal Keys As String)
        For Each uf In GetMyFields()
            If uf.IsPK Then
                dr(uf._fieldId) = GetSubData(uf._fieldId, Keys)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Values are trimmed on both ends before conversion. Unlike GetData there is no Try, so a
    ''' value that fails to parse as a date or period throws to the caller.
    ''' </summary>
    Public Sub SetData(ByRef dr As DataRow, ByVal data As String)
        For Each uf In GetMyFields()
            If Not uf.IsPK Then
                Dim _fieldValue As String = GetSubData(uf._fieldId, data).Trim
                If uf._fieldType.MatchesRegExp("^SD") Then
                    dr(uf._fieldId) = SmartDate.Parse(_fieldValue).ToString("yyyy-MM-dd")
                ElseIf uf._fieldType.MatchesRegExp("^SP") Then
                    dr(uf._fieldId) = New SmartPeriod(_fieldValue).ToString("yyyy-ppp")
                Else
                    dr(uf._fieldId) = _fieldValue
                End If
            End If
        Next
    End Sub


End Class

''' <summary>
''' Holds the shared cached list of definitions visible to the current user for the current BE code.
''' </summary>
<Serializable()> Public Class UTDInfoList
#If Not SILVERLIGHT Then
    Inherits ReadOnlyListBase(Of UTDInfoList, UTDInfo)
#End If

    ''' <summary>
    ''' This is both the table filter used in the fetch and the resource key for the item name in
    ''' validation messages.
    ''' </summary>
    Private Const _SUNTB As String = "UTD"
    Private Shared _list As UTDInfoList
    ''' <summary>
    ''' This is the BE code the cached list was loaded for; GetUTDInfoList compares it with the
    ''' current code to decide whether to fetch again.
    ''' </summary>
    Private Shared _DTB As String = String.Empty

    ''' <summary>
    ''' Selects cached items whose codes fall in the inclusive string range, then loads each full
    ''' object into one table. The Try stops at the first column that is not found, so columns
    ''' listed after it are kept. All columns are written as XML attributes, and the row count is
    ''' returned.
    ''' </summary>
    Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
        Dim dt As New System.Data.DataTable(GetType(UTD).ToString)
        Dim oa As New Csla.Data.ObjectAdapter
        For Each i As UTDInfo In GetUTDInfoList
            If i.Code >= Code_From AndAlso i.Code <= Code_To Then
                oa.Fill(dt, UTD.GetBO(i.ToString))
            End If
        Next
        Try
            dt.Columns.Remove("IsNew")
            dt.Columns.Remove("IsValid")
            dt.Columns.Remove("IsSavable")
            dt.Columns.Remove("IsDeleted")
            dt.Columns.Remove("IsDirty")
            dt.Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception

        End Try

        For Each _c As DataColumn In dt.Columns
            _c.ColumnMapping = System.Data.MappingType.Attribute
        Next

        dt.WriteXml(FileName)
        Return dt.Rows.Count
    End Function

    ''' <summary>
    ''' The cache is cleared first, so the report reflects a new fetch; the list is shredded into a
    ''' single DataTable.
    ''' </summary>
    Public Shared Function GetMyReportDataset() As List(Of DataTable)
        InvalidateCache()
        Dim l As List(Of UTDInfo) = GetUTDInfoList.ToList
        Dim x As New ObjectShredder(Of UTDInfo)
        Dim dts As New List(Of DataTable)
        dts.Add(x.Shred(l, Nothing, LoadOption.OverwriteChanges))
        Return dts
    End Function

#Region "Constructors and Factory Methods"
    ''' <summary>
    ''' Records the BE code in effect when a list is created through the data portal.
    ''' </summary>
    Private Sub New()
        _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode()
    End Sub
    ''' <summary>
    ''' Never returns Nothing; an unknown code yields an empty info with only that code set.
    ''' </summary>
    Public Shared Function GetUTDInfo(ByVal pUtdCode As String) As UTDInfo
        Dim RetVal As UTDInfo = UTDInfo.EmptyUTDInfo
        ContainsCode(pUtdCode, RetVal)
        Return RetVal
    End Function
    Public Shared Function GetDescription(ByVal pUtdCode As String) As String
        Return GetUTDInfo(pUtdCode).Description
    End Function
    ''' <summary>
    ''' Fetches again when no list is cached or the current BE code differs from the one the list
    ''' was loaded for.
    ''' </summary>
    Public Shared Function GetUTDInfoList() As UTDInfoList
        If _list Is Nothing OrElse _DTB <> velvatix.Helper.Context.velvatixContext.CurrentBECode() Then
            _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode()
            _list = DataPortal.Fetch(Of UTDInfoList)(New FilterCriteria())
        End If
        Return _list
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

    ''' <summary>
    ''' A linear search using CompareTo, so leading and trailing spaces in pUtdCode are ignored. The
    ''' first match is returned through RetInfo; otherwise RetInfo receives an empty info carrying
    ''' the requested code.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal pUtdCode As String, Optional ByRef RetInfo As UTDInfo = Nothing) As Boolean
        Dim Empty As UTDInfo = UTDInfo.EmptyUTDInfo(pUtdCode)
        Dim L = (From Info As UTDInfo In GetUTDInfoList Where Info.CompareTo(pUtdCode) = 0)

        For Each i As UTDInfo In L
            RetInfo = i
            Return True
        Next
        RetInfo = Empty
        Return False
    End Function

    ''' <summary>
    ''' Serves as a validation rule: it reads the property by name through late binding. An empty
    ''' value passes, and an unknown code sets the message from the NOSUCHITEM and UTD resources.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
        Dim PropertyValue As String = CStr(CallByName(Target, e.PropertyName, vbGet))
        If String.IsNullOrEmpty(PropertyValue) Then Return True
        If ContainsCode(PropertyValue) Then Return True
        e.Description = String.Format(ResStr("NOSUCHITEM"), ResStr(_SUNTB), PropertyValue)
        Return False
    End Function

#End Region


    ''' <summary>
    ''' The list is unlocked and change events are suppressed while items are added, then both are
    ''' restored. Only rows for the cached BE code and the UTD table are read, and items whose DAG
    ''' access check fails are left out.
    ''' </summary>
    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        RaiseListChangedEvents = False
        IsReadOnly = False
        Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
            Dim List = From _UTD In ctx.DataContext.velvatix_RFMSCs _
                           Where _
                                _UTD.VELVATIX_DB = _DTB AndAlso _
                                _UTD.VELVATIX_TB = _SUNTB
            For Each _UTD In List
                Dim _u As UTDInfo = UTDInfo.GetUTDInfo(_UTD)
                ' check DAG
                If velvatix.Security.DAG.CanAccess(_u.DAG) Then Me.Add(_u)
            Next
        End Using

        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub

    <Serializable()> Private Class FilterCriteria
    End Class

End Class
End Namespace
