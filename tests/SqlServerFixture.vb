' Test fixture: starts the SQL Server stand-in (stubs/SqlServer) on a free port of 127.0.0.1 over
' a fresh SQLite file for a test collection, and stops it after.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Xunit

Public Class SqlServerFixture
    Implements IDisposable

    Public ReadOnly Port As Integer
    Public ReadOnly ConnectionString As String
    Private ReadOnly _file As String = Path.Combine(Path.GetTempPath(), "cyteria-" & Guid.NewGuid.ToString("N") & ".db")
    Private ReadOnly _server As Process

    Public Sub New()
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        ConnectionString = String.Format("Data Source=127.0.0.1,{0};Initial Catalog=Lanletec;User ID=sa;Password=x", Port)
        Dim exe As String = Path.Combine(Path.GetDirectoryName(GetType(SqlServerFixture).Assembly.Location), "SqlServer.exe")
        _server = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" {1} ""{2}""", exe, Port, _file)) With {
                                    .UseShellExecute = False, .RedirectStandardOutput = True})
        ' The server prints "listening on PORT" once it takes connections.
        Dim line As String = _server.StandardOutput.ReadLine()
        If line Is Nothing OrElse Not line.StartsWith("listening") Then
            Throw New InvalidOperationException("The SQL Server stand-in did not start: " & line)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The screens the tests left behind are finalized while the server still answers them.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        If Not _server.HasExited Then _server.Kill()
        _server.WaitForExit()
        File.Delete(_file)
    End Sub
End Class

<CollectionDefinition("SqlServer")>
Public Class SqlServerCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class
