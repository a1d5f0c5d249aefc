' Drives a printer through the rows of Ticket, one command per row, over either UDP or the serial
' port MSCOMM1; both functions run the same protocol and retry logic and differ only in transport.
' For each row an ENQ handshake must get a single ACK byte before the command is sent; the reply
' frame is then acknowledged, and its first two characters decide whether to move on, resend the
' row, send a '?/' check first, or stop. The For index XX is stepped back to repeat a row,
' nextRecord asks for a check pass before the pending row, and Tentativi walks a cancel sequence
' with '+/' after a paper end. Both functions share class state with the rest of SF20_NET: the
' Pstatus record, the response and wait fields, the condition flags and ScontrinoAnnullato.
Imports System.Threading
Imports System.Windows.Forms
Imports System.IO.Ports
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Partial Public Class SF20_NET

#Region "Variabili interne ClasseSF20_NET"

#End Region

#Region "InviaComandiUDP"

    ''' <summary>
    ''' Sends every row of Ticket over UDP: an ENQ handshake, then the command, then an ACK for the
    ''' status reply and a decision on it. Returns True when the rows run out or a paper-end cancel
    ''' was answered 00. Returns False after two ENQ timeouts, three command timeouts in a row, more
    ''' NAK answers to a row than MaxRetryENQ or MaxRetryCMD, PostAction 9 or any exception.
    ''' </summary>
    Private Function InviaComandiUDP() As Boolean

        ' XX is the For index into Ticket.Items. Several branches subtract 1 from it so that the
        ' following Next lands on the same index again, which is how a row, or the row pending
        ' behind a check, is repeated.
        Dim XX As Integer = 0
        Dim nextComando As String = ""
        ' Tentativi drives the cancel sequence: 0 is normal; 1 means a paper end was seen with
        ' CancelOnPaperEnd on and PS_Fiscal_TROpen reading true; 2 means '+/' is due at the top of
        ' the next pass; 3 means '+/' was sent and its outcome is awaited.
        Dim Tentativi As Integer
        ' XEnq is set by either wait loop when its time limit elapses, and it is the only thing
        ' that tells a timeout apart from a reply once the loop has ended.
        Dim XEnq As Boolean
        Dim TempoD As Long
        Dim RetryAction, WaitReceive As Integer
        Dim CommandTimeout, EnqTimeout As Long
        Dim CheckCommand As Boolean = False
        Dim StatoStato1 As Boolean = False
        Dim StatoOffline As Boolean = False
        ' RetryAction is reset to 3 only when a reply arrives, not at each pass, so consecutive
        ' command timeouts add up even across different rows until the one that finds it at 1
        ' aborts.
        RetryAction = 3
        Tentativi = 0
        WaitReceive = 0
        Dim sendBytesEnqX(0) As Byte
        Dim InvioAnnullo As Boolean = False
        Dim sendBytesEnq(0) As Byte

        TempoD = 0
        Dim GiriEnq As Integer = 0
        Dim GiriNakEnq, GiriNakCmd As Integer

        ' sendBytesEnqX carries the ENQ byte sent before each command, and sendBytesEnq carries
        ' the ACK byte sent after each reply frame is received.
        sendBytesEnqX(0) = &H5 ' Enquiry Request
        sendBytesEnq(0) = &H6       ' ACK
        ' A TimeoutReply of 0 is replaced by 12000 ms and written back to the shared field, so
        ' later runs also see 12000; the handshake and the command wait use the same limit.
        If TimeoutReply = 0 Then
            TimeoutReply = 12000
        End If
        EnqTimeout = TimeoutReply
        CommandTimeout = TimeoutReply

        ' When a reply branch sets nextRecord, the next pass sends the check command '?/' in place
        ' of a row.
        Dim nextRecord As Boolean = False
        ' The result stays False unless the loop ends normally; the Catch leaves through Exit
        ' Function without touching it.
        InviaComandiUDP = False

        ScriviLog(1, "Inizio elaborazione file, numero record " & Ticket.Items.Count.ToString.Trim, 0, 1)

        ' The upper bound is evaluated once when the loop starts. An empty Ticket skips the loop
        ' entirely and the method returns True.
        For XX = 0 To Ticket.Items.Count - 1

            ' The retry counters are reset per pass, so a repeated row, a check or a cancel each
            ' start with fresh ENQ and NAK allowances.
            GiriEnq = 0
            GiriNakEnq = 0 : GiriNakCmd = 0

            ' XX is stepped back so the '+/' pass does not consume an index. After a check
            ' answered 00 has already stepped back to the pending row, that row is still the next
            ' one sent if the cancel is not accepted.
            If Tentativi = 2 Then
                XX = XX - 1
                nextComando = "+/"
                ScriviLog(2, "Invio Comando di Annullo Scontrino '+/", 0, 0)
                Tentativi = 3
                InvioAnnullo = True

            Else
                InvioAnnullo = False
                ' "+/" was not answered 00: nothing was cancelled, so the rows go on normally.
                If Tentativi = 3 Then
                    Tentativi = 0
                End If
                If nextRecord = False Then
                    nextComando = Ticket.Items(XX).ToString.Trim
                    CheckCommand = False
                    ScriviLog(2, "Elaboro comando <" & nextComando & "> - Riga: " & (XX + 1).ToString.Trim, 0, 0)
                Else

                    ' The check pass steps XX back too, so after '?/' is answered 00 the following
                    ' Next returns to the pending row. Example: a paper end on XX=3 sets XX to 2;
                    ' Next gives 3, this branch sets 2 and sends '?/'; on 00 Next gives 3, and row
                    ' 4 goes out again.
                    XX = XX - 1
                    nextRecord = False
                    CheckCommand = True
                    nextComando = "?/"
                    ScriviLog(2, "Invio Comando di Check '?/'", 0, 0)

                End If
            End If

            WaitRispostaUDP = False
            WaitRispostaComandoUDP = False

            ' A row that is empty after Trim is skipped: nothing is sent, no state changes, and
            ' the loop moves to the next index.
            If nextComando.Length > 0 Then

                ' Every command must end in '/'. A row such as 'ABC' becomes 'ABC/' before
                ' CompletaSF20 receives it, while 'ABC/' is left unchanged.
                If nextComando.Substring(nextComando.Length - 1, 1) <> "/" Then
                    nextComando = nextComando & "/"
                End If

                ' CompletaSF20 leaves the finished command in the ComandoSF20 field. That value
                ' replaces nextComando and is what gets sent and recorded in Pstatus.CmdSent.
                CompletaSF20(nextComando)

                nextComando = ComandoSF20

                Dim bytes() As Byte
                ' Replies are turned back into text with the same Encoding.Default, so control
                ' bytes such as Chr(6), Chr(21) and Chr(3) compare as single characters below.
                bytes = System.Text.Encoding.Default.GetBytes(nextComando)

                Try

                    ' Connect fixes the default remote host for the Send calls that follow. It
                    ' runs on every pass, and any exception it throws is caught below, ending the
                    ' run with False.
                    RXUdpClient.Connect(TCPAddress, CInt(TCPPort))
                    Do

                        ' ENQ is resent while the printer answers NAK or anything but a single ACK
                        ' byte, up to MaxRetryENQ times for this row. Timeouts are counted apart,
                        ' and the second one for this row aborts the run.
                        TempoD = 0
                        XEnq = False

                        WaitRispostaUDP = True

                        RXbufferUDP = ""

                        ' ClearPstatus empties the shared status record before CmdSent is set, so
                        ' Pstatus reflects only the exchange in progress.
                        ClearPstatus(Pstatus)
                        Pstatus.CmdSent = "ENQ"
                        Dim TimeBefore As DateTime = DateTime.Now
                        RXUdpClient.Send(sendBytesEnqX, 1)

                        ' This is a busy wait with no sleep: it polls Available and the clock
                        ' until a datagram arrives or EnqTimeout elapses. Each datagram replaces
                        ' RXbufferUDP, so only a datagram that is exactly Chr(6) counts as ACK;
                        ' Chr(21) is NAK, and anything else, including longer datagrams, is ERR.
                        Do While WaitRispostaUDP

                            If RXUdpClient.Available > 0 Then

                                Dim Dati() As Byte
                                ' Receive is called only after Available reports data, so it
                                ' returns at once; RemoteIpEndPoint is overwritten with the sender
                                ' of the datagram.
                                Dati = RXUdpClient.Receive(RemoteIpEndPoint)
                                RXbufferUDP = New String(Encoding.Default.GetChars(Dati))

                                If RXbufferUDP.Length = 1 Then
                                    If RXbufferUDP = Chr(21) Then
                                        RispostaUDP = "NAK"
                                        WaitRispostaUDP = False
                                    ElseIf RXbufferUDP = Chr(6) Then
                                        RispostaUDP = "ACK"
                                        WaitRispostaUDP = False
                                    Else
                                        RispostaUDP = "ERR"
                                        WaitRispostaUDP = False
                                    End If
                                Else
                                    RispostaUDP = "ERR"
                                    WaitRispostaUDP = False
                                End If

                            End If

                            If EnqTimeout > 0 Then
                                Dim TimeAfter As DateTime = DateTime.Now
                                Dim interval As TimeSpan = TimeAfter.Subtract(TimeBefore)
                                ' Elapsed milliseconds are built from the Minutes, Seconds and
                                ' Milliseconds parts. For example, 0:00:12.040 gives 12*1000+40 =
                                ' 12040, which meets the 12000 default.
                                TempoD = interval.Minutes * 60 * 1000 + interval.Seconds * 1000 + interval.Milliseconds
                                If TempoD >= EnqTimeout Then
                                    WaitRispostaUDP = False
                                    WaitRispostaComandoUDP = False
                                    RispostaUDP = ""
                                    XEnq = True
                                End If
                            End If

                        Loop

                        ' Each NAK or ERR uses one of this pass's MaxRetryENQ retries. Because the
                        ' test is strictly greater, a MaxRetryENQ of 3 lets four rejections
                        ' through and aborts on the fifth.
                        If RispostaUDP = "NAK" Or RispostaUDP = "ERR" Then

                            ScriviLog(2, "Risposta NAK o ERR su invio ENQ", 0, 0)
                            GiriNakEnq = GiriNakEnq + 1
                            If GiriNakEnq > MaxRetryENQ Then
                                ScriviLog(2, "Abbandono per NAK o ERR su invio ENQ", 0, 2)
                                InviaComandiUDP = False
                                Exit Function
                            End If
                            Thread.Sleep(50)

                        Else

                            ' When no reply arrives at all, the first timeout resends ENQ after 50
                            ' ms and the second aborts the run, regardless of MaxRetryENQ.
                            If XEnq Then

                                XEnq = False
                                RispostaUDP = ""
                                ScriviLog(2, "Timeout su invio ENQ", 0, 0)
                                GiriEnq = GiriEnq + 1
                                If GiriEnq = 2 Then
                                    ScriviLog(2, "Abbandono per Timeout su invio ENQ", 0, 2)
                                    InviaComandiUDP = False
                                    Exit Function
                                Else
                                    Thread.Sleep(50)
                                End If
                            Else
                                ' An ACK ends the handshake, and the command is sent next.
                                Exit Do
                            End If

                        End If

                    Loop

                    ScriviLog(2, "Cassa collegata OK, invio comando", 0, 0)

                    ' The command loop sends the command and waits until both flags clear: a full
                    ' frame ending in Chr(3) is parsed, a NAK arrives, or CommandTimeout elapses.
                    ' A bare ACK clears only WaitRispostaUDP, so the wait goes on for the frame.
                    Do

                        WaitRispostaUDP = True
                        WaitRispostaComandoUDP = True
                        RXbufferUDP = ""
                        ClearPstatus(Pstatus)
                        Pstatus.CmdSent = nextComando
                        Dim TimeBefore As DateTime = DateTime.Now
                        RXUdpClient.Send(bytes, bytes.Length)
                        TempoD = 0
                        XEnq = False
                        Do While WaitRispostaUDP Or WaitRispostaComandoUDP

                            If RXUdpClient.Available > 0 Then

                                Dim Dati() As Byte

                                Dati = RXUdpClient.Receive(RemoteIpEndPoint)
                                ' Unlike the handshake, datagrams are appended here, so a frame
                                ' split across several datagrams is joined until its last
                                ' character is Chr(3).
                                RXbufferUDP = RXbufferUDP & New String(Encoding.Default.GetChars(Dati))

                                ' A frame counts as complete only when the buffer ends in Chr(3).
                                ' A leading Chr(6) in the same buffer is the ACK for the command
                                ' and is removed first.
                                If RXbufferUDP.Substring(RXbufferUDP.Length - 1, 1) = Chr(3) Then

                                    If RXbufferUDP.Substring(0, 1) = Chr(6) Then
                                        RispostaUDP = "ACK"
                                        WaitRispostaUDP = False
                                        RXbufferUDP = RXbufferUDP.Substring(1)
                                    End If


                                    ' The reply keeps the text between the first character and the
                                    ' last three. Example: a 14-character buffer of STX, ten reply
                                    ' characters and three closing characters ending in Chr(3)
                                    ' yields those ten characters. A buffer under four characters
                                    ' here makes Substring throw, and the Catch turns that into
                                    ' False.
                                    RispostaComandoUDP = RXbufferUDP
                                    RispostaComandoUDP = RispostaComandoUDP.Substring(1) 'stx
                                    RispostaComandoUDP = RispostaComandoUDP.Substring(0, RispostaComandoUDP.Length - 3)
                                    RXbufferUDP = ""
                                    RispostaUDP = ""
                                    WaitRispostaUDP = False
                                    WaitRispostaComandoUDP = False


                                ElseIf RXbufferUDP.Substring(0, 1) = Chr(6) Then
                                    ' This is an ACK that arrived ahead of its frame: the ACK is
                                    ' consumed, and any characters after it stay buffered for the
                                    ' frame.
                                    RispostaUDP = "ACK"
                                    WaitRispostaUDP = False
                                    If RXbufferUDP.Length = 1 Then
                                        RXbufferUDP = ""
                                    Else
                                        RXbufferUDP = RXbufferUDP.Substring(1)
                                    End If

                                ElseIf RXbufferUDP.Substring(0, 1) = Chr(21) Then
                                    ' NAK ends both waits, and the outer Do resends the same
                                    ' command, up to MaxRetryCMD times for this row.
                                    RispostaUDP = "NAK"
                                    WaitRispostaUDP = False
                                    WaitRispostaComandoUDP = False
                                    RXbufferUDP = ""
                                End If

                            End If

                            ' On timeout both waits end with XEnq set. RispostaUDP then holds
                            ' 'ACK' or an empty string, never NAK or ERR, so the loop below exits
                            ' and the timeout is handled after it.
                            If CommandTimeout > 0 Then

                                Dim TimeAfter As DateTime = DateTime.Now
                                Dim interval As TimeSpan = TimeAfter.Subtract(TimeBefore)
                                TempoD = interval.Minutes * 60 * 1000 + interval.Seconds * 1000 + interval.Milliseconds
                                If TempoD >= CommandTimeout Then
                                    WaitRispostaUDP = False
                                    WaitRispostaComandoUDP = False
                                    XEnq = True
                                End If
                            End If
                        Loop

                        ' In the command phase only NAK reaches this branch. Each NAK resends the
                        ' same bytes after 50 ms, and the run is abandoned once the count for this
                        ' pass exceeds MaxRetryCMD.
                        If RispostaUDP = "NAK" Or RispostaUDP = "ERR" Then
                            RispostaUDP = ""
                            ScriviLog(2, "Risposta NAK o ERR su invio comando", 0, 0)
                            GiriNakCmd = GiriNakCmd + 1
                            If GiriNakCmd > MaxRetryCMD Then
                                ScriviLog(2, "Abbandono per NAK o ERR su invio comando", 0, 2)
                                InviaComandiUDP = False
                                Exit Function
                            End If
                            Thread.Sleep(50)
                        Else
                            Exit Do
                        End If

                    Loop

                    ' Timeouts are counted as RetryAction falls from 3 to 2 to 1; the third
                    ' consecutive timeout aborts with False.
                    If XEnq Then
                        XEnq = False
                        ScriviLog(2, "Timeout su invio comando", 0, 0)
                        If RetryAction > 1 Then
                            RetryAction = RetryAction - 1
                            Thread.Sleep(50)
                            ' With RepeatCommand the same row, check or cancel goes out again; otherwise
                            ' the loop moves to the next index and the row gets no reply.
                            If TimeoutAction = TimeoutActionType.RepeatCommand Then
                                ' Each kind of pass re-arms itself. Tentativi = 2 brings back the
                                ' '+/' pass, which steps XX back on its own; nextRecord brings
                                ' back the check pass; and a plain row steps XX back directly.
                                If InvioAnnullo Then
                                    Tentativi = 2
                                ElseIf CheckCommand Then
                                    nextRecord = True
                                Else
                                    XX = XX - 1
                                End If
                            End If

                        Else
                            ScriviLog(2, "Timeout in ricezione risposta a invio Comando", 0, 2)
                            RispostaUDP = ""
                            InviaComandiUDP = False
                            Exit Function
                        End If
                    Else

                        ' Any complete reply restores the timeout allowance and is acknowledged
                        ' with the ACK byte before it is examined.
                        RetryAction = 3
                        RXUdpClient.Send(sendBytesEnq, 1)

                        Dim myRisposta As String
                        myRisposta = RispostaComandoUDP
                        ScriviLog(2, "Ricevuto messaggio :" & myRisposta, 0, 0)

                        Dim LenghtR As Integer = myRisposta.Length
                        ' A reply under 8 characters leads to a check on the next pass. XX is not
                        ' stepped back for a row, so once that check is answered 00 the following
                        ' row is sent and this one is not repeated.
                        If LenghtR < 8 Then
                            nextRecord = True
                            Continue For

                        End If

                        ' The first two characters are the action code tested below, and the first
                        ' eight go to ScriviPstatus together with the whole reply.
                        Dim azioneR As String = myRisposta.Substring(0, 2)
                        Dim Separatore As String = ""
                        Dim Risposta As String = ""

                        'aggiorna lo stato pstatus
                        DammiPostaction(azioneR)
                        ' DammiPostaction receives the action code before the final Else branch
                        ' reads PostAction and PostActionError; ScriviPstatus records this reply
                        ' into Pstatus.
                        ScriviPstatus(myRisposta.Substring(0, 8), myRisposta)
                        ' The four condition flags are cleared on every parsed reply and set again
                        ' only by the branch that matches, so they describe the latest parsed
                        ' reply.
                        FineCarta = False
                        SportelloAperto = False
                        DisplayDisconnesso = False
                        StatoNonOK = False

                        '  Se la condizione 00 è verificata invio effettivo del comando
                        If azioneR = "00" Then

                            ' An action code of 00 means the command was accepted, and the loop
                            ' moves on to the next row.
                            nextRecord = False
                            Separatore = ""
                            If LenghtR > 9 Then
                                Separatore = myRisposta.Substring(9)
                            End If
                            Risposta = Replace(myRisposta, Chr(2), "")
                            Risposta = Replace(Risposta, Chr(3), "")
                            ScriviLog(2, "Condizione stampante : OK", 0, 0)

                            ' A check answered 00 while Tentativi is 1 arms the cancel, so the
                            ' next pass sends '+/' ahead of the pending row.
                            If CheckCommand And Tentativi = 1 Then
                                Tentativi = 2
                            End If

                            ' Tentativi at 3 here means '+/' itself was answered 00. Exit For
                            ' leaves the remaining rows unsent, and the method returns True with
                            ' ScontrinoAnnullato set.
                            If Tentativi <> 3 Then
                                Continue For
                            Else
                                Exit For
                            End If

                        ElseIf azioneR = "1A" Then
                            ScriviLog(2, "Condizione stampante : STAMPANTE BUSY", 0, 0)
                            Thread.Sleep(50)

                            ' On busy, a row is repeated directly with no check, while a check is
                            ' simply repeated as another check.
                            If CheckCommand Then
                                nextRecord = True
                                Continue For
                            Else
                                XX = XX - 1
                                nextRecord = False
                                Continue For
                            End If
                        ElseIf azioneR = cPaperEnd Then
                            ScriviLog(2, "Condizione stampante : CARTA FINITA", 0, 0)
                            FineCarta = True
                            StatoNonOK = True
                            ' Tentativi is reset to 0 and raised to 1 only when CancelOnPaperEnd
                            ' is on and PS_Fiscal_TROpen reads 'VERO' or 'TRUE' in any letter
                            ' case. A paper end during the '+/' pass therefore drops the cancel in
                            ' progress unless those conditions still hold.
                            Tentativi = 0
                            If CancelOnPaperEnd = CancelOnPaperEndType.CancelOnPaperEnd_On Then
                                Dim st As String = ReadPstatus(PSAttributeEnum.PS_Fiscal_TROpen)
                                If st.ToUpper = "VERO" Or st.ToUpper = "TRUE" Then
                                    Tentativi = 1
                                End If

                            End If

                            Thread.Sleep(50)
                            nextRecord = True
                            ' The paper end, open door and display codes share the same follow-up.
                            ' A check is sent next, and a row is stepped back so it goes out again
                            ' once a check answers 00; a check that receives one of these codes is
                            ' followed by another check.
                            If CheckCommand = False Then
                                XX = XX - 1
                            End If
                            Continue For

                        ElseIf azioneR = cSpoOpen Then
                            ScriviLog(2, "Condizione stampante : SPORTELLO APERTO", 0, 0)
                            SportelloAperto = True
                            StatoNonOK = True

                            Thread.Sleep(50)
                            nextRecord = True
                            If CheckCommand = False Then
                                XX = XX - 1
                            End If
                            Continue For

                        ElseIf azioneR = cDispNok Then
                            ScriviLog(2, "Condizione stampante : DISPLAY NON CONNESSO", 0, 0)
                            DisplayDisconnesso = True
                            StatoNonOK = True

                            Thread.Sleep(50)
                            nextRecord = True
                            If CheckCommand = False Then
                                XX = XX - 1
                            End If
                            Continue For
                        Else

                            ' On a row pass, PostAction 9 aborts, 1 and 5 resend the row, 2 moves
                            ' to the next row, 3 sends a check and then moves on, and 4 sends a
                            ' check and then resends the row. On a check pass XX was already
                            ' stepped back, so 1, 2 and 5 resume at the pending row, while 3 and 4
                            ' send another check. Any other value leaves nextRecord False and the
                            ' loop advances.
                            ScriviLog(2, "Condizione stampante : " & PostActionError & " - Post Action: " & PostAction.ToString.Trim, 0, 0)

                            If PostAction = 9 Then
                                RS232Enq = False
                                ScriviLog(1, "Abbandono Elaborazione File per errore grave", 0, 2)
                                InviaComandiUDP = False
                                Exit Function
                            ElseIf PostAction = 1 Then
                                If CheckCommand = False Then
                                    XX = XX - 1
                                End If
                                nextRecord = False
                            ElseIf PostAction = 2 Then
                                nextRecord = False
                            ElseIf PostAction = 3 Then
                                Thread.Sleep(50)
                                nextRecord = True
                            ElseIf PostAction = 4 Then
                                Thread.Sleep(50)
                                If CheckCommand = False Then
                                    XX = XX - 1
                                End If
                                nextRecord = True
                            ElseIf PostAction = 5 Then
                                If CheckCommand = False Then
                                    XX = XX - 1
                                End If
                                nextRecord = False
                            End If

                        End If

                    End If

                Catch ex As Exception

                    ' An exception from Connect, Send, Receive or frame parsing ends the run here,
                    ' keeping the False that was set at the start.
                    ScriviLog(1, "Errore in invio comando: " & ex.Message, 0, 2)
                    Exit Function

                End Try
            End If
        Next
        ScriviLog(1, "Fine Elaborazione File", 0, 2)

        ' Tentativi at 3 with InvioAnnullo still set means "+/" was answered 00. ScontrinoAnnullato
        ' is set here but not cleared by this method.
        If Tentativi = 3 And InvioAnnullo Then
            ScontrinoAnnullato = True
        End If

        InviaComandiUDP = True

    End Function
