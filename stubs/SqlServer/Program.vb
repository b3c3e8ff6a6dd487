' Stand-in for Microsoft SQL Server, used to run DraviRix on machines without one.
' Usage: dotnet SqlServer.dll <port> <database file> <schema .sql file>
' Creates the SQLite database from the schema file when it does not exist yet, then
' accepts TDS clients on 127.0.0.1:<port>, one thread per connection (see TdsSession.vb).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Microsoft.Data.Sqlite

Module Program

    Function Main(args As String()) As Integer
        Dim port As Integer
        If args.Length <> 3 OrElse Not Integer.TryParse(args(0), port) Then
            Console.Error.WriteLine("usage: dotnet SqlServer.dll <port> <database file> <schema .sql file>")
            Return 2
        End If
        Dim databaseFile = Path.GetFullPath(args(1))
        ' Default Timeout is also how long SQLite waits for a lock held by another connection.
        Dim connectionString = New SqliteConnectionStringBuilder With {
            .DataSource = databaseFile, .DefaultTimeout = 30}.ToString()

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        Try
            If Not File.Exists(databaseFile) Then CreateDatabase(connectionString, databaseFile, args(2))
            listener.Start()
        Catch ex As Exception
            Console.Error.WriteLine("SqlServer stand-in: " & ex.Message)
            Return 1
        End Try
        Console.WriteLine("listening on 127.0.0.1:" & port)
        Dim spid = 50
        Do
            Dim client = listener.AcceptTcpClient()
            spid += 1
            Dim session As New TdsSession(client, connectionString, spid)
            Dim worker As New Thread(AddressOf session.Run) With {.IsBackground = True}
            worker.Start()
        Loop
    End Function

    ' Runs the whole schema file on a new database; a failed attempt leaves no file behind.
    Private Sub CreateDatabase(connectionString As String, databaseFile As String, schemaFile As String)
        Dim schema = File.ReadAllText(schemaFile)
        Try
            Using db As New SqliteConnection(connectionString)
                db.Open()
                Using cmd = db.CreateCommand()
                    cmd.CommandText = schema
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch
            SqliteConnection.ClearAllPools()
            File.Delete(databaseFile)
            Throw
        End Try
    End Sub

End Module
