' Stand-in for SQL Server: a column's or parameter's T-SQL type, read from a declaration or from the
' wire, and written to the wire as TYPE_INFO and values.
Imports System.Numerics

Public Class SqlType
    Public Name As String = "nvarchar"
    ''' <summary>Characters for text, bytes for binary, bytes for fixed numbers; -1 for (max).</summary>
    Public Size As Integer = 4000
    Public Precision As Byte = 18
    Public Scale As Byte = 0

    Private Shared ReadOnly Epoch1900 As New DateTime(1900, 1, 1)

    ''' <summary>Reads a declared type such as "nvarchar(50)", "decimal(18, 2)", "int" or "INTEGER".</summary>
    Public Shared Function Parse(ByVal declared As String) As SqlType
        Dim t As New SqlType
        Dim text As String = If(declared, String.Empty).Trim.ToLowerInvariant
        Dim args As String() = {}
        Dim p As Integer = text.IndexOf("("c)
        If p >= 0 Then
            args = text.Substring(p + 1).TrimEnd(")"c, " "c).Split(","c)
            text = text.Substring(0, p).Trim
        End If
        t.Name = If(text = "integer", "int", text)
        Select Case t.Name
            Case "int" : t.Size = 4
            Case "bigint" : t.Size = 8
            Case "smallint" : t.Size = 2
            Case "tinyint" : t.Size = 1
            Case "decimal", "numeric"
                If args.Length > 0 Then t.Precision = CByte(args(0).Trim)
                If args.Length > 1 Then t.Scale = CByte(args(1).Trim)
            Case "text", "ntext", "image", "xml" : t.Size = -1
            Case "char", "varchar", "nchar", "nvarchar", "binary", "varbinary"
                t.Size = If(args.Length > 0 AndAlso args(0).Trim <> "max", CInt(args(0).Trim), If(args.Length > 0, -1, 1))
        End Select
        Return t
    End Function

    Public ReadOnly Property IsText As Boolean
        Get
            Return Not IsBinary AndAlso Array.IndexOf({"int", "bigint", "smallint", "tinyint", "bit", "decimal", "numeric", "money", "smallmoney", "float", "real",
                                                       "datetime", "smalldatetime", "date", "datetime2", "uniqueidentifier"}, Name) < 0
        End Get
    End Property

    Public ReadOnly Property IsBinary As Boolean
        Get
            Return Name = "binary" OrElse Name = "varbinary" OrElse Name = "image" OrElse Name = "timestamp"
        End Get
    End Property

    Public ReadOnly Property IsDate As Boolean
        Get
            Return Name.StartsWith("date") OrElse Name = "smalldatetime"
        End Get
    End Property

    ''' <summary>Long text and binary go as PLP (partially length-prefixed) values.</summary>
    Private ReadOnly Property IsPlp As Boolean
        Get
            Return (IsText OrElse IsBinary) AndAlso (Size < 0 OrElse Size > If(IsText, 4000, 8000))
        End Get
    End Property

    ''' <summary>The type a value without a declared type takes.</summary>
    Public Shared Function OfValue(ByVal v As Object) As SqlType
        If TypeOf v Is Long Then
            Dim l As Long = CLng(v)
            Return Parse(If(l >= Integer.MinValue AndAlso l <= Integer.MaxValue, "int", "bigint"))
        End If
        If TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then Return Parse("int")
        If TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal Then
            ' Reals without a declared type go as decimal, as T-SQL's sums of decimal columns do;
            ' the scale is the value's own.
            Dim text As String = Values.Text(v)
            Return Parse("decimal(38," & If(text.Contains("."), Math.Min(10, text.Length - text.IndexOf("."c) - 1), 0) & ")")
        End If
        If TypeOf v Is Boolean Then Return Parse("bit")
        If TypeOf v Is DateTime Then Return Parse("datetime")
        If TypeOf v Is Guid Then Return Parse("uniqueidentifier")
        If TypeOf v Is Byte() Then Return Parse("varbinary(max)")
        If TypeOf v Is String AndAlso CStr(v).Length > 4000 Then Return Parse("nvarchar(max)")
        Return Parse("nvarchar(4000)")
    End Function

    ''' <summary>Writes TYPE_INFO as COLMETADATA and RETURNVALUE carry it.</summary>
    Public Sub WriteInfo(ByVal w As TdsWriter)
        Select Case Name
            Case "int", "bigint", "smallint", "tinyint" : w.Byte1(&H26) : w.Byte1(CByte(Size))
            Case "bit" : w.Byte1(&H68) : w.Byte1(1)
            Case "decimal", "numeric" : w.Byte1(&H6A) : w.Byte1(17) : w.Byte1(Precision) : w.Byte1(Scale)
            ' smallmoney is described with length 8 like money, while SQL Server sends it as
            ' MONEYN of length 4.
            Case "money", "smallmoney" : w.Byte1(&H6E) : w.Byte1(8)
            Case "float" : w.Byte1(&H6D) : w.Byte1(8)
            Case "real" : w.Byte1(&H6D) : w.Byte1(4)
            ' date, datetime2 and smalldatetime all go out as 8-byte DATETIMN, and their values
            ' take datetime's form in WriteValue. SQL Server instead describes date and datetime2
            ' with their own type codes, and smalldatetime as DATETIMN of length 4.
            Case "datetime", "smalldatetime", "date", "datetime2" : w.Byte1(&H6F) : w.Byte1(8)
            Case "uniqueidentifier" : w.Byte1(&H24) : w.Byte1(16)
            Case Else
                If IsBinary Then
                    ' binary, image and timestamp are all described as varbinary, whereas SQL
                    ' Server sends each of them with its own type code.
                    w.Byte1(&HA5) : w.UShort2(If(IsPlp, &HFFFF, Size))
                Else
                    ' Every other type, including char, varchar, text and xml, is described as
                    ' nvarchar with the fixed collation. SQL Server sends char and varchar with
                    ' their own codes and one byte per character.
                    w.Byte1(&HE7) : w.UShort2(If(IsPlp, &HFFFF, Math.Max(Size, 1) * 2)) : w.Bytes(TdsWriter.Collation)
                End If
        End Select
    End Sub

    ''' <summary>Writes one value in this type; Nothing or DBNull writes NULL.</summary>
    Public Sub WriteValue(ByVal w As TdsWriter, ByVal v As Object)
        Dim isNull As Boolean = v Is Nothing OrElse IsDBNull(v)
        Dim g As Guid
        ' A value that the type can't hold (text in a number column, say) goes as NULL.
        If Not isNull AndAlso Not IsText AndAlso Not IsBinary AndAlso Not IsDate Then
            isNull = If(Name = "uniqueidentifier", Not TypeOf v Is Guid AndAlso Not Guid.TryParse(Values.Text(v), g), Not Values.Number(v).HasValue)
        End If
        Select Case Name
            Case "int", "bigint", "smallint", "tinyint"
                If isNull Then w.Byte1(0) : Return
                w.Byte1(CByte(Size))
                Dim l As Long = CLng(Values.Dec(v))
                For i As Integer = 0 To Size - 1
                    w.Byte1(CByte((l >> (8 * i)) And &HFF))
                Next
            Case "bit"
                If isNull Then w.Byte1(0) : Return
                w.Byte1(1) : w.Byte1(If(Values.Dec(v) <> 0, CByte(1), CByte(0)))
            Case "decimal", "numeric"
                If isNull Then w.Byte1(0) : Return
                Dim d As Decimal = Decimal.Round(Values.Dec(v), Scale, MidpointRounding.AwayFromZero)
                Dim bits As Integer() = Decimal.GetBits(d)
                Dim mantissa As New BigInteger(CUInt(bits(0)) Or (CULng(CUInt(bits(1))) << 32))
                mantissa += New BigInteger(CUInt(bits(2))) << 64
                mantissa *= BigInteger.Pow(10, Scale - ((bits(3) >> 16) And &HFF))
                w.Byte1(17) : w.Byte1(If(d < 0, CByte(0), CByte(1)))
                Dim raw As Byte() = mantissa.ToByteArray
                For i As Integer = 0 To 15
                    w.Byte1(If(i < raw.Length, raw(i), CByte(0)))
                Next
            Case "money", "smallmoney"
                If isNull Then w.Byte1(0) : Return
                Dim m As Long = CLng(Decimal.Round(Values.Dec(v) * 10000D))
                w.Byte1(8) : w.Int4(CInt(m >> 32)) : w.Int4(CInt(m And &HFFFFFFFFL))
            Case "float", "real"
                If isNull Then w.Byte1(0) : Return
                Dim d As Double = Values.Number(v).Value
                If Name = "real" Then w.Byte1(4) : w.Bytes(BitConverter.GetBytes(CSng(d))) Else w.Byte1(8) : w.Bytes(BitConverter.GetBytes(d))
            Case "datetime", "smalldatetime", "date", "datetime2"
                Dim d As DateTime
                If isNull OrElse Not Values.TryDate(v, d) Then w.Byte1(0) : Return
                w.Byte1(8) : w.Int4((d.Date - Epoch1900).Days) : w.Int4(CInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3)))
            Case "uniqueidentifier"
                If isNull Then w.Byte1(0) : Return
                w.Byte1(16) : w.Bytes(If(TypeOf v Is Guid, CType(v, Guid), g).ToByteArray)
            Case Else
                Dim data As Byte() = Nothing
                If Not isNull Then data = If(IsBinary, If(TryCast(v, Byte()), Encoding.UTF8.GetBytes(Values.Text(v))), Encoding.Unicode.GetBytes(Padded(Values.Text(v))))
                If IsPlp Then
                    If data Is Nothing Then w.Int4(-1) : w.Int4(-1) : Return
                    w.Int4(data.Length) : w.Int4(0)
                    If data.Length > 0 Then w.Int4(data.Length) : w.Bytes(data)
                    w.Int4(0)
                Else
                    If data Is Nothing Then w.UShort2(&HFFFF) : Return
                    w.UShort2(data.Length) : w.Bytes(data)
                End If
        End Select
    End Sub

    ''' <summary>char(n) and nchar(n) values are padded with spaces to n, as T-SQL keeps them.</summary>
    Public Function Padded(ByVal text As String) As String
        If (Name = "char" OrElse Name = "nchar") AndAlso Size > 0 Then Return text.PadRight(Size)
        Return text
    End Function

    ''' <summary>Reads a parameter's TYPE_INFO from an RPC request.</summary>
    Public Shared Function ReadInfo(ByVal r As TdsReader) As SqlType
        Dim code As Byte = r.Byte1()
        Dim t As New SqlType With {.Size = 0}
        t.Code = code
        Select Case code
            Case &H26 : t.Size = r.Byte1() : t.Name = If(t.Size = 8, "bigint", If(t.Size = 2, "smallint", If(t.Size = 1, "tinyint", "int")))
            Case &H68 : r.Byte1() : t.Name = "bit"
            Case &H6D : t.Size = r.Byte1() : t.Name = If(t.Size = 4, "real", "float")
            Case &H6E : t.Size = r.Byte1() : t.Name = "money"
            Case &H6F : t.Size = r.Byte1() : t.Name = "datetime"
            Case &H6A, &H6C : r.Byte1() : t.Precision = r.Byte1() : t.Scale = r.Byte1() : t.Name = "decimal"
            Case &H24 : r.Byte1() : t.Name = "uniqueidentifier"
            Case &HE7, &HEF, &HA7, &HAF
                t.Size = r.UShort2() : r.Bytes(5)
                t.Name = If(code = &HE7 OrElse code = &HEF, "nvarchar", "varchar")
                If t.Size = &HFFFF Then t.Size = -1 Else If t.Name = "nvarchar" Then t.Size \= 2
            Case &HA5, &HAD : t.Size = r.UShort2() : t.Name = "varbinary" : If t.Size = &HFFFF Then t.Size = -1
            Case &H22 : r.Int4() : t.Name = "image" : t.Size = -1
            Case &H23, &H63 : r.Int4() : r.Bytes(5) : t.Name = If(code = &H23, "text", "ntext") : t.Size = -1
            Case &H28 : t.Name = "date"
            Case &H29, &H2A, &H2B : t.Scale = r.Byte1() : t.Name = If(code = &H29, "time", If(code = &H2A, "datetime2", "datetimeoffset"))
            Case &H30 : t.Name = "tinyint" : t.Size = 1
            Case &H32 : t.Name = "bit" : t.Size = 1
            Case &H34 : t.Name = "smallint" : t.Size = 2
            Case &H38 : t.Name = "int" : t.Size = 4
            Case &H7F : t.Name = "bigint" : t.Size = 8
            Case &H3E : t.Name = "float" : t.Size = 8
            Case &H3B : t.Name = "real" : t.Size = 4
            Case &H3D : t.Name = "datetime" : t.Size = 8
            Case &H3C : t.Name = "money" : t.Size = 8
            ' Parameters of unlisted types, such as xml, sql_variant or table-valued ones, are
            ' refused here, though SQL Server accepts them.
            Case Else : Throw New NotSupportedException("TDS type 0x" & code.ToString("X2"))
        End Select
        Return t
    End Function

    ''' <summary>The wire type code a parameter came with; fixed-length codes carry no length byte.</summary>
    Public Code As Byte

    ''' <summary>Reads a parameter's value in this type.</summary>
    Public Function ReadValue(ByVal r As TdsReader) As Object
        Dim len As Integer
        Select Case Code
            Case &H30, &H32, &H34, &H38, &H7F, &H3E, &H3B, &H3D, &H3C : len = Size
            Case &H22, &H23, &H63
                len = r.Int4()
                If len < 0 Then Return DBNull.Value
                Return Decode(r.Bytes(len))
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                If Size < 0 Then
                    Dim total As Long = r.Int8()
                    If total = -1 Then Return DBNull.Value
                    Dim ms As New MemoryStream
                    Do
                        Dim chunk As Integer = r.Int4()
                        If chunk = 0 Then Exit Do
                        ms.Write(r.Bytes(chunk), 0, chunk)
                    Loop
                    Return Decode(ms.ToArray)
                End If
                len = r.UShort2()
                If len = &HFFFF Then Return DBNull.Value
                Return Decode(r.Bytes(len))
            Case Else
                len = r.Byte1()
                If len = 0 Then Return DBNull.Value
        End Select
        Dim b As Byte() = r.Bytes(len)
        Select Case Name
            Case "tinyint" : Return CLng(b(0))
            Case "smallint" : Return CLng(BitConverter.ToInt16(b, 0))
            Case "int" : Return CLng(BitConverter.ToInt32(b, 0))
            Case "bigint" : Return BitConverter.ToInt64(b, 0)
            Case "bit" : Return b(0) <> 0
            Case "float" : Return BitConverter.ToDouble(b, 0)
            Case "real" : Return CDbl(BitConverter.ToSingle(b, 0))
            Case "money"
                If len = 4 Then Return BitConverter.ToInt32(b, 0) / 10000D
                Return ((CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000D
            Case "datetime"
                If len = 4 Then Return Epoch1900.AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                Return Epoch1900.AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) / 0.3))
            Case "decimal"
                Dim mag(len - 1) As Byte
                Array.Copy(b, 1, mag, 0, len - 1)
                Dim d As Decimal = CDec(New BigInteger(mag)) / CDec(BigInteger.Pow(10, Scale))
                Return If(b(0) = 0, -d, d)
            Case "uniqueidentifier" : Return New Guid(b)
            Case "date" : Return New DateTime(1, 1, 1).AddDays(b(0) Or (CInt(b(1)) << 8) Or (CInt(b(2)) << 16))
            Case "datetime2", "time", "datetimeoffset"
                Dim tlen As Integer = If(Scale <= 2, 3, If(Scale <= 4, 4, 5))
                Dim ticks As Long = 0
                For i As Integer = tlen - 1 To 0 Step -1
                    ticks = (ticks << 8) Or b(i)
                Next
                ticks *= CLng(Math.Pow(10, 7 - Scale))
                If Name = "time" Then Return New DateTime(ticks)
                ' For datetimeoffset the value read is the UTC time, and the two offset bytes that
                ' follow are not read, so the offset is lost, unlike SQL Server.
                Return New DateTime(1, 1, 1).AddDays(b(tlen) Or (CInt(b(tlen + 1)) << 8) Or (CInt(b(tlen + 2)) << 16)).AddTicks(ticks)
        End Select
        Return b
    End Function

    Private Function Decode(ByVal b As Byte()) As Object
        If IsBinary Then Return b
        If Name = "nvarchar" OrElse Name = "ntext" Then Return Encoding.Unicode.GetString(b)
        ' varchar, char and text are decoded with code page 1252, whatever collation the request
        ' carried (ReadInfo skips those five bytes). SQL Server uses the collation's code page.
        Return Encoding.GetEncoding(1252).GetString(b)
    End Function

    Public Overrides Function ToString() As String
        Select Case Name
            Case "decimal", "numeric" : Return String.Format("{0}({1},{2})", Name, Precision, Scale)
            Case "char", "varchar", "nchar", "nvarchar", "binary", "varbinary" : Return Name & "(" & If(Size < 0, "max", CStr(Size)) & ")"
        End Select
        Return Name
    End Function
End Class
