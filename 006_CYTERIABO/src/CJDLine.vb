Imports Csla.Core
Imports Csla.Validation
Imports velvatix.Helper
Imports CYTERIA.BO.PB


<Serializable()> _
Partial Public Class CJDLine
    Inherits BusinessBase(Of CJDLine)

#Region " Business Methods "

    Friend _suppressCalculation As Boolean
    Friend _GeneratedFromLQ As Boolean

#Region " Char Private Fields "

    Private _DTB As String
    Private _lineNo As Integer = 0
    Private _itemCode As String = String.Empty
    Private _descriptn As String = String.Empty
#Region " Quan, Price, Net Amount, Tax Amount, Total Amount "
    ''' <summary>
    ''' Each numeric slot is a SmartFloat exposing both a decimal (Float) and a text form (Text).
    ''' The Decimal properties and the string-named properties over one slot share the same object;
    ''' for example Value01, Net and Value01Str all read and write _value01.
    ''' </summary>
    Private _quantity As New SmartFloat(0D)
    ''' <summary>
    ''' Assigning this Friend field directly from elsewhere in the assembly raises no
    ''' PropertyChanged, so it does not start the recalculation chain that the Price setter starts.
    ''' </summary>
    Friend _price As New SmartFloat(0D)
    Private _value01 As New SmartFloat(0D)
    Private _value02 As New SmartFloat(0D)
    Private _value03 As New SmartFloat(0D)
    Private _value04 As New SmartFloat(0D)
    Private _value05 As New SmartFloat(0D)
    Private _value06 As New SmartFloat(0D)
    Private _value07 As New SmartFloat(0D)
    Private _value08 As New SmartFloat(0D)
    Private _value09 As New SmartFloat(0D)
    Private _value10 As New SmartFloat(0D)
#End Region
    ''' <summary>
    ''' Ten free-text slots persisted as ANAL_T0 to ANAL_T9. _analT0 is also exposed through
    ''' SchoolId.
    ''' </summary>
    Private _analT0 As String = String.Empty
    Private _analT1 As String = String.Empty
    Private _analT2 As String = String.Empty
    Private _analT3 As String = String.Empty
    Private _analT4 As String = String.Empty
    Private _analT5 As String = String.Empty
    Private _analT6 As String = String.Empty
    Private _analT7 As String = String.Empty
    Private _analT8 As String = String.Empty
    Private _analT9 As String = String.Empty

#End Region

#Region " Char Properties "

    ' Retrieve ItemInfo for all CJLine BO
    Public ReadOnly Property ItemInfo() As IRInfo
        Get
            ' For codes that IsServiceWithFeeItem recognizes, the item record is looked up under
            ' the code returned by WithoutFee. ItemCodeValidation checks existence on that same
            ' stripped form.
            If IsServiceWithFeeItem(_itemCode) Then
                Return IRInfoList.GetIRinfo(WithoutFee(_itemCode))
            End If

            ' Ad hoc codes starting with "-" are also looked up here as they stand, even though
            ' validation lets them pass without an existence check.
            Return IRInfoList.GetIRinfo(_itemCode)
        End Get
    End Property

    ''' <summary>
    ''' MarkNew is protected in BusinessBase. This wrapper exposes it inside the assembly, setting
    ''' IsNew and marking the line dirty.
    ''' </summary>
    Friend Sub SetAsNew()
        MarkNew()
    End Sub

    Public ReadOnly Property hasAdhocItem() As Boolean
        Get
            ' A leading "-" marks an ad hoc code; ItemCodeValidation uses the same test to skip
            ' its lookup. The ItemCode setter never stores Nothing, so StartsWith always has a
            ' string to test.
            Return ItemCode.StartsWith("-")
        End Get
    End Property
    ''' <summary>
    ''' Clone rows of PDS table into CJD structure
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function CloneCJDLine(lineNo As Integer) As CJDLine
        ' Clone returns a full copy of this line with its field values. Only the line number is
        ' replaced, giving the copy its own identity through GetIdValue. MarkNew then makes the
        ' copy new and dirty, so Insert's dirty check does not skip it.
        Dim result As CJDLine = Clone()
        result._lineNo = lineNo
        result.MarkNew()
        result.ApplyEdit()
        Return result
    End Function

#End Region

#Region "Validation Rule"

    ''' <summary>
    ''' Get IRInfo of the ItemCode to check for itemCode existence
    ''' </summary>
    ''' <param name="Target"></param>
    ''' <param name="e"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ItemCodeValidation(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
        ' Reads the value of whichever property the rule is attached to, late bound by name; here
        ' that property is ItemCode.
        Dim code As String = CallByName(Target, e.PropertyName, CallType.Get)
        Dim itemInfoObject As IRInfo

        If code.StartsWith("-") Then                             ' skip validation when itemCode is '-Adhoc'
            Return True
        End If

        itemInfoObject = Nothing
        ' Existence is tested on the fee-stripped code. A code that WithoutFee shortens passes
        ' whenever the shortened code exists in IRInfoList.
        If IRInfoList.ContainsCode(WithoutFee(code), itemInfoObject) Then
            Return True
        End If
        ' NOSUCHITEM is a localized format string filled with the localized IR label and the
        ' stripped code, not the raw text the user typed.
        e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("IR"), WithoutFee(code))
        Return False

    End Function
    ''' <summary>
    ''' Kiểm tra sự tương thích giữa Hàng hóa và KHỐI mà học sinh đang học
    ''' </summary>
    ''' <param name="Target"></param>
    ''' <param name="e"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CheckingCompatibilityBetweenStudentAndItem(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
        Dim itemCode As String = CallByName(Target, e.PropertyName, CallType.Get)
        Dim myCJDLine As CJDLine = Target
        Dim studentInfoObject As STInfo

        ' A line not yet placed in a CJDLines collection has no parent and therefore no student to
        ' compare with, so the rule passes instead of failing.
        If myCJDLine.Parent Is Nothing Then                             ' No Parent ==> Check when user typing itemCode to add line
            Return True
        End If

        ' Parent is cast to CJDLines, and its _CJH field supplies the student. The cast fails at
        ' run time if the line's parent is any other type.
        studentInfoObject = (CType(myCJDLine.Parent, CJDLines))._CJH.StudentInfo

        ' Priority 2 orders this check after the existence check at priority 1, which looks the
        ' item up the same way ItemInfo does.
        If myCJDLine.ItemInfo.isCompatibleWithStudent(studentInfoObject) Then
            Return True
        End If
        ' The message lists the item code, the item's ClassGroup, the student's code and the
        ' student's current class id.
        e.Description = String.Format("HHDV {0} dùng cho khối {1}, Học sinh {2} thuộc khối {3}", itemCode, myCJDLine.ItemInfo.ClassGroup, studentInfoObject.Stcode, studentInfoObject.CurrentClassId)
        Return False        ' itemCode is not match with studentClass.

    End Function

    Private Sub AddSharedCommonRules()                     ' use for New and Save
        ' StringRequired is added without a priority, so it takes the default of 0 and runs before
        ' the lookup rules at priorities 1 and 2.
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "ItemCode")
        ValidationRules.AddRule(AddressOf ItemCodeValidation, "ItemCode", 1)    ' Do the id validation first
        ValidationRules.AddRule(AddressOf CheckingCompatibilityBetweenStudentAndItem, "ItemCode", 2)
    End Sub

    Protected Overrides Sub AddBusinessRules()
        ' Adds this line's ItemCode rules before the base class adds its own.
        AddSharedCommonRules()

        MyBase.AddBusinessRules()

    End Sub

#End Region

#Region " Can read/Write property to GUI. They are not Authorization to save "

    Public Shared Function CanOverrideItemPrice() As Boolean
        ' The permission key is built from the full type name of CJH plus a suffix, so the right
        ' is granted per CJH rather than per line. For example, CJH in namespace N gives
        ' "N.CJH.OverridePrice".
        Dim action As String = String.Format("{0}.{1}", GetType(CJH).ToString(), "OverridePrice")
        Return velvatix.Security.Permission.isPermited(action)
    End Function

    Public Shared Function CanOverrideTaxRate() As Boolean
        ' Uses the same key scheme as CanOverrideItemPrice, with the suffix OverrideTaxRate.
        Dim action As String = String.Format("{0}.{1}", GetType(CJH).ToString(), "OverrideTaxRate")
        Return velvatix.Security.Permission.isPermited(action)
    End Function

#End Region

#Region " Events "

    ''' <summary>
    ''' Note: CJDLINE_PropertyChanged is different from ItemInfo_PropertyChanged
    ''' Ignore propertyChange handled by Formula
    ''' Calculate BATOTAL
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Friend Sub CJDLine_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        ' Every PropertyHasChanged on this line arrives here, because both constructors wire the
        ' handler. Setters raise events only when a value actually changes, so the cascade stops
        ' once values settle. Example chain: setting ItemCode sets Price, the "Price" branch sets
        ' Net and Tax, and the "Net" and "Tax" branches each set LineTotal.
        Select Case e.PropertyName
            Case "ItemCode"
                ' A description typed before the code is kept; only an empty description is filled
                ' from the item.
                If String.IsNullOrEmpty(_descriptn) Then
                    _descriptn = ItemInfo.Descriptn
                End If

                ' Writing the SmartFloat text directly raises no event, so the TaxRate branch does
                ' not run here. A VATRate of "10%" is stored as text "10".
                _value02.Text = ItemInfo.VATRate.Replace("%", String.Empty)         ' Default
                ' NetPrice is assigned to the string Price property by implicit conversion. The
                ' Price setter then raises "Price", and the Price branch computes Net and Tax.
                Price = ItemInfo.NetPrice           ' Formula trg _price Property

            Case "Quantity"
                ' Net is quantity times the stored price, and Tax is quantity times the item's
                ' TaxAmount rather than Net times the rate. For example, quantity 3, price 100 and
                ' TaxAmount 10 give Net 300 and Tax 30, each rounded by RoundBA in its setter.
                Net = Quantity * _price.Float
                Tax = Quantity * ItemInfo.TaxAmount

            Case "Price"
                ' Uses the same computation as the Quantity branch, so changing either price or
                ' quantity refreshes Net and Tax.
                Net = Quantity * _price.Float
                Tax = Quantity * ItemInfo.TaxAmount

            Case "TaxRate"
                ' Only a change made through TaxRate recomputes Tax from the rate: net 300 at rate
                ' 10 gives 300 * 10 / 100 = 30.
                Tax = (_value01.Float * _value02.Float) / 100

            Case "Tax"
                ' The line total is net plus tax, read from the fields after each setter has
                ' rounded them; Net 300 and Tax 30 give LineTotal 330. LineTotal raises
                ' "LineTotal", which no branch handles, and that ends the chain.
                LineTotal = _value01.Float + _value03.Float

            Case "Net"
                ' Computes the same sum as the Tax branch, so a change to either Net or Tax
                ' refreshes the total.
                LineTotal = _value01.Float + _value03.Float
        End Select
    End Sub

#End Region

#Region " Chark Property and Reference Code "
    'define group
    'for ItemsAnalysis use Formula rules
    'for Item Total, and Fee analysis use Binding rules => more complex
    'LQ>> has LQNumber and LQRatio for recalculate rules
#End Region

#Region " Char Public Properties "

    ''' <summary>
    ''' DataObjectField(True, False) marks LineNo as a key column that is not an identity column.
    ''' The value is set only by the constructor, FetchObject and CloneCJDLine.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property LineNo() As Integer
        Get
            ' CanReadProperty with True throws when the current user may not read the property;
            ' every getter here follows this pattern, and setters do the same through
            ' CanWriteProperty.
            CanReadProperty("LineNo", True)
            Return _lineNo

        End Get
    End Property

    Public Property ItemCode() As String
        Get
            CanReadProperty("ItemCode", True)
            Return _itemCode
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ItemCode", True)
            ' Nothing becomes an empty string, so neither Equals below nor hasAdhocItem ever sees
            ' Nothing.
            If Value Is Nothing Then Value = String.Empty
            ' The comparison uses the incoming text, while CR, LF and tab are removed only when
            ' storing, so a code pasted with line breaks is kept without them.
            If Not _itemCode.Equals(Value) Then
                _itemCode = Value.Replace(vbCr, "")
                _itemCode = _itemCode.Replace(vbLf, "")
                _itemCode = _itemCode.Replace(vbTab, "")
                ' PropertyHasChanged runs the ItemCode validation rules, marks the line dirty and
                ' raises the event that the handler's ItemCode branch reacts to.
                PropertyHasChanged("ItemCode")
            End If
        End Set
    End Property

    Public Property Descriptn() As String
        Get
            CanReadProperty("Descriptn", True)
            Return _descriptn
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Descriptn", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _descriptn.Equals(Value) Then
                _descriptn = Value
                PropertyHasChanged("Descriptn")
            End If
        End Set
    End Property

