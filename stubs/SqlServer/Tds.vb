' Stand-in for SQL Server: reading TDS requests and writing TDS token streams (MS-TDS 7.4).

''' <summary>Reads a whole request message, little-endian, from its packets' payload.</summary>
Public Class TdsReader
    Private ReadOnly _data As Byte()
    Public Position As Integer

    Public Sub New(ByVal data As Byte())
        _data = data
    End Sub

    Public ReadOnly Property Length As Integer
        Get
            Return _data.Length
        End Get
    End Property

    Public ReadOnly Property AtEnd As Boolean
        Get
            Return Position >= _data.Length
        End Get
    End Property

    Public Function Byte1() As Byte
        Position += 1
        Return _data(Position - 1)
    End Function

    Public Function UShort2() As Integer
        Position += 2
        Return _data(Position - 2) Or (CInt(_data(Position - 1)) << 8)
    End Function

    Public Function Int4() As Integer
        Position += 4
        Return BitConverter.ToInt32(_data, Position - 4)
    End Function

    Public Function Int8() As Long
        Position += 8
        Return BitConverter.ToInt64(_data, Position - 8)
    End Function

    Public Function Bytes(ByVal count As Integer) As Byte()
        Dim b(count - 1) As Byte
        Array.Copy(_data, Position, b, 0, count)
        Position += count
        Return b
    End Function

    ''' <summary>UTF-16 text of a given number of characters.</summary>
    Public Function Chars(ByVal count As Integer) As String
        Return Encoding.Unicode.GetString(Bytes(count * 2))
    End Function

    ''' <summary>Skips ALL_HEADERS, which batches, RPCs and transaction requests start with.</summary>
    Public Sub SkipAllHeaders()
        Dim total As Integer = BitConverter.ToInt32(_data, Position)
        Position += total
    End Sub
End Class

''' <summary>Collects a reply's tokens, then sends them as packets of type 4 (tabular result).</summary>
Public Class TdsWriter
    Private ReadOnly _buffer As New MemoryStream
    ''' <summary>SQL_Latin1_General_CP1_CI_AS: LCID 0x0409, case-insensitive, sort order 52.</summary>
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Public Sub Byte1(ByVal b As Byte)
        _buffer.WriteByte(b)
    End Sub

    Public Sub UShort2(ByVal v As Integer)
        Byte1(CByte(v And &HFF)) : Byte1(CByte((v >> 8) And &HFF))
    End Sub

    Public Sub Int4(ByVal v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub

    Public Sub Bytes(ByVal b As Byte())
        _buffer.Write(b, 0, b.Length)
    End Sub

    ''' <summary>B_VARCHAR: a one-byte character count, then UTF-16.</summary>
    Public Sub BVarChar(ByVal s As String)
        Byte1(CByte(s.Length)) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>US_VARCHAR: a two-byte character count, then UTF-16.</summary>
    Public Sub USVarChar(ByVal s As String)
        UShort2(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>Writes a token whose body is given by a sub, with its two-byte length before it.</summary>
    Public Sub Sized(ByVal token As Byte, ByVal body As Action(Of TdsWriter))
        Dim inner As New TdsWriter
        body(inner)
        Dim b As Byte() = inner._buffer.ToArray
        Byte1(token) : UShort2(b.Length) : Bytes(b)
    End Sub

    Public Sub EnvChange(ByVal kind As Byte, ByVal newValue As String, ByVal oldValue As String)
        Sized(&HE3, Sub(w)
                        w.Byte1(kind) : w.BVarChar(newValue) : w.BVarChar(oldValue)
                    End Sub)
    End Sub

    Public Const DoneMore As Integer = &H1, DoneError As Integer = &H2, DoneCount As Integer = &H10, DoneAttention As Integer = &H20

    ''' <summary>DONE (0xFD), DONEPROC (0xFE) or DONEINPROC (0xFF) with a row count; the client adds
    ''' the counts of commands other than SELECT (0xC1) to RecordsAffected.</summary>
    Public Sub Done(ByVal token As Byte, ByVal status As Integer, ByVal rows As Long, Optional ByVal command As Integer = 0)
        Byte1(token) : UShort2(status) : UShort2(command) : Bytes(BitConverter.GetBytes(rows))
    End Sub

    ''' <summary>ERROR (0xAA) or INFO (0xAB): number, state, class, message, server, procedure, line.</summary>
    Public Sub Message(ByVal token As Byte, ByVal number As Integer, ByVal severity As Byte, ByVal text As String, ByVal proc As String)
        Sized(token, Sub(w)
                         w.Int4(number) : w.Byte1(1) : w.Byte1(severity)
                         w.USVarChar(text) : w.BVarChar("SqlServer") : w.BVarChar(If(proc, String.Empty)) : w.Int4(1)
                     End Sub)
    End Sub

    ''' <summary>COLMETADATA (0x81): every column nullable, with its type and name.</summary>
    Public Sub Columns(ByVal names As IList(Of String), ByVal types As IList(Of SqlType))
        Byte1(&H81) : UShort2(names.Count)
        For i As Integer = 0 To names.Count - 1
            Int4(0) : UShort2(&H9)
            types(i).WriteInfo(Me)
            BVarChar(names(i))
        Next
    End Sub

    Public Sub Row(ByVal values As Object(), ByVal types As IList(Of SqlType))
        Byte1(&HD1)
        For i As Integer = 0 To values.Length - 1
            types(i).WriteValue(Me, values(i))
        Next
    End Sub

    ''' <summary>RETURNVALUE (0xAC) for an OUTPUT parameter, in the type the client sent.</summary>
    Public Sub ReturnValue(ByVal ordinal As Integer, ByVal name As String, ByVal type As SqlType, ByVal value As Object)
        Byte1(&HAC) : UShort2(ordinal) : BVarChar(name) : Byte1(1) : Int4(0) : UShort2(&H9)
        type.WriteInfo(Me)
        type.WriteValue(Me, value)
    End Sub

    ''' <summary>Sends the collected tokens as one message in packets of at most packetSize bytes.</summary>
    Public Sub Send(ByVal stream As Stream, ByVal packetSize As Integer)
        Dim data As Byte() = _buffer.ToArray
        Dim offset As Integer = 0
        Dim id As Byte = 1
        Do
            Dim n As Integer = Math.Min(packetSize - 8, data.Length - offset)
            Dim last As Boolean = offset + n >= data.Length
            Dim header As Byte() = {4, If(last, CByte(1), CByte(0)), CByte(((n + 8) >> 8) And &HFF), CByte((n + 8) And &HFF), 0, 0, id, 0}
            stream.Write(header, 0, 8)
            stream.Write(data, offset, n)
            offset += n
            id = CByte((id + 1) Mod 256)
            If last Then Exit Do
        Loop
        stream.Flush()
        _buffer.SetLength(0)
    End Sub
End Class
