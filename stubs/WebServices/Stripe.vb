' Stand-in for the Stripe API (api.stripe.com) as Stripe.net calls it from frmKPayStripe: POST /v1/tokens
' (card[number], card[exp_month], card[exp_year], card[cvc]) turns card data into a one-use token, and POST /v1/charges
' (amount, currency, description, source) charges it. Charges are declined (card_declined, Stripe's error format)
' unless a control call approved the next one. Replays a POST with an Idempotency-Key it has already answered.
Imports System.Text.Json

''' <summary>
''' Imitates Stripe token and charge creation behind one lock: a charge needs a token that exists
''' and is unused, and it succeeds only if Controllo set the one-shot approval flag, which that
''' charge then clears, so the charge after it is declined again. Answers to requests that carry an
''' Idempotency-Key are cached and replayed.
''' </summary>
Public Class StripeApi
    Private ReadOnly m_token As New Dictionary(Of String, Dictionary(Of String, Object))
    Private ReadOnly m_usati As New HashSet(Of String)
    Private ReadOnly m_addebiti As New List(Of Dictionary(Of String, Object))
    Private ReadOnly m_idempotenza As New Dictionary(Of String, Risposta)
    Private m_approvaProssimo As Boolean = False

    Public Function Servi(r As Richiesta) As Risposta
        SyncLock Me
            Dim auth = r.Intestazione("Authorization")
            ' Any key starting with sk_ passes and only Bearer is read, whereas Stripe checks the
            ' key itself, answers 401 for an unknown one and also accepts the key as the
            ' Basic-auth user name.
            If Not auth.StartsWith("Bearer sk_") Then
                Return Errore(401, "invalid_request_error", Nothing, "You did not provide a valid secret API key (Authorization: Bearer sk_...).", Nothing)
            End If
            Dim chiave = r.Intestazione("Idempotency-Key")
            Dim gia As Risposta = Nothing
            ' The cached answer is replayed for any method, path or body, whereas Stripe ignores
            ' the key on GET requests and refuses a reused key sent with different parameters.
            If chiave <> "" AndAlso m_idempotenza.TryGetValue(chiave, gia) Then Return gia
            Dim risposta As Risposta
            If r.Metodo = "POST" AndAlso r.Percorso = "/v1/tokens" Then
                risposta = CreaToken(r.Form())
            ElseIf r.Metodo = "POST" AndAlso r.Percorso = "/v1/charges" Then
                risposta = CreaAddebito(r.Form())
            Else
                risposta = Errore(404, "invalid_request_error", Nothing, "Unrecognized request URL (" & r.Metodo & ": " & r.Percorso & ").", Nothing)
            End If
            If chiave <> "" Then m_idempotenza(chiave) = risposta
            Return risposta
        End SyncLock
    End Function

    Private Function CreaToken(f As Dictionary(Of String, String)) As Risposta
        Dim numero = f.GetValueOrDefault("card[number]", "").Replace(" ", "")
        Dim mese, anno As Integer
        If numero = "" Then Return Errore(400, "invalid_request_error", "parameter_missing", "Missing required param: card[number].", "card[number]")
        If Not Luhn(numero) Then Return Errore(402, "card_error", "incorrect_number", "Your card number is incorrect.", "number")
        If Not Integer.TryParse(f.GetValueOrDefault("card[exp_month]"), mese) OrElse mese < 1 OrElse mese > 12 Then
            Return Errore(402, "card_error", "invalid_expiry_month", "Your card's expiration month is invalid.", "exp_month")
        End If
        If Not Integer.TryParse(f.GetValueOrDefault("card[exp_year]"), anno) OrElse anno < 0 Then
            Return Errore(402, "card_error", "invalid_expiry_year", "Your card's expiration year is invalid.", "exp_year")
        End If
        If anno < 100 Then anno += 2000
        If anno * 12 + mese < DateTime.Today.Year * 12 + DateTime.Today.Month OrElse anno > DateTime.Today.Year + 50 Then
            Return Errore(402, "card_error", "invalid_expiry_year", "Your card's expiration year is invalid.", "exp_year")
        End If
        Dim cvc = f.GetValueOrDefault("card[cvc]", "")
        If cvc <> "" AndAlso (cvc.Length < 3 OrElse cvc.Length > 4 OrElse Not cvc.All(AddressOf Char.IsDigit)) Then
            Return Errore(402, "card_error", "invalid_cvc", "Your card's security code is invalid.", "cvc")
        End If
        Dim carta As New Dictionary(Of String, Object) From {
            {"id", Id("card_")}, {"object", "card"}, {"brand", Marca(numero)}, {"country", Nothing}, {"cvc_check", If(cvc = "", Nothing, "unchecked")},
            {"exp_month", mese}, {"exp_year", anno}, {"funding", "unknown"}, {"last4", numero.Substring(numero.Length - 4)}}
        Dim t As New Dictionary(Of String, Object) From {
            {"id", Id("tok_")}, {"object", "token"}, {"card", carta}, {"client_ip", "127.0.0.1"}, {"created", Adesso()},
            {"livemode", False}, {"type", "card"}, {"used", False}}
        m_token(t("id")) = t
        Return Risposta.Json(200, t)
    End Function

    Private Function CreaAddebito(f As Dictionary(Of String, String)) As Risposta
        Dim importo As Long
        If Not f.ContainsKey("amount") Then Return Errore(400, "invalid_request_error", "parameter_missing", "Missing required param: amount.", "amount")
        If Not Long.TryParse(f("amount"), importo) OrElse importo <= 0 Then Return Errore(400, "invalid_request_error", "parameter_invalid_integer", "Invalid positive integer", "amount")
        Dim valuta = f.GetValueOrDefault("currency", "").ToLowerInvariant()
        If valuta = "" Then Return Errore(400, "invalid_request_error", "parameter_missing", "Missing required param: currency.", "currency")
        ' Any three letters pass as a currency here, whereas Stripe accepts only the currencies it
        ' supports.
        If valuta.Length <> 3 OrElse Not valuta.All(AddressOf Char.IsLetter) Then Return Errore(400, "invalid_request_error", "parameter_invalid_string", "Invalid currency: " & valuta, "currency")
        ' One minimum of 50 applies to every currency here, whereas Stripe's minimum charge
        ' differs by currency.
        If importo < 50 Then Return Errore(400, "invalid_request_error", "amount_too_small", "Amount must be at least 0.50 " & valuta, "amount")
        Dim fonte = f.GetValueOrDefault("source", "")
        If fonte = "" Then Return Errore(400, "invalid_request_error", "parameter_missing", "Must provide source or customer.", "source")
        Dim t As Dictionary(Of String, Object) = Nothing
        If Not m_token.TryGetValue(fonte, t) Then Return Errore(400, "invalid_request_error", "resource_missing", "No such token: '" & fonte & "'", "source")
        If m_usati.Contains(fonte) Then Return Errore(400, "invalid_request_error", "token_already_used", "You cannot use a Stripe token more than once: " & fonte & ".", "source")
        m_usati.Add(fonte)
        t("used") = True
        ' The card number plays no part in the outcome here, unlike Stripe test mode, where the
        ' test card used decides whether a charge succeeds.
        Dim ok = m_approvaProssimo
        m_approvaProssimo = False
        Dim c As New Dictionary(Of String, Object) From {
            {"id", Id("ch_")}, {"object", "charge"}, {"amount", importo}, {"amount_captured", If(ok, importo, 0)}, {"amount_refunded", 0},
            {"captured", ok}, {"created", Adesso()}, {"currency", valuta}, {"description", f.GetValueOrDefault("description")},
            {"failure_code", If(ok, Nothing, "card_declined")}, {"failure_message", If(ok, Nothing, "Your card was declined.")},
            {"livemode", False}, {"paid", ok}, {"refunded", False}, {"source", t("card")}, {"status", If(ok, "succeeded", "failed")},
            {"outcome", New Dictionary(Of String, Object) From {
                {"network_status", If(ok, "approved_by_network", "declined_by_network")}, {"reason", If(ok, Nothing, "generic_decline")},
                {"risk_level", "normal"}, {"seller_message", If(ok, "Payment complete.", "The bank did not return any further details with this decline.")},
                {"type", If(ok, "authorized", "issuer_declined")}}}}
        m_addebiti.Add(c)
        If ok Then Return Risposta.Json(200, c)
        Dim e = New Dictionary(Of String, Object) From {
            {"type", "card_error"}, {"code", "card_declined"}, {"decline_code", "generic_decline"}, {"message", "Your card was declined."},
            {"charge", c("id")}, {"doc_url", "https://stripe.com/docs/error-codes/card-declined"}}
        Return Risposta.Json(402, New Dictionary(Of String, Object) From {{"error", e}})
    End Function

    ' POST /control/stripe/approve: the next charge succeeds; /decline takes that back. GET /control/stripe/charges.
    Public Function Controllo(r As Richiesta, azione As String) As Risposta
        SyncLock Me
            If azione = "charges" AndAlso r.Metodo = "GET" Then Return Risposta.Json(200, m_addebiti)
            If r.Metodo = "POST" AndAlso (azione = "approve" OrElse azione = "decline") Then
                m_approvaProssimo = (azione = "approve")
                Return Risposta.Json(200, New With {.next_charge = If(m_approvaProssimo, "approved", "declined")})
            End If
            Return Risposta.Testo(404, "POST /control/stripe/approve|decline, GET /control/stripe/charges")
        End SyncLock
    End Function

    Private Shared Function Errore(stato As Integer, tipo As String, codice As String, messaggio As String, parametro As String) As Risposta
        Dim e As New Dictionary(Of String, Object) From {{"type", tipo}, {"message", messaggio}}
        If codice IsNot Nothing Then e("code") = codice : e("doc_url") = "https://stripe.com/docs/error-codes/" & codice.Replace("_", "-")
        If parametro IsNot Nothing Then e("param") = parametro
        Return Risposta.Json(stato, New Dictionary(Of String, Object) From {{"error", e}})
    End Function

    Private Shared Function Luhn(n As String) As Boolean
        If n.Length < 12 OrElse n.Length > 19 OrElse Not n.All(AddressOf Char.IsDigit) Then Return False
        Dim somma = 0
        For i = 0 To n.Length - 1
            Dim d = AscW(n(n.Length - 1 - i)) - 48
            If i Mod 2 = 1 Then d *= 2 : If d > 9 Then d -= 9
            somma += d
        Next
        Return somma Mod 10 = 0
    End Function

    Private Shared Function Marca(n As String) As String
        If n.StartsWith("4") Then Return "Visa"
        If n.StartsWith("34") OrElse n.StartsWith("37") Then Return "American Express"
        Dim p2 = Integer.Parse(n.Substring(0, 2)), p4 = Integer.Parse(n.Substring(0, 4))
        If (p2 >= 51 AndAlso p2 <= 55) OrElse (p4 >= 2221 AndAlso p4 <= 2720) Then Return "MasterCard"
        Return "Unknown"
    End Function

    Private Shared Function Id(prefisso As String) As String
        Const alfabeto = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789"
        Return prefisso & New String(Enumerable.Range(0, 24).Select(Function(i) alfabeto(Random.Shared.Next(alfabeto.Length))).ToArray())
    End Function

    Private Shared Function Adesso() As Long
        Return DateTimeOffset.UtcNow.ToUnixTimeSeconds()
    End Function
End Class
