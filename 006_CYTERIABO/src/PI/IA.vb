' Holds one stock movement line as a CSLA child business object, loaded from a SafeDataReader and
' saved back through stored procedures chosen by the owning IAList. Quantities and values can be
' held with any sign in memory; on save their sign always comes from RiInd ("R" positive, anything
' else negative). AllocateMe pairs an issue line with receipt lines from the pickable list, in the
' order set by the active IARule. It splits lines with SplitIA where quantities differ, links each
' pair through Match, and collects the results in a posting list. Analysis fields are checked by
' MValidator, and GetVariable, ToXMLRow and CalculateAveCost expose the line's data to
' expressions, XML and average cost queries.
Imports Csla
Imports velvatix.BO
Imports velvatix.Helper
Imports System.Text
Imports velvatix.BO.XMLTransRouter
Imports System.Xml

Imports System.ComponentModel


Namespace PI
    <Serializable()> _
    Partial Public Class IA
        Inherits BusinessBase(Of IA)
        Implements velvatix.Helper.iVariableBag, IDocLink, IXML
#Region " Class level private data members "
#Region " Private variables for properties "
        ''' <summary>
        ''' Registers the same MValidator once for each analysis field, AnalM0 through AnalM9. Each
        ''' AnalRuleArg pairs the property name, which MValidator reads by name, with the short code
        ''' passed on to NCInfoList.ContainsLiveCode. Called from AddBusinessRules, so the rules
        ''' exist before any property change triggers a check.
        ''' </summary>
        Private Sub AddSharedCommonRules()
            ValidationRules.AddRule(Of IA, AnalRuleArg)(AddressOf MValidator, New AnalRuleArg("AnalM0", "M0"))
            ValidationRules.AddRule(Of IA, AnalRuleArg)(AddressOf MValidator, New AnalRuleArg("AnalM1", "M1"))
            ValidationRules.AddRule(Of IA, AnalRuleArg)(AddressOf MValidator, New AnalRuleArg("AnalM2", "M2"))
            ValidationRules.AddRule(Of IA, AnalRuleArg)(AddressOf MValidator, New AnalRuleArg("AnalM3", "M3"))
            ValidationRules.AddRule(Of IA, AnalRuleArg)(AddressOf MValidator, New AnalRuleArg("AnalM4", "M4"))
            ValidationRules.AddRule(Of IA, AnalRuleArg)(AddressOf MValidator, New AnalRuleArg("AnalM5", "M5"))
            ValidationRules.AddRule(Of IA, AnalRuleArg)(AddressOf MValidator, New AnalRuleArg("AnalM6", "M6"))
            ValidationRules.AddRule(Of IA, AnalRuleArg)(AddressOf MValidator, New AnalRuleArg("AnalM7", "M7"))
            ValidationRules.AddRule(Of IA, AnalRuleArg)(AddressOf MValidator, New AnalRuleArg("AnalM8", "M8"))
            ValidationRules.AddRule(Of IA, AnalRuleArg)(AddressOf MValidator, New AnalRuleArg("AnalM9", "M9"))
        End Sub

        ''' <summary>
        ''' Resource keys that SatResourceProxy.ResStr turns into exception text. The too-big key is
        ''' thrown by both Split and SplitIA when the requested quantity exceeds the line's absolute
        ''' quantity.
        ''' </summary>
        Const STR_IA_SPLIT_NOT_ALLOWED As String = "IA_SPLIT_NOT_ALLOWED"
        Const STR_IA_SPLIT_AMOUNT_TOO_BIG As String = "IA_SPLIT_AMOUNT_TOO_BIG"

        Private _recType As String
        Private _mvmntRef As String
        ''' <summary>
        ''' Friend so Split can give the clone a negated line number. Kept as a string, yet Split
        ''' converts it with CDbl, so it must hold a number there.
        ''' </summary>
        Friend _mvmntLine As String
        Private _mmKeyId As String
        Private _location As String
        Private _itemCode As String
        Private _mvmntDate As New velvatix.Helper.SmartDate()
        Private _sequence As Int32
        Private _status As String
        ''' <summary>
        ''' "R" marks a receipt and "I" an issue. Received, Issued, SQuantity and the SValue
        ''' functions branch on it, and AllocateMe only runs for "I".
        ''' </summary>
        Friend _riInd As String
        Private _batchNo As String
        Private _batchLine As String
        Private _recptRef As String
        ''' <summary>
        ''' Friend so Split, SplitIA and Match can set Float directly without raising property
        ''' changes. The values below are totals for the whole line; the Cost properties divide them
        ''' by this quantity.
        ''' </summary>
        Friend _quantity As New SmartFloat()
        Friend _stdValue As New SmartFloat()
        Friend _latValue As New SmartFloat()
        Friend _aveValue As New SmartFloat()
        Private _period As New SmartPeriod()
        Private _units As String
        Private _mvmntType As String
        Private _updtePhys As String
        Private _updteOrdr As String
        Private _allocRef As String
        Private _auditDate As New velvatix.Helper.SmartDate()
        Private _serialIdx As String
        ''' <summary>
        ''' When this holds "Y" (any case), IsInterfaced is true. Match then keeps the issue line's
        ''' own values instead of copying the receipt's.
        ''' </summary>
        Private _linkedText As String
        Private _idEntered As String
        Private _idAlloc As String
        Private _accntCode As String
        Private _assetCode As String
        Private _assetSub As String
        ''' <summary>
        ''' Part of the object identity in GetIdValue, exposed read-only as both AnalM0 and Site.
        ''' SendData only updates the database when this matches psmContext.SchoolID().
        ''' </summary>
        Private _analM0 As String
        Private _analM1 As String
        Private _analM2 As String
        Private _analM3 As String
        Private _analM4 As String
        Private _analM5 As String
        Private _analM6 As String
        Private _analM7 As String
        Private _analM8 As String
        Private _analM9 As String
        Private _origLineNo As String
        Private _poValue As Decimal
#End Region
#End Region

