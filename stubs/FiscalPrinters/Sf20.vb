' Stand-in for a Micrelec fiscal printer speaking the SF20 protocol (library 001_SF20NET, used by clsMicrelec,
' reg_driver = MICRELEC), over UDP (the library's "TCPIP" destination) and over a serial line (a pty, Pty.vb).
' Link: the host sends ENQ (05) and gets one ACK (06); it then sends STX cmd CK ETX, where CK is two ASCII digits,
' (sum of the cmd bytes mod 256) mod 100; a wrong CK gets NAK (15). The reply is ACK STX "SS/DD/FF/payload" CK ETX:
' SS the result code in hex (00 ok), DD the device status (00), FF the fiscal status (4 receipt open, 16 payment in
' progress, 2 day open). Lone ACKs and CANs (18) from the host are ignored. The host binds the port it sends to, so
' over UDP the stand-in listens on another loopback address (127.0.0.2:9101) with SO_REUSEADDR.
' Commands: a/ serial, date, model code TN; v/ firmware; e/ VAT rates; d/<dep>/ VAT code of a department; ?/ status;
' 3/S/<desc>/<desc2>/<qty>/<price>/<dep>/<x>/ sale; 4/<amount>/<desc>/<desc2>/0/<1 value|0 percent>/<x>/ discount;
' 5/<type>/<amount, 0 = what is due>/<x>/<x>/<x>/ payment, the receipt closes when paid; 7/1/<n>/<text>/ printed
' line (opens a non-fiscal document when none is open); 7/0/<line>/<text>/ display; m/ ends the non-fiscal
' document; x/1/ daily read, x/7/ daily close Z, x/2/ x/4/ x/5/ financial, VAT, department reports; +/ cancels the
' open receipt; q/<n>/ drawer; T/ddMMyy/HHmmss/ clock; </…/ display message; [/…/<code>/ barcode line.
' Anything else (K/, @/, the XON/XOFF "<amt>H<type>T" clsMicrelec sends, …) answers 06 "Comando non supportato".
' The refusal codes are entries of the library's table (SF20_NET.FrameEPostAction.vb) whose post action is 2 (skip the row).
Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class Sf20

    Private ReadOnly m_cassa As Cassa
    Private m_visore1 As String = ""

    ' One per UDP peer and one for the serial line: the frame being received and how to answer.
    Private Class Linea
        Public Frame As List(Of Byte) = Nothing
        Public Invia As Action(Of Byte())
    End Class

    Public Sub New(cassa As Cassa)
        m_cassa = cassa
    End Sub

    Public Sub Avvia(indirizzo As String)
        Dim i = indirizzo.LastIndexOf(":"c)
        Dim sock As New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
        sock.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        sock.Bind(New IPEndPoint(IPAddress.Parse(indirizzo.Substring(0, i)), CInt(indirizzo.Substring(i + 1))))
        m_cassa.Log("SF20 in ascolto su udp " & indirizzo)
        Dim linee As New Dictionary(Of String, Linea)
        Dim t As New Thread(
            Sub()
                Dim buf(65535) As Byte
                Do
                    Dim remoto As EndPoint = New IPEndPoint(IPAddress.Any, 0)
                    Dim n As Integer
                    Try
                        n = sock.ReceiveFrom(buf, remoto)
                    Catch ex As SocketException
                        Continue Do
                    End Try
                    Dim l As Linea = Nothing
                    If Not linee.TryGetValue(remoto.ToString(), l) Then
                        Dim destinatario = remoto
                        l = New Linea With {.Invia = Sub(d) sock.SendTo(d, destinatario)}
                        linee(remoto.ToString()) = l
                    End If
                    Ricevi(l, buf, n)
                Loop
            End Sub)
        t.Start()
    End Sub

    Public Sub AvviaSeriale(collegamento As String)
        Dim p As New Pty(collegamento)
        m_cassa.Log("SF20 su seriale " & collegamento & " -> " & p.Percorso)
        Dim l As New Linea With {.Invia = AddressOf p.Scrivi}
        p.Ascolta(Sub(dati) Ricevi(l, dati, dati.Length))
    End Sub

    Private Sub Ricevi(l As Linea, dati As Byte(), n As Integer)
        For i = 0 To n - 1
            Dim b = dati(i)
            If l.Frame IsNot Nothing Then
                If b = 3 Then
                    Elabora(l, l.Frame.ToArray())
                    l.Frame = Nothing
                ElseIf b = 2 Then
                    l.Frame = New List(Of Byte)
                Else
                    l.Frame.Add(b)
                End If
            ElseIf b = 5 Then
                l.Invia({6})
            ElseIf b = 2 Then
                l.Frame = New List(Of Byte)
            End If
        Next
    End Sub

    Private Sub Elabora(l As Linea, corpo As Byte())
        If corpo.Length < 3 OrElse Controllo(corpo, corpo.Length - 2) <> Encoding.ASCII.GetString(corpo, corpo.Length - 2, 2) Then
            m_cassa.Log("trama con checksum errato -> NAK")
            l.Invia({&H15})
            Return
        End If
        Dim comando = Encoding.UTF8.GetString(corpo, 0, corpo.Length - 2)
        Dim risposta = Esegui(comando)
        m_cassa.Log(comando & "  -> " & risposta)
        Dim testo = Encoding.ASCII.GetBytes(risposta)
        Dim trama As New List(Of Byte) From {6, 2}
        trama.AddRange(testo)
        trama.AddRange(Encoding.ASCII.GetBytes(Controllo(testo, testo.Length)))
        trama.Add(3)
        l.Invia(trama.ToArray())
    End Sub

    Private Shared Function Controllo(dati As Byte(), n As Integer) As String
        Dim somma = 0
        For i = 0 To n - 1
            somma = (somma + dati(i)) Mod 256
        Next
        Return (somma Mod 100).ToString("00")
    End Function

    Private Function Esegui(comando As String) As String
        SyncLock m_cassa
            Dim dati = ""
            Dim codice = Comanda(comando, dati)
            Dim fiscale = 0
            If m_cassa.StatoDoc = Cassa.Stato.Scontrino OrElse m_cassa.StatoDoc = Cassa.Stato.Pagamento OrElse m_cassa.StatoDoc = Cassa.Stato.Pagato Then fiscale += 4
            If m_cassa.StatoDoc = Cassa.Stato.Pagamento Then fiscale += 16
            If m_cassa.NumeroDoc > 0 OrElse m_cassa.TotaleGiorno <> 0 Then fiscale += 2
            Return codice & "/00/" & fiscale.ToString("X2") & "/" & dati
        End SyncLock
    End Function

    ' The result code in hex; dati gets the payload.
    Private Function Comanda(comando As String, ByRef dati As String) As String
        If Not comando.EndsWith("/") Then Return "01"
        Dim p = comando.Split("/"c)
        Dim barre = p.Length - 1
        If p(0).Length <> 1 Then Return "06"
        Dim inv = CultureInfo.InvariantCulture
        Select Case p(0)
            Case "a", "v", "e", "?", "m", "+"
                If barre <> 1 Then Return "02"
                Select Case p(0)
                    Case "a" : dati = m_cassa.Matricola & "/" & m_cassa.Adesso().ToString("dd-MM-yy HH.mm") & "/TN/"
                    Case "v" : dati = "1.00/"
                    Case "e" : dati = String.Join("/", Cassa.AliquoteIva.Select(Function(a) a.ToString("0.00", inv))) & "/"
                    Case "m" : Return Codice(m_cassa.ChiudiNonFiscale())
                    Case "+"
                        If m_cassa.StatoDoc = Cassa.Stato.NonFiscale Then Return "41"
                        Return Codice(m_cassa.Annulla())
                End Select
                Return "00"
            Case "d"
                If barre <> 2 Then Return Campi(barre, 2)
                Dim reparto = Intero(p(1))
                If reparto < 1 OrElse reparto > 20 Then Return "08"
                dati = reparto & "/" & Cassa.CodiceIvaReparto(reparto) & "/"
                Return "00"
            Case "3"
                If barre <> 8 Then Return Campi(barre, 8)
                If p(1).ToUpper <> "S" Then Return "04"
                If p(2).Trim = "" Then Return "45"
                Dim quantita = Numero(p(4))
                Dim prezzo = Numero(p(5))
                Dim reparto = Intero(p(6))
                If quantita <= 0 OrElse prezzo < 0 Then Return "18"
                If reparto < 1 OrElse reparto > 20 Then Return "08"
                Return Codice(m_cassa.Vendita((p(2) & " " & p(3)).Trim, quantita, prezzo, reparto))
            Case "4"
                If barre <> 7 Then Return Campi(barre, 7)
                Dim importo = Numero(p(1))
                If importo <= 0 Then Return "18"
                If p(4) <> "0" Then Return "06"
                If p(5) = "0" Then importo = Math.Round(m_cassa.TotaleDoc * importo / 100D, 2)
                Return Codice(m_cassa.Sconto(If(p(2) = "", "SCONTO", p(2)), importo))
            Case "5"
                If barre <> 6 Then Return Campi(barre, 6)
                Dim tipo = Intero(p(1))
                Dim importo = If(p(2) = "", 0D, Numero(p(2)))
                If tipo < 0 OrElse p(1).Length > 2 Then Return "0C"
                If importo < 0 Then Return "18"
                Dim e = m_cassa.Pagamento(tipo, importo)
                If e <> Cassa.Esito.Ok Then Return Codice(e)
                dati = m_cassa.TotaleDoc.ToString("0.00", inv) & "/" & m_cassa.PagatoDoc.ToString("0.00", inv) & "/"
                If m_cassa.StatoDoc = Cassa.Stato.Pagato Then Return Codice(m_cassa.ChiudiScontrino())
                Return "00"
            Case "7"
                If barre <> 4 Then Return Campi(barre, 4)
                Dim riga = Intero(p(2))
                If (p(1) <> "0" AndAlso p(1) <> "1") OrElse riga < 0 OrElse riga > 20 Then Return "04"
                If p(3).Length > 48 Then Return "02"
                If p(1) = "0" Then
                    If riga = 1 Then m_visore1 = p(3) Else m_cassa.Visore(m_visore1, p(3))
                    Return "00"
                End If
                If m_cassa.StatoDoc = Cassa.Stato.Libero Then m_cassa.ApriNonFiscale()
                Return Codice(m_cassa.Riga(p(3)))
            Case "x"
                If barre < 4 Then Return "01"
                If barre > 7 Then Return "02"
                Select Case Intero(p(1))
                    Case 1 : Return Codice(m_cassa.LetturaX())
                    Case 2 : Return Codice(m_cassa.Report("REPORT FINANZIARIO", "FIN"))
                    Case 4 : Return Codice(m_cassa.Report("REPORT IVA", "IVA"))
                    Case 5 : Return Codice(m_cassa.Report("REPORT REPARTI", "REP"))
                    Case 7 : Return Codice(m_cassa.ChiusuraZ())
                End Select
                Return "06"
            Case "q"
                If barre <> 2 Then Return Campi(barre, 2)
                If p(1) <> "1" AndAlso p(1) <> "2" AndAlso p(1) <> "3" Then Return "04"
                m_cassa.Cassetto()
                Return "00"
            Case "T"
                If barre <> 3 Then Return Campi(barre, 3)
                Dim quando As Date
                If Not Date.TryParseExact(p(1) & p(2), "ddMMyyHHmmss", inv, DateTimeStyles.None, quando) Then Return "12"
                Return Codice(m_cassa.ImpostaData(quando))
            Case "<"
                If barre <> 5 Then Return Campi(barre, 5)
                m_cassa.Visore(p(3), "")
                Return "00"
            Case "["
                If barre <> 7 Then Return Campi(barre, 7)
                If p(6) = "" Then Return "4C"
                Return Codice(m_cassa.Riga("[BARCODE " & p(6) & "]"))
        End Select
        Return "06"
    End Function

    Private Function Codice(e As Cassa.Esito) As String
        Select Case e
            Case Cassa.Esito.Ok : Return "00"
            Case Cassa.Esito.DocumentoAperto : Return If(m_cassa.StatoDoc = Cassa.Stato.NonFiscale, "1E", "14")
            Case Cassa.Esito.NonFiscaleAperto : Return "1E"
            Case Cassa.Esito.NessunDocumento, Cassa.Esito.NessunaVendita : Return "41"
            Case Cassa.Esito.InPagamento : Return "1B"
            Case Cassa.Esito.NonPagato : Return "4E"
            Case Cassa.Esito.ImportoErrato : Return "18"
            Case Cassa.Esito.RepartoErrato : Return "08"
            Case Cassa.Esito.PagamentoErrato : Return "0C"
            Case Cassa.Esito.ScontoErrato : Return "54"
            Case Cassa.Esito.RestoNonAmmesso : Return "4D"
        End Select
        Return "0D"
    End Function

    Private Shared Function Campi(barre As Integer, attese As Integer) As String
        Return If(barre < attese, "01", "02")
    End Function

End Class
