' Read-only CSLA item for one ESR record: four key fields (account code, reference, journal
' number, journal line), a ledger code and six extended descriptions. Items are built either from
' an SSRFMSC row, whose KEY_FIELDS and SUN_DATA columns are read by field name through
' ClassSchema(Of ESR), or as a blank that carries only keys and the current ledger. GetIdValue
' joins the keys with colons, and CompareTo parses that colon form back, so ESRInfoList can match
' items against another ESRInfo or a raw ID string. Cache invalidation goes to the shared
' ESRInfoList cache.
Option Strict Off

Imports Csla
Imports QDBO
Imports velvatix.Helper.Context
Imports velvatix.Helper
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Namespace LA
    <Serializable()> _
    Public Class ESRInfo
        Inherits Csla.ReadOnlyBase(Of ESRInfo)
        Implements IComparable, IInfo

#Region " Business Methods "
        ''' <summary>
        ''' The key fields form the colon-joined ID; trailing blanks are stripped when they are
        ''' filled from the database.
        ''' </summary>
        Private _accntCode As String = String.Empty
        Private _treference As String = String.Empty
        Private _jrnalNo As String = String.Empty
        Private _jrnalLine As String = String.Empty
        ''' <summary>
        ''' Ledger code, taken from the row's LOOKUP column, or from the current context for blanks.
        ''' </summary>
        Private _ldg As String = String.Empty

        Private _extDescriptn1 As String = String.Empty
        Private _extDescriptn2 As String = String.Empty
        Private _extDescriptn3 As String = String.Empty
        Private _extDescriptn4 As String = String.Empty
        Private _extDescriptn5 As String = String.Empty
        Private _extDescriptn6 As String = String.Empty


        Public ReadOnly Property AccntCode() As String
            Get
                Return _accntCode
            End Get
        End Property

        Public ReadOnly Property Treference() As String
            Get
                Return _treference
            End Get
        End Property

        Public ReadOnly Property JrnalNo() As String
            Get
                Return _jrnalNo
            End Get
        End Property

        Public ReadOnly Property JrnalLine() As String
            Get
                Return _jrnalLine
            End Get
        End Property
        Public ReadOnly Property Ldg() As String
            Get
                Return _ldg
            End Get
        End Property



        Public ReadOnly Property ExtDescriptn1() As String
            Get
                Return _extDescriptn1
            End Get
        End Property

        Public ReadOnly Property ExtDescriptn2() As String
            Get
                Return _extDescriptn2
            End Get
        End Property

        Public ReadOnly Property ExtDescriptn3() As String
            Get
                Return _extDescriptn3
            End Get
        End Property

        Public ReadOnly Property ExtDescriptn4() As String
            Get
                Return _extDescriptn4
            End Get
        End Property

        Public ReadOnly Property ExtDescriptn5() As String
            Get
                Return _extDescriptn5
            End Get
        End Property

        Public ReadOnly Property ExtDescriptn6() As String
            Get
                Return _extDescriptn6
            End Get
        End Property

        Protected Overrides Function GetIdValue() As Object
            ' Example: account ' 1000 ', reference 'INV 01 ', journal '42' and line '3' give
            ' '1000:INV 01:42:3'. The reference keeps its leading blanks because only its end is
            ' trimmed, and CompareTo applies the same trimming.
            Return String.Format("{0}:{1}:{2}:{3}", _accntCode.Trim, _treference.TrimEnd, _jrnalNo.Trim, _jrnalLine.Trim)
        End Function

        ''' <summary>
        ''' Accepts any object whose ToString yields the colon form, which for an ESRInfo is its
        ''' GetIdValue text through CSLA's ReadOnlyBase; ContainsID passes a plain ID string
        ''' instead.
        ''' </summary>
        Public Function CompareTo(ByVal IDObject As Object) As Integer Implements System.IComparable.CompareTo
            Dim stringID As String = IDObject.ToString
            ' Matches the text before the first colon and each run after a colon, so '1000:INV
            ' 01:42:3' yields four parts; an ID with fewer than four parts makes the parts(3)
            ' lookup throw.
            Dim parts As MatchCollection = Regex.Matches(stringID, "(?<=[\:])[^\:]*|^[^\:]*")
            Dim _accntCode_1 As String = parts(0).Value.Trim
            Dim _treference_1 As String = parts(1).Value.TrimEnd
            Dim _jrnalNo_1 As String = parts(2).Value.Trim
            Dim _jrnalLine_1 As String = parts(3).Value.Trim

            ' Fields are compared in key order using VB's default binary string comparison, so
            ' case matters and '10' sorts before '9'; the first field that differs decides.
            If _accntCode.Trim < _accntCode_1 Then Return -1
            If _accntCode.Trim > _accntCode_1 Then Return 1

            If _treference.TrimEnd < _treference_1 Then Return -1
            If _treference.TrimEnd > _treference_1 Then Return 1

            If _jrnalNo.Trim < _jrnalNo_1 Then Return -1
            If _jrnalNo.Trim > _jrnalNo_1 Then Return 1

            If _jrnalLine.Trim < _jrnalLine_1 Then Return -1
            If _jrnalLine.Trim > _jrnalLine_1 Then Return 1

            Return 0
        End Function

        ''' <summary>
        ''' IInfo exposes the account code as Code, the reference as LookUp and the first extended
        ''' description as Description.
        ''' </summary>
        Public ReadOnly Property Code() As String Implements IInfo.Code
            Get
                Return _accntCode
            End Get
        End Property
        Public ReadOnly Property LookUp() As String Implements IInfo.LookUp
            Get
                Return _treference
            End Get
        End Property

        Public ReadOnly Property Description() As String Implements IInfo.Description
            Get
                Return _extDescriptn1
            End Get
        End Property


        ''' <summary>
        ''' Clears the shared list used by every ESRInfo, so the next GetESRInfoList call fetches
        ''' again.
        ''' </summary>
        Public Sub InvalidateCache() Implements IInfo.InvalidateCache
            ESRInfoList.InvalidateCache()
        End Sub