#End Region

#Region "InviaComandiRS232"

    ''' <summary>
    ''' Runs the same row loop, ENQ handshake, reply parsing and action handling as InviaComandiUDP,
    ''' over the serial port MSCOMM1 and with the same True and False outcomes. The port is opened
    ''' if it is closed and is not closed here. Before every ENQ the sendBytesNak byte is written
    ''' three times, and replies are gathered by polling ReadExisting, which returns at once with
    ''' whatever text is buffered.
    ''' </summary>
    Private Function InviaComandiRS232() As Boolean

        Dim XX As Integer = 0
        Dim nextComando As String = ""
        Dim Tentativi As Integer
        Dim XEnq As Boolean
        Dim TempoD As Long
        Dim RetryAction, WaitReceive As Integer
        Dim CommandTimeout, EnqTimeout As Long
        Dim CheckCommand As Boolean = False
        Dim StatoStato1 As Boolean = False
        Dim StatoOffline As Boolean = False
        RetryAction = 3
        Tentativi = 0
        WaitReceive = 0
        Dim sendBytesEnq(0) As Byte
        Dim sendBytesAck(0) As Byte
        Dim sendBytesNak(0) As Byte
        Dim InvioAnnullo As Boolean = False

        TempoD = 0
        Dim GiriEnq As Integer = 0
        Dim GiriNakEnq, GiriNakCmd As Integer

        sendBytesEnq(0) = &H5 ' Enquiry Request
        sendBytesAck(0) = &H6       ' ACK
        ' This byte is written three times ahead of every ENQ in the handshake loop, retries
        ' included.
        sendBytesNak(0) = &H18
        If TimeoutReply = 0 Then
            TimeoutReply = 12000
        End If
        EnqTimeout = TimeoutReply
        CommandTimeout = TimeoutReply

        Dim nextRecord As Boolean = False
        InviaComandiRS232 = False
        ScriviLog(1, "Inizio elaborazione file, numero record " & Ticket.Items.Count.ToString.Trim, 0, 1)

        For XX = 0 To Ticket.Items.Count - 1

            GiriEnq = 0
            GiriNakEnq = 0 : GiriNakCmd = 0

            If Tentativi = 2 Then
                XX = XX - 1
                nextComando = "+/"
                ScriviLog(2, "Invio Comando di Annullo Scontrino '+/", 0, 0)
                Tentativi = 3
                InvioAnnullo = True

            Else
                InvioAnnullo = False
                ' "+/" was not answered 00: nothing was cancelled, so the rows go on normally.
                If Tentativi = 3 Then
                    Tentativi = 0
                End If
                If nextRecord = False Then
                    nextComando = Ticket.Items(XX).ToString.Trim
                    CheckCommand = False
                    ScriviLog(2, "Elaboro comando <" & nextComando & "> - Riga: " & (XX + 1).ToString.Trim, 0, 0)
                Else

                    XX = XX - 1
                    nextRecord = False
                    CheckCommand = True
                    nextComando = "?/"
                    ScriviLog(2, "Invio Comando di Check '?/'", 0, 0)

                End If
            End If

            WaitRispostaRS232 = False
            WaitRispostaComandoRS232 = False

            If nextComando.Length > 0 Then

                If nextComando.Substring(nextComando.Length - 1, 1) <> "/" Then
                    nextComando = nextComando & "/"
                End If

                CompletaSF20(nextComando)

                nextComando = ComandoSF20

                Dim bytes() As Byte
                bytes = System.Text.Encoding.Default.GetBytes(nextComando)
                Try
                    ' The port is opened only when it is closed; an exception from Open is caught
                    ' below and ends the run with False.
                    If MSCOMM1.IsOpen = False Then
                        MSCOMM1.Open()
                    End If


                    Do

                        RXbufferRS232 = ""

                        TempoD = 0
                        XEnq = False
                        ' These three writes repeat on each handshake attempt, so an ENQ retry
                        ' after NAK, ERR or a timeout is preceded by them again.
                        MSCOMM1.Write(sendBytesNak, 0, 1)
                        MSCOMM1.Write(sendBytesNak, 0, 1)
                        MSCOMM1.Write(sendBytesNak, 0, 1)
                        WaitRispostaRS232 = True


                        ClearPstatus(Pstatus)
                        Pstatus.CmdSent = "ENQ"

                        Dim TimeBefore As DateTime = DateTime.Now
                        MSCOMM1.Write(sendBytesEnq, 0, 1)

                        Do While WaitRispostaRS232

                            ' ReadExisting output is appended, so unlike the UDP handshake, two
                            ' bytes read together, or a stray byte before the ACK, make the length
                            ' 2 and count as ERR.
                            RXbufferRS232 = RXbufferRS232 & MSCOMM1.ReadExisting()

                            If RXbufferRS232.Length > 0 Then

                                If RXbufferRS232.Length = 1 Then
                                    If RXbufferRS232 = Chr(21) Then
                                        RispostaRS232 = "NAK"
                                        WaitRispostaRS232 = False
                                    ElseIf RXbufferRS232 = Chr(6) Then
                                        RispostaRS232 = "ACK"
                                        WaitRispostaRS232 = False
                                    Else
                                        RispostaRS232 = "ERR"
                                        WaitRispostaRS232 = False
                                    End If
                                Else
                                    RispostaRS232 = "ERR"
                                    WaitRispostaRS232 = False
                                End If

                            End If

                            ' EnqTimeout is never 0 here because a TimeoutReply of 0 became 12000;
                            ' a negative TimeoutReply would leave both waits with no time limit.
                            If EnqTimeout > 0 Then
                                Dim TimeAfter As DateTime = DateTime.Now
                                Dim interval As TimeSpan = TimeAfter.Subtract(TimeBefore)
                                TempoD = interval.Minutes * 60 * 1000 + interval.Seconds * 1000 + interval.Milliseconds
                                If TempoD >= EnqTimeout Then
                                    WaitRispostaRS232 = False
                                    WaitRispostaComandoRS232 = False
                                    RispostaRS232 = ""
                                    XEnq = True
                                End If
                            End If

                        Loop

                        If RispostaRS232 = "NAK" Or RispostaRS232 = "ERR" Then

                            ScriviLog(2, "Risposta NAK o ERR su invio ENQ", 0, 0)
                            GiriNakEnq = GiriNakEnq + 1
                            If GiriNakEnq > MaxRetryENQ Then
                                ScriviLog(2, "Abbandono per NAK o ERR su invio ENQ", 0, 2)
                                InviaComandiRS232 = False
                                Exit Function
                            End If
                            Thread.Sleep(50)

                        Else

                            If XEnq Then

                                XEnq = False
                                RispostaRS232 = ""
                                ScriviLog(2, "Timeout su invio ENQ", 0, 0)
                                GiriEnq = GiriEnq + 1
                                If GiriEnq = 2 Then
                                    ScriviLog(2, "Abbandono per Timeout su invio ENQ", 0, 2)
                                    InviaComandiRS232 = False
                                    Exit Function
                                Else
                                    Thread.Sleep(50)
                                End If
                            Else
                                Exit Do
                            End If

                        End If

                    Loop

                    ScriviLog(2, "Cassa collegata OK, invio comando", 0, 0)

                    Do

                        WaitRispostaRS232 = True
                        WaitRispostaComandoRS232 = True
                        RXbufferRS232 = ""
                        ClearPstatus(Pstatus)
                        Pstatus.CmdSent = nextComando
                        Dim TimeBefore As DateTime = DateTime.Now
                        MSCOMM1.Write(bytes, 0, bytes.Length)
                        TempoD = 0
                        XEnq = False
                        ' ReadExisting may deliver a frame in pieces. The tests below run again on
                        ' the growing buffer at each poll, so the Chr(3) test passes once the
                        ' closing piece has arrived.
                        Do While WaitRispostaRS232 Or WaitRispostaComandoRS232

                            RXbufferRS232 = RXbufferRS232 & MSCOMM1.ReadExisting()

                            If RXbufferRS232.Length > 0 Then

                                If RXbufferRS232.Substring(RXbufferRS232.Length - 1, 1) = Chr(3) Then

                                    If RXbufferRS232.Substring(0, 1) = Chr(6) Then
                                        RispostaRS232 = "ACK"
                                        WaitRispostaRS232 = False
                                        RXbufferRS232 = RXbufferRS232.Substring(1)
                                    End If

                                    ' Framing matches the UDP branch. Example: ACK, STX, '00' plus
                                    ' eight more characters, and three closing characters ending
                                    ' in Chr(3) make 15 characters; dropping the ACK, the STX and
                                    ' the last three leaves the ten characters starting with '00'.
                                    RispostaComandoRS232 = RXbufferRS232
                                    RispostaComandoRS232 = RispostaComandoRS232.Substring(1) 'stx
                                    RispostaComandoRS232 = RispostaComandoRS232.Substring(0, RispostaComandoRS232.Length - 3)
                                    RXbufferRS232 = ""
                                    RispostaRS232 = ""
                                    WaitRispostaRS232 = False
                                    WaitRispostaComandoRS232 = False


                                ElseIf RXbufferRS232.Substring(0, 1) = Chr(6) Then
                                    RispostaRS232 = "ACK"
                                    WaitRispostaRS232 = False
                                    If RXbufferRS232.Length = 1 Then
                                        RXbufferRS232 = ""
                                    Else
                                        RXbufferRS232 = RXbufferRS232.Substring(1)
                                    End If

                                ElseIf RXbufferRS232.Substring(0, 1) = Chr(21) Then
                                    RispostaRS232 = "NAK"
                                    WaitRispostaRS232 = False
                                    WaitRispostaComandoRS232 = False
                                    RXbufferRS232 = ""
                                End If

                            End If

                            If CommandTimeout > 0 Then

                                Dim TimeAfter As DateTime = DateTime.Now
                                Dim interval As TimeSpan = TimeAfter.Subtract(TimeBefore)
                                TempoD = interval.Minutes * 60 * 1000 + interval.Seconds * 1000 + interval.Milliseconds
                                ' A timeout here also discards the partial buffer; each resend
                                ' clears it again at the top of the command loop.
                                If TempoD >= CommandTimeout Then
                                    WaitRispostaRS232 = False
                                    WaitRispostaComandoRS232 = False
                                    RXbufferRS232 = ""
                                    XEnq = True
                                End If
                            End If
                        Loop

                        ' After a NAK the buffer is already empty and the same bytes are written
                        ' again, until this pass's count exceeds MaxRetryCMD.
                        If RispostaRS232 = "NAK" Or RispostaRS232 = "ERR" Then
                            RispostaRS232 = ""
                            ScriviLog(2, "Risposta NAK o ERR su invio comando", 0, 0)
                            GiriNakCmd = GiriNakCmd + 1
                            If GiriNakCmd > MaxRetryCMD Then
                                ScriviLog(2, "Abbandono per NAK o ERR su invio comando", 0, 2)
                                InviaComandiRS232 = False
                                Exit Function
                            End If
                            Thread.Sleep(50)
                        Else
                            Exit Do
                        End If

                    Loop

                    ' As in the UDP branch, RetryAction is not reset between passes, so timeouts
                    ' on different rows with no reply between them count toward the same abort.
                    If XEnq Then
                        XEnq = False
                        ScriviLog(2, "Timeout su invio comando", 0, 0)
                        If RetryAction > 1 Then
                            RetryAction = RetryAction - 1
                            Thread.Sleep(50)
                            ' With any other TimeoutAction the For advances: a timed-out row is
                            ' skipped, while a timed-out check or '+/' is followed by the pending
                            ' row, because those passes had stepped XX back.
                            If TimeoutAction = TimeoutActionType.RepeatCommand Then
                                If InvioAnnullo Then
                                    Tentativi = 2
                                ElseIf CheckCommand Then
                                    nextRecord = True
                                Else
                                    XX = XX - 1
                                End If
                            End If

                        Else
                            ScriviLog(2, "Timeout in ricezione risposta a invio Comando", 0, 2)
                            RispostaRS232 = ""
                            InviaComandiRS232 = False
                            Exit Function
                        End If
                    Else

                        RetryAction = 3
                        MSCOMM1.Write(sendBytesAck, 0, 1)

                        Dim myRisposta As String
                        myRisposta = RispostaComandoRS232
                        ScriviLog(2, "Ricevuto messaggio :" & myRisposta, 0, 0)

                        Dim LenghtR As Integer = myRisposta.Length
                        ' On the last row the For ends at Next before the check is sent, so a
                        ' short reply there just ends the loop with True.
                        If LenghtR < 8 Then
                            nextRecord = True
                            Continue For

                        End If

                        Dim azioneR As String = myRisposta.Substring(0, 2)
                        Dim Separatore As String = ""
                        Dim Risposta As String = ""

                        'aggiorna lo stato pstatus
                        DammiPostaction(azioneR)
                        ScriviPstatus(myRisposta.Substring(0, 8), myRisposta)
                        FineCarta = False
                        SportelloAperto = False
                        DisplayDisconnesso = False
                        StatoNonOK = False

                        '  Se la condizione 00 è verificata invio effettivo del comando
                        If azioneR = "00" Then

                            nextRecord = False
                            Separatore = ""
                            If LenghtR > 9 Then
                                Separatore = myRisposta.Substring(9)
                            End If
                            Risposta = Replace(myRisposta, Chr(2), "")
                            Risposta = Replace(Risposta, Chr(3), "")
                            ScriviLog(2, "Condizione stampante : OK", 0, 0)

                            ' Tentativi changes from 1 to 2 only on a check pass; a row answered
                            ' 00 while Tentativi is 1 keeps the cancel armed until a later check
                            ' answers 00.
                            If CheckCommand And Tentativi = 1 Then
                                Tentativi = 2
                            End If

                            If Tentativi <> 3 Then
                                Continue For
                            Else
                                Exit For
                            End If

                        ElseIf azioneR = "1A" Then
                            ScriviLog(2, "Condizione stampante : STAMPANTE BUSY", 0, 0)
                            Thread.Sleep(50)

                            If CheckCommand Then
                                nextRecord = True
                                Continue For
                            Else
                                XX = XX - 1
                                nextRecord = False
                                Continue For
                            End If
                        ElseIf azioneR = cPaperEnd Then
                            ScriviLog(2, "Condizione stampante : CARTA FINITA", 0, 0)
                            FineCarta = True
                            StatoNonOK = True
                            Tentativi = 0
                            If CancelOnPaperEnd = CancelOnPaperEndType.CancelOnPaperEnd_On Then
                                ' Only 'VERO' or 'TRUE' from ReadPstatus, in any letter case, arms
                                ' the cancel; any other text leaves Tentativi at 0.
                                Dim st As String = ReadPstatus(PSAttributeEnum.PS_Fiscal_TROpen)
                                If st.ToUpper = "VERO" Or st.ToUpper = "TRUE" Then
                                    Tentativi = 1
                                End If

                            End If

                            Thread.Sleep(50)
                            nextRecord = True
                            If CheckCommand = False Then
                                XX = XX - 1
                            End If
                            Continue For

                        ElseIf azioneR = cSpoOpen Then
                            ScriviLog(2, "Condizione stampante : SPORTELLO APERTO", 0, 0)
                            SportelloAperto = True
                            StatoNonOK = True

                            Thread.Sleep(50)
                            nextRecord = True
                            ' The cSpoOpen and cDispNok branches follow the paper-end pattern
                            ' without touching Tentativi, so an armed cancel is kept.
                            If CheckCommand = False Then
                                XX = XX - 1
                            End If
                            Continue For

                        ElseIf azioneR = cDispNok Then
                            ScriviLog(2, "Condizione stampante : DISPLAY NON CONNESSO", 0, 0)
                            DisplayDisconnesso = True
                            StatoNonOK = True

                            Thread.Sleep(50)
                            nextRecord = True
                            If CheckCommand = False Then
                                XX = XX - 1
                            End If
                            Continue For
                        Else

                            ScriviLog(2, "Condizione stampante : " & PostActionError & " - Post Action: " & PostAction.ToString.Trim, 0, 0)

                            ' PostAction 9 aborts with False; here nextRecord is cleared, where
                            ' the UDP branch clears RS232Enq instead.
                            If PostAction = 9 Then
                                nextRecord = False
                                ScriviLog(1, "Abbandono Elaborazione File per errore grave", 0, 2)
                                InviaComandiRS232 = False
                                Exit Function
                            ElseIf PostAction = 1 Then
                                If CheckCommand = False Then
                                    XX = XX - 1
                                End If
                                nextRecord = False
                            ElseIf PostAction = 2 Then
                                nextRecord = False
                            ElseIf PostAction = 3 Then
                                Thread.Sleep(50)
                                nextRecord = True
                            ElseIf PostAction = 4 Then
                                Thread.Sleep(50)
                                If CheckCommand = False Then
                                    XX = XX - 1
                                End If
                                nextRecord = True
                            ElseIf PostAction = 5 Then
                                If CheckCommand = False Then
                                    XX = XX - 1
                                End If
                                nextRecord = False
                            End If

                        End If

                    End If

                Catch ex As Exception

                    ' An exception from Open, Write, ReadExisting or frame parsing ends the run
                    ' here; the port stays open, and the result stays False.
                    ScriviLog(1, "Errore in invio comando: " & ex.Message, 0, 2)
                    Exit Function

                End Try
            End If
        Next
        ScriviLog(1, "Fine Elaborazione File", 0, 2)

        ' Both conditions can hold here only after the Exit For, since every other outcome of a
        ' '+/' pass steps back to a valid index and takes another pass.
        If Tentativi = 3 And InvioAnnullo Then
            ScontrinoAnnullato = True
        End If
        InviaComandiRS232 = True

    End Function

#End Region

End Class
