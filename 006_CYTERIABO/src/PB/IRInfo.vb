' A read-only CSLA view of one item record. It is built either empty from a code or from the
' current row of a SafeDataReader, and each column is copied into a private field that a matching
' property returns. Several properties are other names for the same fields: NetPrice and TaxAmount
' read the first two base prices, and the analysis fields carry the VAT rate, the service flag,
' the class group, the item group and the school year. Those fields feed CalRevenue,
' isCompatibleWithStudent and GetVariable, which answers short names through iVariableBag. The
' shared Update_IR_AVE_Value works apart from any instance: it recomputes an item's average cost
' from movement totals and saves it through the editable IR object.
Imports velvatix.Helper
Imports Csla.Data
Namespace PB
<Serializable()> _
Public Class IRInfo
    Inherits Csla.ReadOnlyBase(Of IRInfo)
    Implements velvatix.Helper.IInfo, velvatix.Helper.iVariableBag, IComparable

    ''' <summary>
    ''' String fields start as empty strings, so an object made by EmptyIRInfo exposes empty text
    ''' for every column except the item code it was given.
    ''' </summary>
    Private _itemCode As String = String.Empty
    Private _lookup As String = String.Empty
    Private _updated As String = String.Empty
    Private _descriptn As String = String.Empty
    Private _unitStock As String = String.Empty
    Private _unitSale As String = String.Empty
    ''' <summary>
    ''' Nothing assigned to a Decimal is zero, so every price, cost and weight reads 0 until
    ''' FetchObject fills it.
    ''' </summary>
    Private _basePrice1 As Decimal = Nothing
    Private _basePrice2 As Decimal = Nothing
    Private _basePrice3 As Decimal = Nothing
    Private _basePrice4 As Decimal = Nothing
    Private _nextPrice1 As Decimal = Nothing
    Private _nextPrice2 As Decimal = Nothing
    Private _nextPrice3 As Decimal = Nothing
    Private _nextPrice4 As Decimal = Nothing
    Private _nextDate1 As String = String.Empty
    Private _nextDate2 As String = String.Empty
    Private _nextDate3 As String = String.Empty
    Private _nextDate4 As String = String.Empty
    Private _unitWght As Decimal = Nothing
    Private _stdCost As Decimal = Nothing
    Private _latCost As Decimal = Nothing
    Private _aveCost As Decimal = Nothing
    Private _wholeUnit As String = String.Empty
    Private _wholeUnitSale As String = String.Empty
    Private _allocMeth As String = String.Empty
    Private _itemProc As String = String.Empty
    Private _suppCntrl As String = String.Empty
    Private _custCntrl As String = String.Empty
    Private _comments As String = String.Empty
    Private _salesAcc As String = String.Empty
    Private _purchAcc As String = String.Empty
    Private _stFreq As String = String.Empty
    Private _altItemCode As String = String.Empty
    Private _analI0 As String = String.Empty
    Private _analI1 As String = String.Empty
    Private _analI2 As String = String.Empty
    Private _analI3 As String = String.Empty
    Private _analI4 As String = String.Empty
    Private _analI5 As String = String.Empty
    Private _analI6 As String = String.Empty
    Private _analI7 As String = String.Empty
    Private _analI8 As String = String.Empty
    Private _analI9 As String = String.Empty
    Private _commCode As String = String.Empty
    Private _assemblyLevel As String = String.Empty
    Private _processComp As String = String.Empty
    Private _sopExtDesc As String = String.Empty
    Private _popExtDesc As String = String.Empty
    Private _gliAccount1 As String = String.Empty
    Private _gliAccount2 As String = String.Empty
    Private _gliAccount3 As String = String.Empty
    Private _gliAccount4 As String = String.Empty
    Private _gliAccount5 As String = String.Empty
    Private _gliAccount6 As String = String.Empty
    Private _gliAccount7 As String = String.Empty
    Private _gliAccount8 As String = String.Empty
    Private _updPurchPrice As String = String.Empty
    Private _defPurchPrice As Decimal = Nothing
    Private _setPurchPrice As String = String.Empty
    Private _pickByXDate As String = String.Empty
    Private _itemQuantity As String = String.Empty