#End Region

#Region " Factory Methods "

        Friend Shared Function GetESRInfo(ByVal dr As SSRFMSC) As ESRInfo
            Return New ESRInfo(dr)
        End Function


        ''' <summary>
        ''' Builds a placeholder that holds only the keys and the current ledger, with empty
        ''' descriptions; ESRInfoList uses it both as a comparison probe and as the fallback result
        ''' when nothing in the cache matches.
        ''' </summary>
        Friend Shared Function EmptyESRInfo(Optional ByVal pAccntCode As String = "", Optional ByVal pTreference As String = "", Optional ByVal pJrnalNo As String = "", Optional ByVal pJrnalLine As String = "") As ESRInfo
            Dim result As New ESRInfo
            With result
                ._accntCode = pAccntCode
                ._treference = pTreference
                ._jrnalNo = pJrnalNo
                ._jrnalLine = pJrnalLine
                ._ldg = velvatix.Helper.Context.velvatixContext.CurrentLDG()
            End With
            Return result
        End Function

#End Region

#Region " Private Constructors "

        ''' <summary>
        ''' Each value is picked by field name out of the row's packed columns and stripped of
        ''' trailing blanks, so GetIdValue and CompareTo see the same text that ContainsCode's
        ''' probes carry.
        ''' </summary>
        Private Sub New(ByVal _ESR As SSRFMSC)

            _accntCode = ClassSchema(Of ESR).GetSubData("_accntCode", _ESR.KEY_FIELDS).TrimEnd
            _treference = ClassSchema(Of ESR).GetSubData("_treference", _ESR.KEY_FIELDS).TrimEnd
            _jrnalNo = ClassSchema(Of ESR).GetSubData("_jrnalNo", _ESR.KEY_FIELDS).TrimEnd
            _jrnalLine = ClassSchema(Of ESR).GetSubData("_jrnalLine", _ESR.KEY_FIELDS).TrimEnd

            _ldg = _ESR.LOOKUP.TrimEnd

            _extDescriptn1 = ClassSchema(Of ESR).GetSubData("_extDescriptn1", _ESR.SUN_DATA).TrimEnd
            _extDescriptn2 = ClassSchema(Of ESR).GetSubData("_extDescriptn2", _ESR.SUN_DATA).TrimEnd
            _extDescriptn3 = ClassSchema(Of ESR).GetSubData("_extDescriptn3", _ESR.SUN_DATA).TrimEnd
            _extDescriptn4 = ClassSchema(Of ESR).GetSubData("_extDescriptn4", _ESR.SUN_DATA).TrimEnd
            _extDescriptn5 = ClassSchema(Of ESR).GetSubData("_extDescriptn5", _ESR.SUN_DATA).TrimEnd
            _extDescriptn6 = ClassSchema(Of ESR).GetSubData("_extDescriptn6", _ESR.SUN_DATA).TrimEnd

        End Sub

        Private Sub New()
            ' require use of factory method 
        End Sub

#End Region

    End Class


End Namespace
