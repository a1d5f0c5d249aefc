' Stand-in for the Ingenico card terminal that the kiosk reaches through IAE17.dll
' (stubs/native/iae17.c, libIAE17.so) over TCP. Plain line protocol of this project, one command a line:
'   PAY <cents>   from the driver; answered with one line and the connection is closed:
'                 00;TID=..;ACQ=..;STAN=..;AUT=..;PAN=..;DATA=ddMMHHmm;AMT=<cents>   approved
'                 05;KO=TRANSAZIONE NEGATA;STAN=..;AMT=<cents>                          declined
'                 13;KO=IMPORTO NON VALIDO;AMT=<cents>                                  amount not 1..8 digits or zero
'   APPROVE       from a test or a person: the next payment (or the one waiting) is approved. Answer OK.
'   DECLINE       withdraws an APPROVE; a payment waiting is declined at once. Answer OK.
'   LAST          answer LAST <cents> <result> <auth> of the last payment, or LAST NONE.
' Payments are declined unless APPROVE came first (or, with attesa > 0, arrives within attesa seconds).
' The same commands are read from standard input, for a person at the console.
' Usage: IngenicoTerminal <ip 127.x.x.x> <port> [attesa_secondi, default 0]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Program
    ' Identity of this terminal (what a real one has configured) and of the test card it "reads".
    Const TERMINAL_ID As String = "00000001"
    Const ACQUIRER_ID As String = "00000000001"
    Const PAN_CARTA As String = "************0001"

    Private ReadOnly blocco As New Object
    Private approvaProssimo As Boolean = False
    Private rifiutaInAttesa As Boolean = False
    Private pagamentoInAttesa As Boolean = False
    Private stan As Integer = 0
    Private ultimoImporto As String = ""
    Private ultimoEsito As String = ""
    Private ultimaAut As String = ""
    Private attesaSecondi As Integer = 0
    Private ReadOnly caso As New Random()

    Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("uso: IngenicoTerminal <ip 127.x.x.x> <porta> [attesa_secondi]")
            Return 2
        End If
        Dim ip As IPAddress = Nothing
        If Not IPAddress.TryParse(args(0), ip) OrElse ip.AddressFamily <> AddressFamily.InterNetwork OrElse ip.GetAddressBytes()(0) <> 127 Then
            Console.Error.WriteLine("solo indirizzi 127.x.x.x")
            Return 2
        End If
        Dim porta As Integer = Integer.Parse(args(1))
        If args.Length > 2 Then attesaSecondi = Integer.Parse(args(2))

        Dim server As New TcpListener(ip, porta)
        server.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        server.Start()
        Console.WriteLine($"IngenicoTerminal in ascolto su {ip}:{porta}, attesa {attesaSecondi} s")

        Dim tastiera As New Thread(AddressOf LeggiConsole) With {.IsBackground = True}
        tastiera.Start()

        Do
            Dim client As TcpClient = server.AcceptTcpClient()
            Dim t As New Thread(Sub() Servi(client)) With {.IsBackground = True}
            t.Start()
        Loop
    End Function

    Private Sub LeggiConsole()
        Do
            Dim riga As String = Console.ReadLine()
            If riga Is Nothing Then Exit Sub
            Dim risposta As String = Esegui(riga.Trim())
            If risposta IsNot Nothing Then Console.WriteLine(risposta)
        Loop
    End Sub

    Private Sub Servi(client As TcpClient)
        Using client
            Try
                Dim flusso As NetworkStream = client.GetStream()
                Dim lettore As New StreamReader(flusso, Encoding.ASCII)
                Dim scrittore As New StreamWriter(flusso, New UTF8Encoding(False)) With {.NewLine = vbLf, .AutoFlush = True}
                Do
                    Dim riga As String = lettore.ReadLine()
                    If riga Is Nothing Then Exit Do
                    riga = riga.Trim()
                    If riga = "" Then Continue Do
                    scrittore.WriteLine(Esegui(riga))
                    If riga.StartsWith("PAY", StringComparison.Ordinal) Then Exit Do
                Loop
            Catch ex As IOException
            End Try
        End Using
    End Sub

    Private Function Esegui(riga As String) As String
        Dim parti As String() = riga.Split(" "c, StringSplitOptions.RemoveEmptyEntries)
        If parti.Length = 0 Then Return Nothing
        Select Case parti(0).ToUpperInvariant()
            Case "PAY"
                Return Paga(If(parti.Length > 1, parti(1), ""))
            Case "APPROVE"
                SyncLock blocco
                    approvaProssimo = True
                    rifiutaInAttesa = False
                    Monitor.PulseAll(blocco)
                End SyncLock
                Console.WriteLine("prossimo pagamento: APPROVATO")
                Return "OK"
            Case "DECLINE"
                SyncLock blocco
                    approvaProssimo = False
                    If pagamentoInAttesa Then rifiutaInAttesa = True
                    Monitor.PulseAll(blocco)
                End SyncLock
                Console.WriteLine("prossimo pagamento: NEGATO")
                Return "OK"
            Case "LAST"
                SyncLock blocco
                    If ultimoEsito = "" Then Return "LAST NONE"
                    Return $"LAST {ultimoImporto} {ultimoEsito} {If(ultimaAut = "", "-", ultimaAut)}"
                End SyncLock
            Case Else
                Return "ERR comando sconosciuto"
        End Select
    End Function

    Private Function Paga(importo As String) As String
        Dim centesimi As Long = 0
        Dim valido As Boolean = importo.Length >= 1 AndAlso importo.Length <= 8 AndAlso
            importo.All(Function(c) c >= "0"c AndAlso c <= "9"c) AndAlso Long.TryParse(importo, centesimi) AndAlso centesimi > 0
        Dim risposta As String
        SyncLock blocco
            If Not valido Then
                ultimoImporto = importo : ultimoEsito = "13" : ultimaAut = ""
                risposta = $"13;KO=IMPORTO NON VALIDO;AMT={importo}"
            Else
                Console.WriteLine($"pagamento richiesto: {centesimi \ 100},{centesimi Mod 100:00} EUR")
                If Not approvaProssimo AndAlso attesaSecondi > 0 Then
                    Console.WriteLine($"in attesa di APPROVE o DECLINE per {attesaSecondi} s")
                    pagamentoInAttesa = True
                    Dim scadenza As DateTime = DateTime.UtcNow.AddSeconds(attesaSecondi)
                    Do While Not approvaProssimo AndAlso Not rifiutaInAttesa
                        Dim resto As TimeSpan = scadenza - DateTime.UtcNow
                        If resto <= TimeSpan.Zero Then Exit Do
                        Monitor.Wait(blocco, resto)
                    Loop
                    pagamentoInAttesa = False
                End If
                stan += 1
                Dim numStan As String = stan.ToString("000000")
                If approvaProssimo Then
                    ultimaAut = caso.Next(0, 1000000).ToString("000000")
                    ultimoEsito = "00"
                    risposta = $"00;TID={TERMINAL_ID};ACQ={ACQUIRER_ID};STAN={numStan};AUT={ultimaAut};PAN={PAN_CARTA};DATA={DateTime.Now:ddMMHHmm};AMT={importo}"
                Else
                    ultimaAut = ""
                    ultimoEsito = "05"
                    risposta = $"05;KO=TRANSAZIONE NEGATA;STAN={numStan};AMT={importo}"
                End If
                ultimoImporto = importo
                approvaProssimo = False
                rifiutaInAttesa = False
            End If
        End SyncLock
        Console.WriteLine($"-> {risposta}")
        Return risposta
    End Function
End Module
