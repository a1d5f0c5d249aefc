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
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Module Program

    Sub Main(args As String())
        Dim opzioni = LeggiOpzioni(args)
        If opzioni Is Nothing Then Uso()
        Dim uscita = Opzione(opzioni, "out")
        If uscita Is Nothing Then Uso()
        Dim ascolto = Opzione(opzioni, "listen")
        If ascolto IsNot Nothing Then ControllaLoopback(ascolto, "--listen")
        Dim pty = Opzione(opzioni, "pty-link")

        Select Case args(0).ToLower
            Case "rch"
                If ascolto Is Nothing Then Uso()
                Call New Rch(New Cassa("rch", uscita, "RC")).Avvia(ascolto)
            Case "epson"
                If ascolto Is Nothing Then Uso()
                Call New Epson(New Cassa("epson", uscita, "EY")).Avvia(ascolto)
            Case "xonxoff"
                If ascolto Is Nothing AndAlso pty Is Nothing Then Uso()
                Dim dialetto = If(Opzione(opzioni, "dialect"), If(ascolto IsNot Nothing AndAlso ascolto.EndsWith(":1471"), "1471", "std"))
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
                Dim cartella = Opzione(opzioni, "watch")
                If cartella Is Nothing Then Uso()
                Call New Ditron(New Cassa("ditron", uscita, "DT")).Avvia(cartella)
            Case Else
                Uso()
        End Select
    End Sub

    Private Sub Uso()
        Console.Error.WriteLine("usage: FiscalPrinters rch|epson --listen 127.0.0.1:<port> --out <dir>" & vbLf &
                                "       FiscalPrinters xonxoff [--listen 127.0.0.1:<port>] [--pty-link <path>] [--dialect 1471|std] --out <dir>" & vbLf &
                                "       FiscalPrinters micrelec [--listen 127.0.0.2:9101] [--pty-link <path>] --out <dir>" & vbLf &
                                "       FiscalPrinters ditron --watch <dir> --out <dir>")
        Environment.Exit(2)
    End Sub

    ' --- shared by the printer families ---

    ''' <summary>Serves POST http://indirizzo/percorso (also as localhost) one request at a time, for ever: servi gets
    ''' the body and gives the XML reply; anything else is 404. A dropped connection is logged.</summary>
    Public Sub ServiHttp(cassa As Cassa, nome As String, indirizzo As String, percorso As String, servi As Func(Of String, String))
        Dim server As New HttpListener()
        server.Prefixes.Add("http://" & indirizzo & "/")
        If indirizzo.StartsWith("127.0.0.1:") Then server.Prefixes.Add("http://localhost:" & indirizzo.Substring(10) & "/")
        server.Start()
        cassa.Log(nome & " in ascolto su http://" & indirizzo & percorso)
        Do
            Dim ctx = server.GetContext()
            Dim risposta As String
            Dim stato = 200
            If ctx.Request.HttpMethod <> "POST" OrElse ctx.Request.Url.AbsolutePath <> percorso Then
                stato = 404
                risposta = "not found"
            Else
                Dim corpo As String = ""
                Try
                    Using r As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
                        corpo = r.ReadToEnd()
                    End Using
                Catch ex As Exception When TypeOf ex Is HttpListenerException OrElse TypeOf ex Is IOException
                    cassa.Log("richiesta interrotta: " & ex.Message)
                End Try
                risposta = servi(corpo)
            End If
            Dim dati = Encoding.UTF8.GetBytes(risposta)
            Try
                ctx.Response.StatusCode = stato
                ctx.Response.ContentType = "text/xml; charset=utf-8"
                ctx.Response.ContentLength64 = dati.Length
                ctx.Response.OutputStream.Write(dati, 0, dati.Length)
                ctx.Response.Close()
            Catch ex As Exception When TypeOf ex Is HttpListenerException OrElse TypeOf ex Is IOException
                cassa.Log("risposta non consegnata: " & ex.Message)
            End Try
        Loop
    End Sub

    ''' <summary>Nothing when the printer accepted, otherwise the name of the refusal.</summary>
    Public Function Testo(e As Cassa.Esito) As String
        If e = Cassa.Esito.Ok Then Return Nothing
        Return e.ToString()
    End Function

    ''' <summary>A whole number of at most 9 digits; -1 otherwise.</summary>
    Public Function Intero(s As String) As Integer
        If s = "" OrElse s.Length > 9 OrElse Not s.All(AddressOf Char.IsDigit) Then Return -1
        Return CInt(s)
    End Function

    ''' <summary>Digits with an optional decimal point ("03.50"); -1 otherwise.</summary>
    Public Function Numero(s As String) As Decimal
        Dim v As Decimal
        If s <> "" AndAlso s.All(Function(c) Char.IsDigit(c) OrElse c = "."c) AndAlso
           Decimal.TryParse(s, NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, v) Then Return v
        Return -1
    End Function

End Module
