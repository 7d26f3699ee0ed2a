' Stand-in for Microsoft SQL Server (database TORTEVAN): a small TDS server on 127.0.0.1 that runs the
' program's T-SQL on SQLite. Usage: SqlServer --port 14330 --db tortevan.db --schema db/schema.sql [--verbose]
' A new (or empty) database file is created from the schema file; --port 0 picks a free port.
Imports System.Net
Imports System.Net.Sockets

Module Program
    Function Main(args As String()) As Integer
        Dim port = 14330, db = "tortevan.db", schema As String = Nothing
        For i = 0 To args.Length - 1
            Select Case args(i)
                Case "--port" : port = CInt(args(i + 1))
                Case "--db" : db = args(i + 1)
                Case "--schema" : schema = args(i + 1)
                Case "--verbose" : Engine.Verbose = True
            End Select
        Next
        If Not File.Exists(db) OrElse New FileInfo(db).Length = 0 Then
            If schema Is Nothing Then Console.Error.WriteLine("new database: --schema is required") : Return 2
            Try
                Using e As New Engine(db)
                    e.LoadSchema(File.ReadAllText(schema))
                End Using
            Catch ex As Exception
                Microsoft.Data.Sqlite.SqliteConnection.ClearAllPools()
                For Each f In {db, db & "-wal", db & "-shm"} : File.Delete(f) : Next
                Console.Error.WriteLine(ex.Message) : Return 1
            End Try
        End If
        Dim l As New TcpListener(IPAddress.Loopback, port)
        l.Start()
        Console.WriteLine("SqlServer stand-in listening on 127.0.0.1:" & CType(l.LocalEndpoint, IPEndPoint).Port & " (" & Path.GetFullPath(db) & ")")
        Do
            Dim c = l.AcceptTcpClient()
            c.NoDelay = True
            Dim s As New TdsSession(c, db)
            Dim th As New Threading.Thread(AddressOf s.Run) With {.IsBackground = True}
            th.Start()
        Loop
    End Function
End Module
