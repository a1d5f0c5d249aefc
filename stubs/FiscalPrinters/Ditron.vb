' Stand-in for Ditron's WinEcr program and its fiscal printer (reg_driver = DITRONWINECR, class clsDitronWinEcr).
' The app writes a batch of command lines to c:\ditron\scontrino.txt and reads nothing back. Under Mono that is
' the file literally named "c:\ditron\scontrino.txt" in the app's working directory, or <cwd>/c:/ditron/scontrino.txt
' with MONO_IOMAP=all (the folder must exist: this stand-in creates it). The stand-in polls both names in the
' --watch folder, runs the batch, writes the documents and deletes the file. Lines run in order and the batch stops
' at the first line refused (logged on the console, as WinEcr shows its error).
' Lines: CLEAR; CHIAVE REG|X|Z|PRG (refused while a document is open); VEND REP=<d>, QTY=<q>, PRE=<price>,
' DES='<text>' sale; SCONTO VAL=<amount>,SUBTOT discount; PRMSG RIGA='<text>' free line; CHIUS T=<type>[, IMP=<amount>]
' payment (no IMP = what is due); CHIUS alone closes the paid receipt (or pays what is due in cash and closes);
' AZZGIO [tipo=1] daily close Z; REPORT num=2|3|4 daily read, financial, VAT report; INP TERM=37 drawer;
' INP TERM=167 then INP ALFA='<code>', TERM=145 lottery code; VIS CLI1='…', CLI2='…', OPE1=…, OPE2=… display;
' ALLEG ON, ALLEG RIGA='<text>', ALLEG FINE open, print and close a non-fiscal document.
' Amounts use a dot ("03.50"). Other lines (the RCH-style "=K", "=o", "=""/(…)", "=C3", "=T…" the class also
' writes) are unknown to WinEcr and refused.
Imports System.IO
Imports System.Text
Imports System.Threading

