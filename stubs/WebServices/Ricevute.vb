' Stand-in for the maker's receipt server and payment portal: POST receipts.example/api/SendDigitalReceipt and
' /api/SendDigitalPos (mdlMain.sendDigitalScontrino / sendDigitalPayment, JSON; the kiosk wants "success":true),
' POST www.payportal.example/api/SandStatoTransazione {"guid_pos"} (frmKPayRalveRix polls for payment_ok,
' payment_cancel or payment_error), and the pages the kiosk's QR codes point at:
' www.receipts.example/scontrinodigitale.aspx?guid= and www.payportal.example/PosDigitale.aspx?guid=.
' Documents are kept by guid after checking that the total is the sum of the lines and of the payments.
' A payment order stays pending until a control call completes or refuses it.
Imports System.Globalization
Imports System.Net
Imports System.Text
Imports System.Text.Json

''' <summary>
''' Imitates a receipt server and a payment portal with two guid-keyed dictionaries, one for
''' receipts and one for payment orders, all under one lock per instance. Servi routes by method,
''' host and path: Ricevi parses the JSON body and stores a document only if its guid is new and its
''' importo equals the sum of the rounded line amounts and, when payment lines are given, their sum
''' too; refusals still answer 200 with success false. Importo reads an amount by dropping all but
''' digits, separators and minus, and takes a last separator followed by exactly two digits as the
''' decimal point, so "€ 1.234,50" gives 1234.50 and "1.234" gives 1234. Payment orders start
''' pending, and only Controllo moves one, by guid or else the latest pending, to payment_ok,
''' payment_cancel or payment_error, which StatoPagamento then reports. Pagina renders either kind
''' of document as an HTML page.
''' </summary>
Public Class Ricevute
    Private Class Riga
        Public Property Articolo As String
        Public Property Quantita As Decimal
        Public Property Prodotto As String
        Public Property Prezzo As Decimal
    End Class

    Private Class Documento
        Public Property Tipo As String            ' "receipt" or "payment"
        Public Property Guid As String
        Public Property Campi As Dictionary(Of String, String)
        Public Property Righe As List(Of Riga)
        Public Property Pagamenti As List(Of KeyValuePair(Of String, Decimal))
        Public Property Totale As Decimal
        Public Property Stato As String           ' payment orders: pending, payment_ok, payment_cancel, payment_error
        Public Property Ricevuto As DateTime
    End Class

    Private ReadOnly m_ricevute As New Dictionary(Of String, Documento)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly m_ordini As New Dictionary(Of String, Documento)(StringComparer.OrdinalIgnoreCase)

    Public Function Servi(r As Richiesta) As Risposta
        SyncLock Me
            Select Case r.Metodo & " " & r.Host & r.Percorso
                Case "POST receipts.example/api/SendDigitalReceipt" : Return Ricevi(r, "receipt", m_ricevute)
                Case "POST receipts.example/api/SendDigitalPos" : Return Ricevi(r, "payment", m_ordini)
                Case "POST www.payportal.example/api/SandStatoTransazione" : Return StatoPagamento(r)
                Case "GET www.receipts.example/scontrinodigitale.aspx", "GET receipts.example/scontrinodigitale.aspx"
                    Return Pagina(m_ricevute, r.Query.GetValueOrDefault("guid", ""), "Scontrino digitale")
                Case "GET www.payportal.example/PosDigitale.aspx"
                    Return Pagina(m_ordini, r.Query.GetValueOrDefault("guid", ""), "Pagamento POS digitale")
                Case Else
                    Return Risposta.Json(404, New With {.success = False, .message = "not found: " & r.Metodo & " " & r.Percorso})
            End Select
        End SyncLock
    End Function

    Private Function Ricevi(r As Richiesta, tipo As String, archivio As Dictionary(Of String, Documento)) As Risposta
        Dim j = r.Json()
        If j Is Nothing Then Return Rifiuto("body is not a JSON object")
        Dim campi As New Dictionary(Of String, String)
        For Each p In j.Value.EnumerateObject()
            campi(p.Name) = If(p.Value.ValueKind = JsonValueKind.String, p.Value.GetString(), p.Value.GetRawText())
        Next
        Dim guid = campi.GetValueOrDefault("guid", "")
        If Not System.Guid.TryParse(guid, Nothing) Then Return Rifiuto("guid missing or not a GUID")
        If archivio.ContainsKey(guid) Then Return Rifiuto("guid " & guid & " already received")
        Dim totale = Importo(campi.GetValueOrDefault("importo", ""))
        If Not totale.HasValue Then Return Rifiuto("importo missing or not an amount")
        Dim d As New Documento With {.Tipo = tipo, .Guid = guid, .Campi = campi, .Totale = totale.Value, .Ricevuto = DateTime.Now,
            .Righe = New List(Of Riga), .Pagamenti = New List(Of KeyValuePair(Of String, Decimal)), .Stato = If(tipo = "payment", "pending", "")}
        ' item_documento: "id_art;quantita;prodotto;€ prezzo" per line, prezzo being the unit price
        For Each linea In campi.GetValueOrDefault("item_documento", "").Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim f = linea.Split(";"c)
            Dim q As Decimal
            Dim p = Importo(f(f.Length - 1))
            If f.Length < 4 OrElse Not Decimal.TryParse(f(1).Replace(","c, "."c), NumberStyles.Number, CultureInfo.InvariantCulture, q) OrElse Not p.HasValue Then
                Return Rifiuto("item line not understood: " & linea)
            End If
            d.Righe.Add(New Riga With {.Articolo = f(0), .Quantita = q, .Prodotto = String.Join(";", f, 2, f.Length - 3), .Prezzo = p.Value})
        Next
        If d.Righe.Count = 0 Then Return Rifiuto("item_documento has no lines")
        Dim somma = d.Righe.Sum(Function(x) Math.Round(x.Quantita * x.Prezzo, 2))
        If somma <> d.Totale Then Return Rifiuto("importo " & d.Totale.ToString("0.00", CultureInfo.InvariantCulture) & " is not the sum of the lines " & somma.ToString("0.00", CultureInfo.InvariantCulture))
        ' pagamenti_documento: "descrizione;€ totale" per line
        For Each linea In campi.GetValueOrDefault("pagamenti_documento", "").Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim k = linea.LastIndexOf(";"c)
            Dim v = If(k < 0, Nothing, Importo(linea.Substring(k + 1)))
            If Not v.HasValue Then Return Rifiuto("payment line not understood: " & linea)
            d.Pagamenti.Add(New KeyValuePair(Of String, Decimal)(linea.Substring(0, k), v.Value))
        Next
        If d.Pagamenti.Count > 0 AndAlso d.Pagamenti.Sum(Function(x) x.Value) <> d.Totale Then Return Rifiuto("payments do not add up to importo")
        archivio(guid) = d
        Dim url = If(tipo = "receipt", "https://www.receipts.example/scontrinodigitale.aspx?guid=", "https://www.payportal.example/PosDigitale.aspx?guid=") & guid
        Return Risposta.Json(200, New With {.success = True, .guid = guid, .url = url})
    End Function

    Private Function StatoPagamento(r As Richiesta) As Risposta
        Dim j = r.Json()
        Dim guid = ""
        Dim p As JsonElement
        If j IsNot Nothing AndAlso j.Value.TryGetProperty("guid_pos", p) AndAlso p.ValueKind = JsonValueKind.String Then guid = p.GetString()
        Dim d As Documento = Nothing
        If Not m_ordini.TryGetValue(guid, d) Then Return Risposta.Json(200, New With {.guid_pos = guid, .stato = "payment_error", .message = "payment order not found"})
        Return Risposta.Json(200, New With {.guid_pos = guid, .stato = d.Stato, .importo = d.Totale})
    End Function

    Private Function Pagina(archivio As Dictionary(Of String, Documento), guid As String, titolo As String) As Risposta
        Dim d As Documento = Nothing
        If Not archivio.TryGetValue(guid, d) Then Return Risposta.Testo(404, "<html><body><h1>" & titolo & "</h1><p>Documento non trovato.</p></body></html>", "text/html; charset=utf-8")
        Dim h = Function(s As String) WebUtility.HtmlEncode(s)
        Dim e = Function(v As Decimal) "&euro; " & v.ToString("#,##0.00", CultureInfo.GetCultureInfo("it-IT"))
        Dim c = d.Campi
        Dim sb As New StringBuilder()
        sb.Append("<!DOCTYPE html><html><head><meta charset=""utf-8""><title>").Append(titolo).Append("</title></head><body>")
        sb.Append("<h1>").Append(titolo).Append("</h1>")
        sb.Append("<p><b>").Append(h(c.GetValueOrDefault("ragione_sociale", ""))).Append("</b><br>")
        For Each parte In c.GetValueOrDefault("indirizzo", "").Split(";"c) : sb.Append(h(parte)).Append("<br>") : Next
        sb.Append("P.IVA ").Append(h(c.GetValueOrDefault("partita_iva", ""))).Append("</p>")
        sb.Append("<p>Documento n. ").Append(h(c.GetValueOrDefault("numero_documento", ""))).Append(" del ").Append(h(c.GetValueOrDefault("data_documento", ""))).Append("<br>")
        sb.Append(h(c.GetValueOrDefault("utente", ""))).Append("</p>")
        sb.Append("<table border=""1"" cellpadding=""4""><tr><th>Qta</th><th>Prodotto</th><th>Prezzo</th><th>Importo</th></tr>")
        For Each x In d.Righe
            sb.Append("<tr><td>").Append(x.Quantita.ToString(CultureInfo.GetCultureInfo("it-IT"))).Append("</td><td>").Append(h(x.Prodotto))
            sb.Append("</td><td>").Append(e(x.Prezzo)).Append("</td><td>").Append(e(Math.Round(x.Quantita * x.Prezzo, 2))).Append("</td></tr>")
        Next
        sb.Append("<tr><th colspan=""3"">TOTALE</th><th>").Append(e(d.Totale)).Append("</th></tr></table><p>")
        For Each pg In d.Pagamenti : sb.Append(h(pg.Key)).Append(": ").Append(e(pg.Value)).Append("<br>") : Next
        If d.Tipo = "payment" Then sb.Append("Stato: ").Append(h(d.Stato))
        sb.Append("</p></body></html>")
        Return Risposta.Testo(200, sb.ToString(), "text/html; charset=utf-8")
    End Function

    ' POST /control/payportal/ok|cancel|error[?guid=]: completes or refuses that payment order, or else the latest
    ' pending one. GET /control/payportal/orders and GET /control/receipts[?guid=] list what was received.
    Public Function Controllo(r As Richiesta, servizio As String, azione As String) As Risposta
        SyncLock Me
            Dim guid = r.Query.GetValueOrDefault("guid", "")
            If r.Metodo = "GET" AndAlso (servizio = "receipts" OrElse azione = "orders") Then
                Dim archivio = If(servizio = "receipts", m_ricevute, m_ordini)
                If guid <> "" Then
                    Dim d As Documento = Nothing
                    If Not archivio.TryGetValue(guid, d) Then Return Risposta.Json(404, New With {.error = "no document " & guid})
                    Return Risposta.Json(200, d)
                End If
                Return Risposta.Json(200, archivio.Values.OrderBy(Function(x) x.Ricevuto).ToList())
            End If
            If servizio = "payportal" AndAlso r.Metodo = "POST" AndAlso (azione = "ok" OrElse azione = "cancel" OrElse azione = "error") Then
                Dim d As Documento = Nothing
                If guid <> "" Then
                    If Not m_ordini.TryGetValue(guid, d) Then Return Risposta.Json(404, New With {.error = "no payment order " & guid})
                Else
                    d = m_ordini.Values.Where(Function(x) x.Stato = "pending").OrderBy(Function(x) x.Ricevuto).LastOrDefault()
                    If d Is Nothing Then Return Risposta.Json(409, New With {.error = "no pending payment order"})
                End If
                If d.Stato <> "pending" Then Return Risposta.Json(409, New With {.error = "payment order " & d.Guid & " is already " & d.Stato})
                d.Stato = "payment_" & azione
                Return Risposta.Json(200, New With {.guid_pos = d.Guid, .stato = d.Stato, .importo = d.Totale})
            End If
            Return Risposta.Testo(404, "POST /control/payportal/ok|cancel|error[?guid=], GET /control/payportal/orders, GET /control/receipts[?guid=]")
        End SyncLock
    End Function

    Private Shared Function Rifiuto(motivo As String) As Risposta
        Proxy.Log("refused: " & motivo)
        Return Risposta.Json(200, New With {.success = False, .message = motivo})
    End Function

    ' An amount as FormatCurrency writes it in any culture: "€ 1.234,50", "¤3.50", "-€ 2,00".
    Private Shared Function Importo(s As String) As Decimal?
        Dim t = New String(s.Where(Function(ch) Char.IsDigit(ch) OrElse ch = ","c OrElse ch = "."c OrElse ch = "-"c).ToArray())
        If Not t.Any(AddressOf Char.IsDigit) Then Return Nothing
        Dim k = t.LastIndexOfAny({","c, "."c})
        Dim intera = If(k >= 0 AndAlso t.Length - k - 1 = 2, t.Substring(0, k), t)
        Dim dec = If(k >= 0 AndAlso t.Length - k - 1 = 2, t.Substring(k + 1), "00")
        intera = intera.Replace(",", "").Replace(".", "")
        Dim v As Decimal
        If Decimal.TryParse(intera & "." & dec, NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, v) Then Return v
        Return Nothing
    End Function
End Class
