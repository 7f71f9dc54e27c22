' Represents one stock movement line as a CSLA child business object. It holds the movement keys,
' item, location, quantity, three unit costs with their matching line values, ten analysis codes,
' and a parallel set of destination fields used by transfers. Lines come from the factory methods
' (new entry, GRN lines, stored rows of a held batch, or XML attributes). They are edited through
' setters that accept "." to copy the parent list's previous line, and the Costs_PropertyChanged
' handler keeps costs and values in step. The validators defined here read the movement-type
' record from MvmntTypeInfo and pass GRN lines unchecked. Before saving, MapMovementLineValue and
' CalculateNewIRCost fill the signed stored values and new item costs that Insert and
' AddInsertParameters send to stored procedures over the caller's open connection.
Imports velvatix
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports System.Xml
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CYTERIA.BO.LA
Imports CYTERIA.BO.PB
Namespace PI
<Serializable()> Partial Public Class MLine
    Inherits Csla.BusinessBase(Of MLine)
    Implements ICurrencyConvertable, iVariableBag, IDocLink

    'Properties:
#Region "Properties"
    'Shared variables
    Public Const STR_Transfer As String = "T"
    ''' <summary>
    ''' Receipt/issue indicator codes compared against RiInd. SQuantity, SValue2 and SValue3 make
    ''' receipts positive and issues or transfers negative, and CloneTransferReceiptLine turns one
    ''' transfer line into an issue plus a receipt.
    ''' </summary>
    Public Const STR_Receipt As String = "R"
    Public Const STR_Issue As String = "I"

    'Shared Reference
    Private Const STR_IA_SPLIT_AMOUNT_TOO_BIG As String = "IA_SPLIT_AMOUNT_TOO_BIG"
    ''' <summary>
    ''' Resource keys passed to SatResourceProxy.ResStr to fetch the message text; SplitLine raises
    ''' the split-too-big one when the requested quantity exceeds the line's quantity.
    ''' </summary>
    Private Const STR_REFERENCE_EXISTED As String = "REFERENCE_EXISTED"

    'Other properties
    Public _tips As String = String.Empty
#End Region
    'Members
#Region "Members"
    'Keys
    Private _mvmntRef As String = String.Empty 'As String
    ''' <summary>
    ''' Kept as text. The MvmntLine property pads it to four digits on write (7 becomes "0007") and
    ''' parses it back to an integer on read.
    ''' </summary>
    Friend _mvmntLine As String = String.Empty 'As String
    ''' <summary>
    ''' Read from MM_KEY_ID and written back unchanged by AddInsertParameters; nothing else in this
    ''' class alters it.
    ''' </summary>
    Friend _mmKeyId As String = String.Empty 'As String
    'Data
    Private _location As String = String.Empty 'As String
    Private _itemCode As String = String.Empty 'As String
    ''' <summary>
    ''' Filled from the integer MVMNT_DATE column on fetch or from text through the MvmntDate
    ''' setter. SDate hands this same object to currency conversion.
    ''' </summary>
    Private _mvmntDate As SmartDate
    Friend _sequence As Integer 'As Integer
    ''' <summary>
    ''' Set by ICContext.GetStatus when the item code changes and on a transfer's receipt clone.
    ''' MapMovementLineValue compares it with "05" and "85" to decide whether an issue takes the
    ''' average cost.
    ''' </summary>
    Friend _status As String = String.Empty 'As String
    ''' <summary>
    ''' Cached receipt/issue indicator. RiInd fills it from the movement type's Rit when empty;
    ''' CloneTransferReceiptLine and Explode write it directly to override the type's value.
    ''' </summary>
    Friend _riInd As String = String.Empty 'As String
    ''' <summary>
    ''' Held as text although BatchLine exposes an Integer; it is formatted to five digits when
    ''' saved or deleted, so 12 becomes "00012".
    ''' </summary>
    Private _batchLine As String = String.Empty
    Private _recptRef As String = String.Empty 'As String
    ''' <summary>
    ''' Code mostly reads this through its absolute value (AbsQuantity, the Calculate methods). The
    ''' sign written to the database comes from RiInd via SQuantity, so entering -5 or 5 on an issue
    ''' both store -5.
    ''' </summary>
    Private _quantity As New SmartFloat(0D) 'As Decimal
    ''' <summary>
    ''' Working line values behind Value1, Value2 and Value3. Each is normally the unsigned quantity
    ''' times the matching unit cost, and is recomputed whenever quantity or that cost changes.
    ''' </summary>
    Private _stdValue As New SmartFloat(0D) 'As Decimal
    Private _latValue As New SmartFloat(0D) 'As Decimal
    Private _aveValue As New SmartFloat(0D) 'As Decimal
    ''' <summary>
    ''' Taken from the batch when read from the database, from the factory argument when created, or
    ''' from the XML Period attribute.
    ''' </summary>
    Private _period As New SmartPeriod
    ''' <summary>
    ''' Loaded from the UNITS column or XML but not used for output: the Units property and the
    ''' insert parameters take the item record's UnitStock instead.
    ''' </summary>
    Private _units As String = String.Empty 'As String
    ''' <summary>
    ''' Key for the movement-type record that drives receipt/issue direction, balance updates, cost
    ''' control and which analysis codes are required. It has no public setter, so it is fixed at
    ''' creation or load.
    ''' </summary>
    Friend _mvmntType As String = String.Empty 'As String
    Private _allocRef As String = String.Empty 'As String
    Private _auditDate As SmartDate
    Friend _serialIdx As String = String.Empty 'As String
    Friend _linkedText As String = String.Empty 'As String
    Friend _idEntered As String = String.Empty 'As String
    Private _idAlloc As String = String.Empty 'As String
    Private _accntCode As String = String.Empty 'As String
    Private _assetCode As String = String.Empty 'As String
    Private _assetSub As String = String.Empty 'As String
    Private _analM0 As String = String.Empty 'As String
    Private _analM1 As String = String.Empty 'As String
    Private _analM2 As String = String.Empty 'As String
    Private _analM3 As String = String.Empty 'As String
    Private _analM4 As String = String.Empty 'As String
    Private _analM5 As String = String.Empty 'As String
    Private _analM6 As String = String.Empty 'As String
    Private _analM7 As String = String.Empty 'As String
    Private _analM8 As String = String.Empty 'As String
    Private _analM9 As String = String.Empty 'As String
    ''' <summary>
    ''' Round-tripped from the ORIG_LINE_NO column to the insert parameters without being read
    ''' anywhere else in this class.
    ''' </summary>
    Public _origLineNo As String = String.Empty
    Public _poValue As Decimal
    ''' <summary>
    ''' Unit costs behind Cost1..Cost3. Cost1 also drives Cost2 through the line's currency
    ''' converter (see Costs_PropertyChanged).
    ''' </summary>
    Private _cost1 As New SmartFloat(0D)
    Private _cost2 As New SmartFloat(0D)
    Private _cost3 As New SmartFloat(0D)
    ''' <summary>
    ''' Signed values actually persisted as STD_VALUE, LAT_VALUE and AVE_VALUE. They are loaded from
    ''' those columns and recomputed from SValue1..SValue3 by MapMovementLineValue; restoreDBValue
    ''' copies them back into the working values.
    ''' </summary>
    Friend _dbValue1 As New SmartFloat(0D) 'As Decimal
    Friend _dbValue2 As New SmartFloat(0D) 'As Decimal
    Friend _dbValue3 As New SmartFloat(0D) 'As Decimal
    ''' <summary>
    ''' Destination location and analysis codes for a transfer; CloneTransferReceiptLine copies them
    ''' onto the receipt side.
    ''' </summary>
    Private _toLocation As String = String.Empty 'As String
    Private _toAnalM0 As String = String.Empty 'As String
    Private _toAnalM1 As String = String.Empty 'As String
    Private _toAnalM2 As String = String.Empty 'As String
    Private _toAnalM3 As String = String.Empty 'As String
    Private _toAnalM4 As String = String.Empty 'As String
    Private _toAnalM5 As String = String.Empty 'As String
    Private _toAnalM6 As String = String.Empty 'As String
    Private _toAnalM7 As String = String.Empty 'As String
    Private _toAnalM8 As String = String.Empty 'As String
    Private _toAnalM9 As String = String.Empty 'As String

    ''' <summary>
    ''' Set true by GenerateGRNLine. When true, MvmntTypeInfo uses the GRN lookup, and the
    ''' validators and quantity checks defined in this class return success at once.
    ''' </summary>
    Friend _isGRN As Boolean
    ''' <summary>
    ''' New average and latest item costs worked out by CalculateNewIRCost and sent to
    ''' velvatix_IR_AdjustCost by UpdateItemRecord. They stay zero if CalculateNewIRCost has not
    ''' run.
    ''' </summary>
    Private _newAVE As Decimal
    Private _newLAT As Decimal
#End Region
    ' Business Methods:
