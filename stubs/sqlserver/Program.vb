' Stand-in for Microsoft SQL Server: listens on 127.0.0.1 and serves each client on its own thread.
'   SqlServerStandIn --port 14330 --pg "Host=127.0.0.1;Database=csbill;Username=…;Password=…" --user csbill --password …
Imports System.Net
Imports System.Net.Sockets

Public Module Program
    Public PgConnection As String = "Host=127.0.0.1;Database=csbill;Username=csbill;Password=csbill"
    Public User As String = "csbill"
    Public Password As String = "csbill"
    Public DefaultCatalog As String = "資金DB"

    Public Sub Main(args As String())
        ' 0001-01-01 is a date the program sends and reads back, not PostgreSQL's -infinity.
        AppContext.SetSwitch("Npgsql.DisableDateTimeInfinityConversions", True)
        Dim port = 14330
        For k = 0 To args.Length - 2
            Select Case args(k)
                Case "--port" : port = CInt(args(k + 1))
                Case "--pg" : PgConnection = args(k + 1)
                Case "--user" : User = args(k + 1)
                Case "--password" : Password = args(k + 1)
            End Select
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}")
        Do
            Dim c = listener.AcceptTcpClient()
            c.NoDelay = True
            Dim t As New Threading.Thread(AddressOf New Session(c).Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub
End Module
