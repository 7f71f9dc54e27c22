' Holds one read-only PDX row keyed by PDX number and school ID. GetPDXInfo builds it from a
' psmPDX data row, and EmptyPDXInfo builds a key-only probe. The identity string "pdxNo:schoolID"
' produced by GetIdValue is the form CompareTo parses, so lookups can pass either another PDXInfo
' or a raw id string and compare the same text. Service type and PDX type are not stored columns;
' they are cut out of fixed positions of the title when the row is loaded.
Imports System.Text.RegularExpressions
Imports Csla
Imports velvatix.Helper

<Serializable()> _
Public Class PDXInfo
    Inherits ReadOnlyBase(Of PDXInfo)
    Implements IComparable

    Private _dtb As String = String.Empty
    Private _pdxNo As String = String.Empty
    Private _schoolID As String = String.Empty
    Private _stcode As String = String.Empty
    Private _amount As Decimal
    Private _title As String = String.Empty
    Private _descriptn As String = String.Empty
    Private _entry As String = String.Empty
    Private _entryDate As velvatix.Helper.SmartDate = Nothing
    Private _status As PDXStatus
    Private _aprroved As String = String.Empty
    Private _apprDate As velvatix.Helper.SmartDate = Nothing
    Private _apprComments As String = String.Empty
    Private _reference As String = String.Empty
    Private _serviceType As String = String.Empty
    Private _schoolYear As String = String.Empty
    Private _pdxType As String = String.Empty

    Public ReadOnly Property Dtb() As String
        Get
            Return _dtb
        End Get
    End Property

    Public ReadOnly Property PdxNo() As String
        Get
            Return _pdxNo
        End Get
    End Property

    Public ReadOnly Property Schoolid() As String
        Get
            Return _schoolID
        End Get
    End Property

    Public ReadOnly Property Stcode() As String
        Get
            Return _stcode
        End Get
    End Property

    Public ReadOnly Property Amount() As Decimal
        Get
            Return _amount
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            Return _title
        End Get
    End Property

    Public ReadOnly Property Descriptn() As String
        Get
            Return _descriptn
        End Get
    End Property

    Public ReadOnly Property Entry() As String
        Get
            Return _entry
        End Get
    End Property

    Public ReadOnly Property EntryDate() As Date
        Get
            Return _entryDate.Date
        End Get
    End Property

    Public ReadOnly Property Status() As PDXStatus
        Get
            Return _status
        End Get
    End Property

    Public ReadOnly Property Aprroved() As String
        Get
            Return _aprroved
        End Get
    End Property

    Public ReadOnly Property ApprDate() As Date
        Get
            Return _apprDate.Date
        End Get
    End Property

    Public ReadOnly Property ApprComments() As String
        Get
            Return _apprComments
        End Get
    End Property

    Public ReadOnly Property Reference() As String
        Get
            Return _reference
        End Get
    End Property

    Protected Overrides Function GetIdValue() As Object
        ' Both parts are trimmed, so a row with padded key columns and a probe built from
        ' untrimmed arguments yield the same id; for example "P1 " and "05" give "P1:05".
        Return String.Format("{0}:{1}", _pdxNo.Trim, _schoolID.Trim)
    End Function

    ''' <summary>
    ''' Accepts any object whose ToString gives an id in the GetIdValue form. A PDXInfo passed in
    ''' works because CSLA's ToString returns the id value. The text must contain a colon so that a
    ''' second match exists.
    ''' </summary>
    Public Function CompareTo(ByVal IDObject As Object) As Integer Implements IComparable.CompareTo
        Dim id As String = IDObject.ToString
        ' The second alternative takes the text from the start up to the first colon, and the
        ' first takes each run after a colon. "P1:05" yields "P1" then "05", and ":05" still
        ' yields an empty first match followed by "05".
        Dim parts As MatchCollection = Regex.Matches(id, "(?<=[\:])[^\:]*|^[^\:]*")
        Dim idPdxNo As String = parts(0).Value.Trim
        Dim idSchool As String = parts(1).Value.Trim
        ' Ordering is by PDX number first and by school ID only when the numbers are equal.
        If _pdxNo.Trim < idPdxNo Then
            Return -1
        ElseIf _pdxNo.Trim > idPdxNo Then
            Return 1
        ElseIf _schoolID.Trim < idSchool Then
            Return -1
        ElseIf _schoolID.Trim > idSchool Then
            Return 1
        Else
            Return 0
        End If
    End Function

    Public ReadOnly Property Code() As String
        Get
            Return _pdxNo
        End Get
    End Property

    Public ReadOnly Property LookUp() As String
        Get
            Return _schoolID
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return _descriptn
        End Get
    End Property

    Public ReadOnly Property ServiceType() As String
        Get
            Return _serviceType
        End Get
    End Property

    ''' <summary>
    ''' Returns the reference value, which the loader also copies into the school-year field.
    ''' </summary>
    Public ReadOnly Property SchoolYear() As String
        Get
            Return _reference
        End Get
    End Property

    Public ReadOnly Property PdxType() As String
        Get
            Return _pdxType
        End Get
    End Property

    Friend Shared Function GetPDXInfo(ByVal dr As psmPDX) As PDXInfo
        Return New PDXInfo(dr)
    End Function

    ''' <summary>
    ''' Sets only the two key fields and leaves every other field at its default; callers use the
    ''' result as a lookup probe and as the not-found result.
    ''' </summary>
    Friend Shared Function EmptyPDXInfo(Optional ByVal pPdxNo As String = "", Optional ByVal pSchoolid As String = "") As PDXInfo
        Dim info As New PDXInfo
        With info
            ._pdxNo = pPdxNo
            ._schoolID = pSchoolid
        End With
        Return info
    End Function

    Private Sub New(ByVal _PDX As psmPDX)
        _dtb = _PDX.DTB.Trim
        _pdxNo = _PDX.PDX_NO.Trim
        _schoolID = _PDX.SchoolID.Trim
        _stcode = _PDX.STCODE.Trim
        _amount = _PDX.AMOUNT
        _title = _PDX.TITLE.Trim
        _descriptn = _PDX.DESCRIPTN.Trim
        _pdxType = velvatix.Helper.Str.FitRight(_title, 30, " "c).Trim
        ' Padding to 45 first makes Right take title characters 31 to 45. A 20-character title
        ' gives 15 spaces and so an empty service type, while a 50-character title gives
        ' characters 36 to 50.
        _serviceType = Right(_title.PadRight(45), 15).Trim
        _entry = _PDX.ENTRY.Trim
        _entryDate.Text = CStr(_PDX.ENTRY_DATE)
        _status = CType(_PDX.STATUS, PDXStatus)
        _aprroved = _PDX.APRROVED.Trim
        _apprDate.Text = CStr(_PDX.APPR_DATE)
        _apprComments = _PDX.APPR_COMMENTS.Trim
        _reference = _PDX.REFERENCE.Trim
        _schoolYear = _PDX.REFERENCE.Trim
    End Sub

    ''' <summary>
    ''' The private parameterless constructor means only EmptyPDXInfo creates key-only objects.
    ''' </summary>
    Private Sub New()
    End Sub

End Class
