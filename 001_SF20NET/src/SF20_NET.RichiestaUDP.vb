' Reads a printer's serial number, model code, firmware version and five VAT rates over UDP, and
' with nsele = 2 also the VAT code of twenty departments, storing each in the class's fields. Each
' item is one step of a loop. A step sends ENQ and waits for a one-byte ACK, then sends the framed
' command and collects datagrams until a reply ending in ETX arrives. It then answers with ACK and
' parses the two-character status and the slash-separated data. Timeouts, NAKs and non-OK printer
' states repeat the step under separate counters, and exhausting a counter ends the request with a
' reason in ReplyExt. The status codes for paper end, open cover and disconnected display are
' chosen from the model read here and apply to later calls.
Partial Public Class SF20_NET

#Region " Variables "

    ' porta e indirizzo stampante da parametri passati dalla DLL

    ' variabili interne funzioni NET e altre DLL

    ' interfaccia UDP stampante da parametri passati dalla DLL

    ' interfaccia stampante da parametri passati dalla DLL

    ' valori di variabile stringhe restituite dalla DLL

    Private a As Boolean
#End Region

#Region " Internal Functions "

    ''' <summary>
    ''' Reads the printer's starting data. With nsele = 2 it also reads the VAT code of departments
    ''' 1 to 20; any other value stops after the VAT rates. Returns False on timeout, on more NAK
    ''' answers than MaxRetryENQ or MaxRetryCMD, or on a printer state that ends the request, with the
    ''' reason in ReplyExt.
    ''' </summary>
    Private Function InviaRichiestaUDP(ByVal nsele As Integer) As Boolean
        Dim cmd As String = ""
        ' ATTENDI caps how often a non-OK printer state may repeat the current step. It starts at
        ' 10 and every OK reply sets it to 5. It is shared by all steps and never reset per step.
        Dim ATTENDI As Integer = 10
        Dim excp As Boolean = False
        ' stopnum counts command-reply timeouts. Starting at 3, it allows two repeats of the same
        ' step, and the third timeout in a row ends the request. Any answered command sets it back
        ' to 3.
        Dim stopnum As Integer = 3
        Dim attendiReply As Long
        Dim fres As Boolean = True
        Dim wData As String = ""
        ' cAck counts ENQ timeouts within one pass of a step. cNakEnq and cNakCmd count NAK or ERR
        ' answers to the ENQ and to the command. All three are zeroed at the start of every pass,
        ' including repeats of the same step.
        Dim cAck As Integer : cAck = 0
        Dim cNakEnq, cNakCmd As Integer
        Dim ris As String : ris = ""
        Dim indx As Integer : indx = 0
        Dim errVal As String : errVal = ""
        Dim wNum As Integer
        Dim IVAVal As String : IVAVal = ""
        Dim actEndex As Integer : actEndex = 0
        Dim dt As Long = 0
        Dim index As Integer = 0
        Dim tWScontstart, tWSelaps As Date
        Dim tWSdiff As TimeSpan

        'definizioni array di byte
        Dim bufferRX As Byte() = New Byte(0) {}
        Dim bufferENQ As Byte() = New Byte(0) {}
        Dim bufferACK As Byte() = New Byte(0) {}

        bufferRX(0) = 24
        ' The single bytes sent alone are the ASCII control codes ACK (6) and ENQ (5).
        bufferACK(0) = 6
        bufferENQ(0) = 5

        ' Every output is reset first, so a failed or partial read leaves empty strings and "0"
        ' rather than values from an earlier call. With nsele other than 2 the department codes
        ' stay "0".
        Model = ""                      'imposto a vuoto variabile modello ottenuto da stampante
        FW_Version = ""                 'imposto a vuoto variabile versione Firmware ottenuta da stampante
        Serial_Number = ""              'imposto a vuoto variabile numero seriale ottenuta da stampante

        AliquotaIVA1 = "0"              'codice IVA1
        AliquotaIVA2 = "0"              'codice IVA2
        AliquotaIVA3 = "0"              'codice IVA3
        AliquotaIVA4 = "0"              'codice IVA4
        AliquotaIVA5 = "0"              'codice IVA5

        IVA_Reparto1 = "0"              'codice IVA associato a reparto 1
        IVA_Reparto2 = "0"              'codice IVA associato a reparto 2
        IVA_Reparto3 = "0"              'codice IVA associato a reparto 3
        IVA_Reparto4 = "0"              'codice IVA associato a reparto 4 
        IVA_Reparto5 = "0"              'codice IVA associato a reparto 5
        IVA_Reparto6 = "0"              'codice IVA associato a reparto 6
        IVA_Reparto7 = "0"              'codice IVA associato a reparto 7
        IVA_Reparto8 = "0"              'codice IVA associato a reparto 8
        IVA_Reparto9 = "0"              'codice IVA associato a reparto 9
        IVA_Reparto10 = "0"             'codice IVA associato a reparto 10
        IVA_Reparto11 = "0"             'codice IVA associato a reparto 11
        IVA_Reparto12 = "0"             'codice IVA associato a reparto 12
        IVA_Reparto13 = "0"             'codice IVA associato a reparto 13
        IVA_Reparto14 = "0"             'codice IVA associato a reparto 14
        IVA_Reparto15 = "0"             'codice IVA associato a reparto 15
        IVA_Reparto16 = "0"             'codice IVA associato a reparto 16
        IVA_Reparto17 = "0"             'codice IVA associato a reparto 17
        IVA_Reparto18 = "0"             'codice IVA associato a reparto 18
        IVA_Reparto19 = "0"             'codice IVA associato a reparto 19
        IVA_Reparto20 = "0"             'codice IVA associato a reparto 20

        ' A zero TimeoutReply becomes 12000 ms and is written back to the field, so later calls
        ' also use 12000.
        If TimeoutReply = 0 Then
            TimeoutReply = 12000
        End If

        ' Both wait loops compare elapsed milliseconds against this local copy.
        attendiReply = TimeoutReply
        attendiReply = TimeoutReply

        ScriviLog(1, "Avvio richiesta Dati Iniziali alla stampante", 0, 0)

        ' index is the last step number. Steps 0 to 2 query a/, v/ and e/; with nsele = 2, steps 3
        ' to 22 add d/1/ to d/20/.
        index = 2
        If nsele = 2 Then index = 22            ' con la selezione 2 l'indice arriva a 22 (reparti 1-20)

        ' To repeat a step, the code decrements select_index and uses Continue For. Next then adds
        ' 1 back, so the same step runs again with fresh per-step counters.
        For select_index As Integer = 0 To index

            cAck = 0
            cNakEnq = 0 : cNakCmd = 0

            If select_index = 0 Then
                'ricavo modello e numero di serie della stampante
                cmd = "a/"
                ris = "Elaboro comando <a/> - richiesta Modello e Serial Number"

            ElseIf select_index = 1 Then
                'ricavo FW di gestione stampante
                cmd = "v/"
                ris = "Elaboro comando <v/> - richiesta Versione Firmware"

            ElseIf select_index = 2 Then
                'chiedo qual'è la codifica IVA di default sulla stampante
                cmd = "e/"
                ris = "Elaboro comando <e/> - richiesta Aliquote IVA"

            Else
                'chiedo qual'è la codifica IVA associata al reparto
                indx = select_index - 2
                cmd = "d/" & indx.ToString.Trim & "/"
                ris = "Elaboro comando <d/> - richiesto Codice IVA per Reparto " & indx.ToString.Trim

            End If

            ScriviLog(2, ris, 0, 0)

            ' Both wait flags start cleared so that no state from the previous step leaks into
            ' this one.
            WaitRispostaUDP = False
            WaitRispostaComandoUDP = False

            If cmd.Length > 0 Then

                If cmd.Substring(cmd.Length - 1, 1) <> "/" Then
                    'se non termina con "/" aggiungilo
                    cmd &= "/"
                End If

                ' The bytes sent are whatever ComandoSF20 holds after CompletaSF20 has been given
                ' cmd, so any framing is applied there.
                CompletaSF20(cmd)
                cmd = ComandoSF20

                'segmento bytes dati da inviare
                Dim bytes As Byte() = System.Text.Encoding.Default.GetBytes(cmd)

                Try

                    ' UdpClient.Connect sends nothing on UDP. It only fixes the default remote
                    ' endpoint, so the Send calls without an address go to TCPAddress and TCPPort.
                    RXUdpClient.Connect(TCPAddress, TCPPort)

