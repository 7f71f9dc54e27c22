Imports Csla
Imports velvatix.Helper

Namespace LA

    ''' <summary>
    ''' Transaction Details (Journal AJP) Information
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class JPInfo
        Inherits ReadOnlyBase(Of JPInfo)

        ''' <summary>
        ''' Schema resource name of all fields
        ''' </summary>
        Public Const RES_SchemaJPInfo As String = "SCHEMAJPInfo"
        ' ========== These regular expressions are from Journal03 class
        ' Exactly begin with = sign
        Private Const regexFormular As String = "^\="
        ' @ followed by any number of digits
        Private Const regexLinkLine As String = "@[0-9]+"
        ' any decimal characters, exactly end with R or r
        Private Const regexRatio As String = "[0-9,\.,\.]+[R,r]"
        ' Any decimal characters, not required to end with specific character
        Private Const regexDecimalPart As String = "[0-9,\.,\.]+"
        ' Any decimal characters, exactly end with % sign
        Private Const regexPercent As String = "[0-9,\.,\,]+\%"
        ' Any decimal number, with number group and decimal separator
        Private Const regexDecimalNumber As String = "^[0-9,\.,\,]+$"


        ' ========== Screen field definitions
        Private _jrnalType As String = String.Empty
        ''' <summary>
        ''' Code is the journal type. It is the only value this object loads.
        ''' </summary>
        Public ReadOnly Property Code() As String
            Get
                Return _jrnalType
            End Get
        End Property

        ''' <summary>
        ''' Always empty; no lookup or description is held.
        ''' </summary>
        Public ReadOnly Property LookUp() As String
            Get
                Return String.Empty
            End Get
        End Property


        Public ReadOnly Property Description() As String
            Get
                Return String.Empty
            End Get
        End Property
        ' ========== Business & validation rules
        ''' <summary>
        ''' Table Code must show as Key in this class
        ''' </summary>
        Protected Overrides Function GetIdValue() As Object
            Return _jrnalType
        End Function

        ''' <summary>
        ''' Orders by journal type alone, returning -1, 1 or 0.
        ''' </summary>
        Public Function CompareTo(ByVal ID As Object) As Integer
            If _jrnalType < ID Then
                Return -1
            ElseIf _jrnalType > ID Then
                Return 1
            Else
                Return 0
            End If
        End Function


#Region " Factory Methods "

        Friend Shared Function GetJPInfo(ByVal dr As Csla.Data.SafeDataReader) As JPInfo
            Return New JPInfo(dr)
        End Function

        ''' <summary>
        ''' Builds an entry for a journal type without reading the database, for a code that has no
        ''' row.
        ''' </summary>
        Friend Shared Function EmptyJPInfo(ByVal JPCode) As JPInfo
            Dim ret As New JPInfo
            ret._jrnalType = JPCode
            Return ret
        End Function

#End Region

#Region " Data Access "

        Private Sub New(ByVal dr As Csla.Data.SafeDataReader)
            Fetch(dr)
        End Sub

        ''' <summary>
        ''' Used only by EmptyJPInfo, which sets the journal type itself.
        ''' </summary>
        Private Sub New()
        End Sub

        Private Sub Fetch(ByVal dr As Csla.Data.SafeDataReader)
            ' Value properties
            FetchObject(dr)

        End Sub
        Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)
            ' Only the JrnalType column is read; any other columns in the row are ignored.
            _jrnalType = dr.GetString("JrnalType").Trim
        End Sub

#End Region

    End Class
End Namespace