#Region "properties"
    ''' <summary>
    ''' Marks ItemCode as the primary-key, non-identity field for designers and data sources that
    ''' read DataObjectField.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property ItemCode As String
        Get
            Return _itemCode
        End Get
    End Property
    ''' <summary>
    ''' Same value as ItemCode, exposed under the IInfo contract so generic lookup code can read the
    ''' key.
    ''' </summary>
    Public ReadOnly Property Code As String Implements IInfo.Code
        Get
            Return _itemCode
        End Get
    End Property
    Public ReadOnly Property LookUp As String Implements IInfo.LookUp
        Get
            Return _lookup
        End Get
    End Property
    Public ReadOnly Property Updated As String
        Get
            Return _updated
        End Get
    End Property
    ''' <summary>
    ''' Passes the stored text through StrUtilities.VNI2UniCode on every read; Descriptn below gives
    ''' the unconverted column value.
    ''' </summary>
    Public ReadOnly Property Description As String Implements IInfo.Description
        Get
            Return StrUtilities.VNI2UniCode(_descriptn)
        End Get
    End Property
    Public ReadOnly Property Descriptn As String
        Get
            Return _descriptn
        End Get
    End Property
    Public ReadOnly Property UnitStock As String
        Get
            Return _unitStock
        End Get
    End Property
    Public ReadOnly Property UnitSale As String
        Get
            Return _unitSale
        End Get
    End Property
    Public ReadOnly Property BasePrice1 As Decimal
        Get
            Return _basePrice1
        End Get
    End Property
    'alias
    Public ReadOnly Property NetPrice As Decimal
        Get
            Return _basePrice1
        End Get
    End Property

    Public ReadOnly Property BasePrice2 As Decimal
        Get
            Return _basePrice2
        End Get
    End Property
    ''' <summary>
    ''' TaxAmount reads BASE_PRICE2, so the NetPrice + TaxAmount used in CalRevenue is BASE_PRICE1 +
    ''' BASE_PRICE2.
    ''' </summary>
    Public ReadOnly Property TaxAmount As Decimal
        Get
            Return _basePrice2
        End Get
    End Property
    Public ReadOnly Property BasePrice3 As Decimal
        Get
            Return _basePrice3
        End Get
    End Property
    Public ReadOnly Property BasePrice4 As Decimal
        Get
            Return _basePrice4
        End Get
    End Property
    Public ReadOnly Property NextPrice1 As Decimal
        Get
            Return _nextPrice1
        End Get
    End Property
    ''' <summary>
    ''' Another name for NEXT_PRICE1; it shares storage with NextPrice1, so the two never differ.
    ''' </summary>
    Public ReadOnly Property OverDueRate As Decimal
        Get
            Return _nextPrice1
        End Get
    End Property
    Public ReadOnly Property NextPrice2 As Decimal
        Get
            Return _nextPrice2
        End Get
    End Property
    Public ReadOnly Property NextPrice3 As Decimal
        Get
            Return _nextPrice3
        End Get
    End Property
    Public ReadOnly Property NextPrice4 As Decimal
        Get
            Return _nextPrice4
        End Get
    End Property
    Public ReadOnly Property NextDate1 As String
        Get
            Return _nextDate1
        End Get
    End Property
    ''' <summary>
    ''' Parses NEXT_DATE1 as a CSLA SmartDate with emptyIsMin set to False, so an empty column
    ''' becomes the largest date instead of failing. It then hands that date and Today to
    ''' BusinessDaysCalculator.CalculateDayDif. Text that is not a date makes Parse throw.
    ''' </summary>
    Public Function OverDue() As Integer
        Return BusinessDaysCalculator.CalculateDayDif(SmartDate.Parse(_nextDate1, False).Date, Today)
    End Function

    Public ReadOnly Property NextDate2 As String
        Get
            Return _nextDate2
        End Get
    End Property
    Public ReadOnly Property NextDate3 As String
        Get
            Return _nextDate3
        End Get
    End Property
    Public ReadOnly Property NextDate4 As String
        Get
            Return _nextDate4
        End Get
    End Property
    Public ReadOnly Property UnitWght As Decimal
        Get
            Return _unitWght
        End Get
    End Property
    Public ReadOnly Property StdCost As Decimal
        Get
            Return _stdCost
        End Get
    End Property
    Public ReadOnly Property LatCost As Decimal
        Get
            Return _latCost
        End Get
    End Property
    Public ReadOnly Property AveCost As Decimal
        Get
            Return _aveCost
        End Get
    End Property
    Public ReadOnly Property WholeUnit As String
        Get
            Return _wholeUnit
        End Get
    End Property
    Public ReadOnly Property WholeUnitSale As String
        Get
            Return _wholeUnitSale
        End Get
    End Property
    Public ReadOnly Property AllocMeth As String
        Get
            Return _allocMeth
        End Get
    End Property
    Public ReadOnly Property ItemProc As String
        Get
            Return _itemProc
        End Get
    End Property
    Public ReadOnly Property SuppCntrl As String
        Get
            Return _suppCntrl
        End Get
    End Property
    Public ReadOnly Property CustCntrl As String
        Get
            Return _custCntrl
        End Get
    End Property
    Public ReadOnly Property Comments As String
        Get
            Return _comments
        End Get
    End Property
    Public ReadOnly Property SalesAcc As String
        Get
            Return _salesAcc
        End Get
    End Property
    Public ReadOnly Property PurchAcc As String
        Get
            Return _purchAcc
        End Get
    End Property
    Public ReadOnly Property StFreq As String
        Get
            Return _stFreq
        End Get
    End Property
    Public ReadOnly Property AltItemCode As String
        Get
            Return _altItemCode
        End Get
    End Property
    Public ReadOnly Property AnalI0 As String
        Get
            Return _analI0
        End Get
    End Property
    Public ReadOnly Property AnalI1 As String
        Get
            Return _analI1
        End Get
    End Property
    Public ReadOnly Property AnalI2 As String
        Get
            Return _analI2
        End Get
    End Property
    Public ReadOnly Property AnalI3 As String
        Get
            Return _analI3
        End Get
    End Property
    Public ReadOnly Property AnalI4 As String
        Get
            Return _analI4
        End Get
    End Property
    'Analytic 4 - chu ky bao tre: -possition 0, possition 1 truyen thong, possition 2, 3 vu mua-
    Public ReadOnly Property SchoolYear As String
        Get
            ' SchoolYear is ANAL_I4 under another name; GetVariable answers it as I4 or SY.
            Return _analI4
        End Get
    End Property
    Public ReadOnly Property AnalI5 As String
        Get
            Return _analI5
        End Get
    End Property
    Public ReadOnly Property AnalI6 As String
        Get
            Return _analI6
        End Get
    End Property
    Public ReadOnly Property AnalI7 As String
        Get
            Return _analI7
        End Get
    End Property
    Public ReadOnly Property AnalI8 As String
        Get
            Return _analI8
        End Get
    End Property
    Public ReadOnly Property AnalI9 As String
        Get
            Return _analI9
        End Get
    End Property
    Public ReadOnly Property CommCode As String
        Get
            Return _commCode
        End Get
    End Property
    Public ReadOnly Property AssemblyLevel As String
        Get
            Return _assemblyLevel
        End Get
    End Property
    Public ReadOnly Property ProcessComp As String
        Get
            Return _processComp
        End Get
    End Property
    Public ReadOnly Property SopExtDesc As String
        Get
            Return _sopExtDesc
        End Get
    End Property
    Public ReadOnly Property PopExtDesc As String
        Get
            Return _popExtDesc
        End Get
    End Property
    Public ReadOnly Property GliAccount1 As String
        Get
            Return _gliAccount1
        End Get
    End Property
    Public ReadOnly Property GliAccount2 As String
        Get
            Return _gliAccount2
        End Get
    End Property
    Public ReadOnly Property GliAccount3 As String
        Get
            Return _gliAccount3
        End Get
    End Property
    Public ReadOnly Property GliAccount4 As String
        Get
            Return _gliAccount4
        End Get
    End Property
    Public ReadOnly Property GliAccount5 As String
        Get
            Return _gliAccount5
        End Get
    End Property
    Public ReadOnly Property GliAccount6 As String
        Get
            Return _gliAccount6
        End Get
    End Property
    Public ReadOnly Property GliAccount7 As String
        Get
            Return _gliAccount7
        End Get
    End Property
    Public ReadOnly Property GliAccount8 As String
        Get
            Return _gliAccount8
        End Get
    End Property
    Public ReadOnly Property UpdPurchPrice As String
        Get
            Return _updPurchPrice
        End Get
    End Property
    Public ReadOnly Property DefPurchPrice As Decimal
        Get
            Return _defPurchPrice
        End Get
    End Property
    Public ReadOnly Property SetPurchPrice As String
        Get
            Return _setPurchPrice
        End Get
    End Property
    Public ReadOnly Property PickByXDate As String
        Get
            Return _pickByXDate
        End Get
    End Property
    Public ReadOnly Property ItemQuantity As String
        Get
            Return _itemQuantity
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Supplies ITEM_CODE as the object's identity value to the CSLA base class.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return _itemCode
    End Function

    Public Function CompareTo(ByVal ID As Object) As Integer Implements IComparable.CompareTo
        ' CStr converts the argument with VB conversion rules, so an ID of another type is
        ' compared by its string form. The result then goes through StrUtilities.Nz with an
        ' empty-string default.
        Dim sid As String = StrUtilities.Nz(CStr(ID), String.Empty)
        ' The < and > operators compare strings character by character under the project's Option
        ' Compare setting, not numerically. For example, "A10" sorts before "A2" because '1'
        ' precedes '2', so CompareTo returns -1.
        If Me._itemCode < sid Then
            Return -1
        ElseIf Me._itemCode > sid Then
            Return 1
        Else
            Return 0
        End If
    End Function

    Public ReadOnly Property VATRate() As String
        Get
            ' VATRate is the raw ANAL_I0 text; no numeric parsing happens here.
            Return _analI0
        End Get
    End Property

    Public ReadOnly Property IsService() As Boolean
        Get
            ' ANAL_I1 counts as a service flag only when it is a single Y in either case after
            ' trimming: "y" gives True, while "Yes" or empty gives False.
            Return _analI1.Trim.Trim.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
    End Property

    Public ReadOnly Property ItemGroup() As String
        Get
            ' ItemGroup is ANAL_I3 text, and CalRevenue compares it exactly with "1", "2" and "3",
            ' so a value such as "01" falls to the default branch.
            Return _analI3
        End Get
    End Property
    Public ReadOnly Property ClassGroup() As String
        Get
            Return _analI2 'ket hop giua _analI0 va _analI2 de suy ra price tu item
        End Get
    End Property
    ''' <summary>
    ''' Returns True when either side has no class group, so ungrouped items or students match
    ''' everything; otherwise only the leading one or two digits of each group are compared.
    ''' </summary>
    Public Function isCompatibleWithStudent(ByVal _stinfo As STInfo) As Boolean
        Dim cl, cls As String
        If String.IsNullOrEmpty(Me.ClassGroup) Then Return True
        If String.IsNullOrEmpty(_stinfo.ClassGroup) Then Return True
        ' The ^[0-9]{1,2} pattern takes at most the first two digits at the very start: "12A"
        ' gives "12", "123" gives "12", and "A12" gives an empty match value.
        cl = System.Text.RegularExpressions.Regex.Match(ClassGroup, "^[0-9]{1,2}").Value
        cls = System.Text.RegularExpressions.Regex.Match(_stinfo.ClassGroup, "^[0-9]{1,2}").Value

        ' Converting through CInt and back drops leading zeros, so "05" and "5" both become "5";
        ' an empty match goes through StrUtilities.Nz with a "0" default first. Example: item
        ' group "05X" and student group "5B" give "5" and "5" and match, while "1A" and "10B" give
        ' "1" and "10" and do not.
        cl = CStr(CInt(StrUtilities.Nz(cl, CStr(0))))
        cls = CStr(CInt(StrUtilities.Nz(cls, CStr(0))))

        Return cl = cls 'gom ca ngoai ngu
    End Function

    ''' <summary>
    ''' Factory for a placeholder object holding only an item code, with all other fields at their
    ''' defaults; no data access happens.
    ''' </summary>
    Friend Shared Function EmptyIRInfo(Optional ByVal Code As String = "") As IRInfo
        Return New IRInfo(Code)
    End Function

    ''' <summary>
    ''' Builds an object from the reader's current row. The caller owns the reader and must have
    ''' positioned it on a row that has every column FetchObject reads.
    ''' </summary>
    Friend Shared Function GetIRInfo(ByVal dr As SafeDataReader) As IRInfo
        Return New IRInfo(dr)
    End Function


    ''' <summary>
    ''' Both constructors are private, so instances come only from EmptyIRInfo and GetIRInfo.
    ''' </summary>
    Private Sub New(ByVal dr As SafeDataReader)
        Fetch(dr)
    End Sub

    Private Sub New(ByVal code As String)
        _itemCode = code
    End Sub
