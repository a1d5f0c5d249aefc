' Stand-in for a fiscal printer speaking the XON/XOFF key-stroke protocol (class clsXonXoff): reg_driver
' "XON/XOFF" sends it over TCP to reg_ip:reg_port (one connection per operation, nothing read back),
' "MICRELECXONXOFF" over a serial port (reg_ip = the port name, here a pty made by Pty.vb). The stream has no
' delimiters: "text" fields, numbers, and a key letter that runs the key with what came before it:
'   "DESC"<qty>*<price>H<dep>R sale        "DESC"9M<price>H<dep>R return     =<amount>H4M discount on subtotal
'   "text"@ free line                      <type>T / <amount>H<type>T payment (the receipt closes when paid)
'   = subtotal   K clear   c key REG   z key Z   a drawer   j / J open / close a non-fiscal document
'   1F daily close (key Z)   1f / 2f / 3f daily read, financial report, VAT report
'   "l1"1%"l2"2% display   "ddMMyyHHmm"D clock   "ddMMyyddMMyy"5w / "ddMMyyNNNNNNNN"6w journal   "CODE"3Z barcode
' Amounts: in the standard dialect cents with a leading zero ("0350" = 3,50); in the port-1471 dialect decimals
' with a dot ("3.50"), the driver then also sends "=" before each payment. A refused key puts the printer in
' error, as the real keyboard does: everything is ignored until the next K.
Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class XonXoff

    Private ReadOnly m_cassa As Cassa
    Private ReadOnly m_punto As Boolean
    Private m_chiave As Char = "c"c
    Private m_errore As String = Nothing
    Private m_visore1 As String = ""

    ' What has been keyed since the last key letter. One per TCP connection, one for the serial line.
    Private Class Lettore
        Public InTesto As Boolean
        Public Byte_ As New List(Of Byte)
        Public Testo As String = Nothing
        Public Numero As String = ""
        Public Quantita As String = Nothing
        Public Importo As String = Nothing
        Public Reso As Boolean
    End Class

    Public Sub New(cassa As Cassa, dialetto1471 As Boolean)
        m_cassa = cassa
        m_punto = dialetto1471
    End Sub

    Public Sub Avvia(indirizzo As String)
        Dim i = indirizzo.LastIndexOf(":"c)
        Dim server As New TcpListener(IPAddress.Parse(indirizzo.Substring(0, i)), CInt(indirizzo.Substring(i + 1)))
        server.Start()
        m_cassa.Log("XON/XOFF in ascolto su tcp " & indirizzo & If(m_punto, " (dialetto 1471)", ""))
        Dim t As New Thread(
            Sub()
                Do
                    Using client = server.AcceptTcpClient()
                        Dim l As New Lettore
                        Try
                            Dim flusso = client.GetStream()
                            Dim buf(4095) As Byte
                            Do
                                Dim n = flusso.Read(buf, 0, buf.Length)
                                If n <= 0 Then Exit Do
                                Ricevi(l, buf, n)
                            Loop
                        Catch ex As IO.IOException
                            m_cassa.Log("connessione interrotta: " & ex.Message)
                        End Try
                        If l.InTesto OrElse l.Numero <> "" OrElse l.Testo IsNot Nothing Then m_cassa.Log("comando incompleto a fine connessione, ignorato")
                    End Using
                Loop
            End Sub)
        t.Start()
    End Sub

    Public Sub AvviaSeriale(collegamento As String)
        Dim p As New Pty(collegamento)
        m_cassa.Log("XON/XOFF su seriale " & collegamento & " -> " & p.Percorso)
        Dim l As New Lettore
        p.Ascolta(Sub(dati) Ricevi(l, dati, dati.Length))
    End Sub

    Private Sub Ricevi(l As Lettore, dati As Byte(), n As Integer)
        For i = 0 To n - 1
            Dim b = dati(i)
            If l.InTesto Then
                If b = 34 Then
                    l.InTesto = False
                    l.Testo = Encoding.UTF8.GetString(l.Byte_.ToArray())
                Else
                    l.Byte_.Add(b)
                End If
                Continue For
            End If
            Dim ch = ChrW(b)
            If b = 34 Then
                l.InTesto = True
                l.Byte_.Clear()
            ElseIf Char.IsDigit(ch) OrElse ch = "."c Then
                l.Numero &= ch
            ElseIf ch = "*"c Then
                l.Quantita = l.Numero
                l.Numero = ""
            ElseIf ch = "H"c Then
                l.Importo = l.Numero
                l.Numero = ""
            ElseIf b > 32 Then
                Tasto(l, ch)
            End If
        Next
    End Sub

    Private Sub Tasto(l As Lettore, ch As Char)
        SyncLock m_cassa
            Dim battuta = If(l.Testo Is Nothing, "", """" & l.Testo & """") & If(l.Quantita Is Nothing, "", l.Quantita & "*") &
                          If(l.Importo Is Nothing, "", l.Importo & "H") & l.Numero & ch
            If m_errore IsNot Nothing AndAlso ch <> "K"c Then
                m_cassa.Log(battuta & "  -> ignorato, stampante in errore (" & m_errore & "), attende K")
            Else
                Dim errore = Esegui(l, ch)
                If errore Is Nothing Then
                    m_cassa.Log(battuta)
                Else
                    m_errore = errore
                    m_cassa.Log(battuta & "  -> ERRORE: " & errore)
                End If
            End If
            Dim resta = ch = "M"c AndAlso l.Reso AndAlso m_errore Is Nothing
            l.Numero = ""
            l.Quantita = Nothing
            l.Importo = Nothing
            If Not resta Then
                l.Testo = Nothing
                l.Reso = False
            End If
        End SyncLock
    End Sub

    ' Nothing when the key is accepted, otherwise why it was refused.
    Private Function Esegui(l As Lettore, ch As Char) As String
        Dim n = l.Numero
        Select Case ch
            Case "K"c
                m_errore = Nothing
                Return Nothing
            Case "c"c, "z"c
                If m_cassa.StatoDoc <> Cassa.Stato.Libero Then Return "documento aperto, chiave non girata"
                m_chiave = ch
                Return Nothing
            Case "a"c
                m_cassa.Cassetto()
                Return Nothing
            Case "="c
                Return Testo(m_cassa.SubTotale())
            Case "R"c
                If m_chiave <> "c"c Then Return "chiave REG non inserita"
                Dim reparto = If(n = "", 1, Intero(n))
                Dim quantita = If(l.Quantita Is Nothing, 1D, LeggiQuantita(l.Quantita))
                Dim prezzo = Valore(l.Importo)
                If reparto < 0 OrElse quantita <= 0 OrElse prezzo < 0 Then Return "importo o reparto non valido"
                If l.Reso Then Return Testo(m_cassa.Reso(If(l.Testo, ""), quantita, prezzo, reparto))
                Return Testo(m_cassa.Vendita(If(l.Testo, ""), quantita, prezzo, reparto))
            Case "M"c
                If m_chiave <> "c"c Then Return "chiave REG non inserita"
                If n = "9" AndAlso l.Importo Is Nothing Then
                    If m_cassa.StatoDoc <> Cassa.Stato.Scontrino Then Return "reso fuori da uno scontrino"
                    l.Reso = True
                    Return Nothing
                End If
                If n = "4" AndAlso l.Importo IsNot Nothing Then
                    Dim importo = Valore(l.Importo)
                    If importo < 0 Then Return "importo non valido"
                    Return Testo(m_cassa.Sconto("SCONTO", importo))
                End If
                Return "modificatore " & n & "M non previsto"
            Case "T"c
                If m_chiave <> "c"c Then Return "chiave REG non inserita"
                Dim tipo = If(n = "", 1, Intero(n))
                Dim importo As Decimal = 0
                If l.Importo IsNot Nothing Then importo = Valore(l.Importo)
                If tipo < 0 OrElse importo < 0 Then Return "importo o pagamento non valido"
                Dim e = m_cassa.Pagamento(tipo, importo)
                If e = Cassa.Esito.Ok AndAlso m_cassa.StatoDoc = Cassa.Stato.Pagato Then e = m_cassa.ChiudiScontrino()
                Return Testo(e)
            Case "@"c
                Return Testo(m_cassa.Riga(If(l.Testo, "")))
            Case "j"c
                Return Testo(m_cassa.ApriNonFiscale())
            Case "J"c
                Return Testo(m_cassa.ChiudiNonFiscale())
            Case "F"c
                If n <> "1" Then Return "chiusura " & n & "F non prevista"
                If m_chiave <> "z"c Then Return "chiave Z non inserita"
                Return Testo(m_cassa.ChiusuraZ())
            Case "f"c
                Select Case n
                    Case "1" : Return Testo(m_cassa.LetturaX())
                    Case "2" : Return Testo(m_cassa.Report("REPORT FINANZIARIO", "FIN"))
                    Case "3" : Return Testo(m_cassa.Report("REPORT IVA", "IVA"))
                End Select
                Return "report " & n & "f non previsto"
            Case "%"c
                If n = "1" Then
                    m_visore1 = If(l.Testo, "")
                ElseIf n = "2" Then
                    m_cassa.Visore(m_visore1, If(l.Testo, ""))
                Else
                    Return "riga visore " & n & " non prevista"
                End If
                Return Nothing
            Case "D"c
                Dim quando As Date
                If Not Date.TryParseExact(If(l.Testo, ""), "ddMMyyHHmm", CultureInfo.InvariantCulture, DateTimeStyles.None, quando) Then Return "data non valida"
                Return Testo(m_cassa.ImpostaData(quando))
            Case "w"c
                Dim t = If(l.Testo, "")
                Dim dal, al As Date
                If n = "5" AndAlso t.Length = 12 AndAlso Date.TryParseExact(t.Substring(0, 6), "ddMMyy", CultureInfo.InvariantCulture, DateTimeStyles.None, dal) AndAlso
                   Date.TryParseExact(t.Substring(6), "ddMMyy", CultureInfo.InvariantCulture, DateTimeStyles.None, al) Then
                    Return Testo(m_cassa.LetturaGiornale(dal, al))
                End If
                If n = "6" AndAlso t.Length = 14 AndAlso Date.TryParseExact(t.Substring(0, 6), "ddMMyy", CultureInfo.InvariantCulture, DateTimeStyles.None, dal) AndAlso
                   Intero(t.Substring(6, 4)) > 0 AndAlso Intero(t.Substring(10)) >= Intero(t.Substring(6, 4)) Then
                    Return Testo(m_cassa.LetturaGiornale(dal, dal, Intero(t.Substring(6, 4)), Intero(t.Substring(10))))
                End If
                Return "lettura giornale non valida"
            Case "Z"c
                If n <> "3" Then Return "codice a barre " & n & "Z non previsto"
                Return Testo(m_cassa.Riga("[BARCODE " & If(l.Testo, "") & "]"))
        End Select
        Return "tasto '" & ch & "' sconosciuto"
    End Function

    ' Standard dialect: cents, digits only. Dialect 1471: a decimal number with a dot. -1 when not valid.
    Private Function Valore(s As String) As Decimal
        If s Is Nothing OrElse s = "" Then Return -1
        Dim v As Decimal
        If m_punto Then
            If Decimal.TryParse(s, NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, v) Then Return v
            Return -1
        End If
        If s.Contains("."c) Then Return -1
        Return Decimal.Parse(s, CultureInfo.InvariantCulture) / 100D
    End Function

    Private Shared Function LeggiQuantita(s As String) As Decimal
        Dim v As Decimal
        If Decimal.TryParse(s, NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, v) Then Return v
        Return -1
    End Function

End Class
