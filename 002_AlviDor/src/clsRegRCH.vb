' Drives a fiscal cash register from the application, either by posting XML to the register's web
' service or by writing a command file that an external driver program reads. Each high-level
' method, such as opening a receipt, printing a line or closing with payments, queues one or more
' text commands through SendCommand and ends by flushing the queue with a second argument of True.
' A flush either goes to SendWebServer, which parses the printer's XML reply and reports errors,
' or writes scontrino.inp and starts the driver executable. The instance keeps the pending command
' buffer, the running receipt total and the communication timeout between calls, so a receipt's
' open, lines and close must go through the same object.
Imports System.IO
Imports System.IO.Ports
Imports System.Net
Imports System.IO.MemoryStream
Imports System.Xml
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' One instance holds a single pending command buffer and a single running line total, so
''' interleaving two receipts on the same object would mix their commands.
''' </summary>
Public Class clsRegRCH
    Dim oSerial As New System.IO.Ports.SerialPort
    Dim oSocket As System.Net.Sockets.Socket

    ''' <summary>
    ''' Selects the flush path in SendCommand: "ws" posts to the web service, anything else writes
    ''' the command file. The constructor switches it to "ecr" only for serial-port setups.
    ''' </summary>
    Private m_versione_send As String = "ws"
    ''' <summary>
    ''' Commands queued by SendCommand, each followed by CRLF, waiting for the next flush. It is
    ''' emptied after every web-service send and after a successful file send.
    ''' </summary>
    Private sEcrCommand As String = String.Empty

    ''' <summary>
    ''' Printable characters per row, used to pad text for centred and right-aligned rows and to
    ''' right-align prices.
    ''' </summary>
    Public m_com_row_line As Integer = 48
    Public m_comunication_type As String = "ETH"
    ''' <summary>
    ''' Milliseconds used as the HTTP request timeout. Several methods raise or lower it, and the
    ''' new value stays for every later send on this instance.
    ''' </summary>
    Public m_comunication_timeout As Integer = 15000
    Public m_ip As String = ""
    Public m_ip_port As String = "23"
    Public m_com_port As String = "COM1"
    Public m_com_baund_rate As String = "9600"
    ''' <summary>
    ''' Running total of the fiscal sale lines, reset by FiscalOpen, updated by FiscalPrintRowSell
    ''' and checked by FiscalClose against the payments.
    ''' </summary>
    Private m_total_row_fiscal As Decimal = 0.0

    ''' <summary>
    ''' Set after a successful web-service reply that carries lastZ and lastDocF, as
    ''' date;time;(lastZ+1);lastDocF. It keeps its previous value when those tags are absent.
    ''' </summary>
    Public m_result_fiscal_key As String = String.Empty
    ''' <summary>
    ''' Raw XML text of the last web-service reply, also shown in error messages and written to the
    ''' error log.
    ''' </summary>
    Public m_result_log As String = String.Empty

    Const WM_SYSCOMMAND As Integer = &H112
    Const SC_MAXIMIZE As Integer = &HF030

    Declare Auto Function SetParent Lib "user32.dll" (ByVal hWndChild As System.IntPtr, ByVal hWndNewParent As System.IntPtr) As Integer
    Declare Auto Function SendMessage Lib "user32.dll" (hWnd As IntPtr, Msg As Integer, wParam As Integer, lParam As Integer) As Integer

    ''' <summary>
    ''' Reads the register settings from shared configuration values. When the register name is one
    ''' of the two accepted names, the "COM" field is used as the IP address and the baud-rate field
    ''' as the port. The optional cash number is not read.
    ''' </summary>
    Sub New(Optional ByVal m_cassa_number As Integer = 1)
        If UCase(m_RegCassaName) = "RCH ETHERNET" Or UCase(m_RegCassaName) = "RCH" Then
            m_comunication_type = "ETH"
            m_ip = m_RegCassaCom
            m_ip_port = m_RegBaundRate
            ' A port name containing COM in the address field turns the setup into a serial one
            ' that is sent through the command file rather than the web service.
            If m_RegCassaCom.ToUpper.Contains("COM") Then
                m_comunication_type = "COM"
                m_versione_send = "ecr"
                m_com_port = m_RegCassaCom
                m_com_baund_rate = m_RegBaundRate
            End If
        Else
            m_comunication_type = "COM"
            m_com_port = m_RegCassaCom
            m_com_baund_rate = m_RegBaundRate
        End If
    End Sub

    ''' <summary>
    ''' Queues sCommand and returns False until bolSendECR is True, so callers build a batch with
    ''' plain calls and finish with one flushing call. A flush sends the whole buffer at once. The
    ''' return value is the web-service outcome, or True once the file is written and the driver
    ''' start has been attempted.
    ''' </summary>
    Public Function SendCommand(ByVal sCommand As String, Optional ByVal bolSendECR As Boolean = False) As Boolean
        Dim nCont As Integer = 1
        Dim sEcrFilePath As String

        ' Empty strings are not queued, so SendCommand("", True) only flushes what is already
        ' pending.
        If sCommand <> String.Empty Then sEcrCommand &= sCommand & vbCrLf

        If Not bolSendECR Then Return False

        ' SendWebServer clears the buffer itself, whatever the outcome.
        If m_versione_send.ToLower = "ws" Then
            Return SendWebServer(sEcrCommand)
        Else
            sEcrFilePath = m_Local_Dir_RegCassa & "RCH\scontrino.inp"

            ' The command file starts with a connection header. For network use this is "ip:port".
            ' For serial use it is the port number, the line "baud,N,8,1" and the line "n", for
            ' example "1", "9600,N,8,1", "n" for COM1 at 9600.
            If m_comunication_type = "ETH" Then sEcrCommand = m_ip & ":" & m_ip_port & vbCrLf & sEcrCommand
            If m_comunication_type = "COM" Then
                ' Stripping "COM" leaves only the number. Repeating this on a later flush leaves
                ' it unchanged, because the text no longer contains COM.
                m_com_port = m_com_port.ToUpper.Replace("COM", "")
                sEcrCommand = m_com_port & vbCrLf & Val(m_com_baund_rate) & ",N,8,1" & vbCrLf & "n" & vbCrLf & sEcrCommand
            End If

            Cursor.Current = Cursors.WaitCursor
            ' Tries the write up to four times, 500 ms apart. Each failure increments nCont from
            ' 1, and the fourth failure brings it to 5, which ends the loop. A successful write
            ' exits with nCont below 5.
            Do
                Try
                    My.Computer.FileSystem.WriteAllText(sEcrFilePath, sEcrCommand, False, Encoding.ASCII)
                Catch ex As Exception
                    nCont += 1
                    Thread.Sleep("500")
                    Continue Do
                End Try

                Exit Do
            Loop Until nCont = 5

            ' Reaching 5 means every attempt failed. The method returns here before the driver is
            ' started and before the buffer is cleared.
            If nCont = 5 Then
                MsgBoxExt("ERRORE CREAZIONE FILE SCONTRINO.INP", True, False, False, Nothing, False, False)
                Return False
            End If

            ' The driver executable is started without waiting for it to exit. A start failure is
            ' only shown to the user, and the method still returns True.
            Try : Process.Start(m_Local_Dir_RegCassa & "RCH\MULTIDRIVER_APP.exe")
            Catch ex As Exception : MsgBoxExt("RCH\MULTIDRIVER_APP.exe - " & ex.Message.ToUpper, True, False, False, Nothing, False, False)
            End Try

            ' The buffer is emptied only after the file has been written, so the next receipt
            ' starts with no queued commands.
            sEcrCommand = String.Empty
            Cursor.Current = Cursors.Default
            Return True
        End If

    End Function

#Region " Versione WebServer "
    ''' <summary>
    ''' Wraps every non-empty buffered line in a cmd element under a Service root and POSTs the XML
    ''' to the printer's service.cgi. It then reads the errorCode, printerError, paperEnd and
    ''' coverOpen tags from the reply. Returns True only when no error flag is set. Errors 20 and 93
    ''' trigger a recovery close through FiscalClose or CashFiscalClose, then an optional resend,
    ''' which calls this method recursively.
    ''' </summary>
    Private Function SendWebServer(ByVal sCommand As String) As Boolean
        Dim oWebReq As WebClientExtended = New WebClientExtended
        Dim objXmlDoc As XmlDocument = New XmlDocument
        Dim objXmlNodeService As XmlElement
        Dim objXmlNodeCommand As XmlElement
        Dim objWebRequest As WebRequest
        Dim sXmlData As String
        Dim sResponseString As String
        Dim byteData() As Byte

        Dim objStream As Stream
        Dim objResponse As WebResponse
        Dim objStreamRead As StreamReader

        Dim objXmlDocResult As XmlDocument
        Dim sErrorCode As String
        Dim sPrinterError As String
        Dim sPaperEnd As String
        Dim sCoverOpen As String

        ' The host is m_ip alone, so the web service is reached on the default HTTP port and
        ' m_ip_port is not used here.
        Dim sRequestAdress As String = "http://" & m_ip & "/service.cgi"

        Dim nCntCommand As Integer = 0
        Dim bolSendOK As Boolean = True

        Cursor.Current = Cursors.WaitCursor

        objXmlNodeService = objXmlDoc.CreateElement("Service")
        objXmlDoc.AppendChild(objXmlNodeService)

        ' The buffer ends with CRLF, so Split yields a trailing empty element. The check below
        ' drops it and any other blank line, so no empty cmd element is sent.
        Dim vRowCommand As String() = Split(sCommand, vbCrLf)

        For nCntCommand = 0 To vRowCommand.Length - 1
            objXmlNodeCommand = objXmlDoc.CreateElement("cmd")
            objXmlNodeCommand.InnerText = vRowCommand(nCntCommand).ToString
            If objXmlNodeCommand.InnerText <> String.Empty Then objXmlNodeService.AppendChild(objXmlNodeCommand)
        Next

        Try
            objWebRequest = WebRequest.Create(sRequestAdress)
            objWebRequest.Method = "POST"

            sXmlData = objXmlDoc.OuterXml
            byteData = System.Text.Encoding.UTF8.GetBytes(sXmlData)

            ' The body is the UTF-8 XML text, and ContentLength is set from the byte count, not
            ' the character count.
            objWebRequest.ContentType = "application/x-www-form-urlencoded"
            objWebRequest.ContentLength = byteData.Length

            'Set timeout on the request...
            objWebRequest.Timeout = m_comunication_timeout

            objStream = objWebRequest.GetRequestStream()
            objStream.Write(byteData, 0, byteData.Length)
            objStream.Close()

            objResponse = objWebRequest.GetResponse()
            objStream = objResponse.GetResponseStream

            objStreamRead = New StreamReader(objStream)
            ' The reply is kept in m_result_log before parsing, so it is still available for
            ' messages and logs if parsing fails.
            m_result_log = objStreamRead.ReadToEnd

            objStreamRead.Close()
            objStream.Close()
            objResponse.Close()

            objXmlDocResult = New Xml.XmlDocument
            objXmlDocResult.LoadXml(m_result_log)
            ' Item(0) of a missing tag is Nothing, so a reply without any of these four tags
            ' throws. That lands in the Catch below, which logs the request and returns False.
            sErrorCode = objXmlDocResult.GetElementsByTagName("errorCode").Item(0).InnerText
            sPrinterError = objXmlDocResult.GetElementsByTagName("printerError").Item(0).InnerText
            sPaperEnd = objXmlDocResult.GetElementsByTagName("paperEnd").Item(0).InnerText
            sCoverOpen = objXmlDocResult.GetElementsByTagName("coverOpen").Item(0).InnerText

            ' The status strings are compared numerically. When both the cover flag and the
            ' paper-end flag are set, only the first message is shown, because bolSendOK is
            ' already False.
            If sCoverOpen <> 0 Then
                MsgBox("Attenzione, errore cassetto carta aperto!", MsgBoxStyle.Critical)
                bolSendOK = False
            End If

            If sPaperEnd <> 0 Then
                If bolSendOK Then MsgBox("Attenzione, errore fine carta!", MsgBoxStyle.Critical)
                bolSendOK = False
            End If

            ' Any positive error code makes the send fail and writes a log file. Codes 20, 93 and
            ' 99 get their own handling, and every other code gets the generic message below.
            If sErrorCode > 0 Then

                ' For error 20 the receipt is closed with payment code 1 through FiscalClose,
                ' which flushes "=c" via a nested SendWebServer. The original batch is kept first,
                ' because the buffer is cleared before that nested call.
                If Val(sErrorCode) = "20" Then 'Errore sequenza
                    If MsgBoxExt("E20 - ERRORE SEQUENZA ERRATA." & vbCrLf & vbCrLf & "SARA' ESEGUITA LA CHIUSURA DELLO SCONTRINO.", True, False, False, Nothing, False, False) <> DialogResult.None Then
                        Dim sCommandReset As String = sCommand
                        sEcrCommand = String.Empty

                        Call FiscalClose(New DataTable, 1)

                        ' Only a batch that contained a payment command ("=T") is offered for
                        ' reprinting, by resending the saved text as a new request.
                        If sCommandReset.Contains("=T") Then
                            If MsgBoxExt("Vuoi ristampare lo scontrino?" & vbCrLf & vbCrLf, True, False, False, Nothing, False, False) = DialogResult.OK Then
                                Call SendWebServer(sCommandReset)
                            End If
                        End If

                        bolSendOK = False
                    End If
                End If

                If Val(sErrorCode) = 99 Then
                    Call MsgBoxExt("Attenzione, memoria permanente di dettaglio in esaurimento!" & vbCrLf & vbCrLf & _
                                   "Contattare il centro assistenza tecnica.", True, False, False, Nothing, False, False)
                    bolSendOK = False
                End If

                ' For error 93 a full fiscal closure runs first through CashFiscalClose. The saved
                ' batch is resent only if that closure reports success.
                If Val(sErrorCode) = 93 Then
                    If MsgBoxExt("E93 - ERRORE RT INATTIVO." & vbCrLf & vbCrLf & _
                                 "SARA' ESEGUITA LA CHIUSURA FISCALE.", True, False, False, Nothing, False, False) <> DialogResult.None Then
                        Dim sCommandTotal As String = sCommand
                        sEcrCommand = String.Empty

                        If CashFiscalClose() Then

                            'Controllare la chiusura in corso e attendere l'invio dei corrispettivi.
                            'Premere il pulsante conferma per ristampare lo scontrino fiscale.

                            If MsgBoxExt(
                                        "Controllare la chiusura in corso e attendere l'invio dei corrispettivi." & vbCrLf & vbCrLf & _
                                        "Premere il pulsante conferma per ristampare lo scontrino fiscale.", True, False, False, Nothing, False, False _
                                        ) <> DialogResult.None Then

                                Call SendWebServer(sCommandTotal)
                            End If

                        End If
                    End If
                Else
                    ' This generic message runs for every code except 93, but bolSendOK is already
                    ' False for code 99 and for an acknowledged code 20, so those get only their
                    ' specific messages.
                    If bolSendOK Then MsgBox("Attenzione, errore comando in corso - E" & sErrorCode & _
                                             vbCrLf & vbCrLf & m_result_log, MsgBoxStyle.Critical)
                End If

                ' The log pairs the XML that was sent with the raw reply. See CreateLogFile for
                ' the file naming.
                Call CreateLogFile(objXmlDoc.OuterXml, m_result_log)
                bolSendOK = False
            Else

                If m_result_log.Contains("lastZ") And m_result_log.Contains("lastDocF") Then
                    ' lastZ is incremented, apparently pointing at the closure still open. With
                    ' lastZ 41 and lastDocF 7 the key becomes "<date>;<time>;42;7".
                    m_result_fiscal_key = Today & ";" &
                                          TimeOfDay & ";" &
                                          CInt(objXmlDocResult.GetElementsByTagName("lastZ").Item(0).InnerText) + 1 & ";" &
                                          CInt(objXmlDocResult.GetElementsByTagName("lastDocF").Item(0).InnerText)
                End If

            End If
        Catch ex As Exception

            ' Exceptions whose message contains "timeout" in any case get network advice shown in
            ' red. All others show the message together with the last reply.
            If ex.Message.ToUpper.Contains("TIMEOUT") Then
                MsgBoxExt(ex.Message & vbCrLf & vbCrLf &
                       "Controllare la connessione di rete della stampante fiscale." & vbCrLf & vbCrLf &
                       "Oppure provare a spegnere e riaccendere la stampante.", True, False, False, Color.FromArgb(192, 0, 0), False, False)

            Else
                MsgBoxExt(ex.Message & vbCrLf & vbCrLf & m_result_log, True, True, False, Nothing, False, False)
            End If

            Call CreateLogFile(objXmlDoc.OuterXml, ex.Message & vbCrLf & vbCrLf & m_result_log)
            bolSendOK = False

        End Try

        oWebReq.Dispose()
        ' Clearing here means a failed batch is dropped rather than resent with the next flush.
        sEcrCommand = String.Empty
        Cursor.Current = Cursors.Default
        Return bolSendOK
    End Function