#Region "frm psm050"
    ''' <summary>
    ''' Fills the scalar fields first, then calls FetchChildren with the same reader on the same
    ''' row.
    ''' </summary>
    Private Sub Fetch(ByVal dr As SafeDataReader)
        Me.FetchObject(dr)
        Me.FetchChildren(dr)
    End Sub
    Private Sub FetchObject(ByVal dr As SafeDataReader)
        ' SafeDataReader returns an empty string for database nulls in GetString and zero in
        ' GetDecimal, so Trim never meets Nothing here. Trimming also means later exact
        ' comparisons, such as the "F" in FeeItem and the "1" for ItemGroup, see no padding.
        _itemCode = dr.GetString("ITEM_CODE").Trim
        _lookup = dr.GetString("LOOKUP").Trim
        _updated = dr.GetString("UPDATED").Trim
        _descriptn = dr.GetString("DESCRIPTN").Trim
        _unitStock = dr.GetString("UNIT_STOCK").Trim
        _unitSale = dr.GetString("UNIT_SALE").Trim
        _basePrice1 = dr.GetDecimal("BASE_PRICE1")
        _basePrice2 = dr.GetDecimal("BASE_PRICE2")
        _basePrice3 = dr.GetDecimal("BASE_PRICE3")
        _basePrice4 = dr.GetDecimal("BASE_PRICE4")
        _nextPrice1 = dr.GetDecimal("NEXT_PRICE1")
        _nextPrice2 = dr.GetDecimal("NEXT_PRICE2")
        _nextPrice3 = dr.GetDecimal("NEXT_PRICE3")
        _nextPrice4 = dr.GetDecimal("NEXT_PRICE4")
        _nextDate1 = dr.GetString("NEXT_DATE1").Trim
        _nextDate2 = dr.GetString("NEXT_DATE2").Trim
        _nextDate3 = dr.GetString("NEXT_DATE3").Trim
        _nextDate4 = dr.GetString("NEXT_DATE4").Trim
        _unitWght = dr.GetDecimal("UNIT_WGHT")
        _stdCost = dr.GetDecimal("STD_COST")
        _latCost = dr.GetDecimal("LAT_COST")
        _aveCost = dr.GetDecimal("AVE_COST")
        _wholeUnit = dr.GetString("WHOLE_UNIT").Trim
        _wholeUnitSale = dr.GetString("WHOLE_UNIT_SALE").Trim
        _allocMeth = dr.GetString("ALLOC_METH").Trim
        _itemProc = dr.GetString("ITEM_PROC").Trim
        _suppCntrl = dr.GetString("SUPP_CNTRL").Trim
        _custCntrl = dr.GetString("CUST_CNTRL").Trim
        _comments = dr.GetString("COMMENTS").Trim
        _salesAcc = dr.GetString("SALES_ACC").Trim
        _purchAcc = dr.GetString("PURCH_ACC").Trim
        _stFreq = dr.GetString("ST_FREQ").Trim
        _altItemCode = dr.GetString("ALT_ITEM_CODE").Trim
        _analI0 = dr.GetString("ANAL_I0").Trim
        _analI1 = dr.GetString("ANAL_I1").Trim
        _analI2 = dr.GetString("ANAL_I2").Trim
        _analI3 = dr.GetString("ANAL_I3").Trim
        _analI4 = dr.GetString("ANAL_I4").Trim
        _analI5 = dr.GetString("ANAL_I5").Trim
        _analI6 = dr.GetString("ANAL_I6").Trim
        _analI7 = dr.GetString("ANAL_I7").Trim
        _analI8 = dr.GetString("ANAL_I8").Trim
        _analI9 = dr.GetString("ANAL_I9").Trim
        _commCode = dr.GetString("COMM_CODE").Trim
        _assemblyLevel = dr.GetString("ASSEMBLY_LEVEL").Trim
        _processComp = dr.GetString("PROCESS_COMP").Trim
        _sopExtDesc = dr.GetString("SOP_EXT_DESC").Trim
        _popExtDesc = dr.GetString("POP_EXT_DESC").Trim
        _gliAccount1 = dr.GetString("GLI_ACCOUNT_1").Trim
        _gliAccount2 = dr.GetString("GLI_ACCOUNT_2").Trim
        _gliAccount3 = dr.GetString("GLI_ACCOUNT_3").Trim
        _gliAccount4 = dr.GetString("GLI_ACCOUNT_4").Trim
        _gliAccount5 = dr.GetString("GLI_ACCOUNT_5").Trim
        _gliAccount6 = dr.GetString("GLI_ACCOUNT_6").Trim
        _gliAccount7 = dr.GetString("GLI_ACCOUNT_7").Trim
        _gliAccount8 = dr.GetString("GLI_ACCOUNT_8").Trim
        _updPurchPrice = dr.GetString("UPD_PURCH_PRICE").Trim
        _defPurchPrice = dr.GetDecimal("DEF_PURCH_PRICE")
        _setPurchPrice = dr.GetString("SET_PURCH_PRICE").Trim
        _pickByXDate = dr.GetString("PICK_BY_X_DATE").Trim
        _itemQuantity = dr.GetString("ITEM_QUANTITY").Trim
    End Sub

    Private Sub FetchChildren(ByVal dr As SafeDataReader)

    End Sub
