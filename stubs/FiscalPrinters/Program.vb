' Stand-in program for the fiscal printers the AlviDor kiosk drives, one family per run. Each family keeps the
' state of a real printer (Cassa.vb) and writes every printed document (receipt, non-fiscal ticket, daily close,
' reports) as a text file in the --out folder.
' Usage:
'   FiscalPrinters rch      --listen 127.0.0.1:8081 --out <dir>        (reg_driver RCH, reg_ip "127.0.0.1:8081")
'   FiscalPrinters epson    --listen 127.0.0.1:8082 --out <dir>        (clsRegCustomPos XML, reg_ip "127.0.0.1:8082")
'   FiscalPrinters xonxoff  [--listen 127.0.0.1:<port>] [--pty-link <path>] [--dialect 1471|std] --out <dir>
'                           (XON/XOFF over TCP: reg_ip/reg_port; MICRELECXONXOFF over serial: reg_ip = <path>)
'   FiscalPrinters micrelec [--listen 127.0.0.2:9101] [--pty-link <path>] --out <dir>
'                           (SF20 protocol over UDP, reg_ip 127.0.0.2, reg_port 9101; or over serial)
'   FiscalPrinters ditron   --watch <app working dir> --out <dir>    (file drop c:\ditron\scontrino.txt)
' Only loopback addresses (127.x.x.x) are accepted for --listen.
Imports System.IO
Imports System.Net
Imports System.Threading

Module Program

    Sub Main(args As String())
        If args.Length < 1 Then Uso()
        Dim opzioni As New Dictionary(Of String, String)
        For i = 1 To args.Length - 1 Step 2
            If i + 1 >= args.Length OrElse Not args(i).StartsWith("--") Then Uso()
            opzioni(args(i).Substring(2)) = args(i + 1)
        Next
        Dim uscita As String = Nothing
        If Not opzioni.TryGetValue("out", uscita) Then Uso()
        Dim ascolto As String = Nothing
        opzioni.TryGetValue("listen", ascolto)
        If ascolto IsNot Nothing Then Controlla(ascolto)
        Dim pty As String = Nothing
        opzioni.TryGetValue("pty-link", pty)

        Select Case args(0).ToLower
            Case "rch"
                If ascolto Is Nothing Then Uso()
                Call New Rch(New Cassa("rch", uscita, "RC")).Avvia(ascolto)
            Case "epson"
                If ascolto Is Nothing Then Uso()
                Call New Epson(New Cassa("epson", uscita, "EY")).Avvia(ascolto)
            Case "xonxoff"
                If ascolto Is Nothing AndAlso pty Is Nothing Then Uso()
                Dim dialetto As String = Nothing
                If Not opzioni.TryGetValue("dialect", dialetto) Then
                    dialetto = If(ascolto IsNot Nothing AndAlso ascolto.EndsWith(":1471"), "1471", "std")
                End If
                Dim x As New XonXoff(New Cassa("xonxoff", uscita, "XO"), dialetto = "1471")
                If pty IsNot Nothing Then x.AvviaSeriale(pty)
                If ascolto IsNot Nothing Then x.Avvia(ascolto)
                Thread.Sleep(Timeout.Infinite)
            Case "micrelec"
                If ascolto Is Nothing AndAlso pty Is Nothing Then Uso()
                Dim s As New Sf20(New Cassa("micrelec", uscita, "SF"))
                If pty IsNot Nothing Then s.AvviaSeriale(pty)
                If ascolto IsNot Nothing Then s.Avvia(ascolto)
                Thread.Sleep(Timeout.Infinite)
            Case "ditron"
                Dim cartella As String = Nothing
                If Not opzioni.TryGetValue("watch", cartella) Then Uso()
                Call New Ditron(New Cassa("ditron", uscita, "DT")).Avvia(cartella)
            Case Else
                Uso()
        End Select
    End Sub

    Private Sub Controlla(indirizzo As String)
        Dim i = indirizzo.LastIndexOf(":"c)
        Dim ip As IPAddress = Nothing
        If i < 0 OrElse Not IPAddress.TryParse(indirizzo.Substring(0, i), ip) OrElse ip.GetAddressBytes()(0) <> 127 Then
            Console.Error.WriteLine("--listen must be a loopback address 127.x.x.x:port")
            Environment.Exit(2)
        End If
    End Sub

    Private Sub Uso()
        Console.Error.WriteLine("usage: FiscalPrinters rch|epson --listen 127.0.0.1:<port> --out <dir>" & vbLf &
                                "       FiscalPrinters xonxoff [--listen 127.0.0.1:<port>] [--pty-link <path>] [--dialect 1471|std] --out <dir>" & vbLf &
                                "       FiscalPrinters micrelec [--listen 127.0.0.2:9101] [--pty-link <path>] --out <dir>" & vbLf &
                                "       FiscalPrinters ditron --watch <dir> --out <dir>")
        Environment.Exit(2)
    End Sub

End Module
