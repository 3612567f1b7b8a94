' Stand-in for SQL Server: a small server that speaks SQL Server's TDS protocol on 127.0.0.1 and hands every
' statement to PostgreSQL. Usage:
'   SqlServer --port 1433 --pg "Host=127.0.0.1;Port=5433;Username=postgres" --user sa --password <pwd>
'             --backup <folder> --pgbin /usr/lib/postgresql/15/bin
Imports System.Net
Imports System.Net.Sockets

Module Program
    Sub Main(args As String())
        Dim opt As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"port", "1433"}, {"pg", "Host=127.0.0.1;Port=5432;Username=postgres"}, {"user", "sa"}, {"password", ""},
            {"backup", Path.Combine(Path.GetTempPath(), "sqlserver-stub", "backup")}, {"pgbin", "/usr/lib/postgresql/15/bin"}}
        For i = 0 To args.Length - 2 Step 2
            opt(args(i).TrimStart("-"c)) = args(i + 1)
        Next
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Session.Login = opt("user")
        Session.Password = opt("password")
        Backend.BaseConnectionString = opt("pg")
        Backend.BackupDir = Path.GetFullPath(opt("backup"))
        Backend.PgBin = opt("pgbin")
        Directory.CreateDirectory(Backend.BackupDir)
        Backend.Init()
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(opt("port")))
        listener.Start()
        Console.WriteLine("SQL Server stand-in ready on 127.0.0.1," & opt("port"))
        Do
            Dim client = listener.AcceptTcpClient()
            client.NoDelay = True
            Dim s As New Session(client)
            Dim th As New Threading.Thread(AddressOf s.Run) With {.IsBackground = True}
            th.Start()
        Loop
    End Sub
End Module
