' Stand-in program for the fixed https hosts the kiosk calls: the Viva Wallet API, the Stripe API, the maker's
' receipt server and payment portal, and the maker's update host. It starts the proxy (Proxy.vb) and hands each
' request to the file that stands in for its host. Requests sent straight to 127.0.0.1 are the control endpoints
' (/control/...), through which a test or a person decides payments and reads what the services received.
' Usage: WebServices --port <port> --data <dir>
Imports System.IO

Module Program
    Private m_viva As New VivaWallet()
    Private m_stripe As New StripeApi()
    Private m_ricevute As New Ricevute()
    Private m_aggiornamenti As Aggiornamenti

    Sub Main(args As String())
        Dim porta = 8118
        Dim dati = "data"
        For i = 0 To args.Length - 2
            If args(i) = "--port" Then porta = Integer.Parse(args(i + 1))
            If args(i) = "--data" Then dati = args(i + 1)
        Next
        dati = Path.GetFullPath(dati)
        Directory.CreateDirectory(Path.Combine(dati, "update"))
        m_aggiornamenti = New Aggiornamenti(Path.Combine(dati, "update"))
        Dim p As New Proxy(dati, AddressOf Instrada, Function(h) Servizio(h) <> "")
        p.Avvia(porta)
        Console.WriteLine("WebServices ready on 127.0.0.1:" & porta & " (CA " & Path.Combine(dati, "ca.pem") & ")")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Private Function Servizio(host As String) As String
        Select Case host
            Case "accounts.vivapayments.com", "api.vivapayments.com", "demo-accounts.vivapayments.com", "demo-api.vivapayments.com"
                Return "viva"
            Case "api.stripe.com"
                Return "stripe"
            Case "receipts.example", "www.receipts.example", "www.payportal.example"
                Return "ricevute"
            Case "updates.example"
                Return "aggiornamenti"
            Case Else
                Return ""
        End Select
    End Function

    Private Function Instrada(r As Richiesta) As Risposta
        If r.Host = "127.0.0.1" OrElse r.Host = "localhost" Then Return Controllo(r)
        Select Case Servizio(r.Host)
            Case "viva" : Return m_viva.Servi(r)
            Case "stripe" : Return m_stripe.Servi(r)
            Case "ricevute" : Return m_ricevute.Servi(r)
            Case "aggiornamenti" : Return m_aggiornamenti.Servi(r)
            Case Else : Return Risposta.Testo(502, "no stand-in for " & r.Host)
        End Select
    End Function

    ' /control/viva/..., /control/stripe/..., /control/payportal/..., /control/receipts, /control/reset
    Private Function Controllo(r As Richiesta) As Risposta
        Dim parti = r.Percorso.Trim("/"c).Split("/"c)
        If parti.Length < 2 OrElse parti(0) <> "control" Then Return Risposta.Testo(404, "see stubs/WebServices/README.md for /control/...")
        Dim azione = If(parti.Length > 2, parti(2), "")
        Select Case parti(1)
            Case "viva" : Return m_viva.Controllo(r, azione)
            Case "stripe" : Return m_stripe.Controllo(r, azione)
            Case "payportal", "receipts" : Return m_ricevute.Controllo(r, parti(1), azione)
            Case "reset"
                If r.Metodo <> "POST" Then Return Risposta.Testo(405, "POST")
                m_viva = New VivaWallet()
                m_stripe = New StripeApi()
                m_ricevute = New Ricevute()
                Return Risposta.Json(200, New With {.reset = True})
            Case Else
                Return Risposta.Testo(404, "unknown control " & parti(1))
        End Select
    End Function
End Module
