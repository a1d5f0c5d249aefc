Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Net.Sockets
Imports System.Net
Imports System.IO.Ports

Partial Public Class SF20_NET

#Region "API SINGLE COMMAND"

    'Single UDP
    Private Function InviaSingleUDP(ByVal cComando As String) As Boolean

        ' Sends one command over UDP and returns True only when the printer answers it with status
        ' "00". Each pass first does the ENQ handshake, then sends the framed command and waits
        ' for an ETX-terminated reply, then acts on the status code. On failure it returns False
        ' and leaves a message in RispostaSingleCMD; on success RispostaSingleCMD holds the reply
        ' body.
        Dim ComandoOriginale As String
        Dim cENQ() As Byte
        Dim cACK() As Byte
        ' Ritorno both drives the outer loop and is the result. It turns True only when a pass
        ' carrying the caller's command gets status "00"; every other ending leaves it False and
        ' goes out by Exit While or GoTo ESCI.
        Dim Ritorno As Boolean = False
        Dim NumCMD As Integer = 0
        ' PHStartTime is taken just before each send; PHEndTime and PHwatcher are recomputed on
        ' every poll to measure how long the current wait has run.
        Dim PHStartTime As DateTime
        Dim PHEndTime As DateTime
        Dim PHwatcher As System.TimeSpan
        Dim ComandoPronto As Boolean
        ' Set by a paper-out, cover-open or display reply, or by PostAction 3 or 4, and read at
        ' the top of the next outer pass to swap in the status check.
        Dim CheckPrinterFound As Boolean = False
        Dim RispostaComandoOK As Boolean = False
        Dim RispostaComandoNAK As Boolean = False
        ' Both counters are compared with their maximum by equality, so the failing answer that
        ' finds a counter equal to its maximum is the one that ends the call.
        Dim RetryCMD As Integer = 0
        Dim RetryENQ As Integer = 0
        Dim RetryCheckBUSY As Integer = 0
        ' Set by the wait loops when the clock runs out and read after those loops end, so the
        ' code can tell a timeout apart from an answer that also ended the wait.
        Dim TimeOutTerminatoENQ As Boolean
        Dim TimeOutTerminatoCMD As Boolean

        ' Elapsed milliseconds of the wait in progress, set back to zero before each wait.
        Dim millisecondsCMD As Long
        Dim NumRetryENQ As Integer
        Dim NumRetryCMD As Integer

        ' startTimeOutCMD limits the ENQ wait and ActualTimeOut the command-reply wait; both are
        ' copied from TimeoutReply below, so they are equal in every call.
        Dim startTimeOutCMD As Long
        Dim ActualTimeOut As Long


        CheckPrinterFound = False
        RispostaComandoNAK = False
        RispostaComandoOK = False
        RetryCMD = 0
        RetryENQ = 0
        RetryCheckBUSY = 0
        millisecondsCMD = 0
        NumRetryENQ = 0

        ' ComandoOriginale keeps the caller's text as passed, before the slash and framing are
        ' added. During a pass cComando is overwritten with framed text or with "?/", so every
        ' path that resends the command restores it from here and frames it afresh.
        ComandoOriginale = cComando
        ' ENQ is ASCII 5 and ACK ASCII 6; the printer's answers are compared below as Chr(6) for
        ' ACK and Chr(21) for NAK.
        ReDim cENQ(0)
        ReDim cACK(0)
        cENQ(0) = 5
        cACK(0) = 6
        ' The 12000 ms default is written back into the public field, so later calls and other
        ' readers see it too.
        If TimeoutReply = 0 Then TimeoutReply = 12000
        ' The same limit applies separately to the ENQ wait and to the reply wait. Each wait
        ' restarts its clock at its own send, so one call can take several multiples of
        ' TimeoutReply.
        startTimeOutCMD = TimeoutReply
        ActualTimeOut = TimeoutReply

        ' The retry limits are read once into locals, so changing MaxRetryCMD or MaxRetryENQ while
        ' a call runs has no effect on that call.
        NumRetryCMD = MaxRetryCMD
        NumRetryENQ = MaxRetryENQ
        ' RetryENQ is never reset between passes, so every ENQ, including those before a "?/"
        ' status check, draws on the same MaxRetryENQ budget.
        RetryENQ = 0
        ' RetryCMD is reset only here, so one budget is shared by NAK, busy, paper-out, cover,
        ' display and PostAction retries across the whole call. For example, with MaxRetryCMD = 3
        ' the command gets at most 4 failed answers before the call gives up.
        RetryCMD = 0
        ComandoPronto = False
        ' Each pass is one ENQ handshake followed by one command exchange. A pass either ends the
        ' call or, through CheckPrinterFound and cComando, picks what the next pass sends: the
        ' original command again or the "?/" check.
        While Not Ritorno
            ' CheckPrinterFound set by the previous reply means this pass sends the "?/" status
            ' check instead of the command. RispostaComandoNAK marks it as a check pass, so that a
            ' "00" answer resumes the original command rather than ending the call.
            If CheckPrinterFound = False Then
                RispostaComandoNAK = False
                ' NumCMD is not changed in this function, so the row number logged here is 1 on
                ' every pass.
                ScriviLog(2, "Elaboro comando <" & cComando & "> - Riga: " & (NumCMD + 1).ToString.Trim, 0, 0)
            Else
                CheckPrinterFound = False
                RispostaComandoNAK = True
                ' The check string already ends with "/", so the suffix test below leaves it as is
                ' before framing.
                cComando = "?/"
                ScriviLog(2, "Invio Comando di Check '?/'", 0, 0)
            End If

            ' These two wait flags are not declared in this function; both are cleared here, and
            ' each wait below sets them True just before it starts polling.
            WaitRispostaUDP = False
            WaitRispostaComandoUDP = False
            ' An empty command goes to the Else at the end, which leaves the loop with False and
            ' does not write RispostaSingleCMD. A Nothing command throws on Length here, outside
            ' the Try, so the exception reaches the caller.
            If cComando.Length > 0 Then
                ' Callers may omit the trailing "/". A command that already ends with one is left
                ' unchanged.
                If cComando.Substring(cComando.Length - 1, 1) <> "/" Then cComando = cComando & "/"
                CompletaSF20(cComando)
                ' The framed command is read back from ComandoSF20 after CompletaSF20. The "?/"
                ' check goes through the same framing.
                cComando = ComandoSF20
                ' Encoding.Default is the system ANSI code page, so characters outside ASCII are
                ' sent as that code page encodes them.
                Dim cCMDdaInviare() As Byte = Encoding.Default.GetBytes(cComando)
                ' Everything from connecting to parsing the reply sits in this Try, so a socket
                ' error or a failed Substring on any pass ends the whole call through the Catch,
                ' with no retry.
                Try
                    ' Connect fixes the remote host for the Send calls that follow and is repeated
                    ' on every pass, including status-check passes.
                    RXUdpClient.Connect(TCPAddress, TCPPort)
                    ' ComandoPronto is never set True in this function, so this loop and the
                    ' command loop end only through Exit While or GoTo.
                    While ComandoPronto = False
                        ' Each ENQ attempt starts from an empty buffer and a cleared status
                        ' record, so nothing parsed in an earlier attempt is carried into this
                        ' one.
                        millisecondsCMD = 0
                        TimeOutTerminatoENQ = False
                        WaitRispostaUDP = True
                        RXbufferUDP = ""
                        ' ClearPstatus resets the shared Pstatus record before CmdSent is set, so
                        ' during the handshake it shows "ENQ" as the last command sent until the
                        ' command loop overwrites it.
                        ClearPstatus(Pstatus)
                        With Pstatus
                            .CmdSent = "ENQ"
                        End With
                        ' The clock starts just before the send, so the ENQ timeout is measured
                        ' from this attempt and each retry gets the full TimeoutReply afresh.
                        PHStartTime = DateTime.Now
                        RXUdpClient.Send(cENQ, 1)
                        ' The loop polls with no pause, checking for data and then the clock on
                        ' every turn, until an answer or the timeout clears WaitRispostaUDP.
                        While WaitRispostaUDP = True
                            ' Receive is called only when data is waiting, so the loop never
                            ' blocks and the timeout is checked on every pass.
                            If RXUdpClient.Available > 0 Then
                                ' Receive fills RemoteIpEndPoint with the sender's address.
                                ' Because the socket was connected above, it hands back only
                                ' datagrams from TCPAddress and TCPPort.
                                Dim ricezione As Byte() = RXUdpClient.Receive(RemoteIpEndPoint)
                                RXbufferUDP = New String(Encoding.Default.GetChars(ricezione))
                                ' In the ENQ phase each datagram replaces the buffer. Only a
                                ' single byte is a valid answer, and anything longer counts as ERR
                                ' and is retried.
                                If RXbufferUDP.Length = 1 Then
                                    ' Any single byte other than NAK or ACK is treated as ERR, the
                                    ' same as an over-long datagram, and is retried.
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
                            ' A negative TimeoutReply makes this test false, so the ENQ wait then
                            ' has no time limit; zero never reaches here because of the default
                            ' above.
                            If startTimeOutCMD > 0 Then
                                PHEndTime = DateTime.Now
                                PHwatcher = PHEndTime.Subtract(PHStartTime)
                                ' Elapsed time is rebuilt from its parts. For example, 1 min 2 s
                                ' 345 ms gives 60000 + 2000 + 345 = 62345 ms.
                                millisecondsCMD = (PHwatcher.Minutes * 60 * 1000) + (PHwatcher.Seconds * 1000) + PHwatcher.Milliseconds
                                ' The answer is checked first on each turn, but if the clock has
                                ' also passed the limit on that same turn, RispostaUDP is blanked
                                ' here and the attempt counts as a timeout.
                                If millisecondsCMD >= startTimeOutCMD Then
                                    WaitRispostaUDP = False
                                    WaitRispostaComandoUDP = False
                                    RispostaUDP = ""
                                    TimeOutTerminatoENQ = True
                                End If
                            End If
                        End While

                        ' A timeout leaves RispostaUDP empty, so the loop exits and the timeout is
                        ' reported just below.
                        If RispostaUDP = "NAK" Or RispostaUDP = "ERR" Then
                            ' RetryENQ is logged before it is incremented, so with MaxRetryENQ = 2
                            ' the logs read 0, 1 and 2, and the one logging "2 di 2" ends the
                            ' call.
                            ScriviLog(2, "Risposta NAK o ERR su invio ENQ. Tentativo " & (RetryENQ).ToString.Trim & " di " & (NumRetryENQ).ToString.Trim, 0, 0)
                            ' The UDP path has no greater-than-zero guard. With MaxRetryENQ = 0
                            ' the first NAK or ERR on ENQ fails the call, unlike the serial path.
                            If RetryENQ = NumRetryENQ Then
                                Ritorno = False
                                RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryENQ.ToString.Trim & ") di invio ENQ"
                                ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryENQ.ToString.Trim & ") di invio ENQ", 0, 0)
                                ' GoTo ESCI is needed here because Exit While would only end the
                                ' ENQ loop. With TimeOutTerminatoENQ still False, the code would
                                ' then go on to send the command anyway.
                                GoTo ESCI
                            Else
                                ' Worked example with MaxRetryENQ = 2 and only NAKs: RetryENQ goes
                                ' 0 to 1, then 1 to 2, and the third NAK finds 2 = 2 and ends the
                                ' call, so three ENQs go out in all, or fewer if an earlier pass
                                ' already used some of the budget.
                                RetryENQ = RetryENQ + 1
                                Threading.Thread.Sleep(50)
                            End If
                        Else
                            ' An ACK or a timeout leaves the ENQ loop here; the If just below
                            ' tells them apart through TimeOutTerminatoENQ.
                            Exit While
                        End If

                    End While
                    If TimeOutTerminatoENQ Then 'Timeout
                        TimeOutTerminatoENQ = False
                        Ritorno = False
                        RispostaSingleCMD = "Timeout su invio ENQ"
                        ScriviLog(2, "Timeout su invio ENQ", 0, 0)
                        ' The ENQ loop has already ended, so this Exit While leaves the outer pass
                        ' loop and the call returns False.
                        Exit While
                    Else
                        ScriviLog(2, "Cassa collegata OK, invio comando", 0, 0)
                        ' This loop repeats only after a NAK to the command; a complete reply or a
                        ' timeout leaves it through the Exit While below.
                        While ComandoPronto = False
                            ' Two flags track the two parts of the answer: WaitRispostaUDP waits
                            ' for the ACK and WaitRispostaComandoUDP for the ETX-terminated frame.
                            ' The wait lasts while either is still True.
                            WaitRispostaUDP = True
                            WaitRispostaComandoUDP = True
                            RXbufferUDP = ""
                            ClearPstatus(Pstatus)
                            With Pstatus
                                ' CmdSent now records the framed text, or the framed "?/" on a
                                ' check pass.
                                .CmdSent = cComando
                            End With
                            ' The reply clock restarts with each send, so every NAK retry gets a
                            ' full ActualTimeOut.
                            PHStartTime = DateTime.Now
                            RXUdpClient.Send(cCMDdaInviare, cCMDdaInviare.Length)
                            millisecondsCMD = 0
                            TimeOutTerminatoCMD = False
                            ' An ACK alone clears only the first flag, so the loop keeps polling
                            ' for the frame; a NAK or a complete frame clears both.
                            While WaitRispostaUDP = True Or WaitRispostaComandoUDP = True
                                'ricezione ACK o NAK e messaggio completo
                                If RXUdpClient.Available > 0 Then
                                    Dim ricezione As Byte() = RXUdpClient.Receive(RemoteIpEndPoint)
                                    RXbufferUDP = RXbufferUDP & New String(Encoding.Default.GetChars(ricezione))
                                    ' The buffer is appended across datagrams because a reply may
                                    ' arrive in pieces. Only a trailing ETX marks it complete.
                                    If RXbufferUDP.Substring(RXbufferUDP.Length - 1, 1) = Chr(3) Then 'messaggio completo
                                        ' One datagram may carry the ACK and the whole frame
                                        ' together; the leading ACK is then recorded and stripped
                                        ' before the body is cut out.
                                        If RXbufferUDP.Substring(0, 1) = Chr(6) Then
                                            RispostaUDP = "ACK"
                                            WaitRispostaUDP = False
                                            RXbufferUDP = RXbufferUDP.Substring(1)
                                        End If
                                        ' A frame that arrives without a leading ACK is accepted
                                        ' the same way, since the ETX test alone decides
                                        ' completion.
                                        RispostaComandoUDP = RXbufferUDP
                                        ' Drops the first character and the last three, the last
                                        ' of which is the ETX. For example, a 12-character frame
                                        ' leaves 8 characters, the least that Substring(0, 8)
                                        ' below accepts.
                                        RispostaComandoUDP = RispostaComandoUDP.Substring(1)
                                        RispostaComandoUDP = RispostaComandoUDP.Substring(0, RispostaComandoUDP.Length - 3)
                                        RXbufferUDP = ""
                                        RispostaUDP = ""
                                        WaitRispostaUDP = False
                                        WaitRispostaComandoUDP = False
                                    ElseIf RXbufferUDP.Substring(0, 1) = Chr(6) Then
                                        RispostaUDP = "ACK"
                                        WaitRispostaUDP = False
                                        If RXbufferUDP.Length = 1 Then
                                            RXbufferUDP = ""
                                        Else
                                            RXbufferUDP = RXbufferUDP.Substring(1)
                                        End If
                                    ElseIf RXbufferUDP.Substring(0, 1) = Chr(21) Then
                                        RispostaUDP = "NAK"
                                        WaitRispostaUDP = False
                                        WaitRispostaComandoUDP = False
                                        RXbufferUDP = ""
                                    End If
                                End If

                                ' As with the ENQ wait, a negative TimeoutReply removes the limit.
                                ' The buffer is not cleared on timeout here, but each later send
                                ' clears it first.
                                If ActualTimeOut > 0 Then
                                    PHEndTime = DateTime.Now
                                    PHwatcher = PHEndTime.Subtract(PHStartTime)
                                    millisecondsCMD = (PHwatcher.Minutes * 60 * 1000) + (PHwatcher.Seconds * 1000) + PHwatcher.Milliseconds
                                    ' A frame completed on the same turn that the limit passes
                                    ' still counts as a timeout, because this check runs after the
                                    ' parse and sets TimeOutTerminatoCMD.
                                    If millisecondsCMD >= ActualTimeOut Then
                                        WaitRispostaUDP = False
                                        WaitRispostaComandoUDP = False
                                        TimeOutTerminatoCMD = True
                                    End If
                                End If
                            End While

                            ' A complete frame clears RispostaUDP, so only a NAK reaches this
                            ' retry branch. A timeout leaves the branch through the Else and is
                            ' handled after the loop.
                            If RispostaUDP = "NAK" Or RispostaUDP = "ERR" Then
                                ' The NAK marker is cleared before resending, so the next turn is
                                ' judged only on the new answer.
                                RispostaUDP = ""
                                ScriviLog(2, "Risposta NAK o ERR su invio comando", 0, 0)
                                ' MaxRetryCMD of 0 or less skips the counter, so NAK is retried
                                ' without limit until a timeout or another exit.
                                If NumRetryCMD > 0 Then
                                    If RetryCMD = NumRetryCMD Then
                                        Ritorno = False
                                        RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando"
                                        ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando", 0, 0)
                                        ' GoTo rather than Exit While, because Exit While would
                                        ' only leave the command loop. The code would then send
                                        ' ACK and parse a reply that never arrived.
                                        GoTo ESCI
                                    Else
                                        ' Worked example with MaxRetryCMD = 2 and three NAKs in a
                                        ' row: RetryCMD goes 0 to 1 and 1 to 2, and the third NAK
                                        ' ends the call. Status replies later in the call draw on
                                        ' the same counter.
                                        RetryCMD = RetryCMD + 1
                                    End If
                                End If
                                ' After the pause the loop resends the same framed bytes in
                                ' cCMDdaInviare at once, without a new ENQ handshake.
                                Threading.Thread.Sleep(50)
                            Else
                                Exit While
                            End If
                        End While
                        ' A timeout sends no ACK. An accepted frame is confirmed with ACK right
                        ' after this check whatever status it carries, so error replies and "?/"
                        ' answers are acknowledged too.
                        If TimeOutTerminatoCMD = True Then
                            TimeOutTerminatoCMD = False
                            RispostaUDP = ""
                            RispostaSingleCMD = "Timeout su invio comando"
                            ScriviLog(2, "Timeout in ricezione risposta a invio Comando", 0, 0)
                            Ritorno = False
                            Exit While
                        Else
                            'Valida Scontrino
                            RXUdpClient.Send(cACK, 1)
                        End If

                        ' The reply body, with framing stripped, is parsed as text; its first two
                        ' characters are the status code that selects the branch below.
                        Dim ElaboraRispostaComando = RispostaComandoUDP
                        ScriviLog(2, "Ricevuto messaggio :" & ElaboraRispostaComando, 0, 0)
                        ' For example, a body starting "1A" selects the busy branch and one
                        ' starting "00" the success branch; a body of fewer than two characters
                        ' throws and ends in the Catch.
                        Dim RispCMD As String = ElaboraRispostaComando.Substring(0, 2)
                        Dim RispArg1 As String = ""
                        Dim RispArg2 As String = ""
                        ' The Else branch below reads PostAction and PostActionError after this
                        ' call.
                        DammiPostaction(RispCMD)
                        ' A reply body shorter than 8 characters makes Substring throw, which
                        ' lands in the Catch and ends the call with False.
                        ScriviPstatus(ElaboraRispostaComando.Substring(0, 8), ElaboraRispostaComando)
                        ' The flags are cleared before every reply is evaluated, so after the call
                        ' they describe only the last reply received.
                        FineCarta = False
                        ' StatoNonOK is set True again only by the paper-out, cover-open and
                        ' display branches; any other error status leaves all four flags False.
                        SportelloAperto = False
                        DisplayDisconnesso = False
                        StatoNonOK = False
                        ' A "00" answer either ends the call with True or, on a check pass, sends
                        ' the loop round to the original command.
                        If RispCMD = "00" Then
                            ScriviLog(2, "Condizione stampante : OK", 0, 0)
                            ' On a check pass, "00" only means the printer has recovered. The
                            ' original command is restored and sent again on the next pass,
                            ' starting with a fresh ENQ.
                            If RispostaComandoNAK = False Then
                                ' On success the caller receives the whole reply body, status code
                                ' included, in RispostaSingleCMD.
                                RispostaSingleCMD = ElaboraRispostaComando
                                Ritorno = True
                                Exit While
                            Else
                                CheckPrinterFound = False
                                RispostaComandoNAK = False
                                cComando = ComandoOriginale
                            End If
                        ElseIf RispCMD = "1A" Then
                            ' Busy is retried by resending the original command on the next pass,
                            ' with a new ENQ, not by sending "?/" first.
                            ScriviLog(2, "Condizione stampante : STAMPANTE BUSY", 0, 0)
                            If NumRetryCMD > 0 Then
                                If RetryCMD = NumRetryCMD Then
                                    Ritorno = False
                                    RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando su BUSY"
                                    ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando su BUSY", 0, 0)
                                    ' The status chain sits after the command loop, so this Exit
                                    ' While leaves the outer pass loop and the call returns False
                                    ' with the busy message.
                                    Exit While
                                Else
                                    RetryCMD = RetryCMD + 1
                                End If
                            End If
                            ' The 50 ms pause is the only delay before the next pass starts its
                            ' ENQ.
                            Threading.Thread.Sleep(50)
                            CheckPrinterFound = False
                            RispostaComandoNAK = False
                            ' cComando still holds framed text here, so it is reset to the
                            ' caller's text; the next pass adds the slash and framing again.
                            cComando = ComandoOriginale
                        ElseIf RispCMD = cPaperEnd Then
                            ScriviLog(2, "Condizione stampante : CARTA FINITA", 0, 0)
                            ' These flags stay set if the call ends here: paper out on the last
                            ' allowed retry returns False with FineCarta and StatoNonOK True,
                            ' while a later "00" check clears them when its reply is evaluated.
                            FineCarta = True
                            StatoNonOK = True
                            If NumRetryCMD > 0 Then
                                If RetryCMD = NumRetryCMD Then
                                    Ritorno = False
                                    RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando su FINE CARTA"
                                    ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando su FINE CARTA", 0, 0)
                                    Exit While
                                Else
                                    RetryCMD = RetryCMD + 1
                                End If
                            End If
                            Threading.Thread.Sleep(50)
                            ' The next pass sends "?/" instead of the command. The command is
                            ' restored only once a check answers "00", and each check that repeats
                            ' this condition uses one more retry.
                            CheckPrinterFound = True
                            RispostaComandoNAK = False
                        ElseIf RispCMD = cSpoOpen Then
                            ScriviLog(2, "Condizione stampante : SPORTELLO APERTO", 0, 0)
                            ' Handled like paper out, except that SportelloAperto is the flag
                            ' raised; the next pass sends the status check.
                            SportelloAperto = True
                            StatoNonOK = True
                            If NumRetryCMD > 0 Then
                                If RetryCMD = NumRetryCMD Then
                                    Ritorno = False
                                    RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando su SPORTELLO APERTO"
                                    ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando su SPORTELLO APERTO", 0, 0)
                                    Exit While
                                Else
                                    RetryCMD = RetryCMD + 1
                                End If
                            End If
                            Threading.Thread.Sleep(50)
                            CheckPrinterFound = True
                            RispostaComandoNAK = False
                        ElseIf RispCMD = cDispNok Then
                            ScriviLog(2, "Condizione stampante : DISPLAY NON CONNESSO", 0, 0)
                            ' Handled like paper out and cover open, raising DisplayDisconnesso;
                            ' the following pass is a status check.
                            DisplayDisconnesso = True
                            StatoNonOK = True
                            If NumRetryCMD > 0 Then
                                If RetryCMD = NumRetryCMD Then
                                    Ritorno = False
                                    RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando su DISPLAY NON CONNESSO"
                                    ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando su DISPLAY NON CONNESSO", 0, 0)
                                    Exit While
                                Else
                                    RetryCMD = RetryCMD + 1
                                End If
                            End If
                            Threading.Thread.Sleep(50)
                            CheckPrinterFound = True
                            RispostaComandoNAK = False
                        Else
                            ' Codes not handled above fall through to the PostAction value read
                            ' after DammiPostaction, and the log records its error text and action
                            ' number.
                            ScriviLog(2, "Condizione stampante : " & PostActionError & " - Post Action: " & PostAction.ToString.Trim, 0, 0)
                            ' PostAction 9 and 2 stop without retry. 1 and 5 resend the original
                            ' command at once, 3 and 4 wait 50 ms and send a status check, and any
                            ' other value ends the call with False.
                            If PostAction = 9 Then 'ferma la stampante
                                ' PostAction 9 ends the call at once without charging a retry and
                                ' without a status check.
                                Ritorno = False
                                RispostaSingleCMD = "Errore Grave. Necessario intervento tecnico"
                                ScriviLog(2, "Errore Grave. Necessario intervento tecnico", 0, 0)
                                Exit While
                            ElseIf PostAction = 1 Then 'Empty buffer and send command
                                ' When MaxRetryCMD is 0 or less no limit applies, so this branch
                                ' can repeat until another exit ends the call.
                                If NumRetryCMD > 0 Then
                                    If RetryCMD = NumRetryCMD Then
                                        Ritorno = False
                                        RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando"
                                        ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando", 0, 0)
                                        Exit While
                                    Else
                                        RetryCMD = RetryCMD + 1
                                    End If
                                End If
                                ' The next pass starts at once with a new ENQ and the caller's
                                ' command reframed.
                                CheckPrinterFound = False
                                RispostaComandoNAK = False
                                cComando = ComandoOriginale
                            ElseIf PostAction = 2 Then 'Print is stopped Ostentare ErrorDescription character.
                                ' PostAction 2 ends the call without a retry and points the caller
                                ' to the error description.
                                Ritorno = False
                                RispostaSingleCMD = "Comando non eseguito. Verificare ErrorDescription"
                                ScriviLog(2, "Comando non eseguito. Verificare ErrorDescription", 0, 0)
                                Exit While
                            ElseIf PostAction = 3 Then 'sleep e retry senza fermare stampante
                                If NumRetryCMD > 0 Then
                                    If RetryCMD = NumRetryCMD Then
                                        Ritorno = False
                                        RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando"
                                        ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando", 0, 0)
                                        Exit While
                                    Else
                                        RetryCMD = RetryCMD + 1
                                    End If
                                End If
                                Threading.Thread.Sleep(50)
                                ' Only the flag is set and cComando is left as is, because the
                                ' next pass replaces cComando with "?/" and a "00" answer to it
                                ' restores the original.
                                CheckPrinterFound = True
                                RispostaComandoNAK = False
                            ElseIf PostAction = 4 Then 'sleep e retry senza fermare stampante
                                If NumRetryCMD > 0 Then
                                    If RetryCMD = NumRetryCMD Then
                                        Ritorno = False
                                        RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando"
                                        ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando", 0, 0)
                                        Exit While
                                    Else
                                        RetryCMD = RetryCMD + 1
                                    End If
                                End If
                                Threading.Thread.Sleep(50)
                                CheckPrinterFound = True
                                RispostaComandoNAK = False
                            ElseIf PostAction = 5 Then 'retry senza fermare stampante
                                If NumRetryCMD > 0 Then
                                    If RetryCMD = NumRetryCMD Then
                                        Ritorno = False
                                        RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando"
                                        ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando", 0, 0)
                                        Exit While
                                    Else
                                        RetryCMD = RetryCMD + 1
                                    End If
                                End If
                                CheckPrinterFound = False
                                RispostaComandoNAK = False
                                cComando = ComandoOriginale
                            Else
                                ' Any other PostAction leaves with False and does not write
                                ' RispostaSingleCMD, so the caller sees whatever message an
                                ' earlier exchange or call left there.
                                Exit While
                            End If
                        End If
                    End If
                Catch EX As Exception
                    ' The Catch does not close or reset the socket; each later pass or call
                    ' connects it again before sending.
                    Ritorno = False
                    RispostaSingleCMD = "Errore in invio Comando"
                    ScriviLog(2, "Errore in invio Comando", 0, 0)
                    Exit While
                End Try
            Else
                Exit While
            End If
        End While
