Imports CYTERIA.BO.SimpleInfoLists.ReportLayoutsType
Imports velvatix.Helper
Imports System.Xml.Linq
''' <summary>
''' Builds the shared pick lists of SimpleInfo items, each holding a code, a lookup group and a
''' description. Most lists are built on first use and cached in shared fields. GetPeriods,
''' Enum2InfoList and BuildFromXML instead return a new list on each call.
''' </summary>
Public Class SimpleInfoLists
    ''' <summary>
    ''' MONTH_MIN and MONTH_MAX bound the offsets that GetPeriods adds to the current SmartPeriod.
    ''' Changing either one changes how many items it returns and where the current period sits in
    ''' the list.
    ''' </summary>
    Const MONTH_MIN As Integer = -12
    Const MONTH_MAX As Integer = 12
    ''' <summary>
    ''' Cache for GetModules. It is filled on the first call and is never reset, so later calls
    ''' return the same list object.
    ''' </summary>
    Private Shared _modules As List(Of SimpleInfo)
    ''' <summary>
    ''' Cache for AM. Unlike the other caches, it is rebuilt when it is empty as well as when it is
    ''' Nothing.
    ''' </summary>
    Private Shared _AM As List(Of SimpleInfo)
    Private Shared _PaymentTerms As List(Of SimpleInfo)
    Private Shared _refStatus As List(Of SimpleInfo)
    ''' <summary>
    ''' Setting this to Nothing here gives the same start state as the unset fields above.
    ''' GetPdxTypes fills it on its first call.
    ''' </summary>
    Private Shared _pdxTypes As List(Of SimpleInfo) = Nothing
    ''' <summary>
    ''' Cache for GetAccountTypes. Like _AM, it is rebuilt when it is Nothing or empty.
    ''' </summary>
    Private Shared _AT As List(Of SimpleInfo) = Nothing
    '--------------------------------------------------------------------------------------------------
    Public Shared Function Enum2InfoList(Of T)() As List(Of SimpleInfo)
        ' Builds a new list on every call, with one item per enum name. The code holds the numeric
        ' value and the description holds the raw enum name, which is not passed through Localize.
        Dim ObjType As Type = GetType(T)
        ' Only a direct subclass of System.Enum passes. Any other T is rejected before GetValues
        ' is called.
        If Not ObjType.BaseType Is GetType(System.Enum) Then
            Throw New ArgumentException("T must be of type System.Enum")
        End If

        ' GetValues and GetNames are both ordered by value, so index i pairs each value with its
        ' own name. Aliases give one item per name.
        Dim arry As Array = [Enum].GetValues(ObjType)
        Dim names() As String = [Enum].GetNames(ObjType)
        ' The result is not cached, so each caller gets its own list and can change it without
        ' affecting other callers.
        Dim result As New List(Of SimpleInfo)
        Dim item As SimpleInfo

        For i As Integer = 0 To arry.Length - 1
            item = New SimpleInfo()
            ' Codes are zero-padded to at least two digits: 3 becomes "03", 123 stays "123" and -1
            ' becomes "-01". CInt throws OverflowException for values outside the Int32 range.
            item._Code = String.Format("{0:00}", CInt(arry(i)))
            item._Description = CStr(names(i))
            result.Add(item)
        Next

        Return result
    End Function
    '--------------------------------------------------------------------------------------------------
    Public Shared Function BuildFromXML(ByVal xele As XElement) As List(Of SimpleInfo)
        ' The list is created before the null check and the Try block. That way every exit path,
        ' including a caught error, returns a usable list instead of Nothing.
        Dim lst As New List(Of SimpleInfo)
        ' Passing Nothing gives an empty list rather than an exception.
        If xele Is Nothing Then Return lst

        Dim child As IEnumerable(Of SimpleInfo)
        Try
            ' Descendants returns every nested element at any depth, not just direct children, and
            ' leaves out xele itself. Attribute names are case-sensitive, so the attributes must
            ' be spelled exactly Code, Lookup and Description. For example, <R><A Code="X"><B
            ' Code="Y"/></A></R> yields two items, X then Y, in document order. A missing
            ' attribute gives Nothing from the axis property, and that value is passed to DNz
            ' along with String.Empty.
            child = From node In xele.Descendants() _
                          Select New SimpleInfo With { _
                          ._Code = DNz(node.@Code, String.Empty), _
                          ._LookUp = DNz(node.@Lookup, String.Empty), _
                          ._Description = DNz(node.@Description, String.Empty)}

            ' The query is deferred, so errors surface here at ToList, inside the Try. On any
            ' error the empty list created above is returned.
            lst = child.ToList
        Catch ex As Exception

        End Try

        ' lst is replaced only after ToList has finished. The result is therefore either the full
        ' list or the empty one, never a partly filled list.
        Return lst
    End Function
    '--------------------------------------------------------------------------------------------------
    Public Class ReportLayoutsType
        ''' <summary>
        ''' These constants serve both as the item codes in GetTypeList and as the values callers
        ''' pass to GetRDInfo. Renaming a value changes which report GetRDInfo finds.
        ''' </summary>
        Public Const STR_EB As String = "eBanking"
        Public Const STR_JL As String = "JL"
        Public Const STR_JLRE As String = "JLRE"
        Public Const STR_AL As String = "AL"
        Public Const STR_ALVAS As String = "ALVAS"
        Public Const STR_LQ As String = "LQ"
        Public Const STR_ML As String = "ML"
        Public Const STR_IL As String = "IL"
        Public Const STR_NQ As String = "NQ"
        Public Const STR_ASL As String = "ASL"
        Public Const STR_SI As String = "SI"
        Public Const STR_PI As String = "PI"
        Public Const STR_PO As String = "PO"
        Public Const STR_GRN As String = "GRN"
        Public Const STR_CONTRACT As String = "CTR"
        Public Const STR_CONTR_LIST As String = "CTRLST"
        Public Const STR_PRLST As String = "PRLST"
        Public Const STR_CLSTM As String = "CLSTM"
        Public Const STR_BIV As String = "BIV"
        Public Const STR_WBS As String = "WBS"
        Public Const STR_SRL As String = "SRL"
        Public Const STR_ICPC As String = "ICPC"


        ''' <summary>
        ''' Built once and then shared by all callers of GetTypeList and GetRDInfo. Localize
        ''' rewrites its items' descriptions each time GetTypeList runs.
        ''' </summary>
        Private Shared _reportLayouts As List(Of SimpleInfo)
        Public Shared Function GetTypeList() As List(Of SimpleInfo)
            ' The list is built once and kept in the shared field, and later calls reuse the same
            ' list.
            If _reportLayouts Is Nothing Then
                _reportLayouts = New List(Of SimpleInfo)
                ' _LookUp holds the module group that the sort below orders by. Items with the
                ' same group appear together, and within a group they are ordered by code.
                _reportLayouts.Add(New SimpleInfo With {._Code = STR_EB, ._LookUp = "Ledger", ._Description = "eBanking layout (cvs)"})
                _reportLayouts.Add(New SimpleInfo With {._Code = STR_JL, ._LookUp = "Ledger", ._Description = "Journal Listing"})
                _reportLayouts.Add(New SimpleInfo With {._Code = STR_AL, ._LookUp = "Ledger", ._Description = "Account Listing"})
                _reportLayouts.Add(New SimpleInfo With {._Code = STR_ALVAS, ._LookUp = "Ledger", ._Description = "Account Listing - Short"})
                _reportLayouts.Add(New SimpleInfo With {._Code = STR_LQ, ._LookUp = "Ledger", ._Description = "Ledger Inquiry Report"})
                _reportLayouts.Add(New SimpleInfo With {._Code = STR_ML, ._LookUp = "Inventory", ._Description = "Movement Listing"})
                _reportLayouts.Add(New SimpleInfo With {._Code = STR_IL, ._LookUp = "Inventory", ._Description = "Item Listing"})
                _reportLayouts.Add(New SimpleInfo With {._Code = STR_NQ, ._LookUp = "Inventory", ._Description = "Inventory Inquiry Report"})
                _reportLayouts.Add(New SimpleInfo With {._Code = STR_ICPC, ._LookUp = "Inventory", ._Description = "Inventory Physical Count"})
                _reportLayouts.Add(New SimpleInfo With {._Code = STR_ASL, ._LookUp = "FixedAsset", ._Description = "Asset Listing"})

                _reportLayouts.Add(New SimpleInfo With {._Code = STR_SI, ._LookUp = "Sales", ._Description = "Sales Invoice"})
                _reportLayouts.Add(New SimpleInfo With {._Code = STR_PI, ._LookUp = "Purchase", ._Description = "Purchase Invoice"})
                _reportLayouts.Add(New SimpleInfo With {._Code = STR_PO, ._LookUp = "Purchase", ._Description = "Purchase Order"})
                _reportLayouts.Add(New SimpleInfo With {._Code = STR_GRN, ._LookUp = "Purchase", ._Description = "Good Receipt Note"})


                _reportLayouts.Add(New SimpleInfo With {._Code = STR_CONTRACT, ._LookUp = "Contract", ._Description = "Contract Template"})
                _reportLayouts.Add(New SimpleInfo With {._Code = STR_CONTR_LIST, ._LookUp = "Contract", ._Description = "Contract List"})

                _reportLayouts.Add(New SimpleInfo With {._Code = STR_PRLST, ._LookUp = "RealEstate", ._Description = "Property Listing"})
                _reportLayouts.Add(New SimpleInfo With {._Code = STR_CLSTM, ._LookUp = "RealEstate", ._Description = "Client Statement"})
                _reportLayouts.Add(New SimpleInfo With {._Code = STR_JLRE, ._LookUp = "RealEstate", ._Description = "Journal Listing (RE)"})

                _reportLayouts.Add(New SimpleInfo With {._Code = STR_BIV, ._LookUp = "CostManagement", ._Description = "Budget Item/Forecast Trans"})
                _reportLayouts.Add(New SimpleInfo With {._Code = STR_WBS, ._LookUp = "CostManagement", ._Description = "Work Breakdown Structure"})

                ' The School group holds a single layout, so it forms a group of one after
                ' sorting.
                _reportLayouts.Add(New SimpleInfo With {._Code = STR_SRL, ._LookUp = "School", ._Description = "Công nợ hs"})

                ' The result is ordered by module name and then by code, so the order of the Add
                ' calls above does not reach callers.
                _reportLayouts = _reportLayouts.OrderBy(Function(l) l.LookUp).ThenBy(Function(l) l.Code).ToList
            End If
            ' This runs on every call and writes the translated text back into the shared items,
            ' so every caller sees the same descriptions.
            Localize(_reportLayouts)
            Return _reportLayouts
        End Function
        '--------------------------------------------------------------------------------------------------
        Public Shared Function GetRDInfo(ByVal pCode As String) As SimpleInfo
            ' GetTypeList is called on each lookup, so every GetRDInfo call also runs Localize
            ' over the whole cached list.
            For Each rdinfo As SimpleInfo In GetTypeList()
                ' Matching is decided by SimpleInfo.CompareTo against the given code string.
                If rdinfo.CompareTo(pCode) = 0 Then Return rdinfo
            Next
            ' An unknown code gets a new item with only its code set. That item is not added to
            ' the cache, so each miss returns a different object.
            Dim info As New SimpleInfo With {._Code = pCode}
            Return info
        End Function
    End Class
    '--------------------------------------------------------------------------------------------------

    Public Shared Function GetModules() As List(Of SimpleInfo)
        ' Unlike AM and GetAccountTypes, this list is neither localized nor sorted. Callers see
        ' the items in the order they are added below.
        If _modules Is Nothing Then
            _modules = New List(Of SimpleInfo)


            _modules.Add(New SimpleInfo With {._Code = "LA", ._LookUp = "Ledger", ._Description = "Ledger Transactions"})
            _modules.Add(New SimpleInfo With {._Code = "_ME", ._LookUp = "Inventory", ._Description = "Inventory Movements"})


            _modules.Add(New SimpleInfo With {._Code = "GRN", ._LookUp = "Purchase", ._Description = "Good Receipt Note"})
            _modules.Add(New SimpleInfo With {._Code = "POD", ._LookUp = "Purchase", ._Description = "Purchase Order Processing"})
            _modules.Add(New SimpleInfo With {._Code = "AINV", ._LookUp = "Purch.Inv", ._Description = "Approved Purchase Invoice"})

            _modules.Add(New SimpleInfo With {._Code = "SOD", ._LookUp = "Sales", ._Description = "Sales Order"})
            _modules.Add(New SimpleInfo With {._Code = "SID", ._LookUp = "Sales.Inv", ._Description = "Sales Invoice"})
            _modules.Add(New SimpleInfo With {._Code = "RESID", ._LookUp = "RE Sales.Inv", ._Description = "Real Estate Sales Invoice"})

            _modules.Add(New SimpleInfo With {._Code = "ARJ", ._LookUp = "RE", ._Description = "Cash Receipt Journal(RE)"})

            _modules.Add(New SimpleInfo With {._Code = "CJH", ._LookUp = "CYTERIA", ._Description = "Cash Receipt Journal(CYTERIA)"})

        End If
        Return _modules
    End Function
    '--------------------------------------------------------------------------------------------------
    Public Shared Function GetPeriods() As List(Of SimpleInfo)
        ' A new list is built on every call, based on SmartPeriod.CurrentPeriod at that moment.
        ' The result therefore moves along with the current period and is never cached.
        Dim pList As New List(Of SimpleInfo)
        Dim currentPeriod, sp As SmartPeriod
        Dim item As SimpleInfo

        currentPeriod = SmartPeriod.CurrentPeriod
        ' Offsets from -12 to 12 inclusive give 25 periods, with the current one at index 12.
        For i As Integer = MONTH_MIN To MONTH_MAX
            ' The integer offset is applied through SmartPeriod's + operator. With i = MONTH_MIN
            ' the first item is the current period plus -12, and with i = 0 it is the current
            ' period itself.
            sp = currentPeriod + i
            ' LookUp holds the year as text, Code holds the toSunPeriod value and Description
            ' holds the period's display text.
            item = New SimpleInfo With {._LookUp = CStr(sp.Year), _
                                       ._Code = CStr(sp.toSunPeriod), _
                                       ._Description = sp.Text}
            pList.Add(item)
        Next
        Return pList
    End Function
    '--------------------------------------------------------------------------------------------------
    Public Shared Function AM() As List(Of SimpleInfo)
        ' An empty cached list is rebuilt as well as a missing one.
        If _AM Is Nothing OrElse _AM.Count = 0 Then
            ' A rebuild creates new SimpleInfo objects. Localize then records their English
            ' descriptions again as new originals in its table.
            _AM = New List(Of SimpleInfo)
            ' The empty code clears the marker, and every other code is a single character.
            _AM.Add(New SimpleInfo With {._Code = "", ._LookUp = "", ._Description = "Clear Allocation Marker"})
            _AM.Add(New SimpleInfo With {._Code = "Y", ._LookUp = "", ._Description = "Select for allocation"})
            _AM.Add(New SimpleInfo With {._Code = "C", ._LookUp = "", ._Description = "Correction Marker"})
            _AM.Add(New SimpleInfo With {._Code = "W", ._LookUp = "", ._Description = "WithHold"})
            _AM.Add(New SimpleInfo With {._Code = "F", ._LookUp = "", ._Description = "Mark for Force Payment"})
            _AM.Add(New SimpleInfo With {._Code = "0", ._LookUp = "", ._Description = "Marker 0"})
            _AM.Add(New SimpleInfo With {._Code = "1", ._LookUp = "", ._Description = "Marker 1"})
            _AM.Add(New SimpleInfo With {._Code = "2", ._LookUp = "", ._Description = "Marker 2"})
            _AM.Add(New SimpleInfo With {._Code = "3", ._LookUp = "", ._Description = "Marker 3"})
            _AM.Add(New SimpleInfo With {._Code = "4", ._LookUp = "", ._Description = "Marker 4"})
            _AM.Add(New SimpleInfo With {._Code = "5", ._LookUp = "", ._Description = "Marker 5"})
            _AM.Add(New SimpleInfo With {._Code = "6", ._LookUp = "", ._Description = "Marker 6"})
            _AM.Add(New SimpleInfo With {._Code = "7", ._LookUp = "", ._Description = "Marker 7"})
            _AM.Add(New SimpleInfo With {._Code = "8", ._LookUp = "", ._Description = "Marker 8"})
            _AM.Add(New SimpleInfo With {._Code = "9", ._LookUp = "", ._Description = "Marker 9"})
        End If
        ' Localize runs on every call, even when the cache is reused. The shared descriptions are
        ' therefore refreshed with each ResStr result.
        Localize(_AM)
        Return _AM
    End Function
    '--------------------------------------------------------------------------------------------------

    Public Shared Function PaymentTerms() As List(Of SimpleInfo)
        ' Descriptions are translated once through ResStr when the list is built, not through
        ' Localize on each call.
        If _PaymentTerms Is Nothing Then
            _PaymentTerms = New List(Of SimpleInfo)
            ' "N/A" is the only description in this list that does not go through ResStr.
            _PaymentTerms.Add(New SimpleInfo With {._Code = "", ._LookUp = "", ._Description = "N/A"})
            _PaymentTerms.Add(New SimpleInfo With {._Code = "M", ._LookUp = "Monthly", ._Description = SatResourceProxy.ResStr("The day number in the transaction date is replaced by the last day of the month, and the payment terms days are added to this month end date.")})
            _PaymentTerms.Add(New SimpleInfo With {._Code = "N", ._LookUp = "NetMonthly", ._Description = SatResourceProxy.ResStr("the due date is calculated as today’s date plus N months")})
        End If
        Return _PaymentTerms
    End Function
    '--------------------------------------------------------------------------------------------------
    Public Shared Function RefStatus() As List(Of SimpleInfo)
        ' The empty code means an active record, while S and C mark suspended and closed ones.
        ' Descriptions are translated once at build time.
        If _refStatus Is Nothing Then
            ' Because translation happens only at build time, the descriptions keep the text from
            ' the first call and are not refreshed later.
            _refStatus = New List(Of SimpleInfo)
            _refStatus.Add(New SimpleInfo With {._Code = "", ._LookUp = "", ._Description = SatResourceProxy.ResStr("Active")})
            _refStatus.Add(New SimpleInfo With {._Code = "S", ._LookUp = "", ._Description = SatResourceProxy.ResStr("Suspended record")})
            _refStatus.Add(New SimpleInfo With {._Code = "C", ._LookUp = "", ._Description = SatResourceProxy.ResStr("Closed record")})
        End If
        Return _refStatus
    End Function
    '--------------------------------------------------------------------------------------------------
    Public Shared Function GetPdxTypes() As List(Of SimpleInfo)
        ' The codes stay fixed keys, while the descriptions go through Localize on every call.
        If _pdxTypes Is Nothing Then
            ' The codes are plain uppercase text without diacritics and act as keys. The accented
            ' descriptions are the text that Localize passes to ResStr.
            _pdxTypes = New List(Of SimpleInfo)
            _pdxTypes.Add(New SimpleInfo With {._Code = "HOAN TRA", ._LookUp = "", ._Description = "Hoàn trả"})
            _pdxTypes.Add(New SimpleInfo With {._Code = "CHUYEN", ._LookUp = "", ._Description = "Chuyển"})
            _pdxTypes.Add(New SimpleInfo With {._Code = "BAO LUU", ._LookUp = "", ._Description = "Bảo lưu"})
            _pdxTypes.Add(New SimpleInfo With {._Code = "MIEN", ._LookUp = "", ._Description = "Miễn"})
            _pdxTypes.Add(New SimpleInfo With {._Code = "GIAM", ._LookUp = "", ._Description = "Giảm"})
            _pdxTypes.Add(New SimpleInfo With {._Code = "DIEU CHNH", ._LookUp = "", ._Description = "Điều chỉnh"})
            _pdxTypes.Add(New SimpleInfo With {._Code = "KHAC", ._LookUp = "", ._Description = "Khác"})
        End If
        Localize(_pdxTypes)
        Return _pdxTypes
    End Function
    '--------------------------------------------------------------------------------------------------
    Public Shared Function GetAccountTypes() As List(Of SimpleInfo)
        ' Uses the same rebuild rule as AM, so an empty cached list is rebuilt as well as a
        ' missing one.
        If _AT Is Nothing OrElse _AT.Count = 0 Then
            _AT = New List(Of SimpleInfo)
            _AT.Add(New SimpleInfo With {._Code = "B", ._LookUp = "", ._Description = "Balance Sheet Account"})
            _AT.Add(New SimpleInfo With {._Code = "C", ._LookUp = "", ._Description = "Creditor"})
            _AT.Add(New SimpleInfo With {._Code = "D", ._LookUp = "", ._Description = "Debtor"})
            _AT.Add(New SimpleInfo With {._Code = "T", ._LookUp = "", ._Description = "T-Client"})
            _AT.Add(New SimpleInfo With {._Code = "P", ._LookUp = "", ._Description = "Profit and Lost Account"})
            _AT.Add(New SimpleInfo With {._Code = "M", ._LookUp = "", ._Description = "Memo Account"})
        End If
        ' These are English descriptions that get translated through ResStr on each call.
        Localize(_AT)
        Return _AT
    End Function
    '--------------------------------------------------------------------------------------------------
    Private Shared ReadOnly _originalDescriptions As New System.Runtime.CompilerServices.ConditionalWeakTable(Of SimpleInfo, String)
    ''' <summary>
    ''' Translates every item's description in place. Because the items are the shared cached
    ''' objects, the change is visible to every holder of the list.
    ''' </summary>
    Private Shared Sub Localize(ByVal thelist As IEnumerable(Of SimpleInfo))
        For Each item As SimpleInfo In thelist
            ' The factory runs only the first time an item is seen, and it saves the description
            ' as it was then. Later calls read that saved text instead of the current description.
            ' This keeps ResStr from being fed its own output. For example, "WithHold" is always
            ' the text looked up, even after it has been replaced by a translation. Any
            ' description set directly on an item after that first call is overwritten here.
            Dim original As String = _originalDescriptions.GetValue(item, Function(k) k._Description)
            item._Description = SatResourceProxy.ResStr(original)
        Next
    End Sub
    '--------------------------------------------------------------------------------------------------
End Class
