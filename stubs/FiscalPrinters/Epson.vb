' Stand-in for a fiscal printer with the XML web service that clsRegCustomPos drives (the EPSON driver; the XML
' of Epson/Custom RT printers): HTTP POST /xml/printer.htm with one document whose root is printerFiscalReceipt,
' printerNotFiscal, printerFiscalReport or printerCommand. Its elements run in order and the document stops at the
' first one refused; the receipt or non-fiscal document it had opened is then cancelled. The reply is <response success="true|false" code="…" status="…"><addInfo>…</addInfo></response>
' (success first: the driver reads the first attribute); a closed receipt adds fiscalReceiptNumber, fiscalReceiptAmount,
' fiscalReceiptDate, fiscalReceiptTime and zRepNumber, a daily close zRepNumber and dailyAmount, directIO
' responseData.
' Elements: beginFiscalReceipt; printRecItem description, unitPrice (cents), quantity (thousandths, default 1),
' department; printRecSubtotal; printRecSubtotalAdjustment adjustmentType 3 (amount discount, cents);
' printRecMessage message; printRecTotal description, payment (cents, 0 = what is due), paymentType;
' endFiscalReceipt / endFiscalReceiptCut; printBarCode code; setLotteryCode code; beginRtDocAnnulment docRefZ,
' docRefNumber, docDate; beginNotFiscal / printNormal data / endNotFiscal; printXReport; printZReport; displayText;
' openDrawer; setDateTime date (ddMMyyHHmm); printDuplicateReceipt; directIO command 3217 (serial number, in the
' layout FiscalPrintMatricolaRT slices), 4020 (AGE link test), 8006 (journal read, data ddMMyyddMMyy), 1132/1133
' (digital copy settings, accepted). Amounts must be whole cents written with digits only.
Imports System.Globalization
Imports System.Security
Imports System.Text
Imports System.Xml

