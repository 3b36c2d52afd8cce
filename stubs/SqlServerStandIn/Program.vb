' SqlServerStandIn: a stand-in for Microsoft SQL Server used on machines that have none. It speaks the part of
' TDS 7.4 that Mono's managed System.Data.SqlClient uses and runs the statements on SQLite.
' This file: the command line, the loopback listener and one thread per client connection.
'   mono SqlServerStandIn.exe <port> <dataDir> [<schemaDir>]      (port 0 = pick a free one)
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: SqlServerStandIn.exe <port> <dataDir> [<schemaDir>]")
            Return 2
        End If
        Dim store As New DatabaseStore(args(1), If(args.Length > 2, args(2), Nothing))
        Fn.RegisterAll()
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Console.Out.WriteLine("LISTENING " & CType(listener.LocalEndpoint, IPEndPoint).Port)
        Console.Out.Flush()
        Do
            Dim client = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Serve(client, store))
            worker.IsBackground = True
            worker.Start()
        Loop
    End Function

    Private Sub Serve(client As TcpClient, store As DatabaseStore)
        Try
            client.NoDelay = True
            Using session As New TdsSession(client.GetStream(), store)
                session.Run()
            End Using
        Catch ex As Exception
            Console.Error.WriteLine("connection ended: " & ex.Message)
        Finally
            client.Close()
        End Try
    End Sub
End Module
