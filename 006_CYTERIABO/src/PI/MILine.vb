' Represents one stock movement line as a CSLA child object: it is loaded from XML attributes or
' copied from an IA row, validated by rules whose needs come from the movement type's MDInfo, and
' written through stored procedures on the parent MI's connection and transaction. MDInfo for
' _mvmntType decides the sign of quantities and values (receipt positive, issue or transfer
' negative), which balances are touched, and which fields are required. prepareDBValues must run
' before Insert or Update, because AddInsertParameters sends _status, _updtePhys and _updteOrdr,
' which only it fills. QuantityValidator reads _runningQty and _suppressNegativeBalance, which are
' set from outside the rule.
Imports velvatix
Imports velvatix.Helper
Imports velvatix.Helper.Message
Imports velvatix.Helper.SatResourceProxy
Imports Csla
Imports Csla.Validation
Imports velvatix.Data
Imports CYTERIA.BO.PB
Imports CYTERIA.BO.LA
Imports System.Data.SqlClient


Namespace PI
<Serializable()> Partial Public Class MILine
    Inherits BusinessBase(Of MILine)
    Implements ICurrencyConvertable

    ''' <summary>
    ''' Indicator codes compared with MDInfo.Rit to choose a sign: "R" is kept positive, while "I"
    ''' and "T" are made negative.
    ''' </summary>
    Private Const STR_Transfer As String = "T"
    Private Const STR_Receipt As String = "R"
    Private Const STR_Issue As String = "I"
    ''' <summary>
    ''' Resource key passed to ResStr for the negative-balance message built in QuantityValidator.
    ''' </summary>
    Private Const STR_OVERFREEBALANCE As String = "OVERFREEBALANCE"

    Private _mvmntRef As String = String.Empty
    ''' <summary>
    ''' Friend so other code in the assembly can number lines directly. It is sent zero-padded to
    ''' four digits, so 7 becomes "0007".
    ''' </summary>
    Friend _mvmntLine As Integer
    Private _mmKeyId As String = String.Empty
    Private _location As String = String.Empty
    Private _itemCode As String = String.Empty
    Private _mvmntDate As SmartDate
    Private _sequence As Integer
    Private _status As String = String.Empty
    ''' <summary>
    ''' Copy of the movement type's Rit, filled by prepareDBValues or the IA constructor. The RiInd
    ''' property does not read it; it always reads MDInfo.
    ''' </summary>
    Friend _riInd As String = String.Empty
    Friend _batchLine As Integer
    Private _recptRef As String = String.Empty
    ''' <summary>
    ''' Held as entered, whatever its sign. SQuantity and AbsQuantity apply the sign taken from the
    ''' movement type.
    ''' </summary>
    Private _quantity As New SmartFloat(0D)
    ''' <summary>
    ''' Friend so the IA constructor and others can share it. prepareDBValues forces its sign
    ''' through DecorateValueSign before writing.
    ''' </summary>
    Friend _stdValue As New SmartFloat(0D)
    Friend _latValue As New SmartFloat(0D)
    Friend _aveValue As New SmartFloat(0D)
    Private _period As New SmartPeriod
    Private _units As String = String.Empty
    Friend _mvmntType As String = String.Empty
    Private _updtePhys As String = String.Empty
    Private _updteOrdr As String = String.Empty
    Private _allocRef As String = String.Empty
    Private _auditDate As SmartDate
    Private _serialIdx As String = String.Empty
    Private _linkedText As String = String.Empty
    Private _idEntered As String = String.Empty
    Private _idAlloc As String = String.Empty
    Private _accntCode As String = String.Empty
    Private _assetCode As String = String.Empty
    Private _assetSub As String = String.Empty
    Private _analM0 As String = String.Empty
    Private _analM1 As String = String.Empty
    Private _analM2 As String = String.Empty
    Private _analM3 As String = String.Empty
    Private _analM4 As String = String.Empty
    Private _analM5 As String = String.Empty
    Private _analM6 As String = String.Empty
    Private _analM7 As String = String.Empty
    Private _analM8 As String = String.Empty
    Private _analM9 As String = String.Empty
    Private _origLineNo As String = String.Empty
    Private _poValue As Decimal
    ''' <summary>
    ''' Each CostN/ValueN pair holds a unit cost and its signed extension. ValueN is recalculated
    ''' only when the matching CostN setter sees a new value.
    ''' </summary>
    Private _cost1 As New SmartFloat(0D)
    Private _Value1 As New SmartFloat(0D)
    Private _cost2 As New SmartFloat(0D)
    Private _Value2 As New SmartFloat(0D)
    Private _cost3 As New SmartFloat(0D)
    Private _Value3 As New SmartFloat(0D)


#Region " Properties "
    Public Property MvmntRef() As String
        Get
            Return _mvmntRef
        End Get
        Set(ByVal value As String)
            ' This guard and the Equals check below recur in every string setter: Nothing becomes
            ' an empty string, and an equal value leaves the field untouched.
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _mvmntRef.Equals(value) Then
                _mvmntRef = value
            End If
        End Set
    End Property

    Public Property MvmntLine() As Integer
        Get
            ' Nz on a non-nullable Integer always returns the field itself, so an unset line reads
            ' as 0.
            Return Nz(_mvmntLine, 0)
        End Get
        Set(ByVal Value As Integer)
            ' Formats to four digits before storing, so 12 is stored as "0012" and converted back
            ' to 12 by the Integer field.
            _mvmntLine = String.Format("{0:0000}", Value)
        End Set
    End Property

    Public Property MvmntDate() As String
        Get
            ' Exposed as text through SmartDate. SDate gives the raw SmartDate for currency
            ' conversion.
            Return _mvmntDate.Text
        End Get
        Set(ByVal value As String)
            ' Nz turns Nothing into an empty string before the SmartDate comparison and
            ' assignment.
            value = Nz(value, String.Empty)
            If Not _mvmntDate.Equals(value) Then
                _mvmntDate.Text = value
            End If
        End Set
    End Property

    Public Function SDate() As SmartDate Implements ICurrencyConvertable.SDate
        Return _mvmntDate
    End Function

    ''' <summary>
    ''' Text form of the SmartPeriod. SPeriod hands the underlying object to ICurrencyConvertable
    ''' callers.
    ''' </summary>
    Public Property Period() As String
        Get
            Return _period.Text
        End Get
        Set(ByVal value As String)
            value = Nz(value, String.Empty)
            If Not _period.Equals(value) Then
                _period.Text = value
            End If
        End Set
    End Property

    Public Function SPeriod() As SmartPeriod Implements ICurrencyConvertable.SPeriod
        Return _period
    End Function
    Public Property ItemCode() As String
        Get
            ' Returns a trimmed code, but the field keeps the value exactly as set. ItemInfo and
            ' ItemLocationKey use the stored field.
            Return _itemCode.Trim
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _itemCode.Equals(value) Then
                _itemCode = value
            End If
        End Set
    End Property

    Public Function ItemInfo() As IRInfo
        ' Looks up the item record on every call; Units, prepareDBValues and the quantity message
        ' all go through it.
        Return IRInfoList.GetIRinfo(_itemCode)
    End Function

    Public Property Location() As String
        Get
            Return _location
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _location.Equals(value) Then
                _location = value
            End If
        End Set
    End Property

    Public Property BatchLine() As Integer
        Get
            Return Nz(_batchLine, 0)
        End Get
        Set(ByVal value As Integer)
            If Not _batchLine.Equals(value) Then
                _batchLine = value
            End If
        End Set
    End Property

    Public Property RecptRef() As String
        Get
            Return _recptRef
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _recptRef.Equals(value) Then
                _recptRef = value
            End If
        End Set
    End Property

    Public ReadOnly Property Units() As String
        Get
            ' Read live from the item record, unlike _units. _units is what gets written, and it
            ' is filled by prepareDBValues or FetchObject.
            Return ItemInfo.UnitStock
        End Get
    End Property

    Public Property MvmntType() As String
        Get
            ' Trimmed on read. MvmntTypeInfo looks up MDInfo with the untrimmed field.
            Return _mvmntType.Trim
        End Get
        Set(ByVal value As String)
            value = Nz(value, String.Empty)
            If Not _mvmntType.Equals(value) Then
                _mvmntType = value
            End If
        End Set
    End Property

    Public ReadOnly Property MvmntTypeInfo() As MDInfo
        Get
            ' Every movement-type rule in this class (sign, balance flags, required fields,
            ' analysis needs) goes through this lookup.
            Return MDInfoList.GetMDinfo(_mvmntType)
        End Get
    End Property

    Public ReadOnly Property RiInd() As String
        'to return R or I or T
        Get
            ' Always taken from the current movement type, so changing MvmntType changes the sign
            ' of SQuantity and of every signed value.
            Return MvmntTypeInfo.Rit
        End Get
    End Property

    Public ReadOnly Property UpdtePhys() As Boolean
        'to return True or False
        Get
            ' True when the movement type changes physical stock. UpdateInventoryBalance then
            ' sends the signed quantity as @PHYSICAL.
            Return MvmntTypeInfo.PhBalance
        End Get
    End Property

    Public ReadOnly Property UpdteOrdr() As Boolean
        'to return True or False
        Get
            ' True when the movement type changes the on-order balance. UpdateInventoryBalance
            ' then sends the negated signed quantity as @ON_ORDER.
            Return MvmntTypeInfo.OrderBalance
        End Get
    End Property

    Public Property AllocRef() As String
        Get
            Return _allocRef
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _allocRef.Equals(value) Then
                _allocRef = value
            End If
        End Set
    End Property

    Public Property AuditDate() As String
        Get
            Return _auditDate.Text
        End Get
        Set(ByVal value As String)
            ' Unlike the other string setters, this one does not map Nothing to an empty string
            ' first.
            If Not _auditDate.Equals(value) Then
                _auditDate.Text = value
            End If
        End Set
    End Property

    Public Property IdAlloc() As String
        Get
            Return _idAlloc
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _idAlloc.Equals(value) Then
                _idAlloc = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Also used by ICurrencyConvertable, so currency conversion sees the same account code that
    ''' AccountValidator checks.
    ''' </summary>
    Public Property AccntCode() As String Implements ICurrencyConvertable.AccntCode
        Get
            Return _accntCode
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _accntCode.Equals(value) Then
                _accntCode = value
            End If
        End Set
    End Property

    Public Property AssetCode() As String
        Get
            Return _assetCode
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _assetCode.Equals(value) Then
                _assetCode = value
            End If
        End Set
    End Property

    Public Property AssetSub() As String
        Get
            Return _assetSub
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _assetSub.Equals(value) Then
                _assetSub = value
            End If
        End Set
    End Property

    Public Property AnalM0() As String
        Get
            Return _analM0
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _analM0.Equals(value) Then
                _analM0 = value
            End If
        End Set
    End Property

    Public Property AnalM1() As String
        Get
            Return _analM1
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _analM1.Equals(value) Then
                _analM1 = value
            End If
        End Set
    End Property

    Public Property AnalM2() As String
        Get
            Return _analM2
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _analM2.Equals(value) Then
                _analM2 = value
            End If
        End Set
    End Property

    Public Property AnalM3() As String
        Get
            Return _analM3
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _analM3.Equals(value) Then
                _analM3 = value
            End If
        End Set
    End Property

    Public Property AnalM4() As String
        Get
            Return _analM4
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _analM4.Equals(value) Then
                _analM4 = value
            End If
        End Set
    End Property

    Public Property AnalM5() As String
        Get
            Return _analM5
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _analM5.Equals(value) Then
                _analM5 = value
            End If
        End Set
    End Property

    Public Property AnalM6() As String
        Get
            Return _analM6
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _analM6.Equals(value) Then
                _analM6 = value
            End If
        End Set
    End Property

    Public Property AnalM7() As String
        Get
            Return _analM7
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _analM7.Equals(value) Then
                _analM7 = value
            End If
        End Set
    End Property

    Public Property AnalM8() As String
        Get
            Return _analM8
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _analM8.Equals(value) Then
                _analM8 = value
            End If
        End Set
    End Property

    Public Property AnalM9() As String
        Get
            Return _analM9
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _analM9.Equals(value) Then
                _analM9 = value
            End If
        End Set
    End Property

#End Region

#Region " Read-only Calculations "

    ''' <summary>
    ''' Rounds with RoundBV and then drops the sign, so a stored -3.456 first rounds and then
    ''' becomes positive.
    ''' </summary>
    Public Function AbsQuantity() As Decimal
        'to returns quantity always 0 or positive
        Return Math.Abs(_quantity.Float.RoundBV)
    End Function
    Public Function SQuantity() As Decimal
        'to returns quantity, if stock reduced, returns negative
        Dim val As Decimal
        ' Example: a quantity of 5 gives 5 for a receipt, and -5 for an issue or a transfer. Any
        ' other indicator leaves val at its default of 0.
        Select Case RiInd
            Case STR_Receipt
                val = AbsQuantity()
            Case STR_Issue, STR_Transfer
                val = AbsQuantity() * -1
            Case Else
                'Do Nothing - should throw an exception here
        End Select

        Return val
    End Function

#End Region

#Region " Methods "

    Protected Overrides Function GetIdValue() As Object
        Return String.Format("{0}:{1}:{2}", _mvmntRef, _mvmntLine, _batchLine)
    End Function

    Friend Function ItemLocationKey() As String
        ' Key made of item and location, so lines for the same stock bucket can be grouped.
        Return String.Format("{0}:{1}", _itemCode, _location)
    End Function

    Public Property StdValue() As Decimal
        Get
            ' Every read and write of the three valuations passes through RoundBV, so the stored
            ' values are already rounded.
            Return _stdValue.Float.RoundBV
        End Get
        Set(ByVal value As Decimal)
            _stdValue.Float = value.RoundBV
        End Set
    End Property

    Public Property LatValue() As Decimal
        Get
            Return _latValue.Float.RoundBV
        End Get
        Set(ByVal value As Decimal)
            _latValue.Float = value.RoundBV
        End Set
    End Property

    Public Property AveValue() As Decimal
        Get
            Return _aveValue.Float.RoundBV
        End Get
        Set(ByVal value As Decimal)
            _aveValue.Float = value.RoundBV
        End Set
    End Property
    Public Property Quantity() As String
        Get
            ' Returned unrounded as five-decimal text. QTY gives the rounded form.
            Return _quantity.Float.ToDecimal5
        End Get
        Set(ByVal value As String)
            value = Nz(value, String.Empty)
            If Not _quantity.Equals(value) Then
                ' Parsed by SmartFloat from text. It is not re-validated here; CheckQuantity
                ' reruns the Quantity rule.
                _quantity.Text = value
            End If
        End Set
    End Property

    Public ReadOnly Property QTY() As String
        Get
            Return _quantity.Float.RoundBV.ToDecimal5
        End Get
    End Property


    Public Property Cost1() As String
        Get
            Return _cost1.Text
        End Get
        Set(ByVal value As String)
            value = Nz(value, String.Empty)
            If Not _cost1.Equals(value) Then
                _cost1.Text = value
                ' Extends cost by the signed quantity at the moment of the change. A cost of 2.5
                ' on a receipt of 4 gives 10, and on an issue of 4 gives -10. Changing the
                ' quantity later does not recalculate Value1.
                _Value1.Float = _cost1.Float * SQuantity
            End If
        End Set
    End Property


    Public Property Cost2() As String
        Get
            Return _cost2.Text
        End Get
        Set(ByVal value As String)
            value = Nz(value, String.Empty)
            If Not _cost2.Equals(value) Then
                _cost2.Text = value
                _Value2.Float = _cost2.Float * SQuantity
            End If
        End Set
    End Property

    Public Property Cost3() As String
        Get
            Return _cost3.Text
        End Get
        Set(ByVal value As String)
            value = Nz(value, String.Empty)
            If Not _cost3.Equals(value) Then
                _cost3.Text = value
                _Value3.Float = _cost3.Float * SQuantity
            End If
        End Set
    End Property

    Public ReadOnly Property SValue1() As Decimal
        Get
            Dim val As Decimal
            ' Re-signs Value1 from the current indicator, whatever sign it was stored with. An
            ' unknown indicator returns 0.
            Select Case RiInd
                Case STR_Receipt
                    val = Math.Abs(_Value1.Float)
                Case STR_Issue, STR_Transfer
                    val = Math.Abs(_Value1.Float) * -1
                Case Else
                    'do nothing
            End Select
            Return val
        End Get
    End Property

    Private Sub DecorateValueSign(ByRef value As SmartFloat)
        ' Any indicator other than "R" gives a negative value. A valuation of 12 becomes -12 for
        ' an issue, and -12 becomes 12 for a receipt. Unlike SQuantity, an unknown indicator is
        ' therefore treated as negative.
        If RiInd = STR_Receipt Then
            value.Float = Math.Abs(value.Float)
        Else
            value.Float = Math.Abs(value.Float) * -1
        End If
    End Sub


    ''' <summary>
    ''' Freezes the movement-type flags, the status and the stock unit into fields, and signs the
    ''' three valuations. AddInsertParameters reads these fields, so this must run before Insert or
    ''' Update.
    ''' </summary>
    Friend Sub prepareDBValues(ByVal parent As MI)
        Dim mvmntConvention As MDInfo = MvmntTypeInfo
        _riInd = mvmntConvention.Rit
        DecorateValueSign(_stdValue)
        DecorateValueSign(_latValue)
        DecorateValueSign(_aveValue)
        _updtePhys = mvmntConvention.PhBalanceYN
        _updteOrdr = mvmntConvention.OrderBalanceYN
        ' Status comes from ICContext for this line and is sent as @STATUS.
        _status = ICContext.GetStatus(Me)
        _units = ItemInfo.UnitStock
    End Sub

    Friend Sub CheckRules()
        ' Runs every registered rule except Quantity. Quantity depends on _runningQty and is
        ' checked through CheckQuantity or SuppressNegativeQuatityBrokenRule.
        ValidationRules.CheckRules("MvmntType")
        ValidationRules.CheckRules("ItemCode")
        ValidationRules.CheckRules("Period")
        ValidationRules.CheckRules("MvmntDate")
        ValidationRules.CheckRules("MvmntRef")
        ValidationRules.CheckRules("Location")
        ValidationRules.CheckRules("AssetCode")
        ValidationRules.CheckRules("AccntCode")
        ValidationRules.CheckRules("RecptRef")
        ValidationRules.CheckRules("AuditDate")
        ValidationRules.CheckRules("AnalM0")
        ValidationRules.CheckRules("AnalM1")
        ValidationRules.CheckRules("AnalM2")
        ValidationRules.CheckRules("AnalM3")
        ValidationRules.CheckRules("AnalM4")
        ValidationRules.CheckRules("AnalM5")
        ValidationRules.CheckRules("AnalM6")
        ValidationRules.CheckRules("AnalM7")
        ValidationRules.CheckRules("AnalM8")
        ValidationRules.CheckRules("AnalM9")
    End Sub
    ''' <summary>
    ''' While True, QuantityValidator passes at once. SuppressNegativeQuatityBrokenRule raises it
    ''' only for the length of a single rule check.
    ''' </summary>
    Private _suppressNegativeBalance As Boolean
    Friend Sub SuppressNegativeQuatityBrokenRule()
        ' Rerunning the rule with the flag set makes it pass, which clears any broken Quantity
        ' rule already recorded. Resetting the flag afterwards means later checks judge the
        ' balance normally again.
        _suppressNegativeBalance = True
        ValidationRules.CheckRules("Quantity")
        _suppressNegativeBalance = False
    End Sub

    Friend Sub CheckQuantity()
        ValidationRules.CheckRules("Quantity")
    End Sub
    ''' <summary>
    ''' Running balance for this line's item and location. It is assigned from elsewhere in the
    ''' assembly before CheckQuantity; QuantityValidator treats a negative value as over-issue.
    ''' </summary>
    Friend _runningQty As Decimal

    Friend Shared Function QuantityValidator(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
        Dim line As MILine = Target
        ' Only movements that touch physical stock and are not receipts can break this rule.
        If line._suppressNegativeBalance Then Return True
        Dim mdinfo As MDInfo = line.MvmntTypeInfo
        If Not mdinfo.PhBalance Then Return True
        If mdinfo.Rit = STR_Receipt Then Return True
        If line._runningQty < 0 Then
            ' Shows the item, location, the figure _runningQty minus SQuantity, and the stock
            ' unit. If _runningQty already includes this line, this is the balance before it: a
            ' running -3 after an issue of 5 shows 2.
            e.Description = String.Format(ResStr(STR_OVERFREEBALANCE), _
                                       line.ItemCode, line.Location, _
                                       line._runningQty - line.SQuantity, _
                                       line.ItemInfo.UnitStock)
            Return False
        End If

        Return True
    End Function

    Private Shared Function AssetValidator(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
        Return True
    End Function

    Private Shared Function AccountValidator(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
        Dim myMvtInfo As MILine = CType(Target, MILine)
        ' The account is required, and must be a live account code, only when the movement type
        ' asks for an account on each line.
        If Not myMvtInfo.MvmntTypeInfo.AccntPerLine Then Return True
        Return (CommonRules.StringRequired(Target, e) AndAlso _
                CAInfoList.ContainsLiveCode(Target, e))
    End Function

    Private Shared Function AuditDateValidator(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
        Dim myMvtInfo As MILine = CType(Target, MILine)
        ' The audit date is required only when the movement type's AuditDate flag is set.
        If myMvtInfo.MvmntTypeInfo.AuditDate Then
            Return CommonRules.StringRequired(Target, e)
        End If
        Return True
    End Function

    Private Shared Function RecptRefValidator(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
        Dim myMvtInfo As MILine = CType(Target, MILine)
        ' The receipt reference is required only when the movement type's ReceiptRef flag is set.
        If myMvtInfo.MvmntTypeInfo.ReceiptRef Then
            Return CommonRules.StringRequired(Target, e)
        End If
        Return True
    End Function

    Private Shared Function MValidator(Of T As MILine, _
            R As AnalRuleArg)(ByVal Target As T, ByVal e As R) As Boolean

        Dim s As String
        Dim myMvtInfo As MILine = CType(Target, MILine)
        ' Rule names containing "ToAnalM" are checked only for transfers. The AnalMn rules
        ' registered below do not contain that text, so they always go on.
        If myMvtInfo.RiInd <> "T" And e.PropertyName.Contains("ToAnalM") Then
            Return True
        End If
        Dim MCat As String = e.AnalysisCategory
        ' Skipped when the category is unknown or the movement type does not need it.
        If Not myMvtInfo.NeedM(MCat) Then Return True


        Dim ndi As NDInfo = Nothing
        ' ContainsCode also hands back the NDInfo for the category, which supplies the input
        ' pattern, a sample value and the NonValidated flag.
        If Not NDInfoList.ContainsCode(MCat, ndi) Then Return True

        ' Reads the property named in the rule argument by late binding, so one validator serves
        ' AnalM0 through AnalM9.
        s = CallByName(Target, e.PropertyName, CallType.Get)

        ' An empty InputRule skips the pattern test. Otherwise a mismatch fails with a message
        ' showing ndi.Sample.
        If Not String.IsNullOrEmpty(ndi.InputRule) AndAlso _
            Not s.MatchesRegExp(ndi.InputRule) Then
            e.Description = String.Format( _
                "Bạn phải nhập giá trị giống như: {0}", ndi.Sample)
            Return False
        End If
        ' Categories marked NonValidated accept any value that matches the pattern. The others
        ' must also be a live code in NCInfoList.
        If ndi.NonValidated Then
            Return True
        Else
            Return NCInfoList.ContainsLiveCode(Target, e)
        End If

    End Function

    ''' <summary>
    ''' Checks the category exists in NDInfoList before asking the movement type, so an unknown
    ''' category counts as not needed.
    ''' </summary>
    Private Function NeedM(ByVal MCategory As String) As Boolean
        If Not NDInfoList.ContainsCode(MCategory) Then Return False
        Return MvmntTypeInfo.NeedM(MCategory)
    End Function

    Private Sub AddSharedCommonRules()

        ' Priority 0 holds the required checks and priority 1 holds the lookups. Under CSLA's
        ' default processing, a broken priority-0 rule stops the higher priorities, so a lookup
        ' runs only on a non-empty value.
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "MvmntType", 0)
        ValidationRules.AddRule(AddressOf MDInfoList.ContainsCode, "MvmntType", 1)
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "MvmntRef", 0)
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Location", 0)
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "MvmntDate", 0)
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Period", 0)
        ValidationRules.AddRule(AddressOf LOInfoList.ContainsCode, "Location", 1)
        ValidationRules.AddRule(AddressOf LDInfo.ContainsValidDate, "MvmntDate", 1)
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "ItemCode", 0)
        ValidationRules.AddRule(AddressOf IRInfoList.ContainsCode, "ItemCode", 1)
        ' Priority 2 places the balance check after the lower priorities on the Quantity property.
        ValidationRules.AddRule(AddressOf QuantityValidator, "Quantity", 2)
        ValidationRules.AddRule(AddressOf AssetValidator, "AssetCode")
        ValidationRules.AddRule(AddressOf AccountValidator, "AccntCode")
        ValidationRules.AddRule(AddressOf AuditDateValidator, "AuditDate")
        ValidationRules.AddRule(AddressOf RecptRefValidator, "RecptRef")
        ' Each AnalRuleArg pairs a property name with its analysis category (AnalM0 with "M0", and
        ' so on), which MValidator reads as e.PropertyName and e.AnalysisCategory.
        ValidationRules.AddRule(Of MILine, AnalRuleArg)( _
            AddressOf MValidator(Of MILine, AnalRuleArg), _
            New AnalRuleArg("AnalM0", "M0"))
        ValidationRules.AddRule(Of MILine, AnalRuleArg)( _
            AddressOf MValidator(Of MILine, AnalRuleArg), _
            New AnalRuleArg("AnalM1", "M1"))
        ValidationRules.AddRule(Of MILine, AnalRuleArg)( _
            AddressOf MValidator(Of MILine, AnalRuleArg), _
            New AnalRuleArg("AnalM2", "M2"))
        ValidationRules.AddRule(Of MILine, AnalRuleArg)( _
            AddressOf MValidator(Of MILine, AnalRuleArg), _
            New AnalRuleArg("AnalM3", "M3"))
        ValidationRules.AddRule(Of MILine, AnalRuleArg)( _
            AddressOf MValidator(Of MILine, AnalRuleArg), _
            New AnalRuleArg("AnalM4", "M4"))
        ValidationRules.AddRule(Of MILine, AnalRuleArg)( _
            AddressOf MValidator(Of MILine, AnalRuleArg), _
            New AnalRuleArg("AnalM5", "M5"))
        ValidationRules.AddRule(Of MILine, AnalRuleArg)( _
            AddressOf MValidator(Of MILine, AnalRuleArg), _
            New AnalRuleArg("AnalM6", "M6"))
        ValidationRules.AddRule(Of MILine, AnalRuleArg)( _
            AddressOf MValidator(Of MILine, AnalRuleArg), _
            New AnalRuleArg("AnalM7", "M7"))
        ValidationRules.AddRule(Of MILine, AnalRuleArg)( _
            AddressOf MValidator(Of MILine, AnalRuleArg), _
            New AnalRuleArg("AnalM8", "M8"))
        ValidationRules.AddRule(Of MILine, AnalRuleArg)( _
            AddressOf MValidator(Of MILine, AnalRuleArg), _
            New AnalRuleArg("AnalM9", "M9"))
    End Sub

    Protected Overrides Sub AddBusinessRules()
        ' Registers this class's rules before the base class adds its own.
        AddSharedCommonRules()
        MyBase.AddBusinessRules()
    End Sub
    Friend Shared Function CanOverrideInsufficientStock() As Boolean
        ' The permission key is the full type name of M, followed by ".OVERRIDENEGATIVEBALANCE".
        Return velvatix.Security.Permission.isPermited( _
            String.Format("{0}.{1}", GetType(M).ToString, _
            "OverrideNegativeBalance".ToUpper))
    End Function

    <RunLocal()> Private Sub Fetch(ByVal dr As Xml.XmlReader)
        FetchObject(dr)
    End Sub

    Private Sub FetchObject(ByVal dr As Xml.XmlReader)
        ' Missing attributes become empty strings and every value is trimmed. Line and batch-line
        ' numbers are not read, so they stay 0.
        _mvmntRef = Nz(dr.GetAttribute("MvmntRef"), String.Empty).Trim
        _location = Nz(dr.GetAttribute("Location"), String.Empty).Trim
        _itemCode = Nz(dr.GetAttribute("ItemCode"), String.Empty).Trim
        _mvmntDate.Text = Nz(dr.GetAttribute("MvmntDate"), String.Empty).Trim
        _recptRef = Nz(dr.GetAttribute("RecptRef"), String.Empty).Trim
        ' A missing quantity defaults to "0" rather than empty text.
        _quantity.Text = Nz(dr.GetAttribute("Quantity"), "0").Trim
        _cost1.Text = Nz(dr.GetAttribute("Cost1"), String.Empty).Trim
        _stdValue.Text = Nz(dr.GetAttribute("StdValue"), String.Empty).Trim
        _latValue.Text = Nz(dr.GetAttribute("LatValue"), String.Empty).Trim
        _aveValue.Text = Nz(dr.GetAttribute("AveValue"), String.Empty).Trim
        _period.Text = Nz(dr.GetAttribute("Period"), String.Empty).Trim
        _units = Nz(dr.GetAttribute("Units"), String.Empty).Trim
        _mvmntType = Nz(dr.GetAttribute("MvmntType"), String.Empty).Trim
        _auditDate.Text = Nz(dr.GetAttribute("AuditDate"), String.Empty).Trim
        _accntCode = Nz(dr.GetAttribute("AccntCode"), String.Empty).Trim
        _assetCode = Nz(dr.GetAttribute("AssetCode"), String.Empty).Trim
        _assetSub = Nz(dr.GetAttribute("AssetSub"), String.Empty).Trim
        _analM0 = Nz(dr.GetAttribute("AnalM0"), String.Empty).Trim
        _analM1 = Nz(dr.GetAttribute("AnalM1"), String.Empty).Trim
        _analM2 = Nz(dr.GetAttribute("AnalM2"), String.Empty).Trim
        _analM3 = Nz(dr.GetAttribute("AnalM3"), String.Empty).Trim
        _analM4 = Nz(dr.GetAttribute("AnalM4"), String.Empty).Trim
        _analM5 = Nz(dr.GetAttribute("AnalM5"), String.Empty).Trim
        _analM6 = Nz(dr.GetAttribute("AnalM6"), String.Empty).Trim
        _analM7 = Nz(dr.GetAttribute("AnalM7"), String.Empty).Trim
        _analM8 = Nz(dr.GetAttribute("AnalM8"), String.Empty).Trim
        _analM9 = Nz(dr.GetAttribute("AnalM9"), String.Empty).Trim

    End Sub

    Friend Sub Insert(ByVal cn As SqlConnection, ByVal parent As MI)
        ' Clean lines are skipped. After a write the line is marked old, so the parent's next save
        ' routes it to Update.
        If Not IsDirty Then Exit Sub

        ExecuteInsert(cn, parent)
        ' Only a real movement adjusts inventory balances. Writing to the hold destination leaves
        ' them unchanged.
        If parent.ImportDestination = MIDest.Movement Then
            UpdateInventoryBalance(cn, parent)
        End If
        MarkOld()
    End Sub

    Private Sub UpdateInventoryBalance(ByVal cn As SqlConnection, ByVal parent As MI)
        Dim physicalToAdjust As Decimal = 0.0
        Dim isCancelUpdteOrdr As Decimal = 0.0

        ' Reads the flags live from MDInfo, not from _updtePhys or _updteOrdr. A receipt of 10
        ' with both flags sends +10 physical and -10 on order.
        If Not UpdtePhys And Not UpdteOrdr Then Exit Sub
        If UpdtePhys Then physicalToAdjust = SQuantity()
        If UpdteOrdr Then isCancelUpdteOrdr = SQuantity() * -1

        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            ' Enlists in the parent's transaction, so the balance change commits or rolls back
            ' with the movement row.
            cm.Transaction = parent._tr
            cm.CommandText = "velvatix_IB_Adjust"
            cm.Parameters.AddWithValue("@SUN_DB", parent._DTB)
            cm.Parameters.AddWithValue("@ITEM_CODE", ItemCode)
            cm.Parameters.AddWithValue("@LOCATION", _location)
            cm.Parameters.AddWithValue("@PHYSICAL", physicalToAdjust)
            cm.Parameters.AddWithValue("@ON_ORDER", isCancelUpdteOrdr)
            ' Stamps today's date, not the movement date.
            cm.Parameters.AddWithValue("@UPDATED", New SmartDate(Today).DBValue)
            cm.ExecuteNonQuery()
        End Using

    End Sub

    Private Sub ExecuteInsert(ByVal cn As SqlConnection, ByVal parent As MI)

        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.Transaction = parent._tr

            ' The procedure name is built from parent._DTB. Hold writes go to the MOH
            ' insert-or-update procedure, and all others go to the MOV insert procedure.
            If parent.ImportDestination = MIDest.Hold Then
                cm.CommandText = String.Format("velvatix_{0}MOH_InsertUpdate", parent._DTB)
            Else
                cm.CommandText = String.Format("velvatix_{0}MOV_Insert", parent._DTB)
            End If

            AddInsertParameters(cm, parent)

            cm.ExecuteNonQuery()
        End Using

    End Sub

    Private Sub AddInsertParameters(ByVal cm As SqlCommand, ByVal parent As MI)

        ' Every line is written with record type "M".
        cm.Parameters.AddWithValue("@REC_TYPE", "M")
        cm.Parameters.AddWithValue("@MVMNT_REF", _mvmntRef)

        ' Padded to four digits and batch values to five, so batch number 42 is sent as "00042".
        cm.Parameters.AddWithValue("@MVMNT_LINE", String.Format("{0:0000}", _mvmntLine))
        cm.Parameters.AddWithValue("@MM_KEY_ID", _mmKeyId)
        cm.Parameters.AddWithValue("@LOCATION", _location)
        cm.Parameters.AddWithValue("@ITEM_CODE", ItemCode)
        cm.Parameters.AddWithValue("@MVMNT_DATE", _mvmntDate.DBValue)
        cm.Parameters.AddWithValue("@SEQUENCE", _sequence)
        cm.Parameters.AddWithValue("@STATUS", String.Format("{0:00}", _status))
        cm.Parameters.AddWithValue("@RI_IND", RiInd)
        cm.Parameters.AddWithValue("@BATCH_NO", _
            String.Format("{0:00000}", parent._BatchNo))
        cm.Parameters.AddWithValue("@BATCH_LINE", String.Format("{0:00000}", _batchLine))
        cm.Parameters.AddWithValue("@RECPT_REF", _recptRef)
        ' The quantity goes out signed by the movement type, so issues and transfers are stored as
        ' negatives.
        cm.Parameters.AddWithValue("@QUANTITY", SQuantity)
        cm.Parameters.AddWithValue("@STD_VALUE", _stdValue.Float.RoundBV)
        cm.Parameters.AddWithValue("@LAT_VALUE", _latValue.Float.RoundBV)
        cm.Parameters.AddWithValue("@AVE_VALUE", _aveValue.Float.RoundBV)
        cm.Parameters.AddWithValue("@PERIOD", _period.DBValue)
        cm.Parameters.AddWithValue("@UNITS", _units)
        cm.Parameters.AddWithValue("@MVMNT_TYPE", _mvmntType)
        cm.Parameters.AddWithValue("@UPDTE_PHYS", _updtePhys)
        cm.Parameters.AddWithValue("@UPDTE_ORDR", _updteOrdr)
        cm.Parameters.AddWithValue("@ALLOC_REF", _allocRef)
        cm.Parameters.AddWithValue("@AUDIT_DATE", _auditDate.DBValue)
        cm.Parameters.AddWithValue("@SERIAL_IDX", _serialIdx)
        cm.Parameters.AddWithValue("@LINKED_TEXT", _linkedText)
        cm.Parameters.AddWithValue("@ID_ENTERED", _idEntered)
        cm.Parameters.AddWithValue("@ID_ALLOC", _idAlloc)
        cm.Parameters.AddWithValue("@ACCNT_CODE", _accntCode)
        cm.Parameters.AddWithValue("@ASSET_CODE", _assetCode)
        cm.Parameters.AddWithValue("@ASSET_SUB", _assetSub)
        ' @ANAL_M0 takes psmContext.SchoolID; the line's own _analM0 value is not sent.
        cm.Parameters.AddWithValue("@ANAL_M0", psmContext.SchoolID)
        cm.Parameters.AddWithValue("@ANAL_M1", _analM1)
        cm.Parameters.AddWithValue("@ANAL_M2", _analM2)
        cm.Parameters.AddWithValue("@ANAL_M3", _analM3)
        cm.Parameters.AddWithValue("@ANAL_M4", _analM4)
        cm.Parameters.AddWithValue("@ANAL_M5", _analM5)
        cm.Parameters.AddWithValue("@ANAL_M6", _analM6)
        cm.Parameters.AddWithValue("@ANAL_M7", _analM7)
        cm.Parameters.AddWithValue("@ANAL_M8", _analM8)
        cm.Parameters.AddWithValue("@ANAL_M9", _analM9)
        cm.Parameters.AddWithValue("@ORIG_LINE_NO", _origLineNo)
        cm.Parameters.AddWithValue("@PO_VALUE", _poValue)
    End Sub


    Friend Sub Update(ByVal cn As SqlConnection, ByVal parent As MI)
        If Not IsDirty Then Exit Sub

        If IsDirty Then
            ExecuteUpdate(cn, parent)
            MarkOld()
        End If
    End Sub

    Private Sub ExecuteUpdate(ByVal cn As SqlConnection, ByVal parent As MI)

        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.Transaction = parent._tr

            ' Hold writes use the same insert-or-update procedure as Insert. Movement writes use
            ' the MOV update procedure with the same parameter set.
            If parent.ImportDestination = MIDest.Hold Then
                cm.CommandText = String.Format("velvatix_{0}MOH_InsertUpdate", parent._DTB)
            Else
                cm.CommandText = String.Format("velvatix_{0}MOV_Update", parent._DTB)
            End If

            AddInsertParameters(cm, parent)

            cm.ExecuteNonQuery()
        End Using

    End Sub

    Friend Sub DeleteSelf(ByVal cn As SqlConnection)
        'If this object is "new" then exit sub - no need
        'to delete from table
        If Not IsDirty Then Exit Sub
        ' Lines that were never saved have no row to remove. MarkNew afterwards lets a later save
        ' insert the line again.
        If IsNew Then Exit Sub
        ExecuteDelete(cn)
        MarkNew()
    End Sub

    Private Sub ExecuteDelete(ByVal cn As SqlConnection)

    End Sub

    Friend Sub New()
        ' Marked as a child so CSLA saves it only through its parent MI.
        MarkAsChild()
    End Sub

    Private Sub New(ByVal XmlRD As Xml.XmlReader)
        MarkAsChild()
        Fetch(XmlRD)
    End Sub

    ''' <summary>
    ''' A line to post from an allocation row, such as a held line: its codes, dates, signed
    ''' quantity and stored values are taken as they stand.
    ''' </summary>
    Private Sub New(ByVal _IA As IA)
        MarkAsChild()
        _mvmntType = _IA.MvmntType
        _period.Text = _IA.Period
        _mvmntRef = _IA.MvmntRef
        _mvmntDate = _IA.GetMvmntDate
        _recptRef = _IA.RecptRef
        _auditDate = _IA.GetAuditDate
        _itemCode = _IA.ItemCode
        _location = _IA.Location
        _riInd = _IA._riInd
        _quantity = _IA._quantity
        _stdValue = _IA._stdValue
        _latValue = _IA._latValue
        _aveValue = _IA._aveValue
        _units = _IA.Units
        _allocRef = _IA.AllocRef
        _serialIdx = _IA.SerialIdx
        _idEntered = _IA.IdEntered
        _idAlloc = _IA.IdAlloc
        _accntCode = _IA.AccntCode
        _assetCode = _IA.AssetCode
        _assetSub = _IA.AssetSub
        _analM0 = _IA.AnalM0
        _analM1 = _IA.AnalM1
        _analM2 = _IA.AnalM2
        _analM3 = _IA.AnalM3
        _analM4 = _IA.AnalM4
        _analM5 = _IA.AnalM5
        _analM6 = _IA.AnalM6
        _analM7 = _IA.AnalM7
        _analM8 = _IA.AnalM8
        _analM9 = _IA.AnalM9
        _origLineNo = _IA.OrigLineNo
        _poValue = _IA.PoValue
    End Sub

    Friend Shared Function GetMILine(ByVal XmlRD As Xml.XmlReader) As MILine
        Return New MILine(XmlRD)
    End Function

    Friend Shared Function GetMILine(ByVal _IA As IA) As MILine
        Return New MILine(_IA)
    End Function

    Friend Shared Function NewMILine() As MILine
        Return New MILine
    End Function

    Friend Function CloneLine() As MILine
        ' Clone gives a separate copy of this line. IdAlloc is then set again, and the copy is
        ' marked new and as a child, so saving inserts it as an extra row.
        Dim newLine As MILine = Clone()
        newLine._idAlloc = IdAlloc
        newLine.MarkNew()
        newLine.MarkAsChild()
        Return newLine
    End Function
#End Region

End Class
End Namespace
