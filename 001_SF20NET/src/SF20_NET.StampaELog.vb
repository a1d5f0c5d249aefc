' Decodes the printer's status reply, writes the optional raw debug log, and sends command tickets
' to the printer over serial/virtual COM or UDP, chosen by Dest. Commands collect in Ticket.Items,
' added one at a time by LoadSingleTicketCommand or loaded in bulk from a CRLF buffer or a text
' file. The queued commands are then sent with InviaComandiRS232 or InviaComandiUDP. If a send
' succeeds but leaves ScontrinoAnnullato set, the whole ticket is sent again. Ticket is cleared
' only after a clean send. Each public method brackets its work with ScriviLog entries, which are
' written only when RawDebugActive allows.
Imports System.IO
Imports System.IO.Ports
Imports System.Windows.Forms

Partial Public Class SF20_NET

#Region "DICHIARAZIONI"

#End Region

#Region "METODI PRIVATI"

    ''' <summary>
    ''' Fills Pstatus from a reply whose fixed layout needs at least 8 characters: positions 0-1, a
    ''' two-digit hex device status byte at 3-4 and a two-digit hex fiscal status byte at 6-7. A
    ''' shorter reply makes Substring throw, and non-hex digits make Convert.ToInt32 throw; neither
    ''' is caught here.
    ''' </summary>
    Private Sub ScriviPstatus(ByVal cRispo As String, ByVal cRispoFull As String)

        Dim cStato As String
        Dim cTipicr As String
        Dim cFiscal As String
        Dim nNumero As Integer


        nNumero = 0

        cTipicr = cRispo.Substring(0, 2)
        cStato = cRispo.Substring(3, 2)
        cFiscal = cRispo.Substring(6, 2)


        Pstatus.FullString = cRispoFull
        Pstatus.ACK = "ACK"
        Pstatus.LastReply = cRispo

        ' These reply fields are copied from the class-level PostActionError, PostAction and
        ' MsgCodice, so those must already hold the values for this reply before the call.
        Pstatus.reply.ErrorDescription = PostActionError
        Pstatus.reply.ErrorPostAction = PostAction
        Pstatus.reply.ErrorNumber = MsgCodice

        nNumero = Convert.ToInt32(cStato, 16)

        ' Every device flag is reset first so that bits absent from this reply cannot leave flags
        ' set from an earlier one.
        Pstatus.Device.StatusCode = cStato
        Pstatus.Device.Cutter = False
        Pstatus.Device.Fconn = False
        Pstatus.Device.TMout = False
        Pstatus.Device.FFull = False
        Pstatus.Device.Pconn = False
        Pstatus.Device.BatWarn = False
        Pstatus.Device.PPEnd = False
        Pstatus.Device.Fatal = False
        Pstatus.Device.Busy = False


        ' Bits are peeled from the highest weight down, subtracting each weight that is present.
        ' Example: "C5" is 197; 128 sets Cutter (except on the special model), leaving 69; 64 sets
        ' TMout or Fconn, leaving 5; 4 sets PPEnd, leaving 1, which sets Busy. Two hex digits cap
        ' the value at 255, so the remainder at the last test is only 0 or 1.
        If nNumero >= 128 Then
            ' When Model, upper-cased, matches the special model string, bit 128 is consumed
            ' without setting any flag.
            If Model.ToUpper <> "AXONONE" Then
                Pstatus.Device.Cutter = True
            End If

            nNumero = nNumero - 128
        End If

        ' Bit 64 maps to Fconn on the special model and to TMout otherwise, so the same byte reads
        ' differently by model.
        If nNumero >= 64 Then
            If Model.ToUpper = "AXONONE" Then
                Pstatus.Device.Fconn = True
            Else
                Pstatus.Device.TMout = True
            End If

            nNumero = nNumero - 64
        End If


        If nNumero >= 32 Then
            If Model.ToUpper <> "AXONONE" Then
                Pstatus.Device.FFull = True
            End If

            nNumero = nNumero - 32
        End If


        If nNumero >= 16 Then
            Pstatus.Device.Pconn = True

            nNumero = nNumero - 16
        End If

        ' Bit 8 is swapped by model as well: TMout on the special model, BatWarn otherwise.
        If nNumero >= 8 Then
            If Model.ToUpper = "AXONONE" Then
                Pstatus.Device.TMout = True
            Else
                Pstatus.Device.BatWarn = True
            End If

            nNumero = nNumero - 8
        End If

        If nNumero >= 4 Then
            Pstatus.Device.PPEnd = True

            nNumero = nNumero - 4
        End If

        If nNumero >= 2 Then
            Pstatus.Device.Fatal = True

            nNumero = nNumero - 2
        End If

        If nNumero = 1 Then
            Pstatus.Device.Busy = True

        End If

        ' The fiscal byte is decoded with the same subtract-the-weight chain, after its own flags
        ' are reset.
        nNumero = Convert.ToInt32(cFiscal, 16)

        Pstatus.Fiscal.FiscalCode = cFiscal
        Pstatus.Fiscal.FFull = False
        Pstatus.Fiscal.EJopen = False
        Pstatus.Fiscal.COut = False
        Pstatus.Fiscal.CIN = False
        Pstatus.Fiscal.PayM = False
        Pstatus.Fiscal.TROpen = False
        Pstatus.Fiscal.DayOpen = False
        Pstatus.Fiscal.Euro = False
        Pstatus.Fiscal.DRopen = False

        ' Bit 128 sets FFull on the special model and EJopen otherwise.
        If nNumero >= 128 Then
            If Model.ToUpper = "AXONONE" Then
                Pstatus.Fiscal.FFull = True
            Else
                Pstatus.Fiscal.EJopen = True
            End If

            nNumero = nNumero - 128
        End If

        If nNumero >= 64 Then
            Pstatus.Fiscal.COut = True
            nNumero = nNumero - 64
        End If

        If nNumero >= 32 Then
            Pstatus.Fiscal.CIN = True
            nNumero = nNumero - 32
        End If

        If nNumero >= 16 Then
            Pstatus.Fiscal.PayM = True
            nNumero = nNumero - 16
        End If

        ' Bit 8 sets no fiscal flag, but it is still subtracted so that bits 4, 2 and 1 decode
        ' correctly.
        If nNumero >= 8 Then

            nNumero = nNumero - 8
        End If

        If nNumero >= 4 Then
            Pstatus.Fiscal.TROpen = True
            nNumero = nNumero - 4
        End If

        If nNumero >= 2 Then
            Pstatus.Fiscal.DayOpen = True
            nNumero = nNumero - 2
        End If

        ' Bit 1 sets Euro on the special model and DRopen otherwise.
        If nNumero = 1 Then
            If Model.ToUpper = "AXONONE" Then
                Pstatus.Fiscal.Euro = True
            Else
                Pstatus.Fiscal.DRopen = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' nTipo 2 marks detail entries, which compact mode drops. nTitolo 1-4 prepends a timestamped
    ''' heading line; any other positive value prepends the timestamp with an empty heading. nSepa 1
    ''' adds a separator before the entry, 2 adds one after, 3 adds both, and 0 adds none.
    ''' </summary>
    Private Sub ScriviLog(ByVal nTipo As Integer, ByVal cDato As String, ByVal nTitolo As Integer, ByVal nSepa As Integer)
        If RawDebugActive = RawDebugActiveType.RawDebug_Off Then Exit Sub

        If RawDebugActive = RawDebugActiveType.RawDebugCompact And nTipo = 2 Then
            Exit Sub
        End If

        Dim cToLog As String
        Dim cTimbro As String = ""
        Dim cSeparatore As String
        Dim cTitolo As String


        Dim dAdesso As DateTime = System.DateTime.Now
        ' The timestamp is built as year-month-day hour.minute.second.millisecond, each
        ' zero-padded; for example, 9 ms becomes "009", so entries sort and align as text.
        cTimbro = dAdesso.Year.ToString.Trim & "-" & _
                    dAdesso.Month.ToString.Trim.PadLeft(2, "0"c) & "-" & _
                    dAdesso.Day.ToString.Trim.PadLeft(2, "0"c) & " " & _
                    dAdesso.Hour.ToString.Trim.PadLeft(2, "0"c) & "." & _
                    dAdesso.Minute.ToString.Trim.PadLeft(2, "0"c) & "." & _
                    dAdesso.Second.ToString.Trim.PadLeft(2, "0"c) & "." & _
                    dAdesso.Millisecond.ToString.Trim.PadLeft(3, "0"c)

        cSeparatore = "=============================================================================" & _
                        "================================="
        cToLog = ""
        cTitolo = ""

        If nSepa = 1 Or nSepa = 3 Then
            cToLog = cSeparatore & vbCrLf
        End If

        If nTitolo > 0 Then
            If nTitolo = 1 Then
                cTitolo = "Inizializzazione Porta RS232 / VCOM"
            ElseIf nTitolo = 2 Then
                cTitolo = "Inizializzazione connessione UDP"
            ElseIf nTitolo = 3 Then
                cTitolo = "Chiusura connessione UDP"
            ElseIf nTitolo = 4 Then
                cTitolo = "Chiusura Porta RS232 / VCOM"
            End If

            cToLog = cToLog & cTimbro & " - " & cTitolo & vbCrLf
        End If

        cToLog = cToLog & cTimbro & " - " & cDato

        If nSepa = 2 Or nSepa = 3 Then
            cToLog = cToLog & vbCrLf & cSeparatore
        End If

        Try
            ' The file is opened in append mode and closed for each entry. Any exception from
            ' opening or writing is discarded, so a logging failure does not reach the printing
            ' methods.
            Using sw As StreamWriter = New StreamWriter(RawDebugFile, True)
                sw.WriteLine(cToLog)
                sw.Close()
            End Using
        Catch ex As Exception

        End Try


    End Sub

#End Region


#Region "METODI PUBBLICI"

    'TICKET COMANDI
    Public Function LoadSingleTicketCommand(ByVal CMD As String) As Long
        ' Only queues the command; nothing is sent until PrintFullTicket. Returns the new number
        ' of queued commands.
        Dim nRec As Integer = 0
        Dim lAdd As Boolean = False

        nRec = Ticket.Items.Count
        Ticket.Items.Add(CMD)

        If nRec + 1 = Ticket.Items.Count Then
            lAdd = True
        Else
            lAdd = False
        End If


        ScriviLog(1, "LoadSingleTicketCommand: " & CMD, 0, 0)
        Return Ticket.Items.Count
    End Function

    ''' <summary>
    ''' Sends one command at once and bypasses Ticket entirely. Risposta receives RispostaSingleCMD
    ''' whether the send succeeds or fails.
    ''' </summary>
    Public Function PrintSingleCMD(ByVal CMD As String, ByRef Risposta As String) As Boolean
        Dim lRet As Boolean = False

        ScontrinoAnnullato = False
        ' Cleared first so that Risposta cannot carry a reply left over from an earlier command if
        ' the send routine sets nothing.
        RispostaSingleCMD = ""

        ' nSepa 1 here and 2 in the result entries wrap the exchange between two separator lines
        ' in the log.
        ScriviLog(1, "PrintSingleCommand: " & CMD, 0, 1)

        If Dest = PortTypeEnum.SerialPort Then
            lRet = InviaSingleRS232(CMD)
        Else
            lRet = InviaSingleUDP(CMD)
        End If

        If lRet Then
            PrintSingleCMD = True
            Risposta = RispostaSingleCMD
            ScriviLog(1, "PrintSingleCommand: OK - Risposta: " & RispostaSingleCMD, 0, 2)
        Else
            ScriviLog(1, "PrintSingleCommand: NON OK - Risposta: " & RispostaSingleCMD, 0, 2)
            PrintSingleCMD = False
            Risposta = RispostaSingleCMD
        End If


    End Function

    ''' <summary>
    ''' Sends the commands already queued in Ticket. The connection and the non-empty Ticket are
    ''' rechecked on each pass of the retry loop.
    ''' </summary>
    Public Function PrintFullTicket() As Boolean
        Dim lPlay As Boolean = False

        ScriviLog(1, "Avvio PrintFullTicket", 0, 1)

        Do While True

            If Dest = Sf20_net.PortTypeEnum.SerialPort Then
                If Not COMattiva Then
                    PrintFullTicket = False
                    ScriviLog(1, "Errore in PrintFullTicket: porta RS232 / VCOM non attiva", 0, 2)
                    Exit Function
                End If

                If Ticket.Items.Count = 0 Then
                    PrintFullTicket = False
                    ScriviLog(1, "Errore in PrintFullTicket: nessun Comando in Ticket", 0, 2)
                    Exit Function
                End If

                ScontrinoAnnullato = False
                lPlay = InviaComandiRS232()
            Else

                If Not ServizioUDPattivo Then
                    PrintFullTicket = False
                    ScriviLog(1, "Errore in PrintFullTicket: comunicazione UDP non attiva", 0, 2)
                    Exit Function
                End If

                If Ticket.Items.Count = 0 Then
                    PrintFullTicket = False
                    ScriviLog(1, "Errore in PrintFullTicket: nessun Comando in Ticket", 0, 2)
                    Exit Function
                End If

                ScontrinoAnnullato = False
                lPlay = InviaComandiUDP()
            End If

            ' A clean send clears Ticket and returns True. A successful send that left
            ' ScontrinoAnnullato set loops and resends the same, still-queued commands. A failed
            ' send leaves Ticket intact and returns False.
            If Not ScontrinoAnnullato And lPlay = True Then
                Ticket.Items.Clear()
                PrintFullTicket = True
                ScriviLog(1, "Fine PrintFullTicket: stampa eseguita", 0, 2)
                Exit Function
            ElseIf ScontrinoAnnullato And lPlay = True Then
                ScontrinoAnnullato = False
                ScriviLog(1, "PrintFullTicket: scontrino annullato, avvio ristampa scontrino", 0, 0)
            Else
                Exit Do
            End If
        Loop


        PrintFullTicket = False
        ScriviLog(1, "Fine PrintFullTicket: stampa non eseguita correttamente", 0, 2)

    End Function

    ''' <summary>
    ''' Replaces the contents of Ticket with the commands in Buffer, one per CRLF-terminated line,
    ''' optionally validates them, and sends them with the same retry rule as PrintFullTicket. A
    ''' Nothing Buffer throws at the Length check.
    ''' </summary>
    Public Function PrintAllCMD(ByVal Buffer As String, ByVal CheckFormato As Boolean) As Boolean
        Dim lRet As Boolean = False
        Dim Trama As String = ""
        Dim i As Integer = 0
        Dim Riga As String = ""
        Dim lPlay As Boolean = False

        ScriviLog(1, "Avvio PrintAllCMD", 0, 1)

        If Dest = Sf20_net.PortTypeEnum.SerialPort Then
            If Not COMattiva Then
                PrintAllCMD = False
                ScriviLog(1, "Errore in PrintAllCMD: porta RS232 / VCOM non attiva", 0, 2)
                Exit Function
            End If
        Else

            If Not ServizioUDPattivo Then
                PrintAllCMD = False
                ScriviLog(1, "Errore in PrintAllCMD: comunicazione UDP non attiva", 0, 2)
                Exit Function
            End If

        End If

        If Buffer.Length = 0 Then
            PrintAllCMD = False
            ScriviLog(1, "Errore in PrintAllCMD: buffer comandi vuoto", 0, 2)
            Exit Function
        End If

        Trama = ""
        i = 0
        Riga = ""
        lPlay = False


        Trama = Buffer
        ' Any commands queued earlier with LoadSingleTicketCommand are discarded here.
        Ticket.Items.Clear()

        Do While Trama.Length > 0

            ' InStr is 1-based, so Substring(0, i - 1) takes the text before the CR, and
            ' Substring(i + 1) skips both CR and LF. Text after the last CRLF is dropped: "A" &
            ' vbCrLf & "B" queues only "A". A blank line is queued as an empty command.
            i = InStr(1, Trama, vbCrLf)
            If i = 0 Then
                Trama = ""
            Else
                Riga = Trama.Substring(0, i - 1).Trim
                Trama = Trama.Substring(i + 1)
                Ticket.Items.Add(Riga)
            End If

        Loop

        If Ticket.Items.Count = 0 Then
            PrintAllCMD = False
            ScriviLog(1, "Errore in PrintAllCMD: nessun Comando in Ticket", 0, 2)
            Exit Function
        End If


        ' CheckFormat validates the queued Ticket and reports its reason in CheckFormat_Error,
        ' which is cleared first. Both log entries are type 2, so compact mode omits them.
        If CheckFormato Then
            ScriviLog(2, "CheckFormat attivo, avvio Check", 0, 0)
            lRet = False
            CheckFormat_Error = ""

            lRet = CheckFormat()

            If lRet = False Then
                PrintAllCMD = False
                ScriviLog(2, "Fine PrintAllCMD per Errore in CheckFormat: " & CheckFormat_Error, 0, 2)
                Exit Function
            Else
                ScriviLog(2, "CheckFormat eseguito. Scontrino OK", 0, 0)
            End If
        End If


        ' Same outcome rule as in PrintFullTicket. Ticket stays queued after a failed send.
        Do While True
            ScontrinoAnnullato = False

            If Dest = Sf20_net.PortTypeEnum.SerialPort Then
                lPlay = InviaComandiRS232()
            Else
                lPlay = InviaComandiUDP()
            End If

            If Not ScontrinoAnnullato And lPlay = True Then
                Ticket.Items.Clear()
                PrintAllCMD = True
                ScriviLog(1, "Fine PrintAllCMD: stampa eseguita", 0, 2)
                Exit Function
            ElseIf ScontrinoAnnullato And lPlay = True Then
                ScontrinoAnnullato = False
                ScriviLog(1, "PrintAllCMD: scontrino annullato, avvio ristampa scontrino", 0, 0)
            Else
                Exit Do
            End If

        Loop


        PrintAllCMD = False
        ScriviLog(1, "Fine PrintAllCMD: stampa non eseguita correttamente", 0, 2)

    End Function

    ''' <summary>
    ''' Loads Ticket from a text file, one command per line, optionally validates it, sends it, and
    ''' can delete the file afterwards.
    ''' </summary>
    Public Function PrintFileCMD(ByVal FilePathAndName As String, ByVal CancellaFile As Boolean, _
                                 ByVal CheckFormato As Boolean) As Boolean
        Dim lRet As Boolean = False
        Dim lPlay As Boolean = False
        Dim Riga As String = ""
        Dim FilePath As String = ""
        Dim lErroreF As Boolean = False
        Dim lErroreC As Boolean = False

        ScriviLog(1, "Avvio PrintFileCMD", 0, 1)

        If Dest = Sf20_net.PortTypeEnum.SerialPort Then
            If Not COMattiva Then
                PrintFileCMD = False
                ScriviLog(1, "Errore in PrintFileCMD: porta RS232 / VCOM non attiva", 0, 2)
                Exit Function
            End If
        Else
            If Not ServizioUDPattivo Then
                PrintFileCMD = False
                ScriviLog(1, "Errore in PrintFileCMD: comunicazione UDP non attiva", 0, 2)
                Exit Function
            End If

        End If


        If FilePathAndName.Trim.Length = 0 Then
            PrintFileCMD = False
            ScriviLog(1, "Errore in PrintFileCMD: Path e Nome File Comandi non presente", 0, 2)
            Exit Function
        End If

        FilePath = FilePathAndName
        lRet = File.Exists(FilePath)
        If lRet = False Then
            PrintFileCMD = False
            ScriviLog(1, "Errore in PrintFileCMD: File Comandi non trovato", 0, 2)
            Exit Function
        End If


        Riga = ""
        lErroreF = False    'File Comandi in errore nella lettura
        lErroreC = False    'Almeno un comando in errore
        lPlay = False


        ' Ticket is emptied before reading. If reading stops partway, the commands read so far
        ' stay queued even though the method returns False.
        Ticket.Items.Clear()

        Try
            Using sr As New StreamReader(FilePath)
                Do While sr.EndOfStream = False
                    Dim Linea As String = sr.ReadLine

                    ' An empty or whitespace-only line anywhere in the file marks the whole file
                    ' as malformed, and nothing is sent. A trailing newline at the end of the file
                    ' does not count, because ReadLine returns no extra empty line for it.
                    If Linea.Length > 0 Then
                        Riga = Linea.Trim

                        If Riga.Length = 0 Then
                            sr.Close()
                            lErroreF = True
                            Exit Do
                        Else
                            Ticket.Items.Add(Riga)
                        End If
                    Else
                        sr.Close()
                        lErroreF = True
                        Exit Do
                    End If

                Loop

            End Using

        Catch ex As Exception
            ' A read failure is reported the same way as a malformed file.
            lErroreF = True
        End Try

        If lErroreF Then
            PrintFileCMD = False
            ScriviLog(1, "Errore in PrintFileCMD: struttura file comandi errata", 0, 2)

            Exit Function
        End If

        If Ticket.Items.Count = 0 Then
            PrintFileCMD = False
            ScriviLog(1, "Errore in PrintFileCMD: nessun Comando in Ticket", 0, 2)
            Exit Function
        End If

        If CheckFormato Then
            ScriviLog(2, "CheckFormat attivo, avvio Check", 0, 0)
            lRet = False
            CheckFormat_Error = ""

            lRet = CheckFormat()

            If lRet = False Then
                PrintFileCMD = False
                ScriviLog(2, "Fine PrintFileCMD per Errore in CheckFormat: " & CheckFormat_Error, 0, 2)
                Exit Function
            Else
                ScriviLog(2, "CheckFormat eseguito. Scontrino OK", 0, 0)
            End If
        End If



        ' Unlike the other two senders, this loop ends with Exit Do instead of Exit Function, so
        ' the optional deletion below runs after both successful and failed sends.
        Do While True
            ScontrinoAnnullato = False

            If Dest = Sf20_net.PortTypeEnum.SerialPort Then
                lPlay = InviaComandiRS232()
            Else
                lPlay = InviaComandiUDP()
            End If

            If Not ScontrinoAnnullato And lPlay = True Then
                Ticket.Items.Clear()
                PrintFileCMD = True
                ScriviLog(1, "Fine PrintFileCMD: stampa eseguita", 0, 2)
                Exit Do
            ElseIf ScontrinoAnnullato And lPlay = True Then
                ScontrinoAnnullato = False
                ScriviLog(1, "PrintFileCMD: scontrino annullato, avvio ristampa scontrino", 0, 0)
            Else
                PrintFileCMD = False
                ScriviLog(1, "Fine PrintFileCMD: stampa non eseguita correttamente", 0, 2)
                Exit Do
            End If

        Loop


        ' Deletion happens only once a send has been attempted. Exits on earlier validation errors
        ' leave the file in place. A failed delete is ignored and does not change the result.
        If CancellaFile = True Then
            Try
                File.Delete(FilePath)
            Catch ex As Exception

            End Try
        End If


    End Function

#End Region

End Class
