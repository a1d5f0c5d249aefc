' Stand-in program for the devices the AlviDor kiosk drives besides the fiscal printers, one device per run:
' the ESC/POS ticket printer (clsPrintEscPos, clsPrint80mm.PrintEscPos/escposSendGetStatus, frmStampanti) and the
' cash machines CashMatic (frmKPayCashMatic + mdlCashMatic), VNE (frmKPayVNE) and Ditron (frmKPayDitron).
' Usage:
'   Devices escpos    [--listen 127.0.0.1:9100] [--pty-link <app cwd>/COM9] --out <dir>
'   Devices cashmatic --folder <app cwd>/C:/Cashmatic --control 127.0.0.1:8095
'   Devices vne       --listen 127.0.0.1:8091         (pay_vne_ip "127.0.0.1:8091"; control on the same port)
'   Devices ditron    --listen 127.0.0.1:7409         (pay_ditron_ip "127.0.0.1:7409"; control on the same port)
' The cash machines take money only when told (Contanti.vb): POST /controllo/inserisci?importo=20.00.
' Only loopback addresses (127.x.x.x) are accepted.
Imports System.Net
Imports System.Text
Imports System.Text.Json
Imports System.Threading

Module Program

    Sub Main(args As String())
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Dim opzioni = LeggiOpzioni(args)
        If opzioni Is Nothing Then Uso()
        Dim ascolto = Opzione(opzioni, "listen"), controllo = Opzione(opzioni, "control"), pty = Opzione(opzioni, "pty-link")
        Dim uscita = Opzione(opzioni, "out"), cartella = Opzione(opzioni, "folder")
        If ascolto IsNot Nothing Then ControllaLoopback(ascolto, "--listen/--control")
        If controllo IsNot Nothing Then ControllaLoopback(controllo, "--listen/--control")

        Select Case args(0).ToLower
            Case "escpos"
                If uscita Is Nothing OrElse (ascolto Is Nothing AndAlso pty Is Nothing) Then Uso()
                Dim p As New EscPos(uscita)
                If pty IsNot Nothing Then p.AvviaSeriale(pty)
                If ascolto IsNot Nothing Then p.Avvia(ascolto)
            Case "cashmatic"
                If cartella Is Nothing OrElse controllo Is Nothing Then Uso()
                Call New CashMatic(cartella).Avvia(controllo)
            Case "vne"
                If ascolto Is Nothing Then Uso()
                Call New Vne().Avvia(ascolto)
            Case "ditron"
                If ascolto Is Nothing Then Uso()
                Call New DitronCassa().Avvia(ascolto)
            Case Else
                Uso()
        End Select
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Private Sub Uso()
        Console.Error.WriteLine("usage: Devices escpos [--listen 127.0.0.1:<port>] [--pty-link <path>] --out <dir>" & vbLf &
                                "       Devices cashmatic --folder <dir> --control 127.0.0.1:<port>" & vbLf &
                                "       Devices vne --listen 127.0.0.1:<port>" & vbLf &
                                "       Devices ditron --listen 127.0.0.1:<port>")
        Environment.Exit(2)
    End Sub

    ''' <summary>Serves http://indirizzo/ on a thread, one request at a time, with the device's handler.</summary>
    Public Sub ServiHttp(indirizzo As String, gestore As Action(Of HttpListenerContext))
        Dim l As New HttpListener()
        l.Prefixes.Add("http://" & indirizzo & "/")
        l.Start()
        Dim t As New Thread(Sub()
                                While True
                                    Dim ctx = l.GetContext()
                                    Try
                                        gestore(ctx)
                                    Catch ex As Exception
                                        Console.WriteLine("errore: " & ex.Message)
                                        Try
                                            Rispondi(ctx, 500, ex.Message)
                                        Catch
                                        End Try
                                    End Try
                                End While
                            End Sub) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub Rispondi(ctx As HttpListenerContext, codice As Integer, testo As String, Optional tipo As String = "text/plain; charset=utf-8")
        Dim b = Encoding.UTF8.GetBytes(testo)
        ctx.Response.StatusCode = codice
        ctx.Response.ContentType = tipo
        ctx.Response.ContentLength64 = b.Length
        ctx.Response.OutputStream.Write(b, 0, b.Length)
        ctx.Response.Close()
    End Sub

    Public Function Corpo(ctx As HttpListenerContext) As String
        Using r As New IO.StreamReader(ctx.Request.InputStream, Encoding.UTF8)
            Return r.ReadToEnd()
        End Using
    End Function

    ''' <summary>The string value of a field of a JSON request; Nothing when missing or not a string.</summary>
    Public Function Stringa(dati As Dictionary(Of String, JsonElement), nome As String) As String
        Dim e As JsonElement
        If dati Is Nothing OrElse Not dati.TryGetValue(nome, e) OrElse e.ValueKind <> JsonValueKind.String Then Return Nothing
        Return e.GetString()
    End Function

End Module