' Ripeti is the ENQ entry point. NAK, ERR and a first timeout jump back here, which resets the
' buffer, the timer and Pstatus.
Ripeti:
                    dt = 0
                    excp = False
                    WaitRispostaUDP = True
                    RXbufferUDP = ""
                    ClearPstatus(Pstatus)
                    Pstatus.CmdSent = "ENQ"

                    ' The timer starts just before the send, so the timeout is measured from the
                    ' moment ENQ leaves.
                    tWScontstart = Date.Now
                    RXUdpClient.Send(bufferENQ, 1)

                    ' This loop polls Available without sleeping and ends on the first datagram or
                    ' on timeout. Receive is called only when data is waiting, so it does not
                    ' block.
                    While WaitRispostaUDP

                        If RXUdpClient.Available > 0 Then

                            Dim ReceivedDatagram As Byte() = RXUdpClient.Receive(RemoteIpEndPoint)
                            RXbufferUDP = New String(System.Text.Encoding.Default.GetChars(ReceivedDatagram))

                            ' Only a one-character datagram is classified. Any longer datagram
                            ' counts as ERR and, like a NAK, uses up one of the MaxRetryENQ
                            ' retries.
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

                        If attendiReply > 0 Then
                            'verifico se lo pseudo-timer ha superato il timeout stabilito
                            tWSelaps = Date.Now
                            tWSdiff = tWSelaps.Subtract(tWScontstart)
                            ' Elapsed milliseconds are built from the TimeSpan parts. For example,
                            ' 12.3 s gives 0*60000 + 12*1000 + 300 = 12300, which reaches the
                            ' default 12000 and ends the wait.
                            dt = tWSdiff.Minutes * 60 * 1000 + tWSdiff.Seconds * 1000 + tWSdiff.Milliseconds
                            If dt >= attendiReply Then
                                'se lo ha superato forzo uscita
                                WaitRispostaUDP = False
                                WaitRispostaComandoUDP = False
                                ' RispostaUDP is emptied so that a timeout is told apart from NAK
                                ' or ERR. Those are tested first below, and a timeout falls
                                ' through to the excp branch.
                                RispostaUDP = ""
                                excp = True
                            End If

                        End If

                    End While

                    ' NAK or ERR answers to ENQ go back to Ripeti after 50 ms, up to MaxRetryENQ
                    ' times in a step. These retries are not counted in cAck.
                    If RispostaUDP = "NAK" Or RispostaUDP = "ERR" Then

                        ' The test is "greater than": with MaxRetryENQ = 3, three NAKs are retried
                        ' and the fourth ends the request.
                        cNakEnq += 1
                        If cNakEnq > MaxRetryENQ Then
                            ScriviLog(2, "Abbandono InviaRichiestaUDP per NAK o ERR a ENQ", 0, 0)
                            fres = False
                            ReplyExt = "Massimo numero tentativi di invio ENQ."
                            Exit For
                        End If
                        ScriviLog(2, "Risposta NAK o ERR a ENQ! Ritorno a Invio ENQ", 0, 0)
                        Threading.Thread.Sleep(50)
                        GoTo Ripeti

                    ElseIf excp Then

                        excp = False
                        ' The first ENQ timeout in a step resends the ENQ. The second ends the
                        ' whole request.
                        cAck += 1

                        If cAck = 2 Then

                            ScriviLog(2, "Abbandono InviaRichiestaUDP per Timeout Risposta a ENQ", 0, 0)
                            fres = False
                            ReplyExt = "Timeout risposta a ENQ."
                            Exit For

                        Else

                            ScriviLog(2, "Timeout Risposta a ENQ! Ritorno a Invio ENQ", 0, 0)
                            RispostaUDP = ""
                            GoTo Ripeti

                        End If

                    Else

