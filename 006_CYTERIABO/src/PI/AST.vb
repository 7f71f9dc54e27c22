' Holds one page of an assembly record. The record is keyed by an item code and a page number and
' has nine numbered slots, each pairing a component item code with a location and a quantity, plus
' a subtotals text. Public factory methods go through the CSLA DataPortal to the private
' DataPortal_ methods, which call stored procedures on their own SqlConnection and pass the code
' captured in _DTB with every call. Quantities are stored as Decimal but exposed as text, with
' zero shown as empty text, and the quantity rule depends on that. Component codes are checked
' against IRInfoList so that a component can be neither the parent item nor at or below the
' parent's AssemblyLevel. Exists answers from ASTInfoList, and Save invalidates that cache before
' saving.
Imports Csla.Data
Imports System.Data.SqlClient
Imports Csla
Imports CYTERIA.BO.PB
Imports velvatix.Helper

Namespace PI
  
  ''' <summary>
  ''' CSLA editable root object whose identity is the pair ItemCode and Page. GetIdValue joins them
  ''' as text, and the ID-based factories and Exists split that text again. It implements
  ''' IGenPartObject so generic code can fetch it by ID, list it and read its commands. Serializable
  ''' is needed because the DataPortal and Clone copy the object by serialization.
  ''' </summary>
  <Serializable()> _
  Public Class AST
    Inherits BusinessBase(Of AST)
    Implements velvatix.Helper.IGenPartObject

