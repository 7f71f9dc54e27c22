Imports System.Xml
Imports System.Text.RegularExpressions
Imports Csla


<Serializable()> _
Public Class Field
    Inherits BusinessBase(Of Field)


    ''' <summary>
    ''' Attribute names that Fetch reads from the current "field" element; the rest of the class
    ''' never uses them.
    ''' </summary>
    Private Const XML_fID As String = "id"
    Private Const XML_Type As String = "type"
    Private Const XML_Start As String = "start"
    Private Const XML_Len As String = "len"
    Private Const XML_Required As String = "required"
    Private Const XML_Regex As String = "regex"

    ''' <summary>
    ''' The ID is trimmed when it is loaded, and GetIdValue also returns it as the object's
    ''' identity.
    ''' </summary>
    Private _fID As String = String.Empty
    Private _start, _len As Integer
    Private _ftype As String = String.Empty
    Private _required As String = String.Empty
    Private _regexPattern As String = String.Empty


    Public ReadOnly Property FieldID() As String

        Get
            Return _fID
        End Get
    End Property
    ''' <summary>
    ''' Each pass finds the first underscore followed by a letter, digit or comma, then replaces
    ''' every copy of that pair with the upper-cased character, e.g. "cust_name_1" becomes
    ''' "custName_1" and then "custName1". The loop ends because each pass removes at least one
    ''' underscore. The comma is inside the character class, so "_," becomes ",".
    ''' </summary>
    Public Overloads ReadOnly Property FieldName() As String
        Get
            Dim ReturnStr As String
            ReturnStr = _fID
            While Regex.IsMatch(ReturnStr, "_[A-Z,a-z,0-9]")
                Dim strToChange As String
                strToChange = Regex.Match(ReturnStr, "_[A-Z,a-z,0-9]").ToString
                ReturnStr = Regex.Replace(ReturnStr, strToChange, Regex.Replace(strToChange, "_", "").ToUpper)
            End While
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property Start() As Integer
        Get
            Return _start
        End Get
    End Property
    Public ReadOnly Property Len() As Integer
        Get
            Return _len
        End Get
    End Property

    ''' <summary>
    ''' Gives an empty string instead of Nothing, so callers can compare it without a null check.
    ''' </summary>
    Public ReadOnly Property FType() As String
        Get
            If String.IsNullOrEmpty(_ftype) Then
                Return String.Empty
            Else
                Return _ftype.Trim
            End If
        End Get
    End Property
    Public ReadOnly Property Required() As String
        Get
            Return _required
        End Get
    End Property
    Public ReadOnly Property RegexPattern() As String
        Get
            Return _regexPattern
        End Get
    End Property

    ''' <summary>
    ''' The framework uses this value for equality and hash codes, so two fields with the same ID
    ''' compare as equal.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return _fID
    End Function
#Region " FACTORY METHOD "


    ''' <summary>
    ''' The reader must already sit on the element to load; this method does not advance it.
    ''' </summary>
    Friend Shared Function GetField(ByVal dr As Xml.XmlTextReader) As Field

        Return New Field(dr)

    End Function

#End Region

#Region " CONSTRUCTOR "

    Private Sub New(ByVal dr As Xml.XmlTextReader)

        ' Marking the object as a child before loading ties it to a parent collection, so it
        ' cannot be saved on its own.
        MarkAsChild()
        Fetch(dr)

    End Sub


#End Region

#Region " PRIVATE METHOD "


    Private Sub Fetch(ByVal dr As Xml.XmlTextReader)


        ' Any other node leaves every value at its default, and the object is still marked old
        ' below.
        If dr.NodeType = Xml.XmlNodeType.Element And dr.Name = "field" Then
            Try
                _fID = Helper.StrUtilities.Nz(dr.GetAttribute(XML_fID), String.Empty).Trim
                _ftype = Helper.StrUtilities.Nz(dr.GetAttribute(XML_Type), String.Empty).Trim
                ' Start and length default to "0" when the attribute is missing. The result is
                ' converted implicitly to Integer, so non-numeric text raises a conversion error,
                ' which is rethrown.
                _start = Helper.StrUtilities.Nz(dr.GetAttribute(XML_Start), "0")
                _len = Helper.StrUtilities.Nz(dr.GetAttribute(XML_Len), "0")
                _required = Helper.StrUtilities.Nz(dr.GetAttribute(XML_Required), String.Empty).Trim
                _regexPattern = Helper.StrUtilities.Nz(dr.GetAttribute(XML_Regex), String.Empty).Trim

            Catch ex As Exception
                ' A bare Throw keeps the original stack trace.
                Throw
            End Try
        End If


        ' Flags the object as existing and unchanged, because it was loaded rather than created.
        MarkOld()

        Exit Sub

    End Sub

#End Region

End Class
