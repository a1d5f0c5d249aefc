' Stand-in for the fiscal memory and the paper of an Italian RT fiscal printer (Registratore Telematico). The
' per-family stand-ins (Rch.vb, Epson.vb, XonXoff.vb, Sf20.vb, Ditron.vb) decode their protocol and call this
' class. It keeps the open document (lines, total, VAT, payments), the day's totals, the daily-close counter Z and
' the document counter, refuses what the printer refuses (Esito), and writes every printed document to a text
' file in the --out folder. The counters and the day's totals are kept in <out>/memoria-<family>.txt, so a
' restart of the stand-in keeps them, like the fiscal memory of a real printer.
' Fixed settings of this stand-in: VAT codes 1..5 = 22%, 10%, 4%, 5%, 0%; department 1 = 10%, 2 = 22%,
' 3 = 4%, 4 = 5%, 5 = 0%, 6..20 = 22%; payment types 1..20 (1 = CONTANTI, the only one that may give change).
Imports System.Globalization
Imports System.IO
Imports System.Text

Public Class Cassa

    Public Enum Stato
        Libero          ' no document open
        Scontrino       ' fiscal receipt open, sales allowed
        Pagamento       ' fiscal receipt partly paid
        Pagato          ' fiscal receipt paid in full, waiting for its closing
        NonFiscale      ' non-fiscal document open
    End Enum

    Public Enum Esito
        Ok
        DocumentoAperto         ' a document is open and the command needs none
        NessunDocumento         ' the command needs an open document
        InPagamento             ' sale or discount after the payment has started
        NonPagato               ' closing a receipt that is not paid in full
        NessunaVendita          ' payment on a receipt with no sale line
        ImportoErrato
        RepartoErrato
        PagamentoErrato
        ScontoErrato            ' discount or return larger than the subtotal
        RestoNonAmmesso         ' more than the amount due with a payment other than cash
        NonFiscaleAperto        ' fiscal command while a non-fiscal document is open
        DocumentoNonTrovato
    End Enum

    Public Const Larghezza As Integer = 48
    Public Shared ReadOnly AliquoteIva As Decimal() = {22D, 10D, 4D, 5D, 0D}
    Private Shared ReadOnly CodiciIvaReparto As Integer() = {2, 1, 3, 4, 5}
    Private Shared ReadOnly Numeri As New NumberFormatInfo With {.NumberDecimalSeparator = ",", .NumberGroupSeparator = "."}

    Public ReadOnly Famiglia As String
    Public ReadOnly Matricola As String
    Private ReadOnly m_cartella As String
    Private ReadOnly m_memoria As String

    Public Intestazione As New List(Of String)
    Public NomiPagamento As New Dictionary(Of Integer, String)

    ' Document in progress.
    Public StatoDoc As Stato = Stato.Libero
    Private m_righe As New List(Of String)
    Private m_vendite As Integer
    Public TotaleDoc As Decimal
    Public PagatoDoc As Decimal
    Private m_ivaDoc As New Dictionary(Of Decimal, Decimal)
    Private m_repartiDoc As New Dictionary(Of Integer, Decimal)
    Private m_pagamentiDoc As New List(Of KeyValuePair(Of Integer, Decimal))

    ' Fiscal memory.
    Public NumeroZ As Integer               ' last daily close done
    Public NumeroDoc As Integer             ' last commercial document since the last close
    Public NumeroNonFiscali As Integer
    Public TotaleGiorno As Decimal
    Public GranTotale As Decimal
    Private m_annulliGiorno As Decimal
    Private m_repartiGiorno As New SortedDictionary(Of Integer, Decimal)
    Private m_pagamentiGiorno As New SortedDictionary(Of Integer, Decimal)
    Private m_ivaGiorno As New SortedDictionary(Of Decimal, Decimal)
    ' Electronic journal: one "yyyyMMddHHmm;Z;N;total;annulled" entry per commercial document.
    Private m_giornale As New List(Of String)
    Private m_scarto As TimeSpan
    Public UltimoScontrino As New List(Of String)

    Public Sub New(famiglia As String, cartella As String, codiceMatricola As String)
        Me.Famiglia = famiglia
        Matricola = "99M" & codiceMatricola & "000001"
        m_cartella = cartella
        Directory.CreateDirectory(cartella)
        m_memoria = Path.Combine(cartella, "memoria-" & famiglia & ".txt")
        Intestazione.Add("STAND-IN " & famiglia.ToUpper)
        Intestazione.Add("PUNTO VENDITA DI PROVA")
        Dim nomi = {"CONTANTI", "ASSEGNI", "CARTA DI CREDITO", "BANCOMAT", "BUONI PASTO", "SOSPESO", "CREDITO", "BONIFICO", "SATISPAY"}
        For i = 1 To 20
            NomiPagamento(i) = If(i <= nomi.Length, nomi(i - 1), "PAGAMENTO " & i)
        Next
        Carica()
    End Sub

