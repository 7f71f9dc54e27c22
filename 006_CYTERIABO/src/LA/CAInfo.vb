' Holds one read-only account record loaded from an SSRFACC row, with its code, name, type, status
' flags, analysis codes, payment terms and balances. CAInfoList builds these through GetCAInfo
' while fetching, and EmptyCAInfo supplies a blank record when a lookup misses. Most properties
' return the stored field as loaded; Status, ConvCntrl, TransPres, Description and NeedT interpret
' the raw text fields when read. The identity used by CSLA, CompareTo and the list lookups is the
' trimmed account code, so MarkProtected, which overwrites that code, changes how the item
' compares and is identified.
Imports System.Linq.Expressions
Imports Csla

Namespace LA
<Serializable()> _
Public Class CAInfo
    Inherits ReadOnlyBase(Of CAInfo)
    Implements IComparable, velvatix.Helper.IInfo

#Region " Business Methods "

#Region " Properties "
    Public ReadOnly Property AccntCode() As String
        Get
            Return _accntCode
        End Get
    End Property

    ''' <summary>
    ''' Set only in the constructor, trimmed, or by EmptyCAInfo and MarkProtected; Code and
    ''' AccntCode both return it.
    ''' </summary>
    Private _accntCode As String = String.Empty
    Public ReadOnly Property Code() As String Implements velvatix.Helper.IInfo.Code
        Get
            Return _accntCode
        End Get
    End Property

    Private _lookup As String = String.Empty
    Public ReadOnly Property LookUp() As String Implements velvatix.Helper.IInfo.LookUp
        Get
            Return _lookup
        End Get
    End Property

    Private _accntName As String = String.Empty
    ''' <summary>
    ''' Private so the interface member is reached only through IInfo, while the public Description
    ''' below returns the same converted text.
    ''' </summary>
    Private ReadOnly Property Description1() As String Implements velvatix.Helper.IInfo.Description
        Get
            ' The name is stored as loaded, and the conversion through StrUtilities.VNI2UniCode
            ' runs again on every read.
            Return velvatix.Helper.StrUtilities.VNI2UniCode(_accntName)
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return velvatix.Helper.StrUtilities.VNI2UniCode(_accntName)
        End Get
    End Property

    Private _accntType As String = String.Empty
    Public ReadOnly Property AccntType() As String
        Get
            Return _accntType
        End Get
    End Property

    Private _balnceOpn As String = String.Empty
    Public ReadOnly Property BalnceOpn() As String
        Get
            Return _balnceOpn
        End Get
    End Property


    ''' <summary>
    ''' Defaults to "C", so an item built by EmptyCAInfo reports Status 1 until a row overwrites
    ''' this.
    ''' </summary>
    Private _suspend As String = "C"
    Public ReadOnly Property Suspend() As String
        Get
            Return _suspend
        End Get
    End Property

    ''' <summary>
    ''' Maps the suspend flag onto the ccStatus numbering: "S" gives 2, "C" gives 1, and any other
    ''' value, including blank, gives 0. Trimming and upper-casing here means " s" still reads as 2
    ''' even though the constructor stores the flag untrimmed.
    ''' </summary>
    Public ReadOnly Property Status() As Byte
        Get
            Select Case _suspend.Trim.ToUpper
                Case "S"
                    Return 2
                Case "C"
                    Return 1
                Case Else
                    Return 0
            End Select
        End Get
    End Property

    Private _convCntrl As String = String.Empty
    Public ReadOnly Property ConvCntrl() As Boolean
        Get
            ' Compares the untrimmed, case-sensitive flag, so only an exact "Y" gives True; "y" or
            ' "Y " gives False.
            Return _convCntrl = "Y"
        End Get
    End Property

    Private _convCode As String = String.Empty
    Public ReadOnly Property ConvCode() As String
        Get
            Return _convCode
        End Get
    End Property

    Private _suppReval As String = String.Empty
    Public ReadOnly Property SuppReval() As String
        Get
            Return _suppReval
        End Get
    End Property

    Private _data1 As String = String.Empty
    Public ReadOnly Property DataAccessGroup() As String
        Get
            Return _data1
        End Get
    End Property

    Private _analA0 As String = String.Empty
    Public ReadOnly Property AnalA0() As String
        Get
            Return _analA0
        End Get
    End Property

    Private _analA1 As String = String.Empty
    Public ReadOnly Property AnalA1() As String
        Get
            Return _analA1
        End Get
    End Property

    Private _analA2 As String = String.Empty
    Public ReadOnly Property AnalA2() As String
        Get
            Return _analA2
        End Get
    End Property

    Private _analA3 As String = String.Empty
    Public ReadOnly Property AnalA3() As String
        Get
            Return _analA3
        End Get
    End Property

    Private _analA4 As String = String.Empty
    Public ReadOnly Property AnalA4() As String
        Get
            Return _analA4
        End Get
    End Property

    Private _analA5 As String = String.Empty
    Public ReadOnly Property AnalA5() As String
        Get
            Return _analA5
        End Get
    End Property

    Private _analA6 As String = String.Empty
    Public ReadOnly Property AnalA6() As String
        Get
            Return _analA6
        End Get
    End Property

    Private _analA7 As String = String.Empty
    Public ReadOnly Property AnalA7() As String
        Get
            Return _analA7
        End Get
    End Property

    Private _analA8 As String = String.Empty
    Public ReadOnly Property AnalA8() As String
        Get
            Return _analA8
        End Get
    End Property

    Private _analA9 As String = String.Empty
    Public ReadOnly Property AnalA9() As String
        Get
            Return _analA9
        End Get
    End Property

    Private _linkAcc As String = String.Empty
    Public ReadOnly Property LinkAcc() As String
        Get
            Return _linkAcc
        End Get
    End Property

    Private _addCode As String = String.Empty
    Public ReadOnly Property AddCode() As String
        Get
            Return _addCode
        End Get
    End Property

    Private _defBankCode As String = String.Empty
    Public ReadOnly Property DefBankCode() As String
        Get
            Return _defBankCode
        End Get
    End Property

    Private _directDb As String = String.Empty
    Public ReadOnly Property DirectDb() As String
        Get
            Return _directDb
        End Get
    End Property

    Private _priority As String = String.Empty
    Public ReadOnly Property Priority() As String
        Get
            Return _priority
        End Get
    End Property

    Private _payMethod As String = String.Empty
    Public ReadOnly Property PayMethod() As String
        Get
            Return _payMethod
        End Get
    End Property

    Private _creditLim As Decimal = 0
    Public ReadOnly Property CreditLim() As Decimal
        Get
            Return _creditLim
        End Get
    End Property

    Private _paymntDay As Short = 0
    Public ReadOnly Property PaymntDay() As Short
        Get
            Return _paymntDay
        End Get
    End Property

    Private _paymntTrm As String = String.Empty
    Public ReadOnly Property PaymntTrm() As String
        Get
            Return _paymntTrm
        End Get
    End Property

    Private _discDays As Short = 0
    Public ReadOnly Property DiscDays() As Short
        Get
            Return _discDays
        End Get
    End Property

    Private _discount As Decimal = 0
    Public ReadOnly Property Discount() As Decimal
        Get
            Return _discount
        End Get
    End Property

    Private _discDays2 As Short = 0
    Public ReadOnly Property DiscDays2() As Short
        Get
            Return _discDays2
        End Get
    End Property

    Private _discount2 As Decimal = 0
    Public ReadOnly Property Discount2() As Decimal
        Get
            Return _discount2
        End Get
    End Property

    Private _taxCode As String = String.Empty
    Public ReadOnly Property TaxCode() As String
        Get
            Return _taxCode
        End Get
    End Property

    Private _settlement As String = String.Empty
    Public ReadOnly Property Settlement() As String
        Get
            Return _settlement
        End Get
    End Property

    ''' <summary>
    ''' Given its text in the constructor; LastTrans exposes only that text, not a date value.
    ''' </summary>
    Private _lastTrans As velvatix.Helper.SmartDate = New velvatix.Helper.SmartDate()
    Public ReadOnly Property LastTrans() As String
        Get
            Return _lastTrans.Text
        End Get
    End Property

    Private _transPres As String = String.Empty
    Public ReadOnly Property TransPres() As Boolean
        Get
            ' Unlike ConvCntrl, this trims and upper-cases first, so "y " also counts as True.
            Return _transPres.Trim().ToUpper() = "Y"
        End Get
    End Property

    Private _accBalnce As Decimal = 0
    Public ReadOnly Property AccBalnce() As Decimal
        Get
            Return _accBalnce
        End Get
    End Property

    Private _ordBalnce As Decimal = 0
    Public ReadOnly Property OrdBalnce() As Decimal
        Get
            Return _ordBalnce
        End Get
    End Property

    Private _esrTemplate As String = String.Empty
    Public ReadOnly Property EsrTemplate() As String
        Get
            Return _esrTemplate
        End Get
    End Property