#Region " Quan, Price, Net Amount, Tax Amount, Total Amount "

    ''' <summary>
    ''' Quantity and QuantityStr share _quantity, and both raise "Quantity", so either path
    ''' recomputes Net and Tax.
    ''' </summary>
    Public Property Quantity() As Decimal
        Get
            CanReadProperty("Quantity", True)

            Return _quantity.Float
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("Quantity", True)

            ' SmartFloat.Equals is called with a Decimal here and with a String in QuantityStr;
            ' unchanged input raises nothing.
            If _quantity.Equals(Value) = False Then
                _quantity.Float = Value
                PropertyHasChanged("Quantity")
            End If
        End Set
    End Property

    Public Property QuantityStr() As String
        Get
            CanReadProperty("Quantity", True)

            Return _quantity.Text
        End Get
        Set(value As String)
            CanWriteProperty("Quantity", True)
            value = StrUtilities.Nz(value, 0)

            If _quantity.Equals(value) = False Then
                _quantity.Text = value

                PropertyHasChanged("Quantity")

            End If
        End Set
    End Property

    ''' <summary>
    ''' Price is exposed only as text, while the handler reads _price.Float for its arithmetic.
    ''' </summary>
    Public Property Price() As String
        Get
            CanReadProperty("Price", True)

            Return _price.Text
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Price", True)

            ' The text goes through StrUtilities.Nz with a fallback of 0 before it is compared and
            ' stored.
            value = StrUtilities.Nz(value, 0)

            If _price.Equals(value) = False Then
                _price.Text = value
                PropertyHasChanged("Price")
            End If
        End Set
    End Property

    Public Property Value01() As Decimal
        Get
            CanReadProperty("Value01", True)

            ' The Decimal getters of Value01, Value03 and Value04 return Float_BaseAmount, the
            ' same form AddInsertParameters saves. Net, Tax and LineTotal show the text or
            ' formatted form instead.
            Return _value01.Float_BaseAmount
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("Value01", True)

            If _value01.Equals(Value) = False Then
                _value01.Float = Value
                ' Amounts set through this setter and through Net, Value03, Tax, Value04 and
                ' LineTotal are rounded by AmountExtension.RoundBA right after storing. The
                ' ValueNNStr setters store text without this step.
                _value01.Float = AmountExtension.RoundBA(_value01.Float)
                PropertyHasChanged("Value01")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Net, Tax and LineTotal raise their own names, which the handler reacts to. Value01, Value03
    ''' and Value04 raise names it ignores, so setting those does not recompute the total.
    ''' </summary>
    Public Property Net() As String
        Get
            CanReadProperty("Net", True)

            Return _value01.Text
        End Get
        Set(value As String)
            CanWriteProperty("Net", True)

            If _value01.Equals(value) = False Then
                _value01.Text = value
                ' The text is parsed into Float first, and the rounded Float then replaces the
                ' parsed value regardless of how many digits were typed.
                _value01.Float = AmountExtension.RoundBA(_value01.Float)
                PropertyHasChanged("Net")
            End If
        End Set
    End Property

    Public Property Value02() As Decimal
        Get
            CanReadProperty("Value02", True)

            Return _value02.Float
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("Value02", True)

            If _value02.Equals(Value) = False Then
                _value02.Float = Value
                PropertyHasChanged("Value02")
            End If
        End Set
    End Property
    ''' <summary>
    ''' TaxRate is the text view of _value02. Only this setter raises "TaxRate", the name that makes
    ''' the handler recompute Tax from Net; Value02 and Value02Str raise other names.
    ''' </summary>
    Public Property TaxRate() As String
        Get
            CanReadProperty("TaxRate", True)

            Return _value02.Text
        End Get
        Set(value As String)
            CanWriteProperty("TaxRate", True)

            If _value02.Equals(value) = False Then
                _value02.Text = value
                PropertyHasChanged("TaxRate")
            End If
        End Set
    End Property

    Public Property Value03() As Decimal
        Get
            CanReadProperty("Value03", True)

            Return _value03.Float_BaseAmount
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("Value03", True)

            If _value03.Equals(Value) = False Then
                _value03.Float = Value
                _value03.Float = AmountExtension.RoundBA(_value03.Float)
                PropertyHasChanged("Value03")

            End If
        End Set
    End Property
    Public Property Tax() As String
        Get
            CanReadProperty("Tax", True)

            Return _value03.Text
        End Get
        Set(value As String)
            CanWriteProperty("Tax", True)

            If _value03.Equals(value) = False Then
                _value03.Text = value
                _value03.Float = AmountExtension.RoundBA(_value03.Float)
                PropertyHasChanged("Tax")

            End If
        End Set
    End Property

    Public Property Value04() As Decimal
        Get
            CanReadProperty("Value04", True)

            Return _value04.Float_BaseAmount
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("Value04", True)

            If _value04.Equals(Value) = False Then
                _value04.Float = Value
                _value04.Float = AmountExtension.RoundBA(_value04.Float)
                PropertyHasChanged("Value04")
            End If
        End Set
    End Property
    Public Property LineTotal() As String
        Get
            CanReadProperty("LineTotal", True)

            ' Returns the value formatted by Misc.FinanceNumberFormat rather than _value04.Text,
            ' so the shown text can differ from the stored text; the setter parses whatever text
            ' comes back.
            Return Misc.FinanceNumberFormat(_value04.Float)
        End Get
        Set(value As String)
            CanWriteProperty("LineTotal", True)

            If _value04.Equals(value) = False Then
                _value04.Text = value
                _value04.Float = AmountExtension.RoundBA(_value04.Float)
                PropertyHasChanged("LineTotal")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Value05 to Value10 hold plain decimals with no rounding, take no part in recalculation and
    ''' are saved as VALUE_05 to VALUE_10 without sign change.
    ''' </summary>
    Public Property Value05() As Decimal
        Get
            CanReadProperty("Value05", True)

            Return _value05.Float
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("Value05", True)

            If _value05.Equals(Value) = False Then
                _value05.Float = Value
                PropertyHasChanged("Value05")
            End If
        End Set
    End Property
    Public Property Value06() As Decimal
        Get
            CanReadProperty("Value06", True)

            Return _value06.Float
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("Value06", True)

            If _value06.Equals(Value) = False Then
                _value06.Float = Value
                PropertyHasChanged("Value06")
            End If
        End Set
    End Property
    Public Property Value07() As Decimal
        Get
            CanReadProperty("Value07", True)

            Return _value07.Float
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("Value07", True)

            If _value07.Equals(Value) = False Then
                _value07.Float = Value
                PropertyHasChanged("Value07")
            End If
        End Set
    End Property
    Public Property Value08() As Decimal
        Get
            CanReadProperty("Value08", True)

            Return _value08.Float
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("Value08", True)

            If _value08.Equals(Value) = False Then
                _value08.Float = Value
                PropertyHasChanged("Value08")
            End If
        End Set
    End Property
    Public Property Value09() As Decimal
        Get
            CanReadProperty("Value09", True)

            Return _value09.Float
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("Value09", True)

            If _value09.Equals(Value) = False Then
                _value09.Float = Value
                PropertyHasChanged("Value09")
            End If
        End Set
    End Property
    Public Property Value10() As Decimal
        Get
            CanReadProperty("Value10", True)

            Return _value10.Float
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("Value10", True)

            If _value10.Equals(Value) = False Then
                _value10.Float = Value
                PropertyHasChanged("Value10")

            End If
        End Set
    End Property

    ''' <summary>
    ''' Each ValueNNStr setter writes the SmartFloat text directly and raises its own name. The
    ''' handler reacts to none of these names, and no RoundBA is applied.
    ''' </summary>
    Public Property Value01Str() As String
        Get
            CanReadProperty("Value01Str", True)

            Return _value01.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value01Str", True)

            If _value01.Equals(Value) = False Then

                _value01.Text = Value
                PropertyHasChanged("Value01Str")

            End If
        End Set

    End Property

    Public Property Value02Str() As String
        Get
            CanReadProperty("Value02Str", True)

            Return _value02.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value02Str", True)
            If _value02.Equals(Value) = False Then
                _value02.Text = Value
                PropertyHasChanged("Value02Str")
            End If
        End Set
    End Property

    Public Property Value03Str() As String
        Get
            CanReadProperty("Value03Str", True)

            Return _value03.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value03Str", True)
            If _value03.Equals(Value) = False Then
                _value03.Text = Value
                PropertyHasChanged("Value03Str")
            End If
        End Set
    End Property

    Public Property Value04Str() As String
        Get
            CanReadProperty("Value04Str", True)

            Return _value04.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value04Str", True)
            If _value04.Equals(Value) = False Then
                _value04.Text = Value
                PropertyHasChanged("Value04Str")
            End If
        End Set
    End Property

    Public Property Value05Str() As String
        Get
            CanReadProperty("Value05Str", True)

            Return _value05.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value05Str", True)
            If _value05.Equals(Value) = False Then
                _value05.Text = Value
                PropertyHasChanged("Value05Str")
            End If
        End Set
    End Property

    Public Property Value06Str() As String
        Get
            CanReadProperty("Value06Str", True)

            Return _value06.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value06Str", True)
            If _value06.Equals(Value) = False Then
                _value06.Text = Value
                PropertyHasChanged("Value06Str")
            End If
        End Set
    End Property

    Public Property Value07Str() As String
        Get
            CanReadProperty("Value07Str", True)

            Return _value07.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value07Str", True)
            If _value07.Equals(Value) = False Then
                _value07.Text = Value
                PropertyHasChanged("Value07Str")
            End If
        End Set
    End Property

    Public Property Value08Str() As String
        Get
            CanReadProperty("Value08Str", True)

            Return _value08.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value08Str", True)
            If _value08.Equals(Value) = False Then
                _value08.Text = Value
                PropertyHasChanged("Value08Str")
            End If
        End Set
    End Property

    Public Property Value09Str() As String
        Get
            CanReadProperty("Value09Str", True)

            Return _value09.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value09Str", True)
            If _value09.Equals(Value) = False Then
                _value09.Text = Value
                PropertyHasChanged("Value09Str")
            End If
        End Set
    End Property

#End Region
    Public Property AnalT0() As String
        Get
            CanReadProperty("analT0", True)
            Return _analT0
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("AnalT0", True)
            If Value Is Nothing Then Value = String.Empty
            If _analT0.Equals(Value) = False Then
                _analT0 = Value
                PropertyHasChanged("AnalT0")
            End If
        End Set
    End Property

    ''' <summary>
    ''' SchoolId and AnalT0 read and write the same field, _analT0, but each raises only its own
    ''' property name, so a change made through one is not announced under the other.
    ''' </summary>
    Public Property SchoolId() As String
        Get
            CanReadProperty("SchoolId", True)
            Return _analT0
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("SchoolId", True)
            If Value Is Nothing Then Value = String.Empty
            If _analT0.Equals(Value) = False Then
                _analT0 = Value
                PropertyHasChanged("SchoolId")
            End If
        End Set
    End Property

    Public Property AnalT1() As String
        Get
            CanReadProperty("AnalT1", True)
            Return _analT1
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("AnalT1", True)
            If Value Is Nothing Then Value = String.Empty
            If _analT1.Equals(Value) = False Then
                _analT1 = Value
                PropertyHasChanged("AnalT1")
            End If
        End Set
    End Property

    Public Property AnalT2() As String
        Get
            CanReadProperty("AnalT2", True)
            Return _analT2
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("AnalT2", True)
            If Value Is Nothing Then Value = String.Empty
            If _analT2.Equals(Value) = False Then
                _analT2 = Value
                PropertyHasChanged("AnalT2")
            End If
        End Set
    End Property

    Public Property AnalT3() As String
        Get
            CanReadProperty("AnalT3", True)
            Return _analT3
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("AnalT3", True)
            If Value Is Nothing Then Value = String.Empty
            If _analT3.Equals(Value) = False Then
                _analT3 = Value
                PropertyHasChanged("AnalT3")
            End If
        End Set
    End Property

    Public Property AnalT4() As String
        Get
            CanReadProperty("AnalT4", True)
            Return _analT4
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("AnalT4", True)
            If Value Is Nothing Then Value = String.Empty
            If _analT4.Equals(Value) = False Then
                _analT4 = Value
                PropertyHasChanged("AnalT4")
            End If
        End Set
    End Property

    Public Property AnalT5() As String
        Get
            CanReadProperty("AnalT5", True)
            Return _analT5
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("AnalT5", True)
            If Value Is Nothing Then Value = String.Empty
            If _analT5.Equals(Value) = False Then
                _analT5 = Value
                PropertyHasChanged("AnalT5")
            End If
        End Set
    End Property

    Public Property AnalT6() As String
        Get
            CanReadProperty("AnalT6", True)
            Return _analT6
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("AnalT6", True)
            If Value Is Nothing Then Value = String.Empty
            If _analT6.Equals(Value) = False Then
                _analT6 = Value
                PropertyHasChanged("AnalT6")
            End If
        End Set
    End Property

    Public Property AnalT7() As String
        Get
            CanReadProperty("AnalT7", True)
            Return _analT7
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("AnalT7", True)
            If Value Is Nothing Then Value = String.Empty
            If _analT7.Equals(Value) = False Then
                _analT7 = Value
                PropertyHasChanged("AnalT7")
            End If
        End Set
    End Property

    Public Property AnalT8() As String
        Get
            CanReadProperty("AnalT8", True)
            Return _analT8
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("AnalT8", True)
            If Value Is Nothing Then Value = String.Empty
            If _analT8.Equals(Value) = False Then
                _analT8 = Value
                PropertyHasChanged("AnalT8")
            End If
        End Set
    End Property

    Public Property AnalT9() As String
        Get
            CanReadProperty("AnalT9", True)
            Return _analT9
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("AnalT9", True)
            If Value Is Nothing Then Value = String.Empty
            If _analT9.Equals(Value) = False Then
                _analT9 = Value
                PropertyHasChanged("AnalT9")
            End If
        End Set
    End Property

#End Region

#Region " Char Private Methods "
    ''' <summary>
    ''' GIA TRI DUY NHAT CUA LINE TRONG CJH
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function GetIdValue() As Object
        ' CSLA uses this value as the object's identity, so lines with the same LineNo count as
        ' the same object.
        Return _lineNo
    End Function

#End Region

#End Region

#Region " Char Factory Methods "

    ''' <summary>
    ''' Creates an empty child line; unlike the fetch path, no validation rules are checked here.
    ''' </summary>
    Friend Shared Function NewCJDLine(lineNo As Integer) As CJDLine

        Return New CJDLine(lineNo)

    End Function

    ''' <summary>
    ''' Builds a line from the row the reader is currently positioned on; the caller advances the
    ''' reader.
    ''' </summary>
    Friend Shared Function GetCJDLine(ByVal dr As Csla.Data.SafeDataReader) As CJDLine

        Return New CJDLine(dr)

    End Function

    Private Sub New(ByVal lineNo As Integer)
        ' MarkAsChild makes the line a child object that is saved through its parent rather than
        ' on its own.
        MarkAsChild()
        _lineNo = lineNo
        ' Subscribing to its own PropertyChanged is what drives the calculation cascade in
        ' CJDLine_PropertyChanged.
        AddHandler PropertyChanged, AddressOf CJDLine_PropertyChanged
    End Sub

    Private Sub New(ByVal dr As Csla.Data.SafeDataReader)
        MarkAsChild()
        Fetch(dr)
        ' The handler is attached after Fetch, so loading and the initial rule check run without
        ' it; FetchObject writes fields directly and raises no events either way.
        AddHandler PropertyChanged, AddressOf CJDLine_PropertyChanged
    End Sub

    Private Sub Fetch(ByVal dr As Csla.Data.SafeDataReader)
        ' After loading, MarkOld clears IsNew and IsDirty, so an unchanged fetched line is skipped
        ' by Insert and Update.
        FetchObject(dr)
        ' mark old
        MarkOld()
        ' check all object rules and property rules
        ValidationRules.CheckRules()
    End Sub

    Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)

        ' Column names match the stored procedure parameters in AddInsertParameters. String
        ' columns are trimmed, so trailing padding never reaches ItemCode comparisons or the
        ' IRInfoList lookup.
        _lineNo = dr.GetInt32("LINE_NO")
        _itemCode = dr.GetString("ITEM_CODE").Trim()
        _descriptn = dr.GetString("DESCRIPTN").Trim()
        ' Amounts are loaded through Float, bypassing the setters, so loading applies no RoundBA
        ' and starts no recalculation.
        _quantity.Float = dr.GetDecimal("QUANTITY")
        _price.Float = dr.GetDecimal("PRICE")
        _value01.Float = dr.GetDecimal("VALUE_01")
        _value02.Float = dr.GetDecimal("VALUE_02")
        _value03.Float = dr.GetDecimal("VALUE_03")
        _value04.Float = dr.GetDecimal("VALUE_04")
        _value05.Float = dr.GetDecimal("VALUE_05")
        _value06.Float = dr.GetDecimal("VALUE_06")
        _value07.Float = dr.GetDecimal("VALUE_07")
        _value08.Float = dr.GetDecimal("VALUE_08")
        _value09.Float = dr.GetDecimal("VALUE_09")
        _value10.Float = dr.GetDecimal("VALUE_10")
        _analT0 = dr.GetString("ANAL_T0").Trim()
        _analT1 = dr.GetString("ANAL_T1").Trim()
        _analT2 = dr.GetString("ANAL_T2").Trim()
        _analT3 = dr.GetString("ANAL_T3").Trim()
        _analT4 = dr.GetString("ANAL_T4").Trim()
        _analT5 = dr.GetString("ANAL_T5").Trim()
        _analT6 = dr.GetString("ANAL_T6").Trim()
        _analT7 = dr.GetString("ANAL_T7").Trim()
        _analT8 = dr.GetString("ANAL_T8").Trim()
        _analT9 = dr.GetString("ANAL_T9").Trim()

    End Sub