#Region "Documento fiscale"

    Public Shared Function CodiceIvaReparto(reparto As Integer) As Integer
        If reparto >= 1 AndAlso reparto <= 5 Then Return CodiciIvaReparto(reparto - 1)
        Return 1
    End Function

    Public Function Vendita(descrizione As String, quantita As Decimal, prezzo As Decimal, reparto As Integer) As Esito
        Dim e = ControllaVendita(reparto)
        If e <> Esito.Ok Then Return e
        If quantita <= 0 OrElse prezzo < 0 Then Return Esito.ImportoErrato
        If StatoDoc = Stato.Libero Then ApriScontrino()
        Dim importo = Math.Round(quantita * prezzo, 2)
        Dim aliquota = AliquoteIva(CodiceIvaReparto(reparto) - 1)
        If descrizione.Trim = "" Then descrizione = "REPARTO " & reparto
        m_righe.Add(Colonne(descrizione, aliquota.ToString("0") & "%", Euro(importo)))
        If quantita <> 1 Then m_righe.Add("  " & quantita.ToString("0.###", Numeri) & " x " & Euro(prezzo))
        Somma(m_ivaDoc, aliquota, importo)
        Somma(m_repartiDoc, reparto, importo)
        TotaleDoc += importo
        m_vendite += 1
        Return Esito.Ok
    End Function

    Public Function Reso(descrizione As String, quantita As Decimal, prezzo As Decimal, reparto As Integer) As Esito
        Dim e = ControllaVendita(reparto)
        If e <> Esito.Ok Then Return e
        If StatoDoc = Stato.Libero Then Return Esito.NessunDocumento
        If quantita <= 0 OrElse prezzo < 0 Then Return Esito.ImportoErrato
        Dim importo = Math.Round(quantita * prezzo, 2)
        If importo > TotaleDoc Then Return Esito.ScontoErrato
        Dim aliquota = AliquoteIva(CodiceIvaReparto(reparto) - 1)
        m_righe.Add(Colonne("RESO " & descrizione, aliquota.ToString("0") & "%", "-" & Euro(importo)))
        Somma(m_ivaDoc, aliquota, -importo)
        Somma(m_repartiDoc, reparto, -importo)
        TotaleDoc -= importo
        Return Esito.Ok
    End Function

    Private Function ControllaVendita(reparto As Integer) As Esito
        If StatoDoc = Stato.NonFiscale Then Return Esito.NonFiscaleAperto
        If StatoDoc = Stato.Pagamento OrElse StatoDoc = Stato.Pagato Then Return Esito.InPagamento
        If reparto < 1 OrElse reparto > 20 Then Return Esito.RepartoErrato
        Return Esito.Ok
    End Function

    Private Sub ApriScontrino()
        StatoDoc = Stato.Scontrino
        m_righe.Clear()
        m_vendite = 0
        TotaleDoc = 0
        PagatoDoc = 0
        m_ivaDoc.Clear()
        m_repartiDoc.Clear()
        m_pagamentiDoc.Clear()
    End Sub

    ' An explicit opening (EPSON beginFiscalReceipt); the other families open the receipt with the first sale.
    Public Function Apri() As Esito
        If StatoDoc <> Stato.Libero Then Return Esito.DocumentoAperto
        ApriScontrino()
        Return Esito.Ok
    End Function

    ' Discount on the subtotal, spread over the VAT rates in proportion.
    Public Function Sconto(descrizione As String, importo As Decimal) As Esito
        Select Case StatoDoc
            Case Stato.Libero : Return Esito.NessunDocumento
            Case Stato.NonFiscale : Return Esito.NonFiscaleAperto
            Case Stato.Pagamento, Stato.Pagato : Return Esito.InPagamento
        End Select
        If importo <= 0 Then Return Esito.ImportoErrato
        If importo > TotaleDoc Then Return Esito.ScontoErrato
        For Each aliquota In m_ivaDoc.Keys.ToList()
            m_ivaDoc(aliquota) -= Math.Round(importo * m_ivaDoc(aliquota) / TotaleDoc, 2)
        Next
        TotaleDoc -= importo
        If descrizione.Trim = "" Then descrizione = "SCONTO"
        m_righe.Add(Colonne(descrizione, "", "-" & Euro(importo)))
        Return Esito.Ok
    End Function

    Public Function SubTotale() As Esito
        Select Case StatoDoc
            Case Stato.NonFiscale : Return Esito.NonFiscaleAperto
            Case Stato.Scontrino, Stato.Pagamento : m_righe.Add(RigaImporto("SUBTOTALE", TotaleDoc))
        End Select
        Return Esito.Ok
    End Function

    ' A free text line: a comment inside a fiscal receipt, or a line of a non-fiscal document.
    Public Function Riga(testo As String) As Esito
        If StatoDoc = Stato.Libero Then Return Esito.NessunDocumento
        m_righe.Add(testo)
        Return Esito.Ok
    End Function

    ' importo 0 pays what is still due.
    Public Function Pagamento(tipo As Integer, importo As Decimal) As Esito
        Select Case StatoDoc
            Case Stato.Libero : Return Esito.NessunDocumento
            Case Stato.NonFiscale : Return Esito.NonFiscaleAperto
        End Select
        If m_vendite = 0 Then Return Esito.NessunaVendita
        If tipo < 1 OrElse tipo > 20 Then Return Esito.PagamentoErrato
        If importo < 0 Then Return Esito.ImportoErrato
        Dim dovuto = TotaleDoc - PagatoDoc
        If importo = 0 Then
            If dovuto <= 0 Then Return Esito.Ok
            importo = dovuto
        End If
        If importo > dovuto AndAlso tipo <> 1 Then Return Esito.RestoNonAmmesso
        m_pagamentiDoc.Add(New KeyValuePair(Of Integer, Decimal)(tipo, importo))
        PagatoDoc += importo
        StatoDoc = If(PagatoDoc >= TotaleDoc, Stato.Pagato, Stato.Pagamento)
        Return Esito.Ok
    End Function

    Public Function ChiudiScontrino() As Esito
        Select Case StatoDoc
            Case Stato.Libero : Return Esito.NessunDocumento
            Case Stato.NonFiscale : Return Esito.NonFiscaleAperto
            Case Stato.Scontrino, Stato.Pagamento : Return Esito.NonPagato
        End Select
        NumeroDoc += 1
        Dim adesso = Me.Adesso()
        Dim resto = PagatoDoc - TotaleDoc
        Dim d As New List(Of String)
        Testata(d)
        d.Add(Centra("DOCUMENTO COMMERCIALE"))
        d.Add(Centra("di vendita o prestazione"))
        d.Add("")
        d.Add(Colonne("DESCRIZIONE", "IVA", "Prezzo(EUR)"))
        d.AddRange(m_righe)
        d.Add(New String("-"c, Larghezza))
        d.Add(RigaImporto("TOTALE COMPLESSIVO", TotaleDoc))
        Dim iva As Decimal = 0
        For Each kv In m_ivaDoc
            iva += Math.Round(kv.Value * kv.Key / (100 + kv.Key), 2)
        Next
        d.Add(RigaImporto("di cui IVA", iva))
        For Each p In m_pagamentiDoc
            d.Add(RigaImporto(NomePagamento(p.Key), p.Value))
            Somma(m_pagamentiGiorno, p.Key, p.Value)
        Next
        If resto > 0 Then
            d.Add(RigaImporto("RESTO", resto))
            Somma(m_pagamentiGiorno, 1, -resto)
        End If
        d.Add(RigaImporto("Importo pagato", PagatoDoc))
        d.Add(New String("-"c, Larghezza))
        Dim numero = (NumeroZ + 1).ToString("0000") & "-" & NumeroDoc.ToString("0000")
        d.Add(Affianca(adesso.ToString("dd-MM-yyyy HH:mm"), "DOC.N. " & numero))
        d.Add("RT " & Matricola)
        For Each kv In m_ivaDoc : Somma(m_ivaGiorno, kv.Key, kv.Value) : Next
        For Each kv In m_repartiDoc : Somma(m_repartiGiorno, kv.Key, kv.Value) : Next
        TotaleGiorno += TotaleDoc
        GranTotale += TotaleDoc
        m_giornale.Add(adesso.ToString("yyyyMMddHHmm") & ";" & (NumeroZ + 1) & ";" & NumeroDoc & ";" &
                       TotaleDoc.ToString(CultureInfo.InvariantCulture) & ";-")
        StatoDoc = Stato.Libero
        UltimoScontrino = d
        Salva()
        Scrivi("scontrino-" & numero, d)
        Return Esito.Ok
    End Function

    ' Cancels the open document before its closing (nothing fiscal is recorded).
    Public Function Annulla() As Esito
        If StatoDoc = Stato.Libero Then Return Esito.NessunDocumento
        Dim d As New List(Of String)
        Testata(d)
        d.AddRange(m_righe)
        d.Add(New String("-"c, Larghezza))
        d.Add(Centra(If(StatoDoc = Stato.NonFiscale, "*** DOCUMENTO ANNULLATO ***", "*** SCONTRINO ANNULLATO ***")))
        d.Add(Adesso().ToString("dd-MM-yyyy HH:mm"))
        StatoDoc = Stato.Libero
        Scrivi("annullato", d)
        Return Esito.Ok
    End Function

    ' Annulment of a closed commercial document, found in the journal by closure number and document number.
    Public Function AnnullaDocumento(data As Date?, numeroZ As Integer, numero As Integer) As Esito
        If StatoDoc <> Stato.Libero Then Return Esito.DocumentoAperto
        For i = 0 To m_giornale.Count - 1
            Dim c = m_giornale(i).Split(";"c)
            Dim quando = Date.ParseExact(c(0), "yyyyMMddHHmm", CultureInfo.InvariantCulture)
            If CInt(c(1)) = numeroZ AndAlso CInt(c(2)) = numero AndAlso (Not data.HasValue OrElse quando.Date = data.Value.Date) Then
                If c(4) = "A" Then Return Esito.DocumentoNonTrovato
                Dim totale = Decimal.Parse(c(3), CultureInfo.InvariantCulture)
                m_giornale(i) = String.Join(";", c(0), c(1), c(2), c(3), "A")
                NumeroDoc += 1
                m_annulliGiorno += totale
                Dim d As New List(Of String)
                Testata(d)
                d.Add(Centra("DOCUMENTO COMMERCIALE"))
                d.Add(Centra("emesso per ANNULLAMENTO"))
                d.Add("Documento di riferimento N. " & numeroZ.ToString("0000") & "-" & numero.ToString("0000"))
                d.Add("del " & quando.ToString("dd-MM-yyyy"))
                d.Add(RigaImporto("TOTALE ANNULLATO", totale))
                d.Add(New String("-"c, Larghezza))
                Dim nuovo = (NumeroZ + 1).ToString("0000") & "-" & NumeroDoc.ToString("0000")
                d.Add(Affianca(Adesso().ToString("dd-MM-yyyy HH:mm"), "DOC.N. " & nuovo))
                d.Add("RT " & Matricola)
                Salva()
                Scrivi("annullo-" & nuovo, d)
                Return Esito.Ok
            End If
        Next
        Return Esito.DocumentoNonTrovato
    End Function

