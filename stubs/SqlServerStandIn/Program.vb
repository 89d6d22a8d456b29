' Stand-in for SQL Server: a console TDS 7.4 listener on a loopback port. It takes SqlClient's
' login (SQL Server authentication, checked against the user and password it was started with)
' and runs the plain batches and sp_executesql calls it is sent against a SQLite file, answering
' with the row count (no result sets).
'
'   mono SqlServerStandIn.exe <port> <user> <password> <sqlite-file> [<sql-file>]
'
' The optional <sql-file> (e.g. 002_PrineVik/sql/Robot.sql) is run against the SQLite file at
' start, before the first connection is taken.
Module Program

    ''' <summary>One SQLite connection for all clients; every use holds DbLock.</summary>
    Friend Db As SqliteConnection
    Friend ReadOnly DbLock As New Object
    Friend User As String
    Friend Password As String

    Function Main(ByVal args As String()) As Integer
        If args.Length < 4 OrElse args.Length > 5 Then
            Console.Error.WriteLine("usage: mono SqlServerStandIn.exe <port> <user> <password> <sqlite-file> [<sql-file>]")
            Return 2
        End If
        Dim port As Integer = Integer.Parse(args(0))
        User = args(1)
        Password = args(2)
        Db = New SqliteConnection("Data Source=" & args(3))
        Db.Open()
        If args.Length = 5 Then
            Using cmd As New SqliteCommand(File.ReadAllText(args(4)), Db)
                cmd.ExecuteNonQuery()
            End Using
        End If

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SqlServerStandIn listening on 127.0.0.1:" & port & ", database file " & args(3))
        Dim connectionNumber As Integer = 0
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            connectionNumber += 1
            Dim session As New TdsSession(client, 50 + connectionNumber)
            Dim thread As New Thread(AddressOf session.Run)
            thread.IsBackground = True
            thread.Start()
        Loop
    End Function

End Module
