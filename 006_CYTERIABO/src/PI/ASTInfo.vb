' Loads item rows for the current BE code into a shared, read-only list, then answers lookups,
' validation checks, component expansions and an XML export from that list.
' ASTInfoList.GetASTInfoList runs a stored procedure once and keeps the result in a shared field.
' It reloads only when InvalidateCache has cleared that field or when the current BE code changes,
' and every other shared method in ASTInfoList reads through it. Each ASTInfo holds one row: an
' item code and a page number that together identify it, nine item/location/quantity slots and a
' subtotal text. Expansion turns the non-empty slots of every page of an item into ASTComponent
' entries, either one level deep or recursively with quantities scaled at each level.
Imports System.ComponentModel
Imports Csla
Imports Csla.Data
Imports System.Data.SqlClient
Imports velvatix.Helper
Imports velvatix.Helper.SatResourceProxy
Imports System.Text.RegularExpressions
Imports CYTERIA.BO.PB

Namespace PI
''' <summary>
''' One immutable row of the list. The only way to create it is GetASTInfo from an open reader, and
''' there are no setters, so values change only when the whole list is fetched again.
''' </summary>
<Serializable()> _
Public Class ASTInfo
    Inherits Csla.ReadOnlyBase(Of ASTInfo)
    Implements velvatix.Helper.IInfo, IComparable

    Private _DTB As String = String.Empty

    ''' <summary>
    ''' Trimmed on load. Several rows (pages) can share one item code, so this value alone does not
    ''' identify a row.
    ''' </summary>
    Private _itemCode As String = String.Empty
    <DataObjectField(True, False)> _
    Public ReadOnly Property ItemCode() As String
        Get
            Return _itemCode
        End Get
    End Property
    ''' <summary>
    ''' Returns the item code without the page, so IInfo callers cannot tell the pages of one item
    ''' apart through Code.
    ''' </summary>
    Public ReadOnly Property Code() As String Implements velvatix.Helper.IInfo.Code
        Get
            Return _itemCode
        End Get
    End Property

    ''' <summary>
    ''' Narrowed from a 16-bit column on load; it tells apart rows that share an item code.
    ''' </summary>
    Private _page As Byte = 0
    <DataObjectField(True, False)> _
    Public ReadOnly Property Page() As Byte
        Get
            Return _page
        End Get
    End Property
    ''' <summary>
    ''' The Byte page is converted implicitly to text, so page 3 yields "3".
    ''' </summary>
    Public ReadOnly Property LookUp() As String Implements velvatix.Helper.IInfo.LookUp
        Get
            Return _page
        End Get
    End Property
    ''' <summary>
    ''' Built from the first slot only. ItemCodeL1 "P100" with LocationL1 "B2" gives "P100-B2", and
    ''' an empty first slot gives just "-".
    ''' </summary>
    Public ReadOnly Property Description() As String Implements velvatix.Helper.IInfo.Description
        Get
            Return String.Format("{0}-{1}", _itemCodeL1, _locationL1)
        End Get
    End Property

    ''' <summary>
    ''' The nine slots L1 to L9 each hold an item code, a location and a quantity. The expansion
    ''' methods in ASTInfoList treat a slot with an empty item code as unused, whatever its
    ''' quantity.
    ''' </summary>
    Private _itemCodeL1 As String = String.Empty
    Public ReadOnly Property ItemCodeL1() As String
        Get
            Return _itemCodeL1
        End Get
    End Property

    Private _locationL1 As String = String.Empty
    Public ReadOnly Property LocationL1() As String
        Get
            Return _locationL1
        End Get
    End Property

    Private _quantityL1 As Decimal = 0.0
    Public ReadOnly Property QuantityL1() As Decimal
        Get
            Return _quantityL1
        End Get
    End Property

    Private _itemCodeL2 As String = String.Empty
    Public ReadOnly Property ItemCodeL2() As String
        Get
            Return _itemCodeL2
        End Get
    End Property

    Private _locationL2 As String = String.Empty
    Public ReadOnly Property LocationL2() As String
        Get
            Return _locationL2
        End Get
    End Property

    Private _quantityL2 As Decimal = 0.0
    Public ReadOnly Property QuantityL2() As Decimal
        Get
            Return _quantityL2
        End Get
    End Property

    Private _itemCodeL3 As String = String.Empty
    Public ReadOnly Property ItemCodeL3() As String
        Get
            Return _itemCodeL3
        End Get
    End Property

    Private _locationL3 As String = String.Empty
    Public ReadOnly Property LocationL3() As String
        Get
            Return _locationL3
        End Get
    End Property

    Private _quantityL3 As Decimal = 0.0
    Public ReadOnly Property QuantityL3() As Decimal
        Get
            Return _quantityL3
        End Get
    End Property

    Private _itemCodeL4 As String = String.Empty
    Public ReadOnly Property ItemCodeL4() As String
        Get
            Return _itemCodeL4
        End Get
    End Property

    Private _locationL4 As String = String.Empty
    Public ReadOnly Property LocationL4() As String
        Get
            Return _locationL4
        End Get
    End Property

    Private _quantityL4 As Decimal = 0.0
    Public ReadOnly Property QuantityL4() As Decimal
        Get
            Return _quantityL4
        End Get
    End Property

    Private _itemCodeL5 As String = String.Empty
    Public ReadOnly Property ItemCodeL5() As String
        Get
            Return _itemCodeL5
        End Get
    End Property

    Private _locationL5 As String = String.Empty
    Public ReadOnly Property LocationL5() As String
        Get
            Return _locationL5
        End Get
    End Property

    Private _quantityL5 As Decimal = 0.0
    Public ReadOnly Property QuantityL5() As Decimal
        Get
            Return _quantityL5
        End Get
    End Property

    Private _itemCodeL6 As String = String.Empty
    Public ReadOnly Property ItemCodeL6() As String
        Get
            Return _itemCodeL6
        End Get
    End Property

    Private _locationL6 As String = String.Empty
    Public ReadOnly Property LocationL6() As String
        Get
            Return _locationL6
        End Get
    End Property

    Private _quantityL6 As Decimal = 0.0
    Public ReadOnly Property QuantityL6() As Decimal
        Get
            Return _quantityL6
        End Get
    End Property

    Private _itemCodeL7 As String = String.Empty
    Public ReadOnly Property ItemCodeL7() As String
        Get
            Return _itemCodeL7
        End Get
    End Property

    Private _locationL7 As String = String.Empty
    Public ReadOnly Property LocationL7() As String
        Get
            Return _locationL7
        End Get
    End Property

    Private _quantityL7 As Decimal = 0.0
    Public ReadOnly Property QuantityL7() As Decimal
        Get
            Return _quantityL7
        End Get
    End Property

    Private _itemCodeL8 As String = String.Empty
    Public ReadOnly Property ItemCodeL8() As String
        Get
            Return _itemCodeL8
        End Get
    End Property

    Private _locationL8 As String = String.Empty
    Public ReadOnly Property LocationL8() As String
        Get
            Return _locationL8
        End Get
    End Property

    Private _quantityL8 As Decimal = 0.0
    Public ReadOnly Property QuantityL8() As Decimal
        Get
            Return _quantityL8
        End Get
    End Property

    Private _itemCodeL9 As String = String.Empty
    Public ReadOnly Property ItemCodeL9() As String
        Get
            Return _itemCodeL9
        End Get
    End Property

    Private _locationL9 As String = String.Empty
    Public ReadOnly Property LocationL9() As String
        Get
            Return _locationL9
        End Get
    End Property

    Private _quantityL9 As Decimal = 0.0
    Public ReadOnly Property QuantityL9() As Decimal
        Get
            Return _quantityL9
        End Get
    End Property

    ''' <summary>
    ''' Read and trimmed like the other text columns; nothing in this code parses it.
    ''' </summary>
    Private _subTotals As String = String.Empty
    Public ReadOnly Property SubTotals() As String
        Get
            Return _subTotals
        End Get
    End Property

    ''' <summary>
    ''' Identity in the form "code:page", so item "A10" on page 2 gives "A10:2". CompareTo expects
    ''' to parse this same form.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return String.Format("{0}:{1}", _itemCode, _page)
    End Function

    ''' <summary>
    ''' ID must be "code:page". The first regex match is the text before the first colon and the
    ''' next match is the text after it, so "A10:11" gives s1 "A10" and s2 "11". Codes are compared
    ''' as text first, and pages are compared as numbers only when the codes are equal. For page 2
    ''' against "A10:11", 2 &lt; 11 returns -1 even though "2" &gt; "11" as text. An ID without a
    ''' colon leaves s2 empty, which CDbl cannot convert.
    ''' </summary>
    Public Function CompareTo(ByVal ID As Object) As Integer Implements System.IComparable.CompareTo
        Dim s1 As String = Regex.Match(ID.ToString, "(?<=[\:])[^\:]*|^[^\:]*").ToString()
        Dim s2 As String = Regex.Match(ID.ToString, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch().ToString()
        If _itemCode < s1 Then
            Return -1
        ElseIf _itemCode > s1 Then
            Return 1
        ElseIf _page < CDbl(s2) Then
            Return -1
        ElseIf _page > CDbl(s2) Then
            Return 1
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Clears the shared list cache, so calling it on any one row forces a reload for every caller.
    ''' </summary>
    Public Sub InvalidateCache() Implements velvatix.Helper.IInfo.InvalidateCache
        ASTInfoList.InvalidateCache()
    End Sub

    ''' <summary>
    ''' The caller must already have positioned the reader on a row with Read; ExecuteFetch calls
    ''' this once per row.
    ''' </summary>
    Friend Shared Function GetASTInfo(ByVal dr As Csla.Data.SafeDataReader) As ASTInfo
        Return New ASTInfo(dr)
    End Function

    Private Sub New(ByVal dr As SafeDataReader)
        Fetch(dr)
    End Sub

    Private Sub Fetch(ByVal dr As SafeDataReader)
        FetchObject(dr)
    End Sub

    ''' <summary>
    ''' Columns are read by name, so the stored procedure must return every column used here.
    ''' SafeDataReader turns database nulls into empty strings and zeros. Trimming here lets the
    ''' trimmed comparisons in ASTInfoList match. A PAGE outside 0..255 makes CByte raise an
    ''' OverflowException, which aborts the whole list fetch.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As SafeDataReader)
        _itemCode = dr.GetString("ITEM_CODE").Trim
        _page = CByte(dr.GetInt16("PAGE"))
        _itemCodeL1 = dr.GetString("ITEM_CODE_L1").Trim
        _locationL1 = dr.GetString("LOCATION_L1").Trim
        _quantityL1 = dr.GetDecimal("QUANTITY_L1")
        _itemCodeL2 = dr.GetString("ITEM_CODE_L2").Trim
        _locationL2 = dr.GetString("LOCATION_L2").Trim
        _quantityL2 = dr.GetDecimal("QUANTITY_L2")
        _itemCodeL3 = dr.GetString("ITEM_CODE_L3").Trim
        _locationL3 = dr.GetString("LOCATION_L3").Trim
        _quantityL3 = dr.GetDecimal("QUANTITY_L3")
        _itemCodeL4 = dr.GetString("ITEM_CODE_L4").Trim
        _locationL4 = dr.GetString("LOCATION_L4").Trim
        _quantityL4 = dr.GetDecimal("QUANTITY_L4")
        _itemCodeL5 = dr.GetString("ITEM_CODE_L5").Trim
        _locationL5 = dr.GetString("LOCATION_L5").Trim
        _quantityL5 = dr.GetDecimal("QUANTITY_L5")
        _itemCodeL6 = dr.GetString("ITEM_CODE_L6").Trim
        _locationL6 = dr.GetString("LOCATION_L6").Trim
        _quantityL6 = dr.GetDecimal("QUANTITY_L6")
        _itemCodeL7 = dr.GetString("ITEM_CODE_L7").Trim
        _locationL7 = dr.GetString("LOCATION_L7").Trim
        _quantityL7 = dr.GetDecimal("QUANTITY_L7")
        _itemCodeL8 = dr.GetString("ITEM_CODE_L8").Trim
        _locationL8 = dr.GetString("LOCATION_L8").Trim
        _quantityL8 = dr.GetDecimal("QUANTITY_L8")
        _itemCodeL9 = dr.GetString("ITEM_CODE_L9").Trim
        _locationL9 = dr.GetString("LOCATION_L9").Trim
        _quantityL9 = dr.GetDecimal("QUANTITY_L9")
        _subTotals = dr.GetString("SUB_TOTALS").Trim
    End Sub