#End Region

#Region "Documento non fiscale"

    Public Function ApriNonFiscale() As Esito
        If StatoDoc <> Stato.Libero Then Return Esito.DocumentoAperto
        StatoDoc = Stato.NonFiscale
        m_righe.Clear()
        Return Esito.Ok
    End Function

    Public Function ChiudiNonFiscale() As Esito
        If StatoDoc = Stato.Libero Then Return Esito.NessunDocumento
        If StatoDoc <> Stato.NonFiscale Then Return Esito.DocumentoAperto
        NumeroNonFiscali += 1
        Dim d As New List(Of String)
        Testata(d)
        d.AddRange(m_righe)
        d.Add(New String("-"c, Larghezza))
        d.Add(Affianca(Adesso().ToString("dd-MM-yyyy HH:mm"), "DOC. NON FISCALE N. " & NumeroNonFiscali.ToString("0000")))
        StatoDoc = Stato.Libero
        Salva()
        Scrivi("nonfiscale-" & NumeroNonFiscali.ToString("0000"), d)
        Return Esito.Ok
    End Function

#End Region

#Region "Letture e chiusura giornaliera"

    ' Daily read without reset (X): every section.
    Public Function LetturaX() As Esito
        Return Report("LETTURA GIORNALIERA", "REP FIN IVA", "letturaX")
    End Function

    ' One report: sezioni holds REP (departments), FIN (payments and totals), IVA.
    Public Function Report(titolo As String, sezioni As String, Optional tipo As String = "report") As Esito
        If StatoDoc <> Stato.Libero Then Return Esito.DocumentoAperto
        Dim d As New List(Of String)
        Testata(d)
        d.Add(Centra(titolo))
        Totali(d, sezioni)
        d.Add(New String("-"c, Larghezza))
        d.Add(Adesso().ToString("dd-MM-yyyy HH:mm"))
        d.Add("RT " & Matricola)
        Scrivi(tipo, d)
        Return Esito.Ok
    End Function

    ' Daily close (Z): prints the day's totals, then counts the close and resets the day.
    Public Function ChiusuraZ() As Esito
        If StatoDoc <> Stato.Libero Then Return Esito.DocumentoAperto
        Dim d As New List(Of String)
        Testata(d)
        d.Add(Centra("CHIUSURA GIORNALIERA"))
        d.Add(Centra("AZZERAMENTO N. " & (NumeroZ + 1).ToString("0000")))
        Totali(d, "REP FIN IVA")
        d.Add(New String("-"c, Larghezza))
        d.Add(Adesso().ToString("dd-MM-yyyy HH:mm"))
        d.Add("RT " & Matricola)
        NumeroZ += 1
        NumeroDoc = 0
        NumeroNonFiscali = 0
        TotaleGiorno = 0
        m_annulliGiorno = 0
        m_repartiGiorno.Clear()
        m_pagamentiGiorno.Clear()
        m_ivaGiorno.Clear()
        Salva()
        Scrivi("chiusuraZ-" & NumeroZ.ToString("0000"), d)
        Return Esito.Ok
    End Function

    Private Sub Totali(d As List(Of String), sezioni As String)
        d.Add("")
        d.Add(Affianca("DOCUMENTI COMMERCIALI", NumeroDoc.ToString))
        d.Add(RigaImporto("TOTALE GIORNALIERO", TotaleGiorno))
        d.Add(RigaImporto("ANNULLI", m_annulliGiorno))
        If sezioni.Contains("REP") Then
            d.Add("")
            d.Add("REPARTI")
            For Each kv In m_repartiGiorno : d.Add(RigaImporto("  REPARTO " & kv.Key, kv.Value)) : Next
        End If
        If sezioni.Contains("FIN") Then
            d.Add("")
            d.Add("PAGAMENTI")
            For Each kv In m_pagamentiGiorno : d.Add(RigaImporto("  " & NomePagamento(kv.Key), kv.Value)) : Next
        End If
        If sezioni.Contains("IVA") Then
            d.Add("")
            d.Add(Colonne("IVA", "", "IMPOSTA"))
            For Each kv In m_ivaGiorno
                Dim imposta = Math.Round(kv.Value * kv.Key / (100 + kv.Key), 2)
                d.Add(Colonne("  " & kv.Key.ToString("0") & "% su " & Euro(kv.Value), "", Euro(imposta)))
            Next
        End If
        d.Add("")
        d.Add(RigaImporto("GRAN TOTALE", GranTotale))
    End Sub

    ' Journal read (DGFE) between two dates, or of document numbers dal..al of one day when numeri is set.
    Public Function LetturaGiornale(dal As Date, al As Date, Optional numeroDal As Integer = 0, Optional numeroAl As Integer = 0) As Esito
        If StatoDoc <> Stato.Libero Then Return Esito.DocumentoAperto
        Dim d As New List(Of String)
        Testata(d)
        d.Add(Centra("LETTURA GIORNALE ELETTRONICO"))
        d.Add("dal " & dal.ToString("dd-MM-yyyy") & " al " & al.ToString("dd-MM-yyyy") &
              If(numeroDal > 0, " doc. " & numeroDal & "-" & numeroAl, ""))
        d.Add("")
        For Each voce In m_giornale
            Dim c = voce.Split(";"c)
            Dim quando = Date.ParseExact(c(0), "yyyyMMddHHmm", CultureInfo.InvariantCulture)
            If quando.Date < dal.Date OrElse quando.Date > al.Date Then Continue For
            If numeroDal > 0 AndAlso (CInt(c(2)) < numeroDal OrElse CInt(c(2)) > numeroAl) Then Continue For
            d.Add(RigaImporto(quando.ToString("dd-MM-yyyy HH:mm") & " " & CInt(c(1)).ToString("0000") & "-" &
                              CInt(c(2)).ToString("0000") & If(c(4) = "A", " ANN.", ""),
                              Decimal.Parse(c(3), CultureInfo.InvariantCulture)))
        Next
        d.Add(New String("-"c, Larghezza))
        d.Add("RT " & Matricola)
        Scrivi("giornale", d)
        Return Esito.Ok
    End Function