#End Region

    ''' <summary>
    ''' Writes two lines on the customer display, uppercased by default. The optional "=C1" is
    ''' queued first in the same batch.
    ''' </summary>
    Public Function setDiplay(ByVal sRiga1 As String, ByVal sRiga2 As String, Optional ByVal bolUpper As Boolean = True, Optional bolSetChiaveReg As Boolean = False) As Boolean
        Dim bolOK As Boolean = True
        Dim sError As String = String.Empty

        If bolUpper Then
            sRiga1 = sRiga1.ToUpper
            sRiga2 = sRiga2.ToUpper
        End If

        Try
            ' The 4-second timeout set here stays in force for later sends until another method
            ' changes it.
            m_comunication_timeout = 4000

            If bolSetChiaveReg Then SendCommand("=C1")

            SendCommand("=D1/(" & sRiga1 & ")")
            ' Only this second call flushes, so the optional "=C1" and both display lines go in
            ' one request.
            SendCommand("=D2/(" & sRiga2 & ")", True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    Public Function setClear() As Boolean
        Dim bolOK As Boolean = True
        Dim sError As String = String.Empty

        Try
            ' Sends "=K" on its own, flushing together with anything still pending.
            SendCommand("=K", True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Queues nine payment-type definitions between "=C4" and "=C1" and flushes them in one
    ''' request. The position of each entry matters because FiscalClose sends payment codes by
    ''' number, and code 5 gets special ticket handling there.
    ''' </summary>
    Public Function setTipiPagamenti() As Boolean
        Dim bolOK As Boolean = True

        Try
            SendCommand("=C4")
            SendCommand(">T1/?A/$1/&1/[0/]1/^0/(CONTANTI)")
            SendCommand(">T2/?A/$1/&1/[0/]1/^0/(ASSEGNI)")
            SendCommand(">T3/?A/$1/&1/[0/]1/^0/(CARTA DI CREDITO)")
            SendCommand(">T4/?A/$1/&1/[0/]1/^0/(BANCOMAT)")
            SendCommand(">T5/?A/$1/&1/[0/]1/^0/(BUONI PASTO)")
            SendCommand(">T6/?A/$0/&0/[1/]1/^0/(SOSPESO)")
            SendCommand(">T7/?A/$0/&0/[1/]1/^0/(CREDITO)")
            SendCommand(">T8/?A/$1/&0/[1/]1/^0/(BONIFICO)")
            SendCommand(">T9/?A/$1/&0/[0/]1/^0/(SATISPAY)")
            SendCommand("=C1", True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Queues six header lines, slots $1 to $6, between "=C4" and "=C1", and sends them in a single
    ''' flush. The text is placed inside parentheses unchanged.
    ''' </summary>
    Public Function setIntestazione(ByVal sRiga1 As String, ByVal sRiga2 As String, ByVal sRiga3 As String, ByVal sRiga4 As String,
                                    ByVal sRiga5 As String, ByVal sRiga6 As String) As Boolean
        Dim bolOK As Boolean = True

        Try
            SendCommand("=C4")
            SendCommand(">>/?H/$1/(" & sRiga1 & ")")
            SendCommand(">>/?H/$2/(" & sRiga2 & ")")
            SendCommand(">>/?H/$3/(" & sRiga3 & ")")
            SendCommand(">>/?H/$4/(" & sRiga4 & ")")
            SendCommand(">>/?H/$5/(" & sRiga5 & ")")
            SendCommand(">>/?H/$6/(" & sRiga6 & ")")
            SendCommand("=C1", True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    Public Function CashOpen() As Boolean
        Dim bolOK As Boolean = True

        Try
            ' Sends a single "=C86" flush. The method only reports False when an exception
            ' escapes, not when the printer reports an error.
            SendCommand("=C86", True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Flushes "=C3" first, then sends one of three "=C45x" requests depending on the arguments,
    ''' then restores "=C1". Each step is a separate request with 250 ms pauses between them.
    ''' </summary>
    Public Function ReadDGFE(ByVal sData1 As Date, ByVal sData2 As Date,
                             Optional ByVal nDalNumero As Integer = 0, Optional ByVal nAlNumero As Integer = 0,
                             Optional ByVal bolChiusura As Boolean = False) As Boolean
        Dim bolOK As Boolean = True

        Try
            SendCommand("=C3", True)
            Thread.Sleep(250)

            If Not bolChiusura Then
                ' Both numbers must be positive to use the numbered form on sData1. With either at
                ' zero, the range is sData1 to sData1, and sData2 is used only when bolChiusura is
                ' set.
                If nDalNumero > 0 And nAlNumero > 0 Then
                    SendCommand("=C452/$1/&" & sData1.ToString("ddMMyy") & "/[" & nDalNumero & "/]" & nAlNumero, True)
                Else
                    SendCommand("=C451/$1/&" & sData1.ToString("ddMMyy") & "/[" & sData1.ToString("ddMMyy"), True)
                End If
            Else
                SendCommand("=C455/$1/&" & sData1.ToString("ddMMyy") & "/[" & sData2.ToString("ddMMyy"), True)
            End If

            Thread.Sleep(250)
            ' "=C1" is sent even when the request above failed, because the result of that request
            ' is not checked.
            SendCommand("=C1", True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Accepts a date-time string in which dots are turned into colons followed by spaces before
    ''' IsDate validates it. The printer command carries the date as ddMMyy after $ and the time as
    ''' HHmmss after *.
    ''' </summary>
    Public Function CashChangeData(ByVal sData As String) As Boolean
        Dim bolOK As Boolean = True
        Dim sDataCommand As String = String.Empty

        Try
            sData = Replace(sData, ".", ":  ")

            If IsDate(sData) Then
                SendCommand("=C4")
                sDataCommand = ">>/?d/$" & CDate(sData).ToString("ddMMyy") & "/*" & CDate(sData).ToString("HHmmss")
                bolOK = SendCommand(sDataCommand, True)

                ' "=C1" is only queued, not flushed, so it travels with the next flushing command
                ' sent on this instance.
                If bolOK Then SendCommand("=C1")
            Else
                MsgBox("Attenzione, data non valida!", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        If bolOK Then MsgBox("Data impostata con successo.", MsgBoxStyle.Information)
        Return bolOK
    End Function

    ''' <summary>
    ''' Prints a non-fiscal cancellation slip: "=K" and "=o" open it, the rows show date, amount to
    ''' two decimals and optional operator, and a flushed "=o" closes it, all in one request.
    ''' </summary>
    Public Function CashFiscalDelete(ByVal sImporto As String, Optional ByVal sOperatore As String = "") As Boolean
        Dim bolOK As Boolean = True

        Try
            SendCommand("=K")
            SendCommand("=o")

            NoFiscalPrintRow("** ANNULLA DOCUMENTO **", 1)
            NoFiscalPrintRow(String.Empty)
            NoFiscalPrintRow("DATA: " & Now)
            NoFiscalPrintRow(String.Empty)
            NoFiscalPrintRow("IMPORTO: " & FormatNumber(sImporto, 2))
            NoFiscalPrintRow(String.Empty)

            If sOperatore <> String.Empty Then
                NoFiscalPrintRow("OPERATORE: " & sOperatore.ToUpper)
                NoFiscalPrintRow(String.Empty)
            End If

            NoFiscalPrintRow("")
            NoFiscalPrintRow("** FINE OPERAZIONE **", 1)

            ' The same "=o" both opens and closes the non-fiscal document, and only this one
            ' flushes.
            SendCommand("=o", True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        oSerial.Close()

        Return bolOK
    End Function

    ''' <summary>
    ''' Sends "=C3", then "=C10" with a 60-second timeout that stays set afterwards, then "=C1" only
    ''' if "=C10" succeeded. Each is its own request, 500 ms apart. The result is that of "=C10".
    ''' </summary>
    Public Function CashFiscalClose() As Boolean
        Dim bolOK As Boolean = True

        Try
            SendCommand("=C3", True)
            Thread.Sleep(500)
            m_comunication_timeout = 60000
            bolOK = SendCommand("=C10", True)

            If bolOK Then
                Thread.Sleep(500)
                SendCommand("=C1", True)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Single flushed "=C1". SendCommand's return value is not used, so the method returns True
    ''' unless an exception escapes.
    ''' </summary>
    Public Function CashFiscalReg1() As Boolean
        Dim bolOK As Boolean = True

        Try
            SendCommand("=C1", True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' All four commands go out in one request, unlike CashFiscalClose, which sends them separately
    ''' with pauses and no timeout change.
    ''' </summary>
    Public Function CashReadFiscalClose() As Boolean
        Dim bolOK As Boolean = True

        Try
            SendCommand("=K")
            SendCommand("=C2")
            SendCommand("=C10")
            SendCommand("=C1", True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Only queues "=K" and "=o". Nothing is sent until a later flush, normally NoFiscalClose.
    ''' </summary>
    Public Function NoFiscalOpen() As Boolean
        Dim bolOK As Boolean = True

        Try
            SendCommand("=K")
            SendCommand("=o")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Flushing "=o" sends everything queued since NoFiscalOpen, including every row added in
    ''' between.
    ''' </summary>
    Public Function NoFiscalClose() As Boolean
        Dim bolOK As Boolean = True

        Try
            SendCommand("=o", True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    Public Function NoFiscalPrintRow(ByVal sText As String, Optional ByVal nAlignment As Integer = 0, Optional ByVal bolDoubleHeight As Boolean = False) As Boolean
        Dim bolOK As Boolean = True
        Dim sDoubleHeight As String = String.Empty

        If bolDoubleHeight Then sDoubleHeight = "/*2"

        Try
            If nAlignment = 0 Then SendCommand("=""/(" & sText & ")" & sDoubleHeight)
            If nAlignment = 1 Then
                ' Centring pads by half the free space, rounded by CInt to the even integer. With
                ' 48 columns a 20-character text gets 14 spaces, and a 23-character text gets 12
                ' (from 12.5).
                SendCommand("=""/(" & Space(CInt((m_com_row_line - sText.Length) / 2)) & sText & ")" & sDoubleHeight)
            End If

            If nAlignment = 2 Then
                ' Right alignment pads the full free space, so a 10-character text gets 38 spaces
                ' in a 48-column row.
                SendCommand("=""/(" & Space(m_com_row_line - sText.Length) & sText & ")" & sDoubleHeight)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Builds a non-fiscal sale row with the price right-aligned at column m_com_row_line. The
    ''' price is formatted to two decimals, and the row is only queued, not sent.
    ''' </summary>
    Public Function NoFiscalPrintRowSell(ByVal nQnt As Integer, ByVal sText As String, ByVal nPrice As Decimal,
                                         Optional ByVal bolUpperCase As Boolean = True, Optional ByVal bolDoubleHeight As Boolean = False) As Boolean
        Dim bolOK As Boolean = True
        Dim sTextPrint As String = String.Empty
        Dim sPrice As String = FormatNumber(nPrice, 2)
        Dim sQnt As String = nQnt.ToString

        If bolUpperCase Then sText = sText.ToUpper

        Try
            If nQnt = 0 Then
                ' Without a quantity the row is text, padding, price. "CAFFE" with "1,20" gets 48
                ' - 5 - 4 = 39 spaces.
                sTextPrint = sText & Space(m_com_row_line - sText.Length - sPrice.Length) & sPrice
            Else

                ' The 36-character cut applies only when a quantity prefix is printed. Rows
                ' without quantity are not shortened.
                If sText.Length > 36 Then
                    sText = Mid(sText, 1, 36)
                End If

                ' With quantity 2 the prefix "2 X CAFFE" is 9 characters, so a 4-character price
                ' leaves 48 - 9 - 4 = 35 spaces.
                sTextPrint = sQnt & " X " & sText & Space(m_com_row_line - (sQnt & " X " & sText).Length - sPrice.Length) & sPrice
            End If

            If bolDoubleHeight Then
                SendCommand("=""/(" & sTextPrint & ")/*2")
            Else
                SendCommand("=""/(" & sTextPrint & ")")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Queues centred company rows for every row of the Attività table. Nothing is flushed here, so
    ''' the rows go out with the caller's next flushing command.
    ''' </summary>
    Public Sub NoFiscalPrintIntestazioneAzienda()
        Dim dt As DataTable = getDataTable("SELECT * FROM Attività", "Table", Nothing, True)
        Dim dr As DataRow
        Dim sIntestazione As String

        For Each dr In dt.Rows
            sIntestazione = dr("IntestazioneStampa").ToString.ToUpper
            ' The Ragione field is the fallback when IntestazioneStampa is empty.
            If sIntestazione = String.Empty Then sIntestazione = dr("Ragione").ToString.ToUpper

            Call NoFiscalPrintRow(sIntestazione, 1)

            Call NoFiscalPrintRow(dr("intestatario").ToString.ToUpper, 1)
            Call NoFiscalPrintRow(dr("indirizzo").ToString.ToUpper, 1)
            Call NoFiscalPrintRow(dr("cap").ToString.ToUpper & " " & dr("citta").ToString.ToUpper & " " &
                                  "(" & dr("provincia").ToString.ToUpper & ")", 1)

            ' Phone and VAT rows are skipped when their fields are empty. The address rows are
            ' always queued, even if blank.
            If dr("Telefono").ToString <> String.Empty Then Call NoFiscalPrintRow("TEL. " & dr("Telefono").ToString.ToUpper, 1)

            If dr("PartitaIva").ToString <> String.Empty Then
                Call NoFiscalPrintRow("P.IVA " & dr("PartitaIva").ToString.ToUpper, 1)
            End If

        Next

        dt.Dispose()
    End Sub

    ''' <summary>
    ''' Starts a fiscal receipt by zeroing the running line total and queuing "=K" and "=C1". These
    ''' go out with the first flushing command, which for a receipt is usually FiscalClose.
    ''' </summary>
    Public Function FiscalOpen() As Boolean
        Dim bolOK As Boolean = True

        'Un po duro a scenderci, il fatto è che fino a prima di cominciare la stampa del 
        'dettaglio, puoi modificare uno SCONTRINO in corso e fare le cose normali; dopo, 
        'devi annullarlo o modificarlo con una TM. Il multidriver garantisce le 
        'informazioni ritornate dalle funzioni, ma non ne può gestire tutta la logica di 
        'uso; per quella ci vuole l'operatore o il POS.

        Try
            m_total_row_fiscal = 0
            SendCommand("=K")
            SendCommand("=C1")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    Public Function FiscalInvoiceOpen(ByVal nTotaleFattura As Decimal) As Boolean
        Dim bolOK As Boolean = True

        Try
            SendCommand("=K")
            ' The invoice total is sent with separators removed by getValueNumber, so it is in
            ' cents only when the value carries two decimals, for example 1.234,56 becoming
            ' 123456.
            SendCommand("=F/*5/$" & getValueNumber(nTotaleFattura) & "/&0/]1")
            ' An empty text row is queued right after the invoice header.
            SendCommand("=""/(" & String.Empty & ")")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Flushes "=c", sending everything queued since FiscalInvoiceOpen in one request.
    ''' </summary>
    Public Function FiscalInvoiceClose() As Boolean
        Dim bolOK As Boolean = True

        Try
            SendCommand("=c", True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Removes comma, dot, space and euro sign without rounding, for example "1.250,00 €" becomes
    ''' "125000". The result matches cents only when exactly two decimals are present.
    ''' </summary>
    Private Function getValueNumber(ByVal sValue As String) As String
        Dim sString As String = String.Empty

        sString = sValue
        sString = Replace(sString, ",", "")
        sString = Replace(sString, ".", "")
        sString = Replace(sString, " ", "")
        sString = Replace(sString, "€", "")

        Return sString
    End Function

    ''' <summary>
    ''' Accented vowels become plain, quotes and ® are dropped, and a standalone "X " is removed
    ''' before trimming, so "BOX X 2" becomes "BOX 2". The result is then cut to nMaxLenght and, when asked,
    ''' padded to it.
    ''' </summary>
    Private Function getDescrizioneArticolo(ByVal sArticoloDescrizione As String, Optional nMaxLenght As Integer = 36, Optional ByVal bolCompleteSpace As Boolean = False) As String
        Dim sString As String = String.Empty

        sArticoloDescrizione = Replace(sArticoloDescrizione, "à", "a")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "è", "e")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "ì", "i")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "ò", "o")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "ù", "u")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "À", "A")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "È", "E")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "Ì", "I")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "Ò", "O")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "Ù", "U")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "'", "")
        sArticoloDescrizione = Replace(sArticoloDescrizione, """", "")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "®", "")
        sArticoloDescrizione = System.Text.RegularExpressions.Regex.Replace(sArticoloDescrizione, "\bX ", "")
        sArticoloDescrizione = Trim(sArticoloDescrizione)

        If sArticoloDescrizione.Length > nMaxLenght Then
            sArticoloDescrizione = Mid(sArticoloDescrizione, 1, nMaxLenght)
        End If

        If bolCompleteSpace Then
            If sArticoloDescrizione.Length < nMaxLenght Then
                sArticoloDescrizione &= Space(nMaxLenght - sArticoloDescrizione.Length)
            End If
        End If

        Return sArticoloDescrizione
    End Function

    ''' <summary>
    ''' Queues the payment commands for the open receipt, then flushes with "=c" unless
    ''' bolChiudiScontrinoFidelity is False. That allows a barcode or QR row to be added and flushed
    ''' later. A Nothing or empty table uses the single nIDPagamento path, and every table row
    ''' becomes one "=T" command.
    ''' </summary>
    Public Function FiscalClose(ByRef dtPagamenti As DataTable, Optional ByVal nIDPagamento As Integer = 0, Optional ByVal nIncassato As Decimal = 0,
                                Optional ByVal bolChiudiScontrinoFidelity As Boolean = True) As Boolean
        Dim nIdPagamentoRCH As Integer = 0
        Dim bolOK As Boolean = True
        Dim sVal As String
        Dim nTotalePagato As Decimal = 0.0
        Dim nCntRowPayment As Integer = 0

        ' Round-tripping through FormatNumber rounds the collected amount to two decimals before
        ' it is compared or sent.
        nIncassato = FormatNumber(nIncassato, 2)

        ' Reading Rows.Count on a Nothing table throws. Swallowing it leaves the count at 0, so
        ' that case takes the single-payment path.
        Try
            nCntRowPayment = dtPagamenti.Rows.Count
        Catch ex As Exception

        End Try

        Try
            If dtPagamenti Is Nothing Or nCntRowPayment = 0 Then
                nIdPagamentoRCH = nIDPagamento
                nIdPagamentoRCH = getPagamentoRT(nIdPagamentoRCH)

                ' With no collected amount, the payment is sent without an amount, and the row
                ' total is counted as paid.
                If nIncassato = 0 Then
                    nTotalePagato = m_total_row_fiscal
                    SendCommand("=T" & nIdPagamentoRCH)
                Else
                    nTotalePagato = nIncassato
                    ' The amount is sent with a dot separator, so 20,50 is sent as "20.50", unlike
                    ' the table path, which removes separators.
                    sVal = nIncassato.ToString.Replace(",", ".")
                    SendCommand("=T" & nIdPagamentoRCH & "/$" & sVal)
                End If
            Else
                Dim dr As DataRow

                ' Each row must provide Totale, Codice and resto. A missing column throws, shows
                ' the message below and leaves bolOK False, though the checks and the close below
                ' still run.
                For Each dr In dtPagamenti.Rows
                    nTotalePagato = nTotalePagato + dr("Totale").ToString
                    nIdPagamentoRCH = dr("Codice").ToString
                    nIdPagamentoRCH = getPagamentoRT(nIdPagamentoRCH)

                    ' A row total of 12,50 is sent as "1250".
                    Dim nTotalePagamento As String = getValueNumber(dr("Totale").ToString)
                    Dim nResto As Decimal = dr("resto").ToString

                    'CONTROLLO PREVISTO PER BUONI PASTO
                    If nIdPagamentoRCH = 5 Then

                        Dim nNumeroTicket As Integer = 1

                        ' The ticket count defaults to 1 when the table has no NumeroTicket
                        ' column.
                        If dtPagamenti.Columns.Contains("NumeroTicket") Then
                            nNumeroTicket = Val(dr("NumeroTicket").ToString)
                        End If

                        ' With no change due, the amount and ticket count are both sent. Otherwise
                        ' only the count is sent, leaving the amount to the printer.
                        If nResto = 0 Then
                            SendCommand("=T" & nIdPagamentoRCH & "/$" & nTotalePagamento & "/&" & nNumeroTicket)
                        Else
                            SendCommand("=T" & nIdPagamentoRCH & "/&" & nNumeroTicket)
                        End If
                    Else
                        SendCommand("=T" & nIdPagamentoRCH & "/$" & nTotalePagamento)
                    End If

                Next

            End If

        Catch ex As Exception
            MsgBox("DataTable Pagamenti: " & ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        ' Only a shortfall is reported. With lines totalling 30,00 and payments of 25,00 the user
        ' is warned, and a further "=T" without amount is queued using the last payment code.
        If m_total_row_fiscal > 0 And nTotalePagato < m_total_row_fiscal Then
            MsgBox("Attenzione, errore calcolo righe/pagamenti!" & vbCrLf & vbCrLf &
                   "Totale Pagamenti: " & nTotalePagato & " - Totale Righe: " & m_total_row_fiscal,
                   MsgBoxStyle.Critical)
            SendCommand("=T" & nIdPagamentoRCH)
        End If

        ' This flush sends everything queued since FiscalOpen: the sale lines, the payments and
        ' the close.
        If bolChiudiScontrinoFidelity Then SendCommand("=c", True)

        Return bolOK
    End Function

    ''' <summary>
    ''' Queues one fiscal sale line and keeps m_total_row_fiscal in step, for the payment check in
    ''' FiscalClose. The description is cleaned and cut to 36 characters by getDescrizioneArticolo,
    ''' and the price is first rounded to two decimals and optionally discounted through
    ''' getScontoValue.
    ''' </summary>
    Public Function FiscalPrintRowSell(ByVal nQnt As Integer, ByVal sText As String, ByVal nPrice As String, Optional ByVal nSconto As Integer = 0,
                                       Optional ByVal nReparto As Integer = 1, Optional ByVal bolReso As Boolean = False,
                                       Optional ByVal bolUpperCase As Boolean = True) As Boolean
        Dim bolOK As Boolean = True

        If bolUpperCase Then sText = sText.ToUpper
        ' A department below 1 becomes 1, so the department test further down always passes.
        If nReparto < 1 Then nReparto = 1

        nPrice = FormatNumber(nPrice, 2)

        Try

            sText = getDescrizioneArticolo(sText)

            If nSconto > 0 Then
                nPrice = getScontoValue(nPrice, nSconto)
            End If

            ' The price is sent as digits only, with a leading zero, using its absolute value.
            ' Under a comma decimal separator "12,50" becomes "01250".
            Dim sTotalImportNoFormat As String = "0" & Replace(CStr(Math.Abs(CDec(nPrice))), ",", "")

            If nReparto > 0 Then

                If nPrice >= 0 Then

                    ' A return queues nothing and only lowers the running total by quantity times
                    ' price.
                    If Not bolReso Then
                        SendCommand("=R" & nReparto & "/$" & sTotalImportNoFormat & "/(" & sText & ")*" & nQnt)
                        ' The running total grows by quantity times the discounted unit price, for
                        ' example 3 × 2,50 = 7,50.
                        m_total_row_fiscal = m_total_row_fiscal + (nQnt * nPrice)
                    Else
                        m_total_row_fiscal = m_total_row_fiscal - (nQnt * nPrice)
                    End If

                Else
                    ' A negative price is queued as "=S" followed by a "=V" row carrying the
                    ' absolute value. It lowers the total once, without applying the quantity.
                    SendCommand("=S")
                    SendCommand("=V/$" & sTotalImportNoFormat & "/(" & sText.ToUpper & ")")
                    m_total_row_fiscal = m_total_row_fiscal - Math.Abs(CDec(nPrice))
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Queues a free-text row inside the fiscal receipt, with the same alignment rules and
    ''' row-width limit as NoFiscalPrintRow but without double height. bolProgressivo is not read.
    ''' </summary>
    Public Function FiscalPrintRowNoFiscal(ByVal sText As String, Optional ByVal bolUpperCase As Boolean = True, Optional ByVal nAlignment As Integer = 0,
                                           Optional ByVal bolProgressivo As Boolean = False) As Boolean
        Dim bolOK As Boolean = True

        If bolUpperCase Then sText = sText.ToUpper

        Try
            If nAlignment = 0 Then SendCommand("=""/(" & sText & ")")
            If nAlignment = 1 Then SendCommand("=""/(" & Space(CInt((m_com_row_line - sText.Length) / 2)) & sText & ")")
            If nAlignment = 2 Then SendCommand("=""/(" & Space(m_com_row_line - sText.Length) & sText & ")")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Queues a row with selector $8 and the given text. It flushes with "=c" unless told not to,
    ''' so FiscalClose(..., False) followed by this call closes the receipt with the barcode
    ''' included.
    ''' </summary>
    Public Function PrintRowBarcode(ByVal sText As String, Optional ByVal bolChiudiScontrinoFidelity As Boolean = True) As Boolean
        Dim bolOK As Boolean = True

        Try
            SendCommand("=""/$8/(" & sText & ")")

            If bolChiudiScontrinoFidelity Then SendCommand("=c", True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Selects one report by sTipo: "REP", "FIN" or "IVA". "=C3" and "=C1" are sent as separate
    ''' requests around it. An unknown type sends no report and still returns True.
    ''' </summary>
    Public Function ReportGiornalieri(ByVal sTipo As String) As Boolean
        Dim bolOK As Boolean = True
        Dim sError As String = String.Empty

        Try
            SendCommand("=C3", True)
            Thread.Sleep(250)

            If sTipo = "REP" Then bolOK = SendCommand("=C501/$1", True)
            If sTipo = "FIN" Then bolOK = SendCommand("=C503/$1", True)
            If sTipo = "IVA" Then bolOK = SendCommand("=C508/$1", True)

            If bolOK Then
                Thread.Sleep(250)
                SendCommand("=C1", True)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Raises the timeout to 30 seconds, which stays in force for later sends. "=C1" follows only
    ''' if "=C422" succeeded.
    ''' </summary>
    Public Function InviaDatiPendentiAGE() As Boolean
        Dim bolOK As Boolean = True
        Dim sError As String = String.Empty

        Try
            SendCommand("=C3", True)
            Thread.Sleep(250)

            m_comunication_timeout = 30000

            If SendCommand("=C422", True) Then
                Thread.Sleep(250)
                SendCommand("=C1", True)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Flushes "=K" first so the cancellation goes out alone. The command carries the date as
    ''' ddMMyy after &amp;, the closure number after [ and the document number after ].
    ''' </summary>
    Public Function AGEDocumentDelete(ByVal sData As Date, ByVal sNumeroChiusura As Long, ByVal sNumeroScontrino As Long) As Boolean
        Dim bolOK As Boolean = True
        Dim sCommand As String = String.Empty

        Try
            SendCommand("=K", True)
            Thread.Sleep(250)

            sCommand = "=k/&" & sData.ToString("ddMMyy") & "/[" & sNumeroChiusura & "/]" & sNumeroScontrino
            SendCommand(sCommand, True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        ' The confirmation only says the command was sent. A printer error reply still leaves
        ' bolOK True, because the result of SendCommand is not checked.
        If bolOK Then MsgBox("Comando inviato alla stampante." & vbCrLf & vbCrLf &
                             "Controllare l'esito dell'operazione.", MsgBoxStyle.Information)

        Return bolOK
    End Function

    ''' <summary>
    ''' A single flushed "=C170/$502" with a 30-second timeout that is not restored. The result of
    ''' SendCommand is not checked.
    ''' </summary>
    Public Function TestConnessioneAGE() As Boolean
        Dim bolOK As Boolean = True
        Dim sError As String = String.Empty

        Try
            m_comunication_timeout = 30000

            SendCommand("=C170/$502", True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' "=C3", the fixed "=C411" request and "=C1" are sent as separate requests. "=C1" is sent only
    ''' if the middle one succeeded, and that result is returned.
    ''' </summary>
    Public Function DGFESpazioLibero() As Boolean
        Dim bolOK As Boolean = True

        Try
            SendCommand("=C3", True)
            Thread.Sleep(250)
            bolOK = SendCommand("=C411/&150120", True)

            If bolOK Then
                Thread.Sleep(250)
                SendCommand("=C1", True)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Same pattern as DGFESpazioLibero, using "=C5" and 500 ms pauses around the fixed "=C807"
    ''' request.
    ''' </summary>
    Public Function EventoFuoriServizio() As Boolean
        Dim bolOK As Boolean = True

        Try
            SendCommand("=C5", True)
            Thread.Sleep(500)
            bolOK = SendCommand("=C807/$502/&601", True)

            If bolOK Then
                Thread.Sleep(500)
                SendCommand("=C1", True)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Flushes a caller-built command together with anything already queued. The result of
    ''' SendCommand is not checked.
    ''' </summary>
    Public Function SendCommandText(ByVal sCommand As String) As Boolean
        Dim bolOK As Boolean = True

        Try
            SendCommand(sCommand, True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Pings sIp up to nTestCount times, 25 ms apart, and returns True on the first reply. An empty
    ''' address returns False without pinging.
    ''' </summary>
    Private Function TestAdressIP(ByVal sIp As String, Optional ByVal nTestCount As Integer = 3) As Boolean
        Dim bolOK As Boolean = True
        Dim nCount As Integer = 0

        If sIp = String.Empty Then Return False

        Do
            nCount += 1

            If My.Computer.Network.Ping(sIp) Then
                Exit Do
            Else
                Thread.Sleep("25")
                If nTestCount = nCount Then Return False
            End If

        Loop

        Return bolOK
    End Function

    ''' <summary>
    ''' Writes the sent XML and the error text, separated by a row of asterisks, to a file named
    ''' after the current second.
    ''' </summary>
    Private Sub CreateLogFile(ByVal sCommand As String, ByVal sError As String)
        ' Resume Next keeps a failure to write the log from interrupting the error handling in
        ' SendWebServer.
        On Error Resume Next

        Dim oFileCreate As StreamWriter
        Dim dAdesso As Date = Now
        ' Name pattern error_rch_yyyy_MM_dd_HH_mm_ss.txt. Two errors in the same second reuse the
        ' name, and CreateText overwrites the first file.
        Dim sFilePathLog As String = m_Local_Dir_RegCassa & "\error_rch_" & dAdesso.Year & "_" & Format(dAdesso.Month, "00") & "_" &
                                     Format(dAdesso.Day, "00") & "_" & Format(dAdesso.Hour, "00") & "_" & Format(dAdesso.Minute, "00") & "_" &
                                     Format(dAdesso.Second, "00") & ".txt"

        oFileCreate = File.CreateText(sFilePathLog)
        oFileCreate.Write(sCommand)
        oFileCreate.Write(vbCrLf)
        oFileCreate.Write("*********************************************************************************************************")
        oFileCreate.Write(vbCrLf)
        oFileCreate.Write(sError)

        oFileCreate.Flush()
        oFileCreate.Close()
    End Sub
    ''' <summary>
    ''' Accepts only 8, 11 or 16 characters; other lengths return False with nothing queued. An
    ''' 8-character code uses the "?L/$1" row form, and 11 or 16 characters use the "?C" form. The
    ''' row is queued for the next flush.
    ''' </summary>
    Public Function FiscalPrintRowCodiceLotteria(ByVal sCodiceLotteria As String) As Boolean
        Dim bolOK As Boolean = True

        If sCodiceLotteria.Length <> 8 And sCodiceLotteria.Length <> 11 And sCodiceLotteria.Length <> 16 Then
            Return False
        End If

        Try
            If sCodiceLotteria.Length = 8 Then SendCommand("=""/?L/$1/(" & sCodiceLotteria & "")
            If sCodiceLotteria.Length <> 8 Then SendCommand("=""/?C/(" & sCodiceLotteria & "")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' Same as PrintRowBarcode but with selector $11, optionally closing the receipt with "=c".
    ''' </summary>
    Public Function PrintRowQrCode(ByVal sText As String, Optional ByVal bolChiudiScontrinoFidelity As Boolean = True) As Boolean
        Dim bolOK As Boolean = True

        Try
            SendCommand("=""/$11/(" & sText & ")")

            If bolChiudiScontrinoFidelity Then
                SendCommand("=c", True)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolOK = False
        End Try

        Return bolOK
    End Function

    ''' <summary>
    ''' WebClient whose Timeout property is copied onto every request it creates.
    ''' </summary>
    Public Class WebClientExtended
        Inherits WebClient

        Private m_Timeout As Integer

        Public Property Timeout() As Integer
            Get
                Return m_Timeout
            End Get
            Set(ByVal value As Integer)
                m_Timeout = value
            End Set
        End Property

        ''' <summary>
        ''' The base request is built first, and the timeout is applied before returning it. A
        ''' Timeout left at 0 is applied as well.
        ''' </summary>
        Protected Overrides Function GetWebRequest(ByVal address As System.Uri) As System.Net.WebRequest
            Dim request As WebRequest = MyBase.GetWebRequest(address)
            request.Timeout = Me.Timeout
            Return request
        End Function
    End Class

End Class
