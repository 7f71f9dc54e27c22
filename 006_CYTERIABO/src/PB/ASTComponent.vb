' Models one component line in a parent item's parts structure: a component code, quantity,
' optional location, a ProcessComp string, and the parent string passed to the constructor. The
' name and the cost figures are not stored. Each call looks them up in PB.IRInfoList by the
' component code and multiplies the unit figure by Quantity. Child lines come from PI.ASTInfoList,
' keyed by the same code, so a caller can walk the tree one level at a time.
Imports System.Data.SqlClient

Namespace PB
<Serializable()> _
Public Class ASTComponent
    Inherits Csla.BusinessBase(Of ASTComponent)

    Private _myParent As String = String.Empty
    Private _componentIRCode As String = String.Empty
    Private _location As String = String.Empty
    Private _quantity As Decimal = 0
    Private _ProcessComp As String = String.Empty
    Friend _valueRatio As Decimal

    ''' <summary>
    ''' BOM에서 해당 부품에 조립되는 부품정보
    ''' </summary>

    Public Property ComponentIRCode() As String
        Get
            Return _componentIRCode
        End Get
        Set(ByVal Value As String)
            _componentIRCode = Value
        End Set
    End Property

    Public ReadOnly Property ComponentName() As String
        Get
            Return PB.IRInfoList.GetDescription(_componentIRCode)
        End Get
    End Property

    Public Property Location() As String
        Get
            Return _location
        End Get
        Set(ByVal Value As String)
            _location = Value
        End Set
    End Property

    Public Property Quantity() As Decimal
        Get
            Return _quantity
        End Get
        Set(ByVal Value As Decimal)
            _quantity = Value
        End Set
    End Property

    Public Property ProcessComp() As String
        Get
            Return _ProcessComp
        End Get
        Set(ByVal Value As String)
            _ProcessComp = Value
        End Set
    End Property

    Public Sub New(ByVal componentCode As String, ByVal quantity As Decimal, ByVal myParent As String, Optional ByVal location As String = "")
        _componentIRCode = componentCode
        _location = location
        _quantity = quantity
        ' The parent string is kept only in _myParent and has no property to read it back.
        _myParent = myParent
    End Sub

    ''' <summary>
    ''' True when this component's own code is listed in PI.ASTInfoList, meaning it has a structure
    ''' of its own beneath it.
    ''' </summary>
    Public Function hasChild() As Boolean
        Return PI.ASTInfoList.ContainsCode(_componentIRCode)
    End Function

    Public Function myChildrens() As List(Of ASTComponent)

        ' The result is returned by assigning to the function name. Calling myChildrens on each
        ' returned line descends one more level.
        myChildrens = PI.ASTInfoList.GetASTChildOfMasterIR(_componentIRCode)

    End Function

    Protected Overrides Function GetIdValue() As Object
        ' CSLA equality uses only the component code, so two lines with the same code but
        ' different locations compare equal.
        Return _componentIRCode

    End Function

    Public Function ComponentStdValue() As Decimal
        Dim stdvalue As Decimal
        stdvalue = PB.IRInfoList.GetIRinfo(_componentIRCode).StdCost * Quantity

        ' Falls back to BasePrice1 when the standard product is zero. For example, StdCost 0,
        ' BasePrice1 2.5 and Quantity 4 give 10. A zero Quantity also takes this branch and still
        ' returns 0.
        If stdvalue = 0 Then
            stdvalue = PB.IRInfoList.GetIRinfo(_componentIRCode).BasePrice1 * Quantity
        End If

        Return stdvalue

    End Function

    Public Function ComponentIR1Value() As Decimal
        Return PB.IRInfoList.GetIRinfo(_componentIRCode).BasePrice1 * Quantity

    End Function

    Public Function ComponentAVEValue() As Decimal
        Return PB.IRInfoList.GetIRinfo(_componentIRCode).AveCost * Quantity

    End Function

End Class
End Namespace
