Option Strict On
Imports System.Xml.Linq
Imports velvatix.Helper

<Serializable()> _
Public Class NVL_AM_Combination
    Inherits Csla.NameValueListBase(Of String, Byte)
    Private Shared _list As NVL_AM_Combination

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Built on first use and then shared. The same instance serves every caller until _list is
    ''' set to Nothing.
    ''' </summary>
    Private Shared Function GetNVL_AM_Combination() As NVL_AM_Combination
        If _list Is Nothing Then
            _list = Csla.DataPortal.Fetch(Of NVL_AM_Combination)( _
             New Criteria(GetType(NVL_AM_Combination)))
        End If
        Return _list
    End Function

    Private Shared Sub InvalidateCache()
        ' called when a new type is added 
        ' to the business object library
        _list = Nothing
    End Sub

    Public Shared Function AM_ChangeEffect(ByVal AMPair As Object) As AMPairEffect
        ' Any pair not in the table, including an empty string, yields NotAllowed rather than
        ' an error. CStr means a non-string argument must convert to the two-character code.
        If Not GetNVL_AM_Combination().ContainsKey(CStr(AMPair)) Then Return AMPairEffect.NotAllowed
        ' Values are stored as Byte, so the cast back relies on each stored value being an
        ' AMPairEffect member.
        Return CType(GetNVL_AM_Combination().Value(CStr(AMPair)), AMPairEffect)
    End Function

    ''' <summary>
    ''' RunLocal keeps the fetch on the calling side; the table is hard-coded, so there is
    ''' nothing to get from a server.
    ''' </summary>
    <Csla.RunLocal()> _
        Protected Overrides Sub DataPortal_Fetch(ByVal criteria As Object)
        ' Events are off while filling, so listeners see no change per Add. Unlocking is
        ' required because Add is refused on a read-only list.
        RaiseListChangedEvents = False
        IsReadOnly = False
        ' Codes are two characters. A pair missing from this table, such as "1F", falls to
        ' NotAllowed in AM_ChangeEffect, so allowing a new pair means adding a line here.
        Add(New NameValuePair("_Y", AMPairEffect.Accumulate))
        Add(New NameValuePair("_R", AMPairEffect.NotAllowed))
        Add(New NameValuePair("_C", AMPairEffect.NotAllowed))
        Add(New NameValuePair("__", AMPairEffect.SollMinus))
        Add(New NameValuePair("FF", AMPairEffect.SollMinus))
        Add(New NameValuePair("YY", AMPairEffect.SollMinus))
        Add(New NameValuePair("CC", AMPairEffect.SollMinus))
        Add(New NameValuePair("_F", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("_W", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("_0", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("_1", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("_2", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("_3", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("_4", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("_5", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("_6", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("_7", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("_8", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("_9", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("F_", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("W_", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("0_", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("1_", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("2_", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("3_", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("4_", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("5_", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("6_", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("7_", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("8_", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("9_", AMPairEffect.SollMinus))    'Istmenge wird aus Soll abgezogen
        Add(New NameValuePair("Y_", AMPairEffect.YearCheck))    'Istmenge wird aus YEar abgezogen
        Add(New NameValuePair("Y0", AMPairEffect.YearCheck))    'Istmenge wird aus YEar abgezogen
        Add(New NameValuePair("Y1", AMPairEffect.YearCheck))    'Istmenge wird aus YEar abgezogen
        Add(New NameValuePair("Y2", AMPairEffect.YearCheck))    'Istmenge wird aus YEar abgezogen
        Add(New NameValuePair("Y3", AMPairEffect.YearCheck))    'Istmenge wird aus YEar abgezogen
        Add(New NameValuePair("Y4", AMPairEffect.YearCheck))    'Istmenge wird aus YEar abgezogen
        Add(New NameValuePair("Y5", AMPairEffect.YearCheck))    'Istmenge wird aus YEar abgezogen
        Add(New NameValuePair("Y6", AMPairEffect.YearCheck))    'Istmenge wird aus YEar abgezogen
        Add(New NameValuePair("Y7", AMPairEffect.YearCheck))    'Istmenge wird aus YEar abgezogen
        Add(New NameValuePair("Y8", AMPairEffect.YearCheck))    'Istmenge wird aus YEar abgezogen
        Add(New NameValuePair("Y9", AMPairEffect.YearCheck))    'Istmenge wird aus YEar abgezogen
        Add(New NameValuePair("YW", AMPairEffect.YearCheck))    'Istmenge wird aus YEar abgezogen
        Add(New NameValuePair("YF", AMPairEffect.YearCheck))    'Istmenge wird aus YEar abgezogen
        Add(New NameValuePair("A_", AMPairEffect.YearCheck))    'Alles, was nicht mehr pa beinhaltet, wird aus YEar (Reserve)abgezogen
        Add(New NameValuePair("P_", AMPairEffect.YearCheck))    'Alles, was nicht mehr pa beinhaltet, wird aus YEar (Reserve)abgezogen
        Add(New NameValuePair("R_", AMPairEffect.YearCheck))    'Alles, was nicht mehr pa beinhaltet, wird aus YEar (Reserve)abgezogen
        Add(New NameValuePair("C_", AMPairEffect.YearCheck))    'Alles, was nicht mehr pa beinhaltet, wird aus YEar (Reserve)abgezogen
        ' Every pair ending in Y is NotAllowed except YY, which is SollMinus, and _Y, which
        ' marks an open line and adds it to the allocation balance. Pairs starting with Y,
        ' other than YY, are YearCheck.
        Add(New NameValuePair("FY", AMPairEffect.NotAllowed))    'Ist ungültig
        Add(New NameValuePair("WY", AMPairEffect.NotAllowed))    'Ist ungültig
        Add(New NameValuePair("0Y", AMPairEffect.NotAllowed))    'Ist ungültig
        Add(New NameValuePair("1Y", AMPairEffect.NotAllowed))    'Ist ungültig
        Add(New NameValuePair("2Y", AMPairEffect.NotAllowed))    'Ist ungültig
        Add(New NameValuePair("3Y", AMPairEffect.NotAllowed))    'Ist ungültig
        Add(New NameValuePair("4Y", AMPairEffect.NotAllowed))    'Ist ungültig
        Add(New NameValuePair("5Y", AMPairEffect.NotAllowed))    'Ist ungültig
        Add(New NameValuePair("6Y", AMPairEffect.NotAllowed))    'Ist ungültig
        Add(New NameValuePair("7Y", AMPairEffect.NotAllowed))    'Ist ungültig
        Add(New NameValuePair("8Y", AMPairEffect.NotAllowed))    'Ist ungültig
        Add(New NameValuePair("9Y", AMPairEffect.NotAllowed))    'Ist ungültig

        ' Locked again so callers cannot alter the shared cached instance.
        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub
End Class

<Serializable()> _
Public Class NVL_Period
    Inherits Csla.NameValueListBase(Of String, String)
    Private Shared _list As NVL_Period

    Private Sub New()
    End Sub
    ''' <summary>
    ''' Twelve entries, one per month, built once and cached. Call InvalidateCache to have the
    ''' next call rebuild them.
    ''' </summary>
    Public Shared Function GetNVL_Period() As NVL_Period
        If _list Is Nothing Then
            _list = Csla.DataPortal.Fetch(Of NVL_Period)( _
             New Criteria(GetType(NVL_Period)))
        End If
        Return _list
    End Function
    Public Shared Sub InvalidateCache()
        ' called when a new type is added 
        ' to the business object library
        _list = Nothing
    End Sub

    <Csla.RunLocal()> _
        Protected Overrides Sub DataPortal_Fetch(ByVal criteria As Object)
        RaiseListChangedEvents = False
        IsReadOnly = False
        For intMonth As Integer = 1 To 12
            ' Only the key carries data; the value is always empty. The month is passed as
            ' text "1" to "12", without padding.
            Add(New NameValuePair(New SmartPeriod(CStr(intMonth)).ToString("yyyy-ppp"), String.Empty))
        Next
        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub

End Class

Public Class SimpleInfo
    Implements IComparable, IInfo

    Public _Code, _LookUp, _Description As String
    ''' <summary>
    ''' Key, Code and ToString all return _Code, so lookup, sorting and display agree.
    ''' </summary>
    Public Function Key() As String
        Return _Code
    End Function
    Public ReadOnly Property Code() As String Implements IInfo.Code
        Get
            Return _Code
        End Get
    End Property
    Public ReadOnly Property Description() As String Implements IInfo.Description
        Get
            Return _Description
        End Get
    End Property
    Public ReadOnly Property LookUp() As String Implements IInfo.LookUp
        Get
            Return _LookUp
        End Get
    End Property
    Friend Function ToXML() As XElement
        ' Description is written under the attribute name Desc, so readers of this XML must
        ' use that name.
        Return <i Code=<%= _Code %> LookUp=<%= _LookUp %> Desc=<%= _Description %>/>
    End Function

    ''' <summary>
    ''' Compares against obj.ToString, so another SimpleInfo compares by its code and a plain
    ''' string compares directly. String.CompareTo is culture-sensitive. A Nothing obj or _Code
    ''' raises NullReferenceException.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Return _Code.CompareTo(obj.ToString)
    End Function
    Public Overrides Function ToString() As String
        Return _Code
    End Function

    Public Sub InvalidateCache() Implements IInfo.InvalidateCache
    End Sub
End Class
