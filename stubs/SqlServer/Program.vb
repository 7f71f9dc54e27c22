' Stand-in for SQL Server: starts the TDS listener on 127.0.0.1 over one SQLite file.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Module Program

    ''' <summary>
    ''' SqlServer.exe [port] [database file]: listens on 127.0.0.1 only; port 1433 and Lanletec.db
    ''' when not given. Prints "listening on PORT" once it accepts connections.
    ''' </summary>
    Public Function Main(ByVal args As String()) As Integer
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 1433)
        Dim file As String = If(args.Length > 1, args(1), "Lanletec.db")
        Dim store As New Store(file)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("listening on " & CType(listener.LocalEndpoint, IPEndPoint).Port)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Call New TdsSession(client, store).Run())
            t.IsBackground = True
            t.Start()
        Loop
    End Function

End Module