#Region "Business Methods"
    '1. Master Data
    Public Property MvmntRef() As String
        Get
            Me.CanReadProperty("MvmntRef", True)
            Return _mvmntRef
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("MvmntRef", True)
            If (value Is Nothing) Then value = String.Empty
            ' A value of "." copies the same field from the parent list's PrevLine. This needs the
            ' line to sit in an MLines parent: with no parent the cast gives Nothing and reading
            ' PrevLine throws.
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._mvmntRef
            ' Changes are reported only when the value really differs, so PropertyHasChanged
            ' (which marks the object dirty and re-runs this property's rules) is not triggered by
            ' re-entering the same text.
            If Not (_mvmntRef.Equals(value)) Then
                _mvmntRef = value
                Me.PropertyHasChanged("MvmntRef")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer view of the four-digit line text, e.g. setting 12 stores "0012" and reading "0012"
    ''' returns 12; Nz supplies "0" when the field is Nothing.
    ''' </summary>
    Friend Property MvmntLine() As Integer
        Get
            Return CInt(Nz(_mvmntLine, "0"))
        End Get
        Set(ByVal value As Integer)
            _mvmntLine = String.Format("{0:0000}", value)
        End Set
    End Property

    ''' <summary>
    ''' String face over the SmartDate field so bound controls can enter dates as text; "." copies
    ''' the previous line's date text.
    ''' </summary>
    Public Property MvmntDate() As String
        Get
            Me.CanReadProperty("MvmntDate", True)
            Return _mvmntDate.Text
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("MvmntDate", True)
            value = Nz(value, String.Empty)
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._mvmntDate.Text
            If Not _mvmntDate.Equals(value) Then
                _mvmntDate.Text = value
                Me.PropertyHasChanged("MvmntDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gives currency conversion the live SmartDate; CurrencyValidator passes it to DCInfoList when
    ''' the conversion code uses daily rates.
    ''' </summary>
    Public Function SDate() As SmartDate Implements ICurrencyConvertable.SDate
        Return _mvmntDate
    End Function

    Public Property ItemCode() As String
        Get
            Me.CanReadProperty("ItemCode", True)
            Return _itemCode
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("ItemCode", True)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._itemCode
            If Not (_itemCode.ToString.Equals(value)) Then
                _itemCode = value
                Me.PropertyHasChanged("ItemCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Looks the item up again on every call; Units, Description, GetVariable and
    ''' AddInsertParameters each call this, so each use is a fresh lookup.
    ''' </summary>
    Public Function ItemInfo() As PB.IRInfo
        Return PB.IRInfoList.GetIRinfo(_itemCode)
    End Function

    Public Property Location() As String
        Get
            Me.CanReadProperty("Location", True)
            Return _location
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("Location", True)
            ' The setter changes the location only when psmContext.SchoolID is "00"; for any other
            ' value the assignment is dropped without an error or change notice. FetchObject,
            ' Explode and BreakDown write _location directly and are not subject to this check.
            If Not psmContext.SchoolID = "00" Then Exit Property 'Why not may be we will one day provide this capacity.
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._location
            If Not _location.Equals(value) Then
                _location = value
                Me.PropertyHasChanged("Location")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Marked as the data-object key for design-time binding. The getter parses the stored text,
    ''' and saved rows format it to five digits.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public Property BatchLine() As Integer
        Get
            Me.CanReadProperty("BatchLine", True)
            Return CInt(Nz(_batchLine, 0))
        End Get
        Set(ByVal value As Integer)
            If Not _batchLine.Equals(value) Then
                _batchLine = value
                Me.PropertyHasChanged("BatchLine")
            End If
        End Set
    End Property

    Public Property RecptRef() As String
        Get
            Me.CanReadProperty("RecptRef", True)
            Return _recptRef
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("RecptRef", True)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._recptRef
            If Not (_recptRef.Equals(value)) Then
                _recptRef = value
                Me.PropertyHasChanged("RecptRef")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text view of the quantity; the getter formats through ToDecimal5. A change raises
    ''' "Quantity", which makes Costs_PropertyChanged recompute all three line values from the
    ''' current unit costs.
    ''' </summary>
    Public Property Quantity() As String
        Get
            Me.CanReadProperty("Quantity", True)
            Return _quantity.Float.ToDecimal5
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("Quantity", True)
            value = Nz(value, String.Empty)
            ' "." takes the previous line's numeric quantity, which VB converts to text before it
            ' is assigned to _quantity.Text.
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._quantity.Float
            If Not _quantity.Equals(value) Then
                _quantity.Text = value
                Me.PropertyHasChanged("Quantity")
            End If
        End Set
    End Property

    Public Function AbsQuantity() As Decimal
        Return Math.Abs(_quantity.Float)
    End Function

    ''' <summary>
    ''' Signed quantity by direction: with a stored 5, a receipt gives 5 and an issue or transfer
    ''' gives -5. Any other indicator gives 0, which also makes IsPhysicalQuantityValid count
    ''' nothing for the line and SplitLine refuse to split it.
    ''' </summary>
    Public ReadOnly Property SQuantity() As Decimal
        Get
            Select Case RiInd
                Case MLine.STR_Receipt : Return AbsQuantity()
                Case MLine.STR_Issue, MLine.STR_Transfer : Return AbsQuantity() * -1
                Case Else : Return 0 'This is to prevent a crash.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the stock unit from the item record each time, not the _units field.
    ''' </summary>
    Public ReadOnly Property Units() As String
        Get
            Me.CanReadProperty("Units", True)
            Return ItemInfo.UnitStock
        End Get
    End Property

    Public ReadOnly Property MvmntType() As String
        Get
            Return _mvmntType
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the movement type's Rit the first time it is read and keeps that value
    ''' afterwards, so a value written into _riInd by cloning code is never replaced.
    ''' </summary>
    Public ReadOnly Property RiInd() As String
        Get
            If String.IsNullOrEmpty(_riInd) Then _riInd = MvmntTypeInfo.Rit
            Return _riInd
        End Get
    End Property

    ''' <summary>
    ''' GRN lines resolve their type through the separate GRN lookup; all others use the shared
    ''' MDInfoList. The record is fetched on each call.
    ''' </summary>
    Public Function MvmntTypeInfo() As MDInfo
        If _isGRN Then
            Return MDInfo.Get_GRN_MDinfo(_mvmntType)
        Else
            Return MDInfoList.GetMDinfo(_mvmntType)
        End If
    End Function

    Public ReadOnly Property Period() As String
        Get
            Me.CanReadProperty("Period", True)
            Return _period.Text
        End Get
    End Property

    Public Function SPeriod() As SmartPeriod Implements ICurrencyConvertable.SPeriod
        Return _period
    End Function

    ''' <summary>
    ''' True when the movement type changes the physical balance; UpdateInventoryBalance then sends
    ''' the signed quantity as the physical adjustment.
    ''' </summary>
    Public ReadOnly Property UpdtePhys() As Boolean
        Get
            Me.CanReadProperty("UpdtePhys", True)
            Return (MvmntTypeInfo.PhBalance)
        End Get
    End Property
    ''' <summary>
    ''' True when the movement type changes the on-order balance; UpdateInventoryBalance then sends
    ''' the negated signed quantity as the on-order adjustment.
    ''' </summary>
    Public ReadOnly Property UpdteOrdr() As Boolean
        Get
            Me.CanReadProperty("UpdteOrdr", True)
            Return (MvmntTypeInfo.OrderBalance)
        End Get
    End Property
    Public Property AllocRef() As String
        Get
            Me.CanReadProperty("AllocRef", True)
            Return _allocRef
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AllocRef", True)
            If (value Is Nothing) Then value = String.Empty
            If Not (_allocRef.Equals(value)) Then
                _allocRef = value
                Me.PropertyHasChanged("AllocRef")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike most setters here, it compares with the current value before replacing "." with the
    ''' previous line's audit date, and it has no Nothing guard.
    ''' </summary>
    Public Property AuditDate() As String
        Get
            Me.CanReadProperty("AuditDate", True)
            Return _auditDate.Text
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AuditDate", True)
            If Not _auditDate.Equals(value) Then
                If value = "." Then value = CType(Me.Parent, MLines).PrevLine._auditDate.Text
                _auditDate.Text = value
                Me.PropertyHasChanged("AuditDate")
            End If
        End Set
    End Property
    Friend Function AuditDateDBValue() As String
        Return _auditDate.Date.ToSunDate
    End Function

    Public Property IdAlloc() As String
        Get
            Me.CanReadProperty("IdAlloc", True)
            Return _idAlloc
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("IdAlloc", True)
            If (value Is Nothing) Then value = String.Empty
            If Not (_idAlloc.Equals(value)) Then
                _idAlloc = value
                Me.PropertyHasChanged("IdAlloc")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Also serves ICurrencyConvertable, so CurrencyValidator and the converter lookups receive
    ''' this account code together with the line's date or period.
    ''' </summary>
    Public Property AccntCode() As String Implements ICurrencyConvertable.AccntCode
        Get
            Me.CanReadProperty("AccntCode", True)
            Return _accntCode
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AccntCode", True)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._accntCode.ToString
            If Not (_accntCode.Equals(value)) Then
                _accntCode = value
                Me.PropertyHasChanged("AccntCode")
            End If
        End Set
    End Property

    Public Property AssetCode() As String
        Get
            Me.CanReadProperty("AssetCode", True)
            Return _assetCode
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AssetCode", True)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._assetCode
            If Not (_assetCode.Equals(value)) Then
                _assetCode = value
                Me.PropertyHasChanged("AssetCode")
            End If
        End Set
    End Property

    Public Property AssetSub() As String
        Get
            Me.CanReadProperty("AssetSub", True)
            Return _assetSub
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AssetSub", True)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._assetSub
            If Not (_assetSub.Equals(value)) Then
                _assetSub = value
                Me.PropertyHasChanged("AssetSub")
            End If
        End Set
    End Property

    Public Property AnalM0() As String
        Get
            Me.CanReadProperty("AnalM0", True)
            Return _analM0
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalM0", True)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._analM0
            If Not (_analM0.Equals(value)) Then
                _analM0 = value
                Me.PropertyHasChanged("AnalM0")
            End If
        End Set
    End Property

    Public Property AnalM1() As String
        Get
            Me.CanReadProperty("AnalM1", True)
            Return _analM1
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalM1", True)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._analM1
            If Not (_analM1.Equals(value)) Then
                _analM1 = value
                Me.PropertyHasChanged("AnalM1")
            End If
        End Set
    End Property

    Public Property AnalM2() As String
        Get
            Me.CanReadProperty("AnalM2", True)
            Return _analM2
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalM2", True)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._analM2
            If Not (_analM2.Equals(value)) Then
                _analM2 = value
                Me.PropertyHasChanged("AnalM2")
            End If
        End Set
    End Property

    Public Property AnalM3() As String
        Get
            Me.CanReadProperty("AnalM3", True)
            Return _analM3
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalM3", True)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._analM3
            If Not (_analM3.Equals(value)) Then
                _analM3 = value
                Me.PropertyHasChanged("AnalM3")
            End If
        End Set
    End Property

    Public Property AnalM4() As String
        Get
            Me.CanReadProperty("AnalM4", True)
            Return _analM4
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalM4", True)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._analM4
            If Not (_analM4.Equals(value)) Then
                _analM4 = value
                Me.PropertyHasChanged("AnalM4")
            End If
        End Set
    End Property

    Public Property AnalM5() As String
        Get
            Me.CanReadProperty("AnalM5", True)
            Return _analM5
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalM5", True)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._analM5
            If Not (_analM5.Equals(value)) Then
                _analM5 = value
                Me.PropertyHasChanged("AnalM5")
            End If
        End Set
    End Property

    Public Property AnalM6() As String
        Get
            Me.CanReadProperty("AnalM6", True)
            Return _analM6
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalM6", True)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._analM6
            If Not (_analM6.Equals(value)) Then
                _analM6 = value
                Me.PropertyHasChanged("AnalM6")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Second name for the M6 analysis field. It reads and writes _analM6 but reports the change as
    ''' "StCode", so the AnalM6 rule is not re-run from this setter.
    ''' </summary>
    Public Property StCode() As String
        Get
            Me.CanReadProperty("StCode", True)
            Return _analM6
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("StCode", True)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._analM6
            If Not (_analM6.Equals(value)) Then
                _analM6 = value
                Me.PropertyHasChanged("StCode")
            End If
        End Set
    End Property

    Public Property AnalM7() As String
        Get
            Me.CanReadProperty("AnalM7", True)
            Return _analM7
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalM7", True)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._analM7
            If Not (_analM7.Equals(value)) Then
                _analM7 = value
                Me.PropertyHasChanged("AnalM7")
            End If
        End Set
    End Property

    Public Property AnalM8() As String
        Get
            Me.CanReadProperty("AnalM8", True)
            Return _analM8
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalM8", True)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._analM8
            If Not (_analM8.Equals(value)) Then
                _analM8 = value
                Me.PropertyHasChanged("AnalM8")
            End If
        End Set
    End Property

    Public Property AnalM9() As String
        Get
            Me.CanReadProperty("AnalM9", True)
            Return _analM9
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("AnalM9", True)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._analM9
            If Not (_analM9.Equals(value)) Then
                _analM9 = value
                Me.PropertyHasChanged("AnalM9")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text face of Cost1 for binding. Raising "Cost1" makes Costs_PropertyChanged recompute Value1
    ''' and derive Cost2. This path stores the text as given, while the Cost1 property rounds with
    ''' RoundBV.
    ''' </summary>
    Public Property Cost1Str() As String
        Get
            Return _cost1.Float.ToBusinessAmountStr
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("Cost1", True)
            value = Nz(value, String.Empty)
            If Not _cost1.Equals(value) Then
                _cost1.Text = value
                Me.PropertyHasChanged("Cost1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text face of Cost2; raising "Cost2" recomputes Value2 as unsigned quantity times this cost.
    ''' </summary>
    Public Property Cost2Str() As String
        Get
            Return _cost2.Float.ToBusinessAmountStr
        End Get
        Set(ByVal value As String)
            value = Nz(value, String.Empty)
            If Not _cost2.Equals(value) Then
                _cost2.Text = value
                Me.PropertyHasChanged("Cost2")
            End If
        End Set
    End Property

    Public Property Cost3Str() As String
        Get
            Return _cost3.Float.ToBusinessAmountStr
        End Get
        Set(ByVal value As String)
            value = Nz(value, String.Empty)
            If Not _cost3.Equals(value) Then
                _cost3.Text = value
                Me.PropertyHasChanged("Cost3")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text face of the first line value. Raising "Value1" makes CalculateCost1 derive the unit
    ''' cost back: value 300 on quantity 4 gives cost 75.
    ''' </summary>
    Public Property Value1Str() As String
        Get
            Return _stdValue.Float.ToBusinessAmountStr
        End Get
        Set(ByVal value As String)
            value = Nz(value, String.Empty)
            If Not _stdValue.Equals(value) Then
                _stdValue.Text = value
                Me.PropertyHasChanged("Value1")
            End If
        End Set
    End Property

    Public Property Value2Str() As String
        Get
            Return _latValue.Float.ToBusinessAmountStr
        End Get
        Set(ByVal value As String)
            value = Nz(value, String.Empty)
            If Not _latValue.Equals(value) Then
                _latValue.Text = value
                Me.PropertyHasChanged("Value2")
            End If
        End Set
    End Property

    Public Property Value3Str() As String
        Get
            Return _aveValue.Float.ToBusinessAmountStr
        End Get
        Set(ByVal value As String)
            value = Nz(value, String.Empty)
            If Not _aveValue.Equals(value) Then
                _aveValue.Text = value
                Me.PropertyHasChanged("Value3")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The business-definition record decides which analysis field carries the currency conversion
    ''' code, e.g. a setting of "M3" returns the trimmed _analM3. Any other setting returns an empty
    ''' string, which makes CurrencyValidator accept the line.
    ''' </summary>
    Public ReadOnly Property ConvCode() As String
        Get
            Select Case BDInfo.GetBDInfo.ConvCode
                Case "M0" : Return _analM0.Trim
                Case "M1" : Return _analM1.Trim
                Case "M2" : Return _analM2.Trim
                Case "M3" : Return _analM3.Trim
                Case "M4" : Return _analM4.Trim
                Case "M5" : Return _analM5.Trim
                Case "M6" : Return _analM6.Trim
                Case "M7" : Return _analM7.Trim
                Case "M8" : Return _analM8.Trim
                Case "M9" : Return _analM9.Trim
                Case Else : Return String.Empty
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Builds the converter for this line's conversion code. The line passes itself, so the
    ''' converter can read its date, period and account.
    ''' </summary>
    Private Function myConverter() As LA.ICurrencyConverter
        Return CNInfoList.GetConverter(Me.ConvCode, Me)
    End Function

    Public Property Tips() As String
        Get
            ' The pattern's classes are [\,/] then [n,r,l], so a backslash, slash or comma
            ' followed by n, r, l or a comma becomes a line break; "a\nb" reads as two lines, and
            ' so does "a,,b".
            Return Regex.Replace(_tips, "[\\,\/][n,r,l]", Environment.NewLine)
        End Get
        Set(ByVal value As String)
            value = Nz(value, String.Empty)
            If Not _tips.Equals(value) Then
                _tips = value
                Me.PropertyHasChanged("Tips")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Identity used by CSLA is the movement reference, line text and batch line joined with
    ''' colons, e.g. "MV01:0003:12".
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return String.Format("{0}:{1}:{2}", _mvmntRef, _mvmntLine, _batchLine)
    End Function
#Region "To Fields"
    ''' <summary>
    ''' Transfer destination. ToLocValidator requires it to differ from Location and to exist in the
    ''' location list. These To setters skip the read/write permission checks used elsewhere.
    ''' </summary>
    Public Property ToLocation() As String
        Get
            Return _toLocation
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._toLocation
            If Not (_toLocation.Equals(value)) Then
                _toLocation = value
                Me.PropertyHasChanged("ToLocation")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Destination analysis codes share the M0..M9 categories with the source fields; MValidator
    ''' checks them only when the line is a transfer.
    ''' </summary>
    Public Property ToAnalM0() As String
        Get
            Return _toAnalM0
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._toAnalM0
            If Not (_toAnalM0.Equals(value)) Then
                _toAnalM0 = value
                Me.PropertyHasChanged("ToAnalM0")
            End If
        End Set
    End Property

    Public Property ToAnalM1() As String
        Get
            Return _toAnalM1
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._toAnalM1
            If Not (_toAnalM1.Equals(value)) Then
                _toAnalM1 = value
                Me.PropertyHasChanged("ToAnalM1")
            End If
        End Set
    End Property

    Public Property ToAnalM2() As String
        Get
            Return _toAnalM2
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._toAnalM2
            If Not (_toAnalM2.Equals(value)) Then
                _toAnalM2 = value
                Me.PropertyHasChanged("ToAnalM2")
            End If
        End Set
    End Property

    Public Property ToAnalM3() As String
        Get
            Return _toAnalM3
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._toAnalM3
            If Not (_toAnalM3.Equals(value)) Then
                _toAnalM3 = value
                Me.PropertyHasChanged("ToAnalM3")
            End If
        End Set
    End Property

    Public Property ToAnalM4() As String
        Get
            Return _toAnalM4
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._toAnalM4
            If Not (_toAnalM4.Equals(value)) Then
                _toAnalM4 = value
                Me.PropertyHasChanged("ToAnalM4")
            End If
        End Set
    End Property

    Public Property ToAnalM5() As String
        Get
            Return _toAnalM5
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._toAnalM5
            If Not (_toAnalM5.Equals(value)) Then
                _toAnalM5 = value
                Me.PropertyHasChanged("ToAnalM5")
            End If
        End Set
    End Property

    Public Property ToAnalM6() As String
        Get
            Return _toAnalM6
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._toAnalM6
            If Not (_toAnalM6.Equals(value)) Then
                _toAnalM6 = value
                Me.PropertyHasChanged("ToAnalM6")
            End If
        End Set
    End Property

    Public Property ToAnalM7() As String
        Get
            Return _toAnalM7
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._toAnalM7
            If Not (_toAnalM7.Equals(value)) Then
                _toAnalM7 = value
                Me.PropertyHasChanged("ToAnalM7")
            End If
        End Set
    End Property

    Public Property ToAnalM8() As String
        Get
            Return _toAnalM8
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._toAnalM8
            If Not (_toAnalM8.Equals(value)) Then
                _toAnalM8 = value
                Me.PropertyHasChanged("ToAnalM8")
            End If
        End Set
    End Property

    Public Property ToAnalM9() As String
        Get
            Return _toAnalM9
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then value = String.Empty
            If value = "." Then value = CType(Me.Parent, MLines).PrevLine._toAnalM9
            If Not (_toAnalM9.Equals(value)) Then
                _toAnalM9 = value
                Me.PropertyHasChanged("ToAnalM9")
            End If
        End Set
    End Property

#End Region
    ''' <summary>
    ''' Puts the stored signed values back into the working values. Each configured MVInfo value
    ''' code decides the target slot: "LAT" or "C1" goes to Value1, "C2" to Value2, "C3" to Value3,
    ''' and other codes are skipped. Each assignment runs through the Value setter, so the matching
    ''' unit cost is re-derived: a stored -150 on quantity 3 in the C2 slot gives Cost2 50. If two
    ''' codes name the same slot, the later block wins.
    ''' </summary>
    Friend Sub restoreDBValue()

        Select Case MVInfo.GetMVInfo.Value1
            Case "LAT", "C1" : Value1 = _dbValue1.Float
            Case "C2" : Value2 = _dbValue1.Float
            Case "C3" : Value3 = _dbValue1.Float
        End Select

        Select Case MVInfo.GetMVInfo.Value2
            Case "LAT", "C1" : Value1 = _dbValue2.Float
            Case "C2" : Value2 = _dbValue2.Float
            Case "C3" : Value3 = _dbValue2.Float
        End Select

        Select Case MVInfo.GetMVInfo.Value3
            Case "LAT", "C1" : Value1 = _dbValue3.Float
            Case "C2" : Value2 = _dbValue3.Float
            Case "C3" : Value3 = _dbValue3.Float
        End Select
    End Sub
    ''' <summary>
    ''' Asks the parent list for the quantity subtotal of lines with this item code, received
    ''' through the ByRef argument; a line with no parent reports 0.
    ''' </summary>
    Friend Function SubTotalItemLikeMe() As Decimal
        Dim qty As Decimal
        If Me.Parent Is Nothing Then Return 0
        CType(Me.Parent, MLines).SubTotal(ItemCode, qty, 0)
        Return qty
    End Function
    ''' <summary>
    ''' Re-runs whatever rules are attached to "Quantity" just before saving; GRN lines skip this.
    ''' </summary>
    Friend Sub FinalCheckQuantity()
        If Not _isGRN Then ValidationRules.CheckRules("Quantity")
    End Sub
    Public Function GetLastLineOfMREF1() As Integer
        Return M.GetLastLineOfMvmntRef(_mvmntRef)
    End Function
    Friend Sub SetAsNew()
        MarkNew()
    End Sub
    ''' <summary>
    ''' Categories missing from NDInfoList are never required; otherwise the movement type decides.
    ''' MValidator uses this to skip analysis fields the type does not need.
    ''' </summary>
    Public Function NeedM(ByVal MCategory As String) As Boolean
        If Not (NDInfoList.ContainsCode(MCategory)) Then
            Return False
        Else
            Return MvmntTypeInfo.NeedM(MCategory)
        End If
    End Function
    ''' <summary>
    ''' Splits a transfer into two lines. This line is permanently changed to an issue before
    ''' cloning, and the clone becomes a receipt. The clone gets positive stored values, no
    ''' allocation reference, a status recalculated for itself, and the destination location and
    ''' analysis codes. Non-transfer lines return Nothing and stay unchanged.
    ''' </summary>
    Friend Function CloneTransferReceiptLine() As MLine
        If RiInd <> MLine.STR_Transfer Then Return Nothing
        _riInd = MLine.STR_Issue
        Dim ml As MLine = Me.Clone
        ml.MarkNew()
        ml.MarkAsChild()
        ml._riInd = MLine.STR_Receipt
        ml._dbValue1.Float = Math.Abs(ml._dbValue1.Float)
        ml._dbValue2.Float = Math.Abs(ml._dbValue2.Float)
        ml._dbValue3.Float = Math.Abs(ml._dbValue3.Float)
        ml._allocRef = String.Empty
        ' Status is worked out after _riInd is switched to receipt, so ICContext sees the receipt
        ' side.
        ml._status = ICContext.GetStatus(ml)
        ' Goes through the Location setter, so the receipt takes ToLocation only when the SchoolID
        ' check there allows it.
        ml.Location = ToLocation
        ml.AnalM0 = ToAnalM0
        ml.AnalM1 = ToAnalM1
        ml.AnalM2 = ToAnalM2
        ml.AnalM3 = ToAnalM3
        ml.AnalM4 = ToAnalM4
        ml.AnalM5 = ToAnalM5
        ml.AnalM6 = ToAnalM6
        ml.AnalM7 = ToAnalM7
        ml.AnalM8 = ToAnalM8
        ml.AnalM9 = ToAnalM9
        ' ApplyEdit commits the clone's edit level so the copied fields become its accepted state.
        ml.ApplyEdit()
        Return ml
    End Function
    Public Function CloneLine() As MLine
        Dim line As MLine = Me.Clone()
        line.MarkNew()
        line.MarkAsChild()
        line._idEntered = velvatixContext.CurrentUserCode
        CType(Me.Parent, MLines).Add(line)
        line._batchLine = LastBatchLineNumber() + 1
        line.ApplyEdit()
        Return line
    End Function
    Friend Sub MarkMeAsClean()
        MarkOld()
    End Sub
    ''' <summary>
    ''' Moves part of the quantity onto a new line and keeps the per-unit value. Splitting 4 off a
    ''' quantity of 10 with Value1 500 gives the new line quantity 4 and Value1 4*500/10 = 200, and
    ''' leaves this line with quantity 6 and Value1 300. Zero requests and lines whose SQuantity is
    ''' 0 return Nothing. The new line is not added to the parent.
    ''' </summary>
    Public Function SplitLine(ByVal newQty As Decimal) As MLine
        If newQty = 0 Or SQuantity = 0 Then Return Nothing
        newQty = Math.Abs(newQty)
        ' The request is compared as a magnitude, so -4 and 4 split the same amount; more than the
        ' whole quantity raises the resource message.
        If newQty > AbsQuantity() Then
            Throw New Exception(SatResourceProxy.ResStr(STR_IA_SPLIT_AMOUNT_TOO_BIG))
        End If
        Dim ml As MLine = Me.Clone
        ml.MarkNew()
        ml.MarkAsChild()
        ml._quantity.Float = newQty
        ' Value setters on the clone fire Costs_PropertyChanged, which re-derives each unit cost
        ' from the new value and quantity.
        ml.Value1 = newQty * _stdValue.Float / AbsQuantity()
        ml.Value2 = newQty * _latValue.Float / AbsQuantity()
        ml.Value3 = newQty * _aveValue.Float / AbsQuantity()

        ' The quantity is written directly, so no Quantity change event fires here. The Value
        ' setters below then recompute this line's unit costs (300/6 = 50, as before the split).
        _quantity.Float = AbsQuantity() - newQty
        Value1 = _stdValue.Float - ml._stdValue.Float
        Value2 = _latValue.Float - ml._latValue.Float
        Value3 = _aveValue.Float - ml._aveValue.Float

        Return ml
    End Function
    ''' <summary>
    ''' Highest batch line among the other lines of the parent plus one, e.g. others holding 1 and 3
    ''' give 4. Equals excludes this line, so its own current number is ignored. Requires a parent.
    ''' </summary>
    Public Function NextBatchLineNumber() As Integer
        Dim MaxLine As Integer = 0
        For Each ml As MLine In CType(Me.Parent, MLines)
            If Not ml.Equals(Me) Then
                MaxLine = Math.Max(ml.BatchLine, MaxLine)
            End If
        Next
        Return MaxLine + 1
    End Function
    ''' <summary>
    ''' Same scan as NextBatchLineNumber but including this line, returning the highest number
    ''' rather than the next one.
    ''' </summary>
    Private Function LastBatchLineNumber() As Integer
        Dim MaxLine As Integer = 0
        For Each ml As MLine In CType(Me.Parent, MLines)
            MaxLine = Math.Max(ml.BatchLine, MaxLine)
        Next
        Return MaxLine
    End Function
    ''' <summary>
    ''' Seeds the message with a generic heading; each failing check appends a detail line. AndAlso
    ''' skips the on-order check once the physical check has failed.
    ''' </summary>
    Public Function IsQuantityValid(ByRef msg As String) As Boolean
        msg = SatResourceProxy.ResStr("Please check movement quantity")
        Return (IsPhysicalQuantityValid(msg) AndAlso IsOnOrderQuantityValid(msg))
    End Function
    ''' <summary>
    ''' Physical stock check for lines that lower free stock. GRN lines, receipt types and types
    ''' that leave the physical balance alone pass at once.
    ''' </summary>
    Private Function IsPhysicalQuantityValid(ByRef msg As String) As Boolean
        If _isGRN Then Return True
        'Need to check if the kind of movement will affect balance or not
        If MvmntTypeInfo.Rit = "R" Then Return True
        If Not MvmntTypeInfo.PhBalance Then Return True
        Dim stdInput As Boolean = True
        If msg Is Nothing Then msg = String.Empty
        Dim IB As PB.IBDynamicInfo = PB.IBDynamicInfo.GetIBDynamicInfo(ItemCode, Location, True)
        Dim AvailQty As Decimal = IB.Free
        Dim DemandQty As Decimal
        ' Demand sums the signed quantities of every line in the parent with the same item and
        ' location, this line included, so several issues of one item are judged together. Free
        ' stock of 10 against issues of 6 and 5 gives 10 - 11 = -1 and fails.
        If Me.Parent Is Nothing Then DemandQty = SQuantity Else DemandQty = CType(Me.Parent, MLines).Where(Function(line) line.ItemCode = ItemCode AndAlso line.Location = Location).Sum(Function(line) line.SQuantity)
        ' RoundBV rounds the remaining balance first, so a shortfall smaller than the rounding
        ' step does not fail the check.
        If AmountExtension.RoundBV(AvailQty + DemandQty) < 0 Then
            msg &= Environment.NewLine
            msg &= String.Format(SatResourceProxy.ResStr("Insufficent quantity. At {1}, Item {0} remains only {2} {3}"), ItemCode, Location, AvailQty, ItemInfo.UnitStock)
            stdInput = False
        End If
        Return stdInput
    End Function
    ''' <summary>
    ''' On-order check for types that update the order balance, skipped for issue types and GRN
    ''' lines. Receipts add positive quantities to the demand: 8 on order against receipts of 5 and
    ''' 4 gives 8 &lt; 9 and fails.
    ''' </summary>
    Private Function IsOnOrderQuantityValid(ByRef msg As String) As Boolean
        If _isGRN Then Return True
        If MvmntTypeInfo.Rit = "I" Then Return True
        If Not MvmntTypeInfo.OrderBalance Then Return True
        Dim OO As Boolean = True
        If msg Is Nothing Then msg = String.Empty
        Dim IB As PB.IBDynamicInfo = PB.IBDynamicInfo.GetIBDynamicInfo(ItemCode, Location, True)
        Dim AvailQty As Decimal = IB.OnOrder
        Dim DemandQty As Decimal
        If Me.Parent Is Nothing Then DemandQty = SQuantity Else DemandQty = CType(Me.Parent, MLines).Where(Function(line) line.ItemCode = ItemCode AndAlso line.Location = Location).Sum(Function(line) line.SQuantity)
        If AvailQty < DemandQty Then
            msg &= Environment.NewLine
            msg &= String.Format(SatResourceProxy.ResStr("EXCEEDS_ON_ORDER_BALANCE"), AvailQty)
            OO = False
        End If
        Return OO
    End Function

#End Region
    'Shared Methods:
#Region "Shared Methods"
    ''' <summary>
    ''' The permission name is the type name of M followed by ".OverrideNegativeBalance".
    ''' </summary>
    Public Shared Function CanOverrideInsufficientStock() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(M).ToString, "OverrideNegativeBalance"))
    End Function
    ''' <summary>
    ''' Builds a GRN line through the plain constructor: no rules are checked and no entering user
    ''' is recorded.
    ''' </summary>
    Public Shared Function GenerateGRNLine(ByVal mtype As String, ByVal pPeriod As String) As MLine
        Dim ln As New MLine
        ln._isGRN = True
        ln._mvmntType = mtype
        ln._period.Text = pPeriod
        Return ln
    End Function
    ''' <summary>
    ''' Entry point for a fresh line; the constructor records the current user and runs every rule.
    ''' </summary>
    Public Shared Function NewMLine(ByVal mtype As String, ByVal period As String) As MLine
        Return New MLine(mtype, period)
    End Function

    Friend Shared Function GetMLine(ByVal dr As Csla.Data.SafeDataReader, ByVal parent As M) As MLine
        Return New MLine(dr, parent)
    End Function

    Friend Shared Function GetMLine(ByVal XmlRD As XmlReader) As MLine
        Return New MLine(XmlRD)
    End Function
#End Region
    'Validation Rules:
#Region "Validation Rules"
    'Shared Validator
    Private Shared Function MovementTypeValidator(ByVal target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
        ' GRN lines bypass the movement-type lookup; other lines must have a code present in
        ' MDInfoList.
        Dim ln As MLine = CType(target, MLine)
        If ln._isGRN Then Return True
        Return MDInfoList.ContainsCode(target, e)
    End Function
    'Validator for Asset Code
    Private Shared Function AssetValidator(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
        ' Accepts every value, so the AssetCode rule never reports a broken rule.
        Return True
    End Function
    'Validator for Currency Rule, not need to parse LAT/AVE Col
    Private Shared Function CurrencyValidator(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
        ' Checks that a currency conversion can be built for this line. It applies only when the
        ' movement type takes Cost2 input and the line has a conversion code. The code must exist
        ' in CNInfoList, and a daily converter (by date) or a period converter must be obtainable
        ' for the account; any exception's message becomes the rule's description.
        Dim Line As MLine = CType(Target, MLine)
        If Line._isGRN Then Return True
        If Not Line.MvmntTypeInfo.isCost2Input Then Return True
        If String.IsNullOrEmpty(Line.ConvCode) Then Return True
        Dim cninfo As LA.CNInfo = Nothing
        If Not CNInfoList.ContainsCode(Line.ConvCode, cninfo) Then
            e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("CN"), Line.ConvCode)
            Return False
        End If
        Try
            If cninfo.UseDaily Then
                DCInfoList.GetConverter(Line.ConvCode, Line.SDate, Line.AccntCode)
            Else
                CVInfoList.GetConverter(Line.ConvCode, Line.SPeriod, Line.AccntCode)
            End If
        Catch ex As Exception
            e.Description = ex.Message
            Return False
        End Try
        Return True
    End Function
    'Validator for Account Code
    Private Shared Function AccountValidator(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
        ' When the movement type wants an account per line, the code must be present and be a live
        ' code in CAInfoList; otherwise any value passes.
        Dim Line As MLine = CType(Target, MLine)
        If Line._isGRN Then Return True
        If Line.MvmntTypeInfo.AccntPerLine Then
            Return (Csla.Validation.CommonRules.StringRequired(Target, e) AndAlso CAInfoList.ContainsLiveCode(Target, e))
        Else
            Return True
        End If
    End Function
    'Validator for AuditDate 
    Private Shared Function AuditDateValidator(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
        ' The audit date is required only when the movement type asks for one.
        Dim Line As MLine = CType(Target, MLine)
        If Line._isGRN Then Return True
        If Line.MvmntTypeInfo.AuditDate Then
            Return Csla.Validation.CommonRules.StringRequired(Target, e)
        Else
            Return True
        End If
    End Function
    'Validator for RecptRef
    Private Shared Function RecptRefValidator(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
        ' The receipt reference is required only when the movement type asks for one.
        Dim Line As MLine = CType(Target, MLine)
        If Line._isGRN Then Return True
        If Line.MvmntTypeInfo.ReceiptRef Then
            Return (Csla.Validation.CommonRules.StringRequired(Target, e))
        Else
            Return True
        End If
    End Function
    'Validator for M0..M9
    Private Shared Function MValidator(Of T As MLine, R As velvatix.Helper.AnalRuleArg)(ByVal Target As T, ByVal e As R) As Boolean
        ' One generic rule serves all twenty analysis fields; the rule argument carries the
        ' property name and the analysis category.
        Dim value As String
        Dim Line As MLine = CType(Target, MLine)
        If Line._isGRN Then Return True
        Dim RItem As String = Line.RiInd

        ' Destination analysis fields matter only on transfer lines, so non-transfers pass their
        ' ToAnalM rules straight away.
        If (Not RItem = "T") And e.PropertyName.Contains("ToAnalM") Then Return True
        Dim NDCode As String = e.AnalysisCategory
        If Not Line.NeedM(NDCode) Then Return True

        Dim nd As NDInfo = Nothing
        If Not NDInfoList.ContainsCode(NDCode, nd) Then Return True

        ' CallByName reads the property named in the rule argument at run time, so that name must
        ' match a property of this class exactly.
        value = CStr(CallByName(Target, e.PropertyName, CallType.Get))

        ' When the category defines an input pattern, the value must match it, and the failure
        ' message quotes the category's sample value.
        If Not String.IsNullOrEmpty(nd.InputRule) AndAlso Not value.MatchesRegExp(nd.InputRule, False) Then
            e.Description = String.Format("Bạn phải nhập giá trị giống như: {0}", nd.Sample)
            Return False
        End If
        ' Categories flagged NonValidated accept any value that fits the pattern; otherwise the
        ' code must be live in NCInfoList.
        If nd.NonValidated Then Return True
        Return NCInfoList.ContainsLiveCode(Target, e)
    End Function
    ''' <summary>
    ''' Applies to transfers only: the destination must differ from the source location and be a
    ''' known location.
    ''' </summary>
    Private Shared Function ToLocValidator(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
        Dim Line As MLine = CType(Target, MLine)
        If Line._isGRN Then Return True
        If Line.RiInd <> MLine.STR_Transfer Then Return True
        If Line._toLocation = Line.Location Then
            e.Description = SatResourceProxy.ResStr("TO location must differ from FROM location")
            Return False
        End If
        Return (PB.LOInfoList.ContainsCode(Target, e))
    End Function
    ''' <summary>
    ''' Registers each property's rules. The required check and the lookup check sit on the same
    ''' property, so an empty value reports as missing before it is looked up.
    ''' </summary>
    Private Sub AddSharedCommonRules()
        ValidationRules.AddRule( _
            AddressOf Csla.Validation.CommonRules.StringRequired, "MvmntType")
        ValidationRules.AddRule( _
            AddressOf MovementTypeValidator, "MvmntType")

        ValidationRules.AddRule( _
            AddressOf Csla.Validation.CommonRules.StringRequired, "Period")
        ValidationRules.AddRule( _
            AddressOf LDInfo.ContainsValidPeriod, "Period")

        '   Mvmnt Date Rule
        ValidationRules.AddRule( _
            AddressOf Csla.Validation.CommonRules.StringRequired, "MvmntRef")
        ValidationRules.AddRule( _
            AddressOf Csla.Validation.CommonRules.StringRequired, "MvmntDate")
        ValidationRules.AddRule( _
             AddressOf LDInfo.ContainsValidDate, "MvmntDate")

        ''Item Code Rule
        ValidationRules.AddRule( _
            AddressOf Csla.Validation.CommonRules.StringRequired, "ItemCode")
        ' Priority 9 places the item lookup after the default-priority required rule on ItemCode.
        ValidationRules.AddRule( _
             AddressOf PB.IRInfoList.ContainsCode, "ItemCode", 9)
        ' Checking MvmntDate also re-checks the rules registered for ConvCode.
        ValidationRules.AddDependantProperty("MvmntDate", "ConvCode")

        ''Asset Code Rule
        ValidationRules.AddRule( _
            AddressOf AssetValidator, "AssetCode")

        ''Account Code Rule
        ValidationRules.AddRule( _
            AddressOf AccountValidator, "AccntCode")

        ''AuditDate Code Rule
        ValidationRules.AddRule( _
            AddressOf AuditDateValidator, "AuditDate")

        ''RecptRef Code Rule
        ValidationRules.AddRule( _
            AddressOf RecptRefValidator, "RecptRef")

        ''M0 Code Rule
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("AnalM0", "M0"))
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("AnalM1", "M1"))
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("AnalM2", "M2"))
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("AnalM3", "M3"))
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("AnalM4", "M4"))
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("AnalM5", "M5"))
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("AnalM6", "M6"))
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("AnalM7", "M7"))
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("AnalM8", "M8"))
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("AnalM9", "M9"))
        'To Analysis Codes
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("ToAnalM0", "M0"))
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("ToAnalM1", "M1"))
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("ToAnalM2", "M2"))
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("ToAnalM3", "M3"))
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("ToAnalM4", "M4"))
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("ToAnalM5", "M5"))
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("ToAnalM6", "M6"))
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("ToAnalM7", "M7"))
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("ToAnalM8", "M8"))
        ValidationRules.AddRule( _
             AddressOf MValidator(Of MLine, velvatix.Helper.AnalRuleArg), New velvatix.Helper.AnalRuleArg("ToAnalM9", "M9"))
    End Sub
    ''' <summary>
    ''' The line's own rules are added before calling the base class hook.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        MyBase.AddBusinessRules()
    End Sub
#End Region
    'Authorization Rules:
#Region "Authorization Rules"
    ''' <summary>
    ''' No authorization rules are added, so the CanReadProperty and CanWriteProperty calls in the
    ''' accessors deny nothing.
    ''' </summary>
    Protected Overrides Sub AddAuthorizationRules()
    End Sub
#End Region

#Region "Factory Methods"
    ''' <summary>
    ''' Bare child object used by GenerateGRNLine; no rules are run.
    ''' </summary>
    Private Sub New()
        MarkAsChild()
    End Sub

    ''' <summary>
    ''' A new line of the given movement type and period, entered by the current user.
    ''' </summary>
    Private Sub New(ByVal mtype As String, ByVal period As String)
        MarkAsChild()
        _mvmntType = mtype
        _period.Text = period
        _idEntered = velvatixContext.CurrentUserCode
        ' Running every rule now marks required fields as broken until the user fills them, so a
        ' new line starts invalid.
        ValidationRules.CheckRules()
    End Sub

    ''' <summary>
    ''' A stored line of a held batch. Its row is read without a period, so it takes the batch's.
    ''' </summary>
    Private Sub New(ByVal dr As Csla.Data.SafeDataReader, ByVal parent As M)
        MarkAsChild()
        ' The period is set before Fetch because Fetch checks the Period rule.
        _period.Text = parent.Period
        Fetch(dr)
    End Sub

    ''' <summary>
    ''' Line built from XML attributes; Fetch marks it as existing and runs all rules.
    ''' </summary>
    Private Sub New(ByVal XmlRD As XmlReader)
        MarkAsChild()
        Fetch(XmlRD)
    End Sub

    ''' <summary>
    ''' CSLA's Clone goes through serialization, which skips constructors, so the change handler is
    ''' re-attached here. Clones made by CloneLine, SplitLine and the other cloning methods rely on
    ''' this to keep recalculating values from costs.
    ''' </summary>
    Protected Overrides Sub OnDeserialized(ByVal context As StreamingContext)
        MyBase.OnDeserialized(context)
        AddHandler Me.PropertyChanged, AddressOf Costs_PropertyChanged
    End Sub

    ''' <summary>
    ''' Loads a stored row, then MarkOld followed by MarkDirty: the line counts as existing but
    ''' changed, so Update writes it back on the next save even if it was not edited.
    ''' </summary>
    Private Sub Fetch(ByVal dr As Csla.Data.SafeDataReader)
        FetchObject(dr)
        MarkOld()
        MarkDirty()

        ' Rules run property by property rather than all at once, so only these listed properties
        ' are validated on load.
        ValidationRules.CheckRules("MvmntType")
        ValidationRules.CheckRules("Period")
        ValidationRules.CheckRules("MvmntRef")
        ValidationRules.CheckRules("Location")
        ValidationRules.CheckRules("MvmntDate")
        ValidationRules.CheckRules("ItemCode")
        ValidationRules.CheckRules("AssetCode")
        ValidationRules.CheckRules("AccntCode")
        ValidationRules.CheckRules("AuditDate")
        ValidationRules.CheckRules("RecptRef")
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
        'To Analysis Codes
        ValidationRules.CheckRules("ToLocation")
        ValidationRules.CheckRules("ToAnalM0")
        ValidationRules.CheckRules("ToAnalM1")
        ValidationRules.CheckRules("ToAnalM2")
        ValidationRules.CheckRules("ToAnalM3")
        ValidationRules.CheckRules("ToAnalM4")
        ValidationRules.CheckRules("ToAnalM5")
        ValidationRules.CheckRules("ToAnalM6")
        ValidationRules.CheckRules("ToAnalM7")
        ValidationRules.CheckRules("ToAnalM8")
        ValidationRules.CheckRules("ToAnalM9")
    End Sub
    ''' <summary>
    ''' Stored values go into _dbValue1..3, not the working values, which stay zero until
    ''' restoreDBValue copies them across. Costs and destination fields are not read from the row.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)
        _mvmntRef = dr.GetString("MVMNT_REF").Trim
        _mvmntLine = dr.GetString("MVMNT_LINE").Trim
        _mmKeyId = dr.GetString("MM_KEY_ID").Trim
        _location = dr.GetString("LOCATION").Trim
        _itemCode = dr.GetString("ITEM_CODE").Trim
        ' The integer date column is handed to SmartDate as text.
        _mvmntDate.Text = dr.GetInt32("MVMNT_DATE")
        _sequence = dr.GetInt32("SEQUENCE")
        _status = dr.GetString("STATUS").Trim
        _batchLine = dr.GetString("BATCH_LINE").Trim
        _recptRef = dr.GetString("RECPT_REF").Trim
        _quantity.Float = dr.GetDecimal("QUANTITY")
        _dbValue1.Float = dr.GetDecimal("STD_VALUE")
        _dbValue2.Float = dr.GetDecimal("LAT_VALUE")
        _dbValue3.Float = dr.GetDecimal("AVE_VALUE")

        _units = dr.GetString("UNITS").Trim
        _mvmntType = dr.GetString("MVMNT_TYPE").Trim
        _allocRef = dr.GetString("ALLOC_REF").Trim
        _auditDate.Text = dr.GetInt32("AUDIT_DATE")
        _serialIdx = dr.GetString("SERIAL_IDX").Trim
        _linkedText = dr.GetString("LINKED_TEXT").Trim
        _idEntered = dr.GetString("ID_ENTERED").Trim
        _idAlloc = dr.GetString("ID_ALLOC").Trim
        _accntCode = dr.GetString("ACCNT_CODE").Trim
        _assetCode = dr.GetString("ASSET_CODE").Trim
        _assetSub = dr.GetString("ASSET_SUB").Trim
        _analM0 = dr.GetString("ANAL_M0").Trim
        _analM1 = dr.GetString("ANAL_M1").Trim
        _analM2 = dr.GetString("ANAL_M2").Trim
        _analM3 = dr.GetString("ANAL_M3").Trim
        _analM4 = dr.GetString("ANAL_M4").Trim
        _analM5 = dr.GetString("ANAL_M5").Trim
        _analM6 = dr.GetString("ANAL_M6").Trim
        _analM7 = dr.GetString("ANAL_M7").Trim
        _analM8 = dr.GetString("ANAL_M8").Trim
        _analM9 = dr.GetString("ANAL_M9").Trim
        _origLineNo = dr.GetString("ORIG_LINE_NO").Trim
        _poValue = dr.GetDecimal("PO_VALUE")
    End Sub

    ''' <summary>
    ''' Lines from XML are validated in full by running every rule.
    ''' </summary>
    Private Sub Fetch(ByVal dr As XmlReader)
        FetchObject(dr)
        MarkOld()
        ValidationRules.CheckRules()
    End Sub
    ''' <summary>
    ''' Missing attributes become empty strings, and a missing quantity becomes "0". Only the first
    ''' cost is read, and the date comes from the attribute named MvmnDate. Fields are set directly,
    ''' so no change events fire and line values are not recomputed here.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As XmlReader)
        _mvmntRef = Nz(dr.GetAttribute("MvmntRef"), String.Empty).Trim
        _location = Nz(dr.GetAttribute("Location"), String.Empty).Trim
        _itemCode = Nz(dr.GetAttribute("ItemCode"), String.Empty).Trim
        _mvmntDate.Text = Nz(dr.GetAttribute("MvmnDate"), String.Empty).Trim
        _recptRef = Nz(dr.GetAttribute("RecptRef"), String.Empty).Trim

        _quantity.Text = Nz(dr.GetAttribute("Quantity"), "0").Trim
        _cost1.Text = Nz(dr.GetAttribute("Cost1"), String.Empty).Trim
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

    ''' <summary>
    ''' Saves a new line. Clean lines are skipped. For a batch that is not on hold, stock balances
    ''' and item costs are adjusted before the row is written, all on the caller's connection.
    ''' MarkOld afterwards makes a later save go through Update.
    ''' </summary>
    Friend Sub Insert(ByVal cn As SqlConnection, ByVal parent As M)
        If Not IsDirty Then Exit Sub
        If Not (parent._hold) Then
            UpdateInventoryBalance(cn, parent)
            UpdateItemRecord(cn, parent)
        End If
        ExecuteInsert(cn, parent)
        MarkOld()
    End Sub
    ''' <summary>
    ''' Sends stock adjustments for this line. An issue of 5 on a type that updates the physical
    ''' balance sends -5 physical. A receipt of 5 on a type that updates the order balance sends -5
    ''' on order. Types that update neither balance send nothing.
    ''' </summary>
    Private Sub UpdateInventoryBalance(ByVal cn As SqlConnection, ByVal parent As M)
        If Not (UpdtePhys Or UpdteOrdr) Then Exit Sub
        Dim ChangesInPhys As Decimal = 0
        Dim chngesInOrder As Decimal = 0
        If UpdtePhys Then ChangesInPhys = SQuantity
        If UpdteOrdr Then chngesInOrder = SQuantity * -1
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_IB_Adjust"

            cm.Parameters.AddWithValue("@SUN_DB", parent._DTB)
            cm.Parameters.AddWithValue("@ITEM_CODE", ItemCode)
            cm.Parameters.AddWithValue("@LOCATION", _location)
            cm.Parameters.AddWithValue("@PHYSICAL", ChangesInPhys) 'Physical Adjustment
            cm.Parameters.AddWithValue("@ON_ORDER", chngesInOrder) 'On Order Adjustment
            cm.Parameters.AddWithValue("@UPDATED", New SmartDate(Today).DBValue)
            cm.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Sends the new latest and average costs from CalculateNewIRCost; if that method has not run
    ''' they are still zero.
    ''' </summary>
    Private Sub UpdateItemRecord(ByVal cn As SqlConnection, ByVal parent As M)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_IR_AdjustCost"

            cm.Parameters.AddWithValue("@SUN_DB", parent._DTB)
            cm.Parameters.AddWithValue("@ITEM_CODE", ItemCode)
            cm.Parameters.AddWithValue("@UPDATED", New SmartDate(Today).DBValue)
            cm.Parameters.AddWithValue("@LAT_COST", _newLAT)
            cm.Parameters.AddWithValue("@AVE_COST", _newAVE)
            cm.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Held batches go to the procedure that inserts or updates held rows; others go to the
    ''' posted-movement insert. The database code from the parent is spliced into the procedure
    ''' name, e.g. "X1" gives velvatix_X1MOV_Insert.
    ''' </summary>
    Private Sub ExecuteInsert(ByVal cn As SqlConnection, ByVal parent As M)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            If parent._hold Then
                cm.CommandText = String.Format("velvatix_{0}MOH_InsertUpdate", parent._DTB)
            Else
                cm.CommandText = String.Format("velvatix_{0}MOV_Insert", parent._DTB)
            End If
            AddInsertParameters(cm, parent)
            cm.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Shared by insert and update, so both procedures receive the same parameter list.
    ''' </summary>
    Private Sub AddInsertParameters(ByVal cm As SqlCommand, ByVal parent As M)
        cm.Parameters.AddWithValue("@REC_TYPE", "M")
        cm.Parameters.AddWithValue("@MVMNT_REF", _mvmntRef)
        cm.Parameters.AddWithValue("@MVMNT_LINE", _mvmntLine)
        cm.Parameters.AddWithValue("@MM_KEY_ID", _mmKeyId)
        cm.Parameters.AddWithValue("@LOCATION", _location)
        cm.Parameters.AddWithValue("@ITEM_CODE", ItemCode)
        cm.Parameters.AddWithValue("@MVMNT_DATE", _mvmntDate.DBValue)
        cm.Parameters.AddWithValue("@SEQUENCE", _sequence)
        cm.Parameters.AddWithValue("@STATUS", String.Format("{0:00}", _status))
        cm.Parameters.AddWithValue("@RI_IND", RiInd)
        ' Batch number and batch line are converted to integers and padded to five digits, e.g.
        ' "37" becomes "00037".
        cm.Parameters.AddWithValue("@BATCH_NO", String.Format("{0:00000}", CInt(parent.BatchNo)))
        cm.Parameters.AddWithValue("@BATCH_LINE", String.Format("{0:00000}", CInt(_batchLine)))
        cm.Parameters.AddWithValue("@RECPT_REF", _recptRef)
        ' The signed quantity is written, so issues and transfers are stored negative.
        cm.Parameters.AddWithValue("@QUANTITY", SQuantity) 'MUST temporary change _quantity with SQuantity
        cm.Parameters.AddWithValue("@STD_VALUE", _dbValue1.Float)
        cm.Parameters.AddWithValue("@LAT_VALUE", _dbValue2.Float)
        cm.Parameters.AddWithValue("@AVE_VALUE", _dbValue3.Float)
        cm.Parameters.AddWithValue("@PERIOD", _period.DBValue)
        ' Units come from the item record at save time, not from the loaded _units field.
        cm.Parameters.AddWithValue("@UNITS", ItemInfo.UnitStock)
        cm.Parameters.AddWithValue("@MVMNT_TYPE", _mvmntType)
        cm.Parameters.AddWithValue("@UPDTE_PHYS", MvmntTypeInfo.PhBalanceYN)
        cm.Parameters.AddWithValue("@UPDTE_ORDR", MvmntTypeInfo.OrderBalanceYN)
        cm.Parameters.AddWithValue("@ALLOC_REF", _allocRef)
        cm.Parameters.AddWithValue("@AUDIT_DATE", _auditDate.DBValue)
        cm.Parameters.AddWithValue("@SERIAL_IDX", _serialIdx)
        cm.Parameters.AddWithValue("@LINKED_TEXT", _linkedText)
        cm.Parameters.AddWithValue("@ID_ENTERED", _idEntered)
        cm.Parameters.AddWithValue("@ID_ALLOC", _idAlloc)
        cm.Parameters.AddWithValue("@ACCNT_CODE", _accntCode)
        cm.Parameters.AddWithValue("@ASSET_CODE", _assetCode)
        cm.Parameters.AddWithValue("@ASSET_SUB", _assetSub)

        ' The M0 column is filled from psmContext.SchoolID, not from the line's own AnalM0 value.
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

    ''' <summary>
    ''' Rewrites an existing dirty line through ExecuteUpdate without touching balances or item
    ''' costs, then marks it clean.
    ''' </summary>
    Friend Sub Update(ByVal cn As SqlConnection, ByVal parent As M)
        If Not IsDirty Then Exit Sub
        If MyBase.IsDirty Then
            ExecuteUpdate(cn, parent)
            MarkOld()
        End If
    End Sub

    ''' <summary>
    ''' Same parameters as an insert; held batches reuse the insert-or-update procedure, and others
    ''' call the movement update procedure.
    ''' </summary>
    Private Sub ExecuteUpdate(ByVal cn As SqlConnection, ByVal parent As M)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            If parent._hold Then
                cm.CommandText = String.Format("velvatix_{0}MOH_InsertUpdate", parent._DTB)
            Else
                cm.CommandText = String.Format("velvatix_{0}MOV_Update", parent._DTB)
            End If
            AddInsertParameters(cm, parent)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Removes a stored line. Lines already new have nothing to delete. MarkNew afterwards means
    ''' the object would be inserted again if it were saved.
    ''' </summary>
    Friend Sub DeleteSelf(ByVal cn As SqlConnection, ByVal parent As M)
        If Not IsDirty Then Exit Sub
        If IsNew Then Exit Sub
        ExecuteDelete(cn, parent)
        MarkNew()
    End Sub

    Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal parent As M)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text

            ' The VB XML literal holds the SQL text with the database code embedded in the table
            ' name; Value extracts the text and Trim strips the literal's surrounding whitespace.
            Dim temp As String = <Script>
                                  DELETE FROM SMMFMOH<%= parent._DTB %> WHERE [BATCH_NO] = @BATCH_NO AND [BATCH_LINE] = @BATCH_LINE
                              </Script>.Value
            cm.CommandText = temp.Trim
            cm.Parameters.AddWithValue("@BATCH_NO", String.Format("{0:00000}", parent.BatchNo))
            cm.Parameters.AddWithValue("@BATCH_LINE", String.Format("{0:00000}", BatchLine))
            cm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Signed first value. ICContext resolves the configured value code against this line; receipts
    ''' keep the magnitude, and every other indicator is made negative, e.g. 150 on an issue gives
    ''' -150.
    ''' </summary>
    Public Function SValue1() As Decimal
        Dim rv As Decimal = ICContext.getValue(MVInfo.GetMVInfo.Value1, Me)
        If RiInd = "R" Then
            Return Math.Abs(rv)
        Else
            Return Math.Abs(rv) * -1
        End If
    End Function
    ''' <summary>
    ''' Like SValue1 for the second configured value, except that an unknown indicator gives 0.
    ''' </summary>
    Public Function SValue2() As Decimal
        Select Case RiInd
            Case "R" : Return Math.Abs(ICContext.getValue(MVInfo.GetMVInfo.Value2, Me))
            Case "I", "T" : Return Math.Abs(ICContext.getValue(MVInfo.GetMVInfo.Value2, Me)) * -1
            Case Else : Return 0 'Can not compile. Dont know what to do this is for prevention.
        End Select
    End Function
    ''' <summary>
    ''' Like SValue1 for the third configured value, except that an unknown indicator gives 0.
    ''' </summary>
    Public Function SValue3() As Decimal
        Select Case RiInd
            Case "R" : Return Math.Abs(ICContext.getValue(MVInfo.GetMVInfo.Value3, Me))
            Case "I", "T" : Return Math.Abs(ICContext.getValue(MVInfo.GetMVInfo.Value3, Me)) * -1
            Case Else : Return 0 'Can not compile. Dont know what to do this is for prevention.
        End Select
    End Function
    ''' <summary>
    ''' Hidden from data binding; screens use Cost1Str. The setter rounds with RoundBV before
    ''' raising "Cost1", which recomputes Value1 and Cost2.
    ''' </summary>
    <System.ComponentModel.Bindable(False)> _
    Public Property Cost1() As Decimal
        Get
            Me.CanReadProperty("Cost1", True)
            Return _cost1.Float
        End Get
        Set(ByVal value As Decimal)
            Me.CanWriteProperty("Cost1", True)
            If Not _cost1.Equals(value) Then
                _cost1.Text = value
                _cost1.Float = AmountExtension.RoundBV(_cost1.Float)
                Me.PropertyHasChanged("Cost1")
            End If
        End Set
    End Property
    <System.ComponentModel.Bindable(False)> _
    Public Property Cost2() As Decimal
        Get
            Me.CanReadProperty("Cost2", True)
            Return _cost2.Float
        End Get
        Set(ByVal value As Decimal)
            Me.CanWriteProperty("Cost2", True)
            If Not _cost2.Equals(value) Then
                _cost2.Text = value
                _cost2.Float = AmountExtension.RoundBV(_cost2.Float)
                Me.PropertyHasChanged("Cost2")
            End If
        End Set
    End Property
    <System.ComponentModel.Bindable(False)> _
    Public Property Cost3() As Decimal
        Get
            Me.CanReadProperty("Cost3", True)
            Return _cost3.Float
        End Get
        Set(ByVal value As Decimal)
            Me.CanWriteProperty("Cost3", True)
            If Not _cost3.Equals(value) Then
                _cost3.Text = value
                _cost3.Float = AmountExtension.RoundBV(_cost3.Float)
                Me.PropertyHasChanged("Cost3")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Numeric first value, also hidden from binding. A change raises "Value1", and CalculateCost1
    ''' then re-derives the unit cost.
    ''' </summary>
    <System.ComponentModel.Bindable(False)> _
    Public Property Value1() As Decimal
        Get
            Me.CanReadProperty("Value1", True)
            Return _stdValue.Float
        End Get
        Set(ByVal value As Decimal)
            Me.CanWriteProperty("Value1", True)
            If Not _stdValue.Equals(value) Then
                _stdValue.Text = value
                Me.PropertyHasChanged("Value1")
            End If
        End Set
    End Property
    <System.ComponentModel.Bindable(False)> _
    Public Property Value2() As Decimal
        Get
            Me.CanReadProperty("Value2", True)
            Return _latValue.Float
        End Get
        Set(ByVal value As Decimal)
            Me.CanWriteProperty("Value2", True)
            If Not _latValue.Equals(value) Then
                _latValue.Text = value
                Me.PropertyHasChanged("Value2")
            End If
        End Set
    End Property
    <System.ComponentModel.Bindable(False)> _
    Public Property Value3() As Decimal
        Get
            Me.CanReadProperty("Value3", True)
            Return _aveValue.Float
        End Get
        Set(ByVal value As Decimal)
            Me.CanWriteProperty("Value3", True)
            If Not _aveValue.Equals(value) Then
                _aveValue.Text = value
                Me.PropertyHasChanged("Value3")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Central recalculation. A quantity change rebuilds all three values, and a cost change
    ''' rebuilds its value. Cost1 also sets Cost2 by conversion at the default rate, which cascades
    ''' into Value2. Value changes re-derive costs by writing the fields directly and the Calculate
    ''' methods raise only the ...Str names, so the chain does not loop.
    ''' </summary>
    Private Sub Costs_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Handles Me.PropertyChanged
        Select Case e.PropertyName
            ' A new item can carry a different status, which MapMovementLineValue later reads.
            Case "ItemCode" : _status = ICContext.GetStatus(Me)
            Case "Quantity"
                CalculateValue1()
                CalculateValue2()
                CalculateValue3()
            Case "Cost1"
                CalculateValue1()
                ' Each use of myConverter builds a fresh converter for the current conversion
                ' code.
                Cost2 = myConverter.Convert2OtherAmount(Cost1, myConverter.DefaultRate)
            Case "Cost2" : CalculateValue2()
            Case "Cost3" : CalculateValue3()
            Case "Value1" : CalculateCost1()
            Case "Value2" : CalculateCost2()
            Case "Value3" : CalculateCost3()
        End Select

    End Sub
    ''' <summary>
    ''' With a quantity of 4 and a cost of 25 the value is 100. When SQuantity is 0 (no quantity or
    ''' an unknown indicator) the cost is taken as the whole line value.
    ''' </summary>
    Private Sub CalculateValue1()
        If SQuantity = 0 Then
            _stdValue.Float = Math.Abs(_cost1.Float)
        Else
            _stdValue.Float = Math.Abs(_quantity.Float) * Math.Abs(_cost1.Float)
        End If

        Me.PropertyHasChanged("Value1Str")
    End Sub
    ''' <summary>
    ''' Unsigned quantity times unsigned cost; a zero quantity gives a zero value.
    ''' </summary>
    Private Sub CalculateValue2()
        _latValue.Float = Math.Abs(_quantity.Float) * Math.Abs(_cost2.Float)

        Me.PropertyHasChanged("Value2Str")
    End Sub
    Private Sub CalculateValue3()
        _aveValue.Float = Math.Abs(_quantity.Float) * Math.Abs(_cost3.Float)

        Me.PropertyHasChanged("Value3Str")
    End Sub
    ''' <summary>
    ''' Unit cost as value over quantity, e.g. 300 over 4 gives 75; a zero quantity sets cost 0
    ''' instead of dividing.
    ''' </summary>
    Private Sub CalculateCost1()
        If Math.Abs(_quantity.Float) > 0 Then
            _cost1.Float = Math.Abs(_stdValue.Float) / Math.Abs(_quantity.Float)
        Else
            _cost1.Float = 0
        End If
    End Sub
    Private Sub CalculateCost2()
        If Math.Abs(_quantity.Float) > 0 Then
            _cost2.Float = Math.Abs(_latValue.Float) / Math.Abs(_quantity.Float)
        Else
            _cost2.Float = 0
        End If
    End Sub
    Private Sub CalculateCost3()
        If Math.Abs(_quantity.Float) > 0 Then
            _cost3.Float = Math.Abs(_aveValue.Float) / Math.Abs(_quantity.Float)
        Else
            _cost3.Float = 0
        End If
    End Sub
    ''' <summary>
    ''' Chooses Cost1 from the movement type's cost control before saving. "Y", "Z" and "V" keep the
    ''' entered cost, and "S" takes the item's standard cost. Receipts otherwise take the latest
    ''' cost at the item and location. Issues take latest for "L", otherwise average subject to the
    ''' IA rule. Each Cost1 assignment cascades into Value1, Cost2 and Value2.
    ''' </summary>
    Friend Sub MapMovementLineValue()
        'Caculate cost1 here


        If MvmntTypeInfo.Rit = "R" Then

            Select Case MvmntTypeInfo.Cost1Ctrl.Trim
                Case "Y", "Z", "V"
                Case "S"
                    Cost1 = ItemInfo.StdCost
                Case Else
                    Cost1 = PB.IBDynamicInfo.GetIBDynamicInfo(Me, False).LatCost
            End Select
        Else
            Select Case MvmntTypeInfo.Cost1Ctrl.Trim
                Case "Y", "Z", "V"
                Case "S"
                    Cost1 = ItemInfo.StdCost
                Case "L"
                    Cost1 = PB.IBDynamicInfo.GetIBDynamicInfo(Me, False).LatCost
                Case Else
                    ' Average cost is used when no IA rule applies, or when the status is "05" or
                    ' "85"; in any other case Cost1 keeps its current value.
                    Dim ia As IARule = ICContext.IARule(Me)
                    If ia = IARule.NoIA Then
                        Cost1 = PB.IBDynamicInfo.GetIBDynamicInfo(Me, False).AveCost
                    ElseIf _status = "05" Or _status = "85" Then
                        Cost1 = PB.IBDynamicInfo.GetIBDynamicInfo(Me, False).AveCost
                    End If
            End Select
        End If
        ' The signed values are computed after Cost1 and its cascade have settled, so the stored
        ' values match the chosen cost.
        _dbValue1.Float = SValue1
        _dbValue2.Float = SValue2
        _dbValue3.Float = SValue3
    End Sub
    ''' <summary>
    ''' Prepares the item costs sent by UpdateItemRecord, starting from the current average and
    ''' latest costs at the item and location. Types that move physical stock recompute the average
    ''' with CostCalculator over the parent's lines, so such lines need a parent. Receipts with cost
    ''' control "Y" or "V" take Cost1 as the new latest cost.
    ''' </summary>
    Friend Sub CalculateNewIRCost()
        _newAVE = PB.IBDynamicInfo.GetIBDynamicInfo(Me, False).AveCost
        _newLAT = PB.IBDynamicInfo.GetIBDynamicInfo(Me, False).LatCost

        If MvmntTypeInfo.PhBalance Then _newAVE = CostCalculator.CalculateNewAVE(Me, CType(Me.Parent, MLines))
        If MvmntTypeInfo.Rit = "R" Then

            Select Case MvmntTypeInfo.Cost1Ctrl.Trim
                Case "Y", "V" : _newLAT = Cost1
                Case Else
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Resolves names used in expressions evaluated against this line. Names are trimmed and
    ''' upper-cased, several aliases map to one field, and unknown names give 0. "STD" is standard
    ''' cost times signed quantity, while "LAT" and "C1" return Value1 rather than an item cost.
    ''' </summary>
    Public Function GetVariable(ByVal variable As String) As iEvalValue Implements iVariableBag.GetVariable
        Dim val As Decimal = 0
        Select Case variable.Trim.ToUpper
            Case "STD" : Return New EvalVariable(ItemInfo.StdCost * SQuantity, GetType(Decimal))
            Case "LAT", "C1" : Return New EvalVariable(Value1, GetType(Decimal))
            ' For receipts, "AVE" is Value1 when the type shows Cost1, otherwise latest cost times
            ' signed quantity; for other directions it is average cost times signed quantity.
            Case "AVE"
                If MvmntTypeInfo.Rit = "R" Then
                    If MvmntTypeInfo.isVisibleCost1 Then
                        val = Value1
                    Else
                        val = PB.IBDynamicInfo.GetIBDynamicInfo(Me, False).LatCost * SQuantity
                    End If
                Else
                    val = PB.IBDynamicInfo.GetIBDynamicInfo(Me, False).AveCost * SQuantity
                End If
                Return New EvalVariable(val, GetType(Decimal))
            Case "C2" : Return New EvalVariable(Value2, GetType(Decimal))
            Case "C3" : Return New EvalVariable(Value3, GetType(Decimal))
            Case "IRSTD" : Return New EvalVariable(ItemInfo.StdCost, GetType(Decimal))
            Case "IRAVE" : Return New EvalVariable(ItemInfo.AveCost, GetType(Decimal))
            Case "IRLAT" : Return New EvalVariable(ItemInfo.LatCost, GetType(Decimal))
            Case "IR1" : Return New EvalVariable(ItemInfo.BasePrice1, GetType(Decimal))
            Case "IR2" : Return New EvalVariable(ItemInfo.BasePrice2, GetType(Decimal))
            Case "IR3" : Return New EvalVariable(ItemInfo.BasePrice3, GetType(Decimal))
            Case "IR4" : Return New EvalVariable(ItemInfo.BasePrice4, GetType(Decimal))
            Case "IR", "ITEM_CODE", "ITEM" : Return New EvalVariable(_itemCode, GetType(String))
            Case "IRINFO" : Return New EvalVariable(ItemInfo, GetType(PB.IRInfo))
            Case "LO", "LOCATION" : Return New EvalVariable(_location, GetType(String))
            Case "MR", "MVMNTREF", "REFERENCE", "MREF" : Return New EvalVariable(_mvmntRef, GetType(String))
            Case "RR", "RECPTREF", "RREF" : Return New EvalVariable(_recptRef, GetType(String))
            Case "MD" : Return New EvalVariable(_mvmntDate.Date.ToDateTimeString, GetType(String))
            Case "MT", "MVMNTTYPE" : Return New EvalVariable(_mvmntType, GetType(String))
            Case "I0" : Return New EvalVariable(ItemInfo.AnalI0, GetType(String))
            Case "I1" : Return New EvalVariable(ItemInfo.AnalI1, GetType(String))
            Case "I2" : Return New EvalVariable(ItemInfo.AnalI2, GetType(String))
            Case "I3" : Return New EvalVariable(ItemInfo.AnalI3, GetType(String))
            Case "I4" : Return New EvalVariable(ItemInfo.AnalI4, GetType(String))
            Case "I5" : Return New EvalVariable(ItemInfo.AnalI5, GetType(String))
            Case "I6" : Return New EvalVariable(ItemInfo.AnalI6, GetType(String))
            Case "I7" : Return New EvalVariable(ItemInfo.AnalI7, GetType(String))
            Case "I8" : Return New EvalVariable(ItemInfo.AnalI8, GetType(String))
            Case "I9" : Return New EvalVariable(ItemInfo.AnalI9, GetType(String))
            Case "M0" : Return New EvalVariable(AnalM0, GetType(String))
            Case "M1" : Return New EvalVariable(AnalM1, GetType(String))
            Case "M2" : Return New EvalVariable(AnalM2, GetType(String))
            Case "M3" : Return New EvalVariable(AnalM3, GetType(String))
            Case "M4" : Return New EvalVariable(AnalM4, GetType(String))
            Case "M5" : Return New EvalVariable(AnalM5, GetType(String))
            Case "M6" : Return New EvalVariable(AnalM6, GetType(String))
            Case "M7" : Return New EvalVariable(AnalM7, GetType(String))
            Case "M8" : Return New EvalVariable(AnalM8, GetType(String))
            Case "M9" : Return New EvalVariable(AnalM9, GetType(String))
            Case Else : Return New EvalVariable(0)
        End Select
    End Function

    ''' <summary>
    ''' Document links for movement lines carry no reference of their own, and their transaction
    ''' type is "MVMNT".
    ''' </summary>
    Public Function Get_DOL_Reference() As String Implements IDocLink.Get_DOL_Reference
        Return String.Empty
    End Function
    Public Function Get_TransType() As String Implements IDocLink.Get_TransType
        Return "MVMNT"
    End Function

    ''' <summary>
    ''' Raw four-digit line text as loaded or set through MvmntLine.
    ''' </summary>
    Public ReadOnly Property LineNo() As String
        Get
            Return _mvmntLine
        End Get
    End Property
    Public ReadOnly Property Description() As String
        Get
            Return ItemInfo.Description
        End Get
    End Property
    ''' <summary>
    ''' Each MnInfo looks up the line's code in the matching analysis category on every call.
    ''' </summary>
    Public Function M0Info() As LA.NCInfo
        Return LA.NCInfoList.GetNCInfo("M0", _analM0)
    End Function
    Public Function M1Info() As LA.NCInfo
        Return LA.NCInfoList.GetNCInfo("M1", _analM1)
    End Function
    Public Function M2Info() As LA.NCInfo
        Return LA.NCInfoList.GetNCInfo("M2", _analM2)
    End Function
    Public Function M3Info() As LA.NCInfo
        Return LA.NCInfoList.GetNCInfo("M3", _analM3)
    End Function
    Public Function M4Info() As LA.NCInfo
        Return LA.NCInfoList.GetNCInfo("M4", _analM4)
    End Function
    Public Function M5Info() As LA.NCInfo
        Return LA.NCInfoList.GetNCInfo("M5", _analM5)
    End Function
    Public Function M6Info() As LA.NCInfo
        Return LA.NCInfoList.GetNCInfo("M6", _analM6)
    End Function
    Public Function M7Info() As LA.NCInfo
        Return LA.NCInfoList.GetNCInfo("M7", _analM7)
    End Function
    Public Function M8Info() As LA.NCInfo
        Return LA.NCInfoList.GetNCInfo("M8", _analM8)
    End Function
    Public Function M9Info() As LA.NCInfo
        Return LA.NCInfoList.GetNCInfo("M9", _analM9)
    End Function
    ''' <summary>
    ''' Turns an item whose ProcessComp is "P" into one line per component; other items give an
    ''' empty list. Each component line takes the movement type's ExplodeType, that type's
    ''' direction, the component's location (or this line's when blank), and quantity = component
    ''' quantity times this quantity, e.g. 3 per unit on 4 units gives 12. Cost1 comes from the
    ''' component's standard cost. The lines are not added to the parent.
    ''' </summary>
    Friend Function Explode() As List(Of MLine)
        Dim li As New List(Of MLine)
        If Not ItemInfo.ProcessComp = "P" Then Return li
        Dim mdTypeToUse As String = MvmntTypeInfo.ExplodeType
        Dim rit As String = MDInfoList.GetMDinfo(mdTypeToUse).Rit
        For Each ast As ASTComponent In ASTInfoList.GetASTChildOfMasterIR(ItemCode)
            Dim ml As MLine = CloneExploding()
            ml._mvmntType = mdTypeToUse
            ml._riInd = rit
            ml._itemCode = ast.ComponentIRCode
            If String.IsNullOrEmpty(ast.Location) Then
                ml._location = Location
            Else
                ml._location = ast.Location
            End If
            ml._quantity.Float = ast.Quantity * _quantity.Float
            ' Setting Cost1 through the property cascades into Value1, Cost2 and Value2 for the
            ' component line.
            ml.Cost1 = ml.ItemInfo.StdCost
            li.Add(ml)
        Next
        Return li
    End Function
    ''' <summary>
    ''' Fresh child copy with every field, including batch line and keys, carried over unchanged;
    ''' ApplyEdit commits its edit level.
    ''' </summary>
    Friend Function CloneExploding() As MLine
        Dim ln As MLine = Me.Clone
        ln.MarkNew()
        ln.MarkAsChild()
        ln.ApplyEdit()
        Return ln
    End Function
    ''' <summary>
    ''' Same component expansion as Explode but keeps this line's movement type and direction, and
    ''' sets every component cost to zero.
    ''' </summary>
    Friend Function BreakDown() As List(Of MLine)
        Dim li As New List(Of MLine)
        If Not ItemInfo.ProcessComp = "P" Then Return li
        For Each ast As ASTComponent In ASTInfoList.GetASTChildOfMasterIR(ItemCode)
            Dim ml As MLine = CloneExploding()
            ml._itemCode = ast.ComponentIRCode
            If String.IsNullOrEmpty(ast.Location) Then
                ml._location = Location
            Else
                ml._location = ast.Location
            End If
            ml._quantity.Float = ast.Quantity * _quantity.Float
            ' A zero Cost1 cascades to a zero Value1 and a Cost2 converted from zero.
            ml.Cost1 = 0
            li.Add(ml)
        Next
        Return li
    End Function
#End Region

End Class
End Namespace