#Region " Public Properties "
        ''' <summary>
        ''' DataObjectField(True, False) marks the column as a key for data-binding designers. CSLA
        ''' equality uses GetIdValue instead.
        ''' </summary>
        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property BatchNo() As String
            Get
                ' With throwOnFalse set to True, the getter throws instead of returning when read
                ' access is denied.
                CanReadProperty("BatchNo", True)
                Return _batchNo
            End Get
        End Property

        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property BatchLine() As String
            Get
                CanReadProperty("BatchLine", True)
                Return _batchLine
            End Get
        End Property

        Public ReadOnly Property MvmntRef() As String
            Get
                CanReadProperty("MvmntRef", True)
                Return _mvmntRef
            End Get
        End Property

        Public ReadOnly Property MvmntLine() As String
            Get
                CanReadProperty("MvmntLine", True)
                Return _mvmntLine
            End Get
        End Property

        Public ReadOnly Property Location() As String
            Get
                CanReadProperty("Location", True)
                Return _location
            End Get
        End Property

        Public ReadOnly Property ItemCode() As String
            Get
                CanReadProperty("ItemCode", True)
                Return _itemCode
            End Get
        End Property

        ''' <summary>
        ''' Looks up the description by item code on each read; no checks apply and nothing is
        ''' cached here.
        ''' </summary>
        Public ReadOnly Property Descriptn() As String
            Get
                Return CYTERIA.BO.PB.IRInfoList.GetDescription(_itemCode)
            End Get
        End Property

        ''' <summary>
        ''' Exposed as yyyy-MM-dd text. The setter turns Nothing into an empty string and compares
        ''' the SmartDate with the new text. It then assigns Text so the SmartDate parses it, and
        ''' raises a change only when the value differs.
        ''' </summary>
        Public Property MvmntDate() As String
            Get
                CanReadProperty("MvmntDate", True)
                Return _mvmntDate.ToString("yyyy-MM-dd")
            End Get
            Set(ByVal value As String)
                CanWriteProperty("MvmntDate", True)
                value = Nz(value, String.Empty)
                If Not _mvmntDate.Equals(value) Then
                    _mvmntDate.Text = value
                    PropertyHasChanged("MvmntDate")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns the date field itself, not the formatted text, for callers that need date
        ''' operations.
        ''' </summary>
        Public Function GetMvmntDate() As velvatix.Helper.SmartDate
            Return _mvmntDate
        End Function
        ''' <summary>
        ''' The setter is Friend, so status changes come from inside the assembly, such as Match
        ''' moving codes between 85/80 and 05/00.
        ''' </summary>
        Public Property Status() As String
            Get
                CanReadProperty("Status", True)
                Return _status
            End Get
            Friend Set(ByVal value As String)
                CanWriteProperty("Status", True)
                value = Nz(value, String.Empty)
                If _status <> value Then
                    _status = value
                    PropertyHasChanged("Status")
                End If
            End Set
        End Property

        Public ReadOnly Property RiInd() As String
            Get
                CanReadProperty("RiInd", True)
                Return _riInd
            End Get
        End Property

        Public ReadOnly Property Quantity() As Decimal
            Get
                ' Returns the raw signed quantity as loaded or as last set by a split or match.
                Return _quantity.Float
            End Get
        End Property
        Public ReadOnly Property Received() As Decimal
            Get
                ' Only a receipt reports a quantity here, always positive. For example, RiInd "R"
                ' with quantity -12 gives Received 12 and Issued 0.
                Return IIf(_riInd = "R", System.Math.Abs(_quantity.Float.RoundBV), 0)
            End Get
        End Property

        Public ReadOnly Property Issued() As Decimal
            Get

                ' Mirror of Received for issue lines: the absolute rounded quantity when RiInd is
                ' "I", otherwise 0.
                Return IIf(_riInd = "I", System.Math.Abs(_quantity.Float.RoundBV), 0)
            End Get
        End Property
        
        Public ReadOnly Property AbsQuantity() As Decimal
            Get
                ' Unrounded magnitude, used as the divisor and remaining-quantity base in Split,
                ' SplitIA and AllocateMe.
                Return Math.Abs(_quantity.Float)
            End Get
        End Property

        Public ReadOnly Property SQuantity() As Decimal
            Get
                ' The sign follows RiInd, not the stored sign. RiInd "I" with stored 7 or -7 both
                ' give -7, and "R" gives +7. This is the value saved as @QUANTITY.
                Return IIf(_riInd = "R", System.Math.Abs(_quantity.Float.RoundBV), -1 * System.Math.Abs(_quantity.Float.RoundBV))
            End Get
        End Property
        Public ReadOnly Property HistoricValue() As Decimal
            Get
                ' Delegates to MVInfo with the "LAT" cost alias and this line.
                Return MVInfo.GetValueOfIALineByCostAlias("LAT", Me)
            End Get
        End Property

        Public Function SValue1() As Decimal
            ' Standard value signed by RiInd, saved as @STD_VALUE. SValue2 and SValue3 apply the
            ' same rule to the lat and ave values for @LAT_VALUE and @AVE_VALUE.
            Return IIf(_riInd = "R", System.Math.Abs(_stdValue.Float.RoundBV), -1 * System.Math.Abs(_stdValue.Float.RoundBV))
        End Function

        Public Function SValue2() As Decimal
            Return IIf(_riInd = "R", System.Math.Abs(_latValue.Float.RoundBV), -1 * System.Math.Abs(_latValue.Float.RoundBV))
        End Function
        Public Function SValue3() As Decimal
            Return IIf(_riInd = "R", System.Math.Abs(_aveValue.Float.RoundBV), -1 * System.Math.Abs(_aveValue.Float.RoundBV))
        End Function
        Public ReadOnly Property Period() As String
            Get
                CanReadProperty("Period", True)
                ' SmartPeriod formatted as year, dash and period, for display and XML.
                Return _period.ToString("yyyy-ppp")
            End Get
        End Property

        Public ReadOnly Property Units() As String
            Get
                CanReadProperty("Units", True)
                Return _units
            End Get
        End Property

        Public ReadOnly Property MvmntType() As String
            Get
                CanReadProperty("MvmntType", True)
                Return _mvmntType
            End Get
        End Property
        Public Function MvmntTypeInfo() As MDInfo
            ' Fetches the movement type definition from MDInfoList on every call.
            Return MDInfoList.GetMDinfo(_mvmntType)
        End Function

        ''' <summary>
        ''' Match writes this as a 20-character link to the paired line. The setter turns Nothing
        ''' into an empty string before comparing.
        ''' </summary>
        Public Property AllocRef() As String
            Get
                CanReadProperty("AllocRef", True)
                Return _allocRef
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AllocRef", True)
                value = Nz(value, String.Empty)
                If Not _allocRef.Equals(value) Then
                    _allocRef = value
                    PropertyHasChanged("AllocRef")
                End If
            End Set
        End Property

        Public ReadOnly Property SerialIdx() As String
            Get
                CanReadProperty("SerialIdx", True)
                Return _serialIdx
            End Get
        End Property

        Public ReadOnly Property IdEntered() As String
            Get
                CanReadProperty("IdEntered", True)
                Return _idEntered
            End Get
        End Property

        Public ReadOnly Property IdAlloc() As String
            Get
                CanReadProperty("IdAlloc", True)
                Return _idAlloc
            End Get
        End Property
        Public ReadOnly Property AccntCode() As String
            Get
                CanReadProperty("AccntCode", True)
                Return _accntCode
            End Get
        End Property
        Public ReadOnly Property AssetCode() As String
            Get
                CanReadProperty("AssetCode", True)
                Return _assetCode
            End Get
        End Property
        Public ReadOnly Property AssetSub() As String
            Get
                CanReadProperty("AssetSub", True)
                Return _assetSub
            End Get
        End Property
        Public ReadOnly Property OrigLineNo() As String
            Get
                CanReadProperty("OrigLineNo", True)
                Return _origLineNo
            End Get
        End Property

        Public ReadOnly Property PoValue() As Decimal
            Get
                CanReadProperty("PoValue", True)
                Return _poValue
            End Get
        End Property

#End Region
#Region " Object Identidy "
        Protected Overrides Function GetIdValue() As Object
            ' CSLA identity is "ref:line:M0". For example, ref "MV1", line "3" and M0 "S1" give
            ' "MV1:3:S1". A clone from Split gets a negated line number, so its identity differs
            ' from the original's.
            Return String.Format("{0}:{1}:{2}", _mvmntRef, _mvmntLine, _analM0)
        End Function
#End Region
#Region "Cost"

        ''' <summary>
        ''' Unit cost shown as Cost1 in ToXMLRow. It checks the cost aliases from MVInfo in the
        ''' order Value2, Value1, Value3. The first alias equal to "LAT" or "C1" picks the matching
        ''' signed value, lat, std or ave, which is divided by Quantity and made positive. For
        ''' example, Value2 = "LAT", lat value 50 and quantity 4 give 12.5.
        ''' </summary>
        Public ReadOnly Property Cost1 As Decimal
            Get
                ' Guards the divisions below against a zero quantity.
                If (Math.Abs(AbsQuantity) = 0) Then
                    Return 0
                End If
                Dim Cost1Alias As String = MVInfo.GetMVInfo().Value2
                If Cost1Alias = "LAT" OrElse Cost1Alias = "C1" Then
                    Return Math.Abs(SValue2() / Quantity)
                End If

                Dim Cost2Alias As String = MVInfo.GetMVInfo().Value1
                If Cost2Alias = "LAT" OrElse Cost2Alias = "C1" Then
                    Return Math.Abs(SValue1() / Quantity)
                End If

                Dim Cost3Alias As String = MVInfo.GetMVInfo().Value3
                If Cost3Alias = "LAT" OrElse Cost3Alias = "C1" Then
                    Return Math.Abs(SValue3() / Quantity)
                End If
            End Get
        End Property

#End Region

        Public Property RecptRef() As String
            Get
                CanReadProperty("RecptRef", True)
                Return _recptRef
            End Get
            Set(ByVal value As String)
                CanWriteProperty("RecptRef", True)
                value = Nz(value, String.Empty)
                If Not _recptRef.Equals(value) Then
                    _recptRef = value
                    PropertyHasChanged("RecptRef")
                End If
            End Set
        End Property

        Public Property AuditDate() As String
            Get
                CanReadProperty("AuditDate", True)
                Return _auditDate.ToString("yyyy-MM-dd")
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AuditDate", True)
                value = Nz(value, String.Empty)
                If Not _auditDate.Equals(value) Then
                    _auditDate.Text = value
                    PropertyHasChanged("AuditDate")
                End If
            End Set
        End Property
        Public Function GetAuditDate() As velvatix.Helper.SmartDate
            Return _auditDate
        End Function
        ''' <summary>
        ''' The getter returns |std value / quantity|, or 0 for a zero quantity. The setter stores
        ''' cost × quantity as the value, or the cost itself when the quantity is zero. For example,
        ''' quantity 4 and StdCost 2.5 store a value of 10. Both names are raised so cost and value
        ''' bindings refresh together.
        ''' </summary>
        Public Property StdCost() As Decimal
            Get
                If _quantity.Float = 0 Then Return 0D
                Return Math.Abs((_stdValue.Float / _quantity.Float))
            End Get
            Set(ByVal value As Decimal)
                CheckValueIsAmendable()
                If StdCost <> value Then
                    If _quantity.Float = 0 Then
                        _stdValue.Float = value
                    Else
                        _stdValue.Float = value * _quantity.Float
                    End If
                    PropertyHasChanged("StdCost")
                    PropertyHasChanged("StdValue")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reads as a magnitude; the setter stores the given figure as is, and the sign on save
        ''' comes from RiInd. LatValue and AveValue below follow the same pattern.
        ''' </summary>
        Public Property StdValue() As Decimal
            Get
                Return Math.Abs(_stdValue.Float)
            End Get
            Set(ByVal value As Decimal)
                CheckValueIsAmendable()
                If Not _stdValue.Equals(value) Then
                    _stdValue.Float = value
                    PropertyHasChanged("StdValue")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same derivation as StdCost, applied to the lat value: the getter divides it by quantity,
        ''' and the setter multiplies by quantity.
        ''' </summary>
        Public Property LatCost() As Decimal
            Get
                If _quantity.Float = 0 Then Return 0D
                Return Math.Abs((_latValue.Float / _quantity.Float))
            End Get
            Set(ByVal value As Decimal)
                CheckValueIsAmendable()
                If LatCost <> value Then
                    If _quantity.Float = 0 Then
                        _latValue.Float = value
                    Else
                        _latValue.Float = value * _quantity.Float
                    End If
                    PropertyHasChanged("LatCost")
                    PropertyHasChanged("LatValue")
                End If
            End Set
        End Property

        Public Property LatValue() As Decimal
            Get
                Return Math.Abs(_latValue.Float)
            End Get
            Set(ByVal value As Decimal)
                CheckValueIsAmendable()
                If Not _latValue.Equals(value) Then
                    _latValue.Float = value
                    PropertyHasChanged("LatValue")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same derivation as StdCost, applied to the average value.
        ''' </summary>
        Public Property AveCost() As Decimal
            Get
                CanReadProperty("LatCost", True)
                If _quantity.Float = 0 Then Return 0D
                Return Math.Abs((_aveValue.Float) / _quantity.Float)
            End Get
            Set(ByVal value As Decimal)
                CheckValueIsAmendable()

                If AveCost <> value Then
                    If _quantity.Float = 0 Then
                        _aveValue.Float = value
                    Else

                        _aveValue.Float = value * _quantity.Float
                    End If
                    PropertyHasChanged("AveCost")
                    PropertyHasChanged("AveValue")
                End If
            End Set
        End Property

        Public Property AveValue() As Decimal
            Get
                CanReadProperty("AveValue", True)
                Return Math.Abs(_aveValue.Float)
            End Get
            Set(ByVal value As Decimal)
                CheckValueIsAmendable()
                If Not _aveValue.Equals(value) Then
                    _aveValue.Float = value
                    PropertyHasChanged("AveValue")
                End If
            End Set
        End Property

        ''' <summary>
        ''' No permission check and no setter; Site below returns the same field.
        ''' </summary>
        Public ReadOnly Property AnalM0() As String
            Get
                Return _analM0
            End Get
        End Property
        Public ReadOnly Property Site() As String
            Get
                Return _analM0
            End Get
        End Property
        ''' <summary>
        ''' The setter turns Nothing into an empty string and compares with Equals, which relies on
        ''' the field being non-null, as FetchObject leaves it. PropertyHasChanged marks the object
        ''' dirty and re-runs the MValidator rule registered for this name.
        ''' </summary>
        Public Property AnalM1() As String
            Get
                CanReadProperty("AnalM1", True)
                Return _analM1
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalM1", True)
                If value Is Nothing Then value = String.Empty
                If Not _analM1.Equals(value) Then
                    _analM1 = value
                    PropertyHasChanged("AnalM1")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same setter pattern as AnalM1; each change is validated by its own MValidator
        ''' registration. AnalM3 to AnalM9 repeat it.
        ''' </summary>
        Public Property AnalM2() As String
            Get
                CanReadProperty("AnalM2", True)
                Return _analM2
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalM2", True)
                If value Is Nothing Then value = String.Empty
                If Not _analM2.Equals(value) Then
                    _analM2 = value
                    PropertyHasChanged("AnalM2")
                End If
            End Set
        End Property

        Public Property AnalM3() As String
            Get
                CanReadProperty("AnalM3", True)
                Return _analM3
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalM3", True)
                If value Is Nothing Then value = String.Empty
                If Not _analM3.Equals(value) Then
                    _analM3 = value
                    PropertyHasChanged("AnalM3")
                End If
            End Set
        End Property

        Public Property AnalM4() As String
            Get
                CanReadProperty("AnalM4", True)
                Return _analM4
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalM4", True)
                If value Is Nothing Then value = String.Empty
                If Not _analM4.Equals(value) Then
                    _analM4 = value
                    PropertyHasChanged("AnalM4")
                End If
            End Set
        End Property

        Public Property AnalM5() As String
            Get
                CanReadProperty("AnalM5", True)
                Return _analM5
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalM5", True)
                If value Is Nothing Then value = String.Empty
                If Not _analM5.Equals(value) Then
                    _analM5 = value
                    PropertyHasChanged("AnalM5")
                End If
            End Set
        End Property

        Public Property AnalM6() As String
            Get
                CanReadProperty("AnalM6", True)
                Return _analM6
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalM6", True)
                If value Is Nothing Then value = String.Empty
                If Not _analM6.Equals(value) Then
                    _analM6 = value
                    PropertyHasChanged("AnalM6")
                End If
            End Set
        End Property

        Public Property AnalM7() As String
            Get
                CanReadProperty("AnalM7", True)
                Return _analM7
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalM7", True)
                If value Is Nothing Then value = String.Empty
                If Not _analM7.Equals(value) Then
                    _analM7 = value
                    PropertyHasChanged("AnalM7")
                End If
            End Set
        End Property

        Public Property AnalM8() As String
            Get
                CanReadProperty("AnalM8", True)
                Return _analM8
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalM8", True)
                If value Is Nothing Then value = String.Empty
                If Not _analM8.Equals(value) Then
                    _analM8 = value
                    PropertyHasChanged("AnalM8")
                End If
            End Set
        End Property

        Public Property AnalM9() As String
            Get
                CanReadProperty("AnalM9", True)
                Return _analM9
            End Get
            Set(ByVal value As String)
                CanWriteProperty("AnalM9", True)
                If value Is Nothing Then value = String.Empty
                If Not _analM9.Equals(value) Then
                    _analM9 = value
                    PropertyHasChanged("AnalM9")
                End If
            End Set
        End Property