#End Region

#Region "Comandi vari"

    Public Function ImpostaData(quando As Date) As Esito
        If StatoDoc <> Stato.Libero Then Return Esito.DocumentoAperto
        m_scarto = quando - Date.Now
        Log("orologio impostato a " & quando.ToString("dd-MM-yyyy HH:mm:ss"))
        Return Esito.Ok
    End Function

    Public Function Adesso() As Date
        Return Date.Now + m_scarto
    End Function

    ''' <summary>
    ''' Only writes a log line with the two texts, whereas a real fiscal printer shows them on its
    ''' customer display.
    ''' </summary>
    Public Sub Visore(riga1 As String, riga2 As String)
        Log("visore: [" & riga1 & "] [" & riga2 & "]")
    End Sub

    ''' <summary>
    ''' Only writes a log line, whereas a real fiscal printer drives its cash drawer output here to
    ''' open the drawer.
    ''' </summary>
    Public Sub Cassetto()
        Log("cassetto aperto")
    End Sub

    Public Function Ristampa() As Esito
        If StatoDoc <> Stato.Libero Then Return Esito.DocumentoAperto
        If UltimoScontrino.Count = 0 Then Return Esito.DocumentoNonTrovato
        Dim d As New List(Of String)(UltimoScontrino)
        d.Add(Centra("*** COPIA - DOCUMENTO NON FISCALE ***"))
        Scrivi("copia", d)
        Return Esito.Ok
    End Function

    Public Function NomePagamento(tipo As Integer) As String
        Dim nome As String = Nothing
        If NomiPagamento.TryGetValue(tipo, nome) Then Return nome
        Return "PAGAMENTO " & tipo
    End Function

    Public Sub Log(testo As String)
        Console.WriteLine(Date.Now.ToString("HH:mm:ss.fff") & " [" & Famiglia & "] " & testo)
    End Sub

