' Stands in for SQL Server: listens on 127.0.0.1 and answers the TDS protocol that
' System.Data.SqlClient speaks, keeping each database in a SQLite file.
' Usage: SqlServer.dll [--port 14330] [--schema DIR] [--data DIR]
Module Program
    Sub Main(args As String())
        Dim port = 14330
        Dim root = AppContext.BaseDirectory
        While root IsNot Nothing AndAlso Not Directory.Exists(Path.Combine(root, "stubs"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Db.SchemaDir = Path.Combine(If(root, "."), "db")
        Db.DataDir = Path.Combine(Path.GetTempPath(), "sqlserver-stub-data")
        For i = 0 To args.Length - 2
            Select Case args(i)
                Case "--port" : port = CInt(args(i + 1))
                Case "--schema" : Db.SchemaDir = Path.GetFullPath(args(i + 1))
                Case "--data" : Db.DataDir = Path.GetFullPath(args(i + 1))
            End Select
        Next
        Directory.CreateDirectory(Db.DataDir)
        SQLitePCL.Batteries_V2.Init()
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & port)
        Console.Out.Flush()
        Do
            Dim client = listener.AcceptTcpClient()
            client.NoDelay = True
            Dim t As New Threading.Thread(AddressOf New Session(client).Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub
End Module
