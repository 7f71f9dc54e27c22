' Read-only snapshot of one cyteria_ITEM_VALUE row, built by GetITVInfo from a LINQ row or by
' EmptyITVInfo as a placeholder that carries only an id. Text columns are trimmed on load, dates
' are shown as yyyy-MM-dd, values as Decimal and the closed flag as a Boolean, while the IInfo
' members give lookups the unpadded id, the item code and the description. InvalidateCache
' forwards to ITVInfoList, so any single info object can clear the shared list.
Imports Csla
Imports System.Data.SqlClient
Imports velvatix.Helper
Namespace PB

<Serializable()> _
Partial Public Class ITVInfo
    Inherits ReadOnlyBase(Of ITVInfo)
    Implements IComparable, velvatix.Helper.IInfo

#Region " Business Methods "

    Private _valueId As Integer
    ''' <summary>
    ''' Pads to five digits, so 42 shows as 00042 while Code returns 42; ids longer than five digits
    ''' are shown in full.
    ''' </summary>
    Public ReadOnly Property ValueId() As String
        Get
            Return String.Format("{0:00000}", _valueId)
        End Get
    End Property
    Private _descriptn As String
    Public ReadOnly Property Descriptn() As String
        Get
            Return _descriptn
        End Get
    End Property

    Private _itemCode As String
    Public ReadOnly Property ItemCode() As String
        Get
            Return _itemCode
        End Get
    End Property

    ''' <summary>
    ''' Friend, so code elsewhere in the assembly can read the SmartDate directly instead of the
    ''' formatted text.
    ''' </summary>
    Friend _fromDate As SmartDate
    Public ReadOnly Property FromDate() As String
        Get
            Return _fromDate.ToString("yyyy-MM-dd")
        End Get
    End Property
    Friend _toDate As SmartDate
    Public ReadOnly Property ToDate() As String
        Get
            Return _toDate.ToString("yyyy-MM-dd")
        End Get
    End Property
    Private _value1 As SmartFloat
    Public ReadOnly Property Value1() As Decimal
        Get
            Return _value1.Float
        End Get
    End Property
    Private _value2 As SmartFloat
    Public ReadOnly Property Value2() As Decimal
        Get
            Return _value2.Float
        End Get
    End Property
    Private _value3 As SmartFloat
    Public ReadOnly Property Value3() As Decimal
        Get
            Return _value3.Float
        End Get
    End Property
    Private _value4 As SmartFloat
    Public ReadOnly Property Value4() As Decimal
        Get
            Return _value4.Float
        End Get
    End Property
    Private _value5 As SmartFloat
    Public ReadOnly Property Value5() As Decimal
        Get
            Return _value5.Float
        End Get
    End Property
    Private _closed As String
    Public ReadOnly Property IsClosed() As Boolean
        Get
            ' String.Equals accepts a Nothing flag, as in an object from EmptyITVInfo, and returns
            ' False for it.
            Return String.Equals(_closed, "Y", StringComparison.OrdinalIgnoreCase)
        End Get
    End Property

    Protected Overrides Function GetIdValue() As Object
        Return _valueId
    End Function

    ''' <summary>
    ''' Same rule as ITV.CompareTo: the argument becomes text and then an integer through ToInteger
    ''' before the ids are compared.
    ''' </summary>
    Public Function CompareTo(ByVal IDObject As Object) As Integer Implements IComparable.CompareTo
        Dim myID As String = IDObject.ToString
        Dim yourID As Integer = jalratoExtensions.ToInteger(myID)
        If _valueId < yourID Then Return -1
        If _valueId > yourID Then Return 1
        Return 0
    End Function

#End Region

#Region " IInfo Members "

    Public ReadOnly Property Code() As String Implements IInfo.Code
        Get
            Return CStr(_valueId)
        End Get
    End Property

    Public ReadOnly Property LookUp() As String Implements IInfo.LookUp
        Get
            Return _itemCode
        End Get
    End Property

    Public ReadOnly Property Description() As String Implements IInfo.Description
        Get
            Return _descriptn
        End Get
    End Property

#End Region

#Region " Factory Methods "

    Public Sub InvalidateCache() Implements IInfo.InvalidateCache
        ITVInfoList.InvalidateCache()
    End Sub
    Friend Shared Function GetITVInfo(ByVal dr As cyteria_ITEM_VALUE) As ITVInfo
        Return New ITVInfo(dr)
    End Function
   
    Private Sub New()
    End Sub

    Private Sub New(ByVal dr As cyteria_ITEM_VALUE)
        _valueId = dr.VALUE_ID
        _descriptn = dr.DESCRIPTN.Trim
        _itemCode = dr.ITEM_CODE.Trim
        _fromDate.Text = dr.FROM_DATE
        _toDate.Text = dr.TO_DATE
        _value1.Float = dr.VALUE_1
        _value2.Float = dr.VALUE_2
        _value3.Float = dr.VALUE_3
        _value4.Float = dr.VALUE_4
        _value5.Float = dr.VALUE_5
        _closed = dr.CLOSED.Trim
    End Sub

    ''' <summary>
    ''' Only the id is set; the string fields stay Nothing, so Descriptn, ItemCode, LookUp and
    ''' Description all return Nothing for such a placeholder.
    ''' </summary>
    Friend Shared Function EmptyITVInfo(Optional ByVal pValueId As Integer = -1) As ITVInfo
        Return New ITVInfo With {._valueId = pValueId}
    End Function

#End Region

End Class

End Namespace