#End Region

#Region "Carta e memoria"

    Private Sub Testata(d As List(Of String))
        For Each r In Intestazione
            If r.Trim <> "" Then d.Add(Centra(r.Trim))
        Next
        d.Add("")
    End Sub

    Private Sub Scrivi(tipo As String, righe As List(Of String))
        Dim nome = Date.Now.ToString("yyyyMMdd-HHmmss-fff") & "-" & Famiglia & "-" & tipo & ".txt"
        File.WriteAllLines(Path.Combine(m_cartella, nome), righe, New UTF8Encoding(False))
        Log("stampato " & nome)
    End Sub

    Private Sub Carica()
        If Not File.Exists(m_memoria) Then Return
        For Each r In File.ReadAllLines(m_memoria)
            Dim i = r.IndexOf("="c)
            If i < 0 Then Continue For
            Dim k = r.Substring(0, i)
            Dim v = r.Substring(i + 1)
            Dim n = Function() Decimal.Parse(v, CultureInfo.InvariantCulture)
            Select Case True
                Case k = "Z" : NumeroZ = CInt(v)
                Case k = "DOC" : NumeroDoc = CInt(v)
                Case k = "NF" : NumeroNonFiscali = CInt(v)
                Case k = "TOT" : TotaleGiorno = n()
                Case k = "GT" : GranTotale = n()
                Case k = "ANN" : m_annulliGiorno = n()
                Case k = "J" : m_giornale.Add(v)
                Case k.StartsWith("REP.") : m_repartiGiorno(CInt(k.Substring(4))) = n()
                Case k.StartsWith("PAG.") : m_pagamentiGiorno(CInt(k.Substring(4))) = n()
                Case k.StartsWith("IVA.") : m_ivaGiorno(Decimal.Parse(k.Substring(4), CultureInfo.InvariantCulture)) = n()
            End Select
        Next
    End Sub

    Private Sub Salva()
        Dim inv = CultureInfo.InvariantCulture
        Dim r As New List(Of String) From {
            "Z=" & NumeroZ, "DOC=" & NumeroDoc, "NF=" & NumeroNonFiscali,
            "TOT=" & TotaleGiorno.ToString(inv), "GT=" & GranTotale.ToString(inv), "ANN=" & m_annulliGiorno.ToString(inv)}
        For Each kv In m_repartiGiorno : r.Add("REP." & kv.Key & "=" & kv.Value.ToString(inv)) : Next
        For Each kv In m_pagamentiGiorno : r.Add("PAG." & kv.Key & "=" & kv.Value.ToString(inv)) : Next
        For Each kv In m_ivaGiorno : r.Add("IVA." & kv.Key.ToString(inv) & "=" & kv.Value.ToString(inv)) : Next
        For Each j In m_giornale : r.Add("J=" & j) : Next
        File.WriteAllLines(m_memoria, r)
    End Sub

    Private Shared Sub Somma(Of T)(d As IDictionary(Of T, Decimal), chiave As T, valore As Decimal)
        Dim v As Decimal = 0
        d.TryGetValue(chiave, v)
        d(chiave) = v + valore
    End Sub

    Public Shared Function Euro(valore As Decimal) As String
        Return valore.ToString("#,##0.00", Numeri)
    End Function

    Public Shared Function Centra(testo As String) As String
        If testo.Length >= Larghezza Then Return testo
        Return Space((Larghezza - testo.Length) \ 2) & testo
    End Function

    Public Shared Function Affianca(sx As String, dx As String) As String
        Dim spazio = Larghezza - sx.Length - dx.Length
        Return sx & Space(Math.Max(1, spazio)) & dx
    End Function

    Public Shared Function RigaImporto(sx As String, importo As Decimal) As String
        Dim dx = Euro(importo)
        If sx.Length > Larghezza - dx.Length - 1 Then sx = sx.Substring(0, Larghezza - dx.Length - 1)
        Return Affianca(sx, dx)
    End Function

    ' Description (30), VAT (6), amount right-aligned.
    Public Shared Function Colonne(sx As String, centro As String, dx As String) As String
        If sx.Length > 30 Then sx = sx.Substring(0, 30)
        Return sx.PadRight(31) & centro.PadLeft(5) & dx.PadLeft(Larghezza - 36)
    End Function

#End Region

End Class
