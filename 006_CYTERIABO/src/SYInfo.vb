' Read-only view of one SY record, the item type that SYInfoList returns. Its setters are Friend,
' so only code in the same assembly can fill it, and it has no data access, rules or change
' tracking. Periods are exposed both as text and as integers from SmartPeriod.toSunPeriod.
Imports System
Imports Csla
Imports velvatix.Helper

<Serializable()> _
Public Class SYInfo
    Inherits ReadOnlyBase(Of SYInfo)

#Region " Business Methods "
    Public Sub New()
    End Sub

    Private _code As String = String.Empty
    Public Property Code() As String
        Get
            Return _code
        End Get
        Friend Set(ByVal value As String)
            ' Each string setter passes the value through StrUtilities.Nz with String.Empty as the
            ' second argument.
            _code = velvatix.Helper.StrUtilities.Nz(value, String.Empty)
        End Set
    End Property

    Private _descriptn As String = String.Empty
    Public Property Description() As String
        Get
            Return _descriptn
        End Get
        Friend Set(ByVal value As String)
            _descriptn = velvatix.Helper.StrUtilities.Nz(value, String.Empty)
        End Set
    End Property
#Region "excelwritable"
    Private _startPeriod As New velvatix.Helper.SmartPeriod
    Public Property StartPeriod() As String
        Get
            Return _startPeriod.Text
        End Get
        Friend Set(ByVal value As String)
            _startPeriod.Text = velvatix.Helper.StrUtilities.Nz(value, String.Empty)
        End Set
    End Property
    ''' <summary>
    ''' Integer form of the start period from toSunPeriod, next to the text form in StartPeriod.
    ''' </summary>
    Public ReadOnly Property StartPeriodDBValue() As Integer
        Get
            Return _startPeriod.toSunPeriod
        End Get
    End Property
    Public ReadOnly Property EndPeriodDBValue() As Integer
        Get
            Return _endPeriod.toSunPeriod
        End Get
    End Property

    Private _endPeriod As New velvatix.Helper.SmartPeriod
    Public Property EndPeriod() As String
        Get
            Return _endPeriod.Text
        End Get
        Friend Set(ByVal value As String)
            _endPeriod.Text = velvatix.Helper.StrUtilities.Nz(value, String.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Friend field, so code in the assembly can copy the raw flag directly; Closed is True when
    ''' the flag trims and uppercases to "Y", so both cases count, as in SY.
    ''' </summary>
    Friend _closed As String = String.Empty
    Public Property Closed() As Boolean
        Get
            Return _closed.Trim.ToUpper() = "Y"
        End Get
        Friend Set(ByVal value As Boolean)
            ' Writes the same flag form SY uses: "Y" or empty.
            If value Then
                _closed = "Y"
            Else
                _closed = String.Empty
            End If
        End Set
    End Property

    Private _lookup As String = String.Empty
    Public Property LookUp() As String
        Get
            Return _lookup
        End Get
        Friend Set(ByVal value As String)
            _lookup = velvatix.Helper.StrUtilities.Nz(value, String.Empty)
        End Set
    End Property
#End Region


    Protected Overrides Function GetIdValue() As Object
        Return _code
    End Function
    ''' <summary>
    ''' Same ordering as SY.CompareTo, so codes sort the same way in both types.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal ID As String) As Integer
        If _code < ID Then Return -1
        If _code > ID Then Return 1
        Return 0
    End Function
#End Region

End Class
