' Stand-in for SQL Server: one client connection: pre-login, login, SQL batches, RPC calls,
' transaction requests and attention, answered from the Batch interpreter.
Imports System.Net.Sockets

''' <summary>
''' Serves one client connection: it reads each TDS message, hands it by type to the Batch
''' interpreter, and sends the whole reply before reading the next. Because of that order, an
''' attention request only gets a DONE back and never cancels a running batch, as SQL Server would.
''' Unlike SQL Server, login checks no credentials, and pre-login always refuses encryption. Every
''' error goes out as number 50000 with severity 16 whatever its cause, and the transaction
''' descriptor sent back is the current thread's id.
''' </summary>
Public Class TdsSession
    Private ReadOnly _client As TcpClient
    Private ReadOnly _stream As NetworkStream
    Private ReadOnly _batch As Batch
    Private _packetSize As Integer = 4096

    Public Sub New(ByVal client As TcpClient, ByVal store As Store)
        _client = client
        _stream = client.GetStream
        _batch = New Batch(store)
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte
                Dim message As Byte() = ReadMessage(type)
                If message Is Nothing Then Exit Do
                Dim w As New TdsWriter
                Select Case type
                    Case &H12 : PreLogin(w)
                    Case &H10 : Login(New TdsReader(message), w)
                    Case &H1 : SqlBatch(New TdsReader(message), w)
                    Case &H3 : Rpc(New TdsReader(message), w)
                    Case &HE : Transaction(New TdsReader(message), w)
                    Case &H6 : w.Done(&HFD, TdsWriter.DoneAttention, 0)
                    Case Else
                        w.Message(&HAA, 50000, 16, "Unsupported TDS message type " & type, Nothing)
                        w.Done(&HFD, TdsWriter.DoneError, 0)
                End Select
                w.Send(_stream, _packetSize)
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine(ex)
        Finally
            _batch.Close()
            _client.Close()
        End Try
    End Sub

    ''' <summary>Reads packets until one has the end-of-message bit; Nothing when the client left.</summary>
    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim ms As New MemoryStream
        Do
            Dim header As Byte() = ReadExactly(8)
            If header Is Nothing Then Return Nothing
            type = header(0)
            Dim length As Integer = (CInt(header(2)) << 8) Or header(3)
            Dim body As Byte() = ReadExactly(length - 8)
            If body Is Nothing Then Return Nothing
            ms.Write(body, 0, body.Length)
            If (header(1) And 1) = 1 Then Return ms.ToArray
        Loop
    End Function

    Private Function ReadExactly(ByVal count As Integer) As Byte()
        Dim b(count - 1) As Byte
        Dim got As Integer = 0
        While got < count
            Dim n As Integer = _stream.Read(b, got, count - got)
            If n <= 0 Then Return Nothing
            got += n
        End While
        Return b
    End Function

    ''' <summary>Answers with version 11.0 and ENCRYPT_NOT_SUP, so that no TLS is used.</summary>
    Private Sub PreLogin(ByVal w As TdsWriter)
        ' Options: VERSION (6 bytes), ENCRYPTION (1), INSTOPT (1), MARS (1), then the terminator.
        Dim options As Byte()() = {New Byte() {11, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0}}
        Dim tokens As Byte() = {0, 1, 2, 4}
        Dim offset As Integer = tokens.Length * 5 + 1
        For i As Integer = 0 To tokens.Length - 1
            w.Byte1(tokens(i)) : w.Byte1(CByte(offset >> 8)) : w.Byte1(CByte(offset And &HFF))
            w.Byte1(0) : w.Byte1(CByte(options(i).Length))
            offset += options(i).Length
        Next
        w.Byte1(&HFF)
        For Each o As Byte() In options
            w.Bytes(o)
        Next
    End Sub

    ''' <summary>Accepts any user; switches to the catalog the login names.</summary>
    Private Sub Login(ByVal r As TdsReader, ByVal w As TdsWriter)
        r.Position = 8
        Dim requested As Integer = r.Int4()
        ' The offset/length pairs start at 36; the database is the ninth pair.
        r.Position = 36 + 8 * 4
        Dim dbOffset As Integer = r.UShort2(), dbLength As Integer = r.UShort2()
        r.Position = dbOffset
        Dim database As String = r.Chars(dbLength)
        If database = String.Empty Then database = "master"
        If requested >= 512 AndAlso requested <= 32767 Then _packetSize = requested
        w.EnvChange(1, database, "master")
        w.Sized(&HE3, Sub(e)
                          e.Byte1(7) : e.Byte1(5) : e.Bytes(TdsWriter.Collation) : e.Byte1(0)
                      End Sub)
        w.EnvChange(2, "us_english", String.Empty)
        w.Sized(&HAD, Sub(e)
                          e.Byte1(1) : e.Bytes({&H74, 0, 0, 4}) : e.BVarChar("Microsoft SQL Server") : e.Bytes({11, 0, 0, 0})
                      End Sub)
        w.EnvChange(4, CStr(_packetSize), "4096")
        w.Done(&HFD, 0, 0)
    End Sub

    Private Sub SqlBatch(ByVal r As TdsReader, ByVal w As TdsWriter)
        r.SkipAllHeaders()
        Dim text As String = r.Chars((r.Length - r.Position) \ 2)
        Dim outcome As Batch.Outcome = _batch.RunText(text, Nothing)
        WriteResults(w, outcome, False)
        w.Done(&HFD, If(outcome.ErrorText IsNot Nothing, TdsWriter.DoneError, 0), 0)
    End Sub

    ''' <summary>One or more RPC calls: sp_executesql by id or name, or a stored procedure by name.</summary>
    Private Sub Rpc(ByVal r As TdsReader, ByVal w As TdsWriter)
        r.SkipAllHeaders()
        Do While Not r.AtEnd
            Dim nameLength As Integer = r.UShort2()
            Dim procName As String
            If nameLength = &HFFFF Then
                Dim id As Integer = r.UShort2()
                procName = If(id = 10, "sp_executesql", "proc#" & id)
            Else
                procName = r.Chars(nameLength)
            End If
            r.UShort2()
            Dim args As New List(Of Batch.Argument)
            Do While Not r.AtEnd
                Dim marker As Byte = r.Byte1()
                If marker = &H80 OrElse marker = &HFF OrElse marker = &HFE Then Exit Do
                r.Position -= 1
                Dim a As New Batch.Argument
                a.Name = r.Chars(r.Byte1())
                Dim status As Byte = r.Byte1()
                a.IsOutput = (status And 1) = 1
                a.IsDefault = (status And 2) = 2
                a.Type = SqlType.ReadInfo(r)
                a.Value = a.Type.ReadValue(r)
                args.Add(a)
            Loop
            Dim outcome As Batch.Outcome = _batch.RunProcedure(procName, args)
            WriteResults(w, outcome, True)
            If outcome.ErrorText Is Nothing Then
                w.Byte1(&H79) : w.Int4(0)
                Dim ordinal As Integer = 0
                For Each a As Batch.Argument In args
                    If a.IsOutput Then w.ReturnValue(ordinal, a.Name, a.Type, a.Value)
                    ordinal += 1
                Next
            End If
            w.Done(&HFE, If(outcome.ErrorText IsNot Nothing, TdsWriter.DoneError, 0), 0)
        Loop
    End Sub

    ''' <summary>Result sets and row counts, then the error if one stopped the run.</summary>
    Private Sub WriteResults(ByVal w As TdsWriter, ByVal outcome As Batch.Outcome, ByVal inProc As Boolean)
        Dim doneToken As Byte = If(inProc, CByte(&HFF), CByte(&HFD))
        For Each item As Object In outcome.Items
            Dim rs As ResultSet = TryCast(item, ResultSet)
            If rs IsNot Nothing Then
                w.Columns(rs.Names, rs.Types)
                For Each row As Object() In rs.Rows
                    w.Row(row, rs.Types)
                Next
                w.Done(doneToken, TdsWriter.DoneMore Or TdsWriter.DoneCount, rs.Rows.Count, &HC1)
            ElseIf TypeOf item Is Long Then
                w.Done(doneToken, TdsWriter.DoneMore Or TdsWriter.DoneCount, CLng(item), &HC5)
            End If
        Next
        If outcome.ErrorText IsNot Nothing Then
            w.Message(&HAA, 50000, 16, outcome.ErrorText, outcome.ErrorProcedure)
        End If
    End Sub

    ''' <summary>Transaction manager requests: begin (5), commit (7), rollback (8).</summary>
    Private Sub Transaction(ByVal r As TdsReader, ByVal w As TdsWriter)
        r.SkipAllHeaders()
        Dim request As Integer = r.UShort2()
        Dim descriptor As Byte() = BitConverter.GetBytes(CLng(Threading.Thread.CurrentThread.ManagedThreadId))
        Dim outcome As Batch.Outcome = _batch.RunText(If(request = 5, "BEGIN TRANSACTION", If(request = 7, "COMMIT", "ROLLBACK")), Nothing)
        If outcome.ErrorText IsNot Nothing Then
            w.Message(&HAA, 50000, 16, outcome.ErrorText, Nothing)
            w.Done(&HFD, TdsWriter.DoneError, 0)
            Return
        End If
        w.Sized(&HE3, Sub(e)
                          e.Byte1(CByte(If(request = 5, 8, If(request = 7, 9, 10))))
                          If request = 5 Then e.Byte1(8) : e.Bytes(descriptor) : e.Byte1(0) Else e.Byte1(0) : e.Byte1(8) : e.Bytes(descriptor)
                      End Sub)
        w.Done(&HFD, 0, 0)
    End Sub
End Class
