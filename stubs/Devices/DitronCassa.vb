' Stand-in for the Ditron cash machine's HTTP API as frmKPayDitron uses it (http://<pay_ditron_ip>), every request
' with Basic auth pin:0000 (else 401):
'   POST   /pay           {"toBePaid":"12.50","description":..}  -> {"token","transactionStatus":"CREATED","resCode":0,"resDescription":"SUCCESS"}
'   POST   /beginPayment  {"token"}                               -> the machine takes money: "RUNNING"
'   GET    /pay?token=..  -> {"description","dispensed","notDispensed","paid","toBePaid","estimatedNotDispensed",
'                            "toDispense","transactionType":"PAYMENT","transactionStatus","resCode","resDescription"}
'                            transactionStatus RUNNING while waiting, TERMINATED + SUCCESS once paid and the change
'                            paid out (notDispensed: change the hopper could not give), ABORTED once cancelled
'   DELETE /pay           cancels the payment in progress (the kiosk sends no body): the money put in is given back;
'                         a payment already ABORTED answers ABORTED again
' Refusals answer HTTP 400/404/409 with resDescription "ERROR". The money put in comes from the control endpoint on
' the same port (Contanti.vb); POST /controllo/annulla is the customer pressing cancel on the machine (ABORTED).
Imports System.Globalization
Imports System.Net
Imports System.Text
Imports System.Text.Json

Public Class DitronCassa
    Private ReadOnly m_cassa As New Contanti
    Private m_token As String = ""
    Private m_descrizione As String = ""
    Private m_stato As String = ""   ' CREATED, RUNNING, TERMINATED, ABORTED

    Public Sub Avvia(ascolto As String)
        ServiHttp(ascolto, AddressOf Gestisci)
        Console.WriteLine("Ditron: in ascolto su http://" & ascolto & "/pay (controllo su /controllo/)")
    End Sub

    Private Sub Gestisci(ctx As HttpListenerContext)
        Dim percorso = ctx.Request.Url.AbsolutePath.TrimEnd("/"c)
        Dim metodo = ctx.Request.HttpMethod.ToUpper
        If percorso = "/controllo/annulla" Then
            SyncLock m_cassa
                If m_cassa.Annulla() Then
                    m_stato = "ABORTED"
                    Rispondi(ctx, 200, m_cassa.Descrizione())
                Else
                    Rispondi(ctx, 409, "nessun pagamento in attesa di contanti")
                End If
            End SyncLock
            Return
        End If
        If m_cassa.Controllo(ctx, AddressOf DopoInserimento) Then Return
        If ctx.Request.Headers("Authorization") <> "Basic " & Convert.ToBase64String(Encoding.ASCII.GetBytes("pin:0000")) Then
            Console.WriteLine(metodo & " " & percorso & " rifiutato: credenziali")
            Rispondi(ctx, 401, "unauthorized")
            Return
        End If
        Dim testo = If(metodo = "POST", Corpo(ctx), "")
        Console.WriteLine(metodo & " " & ctx.Request.Url.PathAndQuery & " " & testo.Replace(vbLf, " "))
        Dim dati As Dictionary(Of String, JsonElement) = Nothing
        If testo <> "" Then
            Try
                dati = JsonSerializer.Deserialize(Of Dictionary(Of String, JsonElement))(testo)
            Catch ex As JsonException
                Esito(ctx, 400, "invalid json") : Return
            End Try
        End If
        Dim v = Function(k As String) Stringa(dati, k)

        SyncLock m_cassa
            Select Case metodo & " " & percorso
                Case "POST /pay"
                    Dim importo As Decimal
                    If Not Decimal.TryParse(v("toBePaid"), NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, importo) OrElse importo <= 0 Then
                        Esito(ctx, 400, "toBePaid must be an amount like ""12.50""")
                    ElseIf m_stato = "CREATED" OrElse m_stato = "RUNNING" Then
                        Esito(ctx, 409, "a payment is in progress")
                    Else
                        m_token = Guid.NewGuid().ToString("N")
                        m_descrizione = If(v("description"), "")
                        m_cassa.Dovuto = importo : m_cassa.Inserito = 0 : m_cassa.Erogato = 0 : m_cassa.NonErogato = 0
                        m_stato = "CREATED"
                        Accettato(ctx)
                    End If
                Case "POST /beginPayment"
                    If v("token") <> m_token OrElse m_stato <> "CREATED" Then
                        Esito(ctx, 404, "unknown token or payment already begun")
                    Else
                        m_cassa.Inizia(m_cassa.Dovuto)
                        m_stato = "RUNNING"
                        Accettato(ctx)
                    End If
                Case "GET /pay"
                    If ctx.Request.QueryString("token") <> m_token OrElse m_token = "" Then
                        Esito(ctx, 404, "unknown token")
                    Else
                        Dim c = m_cassa
                        Dim resto = Math.Max(0D, c.Inserito - c.Dovuto)
                        Json(ctx, 200, New Dictionary(Of String, Object) From {
                            {"description", m_descrizione}, {"dispensed", c.Erogato}, {"notDispensed", c.NonErogato},
                            {"paid", c.Inserito}, {"toBePaid", c.Dovuto}, {"estimatedNotDispensed", If(m_stato = "RUNNING", Math.Max(0D, resto - c.Fondo), c.NonErogato)},
                            {"toDispense", If(m_stato = "RUNNING", resto, 0D)}, {"transactionType", "PAYMENT"},
                            {"transactionStatus", m_stato}, {"resCode", 0}, {"resDescription", If(m_stato = "TERMINATED", "SUCCESS", m_stato)}})
                    End If
                Case "DELETE /pay"
                    Dim t = If(ctx.Request.QueryString("token"), m_token)
                    If t <> m_token OrElse m_token = "" OrElse (m_stato <> "CREATED" AndAlso m_stato <> "RUNNING" AndAlso m_stato <> "ABORTED") Then
                        Esito(ctx, 409, "no payment in progress")
                    Else
                        ' a payment already aborted on the machine is answered as it is
                        If m_stato = "RUNNING" Then m_cassa.Annulla() Else If m_stato = "CREATED" Then Console.WriteLine("annullato prima dell'inizio")
                        m_stato = "ABORTED"
                        Accettato(ctx)
                    End If
                Case Else
                    Esito(ctx, 404, "not found")
            End Select
        End SyncLock
    End Sub

    ' Called under the lock after money is put in: once paid, the payment is over.
    Private Sub DopoInserimento()
        If m_cassa.Stato = "pagato" Then m_stato = "TERMINATED"
    End Sub

    ' The answer to an accepted request: the token and the payment's state.
    Private Sub Accettato(ctx As HttpListenerContext)
        Json(ctx, 200, New Dictionary(Of String, Object) From {{"token", m_token}, {"transactionStatus", m_stato}, {"resCode", 0}, {"resDescription", "SUCCESS"}})
    End Sub

    Private Sub Esito(ctx As HttpListenerContext, codice As Integer, testo As String)
        Console.WriteLine("rifiutato: " & testo)
        Json(ctx, codice, New Dictionary(Of String, Object) From {{"token", m_token}, {"transactionStatus", "ERROR"}, {"resCode", codice}, {"resDescription", "ERROR: " & testo}})
    End Sub

    Private Shared Sub Json(ctx As HttpListenerContext, codice As Integer, dati As Dictionary(Of String, Object))
        Rispondi(ctx, codice, JsonSerializer.Serialize(dati), "application/json")
    End Sub
End Class