#Region " Public Function "
        Private Sub CheckValueIsAmendable()
        End Sub
        ''' <summary>
        ''' Splits splQty off a clean line into a new sibling in the parent list and keeps the
        ''' remainder here. It returns Nothing when either quantity is zero or the split equals the
        ''' whole line, and throws when the split is larger. For example, quantity 10 with std value
        ''' 100, split 4, gives a clone of 4 / 40 and leaves 6 / 60 here.
        ''' </summary>
        Public Function Split(ByVal splQty As Decimal) As IA
            ' Editing lines cannot be split; this avoids a half-edited state being cloned into the
            ' new line.
            If Me.IsDirty Then Throw New Exception(velvatix.Helper.SatResourceProxy.ResStr("Cannot_Split_Editing_Lines"))
            If splQty = 0 Or Quantity = 0 Then Return Nothing

            splQty = Math.Abs(splQty)
            Dim tmpQty As Decimal = AbsQuantity - splQty
            Select Case tmpQty
                Case 0
                    Return Nothing
                Case Is < 0
                    Throw New Exception(velvatix.Helper.SatResourceProxy.ResStr(STR_IA_SPLIT_AMOUNT_TOO_BIG))
            End Select

            Dim splLine As IA = Me.Clone()
            ' Negates the numeric line number, so "12" becomes "-12". CDbl throws if the line text
            ' is not numeric.
            splLine._mvmntLine = CStr(-1 * CDbl(_mvmntLine)) ' the reserving stuffs
            ' The clone must be inserted, not updated, when the list saves.
            splLine.MarkNew()
            ' Both quantities become positive magnitudes; the saved sign is restored from RiInd by
            ' SQuantity.
            splLine._quantity.Float = splQty
            ' These shares divide by AbsQuantity while it still holds the original quantity.
            ' Moving the assignment on the quantity line above them would change the divisor.
            splLine._stdValue.Float = (splQty * _stdValue.Float) / AbsQuantity
            splLine._latValue.Float = (splQty * _latValue.Float) / AbsQuantity
            splLine._aveValue.Float = (splQty * _aveValue.Float) / AbsQuantity
            _quantity.Float = tmpQty

            ' The remainder is found by subtraction, not by a second ratio, so the two lines'
            ' values always add up to the original totals.
            _stdValue.Float = _stdValue.Float - splLine._stdValue.Float
            _latValue.Float = _latValue.Float - splLine._latValue.Float
            _aveValue.Float = _aveValue.Float - splLine._aveValue.Float
            Me.MarkDirty()
            ' DirectCast requires the line to belong to an IAList; the clone joins that list so it
            ' is saved with it.
            DirectCast(Me.Parent, IAList).AddNewLine(splLine)
            Return splLine
        End Function

        ''' <summary>
        ''' Returns a child line of newQty and keeps the remainder here. Unlike Split, it does not
        ''' check IsDirty and does not add the result to any list, so the caller must do that. For
        ''' example, quantity 10 and newQty 3 return a line of 3 and leave 7 here.
        ''' </summary>
        Public Function SplitIA(ByVal newQty As Decimal) As IA
            If newQty = 0 Or Quantity = 0 Then Return Nothing

            newQty = Math.Abs(newQty)
            If newQty > AbsQuantity Then Throw New Exception(velvatix.Helper.SatResourceProxy.ResStr(STR_IA_SPLIT_AMOUNT_TOO_BIG))


            ' When the whole quantity is requested, the status moves from 85 to 80, or otherwise
            ' to 00, on this line. The returned clone is a copy, not a new line, so it keeps this
            ' line's new or old state.
            If newQty = AbsQuantity Then
                ' MarkDeleted() - marked_Deleted prev. have to loop thru the entire hierarchy to set new qty and all the value
                Select Case _status
                    Case Is = "85" : _status = "80"
                    Case Else : _status = "00"
                End Select
                Dim lline As IA = Me.Clone()
                lline.MarkAsChild()
                Return lline
            End If

            ' Marked new and as a child, so it is inserted when saved in whatever list the caller
            ' adds it to.
            Dim splLine As IA = Me.Clone()
            splLine.MarkNew()
            splLine.MarkAsChild()
            splLine._quantity.Float = newQty
            ' The share uses the old AbsQuantity because the quantity is only reduced on the next
            ' block. For example, 3 of 10 with lat value 40 gives 12.
            splLine._stdValue.Float = (newQty * _stdValue.Float) / AbsQuantity
            splLine._latValue.Float = (newQty * _latValue.Float) / AbsQuantity
            splLine._aveValue.Float = (newQty * _aveValue.Float) / AbsQuantity

            ' AbsQuantity here still reads the pre-split quantity, so the remainder is old −
            ' newQty. The values are found by subtraction, so the totals are kept.
            _quantity.Float = AbsQuantity - newQty
            _stdValue.Float = _stdValue.Float - splLine._stdValue.Float
            _latValue.Float = _latValue.Float - splLine._latValue.Float
            _aveValue.Float = _aveValue.Float - splLine._aveValue.Float
            ' Marks this line dirty through CSLA, so it is saved along with the new line.
            Me.PropertyHasChanged("Quantity")
            Return splLine
        End Function

        ''' <summary>
        ''' Reads the analysis property named in the rule argument via late-bound CallByName. A
        ''' blank or whitespace-only value passes. Any other value is valid only if
        ''' NCInfoList.ContainsLiveCode accepts it for this line and rule argument.
        ''' </summary>
        Private Shared Function MValidator(Of T As IA, R As AnalRuleArg)( _
           ByVal Target As T, ByVal e As R) As Boolean

            Dim v As String = CallByName(Target, e.PropertyName, CallType.Get)

            If String.IsNullOrEmpty(v.Trim()) Then Return True

            Return CYTERIA.BO.LA.NCInfoList.ContainsLiveCode(Target, e)
        End Function

        ''' <summary>
        ''' Adds the analysis-code rules before the base rules.
        ''' </summary>
        Protected Overrides Sub AddBusinessRules()
            AddSharedCommonRules()
            MyBase.AddBusinessRules()
        End Sub

#End Region

#Region " Authorization Rules "

        Protected Overrides Sub AddAuthorizationRules()
        End Sub
#End Region

#Region " Factory Methods "
        ''' <summary>
        ''' Friend factory used by list loading code. Every line built this way is a child marked
        ''' old after loading.
        ''' </summary>
        Friend Shared Function GetIA(ByVal dr As Csla.Data.SafeDataReader) As IA
            Return New IA(dr)
        End Function

        ''' <summary>
        ''' Private, so readers go through GetIA. The object is marked as a child before loading, so
        ''' CSLA treats it as owned by a parent list.
        ''' </summary>
        Private Sub New(ByVal dr As Csla.Data.SafeDataReader)
            MarkAsChild()
            Fetch(dr)
        End Sub

        ''' <summary>
        ''' MarkOld after loading leaves the line clean and not new, so Insert and Update skip it
        ''' until it changes.
        ''' </summary>
        Private Sub Fetch(ByVal dr As Csla.Data.SafeDataReader)
            FetchObject(dr)
            MarkOld()
        End Sub

        ''' <summary>
        ''' Copies every column into the fields. SafeDataReader returns defaults for database nulls,
        ''' so strings come back as empty, not Nothing. Integer dates and periods are handed to Text
        ''' for the Smart types to parse.
        ''' </summary>
        Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)
            ' Only trailing spaces are removed from the reference, so any leading spaces remain in
            ' the identity and in AllocRef padding.
            _mvmntRef = dr.GetString("MVMNT_REF").TrimEnd()
            _mvmntLine = dr.GetString("MVMNT_LINE").Trim()
            _mmKeyId = dr.GetString("MM_KEY_ID").Trim()
            _location = dr.GetString("LOCATION").Trim()
            _itemCode = dr.GetString("ITEM_CODE").Trim()
            _mvmntDate.Text = dr.GetInt32("MVMNT_DATE")
            _sequence = dr.GetInt32("SEQUENCE")
            _status = dr.GetString("STATUS").Trim()
            _riInd = dr.GetString("RI_IND").Trim()
            _batchNo = dr.GetString("BATCH_NO").Trim()
            _batchLine = dr.GetString("BATCH_LINE").Trim()
            _recptRef = dr.GetString("RECPT_REF").Trim()
            _quantity.Text = dr.GetDecimal("QUANTITY")
            _stdValue.Text = dr.GetDecimal("STD_VALUE")
            _latValue.Text = dr.GetDecimal("LAT_VALUE")
            _aveValue.Text = dr.GetDecimal("AVE_VALUE")
            _period.Text = dr.GetInt32("PERIOD")
            _units = dr.GetString("UNITS").Trim()
            _mvmntType = dr.GetString("MVMNT_TYPE").Trim()
            _updtePhys = dr.GetString("UPDTE_PHYS").Trim()
            _updteOrdr = dr.GetString("UPDTE_ORDR").Trim()
            _allocRef = dr.GetString("ALLOC_REF").Trim()
            _auditDate.Text = dr.GetInt32("AUDIT_DATE")
            _serialIdx = dr.GetString("SERIAL_IDX").Trim()
            _linkedText = dr.GetString("LINKED_TEXT").Trim()
            _idEntered = dr.GetString("ID_ENTERED").Trim()
            _idAlloc = dr.GetString("ID_ALLOC").Trim()
            _accntCode = dr.GetString("ACCNT_CODE").Trim()
            _assetCode = dr.GetString("ASSET_CODE").Trim()
            _assetSub = dr.GetString("ASSET_SUB").Trim()
            _analM0 = dr.GetString("ANAL_M0").Trim()
            _analM1 = dr.GetString("ANAL_M1").Trim()
            _analM2 = dr.GetString("ANAL_M2").Trim()
            _analM3 = dr.GetString("ANAL_M3").Trim()
            _analM4 = dr.GetString("ANAL_M4").Trim()
            _analM5 = dr.GetString("ANAL_M5").Trim()
            _analM6 = dr.GetString("ANAL_M6").Trim()
            _analM7 = dr.GetString("ANAL_M7").Trim()
            _analM8 = dr.GetString("ANAL_M8").Trim()
            _analM9 = dr.GetString("ANAL_M9").Trim()
            _origLineNo = dr.GetString("ORIG_LINE_NO").Trim()
            _poValue = dr.GetDecimal("PO_VALUE")
        End Sub

        ''' <summary>
        ''' Saves only dirty lines. After the insert procedure runs, the line is marked old, so a
        ''' later save of the same list updates it instead.
        ''' </summary>
        Friend Sub Insert(ByVal cn As System.Data.SqlClient.SqlConnection, ByVal parent As IAList)
            If Not IsDirty Then Return

            ' If we're not dirty then don't update the database.
            ExecuteInsert(cn, parent)
            MarkOld()
        End Sub
        Private Sub ExecuteInsert(ByVal cn As System.Data.SqlClient.SqlConnection, ByVal parent As IAList)
            'Create DBOs object
            Using cmdO As System.Data.SqlClient.SqlCommand = cn.CreateCommand
                cmdO.CommandType = CommandType.StoredProcedure
                ' The procedure name comes from the parent's _DTB. For example, "ABC" gives
                ' "velvatix_ABCMOV_Insert".
                cmdO.CommandText = String.Format("velvatix_{0}MOV_Insert", parent._DTB)
                ' Add the other parameters.
                AddInsertParameters(cmdO, parent)
                ' Execute the command.
                cmdO.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' Shared by insert and update, so both procedures get the same parameters. REC_TYPE is
        ''' always "M" and MM_KEY_ID always "D", whatever was loaded. Quantity and values are sent
        ''' signed by RiInd through SQuantity and SValue1–3, and dates and period through DBValue.
        ''' </summary>
        Private Sub AddInsertParameters(ByVal cm As System.Data.SqlClient.SqlCommand, ByVal parent As IAList)
            cm.Parameters.AddWithValue("@REC_TYPE", "M")
            cm.Parameters.AddWithValue("@MVMNT_REF", _mvmntRef)
            cm.Parameters.AddWithValue("@MVMNT_LINE", _mvmntLine)
            cm.Parameters.AddWithValue("@MM_KEY_ID", "D")
            cm.Parameters.AddWithValue("@LOCATION", _location)
            cm.Parameters.AddWithValue("@ITEM_CODE", ItemCode)
            cm.Parameters.AddWithValue("@MVMNT_DATE", _mvmntDate.DBValue)
            cm.Parameters.AddWithValue("@SEQUENCE", _sequence)
            cm.Parameters.AddWithValue("@STATUS", _status)
            cm.Parameters.AddWithValue("@RI_IND", _riInd)
            cm.Parameters.AddWithValue("@BATCH_NO", _batchNo)
            cm.Parameters.AddWithValue("@BATCH_LINE", _batchLine)
            cm.Parameters.AddWithValue("@RECPT_REF", _recptRef)
            cm.Parameters.AddWithValue("@QUANTITY", SQuantity)
            cm.Parameters.AddWithValue("@STD_VALUE", SValue1())
            cm.Parameters.AddWithValue("@LAT_VALUE", SValue2())
            cm.Parameters.AddWithValue("@AVE_VALUE", SValue3())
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
            cm.Parameters.AddWithValue("@ANAL_M0", _analM0)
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

        ''' <summary>
        ''' Runs the update procedure only for a dirty line, then marks it old so it is not written
        ''' again until it changes.
        ''' </summary>
        Friend Sub Update(ByVal cn As System.Data.SqlClient.SqlConnection, ByVal parent As IAList)
            If Not Me.IsDirty Then Return

            ' If we're not dirty then don't update the database
            If MyBase.IsDirty Then
                ExecuteUpdate(cn, parent)
                MarkOld()
            End If

        End Sub

        Private Sub ExecuteUpdate(ByVal cn As System.Data.SqlClient.SqlConnection, ByVal parent As IAList)
            Using cmdO As System.Data.SqlClient.SqlCommand = cn.CreateCommand
                cmdO.CommandType = CommandType.StoredProcedure
                ' The procedure name has the same pattern as insert, with the parent's _DTB in the
                ' middle and an _Update suffix.
                cmdO.CommandText = String.Format("velvatix_{0}MOV_Update", parent._DTB)
                AddInsertParameters(cmdO, parent)

                ' Execute the command.
                cmdO.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' Does nothing for clean or new lines. Afterwards the line is marked new, so saving it
        ''' again would go through Insert.
        ''' </summary>
        Friend Sub DeleteSelf(ByVal cn As System.Data.SqlClient.SqlConnection, ByVal parent As IAList)
            ' if we're not dirty then don't update the database
            If Not Me.IsDirty Then Return

            ' if we're new then don't update the database
            If Me.IsNew Then Return
            ExecuteDelete(cn, parent)
            MarkNew()
        End Sub

        Private Sub ExecuteDelete(ByVal cn As System.Data.SqlClient.SqlConnection, ByVal parent As IAList)
        End Sub

#End Region

#Region "Allocate"
        ''' <summary>
        ''' Decides in Match whether an issue line keeps its own values or takes the receipt line's
        ''' values.
        ''' </summary>
        Public ReadOnly Property IsInterfaced As Boolean
            Get
                Return _linkedText.Equals("Y", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property
        ''' <summary>
        ''' Allocates this issue line against receipt lines for the same item and location. The
        ''' receipts are ordered by the active IARule and consumed until this line's quantity is
        ''' used up. Each pairing goes through Match into PostingList, and any unmatched remainder
        ''' of this line is added at the end. The list is saved here only when the caller did not
        ''' supply one.
        ''' </summary>
        Public Sub AllocateMe(ByRef retMsg As StringBuilder, Optional ByRef PostingList As IAList = Nothing)
            ' ByRef, so a builder created here reaches the caller.
            If retMsg Is Nothing Then
                retMsg = New StringBuilder()
            End If

            ' A list created here is owned and saved here. A list supplied by the caller is left
            ' unsaved, so several lines can be allocated before one save.
            Dim AutoSave As Boolean = True
            If PostingList Is Nothing Then
                PostingList = IAList.NewIAList()
            Else
                AutoSave = False
            End If
            ' These early returns happen after PostingList is set, so a caller passing Nothing
            ' still gets an empty list back.
            If Not (RiInd.Equals("I", StringComparison.OrdinalIgnoreCase) AndAlso Quantity <> 0) Then Return
            If Not (Status = "80" OrElse Status = "00") Then Return 'status 80 = reserving | 00 = original line

            ' No receipts to pick from ends the allocation with a message and no changes.
            Dim ReceiptIALines As IAList = IAList.GetPickableList(ItemCode, Location)
            If ReceiptIALines.Count = 0 Then
                retMsg.AppendFormat(velvatix.Helper.SatResourceProxy.ResStr("Issuing item {0} is not allocated yet. The pickable list at {1} is empty. {2}"), ItemCode, Location, Environment.NewLine)
                Return
            End If

            Dim sortedList As IEnumerable(Of IA)
            ' FIFO and LIFO order receipts by movement date, FEFO by audit date; any other rule
            ' keeps the order GetPickableList returned.
            Select Case ICContext.IARule(Me)
                Case IARule.FIFO
                    'Using LINQ, sort them by MvmntDay (FIFO)
                    sortedList = (From _IA In ReceiptIALines Order By _IA._mvmntDate.Date Ascending Select _IA)
                Case IARule.LIFO
                    sortedList = (From _IA In ReceiptIALines Order By _IA._mvmntDate.Date Descending Select _IA)
                Case IARule.FEFO
                    sortedList = (From _IA In ReceiptIALines Order By _IA._auditDate.Date Ascending Select _IA)
                Case Else
                    sortedList = (From _IA In ReceiptIALines Select _IA)
            End Select

            ' Both sides are rounded with RoundBV, so the three cases compare rounded quantities.
            Dim tmpQty As Decimal = AmountExtension.RoundBV(AbsQuantity)
            For Each _IA As IA In sortedList
                Dim tmpFIFOQty As Decimal = AmountExtension.RoundBV(_IA.AbsQuantity)
                ' Exact fit: for example, 5 remaining against a receipt of 5 pairs them whole and
                ' ends the loop.
                If tmpQty = tmpFIFOQty Then ' if the receipt line is allocated
                    Match(tmpQty, Me, _IA, PostingList) 'then assign the amount to the Receipt line
                    retMsg.AppendFormat(velvatix.Helper.SatResourceProxy.ResStr("{0} of item {1} is allocated with receipt movement {2}.{3}"), tmpQty, ItemCode, _IA.ToString(), Environment.NewLine)
                    tmpQty = 0
                    Exit For
                ElseIf tmpQty < tmpFIFOQty Then ' if the receipt line have more than the quantity is allocated, create an IA line to receive the left
                    ' For example, a receipt of 8 against 5 remaining gives a delta of 3. SplitIA
                    ' leaves the receipt at 5 and returns a 3-unit line, posted separately, before
                    ' the 5 are matched.
                    Dim tmpDeltaQty As Decimal = tmpFIFOQty - tmpQty
                    Dim tmpIA As IA = _IA.SplitIA(tmpDeltaQty)
                    PostingList.AddNewLine(tmpIA)
                    Match(tmpQty, Me, _IA, PostingList) 'then assign the amount to the Receipt line
                    retMsg.AppendFormat(velvatix.Helper.SatResourceProxy.ResStr("{0} of item {1} is allocated with receipt movement {2}.{3}"), tmpQty, ItemCode, _IA.ToString(), Environment.NewLine)
                    tmpQty = 0
                    Exit For
                Else
                    ' if the receipt line have less than the quantity is allocated
                    Dim tmpIA As IA = SplitIA(_IA.AbsQuantity) ' creating a new IA line
                    Match(_IA.AbsQuantity, tmpIA, _IA, PostingList) 'then assign the fully amount of the Receipt line to the Issuing line
                    retMsg.AppendFormat(velvatix.Helper.SatResourceProxy.ResStr("{0} of item {1} is allocated with receipt movement {2}.{3}"), _IA.AbsQuantity, ItemCode, _IA.ToString(), Environment.NewLine)
                    tmpQty = tmpQty - _IA.AbsQuantity
                End If
            Next
            ' Receipts ran out first, so this line, already reduced by any splits, is posted
            ' unmatched.
            If tmpQty <> 0 Then
                PostingList.AddNewLine(Me)
                retMsg.AppendFormat(velvatix.Helper.SatResourceProxy.ResStr("{0} of item {1} is remain un-allocated.{2}"), tmpQty, ItemCode, Environment.NewLine)
            End If
            If AutoSave Then
                ' ApplyEdit commits pending edits on the list before Save writes every collected
                ' line.
                PostingList.ApplyEdit() ' ApplyEdit
                PostingList.Save()
            End If
        End Sub
        ''' <summary>
        ''' Links issue line ILine with receipt line Rline for Qty units. Each line's AllocRef
        ''' points at the other, their statuses move on, and both are added to PostingList. It
        ''' returns without change if either line has a zero quantity.
        ''' </summary>
        Private Shared Sub Match(ByVal Qty As Decimal, ILine As IA, Rline As IA, ByRef PostingList As IAList)
            If ILine.Quantity = 0 OrElse Rline.Quantity = 0 Then Exit Sub
            If PostingList Is Nothing Then PostingList = IAList.NewIAList()
            Qty = Math.Abs(Qty)


            ' Rline.Quantity reads the value just assigned, so each factor below is Qty/Qty. The
            ' receipt's value totals therefore keep their size and are only rounded by RoundBV.
            Rline._quantity.Float = Qty
            Rline._stdValue.Float = (Qty / Rline.Quantity * Rline._stdValue.Float).RoundBV()
            Rline._latValue.Float = (Qty / Rline.Quantity * Rline._latValue.Float).RoundBV()
            Rline._aveValue.Float = (Qty / Rline.Quantity * Rline._aveValue.Float).RoundBV()

            ' Receipt status moves from 85 to 80 or from 05 to 00; any other status is left as it
            ' is.
            If Rline.Status = "85" Then 'The first time to 'allocate me'. this line is being marked_deleted => change the status
                Rline.Status = "80"
            ElseIf Rline.Status = "05" Then
                Rline.Status = "00"
            End If

            ' Reference padded right and line padded left to 10 each. For example, "MV1" and "3"
            ' give "MV1" plus 7 spaces, followed by 9 spaces and "3". Longer parts are not cut.
            Rline.AllocRef = String.Format("{0}{1}", ILine._mvmntRef.PadRight(10), ILine._mvmntLine.PadLeft(10))
            ' The issue quantity is stored as −Qty, so Qty / ILine.Quantity below is −1. This only
            ' flips value signs, and SValue1–3 take absolute values on save, so the saved figures
            ' are unaffected.
            ILine._quantity.Float = (Qty * -1).RoundBV()
            ILine._stdValue.Float = (Qty / ILine.Quantity * ILine._stdValue.Float).RoundBV()
            ILine._aveValue.Float = (Qty / ILine.Quantity * ILine._aveValue.Float).RoundBV()

            ' Interfaced issue lines keep the size of their own values. The others copy the
            ' receipt's rounded values, so both lines of the pair carry the same cost.
            If ILine.IsInterfaced Then
                ILine._stdValue.Float = (Qty / ILine.Quantity * ILine._stdValue.Float).RoundBV()
                ILine._latValue.Float = (Qty / ILine.Quantity * ILine._latValue.Float).RoundBV()
                ILine._aveValue.Float = (Qty / ILine.Quantity * ILine._aveValue.Float).RoundBV()
            Else
                ILine._stdValue.Float = Rline._stdValue.Float
                ILine._latValue.Float = Rline._latValue.Float
                ILine._aveValue.Float = Rline._aveValue.Float
            End If

            ' Issue status moves from 05 to 00; every other status becomes 80.
            If ILine.Status = "05" Then 'The first time to 'allocate me'. this line is being MarkDeleted => change the status
                ILine.Status = "00"
            Else
                ILine.Status = "80"
            End If

            ILine.AllocRef = String.Format("{0}{1}", Rline._mvmntRef.PadRight(10), Rline._mvmntLine.PadLeft(10))

            ' The issue line goes into the list first, then the receipt line.
            PostingList.AddNewLine(ILine)
            PostingList.AddNewLine(Rline)
        End Sub
#End Region

        ''' <summary>
        ''' Returns one less than the lowest line number above 5000 for the reference, such as 5999
        ''' when the lowest is 6000. A result of 0 is replaced by 9999.
        ''' </summary>
        Friend Shared Function GetLowestSplitLineOfMvmntRef(ByVal mvmntRef As String) As Integer
            Dim ret As Integer
            ' New XElement(...).Value joins the string parts into one SQL text. The table name
            ' gets the current business entity code appended, and single quotes in the reference
            ' are doubled.
            Dim sSQL As String = New XElement("Script", "SELECT MIN(MVMNT_LINE) - 1 FROM SMMFMOV", velvatix.Helper.Context.velvatixContext.CurrentBECode(), "  WHERE " _
                                               & " (MVMNT_LINE > 5000) AND [MVMNT_REF] = '", Replace(mvmntRef, "'", "''"), "'").Value
            ret = velvatix.BO.SQLCommander.GetScalarInteger(sSQL, "")
            If ret = 0 Then ret = 9999
            Return ret
        End Function

#Region "Variable Bag support - iVariableBag"

        ''' <summary>
        ''' Resolves expression variable names without regard to case, through ToUpper, and several
        ''' aliases map to one field. Values come from the magnitude properties for STD, LAT and
        ''' AVE. I0–I9 come from a fresh IRInfoList lookup of this item on each call.
        ''' </summary>
        Public Function GetVariable(ByVal Variable As String) As velvatix.Helper.iEvalValue Implements velvatix.Helper.iVariableBag.GetVariable
            Select Case Variable.ToUpper
                Case "AC", "ACCOUNT" : Return New EvalVariable(_accntCode, GetType(String))

                Case "STD" : Return New EvalVariable(StdValue, GetType(Decimal))
                Case "LAT", "C1" : Return New EvalVariable(LatValue, GetType(Decimal))
                Case "AVE" : Return New EvalVariable(AveValue, GetType(Decimal))

                Case "MR", "MREF", "MREFERENCE" : Return New EvalVariable(_mvmntRef, GetType(String))
                Case "RR", "RREF", "RREFERENCE" : Return New EvalVariable(_recptRef, GetType(String))

                Case "DESC", "DESCRIPTN" : Return New EvalVariable(Descriptn, GetType(String))

                Case "MT", "MD", "MOVEMENTTYPE" : Return New EvalVariable(_mvmntType, GetType(String))

                Case "PRD", "PERIOD"
                    ' The period is converted with toSunPeriod to an integer and returned as text,
                    ' not in the yyyy-ppp display form.
                    Dim sunPeriod As Int32 = _period.toSunPeriod()
                    Return New EvalVariable(sunPeriod.ToString(), GetType(String))

                Case "M0" : Return New EvalVariable(_analM0, GetType(String))
                Case "M1" : Return New EvalVariable(_analM1, GetType(String))
                Case "M2" : Return New EvalVariable(_analM2, GetType(String))
                Case "M3" : Return New EvalVariable(_analM3, GetType(String))
                Case "M4" : Return New EvalVariable(_analM4, GetType(String))
                Case "M5" : Return New EvalVariable(_analM5, GetType(String))
                Case "M6" : Return New EvalVariable(_analM6, GetType(String))
                Case "M7" : Return New EvalVariable(_analM7, GetType(String))
                Case "M8" : Return New EvalVariable(_analM8, GetType(String))
                Case "M9" : Return New EvalVariable(_analM9, GetType(String))

                Case "I0" : Return New EvalVariable(CYTERIA.BO.PB.IRInfoList.GetIRinfo(_itemCode).AnalI0, GetType(String))
                Case "I1" : Return New EvalVariable(CYTERIA.BO.PB.IRInfoList.GetIRinfo(_itemCode).AnalI1, GetType(String))
                Case "I2" : Return New EvalVariable(CYTERIA.BO.PB.IRInfoList.GetIRinfo(_itemCode).AnalI2, GetType(String))
                Case "I3" : Return New EvalVariable(CYTERIA.BO.PB.IRInfoList.GetIRinfo(_itemCode).AnalI3, GetType(String))
                Case "I4" : Return New EvalVariable(CYTERIA.BO.PB.IRInfoList.GetIRinfo(_itemCode).AnalI4, GetType(String))
                Case "I5" : Return New EvalVariable(CYTERIA.BO.PB.IRInfoList.GetIRinfo(_itemCode).AnalI5, GetType(String))
                Case "I6" : Return New EvalVariable(CYTERIA.BO.PB.IRInfoList.GetIRinfo(_itemCode).AnalI6, GetType(String))
                Case "I7" : Return New EvalVariable(CYTERIA.BO.PB.IRInfoList.GetIRinfo(_itemCode).AnalI7, GetType(String))
                Case "I8" : Return New EvalVariable(CYTERIA.BO.PB.IRInfoList.GetIRinfo(_itemCode).AnalI8, GetType(String))
                Case "I9" : Return New EvalVariable(CYTERIA.BO.PB.IRInfoList.GetIRinfo(_itemCode).AnalI9, GetType(String))

                ' Unknown names return an empty string variable instead of throwing, so
                ' expressions with unrecognised names still evaluate.
                Case Else : Return New EvalVariable(String.Empty, GetType(String))
            End Select
        End Function

