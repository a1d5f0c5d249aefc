''' <summary>
''' Drives a cash-register printer by sending text command strings over a TCP socket or a serial
''' port, chosen in the constructor from m_RegCassaName, m_RegCassaCom and m_RegBaundRate. Every
''' public operation writes through SendCommand. Standalone operations wrap their commands in
''' XonXoffOpen and XonXoffClose. Receipts span several calls: FiscalOpen or NoFiscalOpen open the
''' link and leave it open, row methods send lines, and FiscalClose or NoFiscalClose close it.
''' Fiscal rows are summed in m_total_row_fiscal, which FiscalClose checks against the payments it
''' sends, and several commands gain a leading "=" when the port is 1471.
''' </summary>
Public Class clsXonXoff

    ''' <summary>
    ''' The serial port object is created once with the instance and reopened on each XonXoffOpen,
    ''' while the socket is created lazily and replaced whenever it is not connected.
    ''' </summary>
    Private oSerial As New IO.Ports.SerialPort
    Private oSocket As System.Net.Sockets.Socket

    ''' <summary>
    ''' Printable width used to pad centred, right-aligned and sale rows; NoFiscalPrintRow truncates
    ''' to a fixed 48, so changing this value without that limit lets rows outgrow the padding.
    ''' </summary>
    Public m_com_row_line As Integer = 48
    ''' <summary>
    ''' Holds "ETH" or "COM"; open, close and send each branch on this exact string, so any other
    ''' value makes them send nothing.
    ''' </summary>
    Public m_comunication_type = "COM"

    Public m_ip As String = ""
    ''' <summary>
    ''' Also compared with 1471 by several commands to decide whether to send a leading "="; in COM
    ''' mode the constructor leaves it at "23", so those extra commands go out only over Ethernet
    ''' unless a caller sets it.
    ''' </summary>
    Public m_ip_port As String = "23"

    Public m_com_port As String = "COM1"
    Public m_com_baund_rate As String = "9600"

    ''' <summary>
    ''' Terminator appended after quoted text for non-fiscal lines inside a fiscal receipt
    ''' (FiscalPrintRowNoFiscal with alignment 0, and the description after a discount).
    ''' </summary>
    Public m_chr_no_fiscal As String = "@"
    ''' <summary>
    ''' Running total of fiscal sale rows. FiscalOpen resets it, FiscalPrintRowSell changes it, and
    ''' FiscalClose compares it with the payments.
    ''' </summary>
    Private m_total_row_fiscal As Decimal = 0

    ''' <summary>
    ''' The same two globals hold either an IP address and TCP port or a COM port name and baud
    ''' rate; only the two listed names, compared case-insensitively, select Ethernet, and any other
    ''' name selects serial.
    ''' </summary>
    Public Sub New()
        If UCase(m_RegCassaName) = "XON/XOFF ETHERNET" Or UCase(m_RegCassaName) = "XON/XOFF" Then
            m_comunication_type = "ETH"
            m_ip = m_RegCassaCom
            m_ip_port = m_RegBaundRate
        Else
            m_comunication_type = "COM"
            m_com_port = m_RegCassaCom
            m_com_baund_rate = m_RegBaundRate
        End If
    End Sub

    ''' <summary>
    ''' Returns False after showing a message when the host does not answer a ping or when
    ''' connecting or opening throws; an already connected socket or open serial port is reused, so
    ''' repeated calls within a receipt do not reconnect.
    ''' </summary>
    Private Function XonXoffOpen() As Boolean
        XonXoffOpen = True
        Try
            If m_comunication_type = "ETH" Then
                ' Pinging first avoids waiting on a TCP connect timeout when the printer is
                ' unreachable; TestAdressIP tries up to three times.
                If TestAdressIP(m_ip) = False Then
                    MsgBoxExt("Errore comunicazione stampante fiscale (" & m_ip & ")", True, True, False, Nothing, False, False)
                    Return False
                End If
                If oSocket Is Nothing OrElse oSocket.Connected = False Then
                    oSocket = New System.Net.Sockets.Socket(Net.Sockets.AddressFamily.InterNetwork, Net.Sockets.SocketType.Stream, Net.Sockets.ProtocolType.Tcp)
                    ' The string port is converted implicitly to an integer; a non-numeric value
                    ' throws and lands in the Catch.
                    oSocket.Connect(m_ip, m_ip_port)
                End If
            End If
            If m_comunication_type = "COM" Then
                ' PortName cannot be changed while a SerialPort is open, so settings are applied
                ' only before Open, and a change of port or baud takes effect after a close.
                If oSerial.IsOpen = False Then
                    oSerial.BaudRate = CInt(m_com_baund_rate)
                    oSerial.PortName = m_com_port
                    oSerial.Open()
                End If
            End If
        Catch ex As Exception
            ' The half-built socket is closed so the next call creates a new one instead of
            ' reusing a failed instance.
            If m_comunication_type = "ETH" AndAlso oSocket IsNot Nothing Then oSocket.Close()
            MsgBoxExt(ex.Message, True, True, False, Nothing, False, False)
            XonXoffOpen = False
        End Try
    End Function

    ''' <summary>
    ''' Closing the socket makes the next XonXoffOpen see Connected = False and build a fresh
    ''' connection; closing the serial port makes the next open reapply the settings.
    ''' </summary>
    Private Function XonXoffClose() As Boolean
        XonXoffClose = True
        Try
            If m_comunication_type = "ETH" Then
                oSocket.Close()
            End If
            If m_comunication_type = "COM" Then
                oSerial.Close()
            End If
        Catch ex As Exception
            MsgBoxExt(ex.Message, True, True, False, Nothing, False, False)
            XonXoffClose = False
        End Try
    End Function

    ''' <summary>
    ''' Send errors are shown here and not rethrown, so callers' Catch blocks and their True/False
    ''' results reflect only exceptions raised before the send, such as while formatting values.
    ''' </summary>
    Private Sub SendCommand(ByVal sCommand As String)
        If m_comunication_type = "ETH" Then
            Dim nByteSend As Integer
            Try
                Dim sendText = System.Text.Encoding.Default.GetBytes(sCommand)
                nByteSend = oSocket.Send(sendText)
                ' The 25 ms pause after each Ethernet send spaces consecutive commands; the serial
                ' branch has no pause.
                System.Threading.Thread.Sleep(25)
            Catch ex As Exception
                MsgBoxExt(ex.Message, True, False, False, Nothing, False, False)
            End Try
        End If
        If m_comunication_type = "COM" Then
            Try
                oSerial.Write(sCommand)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Does not open or close the link, so it only reaches the printer between an open call such as
    ''' NoFiscalOpen or FiscalOpen and the matching close; sBarcode is late-bound, so a value
    ''' without ToUpper throws and the result is False.
    ''' </summary>
    Public Function StampaBarcode(ByVal sBarcode As Object) As Boolean
        StampaBarcode = True
        Try
            SendCommand("" & Chr(34) & sBarcode.ToUpper & Chr(34) & "3Z")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            StampaBarcode = False
        End Try
    End Function

    ''' <summary>
    ''' Sends both display lines in one command, each quoted and tagged "1%" or "2%"; because it
    ''' opens and closes the link itself, calling it in the middle of a receipt closes the link that
    ''' FiscalOpen or NoFiscalOpen left open.
    ''' </summary>
    Public Function setDiplay(ByVal sRiga1 As String, ByVal sRiga2 As String, Optional bolUpper As Boolean = True) As Boolean
        setDiplay = True
        Dim sCommandString As String = String.Empty
        If XonXoffOpen() = False Then
            Return False
        End If
        If bolUpper = True Then sRiga1 = sRiga1.ToUpper
        If bolUpper = True Then sRiga2 = sRiga2.ToUpper
        Try
            SendCommand(Chr(34) & sRiga1 & Chr(34) & "1%" & Chr(34) & sRiga2 & Chr(34) & "2%")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            setDiplay = False
        End Try
        XonXoffClose()
    End Function

    ''' <summary>
    ''' Opens, sends "a" then "K", and closes; CashOpen, CashFiscalClose, CashFiscalReg1,
    ''' CashReadFiscalClose and ReportGiornalieri share this open-send-close pattern and return
    ''' False only when opening fails or an exception escapes.
    ''' </summary>
    Public Function setClear() As Boolean
        setClear = True
        Dim sCommandString As String = String.Empty
        If XonXoffOpen() = False Then
            Return False
        End If
        Try
            SendCommand("a")
            SendCommand("K") 'RESET
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            setClear = False
        End Try
        XonXoffClose()
    End Function

    ''' <summary>
    ''' Same open-send-close pattern as setClear, with "=" inserted between "K" and "a" only when
    ''' m_ip_port is 1471.
    ''' </summary>
    Public Function CashOpen() As Boolean
        CashOpen = True
        If XonXoffOpen() = False Then
            Return False
        End If
        Try
            SendCommand("K")
            If m_ip_port = 1471 Then SendCommand("=") 'HO CAMBIATO LA STRINGA DI CARICO: BISOGNA MANDARE QUESTO PRIMA DI TUTTO
            SendCommand("a")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            CashOpen = False
        End Try
        XonXoffClose()
    End Function

    Public Function CashChangeData(ByVal sData As String) As Boolean
        CashChangeData = True
        Dim sCommandString As String = String.Empty
        If XonXoffOpen() = False Then
            Return False
        End If
        Try
            SendCommand("K")
            ' Dots become colons so times written as "HH.mm" parse with CDate; an unparsable
            ' string throws, the Catch returns False and the success message is skipped.
            sData = Replace(sData, ".", ":")
            ' The format yields day, month, two-digit year, hour and minute as ten digits, which
            ' are quoted and followed by "D".
            sCommandString = CDate(sData).ToString("ddMMyyHHmm")
            If sCommandString.Length = 10 Then
                SendCommand(Chr(34) & sCommandString & Chr(34) & "D")
            Else
                MsgBox("Attenzione, data non valida!", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            CashChangeData = False
        End Try
        If CashChangeData = True Then
            MsgBox("Data impostata con successo.", MsgBoxStyle.Information)
        End If
        XonXoffClose()
    End Function

    ''' <summary>
    ''' With both numbers above zero the command uses the start date plus the two numbers and
    ''' ignores sDataAl; otherwise it uses both dates. The result stays True after a successful open
    ''' even when the dates are rejected, since only the message reports it.
    ''' </summary>
    Public Function CashReadDGFE(ByVal sDataDal As String, ByVal sDataAl As String, Optional ByVal nDalNumero As Integer = 0, Optional ByVal nAlNumero As Integer = 0) As Boolean
        CashReadDGFE = True
        Dim sData As String = String.Empty
        Dim sCommandString As String = String.Empty
        If XonXoffOpen() = False Then
            Return False
        End If
        SendCommand("K")
        If IsDate(sDataDal) And IsDate(sDataAl) Then
            '"260418260418"5w
            If nDalNumero > 0 And nAlNumero > 0 Then
                ' Numbers are zero-padded to four digits, e.g. 7 and 12 become "0007" and "0012";
                ' values above 9999 produce more digits.
                sCommandString = Chr(34) & CDate(sDataDal).ToString("ddMMyy") & Format(nDalNumero, "0000") & Format(nAlNumero, "0000") & Chr(34) & "6w"
                SendCommand(sCommandString)
            Else
                sCommandString = Chr(34) & CDate(sDataDal).ToString("ddMMyy") & CDate(sDataAl).ToString("ddMMyy") & Chr(34) & "5w"
                SendCommand(sCommandString)
            End If
            MsgBoxExt("Comando Lettura DGFE invato con successo!" & vbCrLf & vbCrLf & sCommandString, True, True, False, Nothing, False, False)
        Else
            MsgBoxExt("Attenzione, date passate non valide!", False, False, False, Nothing, False, False)
        End If
        XonXoffClose()
    End Function

    ''' <summary>
    ''' Prints a cancellation note as a non-fiscal document between "j" and "J", with centred header
    ''' and footer via NoFiscalPrintRow; a non-numeric sImporto makes FormatNumber throw, so the
    ''' slip stops before "J" and the result is False.
    ''' </summary>
    Public Function CashFiscalDelete(ByVal sImporto As String, Optional sOperatore As String = "") As Boolean
        CashFiscalDelete = True
        If XonXoffOpen() = False Then
            Return False
        End If
        Try
            SendCommand("K")
            SendCommand("j")
            NoFiscalPrintRow("** ANNULLA DOCUMENTO **", 1)
            NoFiscalPrintRow(String.Empty, 0)
            ' Now() is turned into text with the current culture's date and time format.
            NoFiscalPrintRow("DATA: " & Now(), 0)
            NoFiscalPrintRow(String.Empty, 0)
            NoFiscalPrintRow("IMPORTO: " & FormatNumber(sImporto, 2), 0)
            NoFiscalPrintRow(String.Empty, 0)
            If sOperatore <> String.Empty Then
                NoFiscalPrintRow("OPERATORE: " & sOperatore.ToUpper, 0)
                NoFiscalPrintRow(String.Empty, 0)
            End If
            NoFiscalPrintRow("** FINE OPERAZIONE **", 1)
            SendCommand("J")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            CashFiscalDelete = False
        End Try
        XonXoffClose()
    End Function

    Public Function CashFiscalClose() As Boolean
        CashFiscalClose = True
        If XonXoffOpen() = False Then
            Return False
        End If
        Try
            SendCommand("K")
            SendCommand("z")
            SendCommand("1F")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            CashFiscalClose = False
        End Try
        XonXoffClose()
    End Function

    Public Function CashFiscalReg1() As Boolean
        CashFiscalReg1 = True
        If XonXoffOpen() = False Then
            Return False
        End If
        Try
            SendCommand("c")
            SendCommand("K")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            CashFiscalReg1 = False
        End Try
        XonXoffClose()
    End Function

    Public Function CashReadFiscalClose() As Boolean
        CashReadFiscalClose = True
        If XonXoffOpen() = False Then
            Return False
        End If
        Try
            SendCommand("1f")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            CashReadFiscalClose = False
        End Try
        XonXoffClose()
    End Function

    ''' <summary>
    ''' Leaves the link open for the rows that follow; NoFiscalClose sends "J" and closes it, so
    ''' each successful NoFiscalOpen pairs with one NoFiscalClose.
    ''' </summary>
    Public Function NoFiscalOpen() As Boolean
        NoFiscalOpen = True
        If XonXoffOpen() = False Then
            Return False
        End If
        Try
            SendCommand("K")
            SendCommand("j")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            NoFiscalOpen = False
        End Try
    End Function

    ''' <summary>
    ''' Does not reopen the link, so it relies on NoFiscalOpen having run first.
    ''' </summary>
    Public Function NoFiscalClose() As Boolean
        NoFiscalClose = True
        Try
            SendCommand("J")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            NoFiscalClose = False
        End Try
        XonXoffClose()
    End Function

    ''' <summary>
    ''' Text is cut to 48 characters before padding; alignment 1 centres with (width - length) / 2
    ''' leading spaces, 2 right-aligns, and any other value sends nothing. Example: a 20-character
    ''' line centred gets (48 - 20) / 2 = 14 spaces, while for 21 characters 27 / 2 = 13.5 is
    ''' converted to Integer by rounding to even, giving 14.
    ''' </summary>
    Public Function NoFiscalPrintRow(ByVal sText As String, Optional ByVal nAlignment As Integer = 0, Optional ByVal nFont As Integer = 1) As Boolean
        NoFiscalPrintRow = True
        If sText.Length > 48 Then
            sText = Mid(sText, 1, 48)
        End If
        Try
            If nAlignment = 0 Then SendCommand("" & Chr(34) & sText & Chr(34) & "@")
            If nAlignment = 1 Then SendCommand("" & Chr(34) & Space(((m_com_row_line - sText.Length) / 2)) & sText & Chr(34) & "@")
            If nAlignment = 2 Then SendCommand("" & Chr(34) & Space((m_com_row_line - sText.Length)) & sText & Chr(34) & "@")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            NoFiscalPrintRow = False
        End Try
    End Function

    ''' <summary>
    ''' Builds one line with quantity, description and the price pushed to the right edge, leaving
    ''' out the "n X " prefix when nQnt is 0. Example: 2, "PIZZA", 7.5 gives "2 X PIZZA" (9
    ''' characters), 48 - 9 - 4 = 35 spaces, then the 4-character price. Text that is too long gives
    ''' Space a negative count, which throws, and the result is False; m_total_row_fiscal is not
    ''' changed here.
    ''' </summary>
    Public Function NoFiscalPrintRowSell(ByVal nQnt As Integer, ByVal sText As String, ByVal nPrice As Decimal, Optional bolUpperCase As Boolean = True, Optional ByVal nFont As Integer = 1) As Boolean
        NoFiscalPrintRowSell = True
        Dim sRowText As String = String.Empty
        Dim sRowPrice As String = ""
        Dim sRowQnt As String = ""
        sRowPrice = FormatNumber(nPrice, 2)
        sRowQnt = nQnt.ToString
        If bolUpperCase = True Then sText = sText.ToUpper
        Try
            If nQnt = 0 Then
                sRowText = sText & Space(m_com_row_line - sText.Length - sRowPrice.Length) & sRowPrice
            Else
                sRowText = sRowQnt & " X " & sText & Space(m_com_row_line - (sRowQnt & " X " & sText).Length - sRowPrice.Length) & sRowPrice
            End If
            SendCommand("" & Chr(34) & sRowText & Chr(34) & "@")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            NoFiscalPrintRowSell = False
        End Try
    End Function

    ''' <summary>
    ''' Queries the Attività table and prints a centred header block per row: IntestazioneStampa or,
    ''' when empty, Ragione, then holder, address and postal line, with phone and VAT number only
    ''' when present. It sends through NoFiscalPrintRow without opening the link, so it needs an
    ''' open session.
    ''' </summary>
    Public Sub NoFiscalPrintIntestazioneAzienda()
        Dim dtAttivit As DataTable = getDataTable("SELECT * FROM Attività", "Table", Nothing, True)
        Dim sAttività As String = String.Empty
        For Each row As DataRow In dtAttivit.Rows
            sAttività = row("IntestazioneStampa").ToString.ToUpper
            If sAttività = String.Empty Then sAttività = row("Ragione").ToString.ToUpper
            NoFiscalPrintRow(sAttività, 1)
            NoFiscalPrintRow(row("intestatario").ToString.ToUpper, 1)
            NoFiscalPrintRow(row("indirizzo").ToString.ToUpper, 1)
            NoFiscalPrintRow(row("cap").ToString.ToUpper & " " & row("citta").ToString.ToUpper & " (" & row("provincia").ToString.ToUpper & ")", 1)
            If row("Telefono").ToString <> String.Empty Then
                NoFiscalPrintRow("TEL. " & row("Telefono").ToString.ToUpper, 1)
            End If
            If row("PartitaIva").ToString <> String.Empty Then
                NoFiscalPrintRow("P.IVA " & row("PartitaIva").ToString.ToUpper, 1)
            End If
        Next
        dtAttivit.Dispose()
    End Sub

    ''' <summary>
    ''' The row total is reset before opening, so a failed open still leaves it at zero; the link
    ''' stays open for FiscalPrintRowSell and FiscalPrintRowNoFiscal and is closed by FiscalClose.
    ''' </summary>
    Public Function FiscalOpen() As Boolean
        FiscalOpen = True
        m_total_row_fiscal = 0
        If XonXoffOpen() = False Then
            Return False
        End If
        Try
            SendCommand("K")
            SendCommand("c")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            FiscalOpen = False
        End Try
    End Function

    ''' <summary>
    ''' Strips separators, spaces and the euro sign to give the digit strings placed before "H" in
    ''' payment commands, e.g. "12.50" or "12,50" becomes "1250", which relies on the value having
    ''' exactly two decimals.
    ''' </summary>
    Private Function getValueNumber(ByVal sValue As String) As String
        getValueNumber = String.Empty
        getValueNumber = sValue
        getValueNumber = Replace(getValueNumber, ",", "")
        getValueNumber = Replace(getValueNumber, ".", "")
        getValueNumber = Replace(getValueNumber, " ", "")
        getValueNumber = Replace(getValueNumber, "€", "")
    End Function

    ''' <summary>
    ''' Replaces accented vowels with plain ones and drops apostrophes, double quotes (which would
    ''' end the quoted printer text early) and the registered sign, then trims and cuts to
    ''' nMaxLenght, 36 by default; bolCompleteSpace pads with spaces up to that length.
    ''' </summary>
    Private Function getDescrizioneArticolo(ByVal sArticoloDescrizione As String, Optional ByVal nMaxLenght As Integer = 36, Optional ByVal bolCompleteSpace As Boolean = False) As String
        getDescrizioneArticolo = String.Empty
        sArticoloDescrizione = Replace(sArticoloDescrizione, "à", "a")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "è", "e")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "ì", "i")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "ò", "o")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "ù", "u")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "'", "")
        sArticoloDescrizione = Replace(sArticoloDescrizione, Chr(34), "")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "®", "")
        ' Removes "X " only where it starts a word, so "BOX MENU" stays as it is.
        sArticoloDescrizione = System.Text.RegularExpressions.Regex.Replace(sArticoloDescrizione, "\bX ", "")
        sArticoloDescrizione = Trim(sArticoloDescrizione)
        If sArticoloDescrizione.Length > nMaxLenght Then
            sArticoloDescrizione = Mid(sArticoloDescrizione, 1, nMaxLenght)
        End If
        If bolCompleteSpace = True Then
            If sArticoloDescrizione.Length < nMaxLenght Then
                sArticoloDescrizione = sArticoloDescrizione & Space(nMaxLenght - sArticoloDescrizione.Length)
            End If
        End If
        Return sArticoloDescrizione
    End Function

    ''' <summary>
    ''' Sends payment commands for the open receipt and closes the link. nIDPagamento -1 opens its
    ''' own link and sends a bare "1T". With no payment rows, a single payment of type
    ''' getPagamentoRT(nIDPagamento) is sent, without an amount when nIncassato is 0 and with it
    ''' otherwise. With rows, one command per row is sent and the amounts summed. Afterwards, when
    ''' rows exceed payments, a warning is shown and a bare total with the last payment type is
    ''' sent.
    ''' </summary>
    Public Function FiscalClose(ByRef dtPagamenti As DataTable, Optional nIDPagamento As Integer = 0, Optional nIncassato As Decimal = 0) As Boolean
        Dim nTipoPagamento As Integer = 0
        FiscalClose = True
        Dim nTotalPagamenti As Decimal = 0
        If nIDPagamento = -1 Then 'PER CHIUDERE IL LAVORO NELLA STAMPANTE, MA NECESSITO DI UNA AZIONE NON SUGGESTIVA PER LASCIARE LIBERA SCELTA AL CLIENTE
            If XonXoffOpen() = False Then
                Return False
            End If
            SendCommand("K")
            If m_ip_port = 1471 Then SendCommand("=")
            SendCommand("1T")
            SendCommand("K")
            XonXoffClose()
            Return True
        End If
        ' Rounds the amount to two decimals through FormatNumber's string, e.g. 10.456 becomes
        ' 10.46.
        nIncassato = FormatNumber(nIncassato, 2)
        ' A Nothing table is replaced, through ByRef, with an empty one holding the three expected
        ' columns, so the caller gets it back and the single-payment branch is taken.
        If dtPagamenti Is Nothing Then
            dtPagamenti = New DataTable
            dtPagamenti.Columns.Add("Codice", System.Type.GetType("System.String"))
            dtPagamenti.Columns.Add("Totale", System.Type.GetType("System.Decimal"))
            dtPagamenti.Columns.Add("Resto", System.Type.GetType("System.Decimal"))
        End If
        Try
            If dtPagamenti Is Nothing Or dtPagamenti.Rows.Count = 0 Then
                nTipoPagamento = CInt(nIDPagamento)
                nTipoPagamento = getPagamentoRT(nTipoPagamento)
                'QUANTO NON VI E UN DETTAGLIO PAGAMENTI, ALLORA IPOTIZZO UN SOLO PAGAMENTO RENDENDOLO QUELLO DOMINANTE
                If nIncassato = 0 Then
                    Threading.Thread.Sleep(100)
                    If m_ip_port = 1471 Then SendCommand("=")
                    SendCommand(nTipoPagamento & "T")
                    ' Without an amount the payment is assumed to equal the row total, which keeps
                    ' the check after the Try from firing.
                    nTotalPagamenti = m_total_row_fiscal
                Else
                    Threading.Thread.Sleep(100)
                    nTotalPagamenti = nIncassato
                    ' By default the amount is sent as bare digits, e.g. 25 becomes "2500"; when
                    ' the port is 1471 it is sent as a decimal with any comma replaced by a dot,
                    ' e.g. "25.00".
                    Dim sCasseValue As String = getValueNumber(nIncassato.ToString("0.00"))
                    If m_ip_port = 1471 Then sCasseValue = Replace(Math.Abs(nIncassato), ",", ".")
                    If m_ip_port = 1471 Then SendCommand("=")
                    SendCommand(sCasseValue & "H" & nTipoPagamento & "T")
                End If
            Else
                For Each row As DataRow In dtPagamenti.Rows
                    Threading.Thread.Sleep(100)
                    ' Totale is summed through its string form, so a DBNull value fails conversion
                    ' and the Catch returns False.
                    nTotalPagamenti = nTotalPagamenti + row("Totale").ToString
                    nTipoPagamento = CInt(row("Codice").ToString)
                    nTipoPagamento = getPagamentoRT(nTipoPagamento)
                    Dim sCash As String = getValueNumber(CDec(row("Totale").ToString).ToString("0.00"))
                    If m_ip_port = 1471 Then sCash = Replace(Math.Abs(CDec(row("Totale").ToString)), ",", ".")
                    ' DataRow column lookup ignores case, so "resto" finds the "Resto" column.
                    Dim nCashResto As Decimal = CDec(row("resto").ToString)
                    If nTipoPagamento = 5 And nCashResto > 0 Then
                        'IN CASO DI VERSAMENTO E RESTO, NON INSERIRE L'IMPORTO (TOT 1, TOT 2, TOT 3...). GIACCHè IL RESTO LO DA IN AUTOMATIZZATA
                        If m_ip_port = 1471 Then SendCommand("=")
                        SendCommand(nTipoPagamento & "T")
                    Else
                        If m_ip_port = 1471 Then SendCommand("=")
                        SendCommand(sCash & "H" & nTipoPagamento & "T")
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            FiscalClose = False
        End Try
        'SE IL DOC è IN FISCALE ED OVVIAMENTE VIENE INSERITO QUALCOSA
        '(IN MODO CHE IL TOTALE IDENTIFICATO IN REGISTRAZIONE SIANO
        'INFERIORI AL TOTALE DEL LAVORO) CHIUDO SENZA TOTALIZZARE
        'PER DARE LA POSSIBILITà A CHI HA EFFETTUATO IL DOCUMENTO FISCALE
        'DI TOTALIZZARLO (IN QUSTO CASO VIENE DATO UNA  GRANA IMMAGINANDO
        'UNO SCONTINO A MACCHINA APERTA
        If m_total_row_fiscal > 0 And nTotalPagamenti < m_total_row_fiscal Then
            MsgBox("Attenzione, errore calcolo righe/pagamenti!" & vbCrLf & vbCrLf & "Totale Pagamenti: " & nTotalPagamenti & " - Totale Righe: " & m_total_row_fiscal, MsgBoxStyle.Critical)
            If m_ip_port = 1471 Then SendCommand("=")
            SendCommand(nTipoPagamento & "T")
        End If
        XonXoffClose()
    End Function

    ''' <summary>
    ''' Price is formatted to two decimals, optionally passed to getScontoValue, and sent as "0"
    ''' plus its digits, e.g. 7,50 becomes "0750", or as "7.50" when the port is 1471. Zero or
    ''' positive prices are sales, or returns when bolReso is set; negative prices become a discount
    ''' command followed by the description as a non-fiscal line unless the text is "SCONTO".
    ''' </summary>
    Public Function FiscalPrintRowSell(ByVal nQnt As Integer, ByVal sText As String, ByVal nPrice As String, Optional ByVal nSconto As Integer = 0, Optional ByVal nReparto As Integer = 1, Optional ByVal bolReso As Boolean = False, Optional bolUpperCase As Boolean = True) As Boolean
        FiscalPrintRowSell = True
        If bolUpperCase = True Then sText = sText.ToUpper
        ' Department values below 1 become 1, so the nReparto > 0 test below always passes.
        If nReparto < 1 Then nReparto = 1
        nPrice = FormatNumber(nPrice, 2)
        Try
            ' The description is cleaned and cut to 36 characters before any command is built.
            sText = getDescrizioneArticolo(sText)
            If nSconto > 0 Then
                nPrice = getScontoValue(nPrice, nSconto)
            End If
            Dim sPrice As String = "0" & Replace(Math.Abs(CDec(nPrice)), ",", "")
            If m_ip_port = 1471 Then sPrice = Replace(Math.Abs(CDec(nPrice)), ",", ".")
            If nReparto > 0 Then
                If nPrice >= 0 Then
                    If bolReso = False Then
                        ' Example: quantity 2 at 7.50 adds 15.00 to the running total.
                        SendCommand("" & Chr(34) & sText & Chr(34) & "" & nQnt & "*" & sPrice & "H" & nReparto & "R")
                        '*******************************************************************************************************
                        'APPUNTO DI CUI ANCORA NON SAPEVO QUAL'ERA IL PROBLEMA
                        'NON FUNZIONAVA PER GLI SCONTI PERCHè NELL'IMPORTO E MINORE DI ZERO QUINDI NON INCREMENTAVA IL VALORE CHE 
                        'POI VIENE USATO PER CHIUDERE IL FISCALE LANCIANDO IL COMANDO DI PAGAMENTI
                        '***********************************************************************************************************
                        m_total_row_fiscal = m_total_row_fiscal + (nQnt * nPrice)
                    Else
                        SendCommand("" & Chr(34) & sText & Chr(34) & "9M" & sPrice & "H" & nReparto & "R")
                        ' A return subtracts quantity times price, e.g. 1 at 4.00 lowers the total
                        ' by 4.00.
                        m_total_row_fiscal = m_total_row_fiscal - (nQnt * nPrice)
                    End If
                Else
                    SendCommand("=00" & sPrice & "H4M")
                    If sText.ToUpper <> "SCONTO" Then SendCommand("" & Chr(34) & sText & Chr(34) & "" & m_chr_no_fiscal)
                    ' A discount lowers the total by its absolute value once, regardless of nQnt;
                    ' e.g. -3.00 subtracts 3.00.
                    m_total_row_fiscal = m_total_row_fiscal - Math.Abs(CDec(nPrice))
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            FiscalPrintRowSell = False
        End Try
    End Function

    ''' <summary>
    ''' Alignment 0 ends the line with m_chr_no_fiscal, while 1 and 2 pad to m_com_row_line as in
    ''' NoFiscalPrintRow and end with "@". Nothing is truncated, so with alignment 1 or 2 a line
    ''' longer than the width makes Space throw and the result is False.
    ''' </summary>
    Public Function FiscalPrintRowNoFiscal(ByVal sText As String, Optional bolUpperCase As Boolean = True, Optional nAlignment As Integer = 0,
                                           Optional bolProgressivo As Boolean = False) As Boolean
        FiscalPrintRowNoFiscal = True
        If bolUpperCase = True Then sText = sText.ToUpper
        Try
            If nAlignment = 0 Then SendCommand("" & Chr(34) & sText & Chr(34) & "" & m_chr_no_fiscal & "")
            If nAlignment = 1 Then SendCommand("" & Chr(34) & Space(((m_com_row_line - sText.Length) / 2)) & sText & Chr(34) & "@")
            If nAlignment = 2 Then SendCommand("" & Chr(34) & Space((m_com_row_line - sText.Length)) & sText & Chr(34) & "@")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            FiscalPrintRowNoFiscal = False
        End Try
    End Function

    ''' <summary>
    ''' Pings up to nTestCount times, sleeping 200 ms after each failure including the last; with
    ''' the default 3, an unreachable host costs three ping timeouts plus 600 ms. An exception
    ''' thrown by Ping propagates to XonXoffOpen's Catch.
    ''' </summary>
    Private Function TestAdressIP(ByVal sIp As String, Optional ByVal nTestCount As Integer = 3) As Boolean
        Dim nTestIP As Integer = 0
        If sIp = String.Empty Then Return False
        Do
            nTestIP = nTestIP + 1
            If My.Computer.Network.Ping(sIp) = True Then
                Exit Do
            End If
            Threading.Thread.Sleep("200")
            If nTestIP = nTestCount Then
                Return False
            End If
        Loop
        Return True
    End Function

    ''' <summary>
    ''' "REP", "FIN" and "IVA", compared case-sensitively, send "1f", "2f" and "3f"; any other value
    ''' sends nothing and still returns True after opening and closing the link.
    ''' </summary>
    Public Function ReportGiornalieri(ByVal sTipo As String) As Boolean
        ReportGiornalieri = True
        Dim sData As String = String.Empty
        Dim sCommandString As String = String.Empty
        If XonXoffOpen() = False Then
            Return False
        End If
        Try
            If sTipo = "REP" Then
                SendCommand("1f")
            End If
            If sTipo = "FIN" Then
                SendCommand("2f")
            End If
            If sTipo = "IVA" Then
                SendCommand("3f")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            ReportGiornalieri = False
        End Try
        XonXoffClose()
    End Function

End Class