' ESCI is reached by both GoTo jumps from the ENQ and NAK limits and by every Exit While from the
' outer loop; the level-1 log line is written on all of them.
ESCI:
        ScriviLog(1, "Fine Elaborazione Comando", 0, 0)
        ' True only after a "00" answer to the caller's own command, with RispostaSingleCMD then
        ' holding the reply body; otherwise it holds a failure message or an earlier value.
        Return Ritorno

    End Function

    'Single RS232
    Private Function InviaSingleRS232(ByVal cComando As String) As Boolean

        ' Sends one command over the serial port and returns True only when the printer answers it
        ' with status "00". The handshake, framing, retries and status handling match
        ' InviaSingleUDP. The differences are three CAN bytes before each ENQ and no retry limit
        ' on ENQ when MaxRetryENQ is 0.
        Dim ComandoOriginale As String

        Dim cENQ() As Byte
        Dim cACK() As Byte
        Dim Ritorno As Boolean = False
        Dim PHStartTime As DateTime
        Dim PHEndTime As DateTime
        Dim PHwatcher As System.TimeSpan
        Dim ComandoPronto As Boolean
        Dim CheckPrinterFound As Boolean = False
        Dim RispostaComandoOK As Boolean = False
        Dim RispostaComandoNAK As Boolean = False
        Dim NumCMD As Integer = 0
        Dim RetryCMD As Integer = 0
        Dim RetryENQ As Integer = 0
        Dim RetryCheckBUSY As Integer = 0
        Dim NumRetryCMD As Integer = 0
        Dim NumRetryENQ As Integer = 0
        Dim TimeOutTerminatoENQ As Boolean
        Dim TimeOutTerminatoCMD As Boolean
        ' CANCOMMAND holds ASCII CAN (24); three of them precede every ENQ attempt.
        Dim CANCOMMAND() As Byte
        Dim millisecondsCMD As Long
        Dim startTimeOutCMD As Long
        Dim ActualTimeOut As Long


        CheckPrinterFound = False
        RispostaComandoNAK = False
        RispostaComandoOK = False
        RetryCMD = 0
        RetryENQ = 0
        RetryCheckBUSY = 0
        millisecondsCMD = 0
        NumRetryENQ = 0

        ' As on the network path, the caller's unframed text is kept so that later passes can
        ' rebuild the frame from it.
        ComandoOriginale = cComando
        ReDim cENQ(0)
        ReDim cACK(0)
        ReDim CANCOMMAND(0)
        cENQ(0) = 5
        cACK(0) = 6
        CANCOMMAND(0) = 24
        ' TimeoutReply is the same field the UDP path defaults, so whichever path runs first with
        ' it at 0 stores 12000 for both.
        If TimeoutReply = 0 Then TimeoutReply = 12000
        startTimeOutCMD = TimeoutReply
        ActualTimeOut = TimeoutReply

        ' The same MaxRetryCMD and MaxRetryENQ settings are read as on the UDP path, but a
        ' MaxRetryENQ of 0 or less means no limit on ENQ retries here.
        NumRetryCMD = MaxRetryCMD
        NumRetryENQ = MaxRetryENQ
        RetryENQ = 0
        RetryCMD = 0
        ComandoPronto = False
        ' Same pass structure as the UDP loop: a handshake, one command exchange, and a status
        ' decision that either sets up the next pass or ends the call.
        While Not Ritorno
            If CheckPrinterFound = False Then
                RispostaComandoNAK = False
                ScriviLog(2, "Elaboro comando <" & cComando & "> - Riga: " & (NumCMD + 1).ToString.Trim, 0, 0)
            Else
                CheckPrinterFound = False
                RispostaComandoNAK = True
                ' A status-check pass sends "?/", framed like any command and preceded by the same
                ' CAN and ENQ handshake.
                cComando = "?/"
                ScriviLog(2, "Invio Comando di Check '?/'", 0, 0)
            End If
            ' This path sets only the RS232 wait flags, buffer and answer fields; the UDP ones are
            ' left untouched.
            WaitRispostaRS232 = False
            WaitRispostaComandoRS232 = False
            If cComando.Length > 0 Then
                If cComando.Substring(cComando.Length - 1, 1) <> "/" Then cComando = cComando & "/"
                CompletaSF20(cComando)
                cComando = ComandoSF20
                Dim cCMDdaInviare() As Byte = Encoding.Default.GetBytes(cComando)
                Try
                    ' The port is opened on first use and stays open after the call returns.
                    If MSCOMM1.IsOpen = False Then
                        MSCOMM1.Open()
                    End If
                    ' Each turn of this loop is one ENQ attempt; it ends on ACK or timeout, or
                    ' jumps to ESCI when the ENQ limit is reached.
                    While ComandoPronto = False
                        ' The buffer is cleared for each ENQ attempt. If two bytes arrive before
                        ' the check, they count as ERR.
                        RXbufferRS232 = ""
                        millisecondsCMD = 0
                        TimeOutTerminatoENQ = False
                        '-------Invio ENQ
                        MSCOMM1.Write(CANCOMMAND, 0, 1)
                        MSCOMM1.Write(CANCOMMAND, 0, 1)
                        MSCOMM1.Write(CANCOMMAND, 0, 1)
                        WaitRispostaRS232 = True
                        ClearPstatus(Pstatus)
                        With Pstatus
                            .CmdSent = "ENQ"
                        End With
                        PHStartTime = DateTime.Now
                        ' The ENQ timeout is measured from this write and restarts with every
                        ' attempt.
                        MSCOMM1.Write(cENQ, 0, 1)

                        ' The loop polls with no pause; each turn appends whatever the port has
                        ' buffered, then checks the clock.
                        While WaitRispostaRS232 = True
                            ' ReadExisting returns at once with whatever is buffered. It decodes
                            ' with the port's Encoding, not the Encoding.Default used to build the
                            ' command bytes.
                            RXbufferRS232 = RXbufferRS232 & MSCOMM1.ReadExisting
                            ' With nothing read yet, only the clock can end this wait. The first
                            ' non-empty read decides the answer: exactly one byte is ACK, NAK or
                            ' ERR, and two or more bytes together count as ERR.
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
                            ' A negative TimeoutReply skips this test, so the wait then goes on
                            ' until a byte arrives.
                            If startTimeOutCMD > 0 Then
                                PHEndTime = DateTime.Now
                                PHwatcher = PHEndTime.Subtract(PHStartTime)
                                millisecondsCMD = (PHwatcher.Minutes * 60 * 1000) + (PHwatcher.Seconds * 1000) + PHwatcher.Milliseconds
                                ' If a byte and the limit come on the same turn, the timeout
                                ' overwrites the answer and the attempt counts as a timeout.
                                If millisecondsCMD >= startTimeOutCMD Then
                                    WaitRispostaRS232 = False
                                    WaitRispostaComandoRS232 = False
                                    RispostaRS232 = ""
                                    TimeOutTerminatoENQ = True
                                End If
                            End If
                        End While
                        If RispostaRS232 = "NAK" Or RispostaRS232 = "ERR" Then
                            ' The attempt number is logged before it is incremented, so with
                            ' MaxRetryENQ = 3 the logs run 0, 1, 2 and 3, and the fourth NAK or
                            ' ERR ends the call.
                            ScriviLog(2, "Risposta NAK o ERR su invio ENQ. Tentativo " & (RetryENQ).ToString.Trim & " di " & (NumRetryENQ).ToString.Trim, 0, 0)
                            ' A MaxRetryENQ of 0 or less skips the counter. NAK or ERR on ENQ is
                            ' then retried every 50 ms until a timeout ends it.
                            If NumRetryENQ > 0 Then
                                If RetryENQ = NumRetryENQ Then
                                    Ritorno = False
                                    RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryENQ.ToString.Trim & ") di invio ENQ"
                                    ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryENQ.ToString.Trim & ") di invio ENQ", 0, 0)
                                    ' GoTo leaves the ENQ loop and the outer loop together. Exit
                                    ' While would fall through to sending the command.
                                    GoTo ESCI
                                Else
                                    RetryENQ = RetryENQ + 1
                                End If
                            End If
                            ' The pause comes before the next CAN and ENQ on both the counted and
                            ' the unlimited path.
                            Threading.Thread.Sleep(50)
                        Else
                            ' ACK, or a timeout that blanked RispostaRS232, leaves the ENQ loop
                            ' here.
                            Exit While
                        End If

                    End While
                    ' The timeout case is checked first; this Exit While leaves the outer pass
                    ' loop because the ENQ loop is already closed.
                    If TimeOutTerminatoENQ = True Then 'Timeout
                        TimeOutTerminatoENQ = False
                        Ritorno = False
                        RispostaSingleCMD = "Timeout su invio ENQ"
                        ScriviLog(2, "Timeout su invio ENQ", 0, 0)
                        Exit While
                    Else
                        ScriviLog(2, "Cassa collegata OK, invio comando", 0, 0)
                        ' Repeats only when the printer NAKs the command; the framed bytes are
                        ' then rewritten without a new CAN or ENQ.
                        While ComandoPronto = False
                            ' WaitRispostaRS232 waits for the ACK and WaitRispostaComandoRS232 for
                            ' the ETX-terminated frame; both start True and the wait lasts until
                            ' both are False or the clock runs out.
                            WaitRispostaRS232 = True
                            WaitRispostaComandoRS232 = True
                            RXbufferRS232 = ""
                            ClearPstatus(Pstatus)
                            With Pstatus
                                .CmdSent = cComando
                            End With
                            PHStartTime = DateTime.Now
                            ' The whole framed command is written in one call, and the reply clock
                            ' starts just before it.
                            MSCOMM1.Write(cCMDdaInviare, 0, cCMDdaInviare.Length)
                            millisecondsCMD = 0
                            TimeOutTerminatoCMD = False
                            While WaitRispostaRS232 = True Or WaitRispostaComandoRS232 = True
                                ' Serial data can arrive split at any byte, so each read is
                                ' appended and the buffer is rechecked as a whole on every turn.
                                RXbufferRS232 = RXbufferRS232 & MSCOMM1.ReadExisting()
                                If RXbufferRS232.Length > 0 Then
                                    ' A trailing ETX ends the frame. For example, a buffer of ACK
                                    ' followed by a frame is first stripped of the ACK and then
                                    ' cut down to the body.
                                    If RXbufferRS232.Substring(RXbufferRS232.Length - 1, 1) = Chr(3) Then
                                        If RXbufferRS232.Substring(0, 1) = Chr(6) Then
                                            RispostaRS232 = "ACK"
                                            WaitRispostaRS232 = False
                                            RXbufferRS232 = RXbufferRS232.Substring(1)
                                        End If
                                        ' Removing the first character and the last three leaves
                                        ' the body: a 15-character frame gives 15 - 1 - 3 = 11
                                        ' characters, and a frame shorter than 4 characters makes
                                        ' Substring throw, ending the call through the Catch.
                                        RispostaComandoRS232 = RXbufferRS232
                                        RispostaComandoRS232 = RispostaComandoRS232.Substring(1)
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
                                ' The command-reply limit is checked on every turn, whether or not
                                ' anything was read.
                                If ActualTimeOut > 0 Then
                                    PHEndTime = DateTime.Now
                                    PHwatcher = PHEndTime.Subtract(PHStartTime)
                                    millisecondsCMD = (PHwatcher.Minutes * 60 * 1000) + (PHwatcher.Seconds * 1000) + PHwatcher.Milliseconds
                                    ' A frame completed on the same turn that the limit passes
                                    ' still counts as a timeout, since this check runs after the
                                    ' parse.
                                    If millisecondsCMD >= ActualTimeOut Then
                                        WaitRispostaRS232 = False
                                        WaitRispostaComandoRS232 = False
                                        ' On timeout a partly received frame is discarded.
                                        RXbufferRS232 = ""
                                        TimeOutTerminatoCMD = True
                                    End If
                                End If
                            End While
                            ' A complete frame blanks RispostaRS232 and a timeout leaves it as ACK
                            ' or blank, so only a NAK takes this retry branch.
                            If RispostaRS232 = "NAK" Or RispostaRS232 = "ERR" Then
                                RispostaRS232 = ""
                                ScriviLog(2, "Risposta NAK o ERR su invio comando", 0, 0)
                                ' With MaxRetryCMD at 0 or less, NAKs on the command are resent
                                ' every 50 ms without any count.
                                If NumRetryCMD > 0 Then
                                    If RetryCMD = NumRetryCMD Then
                                        Ritorno = False
                                        RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando"
                                        ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando", 0, 0)
                                        ' GoTo, because Exit While would only leave the command
                                        ' loop and go on to parse a reply that never arrived.
                                        GoTo ESCI
                                    Else
                                        RetryCMD = RetryCMD + 1
                                    End If
                                End If
                                Threading.Thread.Sleep(50)
                            Else
                                Exit While
                            End If
                        End While
                        ' A timeout skips the ACK write and ends the call; a complete frame is
                        ' acknowledged on the next line whatever status it carries.
                        If TimeOutTerminatoCMD = True Then
                            TimeOutTerminatoCMD = False
                            RispostaRS232 = ""
                            RispostaSingleCMD = "Timeout su invio comando"
                            ScriviLog(2, "Timeout in ricezione risposta a invio Comando", 0, 0)
                            Ritorno = False
                            ' This Exit While leaves the outer loop, since the command loop has
                            ' already ended.
                            Exit While
                        Else
                            'Valida Scontrino
                            MSCOMM1.Write(cACK, 0, 1)
                        End If
                        ' From here the serial reply goes through the same status handling as the
                        ' UDP reply.
                        Dim ElaboraRispostaComando = RispostaComandoRS232
                        ScriviLog(2, "Ricevuto messaggio :" & ElaboraRispostaComando, 0, 0)
                        ' The first two characters of the body are the status code; a body of one
                        ' character or none throws here and ends in the Catch.
                        Dim RispCMD As String = ElaboraRispostaComando.Substring(0, 2)
                        Dim RispArg1 As String = ""
                        Dim RispArg2 As String = ""
                        ' Called for every reply, before the status branches; only the final Else
                        ' reads PostAction and PostActionError afterward.
                        DammiPostaction(RispCMD)
                        ' ScriviPstatus gets the first eight characters and the whole body. For
                        ' example, a 20-character body passes characters 0 to 7 as the first
                        ' argument, while a body of 2 to 7 characters passes the status read above
                        ' but throws here.
                        ScriviPstatus(ElaboraRispostaComando.Substring(0, 8), ElaboraRispostaComando)
                        ' The four condition flags are reset for each reply, so a "00" on a later
                        ' check clears a paper, cover or display condition set by an earlier reply
                        ' in the same call.
                        FineCarta = False
                        SportelloAperto = False
                        DisplayDisconnesso = False
                        StatoNonOK = False
                        ' Success needs "00" on a pass that carried the caller's command; "00" on
                        ' a check pass only restores the command for the next pass.
                        If RispCMD = "00" Then
                            ScriviLog(2, "Condizione stampante : OK", 0, 0)
                            If RispostaComandoNAK = False Then
                                RispostaSingleCMD = ElaboraRispostaComando
                                Ritorno = True
                                Exit While
                            Else
                                CheckPrinterFound = False
                                RispostaComandoNAK = False
                                ' The next pass logs and frames ComandoOriginale again and begins
                                ' with a new CAN and ENQ sequence.
                                cComando = ComandoOriginale
                            End If
                        ElseIf RispCMD = "1A" Then
                            ' Busy does not trigger a status check; the original command is resent
                            ' on the next pass after 50 ms.
                            ScriviLog(2, "Condizione stampante : STAMPANTE BUSY", 0, 0)
                            If NumRetryCMD > 0 Then
                                If RetryCMD = NumRetryCMD Then
                                    Ritorno = False
                                    RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando su BUSY"
                                    ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando su BUSY", 0, 0)
                                    ' Leaves the outer loop with the busy message once RetryCMD
                                    ' has reached MaxRetryCMD, counting every retry cause in this
                                    ' call.
                                    Exit While
                                Else
                                    RetryCMD = RetryCMD + 1
                                End If
                            End If
                            Threading.Thread.Sleep(50)
                            CheckPrinterFound = False
                            RispostaComandoNAK = False
                            cComando = ComandoOriginale
                        ElseIf RispCMD = cPaperEnd Then
                            ScriviLog(2, "Condizione stampante : CARTA FINITA", 0, 0)
                            ' FineCarta and StatoNonOK stay True if the retry limit ends the call
                            ' here, so the caller can tell why it failed.
                            FineCarta = True
                            StatoNonOK = True
                            If NumRetryCMD > 0 Then
                                If RetryCMD = NumRetryCMD Then
                                    Ritorno = False
                                    RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando su FINE CARTA"
                                    ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando su FINE CARTA", 0, 0)
                                    Exit While
                                Else
                                    RetryCMD = RetryCMD + 1
                                End If
                            End If
                            Threading.Thread.Sleep(50)
                            ' The next pass sends "?/" in place of the command; the command is
                            ' resent only once a check returns "00".
                            CheckPrinterFound = True
                            RispostaComandoNAK = False
                        ElseIf RispCMD = cSpoOpen Then
                            ScriviLog(2, "Condizione stampante : SPORTELLO APERTO", 0, 0)
                            ' Cover open is handled like paper out, with SportelloAperto raised.
                            SportelloAperto = True
                            StatoNonOK = True
                            If NumRetryCMD > 0 Then
                                If RetryCMD = NumRetryCMD Then
                                    Ritorno = False
                                    RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando su SPORTELLO APERTO"
                                    ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando su SPORTELLO APERTO", 0, 0)
                                    Exit While
                                Else
                                    RetryCMD = RetryCMD + 1
                                End If
                            End If
                            Threading.Thread.Sleep(50)
                            CheckPrinterFound = True
                            RispostaComandoNAK = False
                        ElseIf RispCMD = cDispNok Then
                            ScriviLog(2, "Condizione stampante : DISPLAY NON CONNESSO", 0, 0)
                            ' Display not connected is handled the same way, raising
                            ' DisplayDisconnesso.
                            DisplayDisconnesso = True
                            StatoNonOK = True
                            If NumRetryCMD > 0 Then
                                If RetryCMD = NumRetryCMD Then
                                    Ritorno = False
                                    RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando su DISPLAY NON CONNESSO"
                                    ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando su DISPLAY NON CONNESSO", 0, 0)
                                    Exit While
                                Else
                                    RetryCMD = RetryCMD + 1
                                End If
                            End If
                            Threading.Thread.Sleep(50)
                            CheckPrinterFound = True
                            RispostaComandoNAK = False
                        Else
                            ' PostActionError and PostAction are read after the DammiPostaction
                            ' call above and decide what happens next.
                            ScriviLog(2, "Condizione stampante : " & PostActionError & " - Post Action: " & PostAction.ToString.Trim, 0, 0)
                            ' PostAction 9 and 2 end the call at once without charging a retry.
                            If PostAction = 9 Then 'ferma la stampante
                                Ritorno = False
                                RispostaSingleCMD = "Errore Grave. Necessario intervento tecnico"
                                ScriviLog(2, "Errore Grave. Necessario intervento tecnico", 0, 0)
                                Exit While
                            ElseIf PostAction = 1 Then 'Empty buffer and send command
                                ' PostAction 1 and 5 charge the shared budget and resend the
                                ' original command on the next pass with no pause.
                                If NumRetryCMD > 0 Then
                                    If RetryCMD = NumRetryCMD Then
                                        Ritorno = False
                                        RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando"
                                        ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando", 0, 0)
                                        Exit While
                                    Else
                                        RetryCMD = RetryCMD + 1
                                    End If
                                End If
                                CheckPrinterFound = False
                                RispostaComandoNAK = False
                                cComando = ComandoOriginale
                            ElseIf PostAction = 2 Then 'Print is stopped Ostentare ErrorDescription character.
                                Ritorno = False
                                RispostaSingleCMD = "Comando non eseguito. Verificare ErrorDescription"
                                ScriviLog(2, "Comando non eseguito. Verificare ErrorDescription", 0, 0)
                                Exit While
                            ElseIf PostAction = 3 Then 'sleep e retry senza fermare stampante
                                ' PostAction 3 and 4 run identical steps: charge the budget, pause
                                ' 50 ms and switch the next pass to the status check.
                                If NumRetryCMD > 0 Then
                                    If RetryCMD = NumRetryCMD Then
                                        Ritorno = False
                                        RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando"
                                        ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando", 0, 0)
                                        Exit While
                                    Else
                                        RetryCMD = RetryCMD + 1
                                    End If
                                End If
                                Threading.Thread.Sleep(50)
                                CheckPrinterFound = True
                                RispostaComandoNAK = False
                            ElseIf PostAction = 4 Then 'sleep e retry senza fermare stampante
                                If NumRetryCMD > 0 Then
                                    If RetryCMD = NumRetryCMD Then
                                        Ritorno = False
                                        RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando"
                                        ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando", 0, 0)
                                        Exit While
                                    Else
                                        RetryCMD = RetryCMD + 1
                                    End If
                                End If
                                Threading.Thread.Sleep(50)
                                CheckPrinterFound = True
                                RispostaComandoNAK = False
                            ElseIf PostAction = 5 Then 'retry senza fermare stampante
                                If NumRetryCMD > 0 Then
                                    If RetryCMD = NumRetryCMD Then
                                        Ritorno = False
                                        RispostaSingleCMD = "Massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando"
                                        ScriviLog(2, "Raggiunto massimo numero tentativi (" & NumRetryCMD.ToString.Trim & ") di invio Comando", 0, 0)
                                        Exit While
                                    Else
                                        RetryCMD = RetryCMD + 1
                                    End If
                                End If
                                CheckPrinterFound = False
                                RispostaComandoNAK = False
                                cComando = ComandoOriginale
                            Else
                                ' An unlisted PostAction ends the call with False and does not
                                ' write RispostaSingleCMD.
                                Exit While
                            End If
                        End If
                    End If
                Catch EX As Exception
                    ' The Catch does not close the port, so it stays open after an exception.
                    Ritorno = False
                    RispostaSingleCMD = "Errore in invio Comando"
                    ScriviLog(2, "Errore in invio Comando", 0, 0)
                    Exit While
                End Try
            Else
                ' Reached only when the command text is empty; no byte is written to the port.
                Exit While
            End If
        End While
' Both GoTo jumps from the ENQ and NAK limits and every Exit While from the outer loop arrive
' here.
ESCI:
        ScriviLog(1, "Fine Elaborazione Comando", 0, 0)
        ' True only when a "00" answer came back to the caller's own command.
        Return Ritorno

    End Function

#End Region

End Class
