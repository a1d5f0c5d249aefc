' Stand-in for the Viva Wallet cloud terminal API that frmKPayVivaWallet calls (live hosts accounts/api.vivapayments.com,
' demo hosts demo-accounts/demo-api.vivapayments.com for the DEMO merchant): POST /connect/token (client_credentials,
' Basic auth), POST /ecr/isv/v1/transactions:sale, GET /ecr/isv/v1/sessions/<id> and DELETE .../sessions/<id>?cashRegisterId=.
' Each sale opens a session with its amount on the terminal; the session stays in progress until a control call
' approves or declines it, and nobody's approval means declined (terminal timeout after TempoTerminale).
Imports System.Text
Imports System.Text.Json

''' <summary>
''' Any client id and secret get a token here as long as both parts around the colon are non-empty,
''' unlike the real Viva Wallet accounts service, which issues tokens only for registered client
''' credentials.
''' </summary>
Public Class VivaWallet
    Private Const TempoTerminale As Integer = 60  ' seconds before an undecided session ends declined
    Private Const Prefisso As String = "/ecr/isv/v1/"

    Private Class Sessione
        Public Id, TerminalId, CashRegisterId, Currency, MerchantReference, Ambiente, Stato, Messaggio As String
        Public Amount, TipAmount As Long
        Public Preauth As Boolean
        Public IsvDetails As Object
        Public Creata As DateTime
        Public Chiusa As DateTime?
        Public TransactionId, AuthorizationId As String
    End Class

    Private ReadOnly m_token As New Dictionary(Of String, (Ambiente As String, Scade As DateTime))
    Private ReadOnly m_sessioni As New Dictionary(Of String, Sessione)
    Private m_esitoProssimo As String = ""   ' set by a control call when no session was in progress

    Public Function Servi(r As Richiesta) As Risposta
        Dim ambiente = If(r.Host.StartsWith("demo-"), "demo", "live")
        SyncLock Me
            If r.Host.EndsWith("accounts.vivapayments.com") Then
                If r.Percorso = "/connect/token" AndAlso r.Metodo = "POST" Then Return Token(r, ambiente)
                Return Problema(404, "Not Found", "No such endpoint " & r.Percorso)
            End If
            ' api host: every call needs a bearer token issued by the same environment's accounts host
            Dim auth = r.Intestazione("Authorization")
            Dim t As (Ambiente As String, Scade As DateTime) = Nothing
            If Not auth.StartsWith("Bearer ") OrElse Not m_token.TryGetValue(auth.Substring(7).Trim(), t) OrElse t.Ambiente <> ambiente OrElse t.Scade < DateTime.UtcNow Then
                Return Problema(401, "Unauthorized", "Missing, expired or foreign access token")
            End If
            If r.Percorso = Prefisso & "transactions:sale" AndAlso r.Metodo = "POST" Then Return Vendita(r, ambiente)
            If r.Percorso.StartsWith(Prefisso & "sessions/") Then
                Dim id = r.Percorso.Substring((Prefisso & "sessions/").Length)
                Dim s As Sessione = Nothing
                If Not m_sessioni.TryGetValue(id, s) OrElse s.Ambiente <> ambiente Then Return Problema(404, "Not Found", "Session " & id & " not found")
                ScadenzaTerminale(s)
                If r.Metodo = "GET" Then Return StatoSessione(s)
                If r.Metodo = "DELETE" Then Return Annulla(s, If(r.Query.GetValueOrDefault("cashRegisterId"), ""))
            End If
            Return Problema(404, "Not Found", "No such endpoint " & r.Metodo & " " & r.Percorso)
        End SyncLock
    End Function

    Private Function Token(r As Richiesta, ambiente As String) As Risposta
        Dim form = r.Form()
        If form.GetValueOrDefault("grant_type") <> "client_credentials" Then Return Risposta.Json(400, New With {.error = "unsupported_grant_type"})
        Dim auth = r.Intestazione("Authorization")
        Dim idSegreto = ""
        If auth.StartsWith("Basic ") Then
            Try
                idSegreto = Encoding.UTF8.GetString(Convert.FromBase64String(auth.Substring(6).Trim()))
            Catch ex As FormatException
            End Try
        End If
        Dim i = idSegreto.IndexOf(":"c)
        If i <= 0 OrElse i = idSegreto.Length - 1 Then Return Risposta.Json(401, New With {.error = "invalid_client"})
        Dim tk = Guid.NewGuid().ToString("N") & Guid.NewGuid().ToString("N")
        m_token(tk) = (ambiente, DateTime.UtcNow.AddSeconds(3600))
        Return Risposta.Json(200, New With {.access_token = tk, .expires_in = 3600, .token_type = "Bearer", .scope = "urn:viva:payments:ecr:api"})
    End Function

    Private Function Vendita(r As Richiesta, ambiente As String) As Risposta
        Dim j = r.Json()
        If j Is Nothing Then Return Problema(400, "Bad Request", "Body must be a JSON object")
        Dim o = j.Value
        Dim s As New Sessione With {.Id = Testo(o, "sessionId"), .TerminalId = Testo(o, "terminalId"), .CashRegisterId = Testo(o, "cashRegisterId"),
            .Currency = Testo(o, "currencyCode"), .MerchantReference = Testo(o, "merchantReference"), .Amount = Numero(o, "amount"),
            .TipAmount = Numero(o, "tipAmount"), .Ambiente = ambiente, .Stato = "in progress", .Creata = DateTime.UtcNow}
        Dim p As JsonElement
        s.Preauth = o.TryGetProperty("preauth", p) AndAlso p.ValueKind = JsonValueKind.True
        If o.TryGetProperty("isvDetails", p) AndAlso p.ValueKind = JsonValueKind.Object Then s.IsvDetails = p.Clone()
        If s.Id = "" Then Return Problema(400, "Bad Request", "sessionId is required")
        If s.TerminalId = "" Then Return Problema(400, "Bad Request", "terminalId is required")
        If s.CashRegisterId = "" Then Return Problema(400, "Bad Request", "cashRegisterId is required")
        If s.Amount <= 0 Then Return Problema(400, "Bad Request", "amount must be a positive number of cents")
        If s.Currency.Length <> 3 OrElse Not s.Currency.All(AddressOf Char.IsDigit) Then Return Problema(400, "Bad Request", "currencyCode must be an ISO 4217 numeric code")
        If s.IsvDetails Is Nothing OrElse Testo(p, "merchantId") = "" OrElse Testo(p, "terminalMerchantId") = "" Then Return Problema(400, "Bad Request", "isvDetails.merchantId and terminalMerchantId are required")
        If m_sessioni.ContainsKey(s.Id) Then Return Problema(409, "Conflict", "Session " & s.Id & " already exists")
        ' The session lives only in m_sessioni and nothing reaches a card terminal; it is decided
        ' by Controllo, by a stored m_esitoProssimo or by the TempoTerminale timeout, whereas the
        ' real cloud API sends the sale to the physical terminal for the cardholder.
        m_sessioni(s.Id) = s
        If m_esitoProssimo <> "" Then
            Decidi(s, m_esitoProssimo)
            m_esitoProssimo = ""
        End If
        Return Risposta.Vuota(200)   ' the kiosk takes an empty reply as "session started"
    End Function

    Private Sub ScadenzaTerminale(s As Sessione)
        If s.Stato = "in progress" AndAlso (DateTime.UtcNow - s.Creata).TotalSeconds > TempoTerminale Then
            s.Stato = "declined" : s.Messaggio = "Transaction timed out" : s.Chiusa = DateTime.UtcNow
        End If
    End Sub

    Private Sub Decidi(s As Sessione, esito As String)
        s.Stato = esito
        s.Chiusa = DateTime.UtcNow
        If esito = "approved" Then
            s.Messaggio = "Transaction approved"
            s.TransactionId = Guid.NewGuid().ToString()
            ' The authorization id is a random six-digit number and the transaction id a fresh
            ' Guid, where the real service returns the values of the actual card authorization.
            s.AuthorizationId = Random.Shared.Next(100000, 999999).ToString()
        Else
            s.Messaggio = "Transaction declined"
        End If
    End Sub

    Private Function StatoSessione(s As Sessione) As Risposta
        ' While in progress the reply carries "detail" (the kiosk keeps polling while it sees that word).
        If s.Stato = "in progress" Then Return Problema(202, "Session in progress", "Session " & s.Id & " is waiting for the card on terminal " & s.TerminalId)
        Return Risposta.Json(200, Vista(s))
    End Function

    Private Function Annulla(s As Sessione, cassa As String) As Risposta
        If cassa <> s.CashRegisterId Then Return Problema(404, "Not Found", "Session not found for this cashRegisterId")
        If s.Stato = "in progress" Then
            s.Stato = "aborted" : s.Messaggio = "Transaction canceled by user" : s.Chiusa = DateTime.UtcNow
        ElseIf s.Stato <> "aborted" Then
            Return Problema(409, "Conflict", "Session " & s.Id & " is already " & s.Stato)
        End If
        Return Risposta.Vuota(200)   ' the kiosk expects an empty body, whose status text "OK" it checks
    End Function

    Private Function Vista(s As Sessione) As Object
        Dim ok = s.Stato = "approved"
        Return New Dictionary(Of String, Object) From {
            {"sessionId", s.Id}, {"terminalId", s.TerminalId}, {"cashRegisterId", s.CashRegisterId}, {"amount", s.Amount},
            {"currencyCode", s.Currency}, {"merchantReference", s.MerchantReference}, {"customerTrns", Nothing}, {"showReceipt", False},
            {"tipAmount", s.TipAmount}, {"success", ok}, {"eventId", If(ok OrElse s.Stato = "aborted", 0, 10005)},
            {"authorizationId", s.AuthorizationId}, {"transactionId", s.TransactionId}, {"transactionTypeId", If(ok, 5, CType(Nothing, Integer?))},
            {"panEntryMode", If(ok, "07", "")}, {"transactionDateTime", If(s.Chiusa.HasValue, s.Chiusa.Value.ToString("yyyy-MM-ddTHH:mm:ss.fffZ"), Nothing)},
            {"abortOperation", s.Stato = "aborted"}, {"abortAckTime", Nothing}, {"abortSuccess", If(s.Stato = "aborted", True, CType(Nothing, Boolean?))},
            {"tid", s.TerminalId}, {"shortOrderCode", "0"}, {"message", s.Messaggio}, {"preauth", s.Preauth}, {"orderCode", "0"},
            {"isvDetails", s.IsvDetails}, {"state", s.Stato}, {"environment", s.Ambiente}}
    End Function

    ' POST /control/viva/approve|decline[?session=<id>]: decides that session, or else the latest one in progress;
    ' with no session in progress the outcome is kept for the next sale. GET /control/viva/sessions lists them.
    Public Function Controllo(r As Richiesta, azione As String) As Risposta
        SyncLock Me
            If azione = "sessions" AndAlso r.Metodo = "GET" Then
                For Each x In m_sessioni.Values : ScadenzaTerminale(x) : Next
                Return Risposta.Json(200, m_sessioni.Values.OrderBy(Function(x) x.Creata).Select(AddressOf Vista).ToList())
            End If
            If (azione <> "approve" AndAlso azione <> "decline") OrElse r.Metodo <> "POST" Then Return Risposta.Testo(404, "POST /control/viva/approve|decline[?session=id], GET /control/viva/sessions")
            Dim esito = If(azione = "approve", "approved", "declined")
            For Each x In m_sessioni.Values : ScadenzaTerminale(x) : Next
            Dim id = r.Query.GetValueOrDefault("session")
            Dim s As Sessione = Nothing
            If Not String.IsNullOrEmpty(id) Then
                If Not m_sessioni.TryGetValue(id, s) Then Return Risposta.Json(404, New With {.error = "no session " & id})
                If s.Stato <> "in progress" Then Return Risposta.Json(409, New With {.error = "session " & id & " is already " & s.Stato})
            Else
                s = m_sessioni.Values.Where(Function(x) x.Stato = "in progress").OrderBy(Function(x) x.Creata).LastOrDefault()
            End If
            If s Is Nothing Then
                m_esitoProssimo = esito
                Return Risposta.Json(200, New With {.next_sale = esito})
            End If
            Decidi(s, esito)
            Return Risposta.Json(200, Vista(s))
        End SyncLock
    End Function

    Private Shared Function Problema(stato As Integer, titolo As String, dettaglio As String) As Risposta
        Return Risposta.Json(stato, New With {.type = "about:blank", .title = titolo, .status = stato, .detail = dettaglio})
    End Function

    Private Shared Function Testo(o As JsonElement, nome As String) As String
        Dim p As JsonElement
        If o.ValueKind = JsonValueKind.Object AndAlso o.TryGetProperty(nome, p) AndAlso p.ValueKind = JsonValueKind.String Then Return p.GetString()
        Return ""
    End Function

    Private Shared Function Numero(o As JsonElement, nome As String) As Long
        Dim p As JsonElement
        Dim v As Long
        If o.TryGetProperty(nome, p) AndAlso p.ValueKind = JsonValueKind.Number AndAlso p.TryGetInt64(v) Then Return v
        Return 0
    End Function
End Class