Public Class Ditron

    Private ReadOnly m_cassa As Cassa
    Private m_chiave As String = "REG"
    Private m_lotteria As Boolean

    Public Sub New(cassa As Cassa)
        m_cassa = cassa
    End Sub

    Public Sub Avvia(cartella As String)
        Dim letterale = Path.Combine(cartella, "c:\ditron\scontrino.txt")
        Dim mappato = Path.Combine(cartella, "c:", "ditron", "scontrino.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(mappato))
        m_cassa.Log("WinEcr in attesa di " & letterale & " o " & mappato)
        Do
            For Each nome In {letterale, mappato}
                If Not File.Exists(nome) Then Continue For
                Thread.Sleep(50)
                Dim testo As String
                Try
                    testo = File.ReadAllText(nome, Encoding.ASCII)
                    File.Delete(nome)
                Catch ex As IOException
                    Continue For
                End Try
                SyncLock m_cassa
                    Esegui(testo)
                End SyncLock
            Next
            Thread.Sleep(50)
        Loop
    End Sub

    Private Sub Esegui(lotto As String)
        Dim righe = lotto.Split({vbCrLf, vbLf}, StringSplitOptions.None)
        For i = 0 To righe.Length - 1
            Dim r = righe(i).Trim
            If r = "" Then Continue For
            Dim errore = Riga(r)
            If errore Is Nothing Then
                m_cassa.Log(r)
            Else
                m_cassa.Log(r & "  -> ERRORE: " & errore & " (riga " & (i + 1) & ", resto del file non eseguito)")
                Exit For
            End If
        Next
    End Sub

    ' Nothing when the line is accepted, otherwise why it was refused.
    Private Function Riga(r As String) As String
        Dim spazio = r.IndexOf(" "c)
        Dim verbo = If(spazio < 0, r, r.Substring(0, spazio)).ToUpper
        Dim resto = If(spazio < 0, "", r.Substring(spazio + 1).Trim)
        If verbo = "CHIAVE" Then
            Dim chiave = resto.ToUpper
            If chiave <> "REG" AndAlso chiave <> "X" AndAlso chiave <> "Z" AndAlso chiave <> "PRG" Then Return "chiave sconosciuta"
            If m_cassa.StatoDoc <> Cassa.Stato.Libero Then Return "documento aperto, chiave non girata"
            m_chiave = chiave
            Return Nothing
        End If
        Dim p = Parametri(resto)
        If p Is Nothing Then Return "sintassi dei parametri"
        Select Case verbo
            Case "CLEAR"
                Return Nothing
            Case "VEND"
                If m_chiave <> "REG" Then Return "chiave REG non inserita"
                Dim reparto = Intero(Valore(p, "REP"))
                Dim quantita = If(p.ContainsKey("QTY"), Intero(p("QTY")), 1)
                Dim prezzo = Numero(Valore(p, "PRE"))
                If reparto < 0 OrElse quantita < 1 OrElse prezzo < 0 Then Return "parametri di vendita non validi"
                Return Testo(m_cassa.Vendita(Valore(p, "DES"), quantita, prezzo, reparto))
            Case "SCONTO"
                If m_chiave <> "REG" Then Return "chiave REG non inserita"
                Dim importo = Numero(Valore(p, "VAL"))
                If importo <= 0 OrElse Not p.ContainsKey("SUBTOT") Then Return "sconto non valido"
                Return Testo(m_cassa.Sconto("SCONTO", importo))
            Case "PRMSG"
                If Not p.ContainsKey("RIGA") Then Return "manca RIGA"
                Return Testo(m_cassa.Riga(p("RIGA")))
            Case "CHIUS"
                If m_chiave <> "REG" Then Return "chiave REG non inserita"
                If p.ContainsKey("T") Then
                    Dim tipo = Intero(p("T"))
                    Dim importo = If(p.ContainsKey("IMP"), Numero(p("IMP")), 0D)
                    If tipo < 0 OrElse importo < 0 Then Return "pagamento non valido"
                    Return Testo(m_cassa.Pagamento(tipo, importo))
                End If
                If m_cassa.StatoDoc = Cassa.Stato.Scontrino OrElse m_cassa.StatoDoc = Cassa.Stato.Pagamento Then
                    Dim e = m_cassa.Pagamento(1, 0)
                    If e <> Cassa.Esito.Ok Then Return Testo(e)
                End If
                Return Testo(m_cassa.ChiudiScontrino())
            Case "AZZGIO"
                Return Testo(m_cassa.ChiusuraZ())
            Case "REPORT"
                Select Case Valore(p, "NUM")
                    Case "2" : Return Testo(m_cassa.LetturaX())
                    Case "3" : Return Testo(m_cassa.Report("REPORT FINANZIARIO", "FIN"))
                    Case "4" : Return Testo(m_cassa.Report("REPORT IVA", "IVA"))
                End Select
                Return "report sconosciuto"
            Case "INP"
                Select Case Valore(p, "TERM")
                    Case "37"
                        m_cassa.Cassetto()
                        Return Nothing
                    Case "167"
                        m_lotteria = True
                        Return Nothing
                    Case "145"
                        If Not m_lotteria OrElse Not p.ContainsKey("ALFA") Then Return "codice lotteria senza INP TERM=167"
                        m_lotteria = False
                        If m_cassa.StatoDoc <> Cassa.Stato.Scontrino Then Return "codice lotteria fuori da uno scontrino"
                        Return Testo(m_cassa.Riga("CODICE LOTTERIA: " & p("ALFA")))
                End Select
                Return "tasto sconosciuto"
            Case "VIS"
                m_cassa.Visore(Valore(p, "CLI1"), Valore(p, "CLI2"))
                Return Nothing
            Case "ALLEG"
                If p.ContainsKey("ON") Then Return Testo(m_cassa.ApriNonFiscale())
                If p.ContainsKey("FINE") Then Return Testo(m_cassa.ChiudiNonFiscale())
                If Not p.ContainsKey("RIGA") Then Return "ALLEG sconosciuto"
                If m_cassa.StatoDoc <> Cassa.Stato.NonFiscale Then Return "documento non fiscale non aperto"
                Return Testo(m_cassa.Riga(p("RIGA")))
        End Select
        Return "comando sconosciuto"
    End Function

    ' NAME=value, NAME='text', or a bare NAME, separated by commas. Nothing when a quote is not closed.
    Private Shared Function Parametri(s As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        Dim i = 0
        While i < s.Length
            While i < s.Length AndAlso (s(i) = " "c OrElse s(i) = ","c)
                i += 1
            End While
            If i >= s.Length Then Exit While
            Dim inizio = i
            While i < s.Length AndAlso s(i) <> "="c AndAlso s(i) <> ","c
                i += 1
            End While
            Dim nome = s.Substring(inizio, i - inizio).Trim.ToUpper
            Dim valore = ""
            If i < s.Length AndAlso s(i) = "="c Then
                i += 1
                While i < s.Length AndAlso s(i) = " "c
                    i += 1
                End While
                If i < s.Length AndAlso s(i) = "'"c Then
                    Dim fine = s.IndexOf("'"c, i + 1)
                    If fine < 0 Then Return Nothing
                    valore = s.Substring(i + 1, fine - i - 1)
                    i = fine + 1
                Else
                    Dim fine = s.IndexOf(","c, i)
                    If fine < 0 Then fine = s.Length
                    valore = s.Substring(i, fine - i).Trim
                    i = fine
                End If
            End If
            If nome = "" Then Return Nothing
            d(nome) = valore
        End While
        Return d
    End Function

    Private Shared Function Valore(p As Dictionary(Of String, String), nome As String) As String
        Dim v As String = Nothing
        If p.TryGetValue(nome, v) Then Return v
        Return ""
    End Function

End Class