#End Region

#Region "IDocLink"
        ''' <summary>
        ''' IDocLink members return fixed values: an empty document reference and the transaction
        ''' type "INV".
        ''' </summary>
        Public Function Get_DOL_Reference() As String Implements IDocLink.Get_DOL_Reference
            Return String.Empty
        End Function

        Public Function Get_TransType() As String Implements IDocLink.Get_TransType
            Return "INV"
        End Function

#End Region

#Region "IXML"

        ''' <summary>
        ''' Builds one XML row from the public properties, so their read checks apply. Dates and
        ''' period appear in their formatted text form, values as magnitudes, Cost1 as a unit cost,
        ''' and Quantity with its in-memory sign.
        ''' </summary>
        Friend Function ToXMLRow() As XElement
            Dim elem As XElement = <row MvmntType=<%= MvmntType %>
                                       Period=<%= Period %>
                                       MvmntDate=<%= MvmntDate %>
                                       BatchNo=<%= BatchNo %>
                                       BatchLine=<%= BatchLine %>
                                       MvmntRef=<%= MvmntRef %>
                                       RecptRef=<%= RecptRef %>
                                       Location=<%= Location %>
                                       ItemCode=<%= ItemCode %>
                                       Units=<%= Units %>
                                       Quantity=<%= Quantity %>
                                       Cost1=<%= Cost1 %>
                                       StdValue=<%= StdValue %>
                                       LatValue=<%= LatValue %>
                                       AveValue=<%= AveValue %>
                                       AuditDate=<%= AuditDate %>
                                       AccntCode=<%= AccntCode %>
                                       AssetCode=<%= AssetCode %>
                                       AssetSub=<%= AssetSub %>
                                       AnalM0=<%= AnalM0 %>
                                       AnalM1=<%= AnalM1 %>
                                       AnalM2=<%= AnalM2 %>
                                       AnalM3=<%= AnalM3 %>
                                       AnalM4=<%= AnalM4 %>
                                       AnalM5=<%= AnalM5 %>
                                       AnalM6=<%= AnalM6 %>
                                       AnalM7=<%= AnalM7 %>
                                       AnalM8=<%= AnalM8 %>
                                       AnalM9=<%= AnalM9 %>/>

            Return elem
        End Function

        ''' <summary>
        ''' The explicit interface member delegates to the Friend ToXMLRow, so assembly code and
        ''' IXML callers get the same row.
        ''' </summary>
        Private Function velvatix_Helper_IXML_ToXMLRow() As XElement Implements velvatix.Helper.IXML.ToXMLRow
            Return Me.ToXMLRow()
        End Function

#End Region

#Region "Calculate AveCost"

        ''' <summary>
        ''' Returns a unit cost per location for the item. It adds all movements before Period to
        ''' the receipts in Period whose movement types are purchases, or purchases and transfers
        ''' when IncludeTransferIn is set. Each location's summed value is divided by its summed
        ''' quantity. Zero quantity gives 0, and negative results are raised to 0.
        ''' </summary>
        Friend Shared Function CalculateAveCost(ByVal Period As String, ByVal ItemCode As String, Optional ByVal IncludeTransferIn As Boolean = False) As Dictionary(Of String, Decimal)
            Dim MovementTypes() As String
            If IncludeTransferIn Then
                MovementTypes = (From info As MDInfo In MDInfoList.GetMDInfoList()
                                                Where info.PurchMvmnt OrElse info.TransMvmnt
                                                Select String.Format("'{0}'", info.MovementType)).ToArray
            Else
                MovementTypes = (From info As MDInfo In MDInfoList.GetMDInfoList()
                                                Where info.PurchMvmnt
                                                Select String.Format("'{0}'", info.MovementType)).ToArray
            End If

            ' Quoted type codes are joined, so types A and B give "'A','B'". With no types, "''"
            ' keeps the IN clause valid.
            Dim MvmntTypesStr = If(MovementTypes.Count > 0, String.Join(",", MovementTypes), "''")

            Dim result As New Dictionary(Of String, Decimal)
            ' The inner UNION ALL adds prior-period totals to current-period receipts. The outer
            ' GROUP BY gives one row per location. Period is compared as a quoted string.
            Dim sSQL As String = New XElement("Script", _
                                              vbLf & "SELECT M.LOCATION, SUM(M.QTY)  AS QTY, SUM(M.VALUE1) AS VALUE1, SUM(M.VALUE2) AS VALUE2, SUM(M.VALUE3) AS VALUE3 FROM " _
                                              & "                              " & vbLf _
                                              & "(                              " & vbLf _
                                              & "SELECT LOCATION, SUM(QUANTITY) AS QTY, SUM(STD_VALUE) AS VALUE1, SUM(LAT_VALUE) AS VALUE2, SUM(AVE_VALUE) AS VALUE3 " & vbLf _
                                              & "FROM SMMFMOV", velvatix.Helper.Context.velvatixContext.CurrentBECode(), _
                                              " WHERE ITEM_CODE='", Replace(ItemCode, "'", "''"), "' AND PERIOD <'", Replace(Period, "'", "''"), "' " & vbLf _
                                              & "GROUP BY LOCATION" & vbLf _
                                              & "UNION ALL" & vbLf _
                                              & "SELECT LOCATION, SUM(QUANTITY) AS QTY, SUM(STD_VALUE) AS VALUE1, SUM(LAT_VALUE) AS VALUE2, SUM(AVE_VALUE) AS VALUE3 " & vbLf _
                                              & "FROM SMMFMOV", velvatix.Helper.Context.velvatixContext.CurrentBECode(), _
                                              " WHERE ITEM_CODE='", Replace(ItemCode, "'", "''"), "' AND PERIOD ='", Replace(Period, "'", "''"), "' AND RI_IND='R' AND MVMNT_TYPE IN (", MvmntTypesStr, ") " & vbLf _
                                              & "GROUP BY LOCATION" & vbLf _
                                              & ") M" & vbLf _
                                              & "GROUP BY M.LOCATION" & vbLf _
                                              & "                          ").Value.Trim()

            Dim dt As DataTable = SQLCommander.Extract(sSQL, "")

            Dim mvi As MVInfo = MVInfo.GetMVInfo()
            Dim value As Decimal
            For Each rw As DataRow In dt.Rows
                Dim Location As String = DNz(rw("LOCATION"), String.Empty).Trim()
                ' The sums are held as strings and converted implicitly back to numbers in the
                ' comparison and divisions below.
                Dim Qty As String = DNz(rw("QTY"), 0)
                Dim Value1 As String = DNz(rw("VALUE1"), 0)
                Dim Value2 As String = DNz(rw("VALUE2"), 0)
                Dim Value3 As String = DNz(rw("VALUE3"), 0)
                value = 0

                If Qty <> 0 Then
                    ' Aliases are checked in the order Value2, Value3, Value1, which differs from
                    ' Cost1's order. For example, Value2 = "LAT", with value sum 25 and quantity
                    ' 10, gives 2.5.
                    If mvi.Value2.MatchesRegExp("C1|LAT", False) Then
                        value = Value2 / Qty
                    ElseIf mvi.Value3.MatchesRegExp("C1|LAT", False) Then
                        value = Value3 / Qty
                    ElseIf mvi.Value1.MatchesRegExp("C1|LAT", False) Then
                        value = Value1 / Qty
                    End If

                End If
                ' Location keys are trimmed, and a duplicate key would make Add throw.
                result.Add(Location, Math.Max(value, 0))
            Next

            Return result
        End Function

#End Region
#Region "Explode"

        ''' <summary>
        ''' Friend so assembly code can set it; it is read through Explodable.
        ''' </summary>
        Friend _explodable As Boolean

        Public Function Explodable() As Boolean
            Return _explodable
        End Function

        Public Function ItemInfo() As CYTERIA.BO.PB.IRInfo
            ' Looks up this line's item record on each call.
            Return CYTERIA.BO.PB.IRInfoList.GetIRinfo(_itemCode)
        End Function