#Region " Common data "
    Public Const RES_SchemaAST = "SCHEMAAST"
    ''' <summary>
    ''' Resource keys passed to ResStr for broken-rule descriptions. INVALIDASTLEVEL is formatted
    ''' with the offending component code, while QTYZERO and QTYREQUIRED are used as they are.
    ''' </summary>
    Private Const STR_INVALIDASTLEVEL As String = "INVALIDASTLEVEL"
    Private Const STR_QTYZERO As String = "QTYZERO"
    Private Const STR_QTYREQUIRED As String = "QTYREQUIRED"
    ''' <summary>
    ''' Returned by myName as this object's short name.
    ''' </summary>
    Private Const STR_AST As String = "AST"
    Public _DTB As String = String.Empty
#End Region

#Region " Properties "

    ' Code (primary key)
    Private _itemCode As String = String.Empty
    ''' <summary>
    ''' Marks ItemCode as part of the key for data-binding tools. It has no setter and is assigned
    ''' only in DataPortal_Create, FetchObject and CloneAST.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property ItemCode() As String
      Get
        ' With True as the second argument, CanReadProperty throws instead of returning False when
        ' reading is denied. Every property getter here follows this pattern, and every setter
        ' does the same with CanWriteProperty.
        CanReadProperty("ItemCode", True)
        Return _itemCode
      End Get
    End Property

    ''' <summary>
    ''' Second key part. Because the field is a Byte, pages run from 0 to 255. Short values from
    ''' Criteria and from the reader are narrowed into it, so a page outside that range fails with
    ''' an overflow when assigned.
    ''' </summary>
    Private _page As Byte = 0
    Public ReadOnly Property ItemCodeInfo() As IRInfo
      Get
        ' Looked up from IRInfoList on every read rather than cached. SubItemsValidator takes the
        ' parent's AssemblyLevel from this property.
        Return IRInfoList.GetIRinfo(_itemCode)
      End Get
    End Property

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Page() As Byte
      Get
        CanReadProperty("Page", True)
        Return _page
      End Get
    End Property

    ' ItemCodeL1
    Private _itemCodeL1 As String = String.Empty
    ''' <summary>
    ''' Setter pattern shared by every text slot property: Nothing is stored as empty text.
    ''' PropertyHasChanged, which marks the object dirty and reruns the property's rules, fires only
    ''' when the value really differs. Changing ItemCodeL1 also revalidates QuantityL1 through the
    ''' dependency added in AddSharedCommonRules.
    ''' </summary>
    Public Property ItemCodeL1() As String
      Get
        CanReadProperty("ItemCodeL1", True)
        Return _itemCodeL1
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("ItemCodeL1", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _itemCodeL1.Equals(Value) Then
          _itemCodeL1 = Value
          PropertyHasChanged("ItemCodeL1")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Description of the slot-1 component, looked up from IRInfoList on each read. Being derived,
    ''' it is neither stored nor saved, and it raises no change notification of its own when
    ''' ItemCodeL1 changes. Item2 to Item9 work the same way for their slots.
    ''' </summary>
    Public ReadOnly Property Item1() As String
      Get
        Return IRInfoList.GetDescriptn(_itemCodeL1)
      End Get
    End Property

    Public ReadOnly Property Item2() As String
      Get
        Return IRInfoList.GetDescriptn(_itemCodeL2)
      End Get
    End Property

    Public ReadOnly Property Item3() As String
      Get
        Return IRInfoList.GetDescriptn(_itemCodeL3)
      End Get
    End Property

    Public ReadOnly Property Item4() As String
      Get
        Return IRInfoList.GetDescriptn(_itemCodeL4)
      End Get
    End Property

    Public ReadOnly Property Item5() As String
      Get
        Return IRInfoList.GetDescriptn(_itemCodeL5)
      End Get
    End Property

    Public ReadOnly Property Item6() As String
      Get
        Return IRInfoList.GetDescriptn(_itemCodeL6)
      End Get
    End Property

    Public ReadOnly Property Item7() As String
      Get
        Return IRInfoList.GetDescriptn(_itemCodeL7)
      End Get
    End Property

    Public ReadOnly Property Item8() As String
      Get
        Return IRInfoList.GetDescriptn(_itemCodeL8)
      End Get
    End Property

    Public ReadOnly Property Item9() As String
      Get
        Return IRInfoList.GetDescriptn(_itemCodeL9)
      End Get
    End Property

    ' LocationL1
    Private _locationL1 As String = String.Empty
    ''' <summary>
    ''' Location for slot 1. It is checked only by LOInfoList.OptionalCode, and no rule ties it to
    ''' whether ItemCodeL1 is filled.
    ''' </summary>
    Public Property LocationL1() As String
      Get
        CanReadProperty("LocationL1", True)
        Return _locationL1
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("LocationL1", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _locationL1.Equals(Value) Then
          _locationL1 = Value
          PropertyHasChanged("LocationL1")
        End If
      End Set
    End Property

    ' QuantityL1
    Private _quantityL1 As Decimal = Nothing
    ''' <summary>
    ''' Exposed as text so that empty text can mean no quantity. The getter turns a stored zero into
    ''' empty text and any other value into its text; for example, 2.5 reads back as its text form.
    ''' QuantityValidator relies on this because it treats empty text as zero.
    ''' </summary>
    Public Property QuantityL1() As String
      Get
        CanReadProperty("QuantityL1", True)
        ' IIf evaluates both branches and returns Object, which is converted to String on return.
        Return IIf(_quantityL1 = 0, String.Empty, _quantityL1)
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("QuantityL1", True)
        ' Value must be numeric text, empty text or Nothing. Empty text and Nothing are stored as
        ' zero, and CDec throws on any other non-numeric text.
        If String.IsNullOrEmpty(Value) Then Value = "0"
        ' Compares by Decimal value, so writing "2.50" when 2.5 is stored counts as no change and
        ' raises no PropertyHasChanged.
        If Not _quantityL1.Equals(CDec(Value)) Then
          _quantityL1 = CDec(Value)
          PropertyHasChanged("QuantityL1")
        End If
      End Set
    End Property

    ' QuantityL2
    Private _quantityL2 As Decimal = Nothing
    ''' <summary>
    ''' Same text and zero handling as QuantityL1. For example, setting "" stores 0, and reading it
    ''' back gives empty text, which QuantityValidator reads as no quantity.
    ''' </summary>
    Public Property QuantityL2() As String
      Get
        CanReadProperty("QuantityL2", True)
        Return IIf(_quantityL2 = 0, String.Empty, _quantityL2)
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("QuantityL2", True)
        If String.IsNullOrEmpty(Value) Then Value = "0"
        If Not _quantityL2.Equals(CDec(Value)) Then
          _quantityL2 = CDec(Value)
          PropertyHasChanged("QuantityL2")
        End If
      End Set
    End Property

    ' QuantityL3
    Private _quantityL3 As Decimal = Nothing
    Public Property QuantityL3() As String
      Get
        CanReadProperty("QuantityL3", True)
        Return IIf(_quantityL3 = 0, String.Empty, _quantityL3)
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("QuantityL3", True)
        If String.IsNullOrEmpty(Value) Then Value = "0"
        If Not _quantityL3.Equals(CDec(Value)) Then
          _quantityL3 = CDec(Value)
          PropertyHasChanged("QuantityL3")
        End If
      End Set
    End Property

    ' QuantityL4
    Private _quantityL4 As Decimal = Nothing
    Public Property QuantityL4() As String
      Get
        CanReadProperty("QuantityL4", True)
        Return IIf(_quantityL4 = 0, String.Empty, _quantityL4)
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("QuantityL4", True)
        If String.IsNullOrEmpty(Value) Then Value = "0"
        If Not _quantityL4.Equals(CDec(Value)) Then
          _quantityL4 = CDec(Value)
          PropertyHasChanged("QuantityL4")
        End If
      End Set
    End Property

    ' QuantityL5
    Private _quantityL5 As Decimal = Nothing
    Public Property QuantityL5() As String
      Get
        CanReadProperty("QuantityL5", True)
        Return IIf(_quantityL5 = 0, String.Empty, _quantityL5)
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("QuantityL5", True)
        If String.IsNullOrEmpty(Value) Then Value = "0"
        If Not _quantityL5.Equals(CDec(Value)) Then
          _quantityL5 = CDec(Value)
          PropertyHasChanged("QuantityL5")
        End If
      End Set
    End Property

    ' QuantityL6
    Private _quantityL6 As Decimal = Nothing
    Public Property QuantityL6() As String
      Get
        CanReadProperty("QuantityL6", True)
        Return IIf(_quantityL6 = 0, String.Empty, _quantityL6)
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("QuantityL6", True)
        If String.IsNullOrEmpty(Value) Then Value = "0"
        If Not _quantityL6.Equals(CDec(Value)) Then
          _quantityL6 = CDec(Value)
          PropertyHasChanged("QuantityL6")
        End If
      End Set
    End Property

    ' QuantityL7
    Private _quantityL7 As Decimal = Nothing
    Public Property QuantityL7() As String
      Get
        CanReadProperty("QuantityL7", True)
        Return IIf(_quantityL7 = 0, String.Empty, _quantityL7)
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("QuantityL7", True)
        If String.IsNullOrEmpty(Value) Then Value = "0"
        If Not _quantityL7.Equals(CDec(Value)) Then
          _quantityL7 = CDec(Value)
          PropertyHasChanged("QuantityL7")
        End If
      End Set
    End Property

    ' QuantityL8
    Private _quantityL8 As Decimal = Nothing
    Public Property QuantityL8() As String
      Get
        CanReadProperty("QuantityL8", True)
        Return IIf(_quantityL8 = 0, String.Empty, _quantityL8)
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("QuantityL8", True)
        If String.IsNullOrEmpty(Value) Then Value = "0"
        If Not _quantityL8.Equals(CDec(Value)) Then
          _quantityL8 = CDec(Value)
          PropertyHasChanged("QuantityL8")
        End If
      End Set
    End Property

    ' QuantityL9
    Private _quantityL9 As Decimal = Nothing
    Public Property QuantityL9() As String
      Get
        CanReadProperty("QuantityL9", True)
        Return IIf(_quantityL9 = 0, String.Empty, _quantityL9)
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("QuantityL9", True)
        If String.IsNullOrEmpty(Value) Then Value = "0"
        If Not _quantityL9.Equals(CDec(Value)) Then
          _quantityL9 = CDec(Value)
          PropertyHasChanged("QuantityL9")
        End If
      End Set
    End Property

    ' ItemCodeL2
    Private _itemCodeL2 As String = String.Empty
    ''' <summary>
    ''' Slots 2 to 9 repeat slot 1 exactly: each has an item code, a location and a quantity, the
    ''' same rules in AddSharedCommonRules, and reader columns and parameters suffixed with the slot
    ''' number.
    ''' </summary>
    Public Property ItemCodeL2() As String
      Get
        CanReadProperty("ItemCodeL2", True)
        Return _itemCodeL2
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("ItemCodeL2", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _itemCodeL2.Equals(Value) Then
          _itemCodeL2 = Value
          PropertyHasChanged("ItemCodeL2")
        End If
      End Set
    End Property

    ' LocationL2
    Private _locationL2 As String = String.Empty
    Public Property LocationL2() As String
      Get
        CanReadProperty("LocationL2", True)
        Return _locationL2
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("LocationL2", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _locationL2.Equals(Value) Then
          _locationL2 = Value
          PropertyHasChanged("LocationL2")
        End If
      End Set
    End Property

    ' ItemCodeL3
    Private _itemCodeL3 As String = String.Empty
    Public Property ItemCodeL3() As String
      Get
        CanReadProperty("ItemCodeL3", True)
        Return _itemCodeL3
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("ItemCodeL3", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _itemCodeL3.Equals(Value) Then
          _itemCodeL3 = Value
          PropertyHasChanged("ItemCodeL3")
        End If
      End Set
    End Property

    ' LocationL3
    Private _locationL3 As String = String.Empty
    Public Property LocationL3() As String
      Get
        CanReadProperty("LocationL3", True)
        Return _locationL3
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("LocationL3", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _locationL3.Equals(Value) Then
          _locationL3 = Value
          PropertyHasChanged("LocationL3")
        End If
      End Set
    End Property

    ' ItemCodeL4
    Private _itemCodeL4 As String = String.Empty
    Public Property ItemCodeL4() As String
      Get
        CanReadProperty("ItemCodeL4", True)
        Return _itemCodeL4
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("ItemCodeL4", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _itemCodeL4.Equals(Value) Then
          _itemCodeL4 = Value
          PropertyHasChanged("ItemCodeL4")
        End If
      End Set
    End Property

    ' LocationL4
    Private _locationL4 As String = String.Empty
    Public Property LocationL4() As String
      Get
        CanReadProperty("LocationL4", True)
        Return _locationL4
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("LocationL4", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _locationL4.Equals(Value) Then
          _locationL4 = Value
          PropertyHasChanged("LocationL4")
        End If
      End Set
    End Property

    ' ItemCodeL5
    Private _itemCodeL5 As String = String.Empty
    Public Property ItemCodeL5() As String
      Get
        CanReadProperty("ItemCodeL5", True)
        Return _itemCodeL5
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("ItemCodeL5", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _itemCodeL5.Equals(Value) Then
          _itemCodeL5 = Value
          PropertyHasChanged("ItemCodeL5")
        End If
      End Set
    End Property

    ' LocationL5
    Private _locationL5 As String = String.Empty
    Public Property LocationL5() As String
      Get
        CanReadProperty("LocationL5", True)
        Return _locationL5
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("LocationL5", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _locationL5.Equals(Value) Then
          _locationL5 = Value
          PropertyHasChanged("LocationL5")
        End If
      End Set
    End Property

    ' ItemCodeL6
    Private _itemCodeL6 As String = String.Empty
    Public Property ItemCodeL6() As String
      Get
        CanReadProperty("ItemCodeL6", True)
        Return _itemCodeL6
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("ItemCodeL6", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _itemCodeL6.Equals(Value) Then
          _itemCodeL6 = Value
          PropertyHasChanged("ItemCodeL6")
        End If
      End Set
    End Property

    ' LocationL6
    Private _locationL6 As String = String.Empty
    Public Property LocationL6() As String
      Get
        CanReadProperty("LocationL6", True)
        Return _locationL6
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("LocationL6", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _locationL6.Equals(Value) Then
          _locationL6 = Value
          PropertyHasChanged("LocationL6")
        End If
      End Set
    End Property

    ' ItemCodeL7
    Private _itemCodeL7 As String = String.Empty
    Public Property ItemCodeL7() As String
      Get
        CanReadProperty("ItemCodeL7", True)
        Return _itemCodeL7
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("ItemCodeL7", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _itemCodeL7.Equals(Value) Then
          _itemCodeL7 = Value
          PropertyHasChanged("ItemCodeL7")
        End If
      End Set
    End Property

    ' LocationL7
    Private _locationL7 As String = String.Empty
    Public Property LocationL7() As String
      Get
        CanReadProperty("LocationL7", True)
        Return _locationL7
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("LocationL7", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _locationL7.Equals(Value) Then
          _locationL7 = Value
          PropertyHasChanged("LocationL7")
        End If
      End Set
    End Property

    ' ItemCodeL8
    Private _itemCodeL8 As String = String.Empty
    Public Property ItemCodeL8() As String
      Get
        CanReadProperty("ItemCodeL8", True)
        Return _itemCodeL8
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("ItemCodeL8", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _itemCodeL8.Equals(Value) Then
          _itemCodeL8 = Value
          PropertyHasChanged("ItemCodeL8")
        End If
      End Set
    End Property

    ' LocationL8
    Private _locationL8 As String = String.Empty
    Public Property LocationL8() As String
      Get
        CanReadProperty("LocationL8", True)
        Return _locationL8
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("LocationL8", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _locationL8.Equals(Value) Then
          _locationL8 = Value
          PropertyHasChanged("LocationL8")
        End If
      End Set
    End Property

    ' ItemCodeL9
    Private _itemCodeL9 As String = String.Empty
    Public Property ItemCodeL9() As String
      Get
        CanReadProperty("ItemCodeL9", True)
        Return _itemCodeL9
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("ItemCodeL9", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _itemCodeL9.Equals(Value) Then
          _itemCodeL9 = Value
          PropertyHasChanged("ItemCodeL9")
        End If
      End Set
    End Property

    ' LocationL9
    Private _locationL9 As String = String.Empty
    Public Property LocationL9() As String
      Get
        CanReadProperty("LocationL9", True)
        Return _locationL9
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("LocationL9", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _locationL9.Equals(Value) Then
          _locationL9 = Value
          PropertyHasChanged("LocationL9")
        End If
      End Set
    End Property

    ' SubTotals
    Private _subTotals As String = String.Empty
    ''' <summary>
    ''' Free text that is saved and fetched with the slots. No rule validates it, and no member here
    ''' computes it from the quantities.
    ''' </summary>
    Public Property SubTotals() As String
      Get
        CanReadProperty("SubTotals", True)
        Return _subTotals
      End Get
      Set(ByVal Value As String)
        CanWriteProperty("SubTotals", True)
        If Value Is Nothing Then Value = String.Empty
        If Not _subTotals.Equals(Value) Then
          _subTotals = Value
          PropertyHasChanged("SubTotals")
        End If
      End Set
    End Property

#End Region ' Properties

#Region " Validation Rules "

    ''' <summary>
    ''' Builds the identity used by CSLA and the ID format read by NewBO, GetBO and Exists; for
    ''' example, item code A100 on page 2 gives "A100:2". The split back only yields the same key
    ''' when the item code has no colon in it.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
      Return String.Format("{0}:{1}", _itemCode, _page)
    End Function

    ''' <summary>
    ''' Permission keys for velvatix.Security.Permission.isPermited are the full type name of AST
    ''' for reading, and that name followed by .CREATE, .AMEND or .DELETE for the other actions. The
    ''' factories and Save here do not call these checks themselves.
    ''' </summary>
    Public Shared Function CanGetObject() As Boolean
      Return velvatix.Security.Permission.isPermited(GetType(AST).ToString())
    End Function

    Public Shared Function CanAddObject() As Boolean
      Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(AST).ToString(), "Create".ToUpper))
    End Function

    Public Shared Function CanEditObject() As Boolean
      Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(AST).ToString(), "Amend".ToUpper))
    End Function

    Public Shared Function CanDeleteObject() As Boolean
      Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(AST).ToString(), "Delete".ToUpper))
    End Function

    ''' <summary>
    ''' Rule for ItemCodeL1 to ItemCodeL9, reading the rule's property by name through late binding.
    ''' Empty text passes. A code found in IRInfoList fails when it is the parent's own code, or
    ''' when its AssemblyLevel is not greater than the parent's; for example, parent level 2 with
    ''' component level 2 fails, and component level 3 passes. A code not found is handed to the
    ''' IRInfoList.ContainsCode rule, and that result is returned as it is.
    ''' </summary>
    Friend Shared Function SubItemsValidator(ByVal Target As Object, ByVal e As Validation.RuleArgs) As Boolean
      Dim validSubItem As String = CallByName(Target, e.PropertyName, CallType.Get)
      Dim subItem As IRInfo
      If String.IsNullOrEmpty(validSubItem) Then
        Return True
      Else
        ' Starting value only. The checks below read subItem after ContainsCode returns True, so
        ' they depend on ContainsCode filling it with the matching entry.
        subItem = IRInfo.EmptyIRInfo("")
        If IRInfoList.ContainsCode(validSubItem, subItem) Then
          ' Target is typed Object, so ItemCode is read here through late binding. A component
          ' equal to the parent item is rejected before the level test is reached.
          If subItem.ItemCode = Target.ItemCode Then
            e.Description = String.Format(ResStr(STR_INVALIDASTLEVEL), validSubItem)
            Return False
          ElseIf subItem.AssemblyLevel <= CType(Target, AST).ItemCodeInfo.AssemblyLevel Then
            'Prevents circular assemblies
            e.Description = String.Format(ResStr(STR_INVALIDASTLEVEL), validSubItem)
            Return False
          End If
        Else
          ' The not-found case takes its outcome entirely from the IRInfoList.ContainsCode rule
          ' with the same Target and RuleArgs, not from the level checks above.
          Return IRInfoList.ContainsCode(Target, e)
        End If
        ' Reached only when the code was found and passed both checks.
        Return True
      End If
    End Function

    ''' <summary>
    ''' Rule for QuantityL1 to QuantityL9, with the slot chosen by e.PropertyName. A slot with no
    ''' item code needs empty quantity text, which only a stored zero gives, else it fails with
    ''' QTYZERO. A slot with an item code needs non-empty text, else it fails with QTYREQUIRED. For
    ''' example, ItemCodeL3 set with QuantityL3 at 0 fails, while a negative quantity is non-empty
    ''' and passes.
    ''' </summary>
    Friend Shared Function QuantityValidator(ByVal Target As Object, ByVal e As Validation.RuleArgs) As Boolean
      ' Read through the property getter, so a stored zero arrives here as empty text.
      Dim validQuantity As String = CallByName(Target, e.PropertyName, CallType.Get)
      ' A direct cast, so this rule throws if it is attached to an object that is not an AST.
      Dim astBO = CType(Target, AST)
      Select Case e.PropertyName
        Case "QuantityL1"
            If String.IsNullOrEmpty(astBO.ItemCodeL1) Then
                If String.IsNullOrEmpty(validQuantity) Then
                    Return True
                Else
                    e.Description = ResStr(STR_QTYZERO)
                    Return False
                End If
            Else
                If Not String.IsNullOrEmpty(validQuantity) Then
                    Return True
                Else
                    e.Description = ResStr(STR_QTYREQUIRED)
                    Return False
                End If
            End If
        Case "QuantityL2"
            If String.IsNullOrEmpty(astBO.ItemCodeL2) Then
                If String.IsNullOrEmpty(validQuantity) Then
                    Return True
                Else
                    e.Description = ResStr(STR_QTYZERO)
                    Return False
                End If
            Else
                If Not String.IsNullOrEmpty(validQuantity) Then
                    Return True
                Else
                    e.Description = ResStr(STR_QTYREQUIRED)
                    Return False
                End If
            End If
        Case "QuantityL3"
            If String.IsNullOrEmpty(astBO.ItemCodeL3) Then
                If String.IsNullOrEmpty(validQuantity) Then
                    Return True
                Else
                    e.Description = ResStr(STR_QTYZERO)
                    Return False
                End If
            Else
                If Not String.IsNullOrEmpty(validQuantity) Then
                    Return True
                Else
                    e.Description = ResStr(STR_QTYREQUIRED)
                    Return False
                End If
            End If
        Case "QuantityL4"
            If String.IsNullOrEmpty(astBO.ItemCodeL4) Then
                If String.IsNullOrEmpty(validQuantity) Then
                    Return True
                Else
                    e.Description = ResStr(STR_QTYZERO)
                    Return False
                End If
            Else
                If Not String.IsNullOrEmpty(validQuantity) Then
                    Return True
                Else
                    e.Description = ResStr(STR_QTYREQUIRED)
                    Return False
                End If
            End If
        Case "QuantityL5"
            If String.IsNullOrEmpty(astBO.ItemCodeL5) Then
                If String.IsNullOrEmpty(validQuantity) Then
                    Return True
                Else
                    e.Description = ResStr(STR_QTYZERO)
                    Return False
                End If
            Else
                If Not String.IsNullOrEmpty(validQuantity) Then
                    Return True
                Else
                    e.Description = ResStr(STR_QTYREQUIRED)
                    Return False
                End If
            End If
        Case "QuantityL6"
            If String.IsNullOrEmpty(astBO.ItemCodeL6) Then
                If String.IsNullOrEmpty(validQuantity) Then
                    Return True
                Else
                    e.Description = ResStr(STR_QTYZERO)
                    Return False
                End If
            Else
                If Not String.IsNullOrEmpty(validQuantity) Then
                    Return True
                Else
                    e.Description = ResStr(STR_QTYREQUIRED)
                    Return False
                End If
            End If
        Case "QuantityL7"
            If String.IsNullOrEmpty(astBO.ItemCodeL7) Then
                If String.IsNullOrEmpty(validQuantity) Then
                    Return True
                Else
                    e.Description = ResStr(STR_QTYZERO)
                    Return False
                End If
            Else
                If Not String.IsNullOrEmpty(validQuantity) Then
                    Return True
                Else
                    e.Description = ResStr(STR_QTYREQUIRED)
                    Return False
                End If
            End If
        Case "QuantityL8"
            If String.IsNullOrEmpty(astBO.ItemCodeL8) Then
                If String.IsNullOrEmpty(validQuantity) Then
                    Return True
                Else
                    e.Description = ResStr(STR_QTYZERO)
                    Return False
                End If
            Else
                If Not String.IsNullOrEmpty(validQuantity) Then
                    Return True
                Else
                    e.Description = ResStr(STR_QTYREQUIRED)
                    Return False
                End If
            End If
        Case "QuantityL9"
            If String.IsNullOrEmpty(astBO.ItemCodeL9) Then
                If String.IsNullOrEmpty(validQuantity) Then
                    Return True
                Else
                    e.Description = ResStr(STR_QTYZERO)
                    Return False
                End If
            Else
                If Not String.IsNullOrEmpty(validQuantity) Then
                    Return True
                Else
                    e.Description = ResStr(STR_QTYREQUIRED)
                    Return False
                End If
            End If
        ' Any other property name is accepted, so attaching this rule elsewhere never breaks
        ' anything.
        Case Else
            Return True
    End Select
    End Function

    ''' <summary>
    ''' Wires the rules for the key, the nine slots and the quantities. The third AddRule argument
    ''' is the rule priority: OptionalCode is registered at 0 and SubItemsValidator at 1 to 9, so
    ''' CSLA runs the list lookup for each component code before the level checks.
    ''' </summary>
    Private Sub AddSharedCommonRules()
      ' Add validation rules for properties
      ValidationRules.AddRule(AddressOf Validation.CommonRules.StringRequired, "ItemCode")
      ' Together with StringRequired, this requires ItemCode to be non-empty and accepted by
      ' IRInfoList.ContainsCode.
      ValidationRules.AddRule(AddressOf IRInfoList.ContainsCode, "ItemCode")
      'Validations for Items (ItemCodeLs)
      ValidationRules.AddRule(AddressOf IRInfoList.OptionalCode, "ItemCodeL1", 0)
      ' The values 1 to 9 only need to be above 0, because each property's rules are ranked within
      ' that property alone.
      ValidationRules.AddRule(AddressOf SubItemsValidator, "ItemCodeL1", 1)
      'Validates Locations (LocationLs)
      ValidationRules.AddRule(AddressOf LOInfoList.OptionalCode, "LocationL1")

      ValidationRules.AddRule(AddressOf IRInfoList.OptionalCode, "ItemCodeL2", 0)
      ValidationRules.AddRule(AddressOf SubItemsValidator, "ItemCodeL2", 2)
      ValidationRules.AddRule(AddressOf LOInfoList.OptionalCode, "LocationL2")

      ValidationRules.AddRule(AddressOf IRInfoList.OptionalCode, "ItemCodeL3", 0)
      ValidationRules.AddRule(AddressOf SubItemsValidator, "ItemCodeL3", 3)
      ValidationRules.AddRule(AddressOf LOInfoList.OptionalCode, "LocationL3")

      ValidationRules.AddRule(AddressOf IRInfoList.OptionalCode, "ItemCodeL4", 0)
      ValidationRules.AddRule(AddressOf SubItemsValidator, "ItemCodeL4", 4)
      ValidationRules.AddRule(AddressOf LOInfoList.OptionalCode, "LocationL4")

      ValidationRules.AddRule(AddressOf IRInfoList.OptionalCode, "ItemCodeL5", 0)
      ValidationRules.AddRule(AddressOf SubItemsValidator, "ItemCodeL5", 5)
      ValidationRules.AddRule(AddressOf LOInfoList.OptionalCode, "LocationL5")

      ValidationRules.AddRule(AddressOf IRInfoList.OptionalCode, "ItemCodeL6", 0)
      ValidationRules.AddRule(AddressOf SubItemsValidator, "ItemCodeL6", 6)
      ValidationRules.AddRule(AddressOf LOInfoList.OptionalCode, "LocationL6")

      ValidationRules.AddRule(AddressOf IRInfoList.OptionalCode, "ItemCodeL7", 0)
      ValidationRules.AddRule(AddressOf SubItemsValidator, "ItemCodeL7", 7)
      ValidationRules.AddRule(AddressOf LOInfoList.OptionalCode, "LocationL7")

      ValidationRules.AddRule(AddressOf IRInfoList.OptionalCode, "ItemCodeL8", 0)
      ValidationRules.AddRule(AddressOf SubItemsValidator, "ItemCodeL8", 8)
      ValidationRules.AddRule(AddressOf LOInfoList.OptionalCode, "LocationL8")

      ValidationRules.AddRule(AddressOf IRInfoList.OptionalCode, "ItemCodeL9", 0)
      ValidationRules.AddRule(AddressOf SubItemsValidator, "ItemCodeL9", 9)
      ValidationRules.AddRule(AddressOf LOInfoList.OptionalCode, "LocationL9")

      'Validates Item Quantities depending their Items
      ValidationRules.AddRule(AddressOf QuantityValidator, "QuantityL1")
      ' Every quantity uses the same rule, which finds its slot from the property name it is
      ' called for.
      ValidationRules.AddRule(AddressOf QuantityValidator, "QuantityL2")
      ValidationRules.AddRule(AddressOf QuantityValidator, "QuantityL3")
      ValidationRules.AddRule(AddressOf QuantityValidator, "QuantityL4")
      ValidationRules.AddRule(AddressOf QuantityValidator, "QuantityL5")
      ValidationRules.AddRule(AddressOf QuantityValidator, "QuantityL6")
      ValidationRules.AddRule(AddressOf QuantityValidator, "QuantityL7")
      ValidationRules.AddRule(AddressOf QuantityValidator, "QuantityL8")
      ValidationRules.AddRule(AddressOf QuantityValidator, "QuantityL9")

      'When ItemCode changes, automatically validates QuantityLs
      ValidationRules.AddDependantProperty("ItemCodeL1", "QuantityL1")
      ' The dependency runs one way only: changing an item code rechecks its quantity, but
      ' changing a quantity does not recheck its item code.
      ValidationRules.AddDependantProperty("ItemCodeL2", "QuantityL2")
      ValidationRules.AddDependantProperty("ItemCodeL3", "QuantityL3")
      ValidationRules.AddDependantProperty("ItemCodeL4", "QuantityL4")
      ValidationRules.AddDependantProperty("ItemCodeL5", "QuantityL5")
      ValidationRules.AddDependantProperty("ItemCodeL6", "QuantityL6")
      ValidationRules.AddDependantProperty("ItemCodeL7", "QuantityL7")
      ValidationRules.AddDependantProperty("ItemCodeL8", "QuantityL8")
      ValidationRules.AddDependantProperty("ItemCodeL9", "QuantityL9")
    End Sub

    Protected Overrides Sub AddBusinessRules()
      ' Add validation rules for properties
      AddSharedCommonRules()
      ' Base class rules are added after this class's own rules.
      MyBase.AddBusinessRules()
    End Sub

    ''' <summary>
    ''' Private, so code outside the class gets instances only through the factory methods. The
    ''' DataPortal also constructs through here, which is where _DTB is set. Clone copies the field
    ''' by serialization without running this constructor.
    ''' </summary>
    Private Sub New()
      _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode()
    End Sub

#End Region ' Validation Rules

#Region " Factory Methods "

    ''' <summary>
    ''' Returns an unsaved instance without going through the DataPortal. Its key is empty, no rules
    ''' have been checked, and it is typed as Object for generic callers.
    ''' </summary>
    Public Shared Function BlankAST() As Object
      Return New AST()
    End Function

    ''' <summary>
    ''' The page is taken as Short but stored as Byte in DataPortal_Create, so it must be between 0
    ''' and 255.
    ''' </summary>
    Public Shared Function NewAST(ByVal itemCode As String, ByVal page As Short) As AST
      Return DataPortal.Create(Of AST)(New Criteria(itemCode, page))
    End Function

    ''' <summary>
    ''' Splits an ID in the GetIdValue format. The pattern's second alternative matches the text
    ''' before the first colon, and the next match is the text after that colon up to the next one;
    ''' for example, "A100:2" gives "A100" and "2". The page text is converted implicitly to Short,
    ''' so it must be present and numeric.
    ''' </summary>
    Public Shared Function NewBO(ByVal ID As String) As AST
      Dim itemCode As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString()
      Dim page As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch().ToString()
      Return NewAST(itemCode, page)
    End Function

    ''' <summary>
    ''' Fetch runs DataPortal_Fetch, which expects the stored procedure to return a row for this
    ''' key.
    ''' </summary>
    Public Shared Function GetAST(ByVal itemCode As String, ByVal page As Short) As AST
      Return DataPortal.Fetch(Of AST)(New Criteria(itemCode, page))
    End Function

    ''' <summary>
    ''' Uses the same ID parsing as NewBO. IGenPartObject.getBO reaches the object through here.
    ''' </summary>
    Public Shared Function GetBO(ByVal ID As String) As AST
      Dim itemCode As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString()
      Dim page As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch().ToString()
      Return GetAST(itemCode, page)
    End Function
    ''' <summary>
    ''' Deletes by key without loading the object first, through DataPortal_Delete.
    ''' </summary>
    Public Shared Sub DeleteAST(ByVal itemCode As String, ByVal page As Short)
      DataPortal.Delete(New Criteria(itemCode, page))
    End Sub

    ''' <summary>
    ''' Copies this object, including all slots, SubTotals and _DTB, under a new key. MarkNew makes
    ''' the next Save insert the copy. Rules are rechecked because SubItemsValidator compares
    ''' components with the new ItemCode and its AssemblyLevel.
    ''' </summary>
    Public Function CloneAST(ByVal itemCode As String, ByVal page As Short) As AST
      Dim newObj As AST = Clone()
      newObj._itemCode = itemCode
      newObj._page = page
      newObj.MarkNew()
      newObj.ValidationRules.CheckRules()
      Return newObj
    End Function
    ''' <summary>
    ''' Commits any open edit level and invalidates the ASTInfoList cache. Only then does the base
    ''' Save run insert, update or delete through the DataPortal; callers must use the object it
    ''' returns in place of this one.
    ''' </summary>
    Public Overrides Function Save() As AST
      ApplyEdit()
      ASTInfoList.InvalidateCache()
      Return MyBase.Save
    End Function

#End Region ' Factory Methods

#Region " Data Access "

    ''' <summary>
    ''' RunLocal keeps creation on the calling side. Creation only sets the key and checks rules,
    ''' with no database access.
    ''' </summary>
    <RunLocal()> _
    Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
      _itemCode = criteria.ItemCode
      _page = criteria.Page

      ' Checks every rule at once so that a new object starts with its broken rules known. For
      ' example, an empty slot with zero quantity is valid, but an unknown ItemCode is not.
      ValidationRules.CheckRules()
    End Sub

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
      ' Each fetch opens its own connection, and Using closes it on exit, including when reading
      ' fails.
      Using cn As SqlConnection = New SqlConnection(velvatix.Helper.Database.LanletecConnection)
        cn.Open()
        ExecuteFetch(cn, criteria)
      End Using
    End Sub

    Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)
      Using cm As SqlCommand = cn.CreateCommand
        cm.CommandType = CommandType.StoredProcedure
        cm.CommandText = "velvatix_AS_Select"
        ' The record is selected by _DTB and the key from the criteria.
        cm.Parameters.AddWithValue("@SUN_DB", _DTB)
        cm.Parameters.AddWithValue("@ITEM_CODE", criteria.ItemCode)
        cm.Parameters.AddWithValue("@PAGE", criteria.Page)

        ' SafeDataReader returns empty text or zero instead of DBNull for database nulls.
        Using dr As SafeDataReader = New SafeDataReader(cm.ExecuteReader)
          FetchObject(dr)
          ' Rules run after loading because FetchObject writes the fields directly, bypassing the
          ' setters and PropertyHasChanged.
          ValidationRules.CheckRules()
        End Using
      End Using
    End Sub

    ''' <summary>
    ''' Reads only the first row. The result of Read is not checked, so the procedure must return at
    ''' least one row for the GetString calls to work.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As SafeDataReader)
      ' Trimmed all fetched strings
      dr.Read()
      ' Trimming means the setters' comparisons and the IRInfoList lookups see the codes without
      ' surrounding spaces.
      _itemCode = dr.GetString("ITEM_CODE").Trim()
      ' GetInt16 gives a Short that is narrowed into the Byte field, so a stored page above 255
      ' would overflow here.
      _page = dr.GetInt16("PAGE")
      _itemCodeL1 = dr.GetString("ITEM_CODE_L1").Trim()
      _locationL1 = dr.GetString("LOCATION_L1").Trim()
      ' Quantities load as Decimal, and a stored zero reads back through its property as empty
      ' text.
      _quantityL1 = dr.GetDecimal("QUANTITY_L1")
      _itemCodeL2 = dr.GetString("ITEM_CODE_L2").Trim()
      _locationL2 = dr.GetString("LOCATION_L2").Trim()
      _quantityL2 = dr.GetDecimal("QUANTITY_L2")
      _itemCodeL3 = dr.GetString("ITEM_CODE_L3").Trim()
      _locationL3 = dr.GetString("LOCATION_L3").Trim()
      _quantityL3 = dr.GetDecimal("QUANTITY_L3")
      _itemCodeL4 = dr.GetString("ITEM_CODE_L4").Trim()
      _locationL4 = dr.GetString("LOCATION_L4").Trim()
      _quantityL4 = dr.GetDecimal("QUANTITY_L4")
      _itemCodeL5 = dr.GetString("ITEM_CODE_L5").Trim()
      _locationL5 = dr.GetString("LOCATION_L5").Trim()
      _quantityL5 = dr.GetDecimal("QUANTITY_L5")
      _itemCodeL6 = dr.GetString("ITEM_CODE_L6").Trim()
      _locationL6 = dr.GetString("LOCATION_L6").Trim()
      _quantityL6 = dr.GetDecimal("QUANTITY_L6")
      _itemCodeL7 = dr.GetString("ITEM_CODE_L7").Trim()
      _locationL7 = dr.GetString("LOCATION_L7").Trim()
      _quantityL7 = dr.GetDecimal("QUANTITY_L7")
      _itemCodeL8 = dr.GetString("ITEM_CODE_L8").Trim()
      _locationL8 = dr.GetString("LOCATION_L8").Trim()
      _quantityL8 = dr.GetDecimal("QUANTITY_L8")
      _itemCodeL9 = dr.GetString("ITEM_CODE_L9").Trim()
      _locationL9 = dr.GetString("LOCATION_L9").Trim()
      _quantityL9 = dr.GetDecimal("QUANTITY_L9")
      _subTotals = dr.GetString("SUB_TOTALS").Trim()

    End Sub

    ''' <summary>
    ''' Insert and update call the same stored procedure with the same parameters, so the procedure
    ''' itself decides whether to add or change the row.
    ''' </summary>
    Protected Overrides Sub DataPortal_Insert()
      Using cn As SqlConnection = New SqlConnection(velvatix.Helper.Database.LanletecConnection)
        cn.Open()
        ExecuteInsert(cn)
      End Using
    End Sub

    ''' <summary>
    ''' Runs on the connection opened by DataPortal_Insert, which its Using block closes.
    ''' </summary>
    Private Sub ExecuteInsert(ByVal cn As SqlConnection)
      Using cm As SqlCommand = cn.CreateCommand
        cm.CommandType = CommandType.StoredProcedure
        cm.CommandText = "velvatix_AS_InsertUpdate"

        AddInsertParameters(cm)

        cm.ExecuteNonQuery()
      End Using
    End Sub

    ''' <summary>
    ''' Shared by ExecuteInsert and ExecuteUpdate: it sends the key, all nine slots in order,
    ''' SubTotals and _DTB. AddWithValue infers SQL types from the field types, so quantities go as
    ''' decimal and the Byte page as tinyint.
    ''' </summary>
    Private Sub AddInsertParameters(ByVal cm As SqlCommand)
      cm.Parameters.AddWithValue("@ITEM_CODE", _itemCode)
      cm.Parameters.AddWithValue("@PAGE", _page)
      cm.Parameters.AddWithValue("@ITEM_CODE_L1", _itemCodeL1)
      cm.Parameters.AddWithValue("@LOCATION_L1", _locationL1)
      ' Empty quantity text is held as zero, so zero is what is sent for slots without a quantity.
      cm.Parameters.AddWithValue("@QUANTITY_L1", _quantityL1)
      cm.Parameters.AddWithValue("@ITEM_CODE_L2", _itemCodeL2)
      cm.Parameters.AddWithValue("@LOCATION_L2", _locationL2)
      cm.Parameters.AddWithValue("@QUANTITY_L2", _quantityL2)
      cm.Parameters.AddWithValue("@ITEM_CODE_L3", _itemCodeL3)
      cm.Parameters.AddWithValue("@LOCATION_L3", _locationL3)
      cm.Parameters.AddWithValue("@QUANTITY_L3", _quantityL3)
      cm.Parameters.AddWithValue("@ITEM_CODE_L4", _itemCodeL4)
      cm.Parameters.AddWithValue("@LOCATION_L4", _locationL4)
      cm.Parameters.AddWithValue("@QUANTITY_L4", _quantityL4)
      cm.Parameters.AddWithValue("@ITEM_CODE_L5", _itemCodeL5)
      cm.Parameters.AddWithValue("@LOCATION_L5", _locationL5)
      cm.Parameters.AddWithValue("@QUANTITY_L5", _quantityL5)
      cm.Parameters.AddWithValue("@ITEM_CODE_L6", _itemCodeL6)
      cm.Parameters.AddWithValue("@LOCATION_L6", _locationL6)
      cm.Parameters.AddWithValue("@QUANTITY_L6", _quantityL6)
      cm.Parameters.AddWithValue("@ITEM_CODE_L7", _itemCodeL7)
      cm.Parameters.AddWithValue("@LOCATION_L7", _locationL7)
      cm.Parameters.AddWithValue("@QUANTITY_L7", _quantityL7)
      cm.Parameters.AddWithValue("@ITEM_CODE_L8", _itemCodeL8)
      cm.Parameters.AddWithValue("@LOCATION_L8", _locationL8)
      cm.Parameters.AddWithValue("@QUANTITY_L8", _quantityL8)
      cm.Parameters.AddWithValue("@ITEM_CODE_L9", _itemCodeL9)
      cm.Parameters.AddWithValue("@LOCATION_L9", _locationL9)
      cm.Parameters.AddWithValue("@QUANTITY_L9", _quantityL9)
      cm.Parameters.AddWithValue("@SUB_TOTALS", _subTotals)
      cm.Parameters.AddWithValue("@SUN_DB", _DTB)
    End Sub

    ''' <summary>
    ''' Skips the write when nothing changed, but still calls UpdateChildren on the open connection.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()
      Using cn As SqlConnection = New SqlConnection(velvatix.Helper.Database.LanletecConnection)
        cn.Open()
        ' IsDirty is True after any PropertyHasChanged and after CloneAST's MarkNew; an unedited
        ' fetched object writes nothing.
        If IsDirty Then ExecuteUpdate(cn)
        UpdateChildren(cn)
      End Using
    End Sub

    Private Sub ExecuteUpdate(ByVal cn As SqlConnection)
      Using cm As SqlCommand = cn.CreateCommand
        cm.CommandType = CommandType.StoredProcedure
        cm.CommandText = "velvatix_AS_InsertUpdate"

        AddInsertParameters(cm)

        cm.ExecuteNonQuery()
      End Using
    End Sub

    ''' <summary>
    ''' Has no body, so saving never writes any child objects.
    ''' </summary>
    Private Sub UpdateChildren(ByVal cn As SqlConnection)
      ' Update child objects
    End Sub

    ''' <summary>
    ''' Used when a fetched object is marked for deletion and saved. It rebuilds the criteria from
    ''' the current key and reuses the same delete path as DeleteAST.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()
      DataPortal_Delete(New Criteria(_itemCode, _page))
    End Sub

    ''' <summary>
    ''' Also reached from DeleteAST through DataPortal.Delete.
    ''' </summary>
    Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)
      Using cn As SqlConnection = New SqlConnection(velvatix.Helper.Database.LanletecConnection)
        cn.Open()
        ExecuteDelete(cn, criteria)
      End Using
    End Sub

    Private Overloads Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)
      Using cm As SqlCommand = cn.CreateCommand()
        cm.CommandType = CommandType.StoredProcedure
        cm.CommandText = "velvatix_AS_Delete"
        ' The delete is scoped by _DTB as well as by the key, so it only removes the record under
        ' this instance's code.
        cm.Parameters.AddWithValue("@SUN_DB", _DTB)
        cm.Parameters.AddWithValue("@ITEM_CODE", criteria.ItemCode)
        cm.Parameters.AddWithValue("@PAGE", criteria.Page)
        cm.ExecuteNonQuery()
      End Using
    End Sub

#End Region ' Data Access

#Region " EXISTS "

    ''' <summary>
    ''' Checks an ID in the GetIdValue format against ASTInfoList without fetching the object. The
    ''' page part goes through Nz with "0" as the fallback before conversion.
    ''' </summary>
    Public Shared Function Exists(ByVal ID As String) As Boolean
      Dim itemCode As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString()
      Dim page As String = Nz(System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch().ToString(), "0")
      Return Exists(itemCode, page)
    End Function

    ''' <summary>
    ''' The page arrives as text. Any text that CByte cannot turn into a value from 0 to 255, such
    ''' as "abc" or "300", gives False instead of an exception.
    ''' </summary>
    Public Shared Function Exists(ByVal itemCode As String, ByVal page As String) As Boolean
      Dim existsResult As Boolean

      Dim aPage As Byte = 0
      Try
        aPage = CByte(page)
      Catch ex As Exception
        ' if page cannot be converted to byte
        ' then the provided ID does not exist for sure
        existsResult = False
        Return existsResult
      End Try

      Dim obj As ASTInfo = Nothing
      ' ContainsCode also receives obj, but only its Boolean result is used here.
      existsResult = ASTInfoList.ContainsCode(itemCode, aPage, obj)
      Return existsResult

    End Function

    ''' <summary>
    ''' Unlike the text overload, CByte here is outside any Try, so a page below 0 or above 255
    ''' throws an overflow instead of returning False.
    ''' </summary>
    Public Shared Function Exists(ByVal itemCode As String, ByVal page As Short) As Boolean
      Dim obj As ASTInfo = Nothing
      Return ASTInfoList.ContainsCode(itemCode, CByte(page), obj)
    End Function

#End Region

#Region " IGeneralObject "

    ''' <summary>
    ''' The interface members delegate to velvatix.Helper.Action or to ASTInfoList and hold no state
    ''' of their own.
    ''' </summary>
    Public Function CommandOf(ByVal shortcut As String) As String Implements velvatix.Helper.IGenPartObject.CommandOf
      Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    ''' <summary>
    ''' A private implementation, so getBO is reached only through the interface. It expects an ID
    ''' in the GetIdValue format.
    ''' </summary>
    Private Function IGenPartObject_getBO(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO
      Return GetBO(id)
    End Function

    Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands
      Return velvatix.Helper.Action.StandardReferenceCommands
    End Function

    ''' <summary>
    ''' Fixed text, not derived from GetType, so moving or renaming the class does not change what
    ''' the interface reports.
    ''' </summary>
    Public Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName
      Return "velvatix.BO.PI.AST"
    End Function

    Public Function myName() As String Implements velvatix.Helper.IGenPartObject.myName
      Return STR_AST
    End Function

    ''' <summary>
    ''' Returns the list from ASTInfoList, the same source that Exists checks against.
    ''' </summary>
    Public Function myQueryList() As System.Collections.IList Implements velvatix.Helper.IGenPartObject.myQueryList
      Return ASTInfoList.GetASTInfoList()
    End Function

#End Region

    ''' <summary>
    ''' Carries the key through the DataPortal, and is Serializable so it can travel to a remote
    ''' portal.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria
      Public ItemCode As String
      ''' <summary>
      ''' Short here while the object holds a Byte, so the narrowing happens where criteria values
      ''' are assigned to _page.
      ''' </summary>
      Public Page As Short

      Public Sub New(ByVal itemCode As String, ByVal page As Short)
        Me.ItemCode = itemCode
        Me.Page = page
      End Sub
    End Class

  End Class
End Namespace
