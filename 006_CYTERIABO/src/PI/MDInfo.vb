' Gives a read-only view of one movement definition, built from a reference-data row whose key is
' the movement type and whose other settings Fetch cuts out of a packed SUN_DATA string. Most
' settings are single-letter codes kept as strings and exposed either raw or as Booleans, so
' callers test PhBalance or isCost1Input instead of comparing letters. Instances come only through
' the Friend factories: GetMDInfo for a fetched row, EmptyMDInfo for a blank and Get_GRN_MDinfo
' for a receipt preset that never touches the data store. MDInfoList caches these objects, and the
' movement type serves as code, id and sort key.
Imports CYTERIA.BO.PB

Namespace PI
    ''' <summary>
    ''' Read-only info of a movement definition
    ''' </summary>
    <Serializable()> _
    Public Class MDInfo : Inherits Csla.ReadOnlyBase(Of MDInfo)
        Implements velvatix.Helper.IInfo, IComparable
#Region " Preset "
        ''' <summary>
        ''' Key of the definition, trimmed in Fetch; Code, GetIdValue and CompareTo all use it.
        ''' </summary>
        Private _movementType As String = String.Empty
        ''' <summary>
        ''' Kept as read from SUN_DATA; Description converts it with VNI2UniCode on every read.
        ''' </summary>
        Private _descriptn As String = String.Empty
        ''' <summary>
        ''' Returned both by Rit and by the IInfo LookUp; the receipt preset sets it to "R".
        ''' </summary>
        Private _rit As String = String.Empty
        Private _accntPerLine As String = String.Empty
        Private _assetCodePerLine As String = String.Empty
        Private _printDoc As String = String.Empty
        Private _docFormat As String = String.Empty
        Private _glInterface As String = String.Empty
        Private _reportCost As String = String.Empty
        ''' <summary>
        ''' PhBalance and PhBalanceYN both test this against "Y" with the VB = operator.
        ''' </summary>
        Public _phBalance As String = String.Empty
        Public _orderBalance As String = String.Empty
        Private _receiptRef As String = String.Empty
        Private _refDesc As String = String.Empty
        Private _manualAlloc As String = String.Empty
        Private _auditDate As String = String.Empty
        ''' <summary>
        ''' Each cost slot has a control code next to it that decides, in the isVisible and isCost
        ''' properties, whether the cost is shown and whether it takes input.
        ''' </summary>
        Private _cost1 As String = String.Empty
        Private _cost1Ctrl As String = String.Empty
        Private _cost2 As String = String.Empty
        Private _cost2Ctrl As String = String.Empty
        Private _cost3 As String = String.Empty
        Private _cost3Ctrl As String = String.Empty
        ''' <summary>
        ''' Ten analysis category slots; NeedM tests a category against all of them at once.
        ''' </summary>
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
        Private _explodeType As String = String.Empty
        Private _explodePosting As String = String.Empty
        Private _reportDefinition As String = String.Empty
        Private _sequenceCode As String = String.Empty
        ''' <summary>
        ''' Movement group letter; PurchMvmnt and TransMvmnt test it for "P" and "T" ignoring case.
        ''' </summary>
        Private _mvmntGroup As String = String.Empty
#End Region
#Region " Properties & Methods "
        ''' <summary>
        ''' The Code Property 
        ''' </summary>
        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property MovementType() As String
            Get
                Return _movementType
            End Get
        End Property
        ''' <summary>
        ''' The Code Property of IInfo
        ''' </summary>
        Public ReadOnly Property Code() As String Implements velvatix.Helper.IInfo.Code
            Get
                Return _movementType
            End Get
        End Property
        ''' <summary>
        ''' The Description Property 
        ''' </summary>
        Public ReadOnly Property Description() As String Implements velvatix.Helper.IInfo.Description
            Get
                ' Conversion runs on each read, so the field keeps the stored encoding.
                Return velvatix.Helper.StrUtilities.VNI2UniCode(_descriptn)
            End Get
        End Property
        ''' <summary>
        ''' The RitType Property 
        ''' </summary>
        Public ReadOnly Property Rit() As String
            Get
                Return _rit
            End Get
        End Property
        ''' <summary>
        ''' The LookUp Property
        ''' </summary>
        Public ReadOnly Property LookUp() As String Implements velvatix.Helper.IInfo.LookUp
            Get
                ' LookUp and Rit return the same RIT code.
                Return _rit
            End Get
        End Property
        ''' <summary>
        ''' The AccntPerLine Property 
        ''' </summary>
        Public ReadOnly Property AccntPerLine() As Boolean
            Get
                ' CSLA authorization check; with True it throws when the current user may not read
                ' AccntPerLine, before any value is returned.
                CanReadProperty("AccntPerLine", True)
                ' Compared with the VB = operator, so the project's Option Compare setting decides
                ' whether "y" counts; "N" or an empty field give False.
                Return _accntPerLine = "Y"
            End Get
        End Property
        ''' <summary>
        ''' The AssetCodePerLine Property 
        ''' </summary>
        Public ReadOnly Property AssetCodePerLine() As Boolean
            Get
                CanReadProperty("AssetCodePerLine", True)
                Return _assetCodePerLine = "Y"
            End Get
        End Property
        ''' <summary>
        ''' The PrintDoc Property 
        ''' </summary>
        Public ReadOnly Property PrintDoc() As Boolean
            Get
                CanReadProperty("PrintDoc", True)
                Return _printDoc = "Y"
            End Get
        End Property
        ''' <summary>
        ''' The DocFormat Property
        ''' </summary>
        Public ReadOnly Property DocFormat() As String
            Get
                Return _docFormat
            End Get
        End Property
        ''' <summary>
        ''' The GlInterface Property
        ''' </summary>
        Public ReadOnly Property GlInterface() As String
            Get
                Return _glInterface
            End Get
        End Property
        ''' <summary>
        ''' The ReportCost Property
        ''' </summary>
        Public ReadOnly Property ReportCost() As String
            Get
                Return _reportCost
            End Get
        End Property
        ''' <summary>
        ''' The PhBalance Property
        ''' </summary>
        Public ReadOnly Property PhBalance() As Boolean
            Get
                CanReadProperty("PhBalance", True)
                Return _phBalance = "Y"
            End Get
        End Property
        ''' <summary>
        ''' The OrderBalance Property
        ''' </summary>
        Public ReadOnly Property OrderBalance() As Boolean
            Get
                CanReadProperty("OrderBalance", True)
                Return _orderBalance = "Y"
            End Get
        End Property
        ''' <summary>
        ''' The ReceiptRef Property
        ''' </summary>
        Public ReadOnly Property ReceiptRef() As Boolean
            Get
                CanReadProperty("ReceiptRef", True)
                Return _receiptRef = "Y"
            End Get
        End Property
        ''' <summary>
        ''' The RefDesc Property
        ''' </summary>
        Public ReadOnly Property RefDesc() As String
            Get
                ' Same VNI2UniCode conversion as Description, applied on each read.
                Return velvatix.Helper.StrUtilities.VNI2UniCode(_refDesc)
            End Get
        End Property
        ''' <summary>
        ''' The ManualAlloc Property
        ''' </summary>
        Public ReadOnly Property ManualAlloc() As Boolean
            Get
                CanReadProperty("ManualAlloc", True)
                ' Uses an explicit case-insensitive comparison, so "y" reads True whatever the
                ' Option Compare setting.
                Return _manualAlloc.Equals("Y", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property
        ''' <summary>
        ''' The AuditDate Property
        ''' </summary>
        Public ReadOnly Property AuditDate() As Boolean
            Get
                CanReadProperty("AuditDate", True)
                ' Same case-insensitive "Y" test as ManualAlloc.
                Return _auditDate.Equals("Y", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        ''' <summary>
        ''' Raw analysis codes; NeedM tests all ten together.
        ''' </summary>
        Public ReadOnly Property AnalM0() As String
            Get
                Return _analM0
            End Get
        End Property

        Public ReadOnly Property AnalM1() As String
            Get
                Return _analM1
            End Get
        End Property

        Public ReadOnly Property AnalM2() As String
            Get
                Return _analM2
            End Get
        End Property

        Public ReadOnly Property AnalM3() As String
            Get
                Return _analM3
            End Get
        End Property

        Public ReadOnly Property AnalM4() As String
            Get
                Return _analM4
            End Get
        End Property

        Public ReadOnly Property AnalM5() As String
            Get
                Return _analM5
            End Get
        End Property

        Public ReadOnly Property AnalM6() As String
            Get
                Return _analM6
            End Get
        End Property

        Public ReadOnly Property AnalM7() As String
            Get
                Return _analM7
            End Get
        End Property

        Public ReadOnly Property AnalM8() As String
            Get
                Return _analM8
            End Get
        End Property

        Public ReadOnly Property AnalM9() As String
            Get
                Return _analM9
            End Get
        End Property

        Public ReadOnly Property ExplodeType() As String
            Get
                ' Same CanReadProperty guard as the Boolean flags, here in front of a raw string
                ' value.
                CanReadProperty("ExplodeType", True)
                Return _explodeType
            End Get
        End Property

        Public ReadOnly Property ExplodePosting() As String
            Get
                CanReadProperty("ExplodePosting", True)
                Return _explodePosting
            End Get
        End Property

        Public ReadOnly Property ReportDefinition() As String
            Get
                CanReadProperty("ReportDefinition", True)
                Return _reportDefinition
            End Get
        End Property

        Public ReadOnly Property SequenceCode() As String
            Get
                CanReadProperty("SequenceCode", True)
                Return _sequenceCode
            End Get
        End Property
        ''' <summary>
        ''' True for group "P" or "p"; an empty group makes both this and TransMvmnt False.
        ''' </summary>
        Public ReadOnly Property PurchMvmnt() As Boolean
            Get
                Return _mvmntGroup.Equals("P", StringComparison.OrdinalIgnoreCase)
            End Get

        End Property
        Public ReadOnly Property TransMvmnt() As Boolean
            Get
                Return _mvmntGroup.Equals("T", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property
#Region " Methods "
        ''' <summary>
        ''' Return the unique id for this object
        ''' </summary>
        Protected Overrides Function GetIdValue() As Object
            ' CSLA's base class uses this id for identity, so it must be the movement type that
            ' also keys the cached dictionary.
            Return _movementType
        End Function
        ''' <summary>
        ''' Comparison function (sort pattern)
        ''' </summary>
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes")> _
        Public Function CompareTo(ByVal ID As Object) As Integer Implements IComparable.CompareTo
            If _movementType < ID.ToString Then
                Return -1
            ElseIf _movementType > ID.ToString Then
                Return 1
            End If
            Return 0
        End Function

#End Region

        Public ReadOnly Property Cost1() As String
            Get
                Return _cost1
            End Get
        End Property

        Public ReadOnly Property Cost1Ctrl() As String
            Get
                Return _cost1Ctrl
            End Get
        End Property
        ''' <summary>
        ''' Cost 1 is shown for codes Y, Z or V; only Y and Z allow input, so "V" gives
        ''' isVisibleCost1 True and isCost1Input False.
        ''' </summary>
        Public ReadOnly Property isVisibleCost1() As Boolean
            Get
                Return _cost1Ctrl = "Y" OrElse _cost1Ctrl = "Z" OrElse _cost1Ctrl = "V"
            End Get
        End Property
        Public ReadOnly Property isCost1Input() As Boolean
            Get
                Return _cost1Ctrl = "Y" OrElse _cost1Ctrl = "Z"
            End Get
        End Property

        Public ReadOnly Property Cost2() As String
            Get
                Return _cost2
            End Get
        End Property

        Public ReadOnly Property Cost2Ctrl() As String
            Get
                Return _cost2Ctrl
            End Get
        End Property
        ''' <summary>
        ''' Cost 2 does not accept "Y": only Z or V show it, so a control code of "Y" leaves cost 2
        ''' hidden.
        ''' </summary>
        Public ReadOnly Property isVisibleCost2() As Boolean
            Get
                Return _cost2Ctrl = "Z" OrElse _cost2Ctrl = "V"
            End Get
        End Property
        ''' <summary>
        ''' Only Z makes cost 2 editable; V shows it without input.
        ''' </summary>
        Public ReadOnly Property isCost2Input() As Boolean
            Get
                Return _cost2Ctrl = "Z"
            End Get
        End Property
        Public ReadOnly Property Cost3() As String
            Get
                Return _cost3
            End Get
        End Property
        Public ReadOnly Property Cost3Ctrl() As String
            Get
                Return _cost3Ctrl
            End Get
        End Property
        ''' <summary>
        ''' Same rule as cost 2: Z or V is visible, and only Z is editable.
        ''' </summary>
        Public ReadOnly Property isVisibleCost3() As Boolean
            Get
                Return _cost3Ctrl = "Z" OrElse _cost3Ctrl = "V"
            End Get
        End Property
        Public ReadOnly Property isCost3Input() As Boolean
            Get
                Return _cost3Ctrl = "Z"
            End Get
        End Property

        ''' <summary>
        ''' True when MCategory equals any of the ten analysis slots, compared with the VB =
        ''' operator after the trimming done in Fetch. An empty MCategory returns True whenever any
        ''' slot is empty; a definition that fills only slot 0 still matches "" through slots 1 to
        ''' 9.
        ''' </summary>
        Public Function NeedM(ByVal MCategory As String) As Boolean
            Return _analM0 = MCategory OrElse _analM1 = MCategory OrElse _
                   _analM2 = MCategory OrElse _analM3 = MCategory OrElse _
                   _analM4 = MCategory OrElse _analM5 = MCategory OrElse _
                   _analM6 = MCategory OrElse _analM7 = MCategory OrElse _
                   _analM8 = MCategory OrElse _analM9 = MCategory
        End Function

        ''' <summary>
        ''' Normalises the flag to a letter: "Y" stays "Y", and anything else, including an empty
        ''' field, gives "N".
        ''' </summary>
        Public ReadOnly Property PhBalanceYN() As String
            Get
                Return CStr(IIf(_phBalance = "Y", "Y", "N"))
            End Get
        End Property

        ''' <summary>
        ''' Same "Y"/"N" normalisation for the order balance flag.
        ''' </summary>
        Public ReadOnly Property OrderBalanceYN() As String
            Get
                Return IIf(_orderBalance = "Y", "Y", "N")
            End Get
        End Property
#End Region
#Region " Factory methods "
        ''' <summary>
        ''' Clears the shared MDInfoList caches; this object keeps its values, but the next list
        ''' read loads again.
        ''' </summary>
        Public Sub InvalidateCache() Implements velvatix.Helper.IInfo.InvalidateCache
            MDInfoList.InvalidateCache()
        End Sub

        ''' <summary>
        ''' Builds a receipt-style definition in memory without data access: RIT "R", cost 1 shown
        ''' and editable through "Y", both balance flags on, and empty print and GL settings. Every
        ''' other field keeps its empty default, so Description is empty and NeedM matches only an
        ''' empty category.
        ''' </summary>
        Friend Shared Function Get_GRN_MDinfo(ByVal pTransType As String) As MDInfo
            Dim pMDInfo As New MDInfo()
            pMDInfo._movementType = pTransType
            pMDInfo._rit = "R"
            pMDInfo._cost1Ctrl = "Y"
            pMDInfo._phBalance = "Y"
            pMDInfo._orderBalance = "Y"
            pMDInfo._printDoc = String.Empty
            pMDInfo._glInterface = String.Empty
            Return pMDInfo
        End Function

        ''' <summary>
        ''' Wraps one fetched row; the private constructor runs Fetch on it.
        ''' </summary>
        Friend Shared Function GetMDInfo(ByVal dr As SSRFMSC) As MDInfo
            Return New MDInfo(dr)
        End Function

        ''' <summary>
        ''' Blank definition with every field empty; MDInfoList hands it back when a code is not
        ''' found.
        ''' </summary>
        Friend Shared Function EmptyMDInfo() As MDInfo
            Return New MDInfo()
        End Function

        Private Sub New(ByVal dr As SSRFMSC)
            Fetch(dr)
        End Sub

        ''' <summary>
        ''' Private so code outside the class must go through the factory methods.
        ''' </summary>
        Private Sub New()
            ' require use of factory methods
        End Sub

        Private Sub Fetch(ByVal _md As SSRFMSC)
            ' Trimmed so that dictionary lookups, which trim the requested code, match this key.
            _movementType = _md.KEY_FIELDS.Trim
            ' Trailing blanks are cut from the packed data once; each extracted piece is trimmed
            ' again below.
            Dim sunData As String = _md.SUN_DATA.TrimEnd
            ' Each setting is pulled out of sunData by ClassSchema(Of MD).GetSubData, keyed by the
            ' literal field name passed as a string, so renaming a field does not change the key
            ' unless the string changes too.
            _descriptn = ClassSchema(Of MD).GetSubData("_descriptn", sunData).Trim
            _rit = ClassSchema(Of MD).GetSubData("_rit", sunData).Trim
            _accntPerLine = ClassSchema(Of MD).GetSubData("_accntPerLine", sunData).Trim
            _assetCodePerLine = ClassSchema(Of MD).GetSubData("_assetCodePerLine", sunData).Trim
            _printDoc = ClassSchema(Of MD).GetSubData("_printDoc", sunData).Trim
            _docFormat = ClassSchema(Of MD).GetSubData("_docFormat", sunData).Trim
            _glInterface = ClassSchema(Of MD).GetSubData("_glInterface", sunData).Trim

            _reportCost = ClassSchema(Of MD).GetSubData("_reportCost", sunData).Trim
            _phBalance = ClassSchema(Of MD).GetSubData("_phBalance", sunData).Trim
            _orderBalance = ClassSchema(Of MD).GetSubData("_orderBalance", sunData).Trim
            _receiptRef = ClassSchema(Of MD).GetSubData("_receiptRef", sunData).Trim
            _refDesc = ClassSchema(Of MD).GetSubData("_refDesc", sunData).Trim
            _manualAlloc = ClassSchema(Of MD).GetSubData("_manualAlloc", sunData).Trim
            _auditDate = ClassSchema(Of MD).GetSubData("_auditDate", sunData).Trim

            _cost1 = ClassSchema(Of MD).GetSubData("_cost1", sunData).Trim
            _cost1Ctrl = ClassSchema(Of MD).GetSubData("_cost1Ctrl", sunData).Trim
            _cost2 = ClassSchema(Of MD).GetSubData("_cost2", sunData).Trim
            _cost2Ctrl = ClassSchema(Of MD).GetSubData("_cost2Ctrl", sunData).Trim
            _cost3 = ClassSchema(Of MD).GetSubData("_cost3", sunData).Trim
            _cost3Ctrl = ClassSchema(Of MD).GetSubData("_cost3Ctrl", sunData).Trim
            _analM0 = ClassSchema(Of MD).GetSubData("_analM0", sunData).Trim
            _analM1 = ClassSchema(Of MD).GetSubData("_analM1", sunData).Trim
            _analM2 = ClassSchema(Of MD).GetSubData("_analM2", sunData).Trim
            _analM3 = ClassSchema(Of MD).GetSubData("_analM3", sunData).Trim
            _analM4 = ClassSchema(Of MD).GetSubData("_analM4", sunData).Trim
            _analM5 = ClassSchema(Of MD).GetSubData("_analM5", sunData).Trim
            _analM6 = ClassSchema(Of MD).GetSubData("_analM6", sunData).Trim
            _analM7 = ClassSchema(Of MD).GetSubData("_analM7", sunData).Trim
            _analM8 = ClassSchema(Of MD).GetSubData("_analM8", sunData).Trim
            _analM9 = ClassSchema(Of MD).GetSubData("_analM9", sunData).Trim

            ' The explode, report and sequence settings are read the same way and exposed only
            ' through CanReadProperty-guarded properties.
            _explodeType = ClassSchema(Of MD).GetSubData("_explodeType", sunData).Trim
            _explodePosting = ClassSchema(Of MD).GetSubData("_explodePosting", sunData).Trim
            _reportDefinition = ClassSchema(Of MD).GetSubData("_reportDefinition", sunData).Trim
            _sequenceCode = ClassSchema(Of MD).GetSubData("_sequenceCode", sunData).Trim
            ' The group letter read last drives PurchMvmnt and TransMvmnt.
            _mvmntGroup = ClassSchema(Of MD).GetSubData("_mvmntGroup", sunData).Trim
        End Sub
#End Region
    End Class
End Namespace