''' <summary>
''' Servi holds the lock on the shared Cassa for the whole request and hands each child element to
''' Esegui, which picks its handling by root name and either returns Nothing or a refusal while
''' adding any reply fields to the shared info list. Text and comment nodes are skipped, so
''' lastCommand counts only the elements actually tried, the refused one included. Unparsable XML or
''' an unknown root runs nothing and gives success="false" with lastCommand 0. printerStatus reads
''' "00010" whenever the Cassa is still not Libero after the request.
''' </summary>
Public Class Epson

    Private ReadOnly m_cassa As Cassa

    Public Sub New(cassa As Cassa)
        m_cassa = cassa
    End Sub

    Public Sub Avvia(indirizzo As String)
        ServiHttp(m_cassa, "XML", indirizzo, "/xml/printer.htm", AddressOf Servi)
    End Sub

    Public Function Servi(corpo As String) As String
        SyncLock m_cassa
            Dim info As New List(Of KeyValuePair(Of String, String))
            Dim errore As String = Nothing
            Dim ultimo = 0
            Dim radice As XmlElement = Nothing
            Try
                Dim doc As New XmlDocument()
                doc.LoadXml(corpo)
                radice = doc.DocumentElement
            Catch ex As XmlException
                errore = "XML non valido: " & ex.Message
            End Try
            If radice IsNot Nothing Then
                If radice.Name <> "printerFiscalReceipt" AndAlso radice.Name <> "printerNotFiscal" AndAlso
                   radice.Name <> "printerFiscalReport" AndAlso radice.Name <> "printerCommand" Then
                    errore = "documento " & radice.Name & " sconosciuto"
                Else
                    For Each nodo As XmlNode In radice.ChildNodes
                        Dim el = TryCast(nodo, XmlElement)
                        If el Is Nothing Then Continue For
                        ultimo += 1
                        errore = Esegui(radice.Name, el, info)
                        m_cassa.Log(radice.Name & "/" & el.OuterXml & If(errore Is Nothing, "", "  -> ERRORE: " & errore))
                        If errore IsNot Nothing Then Exit For
                    Next
                    ' A document refused half-way is not left open: the printer cancels it.
                    If errore IsNot Nothing AndAlso m_cassa.StatoDoc <> Cassa.Stato.Libero AndAlso radice.Name <> "printerFiscalReport" Then m_cassa.Annulla()
                End If
            End If
            Dim x As New StringBuilder
            x.Append("<?xml version=""1.0"" encoding=""utf-8""?>")
            x.Append("<response success=""" & If(errore Is Nothing, "true", "false") & """ code=""" &
                     If(errore Is Nothing, "", SecurityElement.Escape(errore)) & """ status=""" & If(errore Is Nothing, "0", "2") & """>")
            info.Insert(0, New KeyValuePair(Of String, String)("lastCommand", ultimo.ToString))
            info.Insert(1, New KeyValuePair(Of String, String)("printerStatus", If(m_cassa.StatoDoc = Cassa.Stato.Libero, "00000", "00010")))
            x.Append("<addInfo><elementList>" & String.Join(",", info.Select(Function(kv) kv.Key)) & "</elementList>")
            For Each kv In info
                x.Append("<" & kv.Key & ">" & SecurityElement.Escape(kv.Value) & "</" & kv.Key & ">")
            Next
            x.Append("</addInfo></response>")
            Return x.ToString()
        End SyncLock
    End Function

    ' Nothing when the element is accepted, otherwise why it was refused.
    Private Function Esegui(documento As String, el As XmlElement, info As List(Of KeyValuePair(Of String, String))) As String
        Dim nome = el.Name
        Select Case documento
            Case "printerFiscalReceipt"
                Select Case nome
                    Case "beginFiscalReceipt"
                        Return Testo(m_cassa.Apri())
                    Case "printRecItem"
                        Dim prezzo = Centesimi(el.GetAttribute("unitPrice"))
                        Dim quantita As Decimal = 1
                        If el.HasAttribute("quantity") Then quantita = Centesimi(el.GetAttribute("quantity")) / 10D
                        Dim reparto = If(el.HasAttribute("department"), Intero(el.GetAttribute("department")), 1)
                        If prezzo < 0 OrElse quantita <= 0 Then Return "unitPrice o quantity non validi: " & el.GetAttribute("unitPrice") & " " & el.GetAttribute("quantity")
                        If reparto < 0 Then Return "department non valido"
                        Return Testo(m_cassa.Vendita(el.GetAttribute("description"), quantita, prezzo, reparto))
                    Case "printRecSubtotal"
                        Return Testo(m_cassa.SubTotale())
                    Case "printRecSubtotalAdjustment"
                        Dim importo = Centesimi(el.GetAttribute("amount"))
                        If el.GetAttribute("adjustmentType") <> "3" Then Return "adjustmentType " & el.GetAttribute("adjustmentType") & " non previsto"
                        If importo <= 0 Then Return "amount non valido: " & el.GetAttribute("amount")
                        Return Testo(m_cassa.Sconto(el.GetAttribute("description"), importo))
                    Case "printRecMessage"
                        Return Testo(m_cassa.Riga(el.GetAttribute("message")))
                    Case "printRecTotal"
                        Dim importo = If(el.GetAttribute("payment") = "", 0D, Centesimi(el.GetAttribute("payment")))
                        Dim tipo = Intero(el.GetAttribute("paymentType"))
                        If importo < 0 Then Return "payment non valido: " & el.GetAttribute("payment")
                        If tipo < 0 Then Return "paymentType non valido"
                        Return Testo(m_cassa.Pagamento(tipo, importo))
                    Case "endFiscalReceipt", "endFiscalReceiptCut"
                        Dim totale = m_cassa.TotaleDoc
                        Dim e = m_cassa.ChiudiScontrino()
                        If e <> Cassa.Esito.Ok Then Return Testo(e)
                        Dim adesso = m_cassa.Adesso()
                        info.Add(New KeyValuePair(Of String, String)("fiscalReceiptNumber", m_cassa.NumeroDoc.ToString))
                        info.Add(New KeyValuePair(Of String, String)("fiscalReceiptAmount", Cassa.Euro(totale)))
                        info.Add(New KeyValuePair(Of String, String)("fiscalReceiptDate", adesso.ToString("dd/MM/yyyy")))
                        info.Add(New KeyValuePair(Of String, String)("fiscalReceiptTime", adesso.ToString("HH:mm")))
                        info.Add(New KeyValuePair(Of String, String)("zRepNumber", (m_cassa.NumeroZ + 1).ToString))
                        Return Nothing
                    Case "printBarCode"
                        If el.GetAttribute("code") = "" Then Return "code vuoto"
                        Return Testo(m_cassa.Riga("[BARCODE " & el.GetAttribute("code") & "]"))
                    Case "setLotteryCode"
                        If m_cassa.StatoDoc <> Cassa.Stato.Scontrino Then Return "codice lotteria fuori da uno scontrino aperto"
                        Return Testo(m_cassa.Riga("CODICE LOTTERIA: " & el.GetAttribute("code")))
                    Case "beginRtDocAnnulment"
                        Dim quando As Date
                        If Not Date.TryParseExact(el.GetAttribute("docDate"), "ddMMyy", CultureInfo.InvariantCulture, DateTimeStyles.None, quando) Then Return "docDate non valida"
                        Dim z = Intero(el.GetAttribute("docRefZ"))
                        Dim n = Intero(el.GetAttribute("docRefNumber"))
                        If z < 1 OrElse n < 1 Then Return "docRefZ o docRefNumber non validi"
                        Return Testo(m_cassa.AnnullaDocumento(quando, z, n))
                    Case "directIO"
                        Return DirectIO(el, info)
                End Select
            Case "printerNotFiscal"
                Select Case nome
                    Case "beginNotFiscal" : Return Testo(m_cassa.ApriNonFiscale())
                    Case "printNormal"
                        If m_cassa.StatoDoc <> Cassa.Stato.NonFiscale Then Return "documento non fiscale non aperto"
                        Return Testo(m_cassa.Riga(el.GetAttribute("data")))
                    Case "endNotFiscal" : Return Testo(m_cassa.ChiudiNonFiscale())
                End Select
            Case "printerFiscalReport"
                Select Case nome
                    Case "printXReport" : Return Testo(m_cassa.LetturaX())
                    Case "printZReport"
                        Dim totale = m_cassa.TotaleGiorno
                        Dim e = m_cassa.ChiusuraZ()
                        If e <> Cassa.Esito.Ok Then Return Testo(e)
                        info.Add(New KeyValuePair(Of String, String)("zRepNumber", m_cassa.NumeroZ.ToString))
                        info.Add(New KeyValuePair(Of String, String)("dailyAmount", Cassa.Euro(totale)))
                        Return Nothing
                End Select
            Case "printerCommand"
                Select Case nome
                    Case "displayText"
                        m_cassa.Visore(el.GetAttribute("data"), "")
                        Return Nothing
                    Case "openDrawer"
                        m_cassa.Cassetto()
                        Return Nothing
                    Case "setDateTime"
                        Dim quando As Date
                        If Not Date.TryParseExact(el.GetAttribute("date"), "ddMMyyHHmm", CultureInfo.InvariantCulture, DateTimeStyles.None, quando) Then Return "date non valida"
                        Return Testo(m_cassa.ImpostaData(quando))
                    Case "printDuplicateReceipt"
                        Return Testo(m_cassa.Ristampa())
                    Case "directIO"
                        Return DirectIO(el, info)
                End Select
        End Select
        Return "elemento " & nome & " non previsto in " & documento
    End Function

    Private Function DirectIO(el As XmlElement, info As List(Of KeyValuePair(Of String, String))) As String
        Dim dati = el.GetAttribute("data")
        Select Case el.GetAttribute("command")
            Case "3217"
                ' Serial number "99MEY000001" laid out so that FiscalPrintMatricolaRT rebuilds it: digits 3-8, the
                ' two letters at 9-10, the two-digit maker code at 11-12.
                Dim m = m_cassa.Matricola
                info.Add(New KeyValuePair(Of String, String)("responseData", "01" & m.Substring(5, 6) & m.Substring(3, 2) & m.Substring(0, 2)))
                Return Nothing
            Case "4020"
                m_cassa.Log("test connessione Agenzia Entrate: OK")
                info.Add(New KeyValuePair(Of String, String)("responseData", "01" & "0"))
                Return Nothing
            Case "8006"
                Dim dal, al As Date
                If dati.Length <> 12 OrElse Not Date.TryParseExact(dati.Substring(0, 6), "ddMMyy", CultureInfo.InvariantCulture, DateTimeStyles.None, dal) OrElse
                   Not Date.TryParseExact(dati.Substring(6), "ddMMyy", CultureInfo.InvariantCulture, DateTimeStyles.None, al) Then Return "data non valida"
                Return Testo(m_cassa.LetturaGiornale(dal, al))
            Case "1132", "1133"
                m_cassa.Log("impostazione copia digitale: " & dati)
                Return Nothing
        End Select
        Return "directIO " & el.GetAttribute("command") & " non previsto"
    End Function

    ' Whole cents, digits only: "350" is 3,50. -1 otherwise ("110,00000000000001" included).
    Private Shared Function Centesimi(s As String) As Decimal
        If s = "" OrElse s.Length > 12 OrElse Not s.All(AddressOf Char.IsDigit) Then Return -1
        Return Decimal.Parse(s, CultureInfo.InvariantCulture) / 100D
    End Function

End Class