#End Region

#Region " Char Data Access "

    ' Insert/Update PDS rows
    ' Delete

#Region " Insert "

    Friend Sub Insert(cn As SqlClient.SqlConnection, parent As CJH)
        ' Clean lines are skipped, so calling Insert on every line writes only the changed ones.
        If Not IsDirty Then Exit Sub

        ' After the write, MarkOld clears the new and dirty flags, so a later save without edits
        ' does nothing.
        ExecuteInsert(cn, parent)

        ' mark old
        MarkOld()
    End Sub

    Private Sub ExecuteInsert(ByVal cn As SqlClient.SqlConnection, ByVal parent As CJH)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand

            cm.CommandType = CommandType.StoredProcedure
            If parent.toDo <= CJH.CJAction.deleteCJ Then    ' IMPORTANT to select CJD_HOLD table
                cm.CommandText = "psm_CJD{XXX}HOLD_InsertUpdate"
            Else
                cm.CommandText = "psm_CJD{XXX}_InsertUpdate"
            End If
            ' The {XXX} placeholder is replaced with the current BE code, giving each code its own
            ' procedures; code AB gives psm_CJDABHOLD_InsertUpdate.
            cm.CommandText = cm.CommandText.Replace("{XXX}", Context.velvatixContext.CurrentBECode)

            AddInsertParameters(cm, parent)

            cm.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub AddInsertParameters(ByVal cm As SqlClient.SqlCommand, ByVal parent As CJH)
        ' Sign multiplier: 1 normally, and -1 only when the parent is posting a journal whose type
        ' is a reversal.
        Dim instanceIndex As Integer = 1
        If parent.toDo = CJH.CJAction.postCJ Then
            If parent.JrnalTypeInfo.Reversal Then
                instanceIndex = -1
            End If
        End If
        With cm.Parameters
            .AddWithValue("@JRNAL_NO", parent.JrnalNo)
            .AddWithValue("@LINE_NO", _lineNo)
            .AddWithValue("@ITEM_CODE", _itemCode)
            .AddWithValue("@DESCRIPTN", _descriptn)
            ' Only quantity and the amounts VALUE_01, VALUE_03 and VALUE_04 are multiplied; price
            ' and rate stay as they are. A reversal line with quantity 3, price 100, net 300, tax
            ' 30 and total 330 is saved as -3, 100, -300, -30 and -330.
            .AddWithValue("@QUANTITY", _quantity.Float * instanceIndex)
            .AddWithValue("@PRICE", _price.Float)
            ' Amounts are sent as Float_BaseAmount, matching what the Decimal getters return.
            .AddWithValue("@VALUE_01", _value01.Float_BaseAmount * instanceIndex)
            .AddWithValue("@VALUE_02", _value02.Float)
            .AddWithValue("@VALUE_03", _value03.Float_BaseAmount * instanceIndex)
            .AddWithValue("@VALUE_04", _value04.Float_BaseAmount * instanceIndex)
            .AddWithValue("@VALUE_05", _value05.Float)
            .AddWithValue("@VALUE_06", _value06.Float)
            .AddWithValue("@VALUE_07", _value07.Float)
            .AddWithValue("@VALUE_08", _value08.Float)
            .AddWithValue("@VALUE_09", _value09.Float)
            .AddWithValue("@VALUE_10", _value10.Float)
            .AddWithValue("@ANAL_T0", _analT0)
            .AddWithValue("@ANAL_T1", _analT1)
            .AddWithValue("@ANAL_T2", _analT2)
            .AddWithValue("@ANAL_T3", _analT3)
            .AddWithValue("@ANAL_T4", _analT4)
            .AddWithValue("@ANAL_T5", _analT5)
            .AddWithValue("@ANAL_T6", _analT6)
            .AddWithValue("@ANAL_T7", _analT7)
            .AddWithValue("@ANAL_T8", _analT8)
            .AddWithValue("@ANAL_T9", _analT9)

        End With
    End Sub

