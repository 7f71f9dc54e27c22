' Holds one withdrawal item line: a transaction reference, item code, quantity, item group and
' related codes, all kept in plain get/set properties with no checks. Through IInfo it maps Code
' to the item code, Description to a description set from inside the assembly, and LookUp to the
' item group. A Friend list of ASTComponent children marks the item as a set, so IsSet reads True
' once that list holds any entry. InvalidateCache changes nothing here and instead resets the
' IRInfoList and ASTInfoList caches.
Imports CYTERIA.BO.PB
Imports CYTERIA.BO.PS

Namespace PI
    ''' <summary>
    ''' Withdrawal Items
    ''' </summary>
    ''' <remarks>Items as set bom sale</remarks>
    Public Class CRItem : Implements velvatix.Helper.IInfo
        Private _treference As String = String.Empty
        Private _stCode As String = String.Empty
        Private _currentClassId As String = String.Empty
        Private _itemCode As String = String.Empty
        Private _qty As Decimal
        Private _itemGroup As String = String.Empty
        Private _processComp As String = String.Empty


        Public Property Treference() As String
            Get
                Return _treference
            End Get
            Set(ByVal value As String)
                _treference = value
            End Set
        End Property
        Public Property Stcode() As String
            Get
                Return _stCode
            End Get
            Set(ByVal value As String)
                _stCode = value
            End Set
        End Property
        Public Property CurrentClassId() As String
            Get
                Return _currentClassId
            End Get
            Set(ByVal value As String)
                _currentClassId = value
            End Set
        End Property
        Public Property ItemCode() As String
            Get
                Return _itemCode
            End Get
            Set(ByVal value As String)
                _itemCode = value
            End Set
        End Property
        Public Property Qty() As Decimal
            Get
                Return _qty
            End Get
            Set(ByVal value As Decimal)
                _qty = value
            End Set
        End Property
        Public Property ItemGroup() As String
            Get
                Return _itemGroup
            End Get
            Set(ByVal value As String)
                _itemGroup = value
            End Set
        End Property
        Public Property ProcessComp() As String
            Get
                Return _processComp
            End Get
            Set(ByVal value As String)
                _processComp = value
            End Set
        End Property

        ''' <summary>
        ''' Assigned from inside the assembly; IsSet reads its Count, so it has to be assigned
        ''' before IsSet is read.
        ''' </summary>
        Friend _children As List(Of ASTComponent)

        Public ReadOnly Property IsSet() As Boolean
            Get
                Return _children.Count > 0
            End Get
        End Property

        ''' <summary>
        ''' The IInfo code is the item code, so lookups by code match ItemCode and not Treference.
        ''' </summary>
        ReadOnly Property Code() As String Implements velvatix.Helper.IInfo.Code
            Get
                Return _itemCode
            End Get
        End Property

        ''' <summary>
        ''' Friend so code in this assembly can set the text; there is no public setter, and
        ''' Description only returns it.
        ''' </summary>
        Friend _descriptn As String = String.Empty
        ReadOnly Property Description() As String Implements velvatix.Helper.IInfo.Description
            Get
                Return _descriptn
            End Get
        End Property

        ''' <summary>
        ''' Resets the shared caches of IRInfoList and ASTInfoList; no field of this item changes.
        ''' </summary>
        Public Sub InvalidateCache() Implements velvatix.Helper.IInfo.InvalidateCache
            CYTERIA.BO.PB.IRInfoList.InvalidateCache()
            ASTInfoList.InvalidateCache()
        End Sub

        ''' <summary>
        ''' LookUp returns the item group, so IInfo consumers that use the lookup value see
        ''' ItemGroup.
        ''' </summary>
        ReadOnly Property LookUp() As String Implements velvatix.Helper.IInfo.LookUp
            Get
                Return _itemGroup
            End Get
        End Property
    End Class
End Namespace
