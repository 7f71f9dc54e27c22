' Describes one field of a fixed-position record, built from the attributes of a single XML
' element, and maps it to a column name and a SQL type text. The constructor reads every value
' once and trims the string values. After that the read-only properties only derive results from
' these stored values.
Imports velvatix.Helper
<Serializable _
 > Friend Class ClassField

    Private Const XML_fID As String = "id"
    Private Const XML_isPK As String = "isPK"
    Private Const XML_Type As String = "type"
    Private Const XML_Start As String = "start"
    Private Const XML_Len As String = "len"
    Private Const XML_Required As String = "required"
    Private Const XML_Regex As String = "regex"
    Private Const XML_row As String = "field"

    Private _fID As String = String.Empty
    Private _isPK As String = String.Empty
    Private _start, _len As Integer
    Private _ftype As String = String.Empty
    Private _required As String = String.Empty
    Private _regexPattern As String = String.Empty

    Public ReadOnly Property FieldID As String
        Get
            Return _fID
        End Get
    End Property

    ''' <summary>
    ''' Compares against the upper-cased flag, so both "y" and "Y" mark a primary key; any other
    ''' text, or no attribute, gives False.
    ''' </summary>
    Public ReadOnly Property isPK As Boolean
        Get
            Return StrUtilities.Nz(_isPK, String.Empty).ToUpper = "Y"
        End Get
    End Property

    ''' <summary>
    ''' Turns an underscore-separated id into camel-style text by upper-casing each character that
    ''' follows an underscore and then dropping every underscore; for example "order_no" matches
    ''' "_n", becomes "order_No" and returns "orderNo".
    ''' </summary>
    Public ReadOnly Property FieldName As String
        Get
            Dim rs As String = _fID
            For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(rs, "_[A-Z,a-z,0-9]")
                ' String.Replace swaps every copy of the matched text, not only the one at this
                ' match's position, so a repeated "_x" is handled once for all its copies.
                rs = rs.Replace(m.Value, m.Value.ToUpper)
            Next
            Return rs.Replace("_", String.Empty)
        End Get
    End Property
    Public ReadOnly Property Start As Integer
        Get
            Return _start
        End Get
    End Property

    Public ReadOnly Property Len As Integer
        Get
            Return _len
        End Get
    End Property

    ''' <summary>
    ''' Gives a SQL type text; the string kinds and the decimal kind get the stored length appended,
    ''' so "varchar" with len 20 gives "varchar(20)", and "Decimal" with len 8 gives "numeric(8)".
    ''' </summary>
    Public ReadOnly Property FType As String
        Get
            Select Case _ftype
                Case "char"
                    Return String.Format("char({0})", _len)
                Case "nchar"
                    Return String.Format("nchar({0})", _len)
                Case "varchar"
                    Return String.Format("varchar({0})", _len)
                Case "nvarchar"
                    Return String.Format("nvarchar({0})", _len)
                Case "Decimal", "dec"
                    Return String.Format("numeric({0})", _len)
                Case "Integer", "int"
                    Return "int"
                ' Date-like and period-like kinds are stored as integer columns, the same as plain
                ' integers.
                Case "SD", "SmartDate"
                    Return "int"
                Case "SP", "SmartPeriod"
                    Return "int"
                ' An unrecognised type name is passed through unchanged, which keeps any SQL type
                ' written in full in the XML.
                Case Else
                    Return _ftype
            End Select

        End Get
    End Property

    Public ReadOnly Property Required As Boolean
        Get
            Return StrUtilities.Nz(_required, String.Empty).ToUpper = "Y"
        End Get
    End Property

    Public ReadOnly Property RegexPattern As String
        Get
            Return _regexPattern
        End Get
    End Property

    Public Sub New(xmlData As XElement)
        _fID = StrUtilities.DNz(xmlData.@id, String.Empty).Trim
        _ftype = StrUtilities.DNz(xmlData.@type, String.Empty).Trim
        _isPK = StrUtilities.DNz(xmlData.@isPK, String.Empty).Trim
        ' Start and length use 0 as the fallback instead of an empty string, so they stay numeric.
        _start = StrUtilities.DNz(xmlData.@start, 0)
        _len = StrUtilities.DNz(xmlData.@len, 0)
        _required = StrUtilities.DNz(xmlData.@required, String.Empty).Trim
        _regexPattern = StrUtilities.DNz(xmlData.@regex, String.Empty).Trim
    End Sub

End Class
