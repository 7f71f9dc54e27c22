' A holder for one field of a user-table schema. It mirrors the attributes of the field element in
' UTD's schema template, keeps each value as text, and turns length, start, key and read-only
' flags into typed values when they are read.
Imports velvatix.Helper

Namespace TM
    Public Class UserTableField
        Public _fieldId As String = String.Empty
        Public _fieldType As String = String.Empty
        Public _caption As String = String.Empty
        Public _lookup As String = String.Empty
        Public _validationRegex As String = String.Empty
        Public _sample As String = String.Empty
        Friend _readonly As String = String.Empty
        ''' <summary>
        ''' By default a field starts at 0 and is 15 long. Len and Start pass the text through Nz
        ''' with "0" as the fallback, then convert it with ToInteger.
        ''' </summary>
        Friend _start As String = CStr(0)
        Friend _len As String = CStr(15)
        ''' <summary>
        ''' The Friend fields can be assigned only within this assembly, which leaves callers
        ''' outside it the read-only typed properties.
        ''' </summary>
        Friend _isPK As String = String.Empty

        Public ReadOnly Property Len() As Integer
            Get
                Return StrUtilities.Nz(_len, CStr(0)).ToInteger
            End Get
        End Property

        Public ReadOnly Property Start() As Integer
            Get
                Return StrUtilities.Nz(_start, CStr(0)).ToInteger
            End Get
        End Property

        Public ReadOnly Property IsPK() As Boolean
            Get
                ' The match is case-sensitive, so only an upper-case "Y" counts, unlike UTD's
                ' flags, which ignore case.
                Return _isPK.Equals("Y")
            End Get
        End Property

        Public ReadOnly Property IsReadonly() As Boolean
            Get
                Return _readonly.Equals("Y")
            End Get
        End Property

    End Class
End Namespace
