' Holds one column's name, declared data type, maximum length and key flag, which DBTable and
' DBView fill in from INFORMATION_SCHEMA rows. It also maps the data type to a short code that
' goes into the generated schema XML.
Option Strict On
Public Class DBColumn

    Public _colName As String
    Public _colType As String
    Public _len As Integer
    Public _isPrimaryKey As Boolean

    Public Sub New()
        _colName = String.Empty
        _colType = String.Empty
    End Sub

    Public ReadOnly Property SchemaType() As String
        Get
            Dim ctyp As String = _colType.ToLower
            ' Matching ignores case because of ToLower. Any type not listed, such as datetime or
            ' bit, falls through to an empty string.
            Select Case ctyp
                Case "char", "varchar"
                    Return "strin"
                Case "text"
                    Return "txt"
                Case "nchar", "nvarchar"
                    Return "uni"
                Case "ntext"
                    Return "txtu"
                Case "decimal"
                    Return "N"
                Case "int", "smallint"
                    Return "N1"
                Case "image"
                    Return "image"
            End Select
            Return String.Empty
        End Get
    End Property
    Public ReadOnly Property IsPrimaryKey() As Boolean
        Get
            Return Me._isPrimaryKey
        End Get
    End Property

End Class
