' NAInfo is a read-only snapshot of one SSRFADD row, built by NAInfoList as it walks its query
' result and never saved back. The reader is already positioned on the row, so construction only
' copies and trims columns. Address values are stored raw and passed through
' StrUtilities.VNI2UniCode each time they are read, as are both descriptions.
Imports System.Data.SqlClient

Imports Csla
Imports Csla.Data
Imports velvatix.Helper

Namespace LA
<Serializable()> Public Class NAInfo
    Inherits ReadOnlyBase(Of NAInfo)
    Implements IInfo
    Implements IComparable

#Region " Properties "
    Private _addCode As String = String.Empty
    Private _lookup As String = String.Empty
    Private _address1 As String = String.Empty
    Private _address2 As String = String.Empty
    Private _address3 As String = String.Empty
    Private _address4 As String = String.Empty
    Private _address5 As String = String.Empty
    Private _address6 As String = String.Empty
    Private _telephone As String = String.Empty
    Private _contact As String = String.Empty
    Private _telex As String = String.Empty
    Private _eMail As String = String.Empty
    Private _webPage As String = String.Empty

    Public ReadOnly Property Code() As String Implements IInfo.Code
        Get
            Return _addCode
        End Get
    End Property

    Public ReadOnly Property LookUp() As String Implements IInfo.LookUp
        Get
            Return _lookup
        End Get
    End Property

    ''' <summary>
    ''' IInfo callers get Address1 alone as the description, while the public Description property
    ''' below combines several fields.
    ''' </summary>
    Private ReadOnly Property InfoDescription() As String Implements IInfo.Description
        Get
            Return StrUtilities.VNI2UniCode(_address1)
        End Get
    End Property
    Public ReadOnly Property Address1() As String
        Get
            Return StrUtilities.VNI2UniCode(_address1)
        End Get
    End Property
    Public ReadOnly Property Address2() As String
        Get
            Return StrUtilities.VNI2UniCode(_address2)
        End Get
    End Property
    Public ReadOnly Property Address3() As String
        Get
            Return StrUtilities.VNI2UniCode(_address3)
        End Get
    End Property
    Public ReadOnly Property Address4() As String
        Get
            Return StrUtilities.VNI2UniCode(_address4)
        End Get
    End Property
    Public ReadOnly Property Address5() As String
        Get
            Return StrUtilities.VNI2UniCode(_address5)
        End Get
    End Property
    Public ReadOnly Property Address6() As String
        Get
            Return StrUtilities.VNI2UniCode(_address6)
        End Get
    End Property
    Public ReadOnly Property Telephone() As String
        Get
            Return _telephone
        End Get
    End Property
    Public ReadOnly Property Contact() As String
        Get
            Return _contact
        End Get
    End Property
    Public ReadOnly Property Telex() As String
        Get
            Return _telex
        End Get
    End Property

    Public ReadOnly Property EMail() As String
        Get
            Return _eMail
        End Get
    End Property
    Public ReadOnly Property WebPage() As String
        Get
            Return _webPage
        End Get
    End Property
    ''' <summary>
    ''' Joins Address1, Address2, Telephone and Contact with single spaces before conversion, so
    ''' empty parts leave runs of spaces: "Main St", "", "555", "Ann" gives "Main St  555 Ann".
    ''' </summary>
    Public ReadOnly Property Description() As String
        Get
            Return StrUtilities.VNI2UniCode(_address1 & " " & _address2 & " " & _telephone & " " & _contact)
        End Get
    End Property

    Protected Overrides Function GetIdValue() As Object

        Return _addCode

    End Function

    ''' <summary>
    ''' Orders by code, trimming both sides and comparing against ID.ToString, so "A1 " and "A1"
    ''' compare equal.
    ''' </summary>
    Public Function CompareTo(ByVal ID As Object) As Integer Implements IComparable.CompareTo
        Return _addCode.Trim.CompareTo(ID.ToString.Trim)
    End Function

    ''' <summary>
    ''' Clears the shared NAInfoList cache, not anything in this instance; the next GetNAInfoList
    ''' call reloads from the database.
    ''' </summary>
    Public Sub InvalidateCache() Implements IInfo.InvalidateCache
        NAInfoList.InvalidateCache()
    End Sub

#End Region

#Region " Factory Methods "

    Friend Shared Function GetNAInfo(ByVal dr As SafeDataReader) As NAInfo

        Return New NAInfo(dr)

    End Function

    Private Sub New(ByVal dr As SafeDataReader)
        Fetch(dr)
    End Sub

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Builds a placeholder that carries only a code, with every other field empty. NAInfoList
    ''' returns it when a code is not found, so callers get an object rather than Nothing.
    ''' </summary>
    Friend Shared Function EmptyNAInfo(Optional ByVal Code As String = "") As NAInfo
        Dim eaInfo As New NAInfo() ' Call private constructor 

        eaInfo._addCode = Code
        Return eaInfo
    End Function

#End Region

#Region " Data Access "

    Private Sub Fetch(ByVal dr As SafeDataReader)
        ' fetch properties & child objects

        FetchObject(dr)
        FetchChildren(dr)


    End Sub

    ''' <summary>
    ''' Unlike NA.FetchObject, this does not call Read, because the caller's loop has already moved
    ''' to the row.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As SafeDataReader)

        _addCode = dr.GetString("ADD_CODE").Trim
        _lookup = dr.GetString("LOOKUP").Trim
        _address1 = dr.GetString("ADDRESS_1").Trim
        _address2 = dr.GetString("ADDRESS_2").Trim
        _address3 = dr.GetString("ADDRESS_3").Trim
        _address4 = dr.GetString("ADDRESS_4").Trim
        _address5 = dr.GetString("ADDRESS_5").Trim
        _address6 = dr.GetString("ADDRESS_6").Trim
        _telephone = dr.GetString("TELEPHONE").Trim
        _contact = dr.GetString("CONTACT").Trim
        _telex = dr.GetString("TELEX").Trim
        _eMail = dr.GetString("E_MAIL").Trim
        _webPage = dr.GetString("WEB_PAGE").Trim

    End Sub


    ''' <summary>
    ''' Adds nothing, since NAInfo has no child objects to load.
    ''' </summary>
    Private Sub FetchChildren(ByVal dr As SafeDataReader)

    End Sub

#End Region

End Class
End Namespace
