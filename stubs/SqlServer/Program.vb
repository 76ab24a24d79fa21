' Stand-in for Microsoft SQL Server: SqlServer <port> <datafile> <schemaFolder>... listens on 127.0.0.1:<port>.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Sub Main(args As String())
        If args.Length < 3 Then
            Console.Error.WriteLine("usage: SqlServer <port> <datafile> <schemaFolder>...")
            Environment.Exit(2)
        End If
        Dim engine As New Engine(args(1), args.Skip(2).ToArray())
        ' Only loopback is bound, whereas SQL Server also accepts remote connections.
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & args(0))
        Do
            Dim client = listener.AcceptTcpClient()
            Dim connection As New TdsConnection(client, engine.OpenSession())
            Dim t As New Thread(AddressOf connection.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub
End Module
