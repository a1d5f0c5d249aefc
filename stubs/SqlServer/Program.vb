' Stand-in for Microsoft SQL Server (the kiosk's sql_ip / sql_db server). Listens on a loopback
' address, speaks TDS 7.4 to Mono's System.Data.SqlClient and keeps the data in one SQLite file.
' Usage: dotnet SqlServerStandIn.dll --db <file.sqlite> [--schema <schema.sql>] [--port 14330]
'        [--host 127.0.0.1] [--catalog AlviDor] [--user <login> --password <password>]
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class Configurazione
    Public Host As String = "127.0.0.1"
    Public Porta As Integer = 14330
    Public FileDb As String = ""
    Public FileSchema As String = ""
    Public Catalogo As String = "AlviDor"
    Public Utente As String = ""
    Public Password As String = ""
End Class

Module Program
    Function Main(args As String()) As Integer
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Dim cfg As New Configurazione
        Dim i = 0
        While i < args.Length
            Dim v = If(i + 1 < args.Length, args(i + 1), "")
            Select Case args(i)
                Case "--host" : cfg.Host = v
                Case "--port" : cfg.Porta = CInt(v)
                Case "--db" : cfg.FileDb = v
                Case "--schema" : cfg.FileSchema = v
                Case "--catalog" : cfg.Catalogo = v
                Case "--user" : cfg.Utente = v
                Case "--password" : cfg.Password = v
                Case Else
                    Console.Error.WriteLine("unknown argument " & args(i))
                    Return 2
            End Select
            i += 2
        End While
        Dim ip = IPAddress.Parse(cfg.Host)
        ' Only loopback addresses are accepted here, unlike SQL Server, which can listen on any
        ' interface, and the default port is 14330 rather than SQL Server's 1433.
        If cfg.FileDb = "" OrElse Not IPAddress.IsLoopback(ip) Then
            Console.Error.WriteLine("usage: SqlServerStandIn --db <file.sqlite> [--schema <schema.sql>] [--port 14330] [--host 127.0.0.1] [--catalog AlviDor] [--user u --password p]  (loopback addresses only)")
            Return 2
        End If
        If cfg.FileSchema <> "" AndAlso Not IO.File.Exists(cfg.FileSchema) Then
            Console.Error.WriteLine("schema file not found: " & cfg.FileSchema)
            Return 2
        End If
        Dim db As New Database(cfg.FileDb, cfg.FileSchema)
        Dim listener As New TcpListener(ip, cfg.Porta)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on " & cfg.Host & "," & cfg.Porta & " (catalog " & cfg.Catalogo & ", " & db.Sch.Tabelle.Count & " tables in " & cfg.FileDb & ")")
        Do
            Dim client = listener.AcceptTcpClient()
            client.NoDelay = True
            Dim s As New Sessione(client, db, cfg)
            Dim t As New Thread(AddressOf s.Esegui)
            t.IsBackground = True
            t.Start()
        Loop
    End Function
End Module
