' Stand-in for Microsoft SQL Server, which these machines lack. It listens on 127.0.0.1, speaks TDS
' to the program's SqlClient and hands every statement to PostgreSQL through Npgsql: the rows,
' counts, output values and errors all come from PostgreSQL.
' Usage: dotnet SqlServer.dll [port, 1433 when none] [Npgsql connection string, without Database]
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Program

    Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, Integer.Parse(args(0)), 1433)
        Dim postgres As String = If(args.Length > 1, args(1), "Host=/var/run/postgresql")
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port)
        Do
            Dim session As New Session(listener.AcceptTcpClient(), postgres)
            Dim worker As New Thread(AddressOf session.Run)
            worker.IsBackground = True
            worker.Start()
        Loop
    End Sub

End Module