#End Region
#Region " Cache "
    ''' <summary>
    ''' CSLA uses this value as the object's identity, so two items with the same account code count
    ''' as the same object.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return _accntCode
    End Function

    ''' <summary>
    ''' Compares the account code with the argument's ToString using VB's string operators, e.g.
    ''' "A100" against "A200" gives -1 and equal codes give 0.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal ID As Object) As Integer Implements IComparable.CompareTo
        Dim _ID As String = ID.ToString()
        If Me._accntCode < _ID Then
            Return -1
        ElseIf Me._accntCode > _ID Then
            Return 1
        Else
            Return 0
        End If
    End Function

    Public Sub InvalidateCache() Implements velvatix.Helper.IInfo.InvalidateCache
        ' Clears the shared list cache as a whole, not only this item.
        CAInfoList.InvalidateCache()
    End Sub
#End Region
    ''' <summary>
    ''' Replaces both code and name with the "PROTECTEDITEM" resource text, so identity, CompareTo
    ''' and Description all report that text from then on.
    ''' </summary>
    Public Sub MarkProtected()
        _accntCode = velvatix.Helper.SatResourceProxy.ResStr("PROTECTEDITEM")
        _accntName = velvatix.Helper.SatResourceProxy.ResStr("PROTECTEDITEM")
    End Sub

    ''' <summary>
    ''' One character per analysis category: position 0 holds T0 and position 9 holds T9. It is only
    ''' right-trimmed on load so leading spaces keep each position in place.
    ''' </summary>
    Private _enterAnal As String = String.Empty
    ''' <summary>
    ''' Returns 2 when the string is empty, too short for index i, or holds a space there, 1 for
    ''' "Y", 0 for "N". Any other character leaves the Select without a Return, so the function
    ''' yields Byte's default, 0. Example: "YN" gives 1 for i=0, 0 for i=1 and 2 for i=2.
    ''' </summary>
    Private Function EnterT(ByVal i As Byte, ByVal EnterTStr As String) As Byte
        ' Only the argument's emptiness is checked here; the characters are read from _enterAnal
        ' itself.
        If String.IsNullOrEmpty(EnterTStr) Then Return 2

        If _enterAnal.Length <= i Then
            Return 2
        ElseIf _enterAnal.Substring(i, 1) = " " Then
            Return 2
        Else
            Select Case _enterAnal.Substring(i, 1).ToUpper
                Case "Y"
                    Return 1
                Case "N"
                    Return 0
                Case Else
            End Select
        End If
    End Function

    ''' <summary>
    ''' Turns a category name "T0" to "T9" into its index into _enterAnal. Any other name, including
    ''' lowercase "t0", reaches Case Else and returns the default 0.
    ''' </summary>
    Public Function NeedT(ByVal TCategory As String) As Byte
        Select Case TCategory
            Case "T0"
                Return EnterT(0, _enterAnal)
            Case "T1"
                Return EnterT(1, _enterAnal)
            Case "T2"
                Return EnterT(2, _enterAnal)
            Case "T3"
                Return EnterT(3, _enterAnal)
            Case "T4"
                Return EnterT(4, _enterAnal)
            Case "T5"
                Return EnterT(5, _enterAnal)
            Case "T6"
                Return EnterT(6, _enterAnal)
            Case "T7"
                Return EnterT(7, _enterAnal)
            Case "T8"
                Return EnterT(8, _enterAnal)
            Case "T9"
                Return EnterT(9, _enterAnal)
            Case Else
        End Select
    End Function
    Friend Shared Function GetCAInfo(ByVal dr As SSRFACC) As CAInfo
        Return New CAInfo(dr)
    End Function

    ''' <summary>
    ''' Only the code is set, so every other property keeps its field default, and Status is 1
    ''' because of the "C" default.
    ''' </summary>
    Friend Shared Function EmptyCAInfo(Optional ByVal code As String = "") As CAInfo
        Dim Ret As CAInfo = New CAInfo()
        Ret._accntCode = code
        Return Ret
    End Function

    ''' <summary>
    ''' Codes, names and analysis fields are trimmed, while flags such as ACCNT_TYPE, SUSPEND,
    ''' CONV_CNTRL and TRANS_PRES are kept as stored. The getters that read those flags decide
    ''' whether padding matters.
    ''' </summary>
    Private Sub New(ByVal dr As SSRFACC)
        _accntCode = dr.ACCNT_CODE.Trim()
        _lookup = dr.LOOKUP.Trim
        _accntName = dr.ACCNT_NAME.Trim
        _accntType = dr.ACCNT_TYPE
        _balnceOpn = dr.BALNCE_OPN
        _suspend = dr.SUSPEND
        _convCntrl = dr.CONV_CNTRL
        _convCode = dr.CONV_CODE.Trim()
        _suppReval = dr.SUPP_REVAL
        ' TrimEnd rather than Trim, so leading blanks still mark categories that take the default.
        _enterAnal = dr.ENTER_ANAL.TrimEnd()
        _addCode = dr.ADD_CODE.Trim
        _directDb = dr.DIRECT_DB
        _priority = dr.PRIORITY
        _payMethod = dr.PAY_METHOD

        _creditLim = dr.CREDIT_LIM
        _paymntDay = dr.PAYMNT_DAY
        _paymntTrm = dr.PAYMNT_TRM
        _discDays = dr.DISC_DAYS
        _discount = dr.DISCOUNT
        _discDays2 = dr.DISC_DAYS2
        _discount2 = dr.DISCOUNT_2

        _lastTrans.Text = dr.LAST_TRANS.Trim()
        _transPres = dr.TRANS_PRES
        _accBalnce = dr.ACC_BALNCE
        _ordBalnce = dr.ORD_BALNCE

        _analA0 = dr.ANAL_A0.Trim()
        _analA1 = dr.ANAL_A1.Trim()
        _analA2 = dr.ANAL_A2.Trim()
        _analA3 = dr.ANAL_A3.Trim()
        _analA4 = dr.ANAL_A4.Trim()
        _analA5 = dr.ANAL_A5.Trim()
        _analA6 = dr.ANAL_A6.Trim()
        _analA7 = dr.ANAL_A7.Trim()
        _analA8 = dr.ANAL_A8.Trim()
        _analA9 = dr.ANAL_A9.Trim()
        _data1 = dr.DATA_1.Trim()
        _linkAcc = dr.LINK_ACC.Trim()
        _taxCode = dr.TAX_CODE.Trim()
        _settlement = dr.SETTLEMENT.Trim()
        _defBankCode = dr.DEF_BANK_CODE.Trim

        ' Extracts the "_esrTemplate" entry from the row's USER_AREA using the layout that
        ' ClassSchema holds for CA.
        _esrTemplate = ClassSchema(Of CA).GetSubData("_esrTemplate", dr.USER_AREA).Trim
    End Sub

    ''' <summary>
    ''' Keeping this private means new items come only from GetCAInfo or EmptyCAInfo.
    ''' </summary>
    Private Sub New()
        ' require use of factory methods
    End Sub


#End Region

End Class
' The values of CAInfo.NeedT: the account's EnterAnal character for the category.
Public Enum DataInputCode
    ''' <summary>
    ''' A "N" at the category's position in EnterAnal.
    ''' </summary>
    NotNeed = 0
    Need = 1
    ''' <summary>
    ''' A blank, or a position past the end of EnterAnal.
    ''' </summary>
    DefaultNeed = 2
End Enum

' The values of CAInfo.Status and NCInfo.Status, as NCInfoList.ContainsLiveCode reads them.
Public Enum ccStatus
    ''' <summary>
    ''' Any suspend flag other than "C" or "S", blank included.
    ''' </summary>
    Live = 0
    Closed = 1
    Suspended = 2
End Enum
End Namespace
