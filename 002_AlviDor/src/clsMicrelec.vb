''' <summary>
''' Each public operation opens the connection, sends its commands and closes it again. The row
''' methods neither open nor close, so call FiscalOpen or NoFiscalOpen first and FiscalClose or
''' NoFiscalClose last.
''' </summary>
Public Class clsMicrelec

    Private oSerial As New System.IO.Ports.SerialPort()
    Private oSocket As System.Net.Sockets.Socket
    ' inizializzazione dell'oggetto del driver originale
    Private axonSF20_NET As New SF20_NET.SF20_NET()

    ''' <summary>
    ''' This column count drives centring, right alignment and price padding on receipt rows. It
    ''' must match the printer's width, or those rows misalign or throw.
    ''' </summary>
    Public m_com_row_line As Integer = 48 'In genere 48 o 40 numeri di colonna a seconda dele stampante
    Public m_comunication_type As String = "ETH" '"COM" o "ETH"
    Public m_ip As String = String.Empty ' è una variabile globale dichiarata, viene valorizzata con la variabile di registro Me.RegCassa_Com = varie letto dal registro in mdlRegistro
    ''' <summary>
    ''' The string literal is converted to Integer, and the constructor overwrites this value.
    ''' </summary>
    Public m_ip_port As Integer = "9101"
    Public m_com_port As String = "COM1"
    Public m_com_baund_rate As Integer = 9600
    Public m_chr_no_fiscal As String = "@"

    ''' <summary>
    ''' This is the sum of fiscal rows, raised by sales and lowered by negative prices. FiscalClose
    ''' compares it with the payments.
    ''' </summary>
    Private m_total_row_fiscal As Decimal = 0

    Public Sub New()
        ' These values replace the field defaults. CInt throws if m_RegBaundRate is not numeric,
        ' so construction fails.
        Me.m_ip = mdlMain.m_RegCassaCom
        Me.m_ip_port = CInt(mdlMain.m_RegBaundRate)
    End Sub

    ' test ping the existence of an IP adress insided the network
    ' with retry value
    Private Function TestAdressIP(sIp As String, Optional nTestCount As Integer = 3) As Boolean
        ' counter variable
        Dim nCounterPing As Integer = 0
        ' An empty address fails at once without pinging.
        If sIp = String.Empty Then Return False
        ' Each failed ping waits 200 ms, including the last one. With the default 3 tries, an
        ' unreachable address costs three pings plus 600 ms. nTestCount must be 1 or more, because
        ' the exit test compares for equality after incrementing.
        Do
            ' increment the counter
            nCounterPing = nCounterPing + 1
            ' if ping is successful then exit
            If My.Computer.Network.Ping(sIp) Then Exit Do
            ' wait 200 ms before retry
            System.Threading.Thread.Sleep("200")
            ' check if max retry is reached or not, if it is reached the exit
            If nCounterPing = nTestCount Then
                Return False
            End If
        Loop
        Return True
    End Function

    Private Function MicrelecOpen() As Boolean

        Dim bolResult As Boolean = True
        Dim strReply As String = String.Empty

        Try

            If Me.m_comunication_type = "ETH" Then 'COMUNICAZIONE TRAMITE PORTA TCP IP

                ' An unreachable address stops here with a message, before the driver is
                ' configured or connected.
                If TestAdressIP(Me.m_ip) = False Then

                    MsgBoxExt("Errore comunicazione stampante fiscale (" & Me.m_ip & ")", True, True, False, Nothing, False, False)
                    Return False

                End If

                ' inizializzazione e setup del driver
                Me.axonSF20_NET.Dest = SF20_NET.SF20_NET.PortTypeEnum.TCPIP
                ' setup della connessione TCP verso il registratore di cassa
                Me.axonSF20_NET.TCPAddress = Me.m_ip 'è una variabile globale dichiarata, viene valorizzata con la variabile di registro Me.RegCassa_Com = varie letto dal registro in mdlRegistro
                Me.axonSF20_NET.TCPPort = Me.m_ip_port 'Codice Porta TCP/IP

                ' setup del timeout per l'attesa della risposta
                Me.axonSF20_NET.TimeoutReply = 5000L
                ' settaggio del comportamento dell'evento scaduto settato a decisione continua
                Me.axonSF20_NET.TimeoutAction = SF20_NET.SF20_NET.TimeoutActionType.GoNextCommand
                ' settaggio del valore di CancelOnPaperEnd
                Me.axonSF20_NET.CancelOnPaperEnd = SF20_NET.SF20_NET.CancelOnPaperEndType.CancelOnPaperEnd_Off

                ' connessione al registratore di cassa TCP/IP
                Me.axonSF20_NET.InitCommunication(strReply)

                ' The reply is accepted when it contains OK in any letter case.
                If strReply.ToUpper.Contains("OK") = False Then

                    MsgBox(strReply, MsgBoxStyle.Critical)
                    Return False

                End If

            End If

            If Me.m_comunication_type = "COM" Then 'COMUNICAZIONE TRAMITE PORTA SERIALE RS232

                ' Baud rate and port name apply only when the port is closed. Changes to the
                ' fields while it is open wait for the next open.
                If Me.oSerial.IsOpen = False Then

                    Me.oSerial.BaudRate = Me.m_com_baund_rate
                    Me.oSerial.PortName = Me.m_com_port
                    Me.oSerial.Open()

                End If

            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolResult = False

        End Try

        ' This also returns True when m_comunication_type is neither "ETH" nor "COM", compared
        ' case-sensitively; in that case nothing is opened.
        Return bolResult

    End Function

    Private Function MicrelecClose() As Boolean

        Dim lngResult As Long = 0
        Dim bolResult As Boolean = True

        Try

            If Me.m_comunication_type = "ETH" Then 'COMUNICAZIONE TRAMITE PORTA TCP IP

                ' The return value comes from PrintFullTicket, not from CloseCommunication. Every
                ' public operation that opens the connection ends here after its SendCommand
                ' calls.
                bolResult = Me.axonSF20_NET.PrintFullTicket()
                Me.axonSF20_NET.CloseCommunication()

            End If

            If Me.m_comunication_type = "COM" Then 'COMUNICAZIONE TRAMITE PORTA SERIALE RS232

                Me.oSerial.Close()

            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolResult = False

        End Try

        Return bolResult

    End Function

    Private Sub SendCommand(ByVal sCommand As String)

        Dim lngResult As Long = 0

        Try

            ' Driver exceptions are shown here and not rethrown, and the returned code is not
            ' checked. Callers' Catch blocks therefore never see a failed command, and their
            ' result stays True.
            lngResult = Me.axonSF20_NET.LoadSingleTicketCommand(sCommand)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)

        End Try

    End Sub

    Public Function setDiplay(sRiga1 As String, sRiga2 As String, Optional ByVal bolUpper As Boolean = True) As Boolean

        Dim bolResult As Boolean = True
        Dim strReply As String = String.Empty

        ' When the open fails, nothing is sent and MicrelecClose is not called.
        If Me.MicrelecOpen = False Then Return False

        If bolUpper = True Then
            sRiga1 = sRiga1.ToUpper
            sRiga2 = sRiga2.ToUpper
        End If

        Try

            ' Int(...) / 2 gives a Double, which Space rounds to even. A 9-character line gets 4
            ' leading spaces and an 11-character line gets 2. Lines of 16 or more characters are
            ' sent unpadded and untrimmed.
            If sRiga1.Length < 16 Then sRiga1 = Space(Int(16 - sRiga1.Length) / 2) & sRiga1

            If sRiga2.Length < 16 Then sRiga2 = Space(Int(16 - sRiga2.Length) / 2) & sRiga2


            'Riga 1 barra visore
            SendCommand("7/0/1/" & sRiga1 & "/")
            'Riga 2 barra visore
            SendCommand("7/0/2/" & sRiga2 & "/")


        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolResult = False

        End Try

        If MicrelecClose() = False Then bolResult = False

        Return bolResult

    End Function

    ''' <summary>
    ''' Funzione di scrolling che va lanciata a ogni iterazione
    ''' del cliente. La funzione invia solo un comando per scorrere
    ''' ogni volta un carattere per creare la scrolling line
    ''' su display del POS
    ''' </summary>
    Public Function setScrollMessage(sMessage As String) As Boolean

        Dim bolResult As Boolean = True
        Dim strReply As String = String.Empty

        If Me.MicrelecOpen = False Then Return False

        Try

            SendCommand("</1/0/" & sMessage & "/10/") 'Riga 1 barra visore

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolResult = False

        End Try

        If MicrelecClose() = False Then bolResult = False

        Return bolResult

    End Function

    Public Function setClear() As Boolean

        Dim bolResult As Boolean = True
        Dim strReply As String = String.Empty

        If Me.MicrelecOpen = False Then Return False

        Try

            SendCommand("K")

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolResult = False

        End Try

        If MicrelecClose() = False Then bolResult = False

        Return bolResult

    End Function

    Public Function CashOpen() As Boolean

        Dim bolResult As Boolean = True

        If Me.MicrelecOpen = False Then Return False

        Try

            SendCommand("q/1")

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolResult = False

        End Try

        If MicrelecClose() = False Then bolResult = False

        Return bolResult

    End Function

    Public Function CashChangeData(ByVal sData As String) As Boolean

        Dim bolResult As Boolean = True
        Dim sDataRT As String = String.Empty
        Dim sOraRT As String = String.Empty

        If Me.MicrelecOpen = False Then Return False

        Try

            ' Dots become colons so that a time typed as 14.30 parses. Date parts therefore cannot
            ' use dots as separators.
            sData = Replace(sData, ".", ":")
            ' CDate follows the current culture. Input it cannot parse raises into the Catch, and
            ' no date command is sent.
            sDataRT = CDate(sData).ToString("ddMMyy")
            sOraRT = CDate(sData).ToString("HHmmss")

            If sDataRT.Length = 6 Then
                SendCommand("T/" & sDataRT & "/" & sOraRT & "/")
            Else
                MsgBox("Attenzione, data non valida!", MsgBoxStyle.Exclamation)
            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolResult = False

        End Try

        If MicrelecClose() = False Then bolResult = False

        Return bolResult

    End Function

    Public Function CashFiscalDelete(sImporto As String, Optional sOperatore As String = "") As Boolean

        Dim bolResult As Boolean = True

        If Me.MicrelecOpen = False Then Return False

        Try

            NoFiscalPrintRow("** ANNULLA DOCUMENTO **", 1)
            NoFiscalPrintRow(String.Empty)
            NoFiscalPrintRow("DATA: " & Now())
            NoFiscalPrintRow(String.Empty)
            ' FormatNumber throws if sImporto is not numeric, after the rows above have already
            ' been loaded.
            NoFiscalPrintRow("IMPORTO: " & FormatNumber(sImporto, 2))
            NoFiscalPrintRow(String.Empty)
            If sOperatore <> String.Empty Then
                NoFiscalPrintRow("OPERATORE: " & sOperatore.ToUpper)
                NoFiscalPrintRow(String.Empty)
            End If
            NoFiscalPrintRow("** FINE OPERAZIONE **", 1)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolResult = False

        End Try

        ' This runs even after an exception, so the document is ended with m/ and the connection
        ' is closed.
        If NoFiscalClose() = False Then bolResult = False

        Return bolResult

    End Function

    ''' <summary>
    ''' Lettura fiscale senza riazzero totali
    ''' </summary>
    Public Function CashReadFiscalClose() As Boolean

        Dim bolResult As Boolean = True

        If Me.MicrelecOpen = False Then Return False

        Try

            SendCommand("x/1///")

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)

            bolResult = False

        End Try

        If MicrelecClose() = False Then bolResult = False

        Return bolResult

    End Function

    Public Function CashFiscalClose() As Boolean

        Dim bolResult As Boolean = True

        If Me.MicrelecOpen = False Then Return False

        Try

            SendCommand("x/7///")

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)

            bolResult = False

        End Try

        If MicrelecClose() = False Then bolResult = False

        Return bolResult

    End Function

    Public Function NoFiscalOpen() As Boolean

        Dim bolResult As Boolean = True

        If Me.MicrelecOpen = False Then bolResult = False

        Return bolResult

    End Function

    Public Function NoFiscalClose() As Boolean

        Dim bolResult As Boolean = True

        Try

            SendCommand("m/")

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolResult = False

        End Try

        If MicrelecClose() = False Then bolResult = False

        Return bolResult

    End Function

    ''' <param name="sText">Testo da stampare</param>
    ''' <param name="nAlignment">0 = normale, 1 = centrato, 2 allinea a destra</param>
    Public Function NoFiscalPrintRow(ByVal sText As String, Optional ByVal nAlignment As Integer = 0, Optional ByVal nFont As Integer = 1) As Boolean

        Dim bolResult As Boolean = True

        Try

            ' This centres the text in m_com_row_line columns. With 48 columns, a 23-character
            ' text gets 12 spaces, because 12.5 rounds to even. "/" separates the command's fields, so
            ' it becomes "-", and the text is first cut to the row.
            sText = Left(sText.Replace("/", "-"), Me.m_com_row_line)
            If nAlignment = 1 Then sText = Space((Me.m_com_row_line - sText.Length) / 2) & sText
            If nAlignment = 2 Then sText = Space(Me.m_com_row_line - sText.Length) & sText

            SendCommand("7/1/1/" & sText & "/")

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolResult = False

        End Try

        Return bolResult

    End Function

    Public Function NoFiscalPrintRowSell(nQnt As Integer, sText As String, ByVal nPrice As Decimal, Optional ByVal bolUpperCase As Boolean = True, Optional ByVal nFont As Integer = 1) As Boolean

        Dim bolResult As Boolean = True
        Dim sRow As String = String.Empty

        Dim sPrice As String = FormatNumber(nPrice, 2)
        Dim sQnt As String = nQnt.ToString

        If bolUpperCase = True Then sText = sText.ToUpper
        sText = sText.Replace("/", "-")

        Try


            If nQnt = 0 Then
                sRow = sText & Space(Me.m_com_row_line - sText.Length - sPrice.Length) & sPrice 'stampa senza quantità
            Else
                ' The padding makes the price end at column m_com_row_line. With 48 columns, "2 X
                ' PANINO" (10 characters) and a 4-character price get 34 spaces. If text plus
                ' price exceed the width, Space throws and the row is not sent.
                sRow = sQnt & " X " & sText & Space(Me.m_com_row_line - (sQnt & " X " & sText).Length - sPrice.Length) & sPrice 'stampa con quantità
            End If

            SendCommand("7/1/1/" & sRow & "/")

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolResult = False

        End Try

        Return bolResult

    End Function

    Public Sub NoFiscalPrintIntestazioneAzienda()

    End Sub

    Public Function FiscalOpen() As Boolean

        Dim bolResult As Boolean = True
        m_total_row_fiscal = 0
        If Me.MicrelecOpen = False Then bolResult = False

        Return bolResult

    End Function


    ''' <summary>
    ''' This strips commas, dots, spaces and the euro sign, so "1.234,50 €" becomes "123450" and the
    ''' decimal position is lost.
    ''' </summary>
    Private Function getValueNumber(sValue As String) As String

        Dim sResult As String = String.Empty

        sResult = sValue
        sResult = Replace(sResult, ",", "")
        sResult = Replace(sResult, ".", "")
        sResult = Replace(sResult, " ", "")
        sResult = Replace(sResult, "€", "")

        Return sResult

    End Function

    Private Function getDescrizioneArticolo(sArticoloDescrizione As String, Optional nMaxLenght As Integer = 24, Optional bolCompleteSpace As Boolean = False) As String

        Dim sResult As String = String.Empty

        sArticoloDescrizione = Replace(sArticoloDescrizione, "à", "a")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "è", "e")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "ì", "i")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "ò", "o")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "ù", "u")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "'", "")
        sArticoloDescrizione = Replace(sArticoloDescrizione, Chr(34), "")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "®", "")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "/", "-")
        ' A standalone "X " is removed; an X that ends a longer word, as in "BOX PIZZA", is kept.
        sArticoloDescrizione = System.Text.RegularExpressions.Regex.Replace(sArticoloDescrizione, "\bX ", "")
        sArticoloDescrizione = Trim(sArticoloDescrizione)

        ' Truncation happens after Trim, so the limit does not count leading or trailing spaces.
        If sArticoloDescrizione.Length > nMaxLenght Then sArticoloDescrizione = Mid(sArticoloDescrizione, 1, nMaxLenght)
        If bolCompleteSpace Then If sArticoloDescrizione.Length < nMaxLenght Then sArticoloDescrizione = sArticoloDescrizione & Space(nMaxLenght - sArticoloDescrizione.Length)

        Return sArticoloDescrizione

    End Function


    Public Function FiscalClose(ByRef dtPagamenti As DataTable, Optional nIDPagamento As Integer = 1, Optional nIncassato As Decimal = 0) As Boolean

        Dim nTipoPagamento As Integer = 0

        Dim bolResult As Boolean = True
        Dim nTotPagamento As Decimal = 0

        ' FormatNumber returns text that is converted back to Decimal, which rounds the amount to
        ' two decimals.
        nIncassato = FormatNumber(nIncassato, 2)

        ' The parameter is ByRef, so a Nothing argument is replaced and the caller receives the
        ' new empty table. That table then takes the single-payment branch below.
        If dtPagamenti Is Nothing Then dtPagamenti = New DataTable 'Operazione obbligatoria altrimenti non è inizializzata e serve un errore

        Try

            ' An empty table means a single payment of type nIDPagamento for nIncassato.
            If dtPagamenti Is Nothing Or dtPagamenti.Rows.Count = 0 Then 'Eventuale versione semplificata in cui ho precaricato i pagamenti prima, questa dovrebbe non stampare più

                nTipoPagamento = nIDPagamento
                nTipoPagamento = getPagamentoRT(nTipoPagamento)

                'Se il totale incassato è 0 allora è una chiusura xxx MO  Euro senza PO con TIPO 5 che sono tutti gli altri pagamenti
                If nIncassato = 0 Then

                    System.Threading.Thread.Sleep(100)
                    ' The row total counts as paid, so the check after the Try does not fire for a
                    ' zero-amount closing.
                    SendCommand("5/" & nTipoPagamento & "/0.00////")
                    nTotPagamento = m_total_row_fiscal

                Else 'Se invece ho un prezzo incassato faccio un pagamento parziale con TIPO 1 che sono i contanti

                    System.Threading.Thread.Sleep(100)
                    nTotPagamento = nIncassato
                    ' Decimal.ToString follows the current culture, so the comma is forced to a
                    ' dot for the printer: 12,50 becomes 12.50.
                    Dim sTotPagamento As String = nIncassato.ToString.Replace(",", ".")
                    SendCommand(sTotPagamento & "H" & nTipoPagamento & "T")
                    SendCommand("5/" & nTipoPagamento & "/" & sTotPagamento & "////")

                End If

            Else 'Versione che parte da ProcessPagamento e opera la chiusura dei pagamenti con la lista pagamenti

                For Each rwPag As DataRow In dtPagamenti.Rows
                    System.Threading.Thread.Sleep(100)
                    ' Totale is read as text and converted implicitly to Decimal, using the
                    ' current culture's decimal separator.
                    nTotPagamento = nTotPagamento + rwPag("Totale").ToString
                    nTipoPagamento = rwPag("Codice").ToString
                    nTipoPagamento = getPagamentoRT(nTipoPagamento)
                    Dim nTotPagamentoDB As String = rwPag("Totale").ToString.Replace(",", ".")
                    'Gestione eventuale resto
                    Dim nRestoPagamentoDB As Decimal = CDec(rwPag("resto").ToString)

                    ' A type 5 payment that carries change is sent with a zero amount instead of
                    ' its Totale.
                    If nTipoPagamento = 5 And nRestoPagamentoDB > 0 Then
                        'Se pagamento elettronico e quindi resto dato su contanti eseguo normale pagamento senza incasso
                        SendCommand("5/" & nTipoPagamento & "/0.00////")
                    Else
                        'Pagamento semplice con importo senza il resto
                        SendCommand("5/" & nTipoPagamento & "/" & nTotPagamentoDB & "////")
                    End If

                    ' This is called after every payment row, not once at the end.
                    axonSF20_NET.PrintFullTicket()
                Next rwPag

            End If


        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolResult = False

        End Try

        'Controllo che il totale delle righe sia uguale al totale dei pagamenti
        If m_total_row_fiscal > 0 And nTotPagamento < m_total_row_fiscal Then
            MsgBox("Attenzione, errore calcolo righe/pagamenti!" & vbCrLf & vbCrLf & "Totale Pagamenti: " & nTotPagamento & " - Totale Righe: " & m_total_row_fiscal, MsgBoxStyle.Critical)
            'Lancio un pagamento obbligatorio senza importo
            SendCommand("5/1/0.00////")
        End If

        ' This closes the connection without the m/ command that NoFiscalClose sends. With a payment
        ' list each row was printed in the loop, so the ticket left here is empty.
        If MicrelecClose() = False And dtPagamenti.Rows.Count = 0 Then bolResult = False

        Return bolResult

    End Function

    ''' <param name="sText">Testo da stampare</param>
    ''' <param name="bolUpperCase">True stampa maiuscolo, false normal</param>
    Public Function FiscalPrintRowSell(nQnt As Integer, sText As String, nPrice As String, Optional nSconto As String = "0", Optional nReparto As Integer = 1, Optional bolReso As Boolean = False, Optional bolUpperCase As Boolean = True) As Boolean

        Dim bolResult As Boolean = True

        If bolUpperCase = True Then sText = sText.ToUpper
        If nReparto < 1 Then nReparto = 1

        ' The price is rounded to two decimals in the current culture's format before it is parsed
        ' below.
        nPrice = FormatNumber(nPrice, 2)

        Try

            sText = getDescrizioneArticolo(sText)

            Dim sPrice As String = Replace(Math.Abs(CDec(nPrice)).ToString, ",", ".").ToString
            ' The quantity is sent with two decimals and a dot, so 2 becomes 2.00.
            Dim sQnt As String = FormatNumber(nQnt, 2, TriState.UseDefault, TriState.UseDefault, TriState.False).ToString.Replace(",", ".")

            'Comando 3 impacco articolo
            'get syntax 3/s/descrizione/00000000000 =25 caratteri e price prezzo incluso
            'Prezzo negativo non salvo articolo
            'se price negativo lo tratto come reso

            If nReparto > 0 Then

                If CDbl(nPrice) >= 0 Then
                    SendCommand("3/S/" & sText & "//" & sQnt & "/" & sPrice & "/" & nReparto & "//")
                    ' FiscalClose checks this running total against the payments. For example, 2 x
                    ' 3.50 adds 7.00.
                    m_total_row_fiscal += nQnt * CDbl(nPrice)
                Else
                    ' A negative price is sent as a separate command with its absolute value, and
                    ' the quantity is not used. So -3.50 with quantity 2 sends 3.50 once and
                    ' lowers the running total by 3.50.
                    Dim sPriceAbs As String = FormatNumber(Math.Abs(CDec(nPrice)), 2, TriState.UseDefault, TriState.UseDefault, TriState.False).ToString.Replace(",", ".") '1 = smerce, nPrice negativo per reso
                    SendCommand("4/" & sPriceAbs & "///0/1/1/")
                    m_total_row_fiscal -= Math.Abs(CDec(nPrice))
                End If

            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolResult = False

        End Try

        Return bolResult

    End Function

    ''' <param name="sText">Testo da stampare</param>
    ''' <param name="bolUpperCase">True stampa maiuscolo, false normal</param>
    ''' <param name="nAlignment">0 = normale, 1 = centrato, 2 allinea a destra</param>
    Public Function FiscalPrintRowNoFiscal(sText As String, Optional bolUpperCase As Boolean = True, Optional nAlignment As Integer = 0, Optional bolProgressivo As Boolean = False) As Boolean

        Dim bolResult As Boolean = True

        If bolUpperCase = True Then sText = sText.ToUpper

        Try

            ' "/" separates the command's fields, and a printed line holds m_com_row_line characters.
            sText = Left(sText.Replace("/", "-"), Me.m_com_row_line)
            If nAlignment = 1 Then sText = Space((Me.m_com_row_line - sText.Length) / 2) & sText
            If nAlignment = 2 Then sText = Space(Me.m_com_row_line - sText.Length) & sText

            SendCommand("7/1/1/" & sText & "/")

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolResult = False

        End Try

        Return bolResult

    End Function

    Public Function FiscalPrintRowBarcode(sText As String, Optional nAlignment As Integer = 0) As Boolean

        Dim bolResult As Boolean = True

        Try

            ' This calls the driver directly, so its exceptions reach this Catch and not the one
            ' in SendCommand.
            axonSF20_NET.LoadSingleTicketCommand("[/10/3/2/67/12/8033706780046")

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolResult = False

        End Try

        Return bolResult

    End Function

    Public Function ReportGiornalieri(sTipo As String) As Boolean

        Dim bolResult As Boolean = True
        Dim strReply As String = String.Empty

        If Me.MicrelecOpen = False Then Return False

        Try

            ' The codes are compared case-sensitively. Any other value sends nothing and still
            ' returns True.
            If sTipo = "REP" Then SendCommand("x/5///")
            If sTipo = "FIN" Then SendCommand("x/2///")
            If sTipo = "IVA" Then SendCommand("x/4///")

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolResult = False

        End Try

        If MicrelecClose() = False Then bolResult = False

        Return bolResult

    End Function

    Public Function ReadDGFE(sData1 As Date, sData2 As Date, Optional nDalNumero As Integer = 0, Optional nAlNumero As Integer = 0) As Boolean

        Dim bolResult As Boolean = True

        If Me.MicrelecOpen = False Then Return False

        Try

            If nDalNumero > 0 And nAlNumero > 0 Then

                SendCommand("@/3/1/10/" & nDalNumero & "/" & nAlNumero & "/" & sData1.ToString("ddMMyy") & "/" & sData2.ToString("ddMMyy") & "/1")

            Else

                SendCommand("@/3/1/10/0/0/" & sData1.ToString("ddMMyy") & "/" & sData2.ToString("ddMMyy") & "/1")

            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolResult = False

        End Try

        If MicrelecClose() = False Then bolResult = False

        Return bolResult

    End Function

End Class