#End Region

#Region " Update "
    Friend Sub Update(cn As SqlClient.SqlConnection, parent As CJH)
        If Not IsDirty Then Exit Sub

        If IsDirty Then
            ' Changed lines are written, then MarkOld clears the dirty flag so a repeated save
            ' skips them.
            ExecuteUpdate(cn, parent)
            MarkOld()
        End If

    End Sub

    ''' <summary>
    ''' Uses the same procedure selection, BE code substitution and parameters as ExecuteInsert.
    ''' </summary>
    Private Sub ExecuteUpdate(ByVal cn As SqlClient.SqlConnection, ByVal parent As CJH)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            If parent.toDo <= CJH.CJAction.deleteCJ Then    ' IMPORTANT to select CJD_HOLD table
                cm.CommandText = "psm_CJD{XXX}HOLD_InsertUpdate"
            Else
                cm.CommandText = "psm_CJD{XXX}_InsertUpdate"
            End If
            cm.CommandText = cm.CommandText.Replace("{XXX}", Context.velvatixContext.CurrentBECode)

            AddInsertParameters(cm, parent)

            cm.ExecuteNonQuery()
        End Using
    End Sub
#End Region

#Region " Delete "
    Friend Sub DeleteSelf(ByVal cn As SqlClient.SqlConnection, parent As CJH)

        ' Lines with no pending change are left alone. Lines never saved are also skipped, so no
        ' delete is sent for a row that was never inserted.
        If Not IsDirty Then Exit Sub
        If IsNew Then Exit Sub

        ' Afterwards the line is marked new, so saving it again would go through Insert.
        ExecuteDelete(cn, parent)

        ' mark new
        MarkNew()
    End Sub

    Private Sub ExecuteDelete(ByVal cn As SqlClient.SqlConnection, parent As CJH)

        If parent.toDo <= CJH.CJAction.deleteCJ Then
            Using cm As SqlClient.SqlCommand = cn.CreateCommand
                With cm
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "psm_CJD{XXX}HOLD_Delete"
                    .CommandText = .CommandText.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
                    ' The row to delete is identified by the parent's journal number together with
                    ' this line's number.
                    .Parameters.AddWithValue("@JRNAL_NO", parent.JrnalNo)
                    .Parameters.AddWithValue("@LINE_NO", _lineNo)

                    .ExecuteNonQuery()
                End With
            End Using
        End If
    End Sub

#End Region

#End Region

End Class