#End Region
#Region "Update BanSo to MovementLine"

        ''' <summary>
        ''' Does nothing and returns 0 unless psmContext.SchoolID() equals this line's AnalM0.
        ''' Otherwise it runs an UPDATE on the row matching this reference, line and M0, and returns
        ''' what RunInsertUpdate gives back.
        ''' </summary>
        Public Function SendData() As Integer
            If psmContext.SchoolID() <> _analM0 Then Return 0

            ' The table suffix is the current business entity code; single quotes in each filter
            ' value are doubled before being placed in the SQL.
            Dim sSQL As String = New XElement("Script", _
                              String.Format(vbLf & "UPDATE SMMFMOV{0} " & vbLf & _
                                            "SET ANAL_M9 = ANAL_M9" & vbLf & _
                                            "WHERE MVMNT_REF = '{1}' AND MVMNT_LINE = '{2}' AND ANAL_M0 = '{3}'" & vbLf & _
                                            "                          ", velvatix.Helper.Context.velvatixContext.CurrentBECode(), Replace(_mvmntRef, "'", "''"), Replace(_mvmntLine, "'", "''"), Replace(psmContext.SchoolID(), "'", "''"))).Value

            Return SQLCommander.RunInsertUpdate(sSQL, "")
        End Function

#End Region
    End Class
End Namespace