#End Region

    ''' <summary>
    ''' Clears the shared IRInfoList cache rather than anything held by this instance, so calling it
    ''' on any item has the same effect.
    ''' </summary>
    Public Sub InvalidateCache() Implements IInfo.InvalidateCache
        IRInfoList.InvalidateCache()
    End Sub

    Public ReadOnly Property FeeItem() As Boolean
        Get
            ' An item is a fee item when ITEM_PROC is exactly "F" (case-sensitive) or the item
            ' code ends with F or f. For example, code "HP01F" is a fee item whatever ITEM_PROC
            ' holds, while ITEM_PROC "f" on its own is not.
            Return _itemProc.Equals("F") OrElse _itemCode.EndsWith("F", StringComparison.OrdinalIgnoreCase)
        End Get
    End Property

    ''' <summary>
    ''' Non-service items fall through to 0. Service items are priced by item group: groups 1 and 2
    ''' prefer a matching ITVInfo price, group 3 scales the base price by the subscription
    ''' coefficient, and every other group uses NetPrice plus TaxAmount.
    ''' </summary>
    Public Function CalRevenue(ByVal subscr As Subscription) As Decimal
        If IsService Then
            If ItemGroup = "1" OrElse ItemGroup = "2" Then
                With subscr
                    ' The subscription start is converted with ToSunDate so it can be compared
                    ' with ITVInfo ranges converted the same way.
                    Dim startSunDate As Integer = ._startDate.ToSunDate
                    ' Keeps open ITVInfo rows for this item code (case-insensitive) whose from and
                    ' to dates, after ToSunDate, enclose the start, inclusive at both ends.
                    ' Ordering by ValueId and taking one picks the lowest ValueId when ranges
                    ' overlap.
                    Dim itvs As IEnumerable(Of ITVInfo) = ITVInfoList.GetITVInfoList.Where( _
                            Function(info As ITVInfo)
                                Return (Not info.IsClosed) AndAlso info.ItemCode.Equals(Me.ItemCode, StringComparison.OrdinalIgnoreCase) _
                                    AndAlso info._fromDate.ToSunDate <= startSunDate AndAlso startSunDate <= info._toDate.ToSunDate
                            End Function _
                       ).OrderBy(Function(items As ITVInfo) items.ValueId).Take(1)
                    ' The query is lazy, so Count and the index each enumerate the filtered list
                    ' again.
                    If itvs.Count > 0 Then
                        Return AmountExtension.RoundBA(itvs(0).Value1)
                    End If
                End With
                ' Fallback when no ITVInfo row matches: for example, NetPrice 100 and TaxAmount 10
                ' give RoundBA(110).
                Return AmountExtension.RoundBA(NetPrice + TaxAmount)
            ElseIf ItemGroup = "3" Then
                ' Example: NetPrice 100, TaxAmount 10 and Coefficent 0.5 give RoundBA(55);
                ' rounding happens once, after the multiply.
                Return AmountExtension.RoundBA((NetPrice + TaxAmount) * (subscr.Coefficent))

            Else
                'ignore item group 4 & 7
                Return AmountExtension.RoundBA(NetPrice + TaxAmount)

            End If
        Else
            'amount for rent
        End If
        ' Reached only for non-service items, since each service branch returns.
        Return 0
    End Function

    ''' <summary>
    ''' Looks up a value by name. The name is trimmed and upper-cased, so " net " and "Net" both
    ''' return BASE_PRICE1, and several names share one field, such as IR2 and TAX or I4 and SY.
    ''' </summary>
    Function GetVariable(varname As String) As velvatix.Helper.iEvalValue Implements velvatix.Helper.iVariableBag.GetVariable
        Dim vn As String = varname.Trim.ToUpper
        Select Case vn
            Case "IR1", "NET"
                Return New EvalVariable(_basePrice1, GetType(Decimal))
            Case "IR2", "TAX"
                Return New EvalVariable(_basePrice2, GetType(Decimal))
            Case "IR3"
                Return New EvalVariable(_basePrice3, GetType(Decimal))
            Case "IR4"
                Return New EvalVariable(_basePrice4, GetType(Decimal))
            Case "CODE"
                Return New EvalVariable(_itemCode, GetType(String))

            Case "AVE"
                Return New EvalVariable(_aveCost, GetType(Decimal))
            Case "STD"
                Return New EvalVariable(_stdCost, GetType(Decimal))
            Case "LAT"
                Return New EvalVariable(_latCost, GetType(Decimal))
            Case "DUE", "OVERDUE"
                ' DUE recomputes OverDue on every lookup, so it depends on Today and throws
                ' whenever OverDue does.
                Return New EvalVariable(OverDue(), GetType(Int32))
            Case "DESC", "DESCRIPTN"
                ' DESC returns the stored description without the VNI2UniCode conversion that the
                ' Description property applies.
                Return New EvalVariable(_descriptn, GetType(String))
            Case "I0"
                Return New EvalVariable(_analI0, GetType(String))
            Case "I1"
                Return New EvalVariable(_analI1, GetType(String))
            Case "I2"
                Return New EvalVariable(_analI2, GetType(String))
            Case "I3"
                Return New EvalVariable(_analI3, GetType(String))
            Case "I4", "SY"
                Return New EvalVariable(_analI4, GetType(String))
            Case "I5"
                Return New EvalVariable(_analI5, GetType(String))
            Case "I6"
                Return New EvalVariable(_analI6, GetType(String))
            Case "I7"
                Return New EvalVariable(_analI7, GetType(String))
            Case "I8"
                Return New EvalVariable(_analI8, GetType(String))
            Case "I9"
                Return New EvalVariable(_analI9, GetType(String))

        End Select
        ' Any name not listed above yields a Decimal 0 instead of an error, so such a name
        ' evaluates as zero.
        Return New EvalVariable(0, GetType(Decimal))
    End Function

    ''' <summary>
    ''' Recomputes an item's average cost as the absolute value of summed movement value divided by
    ''' summed quantity, then stores it on the editable IR object. Every failure is logged and not
    ''' rethrown, so callers get no error.
    ''' </summary>
    Public Shared Sub Update_IR_AVE_Value(pItemCode As String)
        Try
            ' The table name carries the current BE code as a suffix. The item code has its single
            ' quotes doubled before being placed in the literal, and a Nothing code becomes an
            ' empty string.
            Dim scb As New Text.StringBuilder( _
            <Script>
SELECT SUM({VALUE}) AS M_VALUE, SUM(QUANTITY) AS QTY FROM SMMFMOV<%= velvatix.Helper.Context.velvatixContext.CurrentBECode %> 
WHERE ITEM_CODE ='<%= If(pItemCode, "").Replace("'", "''") %>' 
                           </Script>.Value.Trim())
            Dim _mv As BO.PI.MVInfo = BO.PI.MVInfo.GetMVInfo
            ' The first of Value1, Value2 and Value3 on MVInfo that matches the pattern LAT|C1
            ' picks the column for {VALUE}: Value1 picks STD_VALUE, Value2 picks LAT_VALUE and
            ' Value3 picks AVE_VALUE. When none match, the method returns without touching the
            ' item.
            If _mv.Value1.MatchesRegExp("LAT|C1", False) Then
                scb.Replace("{VALUE}", "[STD_VALUE]")
            ElseIf _mv.Value2.MatchesRegExp("LAT|C1", False) Then
                scb.Replace("{VALUE}", "[LAT_VALUE]")
            ElseIf _mv.Value3.MatchesRegExp("LAT|C1", False) Then
                scb.Replace("{VALUE}", "[AVE_VALUE]")
            Else
                'Khong phai gia tri binh quan
                Exit Sub
            End If
            Dim dt As DataTable = velvatix.BO.SQLCommander.Extract(scb.ToString(), "")
            Dim avecost, rev, qty As Decimal
            If dt.Rows.Count = 0 Then
                avecost = 0
            Else
                ' Null sums pass through StrUtilities.DNz with a "0" default before CDec, and both
                ' totals are rounded with RoundBV before dividing.
                rev = AmountExtension.RoundBV(CDec(StrUtilities.DNz(dt.Rows(0)("M_VALUE"), CStr(0)).ToString))
                qty = AmountExtension.RoundBV(CDec(StrUtilities.DNz(dt.Rows(0)("QTY"), CStr(0)).ToString))
                ' A zero quantity ends the method before the division, leaving the stored average
                ' cost unchanged.
                If qty = 0 Then Exit Sub
                ' Example: M_VALUE -1500 and QTY 10 give Abs(-150) = 150, which is then rounded
                ' with RoundBV.
                avecost = AmountExtension.RoundBV(Math.Abs(rev / qty))

            End If

            ' GetIR loads the editable item; when the query returned no rows, avecost is 0 and is
            ' still written.
            Dim _ir As BO.PB.IR = BO.PB.IR.GetIR(pItemCode)
            _ir.AveCost = avecost
            ' Save runs only when the object reports IsDirty after the assignment.
            If _ir.IsDirty Then _ir.Save()
        Catch ex As Exception
            ' The log records the item code first, then the exception itself; nothing is rethrown.
            TextLogger.Log("Update average cost for item {0} failed.", pItemCode)
            TextLogger.Log(ex)
        End Try

    End Sub
End Class
End Namespace
