' Holds one read-only subscription row that links a student code to an item code, with its
' subscription, entry and effective dates and a live flag. SSInfoList builds each instance through
' GetSSInfo. GetSSInfo runs the private constructor and FetchObject against a reader already
' positioned on a row. The identity is the text "stcode:itemCode". CompareTo splits an ID of that
' same shape to order items by student code and then by item code.
Imports velvatix
Imports velvatix.Helper

<Serializable()> _
Public Class SSInfo
    Inherits Csla.ReadOnlyBase(Of SSInfo)
    Private _stcode As String = String.Empty
    Private _itemCode As String = String.Empty
    ''' <summary>
    ''' Dates and periods are kept in smart types and exposed only through their Text, so the
    ''' properties hand callers strings.
    ''' </summary>
    Private _subscriptionDate As New SmartDate
    Private _enterBy As String = String.Empty
    Private _enterDate As New SmartDate
    Private _effectiveFrom As New SmartPeriod
    Private _effectiveTo As New SmartPeriod
    Private _live As Boolean = False

#Region "Properties"
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Stcode() As String
        Get
            Return _stcode
        End Get
    End Property

    Public ReadOnly Property Code() As String
        Get
            Return _stcode
        End Get
    End Property
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property ItemCode() As String
        Get
            Return _itemCode
        End Get
    End Property

    Public ReadOnly Property LookUp() As String
        Get
            Return _itemCode
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            ' Looked up in PB.IRInfoList on every read rather than stored on the object.
            Return PB.IRInfoList.GetDescription(_itemCode)
        End Get
    End Property

    Public ReadOnly Property SubscriptionDate() As String
        Get
            Return _subscriptionDate.Text
        End Get
    End Property


    Public ReadOnly Property EnterBy() As String
        Get
            Return _enterBy
        End Get
    End Property

    Public ReadOnly Property EnterDate() As String
        Get
            Return _enterDate.Text
        End Get
    End Property

    Public ReadOnly Property EffectiveFrom() As String
        Get
            Return _effectiveFrom.Text
        End Get
    End Property

    Public ReadOnly Property EffectiveTo() As String
        Get
            Return _effectiveTo.Text
        End Get
    End Property

    Public ReadOnly Property Live() As Boolean
        Get
            Return _live
        End Get
    End Property

#End Region

#Region "Factory Methods"
    Protected Overrides Function GetIdValue() As Object
        Return String.Format("{0}:{1}", _stcode, _itemCode)
    End Function

    Public Function CompareTo(ByVal ID As String) As Integer
        Dim itemCodeVal As String
        ' The pattern's first match is the text before the first colon, and NextMatch gives the
        ' text after it. For "S1:MATH" that yields "S1" and "MATH"; with no colon the item part is
        ' empty.
        Dim StcodeVal As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString()
        itemCodeVal = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch().ToString()

        ' Orders by student code first and falls through to the item code only when the student
        ' codes are equal.
        If _stcode < StcodeVal Then
            Return -1
        ElseIf _stcode > StcodeVal Then
            Return 1
        End If

        If _itemCode < itemCodeVal Then
            Return -1
        ElseIf _itemCode > itemCodeVal Then
            Return 1
        End If

        Return 0
    End Function


    Friend Shared Function GetSSInfo(ByVal dr As Csla.Data.SafeDataReader) As SSInfo
        Return New SSInfo(dr)
    End Function

    Private Sub New(ByVal dr As Csla.Data.SafeDataReader)
        Fetch(dr)
    End Sub

    Private Sub Fetch(ByVal dr As Csla.Data.SafeDataReader)
        FetchObject(dr)
    End Sub

    Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)
        With dr
            ' Each text column is trimmed before it is stored, so the codes that the list's
            ' lookups compare carry no surrounding spaces.
            _stcode = .GetString("STCODE").Trim
            _itemCode = .GetString("ITEM_CODE").Trim
            _subscriptionDate.Text = .GetString("SUBSCRIPTION_DATE").Trim
            _enterBy = .GetString("ENTER_BY").Trim
            _enterDate.Text = .GetString("ENTER_DATE").Trim
            _effectiveFrom.Text = .GetString("EFFECTIVE_FROM").Trim
            _effectiveTo.Text = .GetString("EFFECTIVE_TO").Trim
            _live = .GetBoolean("LIVE")
        End With
    End Sub
#End Region

End Class