' RipetiCom resends only the command. The ENQ handshake is not repeated after a NAK to the
' command.
RipetiCom:

                        WaitRispostaUDP = True
                        WaitRispostaComandoUDP = True
                        RXbufferUDP = ""
                        ClearPstatus(Pstatus)
                        Pstatus.CmdSent = cmd

                        tWScontstart = Date.Now
                        ' The timer restarts at the command send, so the command reply gets its
                        ' own full timeout.
                        RXUdpClient.Send(bytes, bytes.Length)
                        dt = 0
                        excp = False

                        'aspetto ora la risposta della stampante al comando precedente
                        While WaitRispostaUDP Or WaitRispostaComandoUDP

                            If RXUdpClient.Available > 0 Then

                                'Receive returns a byte array with the datagram that was received and fills in the end point passed to it with the IP address and port of the sender.
                                Dim ReceivedDatagram As Byte() = RXUdpClient.Receive(RemoteIpEndPoint)

                                ' The reply may arrive in several datagrams, so each one is
                                ' appended to the buffer until its last character is ETX (Chr(3)).
                                RXbufferUDP &= New String(System.Text.Encoding.Default.GetChars(ReceivedDatagram))

                                If RXbufferUDP.Substring(RXbufferUDP.Length - 1, 1) = Chr(3) Then
                                    'Ricevuto End Of String : esco
                                    If RXbufferUDP.Substring(0, 1) = Chr(6) Then
                                        'ricevuto anche ACK : lo gestisco e poi lo rimuovo
                                        RispostaUDP = "ACK"
                                        WaitRispostaUDP = False
                                        RXbufferUDP = RXbufferUDP.Substring(1)
                                    End If
                                    RispostaComandoUDP = RXbufferUDP
                                    ' One leading and three trailing characters are stripped, the
                                    ' last of them being ETX. For example, a 20-character buffer
                                    ' left after removing the ACK yields a 16-character
                                    ' RispostaComandoUDP.
                                    RispostaComandoUDP = RispostaComandoUDP.Substring(1)
                                    RispostaComandoUDP = RispostaComandoUDP.Substring(0, RispostaComandoUDP.Length - 3)
                                    RXbufferUDP = ""
                                    RispostaUDP = ""
                                    WaitRispostaUDP = False
                                    WaitRispostaComandoUDP = False
                                ElseIf RXbufferUDP.Substring(0, 1) = Chr(6) Then
                                    RispostaUDP = "ACK"
                                    WaitRispostaUDP = False
                                    'dopo l'ACK possono seguire altri caratteri : li conservo nel buffer
                                    If RXbufferUDP.Length = 1 Then
                                        RXbufferUDP = ""
                                    Else
                                        RXbufferUDP = RXbufferUDP.Substring(1)
                                    End If
                                ElseIf RXbufferUDP.Substring(0, 1) = Chr(21) Then
                                    ' A NAK ends both waits and drops the buffer, sending control
                                    ' to the command resend below.
                                    RispostaUDP = "NAK"
                                    WaitRispostaUDP = False
                                    WaitRispostaComandoUDP = False
                                    RXbufferUDP = ""
                                End If

                            End If

                            If attendiReply > 0 Then
                                'verifico se lo pseudo-timer ha superato il timeout stabilito
                                tWSelaps = Date.Now
                                tWSdiff = tWSelaps.Subtract(tWScontstart)
                                dt = tWSdiff.Minutes * 60 * 1000 + tWSdiff.Seconds * 1000 + tWSdiff.Milliseconds
                                If dt >= attendiReply Then
                                    'se lo ha superato forzo uscita
                                    WaitRispostaUDP = False
                                    WaitRispostaComandoUDP = False
                                    ' RispostaUDP is left as it was here. A timeout is recognised
                                    ' below only through excp.
                                    excp = True
                                End If

                            End If

                        End While

                        ' A NAK to the command resends it, up to MaxRetryCMD times in a step. The
                        ' ENQ is not repeated.
                        If RispostaUDP = "NAK" Or RispostaUDP = "ERR" Then

                            ' The test is "greater than": with MaxRetryCMD = 2, the third NAK to
                            ' the command ends the request.
                            cNakCmd += 1
                            If cNakCmd > MaxRetryCMD Then
                                ScriviLog(2, "Abbandono InviaRichiestaUDP per NAK o ERR a Comando", 0, 0)
                                fres = False
                                ReplyExt = "Massimo numero tentativi di invio Comando."
                                Exit For
                            End If
                            ScriviLog(2, "Risposta NAK o ERR a Comando! Ritorno a Invio Comando", 0, 0)
                            RispostaUDP = ""
                            GoTo RipetiCom

                        End If

                    End If


                    ' At this point excp can only mean a command-reply timeout. ENQ timeouts have
                    ' already either jumped back to Ripeti or left the loop.
                    If excp Then
                        excp = False
                        If stopnum > 1 Then
                            ScriviLog(2, "Timeout Risposta a comando! Ripeto il Comando", 0, 0)
                            stopnum -= 1
                            ' For example, if step 1 times out, stopnum becomes 2 and select_index
                            ' 0, and Next brings it back to 1. After two such repeats stopnum is
                            ' 1, and the next timeout fails the request.
                            select_index -= 1
                            Threading.Thread.Sleep(50)
                            Continue For
                        Else
                            ScriviLog(2, "Timeout Risposta a comando! Terminati i tentativi. Abbandono la richiesta dati", 0, 0)
                            RispostaUDP = ""
                            fres = False
                            ReplyExt = "Timeout richiesta dati."
                            Exit For
                        End If
                    Else
                        stopnum = 3
                        ' The reply is acknowledged before its status is inspected, so non-OK
                        ' replies are acknowledged as well.
                        RXUdpClient.Send(bufferACK, 1)
                    End If

                    ris = RispostaComandoUDP
                    ScriviLog(2, "Ricevuto messaggio :" & ris, 0, 0)

                    ' cmd is reused to hold the two-character status code. ScriviPstatus below
                    ' receives the first eight characters together with the whole reply.
                    cmd = ris.Substring(0, 2)               'copio per confronti i primi 2 digit di stato

                    DammiPostaction(cmd)                    'funzione di DammiPostaction per interpretazione stato macchine UDP 
                    ScriviPstatus(ris.Substring(0, 8), ris)

                    ' These three flags describe only the latest reply, so they are cleared before
                    ' the status is tested. StatoNonOK is not cleared here and stays True once
                    ' set.
                    FineCarta = False
                    SportelloAperto = False
                    DisplayDisconnesso = False

                    If cmd = "00" Then

                        ATTENDI = 5

                        ScriviLog(2, "Condizione stampante : OK", 0, 0)

                        ' The data fields start after a nine-character header and are separated by
                        ' slashes.
                        If ris.Length > 9 Then
                            wData = ris.Substring(9)
                        End If

                        If select_index = 0 Then
                            wNum = 0

                            ' Three slash-ended fields are read: the serial number, a field that
                            ' is skipped, and the model code. For example, "S1/x/XX/" gives
                            ' Serial_Number "S1", and Model stays empty because "XX" is not in the
                            ' table.
                            While wNum < 3
                                'estraggo i dati della stringa di risposta
                                indx = InStr(1, wData, "/", CompareMethod.Text)
                                If indx > 0 Then

                                    If wNum = 0 Then

                                        Serial_Number = wData.Substring(0, indx - 1).Trim


                                    ElseIf wNum = 1 Then
                                        'dovrebbe contenere 20-07-12 17.38 o equivalente


                                    ElseIf wNum = 2 Then

                                        errVal = wData.Substring(0, indx - 1).Trim
                                        errVal = errVal.ToUpper

                                        ' An unlisted code leaves Model empty. The status codes
                                        ' chosen after the loop then stay as they were.
                                        Model = ""
                                        If errVal = "TN" Then
                                            Model = "Hydra"
                                        ElseIf errVal = "PD" Then
                                            Model = "Helios"
                                        ElseIf errVal = "CA" Then
                                            Model = "EdoPlus"
                                        ElseIf errVal = "AB" Then
                                            Model = "SKY tp07FR"
                                        ElseIf errVal = "AA" Then
                                            Model = "SKY tp07F"
                                        ElseIf errVal = "NA" Then
                                            Model = "AxonOne"
                                        End If

                                    End If

                                    wData = wData.Substring(indx)

                                End If
                                wNum += 1

                            End While

                        ElseIf select_index = 1 Then
                            FW_Version = ""
                            indx = InStr(1, wData, "/", CompareMethod.Text)
                            If indx > 0 Then
                                FW_Version = wData.Substring(0, indx - 1).Trim
                            End If

                        ElseIf select_index = 2 Then

                            wNum = 0

                            ' Five slash-ended fields are read as rates 1 to 5. A missing field
                            ' leaves that rate at its reset value "0".
                            While wNum < 5
                                'estraggo i dati della stringa di risposta
                                indx = InStr(1, wData, "/", CompareMethod.Text)
                                If indx > 0 Then
                                    IVAVal = wData.Substring(0, indx - 1)
                                    ' A trailing ".00" is cut off. "22.00" gives "22" because
                                    ' InStr finds ".00" at position 3 and the first 2 characters
                                    ' are kept, while "5.50" is kept whole.
                                    actEndex = InStr(1, IVAVal, ".00", CompareMethod.Text)
                                    If actEndex > 0 Then
                                        IVAVal = IVAVal.Substring(0, actEndex - 1).Trim
                                    End If
                                    If wNum = 0 Then
                                        AliquotaIVA1 = IVAVal
                                    ElseIf wNum = 1 Then
                                        AliquotaIVA2 = IVAVal
                                    ElseIf wNum = 2 Then
                                        AliquotaIVA3 = IVAVal
                                    ElseIf wNum = 3 Then
                                        AliquotaIVA4 = IVAVal
                                    ElseIf wNum = 4 Then
                                        AliquotaIVA5 = IVAVal
                                    End If

                                    wData = wData.Substring(indx)
                                End If
                                wNum += 1
                            End While

                        Else

                            'estraggo i dati della stringa di risposta
                            indx = InStr(1, wData, "/", CompareMethod.Text)
                            ' The first field is skipped, and the second is taken as a VAT code
                            ' from 1 to 5.
                            If indx > 0 Then
                                wData = wData.Substring(indx)
                                indx = InStr(1, wData, "/", CompareMethod.Text)
                                If indx > 0 Then
                                    IVAVal = wData.Substring(0, indx - 1)

                                End If

                                ' The code is replaced by the matching rate read in step 2, which
                                ' always runs before the department steps in the same call. Any
                                ' other code becomes "0".
                                If IVAVal = "1" Then
                                    IVAVal = AliquotaIVA1
                                ElseIf IVAVal = "2" Then
                                    IVAVal = AliquotaIVA2
                                ElseIf IVAVal = "3" Then
                                    IVAVal = AliquotaIVA3
                                ElseIf IVAVal = "4" Then
                                    IVAVal = AliquotaIVA4
                                ElseIf IVAVal = "5" Then
                                    IVAVal = AliquotaIVA5
                                Else
                                    IVAVal = "0"
                                End If

                                ' Steps 3 to 22 map to departments 1 to 20, in the same offset of
                                ' 2 used to build the d/ command.
                                If select_index = 3 Then
                                    IVA_Reparto1 = IVAVal
                                ElseIf select_index = 4 Then
                                    IVA_Reparto2 = IVAVal
                                ElseIf select_index = 5 Then
                                    IVA_Reparto3 = IVAVal
                                ElseIf select_index = 6 Then
                                    IVA_Reparto4 = IVAVal
                                ElseIf select_index = 7 Then
                                    IVA_Reparto5 = IVAVal
                                ElseIf select_index = 8 Then
                                    IVA_Reparto6 = IVAVal
                                ElseIf select_index = 9 Then
                                    IVA_Reparto7 = IVAVal
                                ElseIf select_index = 10 Then
                                    IVA_Reparto8 = IVAVal
                                ElseIf select_index = 11 Then
                                    IVA_Reparto9 = IVAVal
                                ElseIf select_index = 12 Then
                                    IVA_Reparto10 = IVAVal
                                ElseIf select_index = 13 Then
                                    IVA_Reparto11 = IVAVal
                                ElseIf select_index = 14 Then
                                    IVA_Reparto12 = IVAVal
                                ElseIf select_index = 15 Then
                                    IVA_Reparto13 = IVAVal
                                ElseIf select_index = 16 Then
                                    IVA_Reparto14 = IVAVal
                                ElseIf select_index = 17 Then
                                    IVA_Reparto15 = IVAVal
                                ElseIf select_index = 18 Then
                                    IVA_Reparto16 = IVAVal
                                ElseIf select_index = 19 Then
                                    IVA_Reparto17 = IVAVal
                                ElseIf select_index = 20 Then
                                    IVA_Reparto18 = IVAVal
                                ElseIf select_index = 21 Then
                                    IVA_Reparto19 = IVAVal
                                ElseIf select_index = 22 Then
                                    IVA_Reparto20 = IVAVal
                                End If
                            End If

                        End If

                    ElseIf cmd = "1A" Then       'stampante busy

                        ' A busy printer repeats the step after 50 ms. This retry uses up neither
                        ' ATTENDI nor any other counter.
                        ScriviLog(2, "Condizione stampante : STAMPANTE BUSY", 0, 0)
                        Threading.Thread.Sleep(50)
                        select_index -= 1
                        Continue For

                    ElseIf cmd = cPaperEnd Then   'stampante fine carta

                        ' cPaperEnd, cSpoOpen and cDispNok hold the values in effect when this
                        ' call began. The values chosen from the model after the loop take effect
                        ' only in later calls.
                        FineCarta = True
                        StatoNonOK = True
                        ScriviLog(2, "Condizione stampante : STAMPANTE FINE CARTA", 0, 0)
                        ' Each repeat spends one unit of the shared ATTENDI. Before any OK reply
                        ' this allows 10 repeats; after one, 5.
                        If ATTENDI > 0 Then
                            ATTENDI -= 1
                            Threading.Thread.Sleep(50)
                            select_index -= 1
                            Continue For

                        Else

                            fres = False
                            ReplyExt = "Fine Carta."
                            Exit For

                        End If

                    ElseIf cmd = cSpoOpen Then   'stampante sportello aperto

                        SportelloAperto = True
                        StatoNonOK = True
                        ScriviLog(2, "Condizione stampante : SPORTELLO APERTO", 0, 0)
                        If ATTENDI > 0 Then
                            ATTENDI -= 1
                            Threading.Thread.Sleep(50)
                            select_index -= 1
                            Continue For

                        Else

                            fres = False
                            ReplyExt = "Sportello aperto."
                            Exit For

                        End If

                    ElseIf cmd = cDispNok Then   'display disconnesso

                        DisplayDisconnesso = True
                        StatoNonOK = True
                        ScriviLog(2, "Condizione stampante : DISPLAY DISCONNESSO", 0, 0)
                        If ATTENDI > 0 Then
                            ATTENDI -= 1
                            Threading.Thread.Sleep(50)
                            select_index -= 1
                            Continue For

                        Else

                            fres = False
                            ReplyExt = "Display disconnesso."
                            Exit For

                        End If
                    ElseIf cmd = "50" Or cmd = "5E" Or cmd = "36" Then

                        ' Codes 50, 5E and 36 end the request at once, with no retry.
                        If cmd = "5E" Then
                            ReplyExt = "Scontrino aperto da tastiera."
                            ScriviLog(2, "Condizione stampante : scontrino aperto da tastiera.", 0, 0)
                        Else
                            ReplyExt = "Stampante non disponibile."
                            ScriviLog(2, "Condizione stampante : stampante non disponibile.", 0, 0)
                        End If

                        fres = False
                        Exit For

                    Else
                        ' An unrecognised status is retried under the same ATTENDI budget. When
                        ' the budget is spent, ReplyExt takes the text in PostActionError.
                        If ATTENDI > 0 Then
                            ATTENDI -= 1
                            Threading.Thread.Sleep(50)
                            select_index -= 1
                            Continue For

                        Else

                            fres = False
                            ReplyExt = PostActionError
                            ScriviLog(2, "Condizione stampante : " & ReplyExt & ".", 0, 0)

                        End If

                    End If

                Catch ex As System.Net.Sockets.SocketException
                    ' On Linux a printer that is not there answers "connection refused": the request fails.
                    fres = False
                    ReplyExt = ex.Message
                    Exit For
                Catch ex As Exception

                    ' Any other exception records the failure and logs it. The loop still goes on
                    ' to the next step, and fres stays False.
                    fres = False
                    ReplyExt = ex.Message
                    ScriviLog(2, "Errore richiesta dati : " & ex.Message, 0, 0)

                End Try

            End If

        Next

        ' RispostaUDP is emptied so that the next exchange starts with no leftover answer.
        RispostaUDP = ""


        ' The model read in step 0 selects the status codes for paper end, open cover and
        ' disconnected display. An empty Model keeps the existing codes.
        If Model.Length > 0 Then
            If Model.ToUpper = "AXONONE" Then
                cPaperEnd = "31"
                cSpoOpen = "32"
                cDispNok = "FF"
            Else
                cPaperEnd = "2C"
                cSpoOpen = "33"
                cDispNok = "61"
            End If
        End If

        If fres Then
            ScriviLog(1, "Richiesta Dati Iniziali eseguita con successo!", 0, 2)
        Else
            ScriviLog(1, "Richiesta Dati Iniziali non riuscita!", 0, 2)
        End If

        ' The result is True only if no step set fres to False.
        InviaRichiestaUDP = fres

    End Function

#End Region



End Class