End Class

''' <summary>
''' Read-only list of every row for one BE code. A single instance is cached in a shared field and
''' handed to all callers.
''' </summary>
<Serializable()> _
Public Class ASTInfoList
    Inherits Csla.ReadOnlyListBase(Of ASTInfoList, ASTInfo)
    ''' <summary>
    ''' Resource key for the entity name shown in the NOSUCHITEM validation message.
    ''' </summary>
    Private Const STR_AST As String = "AST"
    Private Shared _DTB As String = String.Empty

    ''' <summary>
    ''' Writes the full AST objects whose item codes fall in the inclusive range Code_From..Code_To
    ''' to FileName as XML, and returns the number of rows written. ObjectAdapter appends each
    ''' loaded object's properties as one table row, so a range with no matching codes still writes
    ''' a file that has no rows.
    ''' </summary>
    Public Shared Function TransferOut(ByVal Code_From As String, _
                                       ByVal Code_To As String, _
                                       ByVal FileName As String) As Integer
        Dim _secList As ASTInfoList = ASTInfoList.GetASTInfoList
        ' The table is named after the full name of the AST type, and WriteXml uses that name as
        ' the element name for each row.
        Dim _table As New DataTable(GetType(AST).ToString)
        Dim _adapter As New ObjectAdapter
        For Each _info As ASTInfo In _secList
            ' The inclusive range is tested with text comparison on the item code. _info.ToString
            ' is used as the key to load the full object.
            If _info.ItemCode >= Code_From And _info.ItemCode <= Code_To Then
                _adapter.Fill(_table, AST.GetBO(_info.ToString))
            End If
        Next
        ' Drops the CSLA state properties that ObjectAdapter copied along with the data. Remove
        ' throws when a column is absent, and the empty Catch then ends the removals there, so any
        ' state columns after the absent one stay in the output.
        Try
            _table.Columns.Remove("IsNew")
            _table.Columns.Remove("IsValid")
            _table.Columns.Remove("IsSavable")
            _table.Columns.Remove("IsDeleted")
            _table.Columns.Remove("IsDirty")
            _table.Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception
        End Try
        ' Attribute mapping writes each row as a single element with one attribute per column,
        ' instead of one child element per column.
        For Each Column As DataColumn In _table.Columns
            Column.ColumnMapping = MappingType.Attribute
        Next
        _table.WriteXml(FileName)
        Return _table.Rows.Count
    End Function

    ''' <summary>
    ''' Runs when the data portal creates the list, so _DTB holds the BE code the fetch is about to
    ''' query.
    ''' </summary>
    Private Sub New()
        _DTB = Context.velvatixContext.CurrentBECode
    End Sub

    ''' <summary>
    ''' The one cached list shared by all callers. Nothing means the next GetASTInfoList call
    ''' reloads from the database.
    ''' </summary>
    Private Shared _list As ASTInfoList

#Region "Factory Methods"
    ''' <summary>
    ''' Liste des AST
    ''' </summary>
    ''' <remarks>le retour de cette fonction ne peut etre modifie</remarks>
    Public Shared Function GetASTInfoList() As ASTInfoList
        ' Reloads when nothing is cached or the current BE code differs from the loaded one. Only
        ' one list is kept, so switching from entity A to B and back to A reloads twice.
        If _list Is Nothing Or _DTB <> Context.velvatixContext.CurrentBECode Then
            _DTB = Context.velvatixContext.CurrentBECode
            _list = DataPortal.Fetch(Of ASTInfoList)(New FilterCriteria)
        End If
        Return _list
    End Function
    ''' <summary>
    ''' retourne la liste de tous les AST qu'on peut modifier.
    ''' le BO ne sera pas modity d'ou ne peut etre persiste
    ''' </summary>
    Public Shared Function GetFilteredASTInfoList() As FilteredBindingList(Of ASTInfo)
        ' Builds a new filter view over the cached list on each call. Filters that callers apply
        ' therefore never alter the cache or other callers' views.
        Dim _list As New FilteredBindingList(Of ASTInfo)(CType(ASTInfoList.GetASTInfoList, IList(Of ASTInfo)))
        Return _list
    End Function


    ''' <summary>
    ''' Returns, in list order, every page row whose trimmed item code equals the trimmed MasterIR.
    ''' A Nothing or empty MasterIR returns an empty list without touching the cache.
    ''' </summary>
    Public Shared Function GetASTInfoListByMasterIR(ByVal MasterIR As String) As List(Of ASTInfo)

        Dim retList As New List(Of ASTInfo)
        If String.IsNullOrEmpty(MasterIR) Then
            Return retList
        End If

        For Each AST As ASTInfo In ASTInfoList.GetASTInfoList
            If AST.ItemCode.Trim = MasterIR.Trim Then
                retList.Add(AST)
            End If
        Next
        Return retList
    End Function

    ''' <summary>
    ''' One-level expansion. Each non-empty slot of each page becomes one ASTComponent with its
    ''' stored quantity and MasterIR as parent. Two pages with 3 and 2 filled slots give 5
    ''' components, page 1's first, each page in slot order L1 to L9.
    ''' </summary>
    Public Shared Function GetASTChildOfMasterIR(ByVal MasterIR As String) As List(Of ASTComponent)
        Dim retList As New List(Of ASTComponent)
        If String.IsNullOrEmpty(MasterIR) Then
            Return retList
        End If
        For Each AST As ASTInfo In ASTInfoList.GetASTInfoListByMasterIR(MasterIR)
            If Not String.IsNullOrEmpty(AST.ItemCodeL1) Then
                Dim comp As New ASTComponent(AST.ItemCodeL1, AST.QuantityL1, MasterIR, AST.LocationL1)
                retList.Add(comp)
            End If
            If Not String.IsNullOrEmpty(AST.ItemCodeL2) Then
                Dim comp As New ASTComponent(AST.ItemCodeL2, AST.QuantityL2, MasterIR, AST.LocationL2)
                retList.Add(comp)
            End If
            If Not String.IsNullOrEmpty(AST.ItemCodeL3) Then
                Dim comp As New ASTComponent(AST.ItemCodeL3, AST.QuantityL3, MasterIR, AST.LocationL3)
                retList.Add(comp)
            End If
            If Not String.IsNullOrEmpty(AST.ItemCodeL4) Then
                Dim comp As New ASTComponent(AST.ItemCodeL4, AST.QuantityL4, MasterIR, AST.LocationL4)
                retList.Add(comp)
            End If
            If Not String.IsNullOrEmpty(AST.ItemCodeL5) Then
                Dim comp As New ASTComponent(AST.ItemCodeL5, AST.QuantityL5, MasterIR, AST.LocationL5)
                retList.Add(comp)
            End If
            If Not String.IsNullOrEmpty(AST.ItemCodeL6) Then
                Dim comp As New ASTComponent(AST.ItemCodeL6, AST.QuantityL6, MasterIR, AST.LocationL6)
                retList.Add(comp)
            End If
            If Not String.IsNullOrEmpty(AST.ItemCodeL7) Then
                Dim comp As New ASTComponent(AST.ItemCodeL7, AST.QuantityL7, MasterIR, AST.LocationL7)
                retList.Add(comp)
            End If
            If Not String.IsNullOrEmpty(AST.ItemCodeL8) Then
                Dim comp As New ASTComponent(AST.ItemCodeL8, AST.QuantityL8, MasterIR, AST.LocationL8)
                retList.Add(comp)
            End If
            If Not String.IsNullOrEmpty(AST.ItemCodeL9) Then
                Dim comp As New ASTComponent(AST.ItemCodeL9, AST.QuantityL9, MasterIR, AST.LocationL9)
                retList.Add(comp)
            End If

        Next

        Return retList
    End Function


    ''' <summary>
    ''' Starts the recursive expansion with a multiplier of 1, so top-level quantities stay as
    ''' stored.
    ''' </summary>
    Public Shared Function GetASTComponentListByMasterIR(ByVal MasterIRCode As String) As ComponentModel.BindingList(Of ASTComponent)
        Dim retList As New ComponentModel.BindingList(Of ASTComponent)

        FillChildsComponentof(MasterIRCode, retList, 1)

        Return retList

    End Function
    ''' <summary>
    ''' Depth-first recursive expansion. Each component is added, and if it has children, its own
    ''' components are inserted right after it, before the next slot of the current page. Every slot
    ''' quantity is multiplied by masterQty, so with masterQty 4 a slot stored as 2.5 is built with
    ''' 10. The component's Quantity is then passed down as the multiplier for the next level.
    ''' </summary>
    Private Shared Sub FillChildsComponentof(ByVal masterIR As String, ByRef theList As ComponentModel.BindingList(Of ASTComponent), _
                                             Optional ByVal masterQty As Decimal = 1)
        ' A Nothing or empty code, or a missing target list, silently ends this branch of the
        ' expansion without adding anything.
        If String.IsNullOrEmpty(masterIR) Then
            Return
        End If
        If theList Is Nothing Then
            Return
        End If
        ' Covers every page row of masterIR in list order, with slots in order L1 to L9, skipping
        ' slots whose item code is empty.
        For Each AST As ASTInfo In ASTInfoList.GetASTInfoListByMasterIR(masterIR)
            If Not String.IsNullOrEmpty(AST.ItemCodeL1) Then
                Dim comp As New ASTComponent(AST.ItemCodeL1, AST.QuantityL1 * masterQty, masterIR, AST.LocationL1)
                theList.Add(comp)
                ' ASTComponent decides whether a component has children; recursion happens only
                ' when it does.
                If comp.hasChild Then
                    FillChildsComponentof(comp.ComponentIRCode, theList, comp.Quantity)
                End If
            End If

            If Not String.IsNullOrEmpty(AST.ItemCodeL2) Then
                Dim comp As New ASTComponent(AST.ItemCodeL2, AST.QuantityL2 * masterQty, masterIR, AST.LocationL2)
                theList.Add(comp)
                If comp.hasChild Then
                    FillChildsComponentof(comp.ComponentIRCode, theList, comp.Quantity)
                End If
            End If
            If Not String.IsNullOrEmpty(AST.ItemCodeL3) Then
                Dim comp As New ASTComponent(AST.ItemCodeL3, AST.QuantityL3 * masterQty, masterIR, AST.LocationL3)
                theList.Add(comp)
                If comp.hasChild Then
                    FillChildsComponentof(comp.ComponentIRCode, theList, comp.Quantity)
                End If
            End If
            If Not String.IsNullOrEmpty(AST.ItemCodeL4) Then
                Dim comp As New ASTComponent(AST.ItemCodeL4, AST.QuantityL4 * masterQty, masterIR, AST.LocationL4)
                theList.Add(comp)
                If comp.hasChild Then
                    FillChildsComponentof(comp.ComponentIRCode, theList, comp.Quantity)
                End If
            End If
            If Not String.IsNullOrEmpty(AST.ItemCodeL5) Then
                Dim comp As New ASTComponent(AST.ItemCodeL5, AST.QuantityL5 * masterQty, masterIR, AST.LocationL5)
                theList.Add(comp)
                If comp.hasChild Then
                    FillChildsComponentof(comp.ComponentIRCode, theList, comp.Quantity)
                End If
            End If
            If Not String.IsNullOrEmpty(AST.ItemCodeL6) Then
                Dim comp As New ASTComponent(AST.ItemCodeL6, AST.QuantityL6 * masterQty, masterIR, AST.LocationL6)
                theList.Add(comp)
                If comp.hasChild Then
                    FillChildsComponentof(comp.ComponentIRCode, theList, comp.Quantity)
                End If
            End If
            If Not String.IsNullOrEmpty(AST.ItemCodeL7) Then
                Dim comp As New ASTComponent(AST.ItemCodeL7, AST.QuantityL7 * masterQty, masterIR, AST.LocationL7)
                theList.Add(comp)
                If comp.hasChild Then
                    FillChildsComponentof(comp.ComponentIRCode, theList, comp.Quantity)
                End If
            End If
            If Not String.IsNullOrEmpty(AST.ItemCodeL8) Then
                Dim comp As New ASTComponent(AST.ItemCodeL8, AST.QuantityL8 * masterQty, masterIR, AST.LocationL8)
                theList.Add(comp)
                If comp.hasChild Then
                    FillChildsComponentof(comp.ComponentIRCode, theList, comp.Quantity)
                End If
            End If
            If Not String.IsNullOrEmpty(AST.ItemCodeL9) Then
                Dim comp As New ASTComponent(AST.ItemCodeL9, AST.QuantityL9 * masterQty, masterIR, AST.LocationL9)
                theList.Add(comp)
                If comp.hasChild Then
                    FillChildsComponentof(comp.ComponentIRCode, theList, comp.Quantity)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Force la list a etre charge depuis le DB lors du prochain appel a la methode GetASTInfoList
    ''' </summary>
    Public Shared Sub InvalidateCache()
        ' Clearing rather than reloading defers the database read to the next GetASTInfoList call.
        _list = Nothing
    End Sub

    ''' <summary>
    ''' Retourne un Info donne s'il est contenue dans la list.
    ''' </summary>
    ''' <param name="ASTCode">cle a chercher</param>
    Public Shared Function GetASTInfo(ByVal ASTCode As String) As ASTInfo
        ' Returns the first row of the code in list order, or Nothing if the code is absent; the
        ' page is not considered.
        Dim _ASTinfo As ASTInfo = Nothing
        ContainsCode(ASTCode, _ASTinfo)
        Return _ASTinfo
    End Function

    ''' <summary>
    ''' Retourne la description d'un AST donne
    ''' </summary>
    ''' <param name="ASTCode">Code a chercher</param>
    Public Shared Function GetDescription(ByVal ASTCode As String) As String
        ' An unknown code gives an empty string, so callers can display the result without a null
        ' check.
        Dim _info As ASTInfo = GetASTInfo(ASTCode)
        If _info Is Nothing Then
            Return String.Empty
        End If
        Return _info.Description
    End Function
    ''' <summary>
    ''' Retourne vrai si le Code existe dans la List
    ''' </summary>
    ''' <param name="Code">Code a tester</param>
    Public Shared Function ContainsCode(ByVal Code As String, Optional ByRef RetInfo As ASTInfo = Nothing) As Boolean
        ' Code must not be Nothing because it is trimmed. After the filter narrows the view, the
        ' loop re-checks exact trimmed equality, so the result does not depend on how loosely the
        ' filter matches. RetInfo is set only on a match and is otherwise left as the caller
        ' passed it.
        Dim _filtered As FilteredBindingList(Of ASTInfo) = GetFilteredASTInfoList()
        _filtered.ApplyFilter("ItemCode", Code.Trim)
        For Each info As ASTInfo In _filtered
            If info.ItemCode.Trim = Code.Trim Then
                RetInfo = info
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same search as the one-code overload, but the page must also match, so ("A10", 2) finds only
    ''' the A10 row on page 2.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal ItemCode As String, ByVal page As Byte, Optional ByRef RetInfo As ASTInfo = Nothing) As Boolean
        Dim _filtered As FilteredBindingList(Of ASTInfo) = GetFilteredASTInfoList()
        _filtered.ApplyFilter("ItemCode", ItemCode.Trim)
        For Each info As ASTInfo In _filtered
            If info.ItemCode.Trim = ItemCode.Trim AndAlso info.Page = page Then
                RetInfo = info
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Retourne Vrai si le Rule.Property existe dans la List
    ''' </summary>
    ''' <param name="e">Rule arg verifiee</param>
    Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Validation.RuleArgs) As Boolean
        ' CSLA rule method. It reads the checked property from Target by name through late
        ' binding, and the value must convert to String.
        Dim Code As String = CType(CallByName(Target, e.PropertyName, CallType.Get), String)

        If Not ContainsCode(Code) Then
            ' Fills the rule's message from resource strings with the entity name and the missing
            ' code; returning False makes CSLA treat the rule as broken.
            e.Description = String.Format(ResStr("NOSUCHITEM"), ResStr(STR_AST), Code)
            Return False
        End If

        Return True
    End Function


#End Region

#Region "Data Access"

    ''' <summary>
    ''' Carries no data; its type only selects the matching DataPortal_Fetch overload.
    ''' </summary>
    <Serializable()> _
    Private Class FilterCriteria

    End Class

    ''' <summary>
    ''' The list is unlocked and change notifications are muted while rows are added, then it is
    ''' locked again so callers receive a read-only list. The Using block closes the connection even
    ''' when the fetch throws.
    ''' </summary>
    Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        RaiseListChangedEvents = False
        IsReadOnly = False
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub

    Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            ' Returns every row for the BE code passed in @SUN_DB, one row per item page.
            cm.CommandText = "velvatix_ASs_Select"
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)


            Using dr As New SafeDataReader(cm.ExecuteReader)
                Do While dr.Read
                    ' Rows are kept in the order the procedure returns them, which is the order
                    ' every lookup and expansion later sees.
                    Dim instance As ASTInfo = ASTInfo.GetASTInfo(dr)
                    Me.Add(instance)
                Loop
            End Using
        End Using

    End Sub

#End Region

End Class

End Namespace
