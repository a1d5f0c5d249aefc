' Stand-in for the VNE cash machine's HTTP API as frmKPayVNE uses it: JSON POSTs to http://<pay_vne_ip>/selfcashapi/
' with every value a string ("tipo":"1"); the answers carry numbers.
'   tipo 40 login / 41 logout (opName)                    -> {"tipo":40,"opName":..,"req_status":1}
'   tipo 1  payment (importo in cents, opName, refundable) -> {"id":..,"importo":1250,"tipo":1,"req_status":1}
'   tipo 2  poll (id) -> {"payment_status":1|2,"payment_details":{"status":"completed"|"notcompleted","amount",
'           "not_returned","inserted","rest"},"id","tipo":2,"req_status":1}; payment_status 1 "completed" once paid
'           and all change given back (rest); 2 "notcompleted" while waiting for money, or paid with change the
'           hopper could not give (not_returned)
'   tipo 3  cancel (id, tipo_annullamento): 2 = the customer cancels, the money put in is given back;
'           1 = closes a payment left with change not returned
' A refused request answers req_status 0 with "error". The money put in comes from the control endpoint on the
' same port (Contanti.vb).
Imports System.Net
Imports System.Text.Json

Public Class Vne
    Private ReadOnly m_cassa As New Contanti
    Private m_operatore As String = ""
    Private m_id As String = ""

    Public Sub Avvia(ascolto As String)
        ServiHttp(ascolto, AddressOf Gestisci)
        Console.WriteLine("VNE: in ascolto su http://" & ascolto & "/selfcashapi/ (controllo su /controllo/)")
    End Sub

    Private Sub Gestisci(ctx As HttpListenerContext)
        If m_cassa.Controllo(ctx) Then Return
        If ctx.Request.Url.AbsolutePath.TrimEnd("/"c) <> "/selfcashapi" OrElse ctx.Request.HttpMethod.ToUpper <> "POST" Then
            Rispondi(ctx, 404, "not found")
            Return
        End If
        Dim richiesta As Dictionary(Of String, JsonElement)
        Try
            richiesta = JsonSerializer.Deserialize(Of Dictionary(Of String, JsonElement))(Corpo(ctx))
        Catch ex As JsonException
            Json(ctx, Errore(0, "invalid json"))
            Return
        End Try
        Dim v = Function(k As String) Stringa(richiesta, k)
        Dim tipo As Integer
        If Not Integer.TryParse(v("tipo"), tipo) Then
            Json(ctx, Errore(0, "tipo missing (a string)"))
            Return
        End If
        Console.WriteLine("tipo " & tipo & " " & String.Join(" ", richiesta.Where(Function(p) p.Key <> "tipo").Select(Function(p) p.Key & "=" & p.Value.ToString())))
        SyncLock m_cassa
            Select Case tipo
                Case 40
                    If String.IsNullOrEmpty(v("opName")) Then Json(ctx, Errore(tipo, "opName missing")) : Return
                    m_operatore = v("opName")
                    Json(ctx, New Dictionary(Of String, Object) From {{"tipo", 40}, {"opName", m_operatore}, {"req_status", 1}})
                Case 41
                    m_operatore = ""
                    Json(ctx, New Dictionary(Of String, Object) From {{"tipo", 41}, {"req_status", 1}})
                Case 1
                    Dim centesimi As Integer
                    If m_operatore = "" OrElse v("opName") <> m_operatore Then
                        Json(ctx, Errore(tipo, "not logged in"))
                    ElseIf Not Integer.TryParse(v("importo"), centesimi) OrElse centesimi <= 0 Then
                        Json(ctx, Errore(tipo, "importo must be cents > 0, as a string"))
                    ElseIf m_cassa.Stato = "attesa" Then
                        Json(ctx, Errore(tipo, "a payment is in progress"))
                    Else
                        m_id = Convert.ToHexString(System.Security.Cryptography.SHA256.HashData(Guid.NewGuid().ToByteArray())).ToLower()
                        m_cassa.Inizia(centesimi / 100D)
                        Json(ctx, New Dictionary(Of String, Object) From {{"id", m_id}, {"importo", centesimi}, {"tipo", 1}, {"req_status", 1}})
                    End If
                Case 2
                    If v("id") <> m_id OrElse m_id = "" Then Json(ctx, Errore(tipo, "unknown id")) : Return
                    Dim c = m_cassa
                    Dim completato = c.Stato = "pagato" AndAlso c.NonErogato = 0
                    Dim dettagli As New Dictionary(Of String, Object) From {
                        {"status", If(completato, "completed", If(c.Stato = "annullato", "cancelled", "notcompleted"))},
                        {"amount", Cent(c.Dovuto)}, {"not_returned", Cent(c.NonErogato)}, {"inserted", Cent(c.Inserito)},
                        {"rest", Cent(c.Erogato)}}
                    Json(ctx, New Dictionary(Of String, Object) From {{"payment_status", If(completato, 1, If(c.Stato = "annullato", 3, 2))},
                                                                      {"payment_details", dettagli}, {"id", m_id}, {"tipo", 2}, {"req_status", 1}})
                Case 3
                    If v("id") <> m_id OrElse m_id = "" Then Json(ctx, Errore(tipo, "unknown id")) : Return
                    If v("tipo_annullamento") = "1" AndAlso m_cassa.Stato = "pagato" Then
                        Console.WriteLine("chiuso con resto non erogato " & Contanti.Euro(m_cassa.NonErogato))
                        m_id = ""
                    ElseIf Not m_cassa.Annulla() Then
                        Json(ctx, Errore(tipo, "nothing to cancel: " & m_cassa.Stato)) : Return
                    End If
                    Json(ctx, New Dictionary(Of String, Object) From {{"id", v("id")}, {"tipo", 3}, {"req_status", 1}})
                Case Else
                    Json(ctx, Errore(tipo, "unknown tipo"))
            End Select
        End SyncLock
    End Sub

    Private Shared Function Cent(v As Decimal) As Integer
        Return CInt(v * 100)
    End Function

    Private Shared Function Errore(tipo As Integer, testo As String) As Dictionary(Of String, Object)
        Console.WriteLine("rifiutato: " & testo)
        Return New Dictionary(Of String, Object) From {{"tipo", tipo}, {"req_status", 0}, {"error", testo}}
    End Function

    Private Shared Sub Json(ctx As HttpListenerContext, dati As Dictionary(Of String, Object))
        Rispondi(ctx, 200, JsonSerializer.Serialize(dati), "application/json")
    End Sub
End Class
