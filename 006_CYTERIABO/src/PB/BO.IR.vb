' Represents one item record as an editable CSLA business object that is read, inserted, updated
' and deleted through SQL Server stored procedures. The shared factory methods go through
' Csla.DataPortal, which calls the private DataPortal_ methods; these open a connection, build
' parameters from the private fields and map result columns back into those same fields. Each
' procedure receives the _DTB code captured when the instance was constructed, together with the
' item code. Most setters turn Nothing into an empty string, ignore unchanged values and call
' PropertyHasChanged, which keeps dirty tracking and validation current. Save refuses clean or
' invalid objects before it calls IRInfoList.InvalidateCache and the base save. Several properties
' are second names for the same field, so writing one changes the other.
Imports System.Data.SqlClient
Imports Csla.Validation
Imports velvatix.Helper
Imports CYTERIA.BO.LA

Namespace PB
    ''' <summary>
    ''' Represents the IR class.
    ''' </summary>
    <Serializable()> _
    Public Class IR
        Inherits Csla.BusinessBase(Of IR)
        Implements IGenPartObject

#Region " Business Methods "

        Private _DTB As String = Context.velvatixContext.CurrentBECode()
        ''' <summary>
        ''' Key of the record. GetIdValue returns it, Criteria carries it to the data methods,
        ''' FetchObject overwrites it with the trimmed ITEM_CODE column, and DataPortal_DeleteSelf
        ''' deletes by its current value.
        ''' </summary>
        Private _itemCode As String = String.Empty
        Private _lookup As String = String.Empty
        ''' <summary>
        ''' Set only by FetchObject from the UPDATED column. AddInsertParameters sends today's date
        ''' instead of this value, so the field shows the stored value as it was last read, not the
        ''' date being written.
        ''' </summary>
        Private _updated As SmartDate
        Private _descriptn As String = String.Empty
        Private _unitStock As String = String.Empty
        Private _unitSale As String = String.Empty
        Private _basePrice1 As Decimal
        Private _basePrice2 As Decimal
        Private _basePrice3 As Decimal
        Private _basePrice4 As Decimal
        ''' <summary>
        ''' Backs two properties: NextPrice1 reads it as text and OverDueRate reads and writes it as
        ''' a Decimal through Float. FetchObject and AddInsertParameters use it like the other three
        ''' next-price fields.
        ''' </summary>
        Private _nextPrice1 As New SmartFloat(0D)
        Private _nextPrice2 As SmartFloat
        Private _nextPrice3 As SmartFloat
        Private _nextPrice4 As SmartFloat
        ''' <summary>
        ''' Backs both the read-only NextDate1 and the writable DueDate, so a DueDate assignment is
        ''' what NextDate1 then returns.
        ''' </summary>
        Private _nextDate1 As SmartDate
        Private _nextDate2 As SmartDate
        Private _nextDate3 As SmartDate
        Private _nextDate4 As SmartDate
        Private _unitWght As Decimal
        Private _stdCost As Decimal
        Private _latCost As Decimal
        Private _aveCost As Decimal
        ''' <summary>
        ''' This field, _wholeUnitSale, _setPurchPrice and _pickByXDate keep the flag text as stored
        ''' in the table. The Boolean properties translate it, and only "Y" (or "1" for
        ''' _pickByXDate) reads as True.
        ''' </summary>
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
        ''' <summary>
        ''' _analI0 to _analI4 are each exposed twice: under their AnalI name and under a second
        ''' name (VATRate, IsService, ClassGroup, ItemGroup, SchoolYear). Both names read and write
        ''' this one field.
        ''' </summary>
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
        Private _defPurchPrice As Decimal
        Private _setPurchPrice As String = String.Empty
        Private _pickByXDate As String = String.Empty
        Private _itemQuantity As String = String.Empty

        ''' <summary>
        ''' DataObjectField(True, False) marks this as the key for data-binding designers, not as an
        ''' identity column. Unlike the other setters, this one makes no CanWriteProperty check,
        ''' stores Nothing as given and does not call PropertyHasChanged. Assigning a code therefore
        ''' does not mark the object dirty, and the ItemCode rule is evaluated again only by a later
        ''' CheckRules call (create, fetch or CloneIR).
        ''' </summary>
        <System.ComponentModel.DataObjectField(True, False)> _
        Public property ItemCode() As String
            Get
                ' With its second argument True, CanReadProperty throws instead of returning False
                ' when the user may not read the property. AddAuthorizationRules registers no
                ' roles, so under CSLA's defaults no read is refused.
                CanReadProperty("ItemCode", True)
                Return _itemCode
            End Get
            Set(ByVal Value As String)
                _itemCode = Value
            End Set
        End Property

        ''' <summary>
        ''' Free-text lookup value with no validation rule attached; it follows the same
        ''' null-to-empty and change-detection pattern as the other string setters.
        ''' </summary>
        Public Property LookUp() As String
            Get
                CanReadProperty("LookUp", True)
                Return _lookup
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("LookUp", True)
                ' Nothing becomes an empty string before the comparison, so assigning Nothing over
                ' an empty value counts as no change.
                If Value Is Nothing Then Value = String.Empty
                ' Only a real change reaches PropertyHasChanged, which marks the object dirty,
                ' reruns the rules registered for LookUp and raises PropertyChanged. Assigning the
                ' same text again leaves IsDirty as it was, and that matters because Save throws
                ' on a clean object.
                If Not _lookup.Equals(Value) Then
                    _lookup = Value
                    PropertyHasChanged("LookUp")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Read-only text of the UPDATED value loaded by FetchObject; an empty SmartDate yields an
        ''' empty string.
        ''' </summary>
        Public readonly property Updated() As String
            Get
                CanReadProperty("Updated", True)
                Return _updated.Text
            End Get
            End Property

        ''' <summary>
        ''' Subject to StringRequired, so a new object stays invalid, and Save throws INVALID, until
        ''' a non-empty description is set.
        ''' </summary>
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

        Public Property UnitStock() As String
            Get
                CanReadProperty("UnitStock", True)
                Return _unitStock
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("UnitStock", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _unitStock.Equals(Value) Then
                    _unitStock = Value
                    PropertyHasChanged("UnitStock")
                End If
            End Set
        End Property

        Public Property UnitSale() As String
            Get
                CanReadProperty("UnitSale", True)
                Return _unitSale
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("UnitSale", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _unitSale.Equals(Value) Then
                    _unitSale = Value
                    PropertyHasChanged("UnitSale")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Decimal setters need no Nothing handling. Equals compares numeric values, so assigning
        ''' 1.00 over 1.0 counts as no change and does not dirty the object.
        ''' </summary>
        Public Property BasePrice1() As Decimal
            Get
                CanReadProperty("BasePrice1", True)
                Return _basePrice1
            End Get
            Set(ByVal Value As Decimal)
                CanWriteProperty("BasePrice1", True)
                If Not _basePrice1.Equals(Value) Then
                    _basePrice1 = Value
                    PropertyHasChanged("BasePrice1")
                End If
            End Set
        End Property

        Public Property BasePrice2() As Decimal
            Get
                CanReadProperty("BasePrice2", True)
                Return _basePrice2
            End Get
            Set(ByVal Value As Decimal)
                CanWriteProperty("BasePrice2", True)
                If Not _basePrice2.Equals(Value) Then
                    _basePrice2 = Value
                    PropertyHasChanged("BasePrice2")
                End If
            End Set
        End Property

        Public Property BasePrice3() As Decimal
            Get
                CanReadProperty("BasePrice3", True)
                Return _basePrice3
            End Get
            Set(ByVal Value As Decimal)
                CanWriteProperty("BasePrice3", True)
                If Not _basePrice3.Equals(Value) Then
                    _basePrice3 = Value
                    PropertyHasChanged("BasePrice3")
                End If
            End Set
        End Property

        Public Property BasePrice4() As Decimal
            Get
                CanReadProperty("BasePrice4", True)
                Return _basePrice4
            End Get
            Set(ByVal Value As Decimal)
                CanWriteProperty("BasePrice4", True)
                If Not _basePrice4.Equals(Value) Then
                    _basePrice4 = Value
                    PropertyHasChanged("BasePrice4")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Read-only text form of _nextPrice1; the same value can be written as a Decimal through
        ''' OverDueRate.
        ''' </summary>
        Public Readonly Property NextPrice1() As String
            Get
                CanReadProperty("NextPrice1", True)
                Return _nextPrice1.Text
            End Get
        End Property

        ''' <summary>
        ''' Reads and writes _nextPrice1 through its Float member without any CanReadProperty or
        ''' CanWriteProperty call. The change is reported under the name OverDueRate, not
        ''' NextPrice1.
        ''' </summary>
        Public Property OverDueRate() As Decimal
            Get
                Return _nextPrice1.Float
            End Get
            Set(ByVal Value As Decimal)
                If Not _nextPrice1.Equals(value) Then
                    _nextPrice1.Float = value
                    PropertyHasChanged("OverDueRate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Edited as text through the SmartFloat Text member. FetchObject fills the same field
        ''' through Float from NEXT_PRICE2, and AddInsertParameters sends its DBValue.
        ''' </summary>
        Public Property NextPrice2() As String
            Get
                CanReadProperty("NextPrice2", True)
                Return _nextPrice2.Text
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("NextPrice2", True)
                If Not _nextPrice2.Equals(Value) Then
                    _nextPrice2.Text = Value
                    PropertyHasChanged("NextPrice2")
                End If
            End Set
        End Property

        Public Property NextPrice3() As String
            Get
                CanReadProperty("NextPrice3", True)
                Return _nextPrice3.Text
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("NextPrice3", True)
                If Not _nextPrice3.Equals(Value) Then
                    _nextPrice3.Text = Value
                    PropertyHasChanged("NextPrice3")
                End If
            End Set
        End Property

        Public Property NextPrice4() As String
            Get
                CanReadProperty("NextPrice4", True)
                Return _nextPrice4.Text
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("NextPrice4", True)
                If Not _nextPrice4.Equals(Value) Then
                    _nextPrice4.Text = Value
                    PropertyHasChanged("NextPrice4")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Read-only. DueDate below reads and writes the same _nextDate1.
        ''' </summary>
        Public ReadOnly Property NextDate1() As String
            Get
                CanReadProperty("NextDate1", True)
                Return _nextDate1.Text
            End Get
        End Property

        ''' <summary>
        ''' Setting DueDate changes what NextDate1 returns. An empty string leaves an empty
        ''' SmartDate, which AddInsertParameters sends through DBValue as a database null.
        ''' </summary>
        Public Property DueDate() As String
            Get
                CanReadProperty("DueDate", True)
                Return _nextDate1.Text
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("DueDate", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _nextDate1.Equals(value) Then
                    ' The SmartDate Text setter parses the string into a date; text that cannot be
                    ' read as a date throws here, before PropertyHasChanged runs.
                    _nextDate1.Text = Value
                    PropertyHasChanged("DueDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same text-to-SmartDate handling as DueDate, over _nextDate2; NextDate3 and NextDate4
        ''' repeat it for their own fields.
        ''' </summary>
        Public Property NextDate2() As String
            Get
                CanReadProperty("NextDate2", True)
                Return _nextDate2.Text
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("NextDate2", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _nextDate2.Equals(value) Then
                    _nextDate2.Text = Value
                    PropertyHasChanged("NextDate2")
                End If
            End Set
        End Property

        Public Property NextDate3() As String
            Get
                CanReadProperty("NextDate3", True)
                Return _nextDate3.Text
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("NextDate3", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _nextDate3.Equals(value) Then
                    _nextDate3.Text = Value
                    PropertyHasChanged("NextDate3")
                End If
            End Set
        End Property

        Public Property NextDate4() As String
            Get
                CanReadProperty("NextDate4", True)
                Return _nextDate4.Text
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("NextDate4", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _nextDate4.Equals(value) Then
                    _nextDate4.Text = Value
                    PropertyHasChanged("NextDate4")
                End If
            End Set
        End Property

        Public Property UnitWght() As Decimal
            Get
                CanReadProperty("UnitWght", True)
                Return _unitWght
            End Get
            Set(ByVal Value As Decimal)
                CanWriteProperty("UnitWght", True)
                If Not _unitWght.Equals(Value) Then
                    _unitWght = Value
                    PropertyHasChanged("UnitWght")
                End If
            End Set
        End Property

        Public Property StdCost() As Decimal
            Get
                CanReadProperty("StdCost", True)
                Return _stdCost
            End Get
            Set(ByVal Value As Decimal)
                CanWriteProperty("StdCost", True)
                If Not _stdCost.Equals(Value) Then
                    _stdCost = Value
                    PropertyHasChanged("StdCost")
                End If
            End Set
        End Property

        Public Property LatCost() As Decimal
            Get
                CanReadProperty("LatCost", True)
                Return _latCost
            End Get
            Set(ByVal Value As Decimal)
                CanWriteProperty("LatCost", True)
                If Not _latCost.Equals(Value) Then
                    _latCost = Value
                    PropertyHasChanged("LatCost")
                End If
            End Set
        End Property

        Public Property AveCost() As Decimal
            Get
                CanReadProperty("AveCost", True)
                Return _aveCost
            End Get
            Set(ByVal Value As Decimal)
                CanWriteProperty("AveCost", True)
                If Not _aveCost.Equals(Value) Then
                    _aveCost = Value
                    PropertyHasChanged("AveCost")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Only "Y" reads as True; FetchObject trims the column, so a padded "Y " from the table
        ''' also counts. Setting True stores "Y" and False stores an empty string. A stored "N"
        ''' reads False, and assigning False then leaves "N" in place because no change is detected.
        ''' </summary>
        Public Property WholeUnit() As Boolean
            Get
                CanReadProperty("WholeUnit", True)
                Return (_wholeUnit = "Y")
            End Get
            Set(ByVal Value As Boolean)
                CanWriteProperty("WholeUnit", True)
                If (_wholeUnit = "Y") <> Value Then
                    If Value Then
                        _wholeUnit = "Y"
                    Else
                        _wholeUnit = String.Empty
                    End If
                    PropertyHasChanged("WholeUnit")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same "Y"/empty mapping as WholeUnit, over _wholeUnitSale.
        ''' </summary>
        Public Property WholeUnitSale() As Boolean
            Get
                CanReadProperty("WholeUnitSale", True)
                Return (_wholeUnitSale = "Y")
            End Get
            Set(ByVal Value As Boolean)
                CanWriteProperty("WholeUnitSale", True)
                If (_wholeUnitSale = "Y") <> Value Then
                    If Value Then
                        _wholeUnitSale = "Y"
                    Else
                        _wholeUnitSale = String.Empty
                    End If
                    PropertyHasChanged("WholeUnitSale")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Restricted by a regular-expression rule to one character from F, E, L, M, B, O, S or
        ''' whitespace, or to empty. For example "F" passes and "FE" is a broken rule.
        ''' </summary>
        Public Property AllocMeth() As String
            Get
                CanReadProperty("AllocMeth", True)
                Return _allocMeth
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("AllocMeth", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _allocMeth.Equals(Value) Then
                    _allocMeth = Value
                    PropertyHasChanged("AllocMeth")
                End If
            End Set
        End Property

        Public Property ItemProc() As String
            Get
                CanReadProperty("ItemProc", True)
                Return _itemProc
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("ItemProc", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _itemProc.Equals(Value) Then
                    _itemProc = Value
                    PropertyHasChanged("ItemProc")
                End If
            End Set
        End Property

        Public Property SuppCntrl() As String
            Get
                CanReadProperty("SuppCntrl", True)
                Return _suppCntrl
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("SuppCntrl", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _suppCntrl.Equals(Value) Then
                    _suppCntrl = Value
                    PropertyHasChanged("SuppCntrl")
                End If
            End Set
        End Property

        Public Property CustCntrl() As String
            Get
                CanReadProperty("CustCntrl", True)
                Return _custCntrl
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("CustCntrl", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _custCntrl.Equals(Value) Then
                    _custCntrl = Value
                    PropertyHasChanged("CustCntrl")
                End If
            End Set
        End Property

        Public Property Comments() As String
            Get
                CanReadProperty("Comments", True)
                Return _comments
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("Comments", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _comments.Equals(Value) Then
                    _comments = Value
                    PropertyHasChanged("Comments")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Checked by CAInfoList.ContainsLiveCode each time it changes. PurchAcc and GliAccount1 to
        ''' GliAccount8 use the same handler, which receives the property name as its rule argument.
        ''' </summary>
        Public Property SalesAcc() As String
            Get
                CanReadProperty("SalesAcc", True)
                Return _salesAcc
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("SalesAcc", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _salesAcc.Equals(Value) Then
                    _salesAcc = Value
                    PropertyHasChanged("SalesAcc")
                End If
            End Set
        End Property

        Public Property PurchAcc() As String
            Get
                CanReadProperty("PurchAcc", True)
                Return _purchAcc
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("PurchAcc", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _purchAcc.Equals(Value) Then
                    _purchAcc = Value
                    PropertyHasChanged("PurchAcc")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Must be digits only, of any length, or empty; "12" passes and "1a" is a broken rule.
        ''' </summary>
        Public Property StFreq() As String
            Get
                CanReadProperty("StFreq", True)
                Return _stFreq
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("StFreq", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _stFreq.Equals(Value) Then
                    _stFreq = Value
                    PropertyHasChanged("StFreq")
                End If
            End Set
        End Property

        Public Property AltItemCode() As String
            Get
                CanReadProperty("AltItemCode", True)
                Return _altItemCode
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("AltItemCode", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _altItemCode.Equals(Value) Then
                    _altItemCode = Value
                    PropertyHasChanged("AltItemCode")
                End If
            End Set
        End Property

#Region "Analysis Header Indicators"

        Public Property AnalI0() As String
            Get
                CanReadProperty("AnalI0", True)
                Return _analI0
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("AnalI0", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _analI0.Equals(Value) Then
                    _analI0 = Value
                    PropertyHasChanged("AnalI0")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Second name for _analI0, so writing VATRate also changes AnalI0. PropertyHasChanged is
        ''' called with "VATRate", so the change is reported under that name and not under "AnalI0".
        ''' </summary>
        Public Property VATRate() As String
            Get
                CanReadProperty("VATRate", True)
                Return _analI0
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("VATRate", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _analI0.Equals(Value) Then
                    _analI0 = Value
                    PropertyHasChanged("VATRate")
                End If
            End Set
        End Property

        Public Property AnalI1() As String
            Get
                CanReadProperty("AnalI1", True)
                Return _analI1
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("AnalI1", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _analI1.Equals(Value) Then
                    _analI1 = Value
                    PropertyHasChanged("AnalI1")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reads _analI1 trimmed and without regard to case, so "y" or " Y" give True and anything
        ''' else, including empty, gives False. Setting stores "Y" or "N" rather than the "Y"/empty
        ''' pair used by WholeUnit. The setter compares with the current getter result: assigning
        ''' False over an empty field changes nothing, while assigning False over "Y" stores "N". No
        ''' authorisation check is made.
        ''' </summary>
        Public Property IsService() As Boolean
            Get
                Return _analI1.Trim.Equals("Y", StringComparison.OrdinalIgnoreCase)
            End Get
            Set(ByVal Value As Boolean)
                If Not IsService.Equals(Value) Then
                    _analI1 = If(Value, "Y", "N")
                    PropertyHasChanged("IsService")
                End If
            End Set
        End Property
        Public Property AnalI2() As String
            Get
                CanReadProperty("AnalI2", True)
                Return _analI2
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("AnalI2", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _analI2.Equals(Value) Then
                    _analI2 = Value
                    PropertyHasChanged("AnalI2")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Second name for _analI2, shared with AnalI2; a change is reported as "ClassGroup".
        ''' </summary>
        Public Property ClassGroup() As String
            Get
                CanReadProperty("ClassGroup", True)
                Return _analI2
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("ClassGroup", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _analI2.Equals(Value) Then
                    _analI2 = Value
                    PropertyHasChanged("ClassGroup")
                End If
            End Set
        End Property

        Public Property AnalI3() As String
            Get
                CanReadProperty("AnalI3", True)
                Return _analI3
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("AnalI3", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _analI3.Equals(Value) Then
                    _analI3 = Value
                    PropertyHasChanged("AnalI3")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Second name for _analI3, shared with AnalI3; a change is reported as "ItemGroup".
        ''' </summary>
        Public Property ItemGroup() As String
            Get
                CanReadProperty("ItemGroup", True)
                Return _analI3
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("ItemGroup", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _analI3.Equals(Value) Then
                    _analI3 = Value
                    PropertyHasChanged("ItemGroup")
                End If
            End Set
        End Property

        Public Property AnalI4() As String
            Get
                CanReadProperty("AnalI4", True)
                Return _analI4
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("AnalI4", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _analI4.Equals(Value) Then
                    _analI4 = Value
                    PropertyHasChanged("AnalI4")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Second name for _analI4, shared with AnalI4; a change is reported as "SchoolYear".
        ''' </summary>
        Public Property SchoolYear() As String
            Get
                CanReadProperty("SchoolYear", True)
                Return _analI4
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("SchoolYear", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _analI4.Equals(Value) Then
                    _analI4 = Value
                    PropertyHasChanged("SchoolYear")
                End If
            End Set
        End Property

        Public Property AnalI5() As String
            Get
                CanReadProperty("AnalI5", True)
                Return _analI5
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("AnalI5", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _analI5.Equals(Value) Then
                    _analI5 = Value
                    PropertyHasChanged("AnalI5")
                End If
            End Set
        End Property

        Public Property AnalI6() As String
            Get
                CanReadProperty("AnalI6", True)
                Return _analI6
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("AnalI6", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _analI6.Equals(Value) Then
                    _analI6 = Value
                    PropertyHasChanged("AnalI6")
                End If
            End Set
        End Property

        Public Property AnalI7() As String
            Get
                CanReadProperty("AnalI7", True)
                Return _analI7
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("AnalI7", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _analI7.Equals(Value) Then
                    _analI7 = Value
                    PropertyHasChanged("AnalI7")
                End If
            End Set
        End Property

        Public Property AnalI8() As String
            Get
                CanReadProperty("AnalI8", True)
                Return _analI8
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("AnalI8", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _analI8.Equals(Value) Then
                    _analI8 = Value
                    PropertyHasChanged("AnalI8")
                End If
            End Set
        End Property

        Public Property AnalI9() As String
            Get
                CanReadProperty("AnalI9", True)
                Return _analI9
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("AnalI9", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _analI9.Equals(Value) Then
                    _analI9 = Value
                    PropertyHasChanged("AnalI9")
                End If
            End Set
        End Property

        Public Property CommCode() As String
            Get
                CanReadProperty("CommCode", True)
                Return _commCode
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("CommCode", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _commCode.Equals(Value) Then
                    _commCode = Value
                    PropertyHasChanged("CommCode")
                End If
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Limited by a rule to a single digit or whitespace character, or to empty; "3" passes and
        ''' "10" is rejected.
        ''' </summary>
        Public Property AssemblyLevel() As String
            Get
                CanReadProperty("AssemblyLevel", True)
                Return _assemblyLevel
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("AssemblyLevel", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _assemblyLevel.Equals(Value) Then
                    _assemblyLevel = Value
                    PropertyHasChanged("AssemblyLevel")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Allowed values are exactly D, P or F, an empty string, or whitespace of any length such
        ''' as "   ".
        ''' </summary>
        Public Property ProcessComp() As String
            Get
                CanReadProperty("ProcessComp", True)
                Return _processComp
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("ProcessComp", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _processComp.Equals(Value) Then
                    _processComp = Value
                    PropertyHasChanged("ProcessComp")
                End If
            End Set
        End Property

        Public Property SopExtDesc() As String
            Get
                CanReadProperty("SopExtDesc", True)
                Return _sopExtDesc
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("SopExtDesc", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _sopExtDesc.Equals(Value) Then
                    _sopExtDesc = Value
                    PropertyHasChanged("SopExtDesc")
                End If
            End Set
        End Property

        Public Property PopExtDesc() As String
            Get
                CanReadProperty("PopExtDesc", True)
                Return _popExtDesc
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("PopExtDesc", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _popExtDesc.Equals(Value) Then
                    _popExtDesc = Value
                    PropertyHasChanged("PopExtDesc")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Validated by CAInfoList.ContainsLiveCode under the name "GliAccount1"; each of the eight
        ''' account properties has its own rule entry, so a broken rule is shown against the
        ''' property that holds the value.
        ''' </summary>
        Public Property GliAccount1() As String
            Get
                CanReadProperty("GliAccount1", True)
                Return _gliAccount1
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("GliAccount1", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _gliAccount1.Equals(Value) Then
                    _gliAccount1 = Value
                    PropertyHasChanged("GliAccount1")
                End If
            End Set
        End Property

        Public Property GliAccount2() As String
            Get
                CanReadProperty("GliAccount2", True)
                Return _gliAccount2
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("GliAccount2", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _gliAccount2.Equals(Value) Then
                    _gliAccount2 = Value
                    PropertyHasChanged("GliAccount2")
                End If
            End Set
        End Property

        Public Property GliAccount3() As String
            Get
                CanReadProperty("GliAccount3", True)
                Return _gliAccount3
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("GliAccount3", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _gliAccount3.Equals(Value) Then
                    _gliAccount3 = Value
                    PropertyHasChanged("GliAccount3")
                End If
            End Set
        End Property

        Public Property GliAccount4() As String
            Get
                CanReadProperty("GliAccount4", True)
                Return _gliAccount4
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("GliAccount4", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _gliAccount4.Equals(Value) Then
                    _gliAccount4 = Value
                    PropertyHasChanged("GliAccount4")
                End If
            End Set
        End Property

        Public Property GliAccount5() As String
            Get
                CanReadProperty("GliAccount5", True)
                Return _gliAccount5
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("GliAccount5", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _gliAccount5.Equals(Value) Then
                    _gliAccount5 = Value
                    PropertyHasChanged("GliAccount5")
                End If
            End Set
        End Property

        Public Property GliAccount6() As String
            Get
                CanReadProperty("GliAccount6", True)
                Return _gliAccount6
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("GliAccount6", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _gliAccount6.Equals(Value) Then
                    _gliAccount6 = Value
                    PropertyHasChanged("GliAccount6")
                End If
            End Set
        End Property

        Public Property GliAccount7() As String
            Get
                CanReadProperty("GliAccount7", True)
                Return _gliAccount7
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("GliAccount7", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _gliAccount7.Equals(Value) Then
                    _gliAccount7 = Value
                    PropertyHasChanged("GliAccount7")
                End If
            End Set
        End Property

        Public Property GliAccount8() As String
            Get
                CanReadProperty("GliAccount8", True)
                Return _gliAccount8
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("GliAccount8", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _gliAccount8.Equals(Value) Then
                    _gliAccount8 = Value
                    PropertyHasChanged("GliAccount8")
                End If
            End Set
        End Property

        Public Property UpdPurchPrice() As String
            Get
                CanReadProperty("UpdPurchPrice", True)
                Return _updPurchPrice
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("UpdPurchPrice", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _updPurchPrice.Equals(Value) Then
                    _updPurchPrice = Value
                    PropertyHasChanged("UpdPurchPrice")
                End If
            End Set
        End Property

        Public Property DefPurchPrice() As Decimal
            Get
                CanReadProperty("DefPurchPrice", True)
                Return _defPurchPrice
            End Get
            Set(ByVal Value As Decimal)
                CanWriteProperty("DefPurchPrice", True)
                If Not _defPurchPrice.Equals(Value) Then
                    _defPurchPrice = Value
                    PropertyHasChanged("DefPurchPrice")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same "Y"/empty flag mapping as WholeUnit, over _setPurchPrice.
        ''' </summary>
        Public Property SetPurchPrice() As Boolean
            Get
                CanReadProperty("SetPurchPrice", True)
                Return (_setPurchPrice = "Y")
            End Get
            Set(ByVal Value As Boolean)
                CanWriteProperty("SetPurchPrice", True)
                If (_setPurchPrice = "Y") <> Value Then
                    If Value Then
                        _setPurchPrice = "Y"
                    Else
                        _setPurchPrice = String.Empty
                    End If
                    PropertyHasChanged("SetPurchPrice")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Uses "1" rather than "Y" as its True marker, so a stored "Y" reads False here. False is
        ''' stored as an empty string.
        ''' </summary>
        Public Property PickByXDate() As Boolean
            Get
                CanReadProperty("PickByXDate", True)
                Return (_pickByXDate = "1")
            End Get
            Set(ByVal Value As Boolean)
                CanWriteProperty("PickByXDate", True)
                If (_pickByXDate = "1") <> Value Then
                    If Value Then
                        _pickByXDate = "1"
                    Else
                        _pickByXDate = String.Empty
                    End If
                    PropertyHasChanged("PickByXDate")
                End If
            End Set
        End Property

        Public Property ItemQuantity() As String
            Get
                CanReadProperty("ItemQuantity", True)
                Return _itemQuantity
            End Get
            Set(ByVal Value As String)
                CanWriteProperty("ItemQuantity", True)
                If Value Is Nothing Then Value = String.Empty
                If Not _itemQuantity.Equals(Value) Then
                    _itemQuantity = Value
                    PropertyHasChanged("ItemQuantity")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returns the item code, which identifies the object.
        ''' </summary>
        Protected Overrides Function GetIdValue() As Object

            ' CSLA's base class uses this value as the object's identity in its equality and hash
            ' code. Because the ItemCode setter can change _itemCode, an instance's identity
            ' changes with it.
            Return _itemCode

        End Function

#End Region

#Region "Validation Rules and Authorization Rules"

        ''' <summary>
        ''' Registers per-property rules with ValidationRules. CSLA runs a rule when its property
        ''' name is passed to PropertyHasChanged, and all rules on CheckRules. Each
        ''' regular-expression rule has an alternative that accepts an empty value, so blank fields
        ''' never break them.
        ''' </summary>
        Private Sub AddSharedCommonRules()

            ' Breaks on an empty ItemCode. Because the ItemCode setter never calls
            ' PropertyHasChanged, this rule is evaluated only through CheckRules.
            ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "ItemCode")
            ' Gives a new object a broken rule from the start, because DataPortal_Create leaves
            ' the description empty.
            ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Descriptn")
            'AllocMeth
            ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs("AllocMeth", "^[FELMBOS\s]$|^$"))

            'SalesAcc
            ValidationRules.AddRule(AddressOf CAInfoList.ContainsLiveCode, "SalesAcc")
            'PurchAcc
            ValidationRules.AddRule(AddressOf CAInfoList.ContainsLiveCode, "PurchAcc")

            'StFreq
            ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs("StFreq", "^[0-9]*$|^$"))

            'AssemblyLevel
            ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs("AssemblyLevel", "^[0-9\s]$|^$"))

            'ProcessComp
            ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs("ProcessComp", "^[DPF]$|^$|^[\s]*$"))

            'GliAccount1
            ValidationRules.AddRule(AddressOf CAInfoList.ContainsLiveCode, "GliAccount1")
            'GliAccount2
            ValidationRules.AddRule(AddressOf CAInfoList.ContainsLiveCode, "GliAccount2")
            'GliAccount3
            ValidationRules.AddRule(AddressOf CAInfoList.ContainsLiveCode, "GliAccount3")
            'GliAccount4
            ValidationRules.AddRule(AddressOf CAInfoList.ContainsLiveCode, "GliAccount4")
            'GliAccount5
            ValidationRules.AddRule(AddressOf CAInfoList.ContainsLiveCode, "GliAccount5")
            'GliAccount6
            ValidationRules.AddRule(AddressOf CAInfoList.ContainsLiveCode, "GliAccount6")
            'GliAccount7
            ValidationRules.AddRule(AddressOf CAInfoList.ContainsLiveCode, "GliAccount7")
            'GliAccount8
            ValidationRules.AddRule(AddressOf CAInfoList.ContainsLiveCode, "GliAccount8")
        End Sub


        ''' <summary>
        ''' Adds the business rules.
        ''' </summary>
        Protected Overrides Sub AddBusinessRules()
            ' The class's own rules are added before the base implementation runs.
            AddSharedCommonRules()

            MyBase.AddBusinessRules()
        End Sub
        ''' <summary>
        ''' Adds the authorization rules.
        ''' </summary>
        Protected Overrides Sub AddAuthorizationRules()
        End Sub

        ''' <summary>
        ''' The permission key is the full type name of IR with no suffix. The add, edit and delete
        ''' checks below append ".CREATE", ".AMEND" and ".DELETE" to the same name.
        ''' </summary>
        Public Shared Function CanGetObject() As Boolean

            Return velvatix.Security.Permission.isPermited(GetType(IR).ToString)

        End Function

        Public Shared Function CanAddObject() As Boolean

            ' ToUpper turns the verb into "CREATE", so the key checked is the type's full name
            ' followed by ".CREATE".
            Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(IR).ToString, "Create".ToUpper))

        End Function

        Public Shared Function CanEditObject() As Boolean

            Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(IR).ToString, "Amend".ToUpper))

        End Function

        Public Shared Function CanDeleteObject() As Boolean

            Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(IR).ToString, "Delete".ToUpper))

        End Function

#End Region

#Region " Factory Methods "
        ''' <summary>
        ''' Calls the constructor directly and bypasses the data portal. DataPortal_Create does not
        ''' run, so no key is set and no rules are checked until something calls CheckRules.
        ''' </summary>
        Public Shared Function BlankIR() As IR
            Return New IR
        End Function

        ''' <summary>
        ''' DataPortal.Create runs DataPortal_Create on the calling side (because of RunLocal) with
        ''' the given code. The result is new, dirty and already checked: NewIR("A1") comes back
        ''' invalid until Descriptn is filled.
        ''' </summary>
        Public Shared Function NewIR(ByVal itemCode As String) As IR

            Return Csla.DataPortal.Create(Of IR)(New Criteria(itemCode))

        End Function

        ''' <summary>
        ''' Same result as NewIR.
        ''' </summary>
        Public Shared Function NewBO(ByVal itemCode As String) As IR

            Return NewIR(itemCode)

        End Function

        ''' <summary>
        ''' Runs DataPortal_Fetch. When no row matches, no error is raised: the returned object has
        ''' empty fields, including ItemCode, and its StringRequired rules are broken.
        ''' </summary>
        Public Shared Function GetIR(ByVal itemCode As String) As IR

            Return Csla.DataPortal.Fetch(Of IR)(New Criteria(itemCode))

        End Function

        ''' <summary>
        ''' GetBOObject in the IGenPartObject region calls this alias.
        ''' </summary>
        Public Shared Function GetBO(ByVal itemCode As String) As IR
            Return GetIR(itemCode)

        End Function

        ''' <summary>
        ''' Deletes through DataPortal_Delete without loading the object first.
        ''' </summary>
        Public Shared Sub DeleteIR(ByVal itemCode As String)

            Csla.DataPortal.Delete(New Criteria(itemCode))

        End Sub

        ''' <summary>
        ''' A clean object throws NOTDIRTY first. Next, an object that is not savable, in practice
        ''' one with broken rules, throws INVALID formatted with the IR resource text. The base Save
        ''' returns the object produced by the data portal, so callers must continue with the
        ''' returned instance.
        ''' </summary>
        Public Overloads Overrides Function Save() As IR
            If Not Me.IsDirty Then
                Throw New Csla.Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))

            End If
            If Not IsSavable Then
                Throw New Csla.Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("IR")))
            End If
            ' Called before the base save, so it happens even if the database call then fails.
            IRInfoList.InvalidateCache()
            Return MyBase.Save()
        End Function

        ''' <summary>
        ''' Does nothing unless the description is longer than 30 characters; exactly 30 leaves it
        ''' alone. The key checked is the item code plus ":1", e.g. "AB:1" for item "AB". ID.NewID
        ''' is used when IDInfoList does not contain that key and ID.GetID when it does. The whole
        ''' _descriptn is then copied in and saved. Any exception, including a failed save, is
        ''' caught and discarded, so callers get no sign of failure.
        ''' </summary>
        Private Sub SplitAndSaveLongDescrition()
            ' handles long description of I/P
            ' as the description can be more than 30 chars long
            ' we need to split the description and save it in alternate ID
            Try
                If _descriptn.Length > 30 Then
                    Dim descr2 As ID
                    Dim idInfo As IDInfo = Nothing
                    If Not IDInfoList.ContainsID(_itemCode & ":1", idInfo) Then
                        descr2 = ID.NewID(_itemCode, "1")
                    Else
                        descr2 = ID.GetID(_itemCode, "1")
                    End If
                    descr2.Descriptn = _descriptn
                    descr2.Save()
                End If
            Catch ex As Exception
                ' nothing
            End Try

        End Sub

        ''' <summary>
        ''' Produces a copy under a different item code, ready to be inserted as a new row.
        ''' </summary>
        Public function CloneIR (ByVal itemCode As String) As IR
            Dim clone As IR
            ' The base Clone makes a deep copy, including _DTB and any broken rules, so the copy
            ' shares no field objects with the original.
            clone = MyBase.Clone()
            clone._itemCode = itemCode
            ' MarkNew also marks the copy dirty, so its Save passes the NOTDIRTY check and goes to
            ' DataPortal_Insert instead of DataPortal_Update.
            clone.MarkNew
            ' Rechecked because the key changed without PropertyHasChanged; an empty itemCode
            ' leaves the clone invalid.
            clone.ValidationRules.CheckRules
            Return clone
        End Function
#End Region

#Region " Data Access "

        ''' <summary>
        ''' RunLocal keeps creation on the calling side even when a remote data portal is
        ''' configured, since this step needs no database.
        ''' </summary>
        <Csla.RunLocal()> _
        Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)

            ' Only the key is taken from the criteria; every other field keeps its initial value,
            ' so CheckRules immediately marks Descriptn as broken.
            _itemCode = criteria.ItemCode
            ValidationRules.CheckRules()

        End Sub

        Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)

            ' The Using block closes the connection even when ExecuteFetch throws.
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ExecuteFetch(cn, criteria)

            End Using

        End Sub

        Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)

            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_IR_Select"
                ' _DTB here is the value captured when the data portal built this instance, which
                ' on a remote portal is the server-side context.
                cm.Parameters.AddWithValue("@SUN_DB", _DTB)
                cm.Parameters.AddWithValue("@ITEM_CODE", criteria.ItemCode)

                Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader)
                    ' Fields are loaded first so the rules that follow judge the stored data, not
                    ' the empty defaults. FetchChildren then receives the same reader.
                    FetchObject(dr)
                    ValidationRules.CheckRules()
                    FetchChildren(dr)
                End Using
            End Using

        End Sub

        Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)

            ' Reads at most one row; if the procedure returns none, every field keeps its default.
            ' SafeDataReader turns database nulls into empty strings and zeros, so Trim is never
            ' called on Nothing.
            If dr.Read() Then
                ' Text columns are trimmed, so a padded value like "AB   " becomes "AB" and
                ' compares correctly with values assigned later through the setters.
                _itemCode = dr.GetString("ITEM_CODE").Trim
                _lookup = dr.GetString("LOOKUP").Trim
                ' Unlike the other text columns, UPDATED is passed to SmartDate without trimming.
                _updated.Text = dr.GetString("UPDATED")
                _descriptn = dr.GetString("DESCRIPTN").Trim
                _unitStock = dr.GetString("UNIT_STOCK").Trim
                _unitSale = dr.GetString("UNIT_SALE").Trim
                _basePrice1 = dr.GetDecimal("BASE_PRICE1")
                _basePrice2 = dr.GetDecimal("BASE_PRICE2")
                _basePrice3 = dr.GetDecimal("BASE_PRICE3")
                _basePrice4 = dr.GetDecimal("BASE_PRICE4")
                ' The next prices are loaded as decimals through Float, although NextPrice2 to
                ' NextPrice4 are edited as text.
                _nextPrice1.Float = dr.GetDecimal("NEXT_PRICE1")
                _nextPrice2.Float = dr.GetDecimal("NEXT_PRICE2")
                _nextPrice3.Float = dr.GetDecimal("NEXT_PRICE3")
                _nextPrice4.Float = dr.GetDecimal("NEXT_PRICE4")
                _nextDate1.Text = dr.GetString("NEXT_DATE1").Trim
                _nextDate2.Text = dr.GetString("NEXT_DATE2").Trim
                _nextDate3.Text = dr.GetString("NEXT_DATE3").Trim
                _nextDate4.Text = dr.GetString("NEXT_DATE4").Trim
                _unitWght = dr.GetDecimal("UNIT_WGHT")
                _stdCost = dr.GetDecimal("STD_COST")
                _latCost = dr.GetDecimal("LAT_COST")
                _aveCost = dr.GetDecimal("AVE_COST")
                ' Kept as stored text, e.g. "Y" or empty; the WholeUnit property translates it to
                ' a Boolean.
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
            End If

        End Sub

        ''' <summary>
        ''' Called after CheckRules with the reader already past the main row; it reads nothing from
        ''' dr.
        ''' </summary>
        Private Sub FetchChildren(ByVal dr As Csla.Data.SafeDataReader)
            ' load child objects here

        End Sub

        ''' <summary>
        ''' Reached through Save for a new object, such as one from NewIR or CloneIR.
        ''' </summary>
        Protected Overrides Sub DataPortal_Insert()

            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ' ExecuteInsert and UpdateChildren share this one open connection.
                ExecuteInsert(cn)
                UpdateChildren(cn)

            End Using

        End Sub

        ''' <summary>
        ''' Uses the same procedure and parameter set as ExecuteUpdate, so insert and update send
        ''' identical values.
        ''' </summary>
        Private Sub ExecuteInsert(ByVal cn As SqlConnection)

            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_IR_InsertUpdate"
                AddInsertParameters(cm)
                cm.ExecuteNonQuery()
            End Using

        End Sub

        ''' <summary>
        ''' Sends every field, not only the changed ones, under parameter names that match the
        ''' columns FetchObject reads. AddWithValue infers each SQL type from the .NET value, so
        ''' decimals go as decimals and strings as strings.
        ''' </summary>
        Private Sub AddInsertParameters(ByVal cm As SqlCommand)
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            cm.Parameters.AddWithValue("@ITEM_CODE", _itemCode)
            cm.Parameters.AddWithValue("@LOOKUP", _lookup)
            ' Always today's date from the clock of the machine running the data portal, whatever
            ' _updated holds.
            cm.Parameters.AddWithValue("@UPDATED", New SmartDate(Today).DBValue)
            cm.Parameters.AddWithValue("@DESCRIPTN", _descriptn)
            cm.Parameters.AddWithValue("@UNIT_STOCK", _unitStock)
            cm.Parameters.AddWithValue("@UNIT_SALE", _unitSale)
            cm.Parameters.AddWithValue("@BASE_PRICE1", _basePrice1)
            cm.Parameters.AddWithValue("@BASE_PRICE2", _basePrice2)
            cm.Parameters.AddWithValue("@BASE_PRICE3", _basePrice3)
            cm.Parameters.AddWithValue("@BASE_PRICE4", _basePrice4)
            ' SmartFloat and SmartDate fields go out through DBValue rather than their text or
            ' numeric members.
            cm.Parameters.AddWithValue("@NEXT_PRICE1", _nextPrice1.DBValue)
            cm.Parameters.AddWithValue("@NEXT_PRICE2", _nextPrice2.DBValue)
            cm.Parameters.AddWithValue("@NEXT_PRICE3", _nextPrice3.DBValue)
            cm.Parameters.AddWithValue("@NEXT_PRICE4", _nextPrice4.DBValue)
            ' An empty SmartDate gives a database null here.
            cm.Parameters.AddWithValue("@NEXT_DATE1", _nextDate1.DBValue)
            cm.Parameters.AddWithValue("@NEXT_DATE2", _nextDate2.DBValue)
            cm.Parameters.AddWithValue("@NEXT_DATE3", _nextDate3.DBValue)
            cm.Parameters.AddWithValue("@NEXT_DATE4", _nextDate4.DBValue)
            cm.Parameters.AddWithValue("@UNIT_WGHT", _unitWght)
            cm.Parameters.AddWithValue("@STD_COST", _stdCost)
            cm.Parameters.AddWithValue("@LAT_COST", _latCost)
            cm.Parameters.AddWithValue("@AVE_COST", _aveCost)
            cm.Parameters.AddWithValue("@WHOLE_UNIT", _wholeUnit)
            cm.Parameters.AddWithValue("@WHOLE_UNIT_SALE", _wholeUnitSale)
            cm.Parameters.AddWithValue("@ALLOC_METH", _allocMeth)
            cm.Parameters.AddWithValue("@ITEM_PROC", _itemProc)
            cm.Parameters.AddWithValue("@SUPP_CNTRL", _suppCntrl)
            cm.Parameters.AddWithValue("@CUST_CNTRL", _custCntrl)
            cm.Parameters.AddWithValue("@COMMENTS", _comments)
            cm.Parameters.AddWithValue("@SALES_ACC", _salesAcc)
            cm.Parameters.AddWithValue("@PURCH_ACC", _purchAcc)
            cm.Parameters.AddWithValue("@ST_FREQ", _stFreq)
            cm.Parameters.AddWithValue("@ALT_ITEM_CODE", _altItemCode)
            cm.Parameters.AddWithValue("@ANAL_I0", _analI0)
            cm.Parameters.AddWithValue("@ANAL_I1", _analI1)
            cm.Parameters.AddWithValue("@ANAL_I2", _analI2)
            cm.Parameters.AddWithValue("@ANAL_I3", _analI3)
            cm.Parameters.AddWithValue("@ANAL_I4", _analI4)
            cm.Parameters.AddWithValue("@ANAL_I5", _analI5)
            cm.Parameters.AddWithValue("@ANAL_I6", _analI6)
            cm.Parameters.AddWithValue("@ANAL_I7", _analI7)
            cm.Parameters.AddWithValue("@ANAL_I8", _analI8)
            cm.Parameters.AddWithValue("@ANAL_I9", _analI9)
            cm.Parameters.AddWithValue("@COMM_CODE", _commCode)
            cm.Parameters.AddWithValue("@ASSEMBLY_LEVEL", _assemblyLevel)
            cm.Parameters.AddWithValue("@PROCESS_COMP", _processComp)
            cm.Parameters.AddWithValue("@SOP_EXT_DESC", _sopExtDesc)
            cm.Parameters.AddWithValue("@POP_EXT_DESC", _popExtDesc)
            cm.Parameters.AddWithValue("@GLI_ACCOUNT_1", _gliAccount1)
            cm.Parameters.AddWithValue("@GLI_ACCOUNT_2", _gliAccount2)
            cm.Parameters.AddWithValue("@GLI_ACCOUNT_3", _gliAccount3)
            cm.Parameters.AddWithValue("@GLI_ACCOUNT_4", _gliAccount4)
            cm.Parameters.AddWithValue("@GLI_ACCOUNT_5", _gliAccount5)
            cm.Parameters.AddWithValue("@GLI_ACCOUNT_6", _gliAccount6)
            cm.Parameters.AddWithValue("@GLI_ACCOUNT_7", _gliAccount7)
            cm.Parameters.AddWithValue("@GLI_ACCOUNT_8", _gliAccount8)
            cm.Parameters.AddWithValue("@UPD_PURCH_PRICE", _updPurchPrice)
            cm.Parameters.AddWithValue("@DEF_PURCH_PRICE", _defPurchPrice)
            cm.Parameters.AddWithValue("@SET_PURCH_PRICE", _setPurchPrice)
            cm.Parameters.AddWithValue("@PICK_BY_X_DATE", _pickByXDate)
            cm.Parameters.AddWithValue("@ITEM_QUANTITY", _itemQuantity)
        End Sub

        ''' <summary>
        ''' Reached through Save for an existing object.
        ''' </summary>
        Protected Overrides Sub DataPortal_Update()

            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ' A clean object skips the procedure. Save already refuses clean objects, so
                ' through Save this call always runs, and UpdateChildren is called either way.
                If MyBase.IsDirty Then ExecuteUpdate(cn)
                UpdateChildren(cn)
            End Using

        End Sub

        ''' <summary>
        ''' Identical to ExecuteInsert: the same procedure receives the same parameters whether the
        ''' object is new or existing.
        ''' </summary>
        Private Sub ExecuteUpdate(ByVal cn As SqlConnection)

            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_IR_InsertUpdate"
                AddInsertParameters(cm)
                cm.ExecuteNonQuery()
            End Using

        End Sub

        Private Sub UpdateChildren(ByVal cn As SqlConnection)
            ' update (thus delete and add) child objects here


        End Sub

        ''' <summary>
        ''' Runs when a deleted object is saved. It deletes by the current _itemCode, so after
        ''' ItemCode has been changed it targets the row with the new code, not the one originally
        ''' fetched.
        ''' </summary>
        Protected Overrides Sub DataPortal_DeleteSelf()

            DataPortal_Delete(New Criteria(_itemCode))

        End Sub

        ''' <summary>
        ''' Also the target of DeleteIR; it opens and closes its own connection.
        ''' </summary>
        Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)

            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ExecuteDelete(cn, criteria)
            End Using

        End Sub

        Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)

            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_IR_Delete"
                cm.Parameters.AddWithValue("@SUN_DB", _DTB)
                cm.Parameters.AddWithValue("@ITEM_CODE", criteria.ItemCode)
                cm.ExecuteNonQuery()
            End Using

        End Sub

#Region "Existance Test"

        ''' <summary>
        ''' Determines whether an I/P with the same Data Value exists
        ''' in the Collection. 
        ''' </summary>
        ''' <param name="itemCode">The Data Value.</param>
        Public Shared Function Exists(ByVal itemCode As String) As Boolean

            ' One-line implementation
            Return IRInfoList.ContainsCode(itemCode, Nothing)


        End Function

#End Region

#End Region

#Region "IGenObject"

        ''' <summary>
        ''' Delegates to Action.CommandOf; nothing from the instance is used.
        ''' </summary>
        Public Function CommandOf(shortcut As String) As String Implements IGenPartObject.CommandOf
            Return Action.CommandOf(shortcut)
        End Function

        ''' <summary>
        ''' Ignores this instance and loads a new IR for the given id through GetBO, returned as
        ''' Object to satisfy the interface.
        ''' </summary>
        Public Function GetBOObject(id As String) As Object Implements IGenPartObject.getBO
            Return IR.GetBO(id)
        End Function

        ''' <summary>
        ''' Returns the standard reference commands followed by "|" and "IQ".
        ''' </summary>
        Public Function myCommands() As String() Implements IGenPartObject.myCommands
            Dim stdcommands As Integer = Action.StandardReferenceCommands.Length
            ' VB array bounds are upper indexes, so this allocates stdcommands + 2 slots. With 5
            ' standard commands the indexes run from 0 to 6: 0 to 4 are copied, 5 holds "|" and 6
            ' holds "IQ".
            Dim commands(stdcommands + 1) As String
            For c As Integer = 0 To stdcommands - 1
                commands(c) = Action.StandardReferenceCommands(c)
            Next
            commands(stdcommands) = "|"
            commands(stdcommands + 1) = "IQ"
            Return commands
        End Function

        ''' <summary>
        ''' Returns the runtime type's full name; for an IR instance this is the same name the
        ''' permission checks are built from.
        ''' </summary>
        Public Function myFullName() As String Implements IGenPartObject.myFullName
            Return Me.GetType.ToString
        End Function

        ''' <summary>
        ''' Fixed short name, independent of the namespace.
        ''' </summary>
        Public Function myName() As String Implements IGenPartObject.myName
            Return "IR"
        End Function

        ''' <summary>
        ''' Returns IRInfoList.GetIRInfoList as a plain IList for callers that only know the
        ''' interface.
        ''' </summary>
        Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
            Return IRInfoList.GetIRInfoList
        End Function


#End Region

        ''' <summary>
        ''' Serializable so the data portal can pass it across a process boundary. Being nested in
        ''' IR lets the data portal take IR as the type to create for Create, Fetch and Delete calls
        ''' that receive it.
        ''' </summary>
        <Serializable()> _
        Private Class Criteria
            Public ItemCode As String

            Public Sub New(ByVal itemCode As String)
                Me.ItemCode = itemCode
            End Sub
        End Class

    End Class

End Namespace
