' Stand-in for Microsoft SQL Server: listens on 127.0.0.1 and speaks the part of TDS that SqlClient uses,
' handing the work on to MariaDB, one MariaDB session per client connection.
'   mono SqlServer.exe [port (1433)] [MariaDB host:port (127.0.0.1:3306) or socket path]
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports MySqlConnector

Public Module Program
    Private mvarMariaDb As String = "127.0.0.1:3306"

    Public Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 1433)
        If args.Length > 1 Then mvarMariaDb = args(1)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:" & port & ", MariaDB at " & mvarMariaDb)
        Dim spid As Integer = 50
        Do
            Dim client = listener.AcceptTcpClient()
            spid += 1
            Dim s As New Session(client, spid)
            Dim t As New Thread(AddressOf s.Run)
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    ''' <summary>The MariaDB session for a client's login: MariaDB checks the user and password.</summary>
    Public Function MariaDbConnection(user As String, password As String, database As String) As MySqlConnection
        Dim b As New MySqlConnectionStringBuilder With {
            .UserID = user, .Password = password, .Database = database,
            .Pooling = False, .SslMode = MySqlSslMode.None, .AllowUserVariables = True,
            .ConvertZeroDateTime = True, .CharacterSet = "utf8mb4"}
        If mvarMariaDb.StartsWith("/") Then
            b.Server = mvarMariaDb
            b.ConnectionProtocol = MySqlConnectionProtocol.UnixSocket
        Else
            Dim parts = mvarMariaDb.Split(":"c)
            b.Server = parts(0)
            If parts.Length > 1 Then b.Port = CUInt(parts(1))
        End If
        Return New MySqlConnection(b.ConnectionString)
    End Function
End Module
