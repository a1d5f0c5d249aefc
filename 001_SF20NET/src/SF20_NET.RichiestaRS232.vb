' Queries a fiscal printer over the serial port for its serial number, model, firmware version and
' VAT rates and, when nsele is 2, the VAT rate of each of 20 departments, storing each result in
' class fields. Each command goes through the same sequence: three CAN bytes and an ENQ, a wait
' for a single ACK, then the framed command, a wait for a reply ending in ETX, and an ACK back to
' the printer. The two-character status at the start of each reply decides whether to parse the
' data, repeat the same command or give up. The paper-end, cover-open and display status codes
' compared here are only set at the end from the detected model, so they affect later calls.
Imports System.Threading
Imports System.IO.Ports

Partial Public Class SF20_NET

#Region "Variables"

    Private FlagInterno As Boolean

#End Region

#Region "Private methods"

    ''' <summary>
    ''' Returns True only if every command in the sequence completes; any early Exit For leaves
    ''' False and puts a reason in ReplyExt. The printer fields are reset first, so after a failed
    ''' call they hold empty strings or "0" for whatever was not read.
    ''' </summary>
    Private Function InviaRichiestaRS232(ByVal nsele As Integer) As Boolean
        Dim bACK(), bCAN(), bENQ() As Byte
        Dim Comando, CodModello, MsgLog, Dati, Valore As String
        Dim OraAttuale, OraInvio As DateTime
        Dim Durata As TimeSpan
        Dim Cnt As Integer = 0
        Comando = ""
        Dim nCampo As Integer
        Dim Timeout, Esito As Boolean
        Dim Trascorsi As Long
        Dim MaxIndice, Pos, PosDec, Tentativi As Integer
        ' Budget for repeating a command after a non-OK status. It starts at 10 and is set back to
        ' 5 after each "00" reply.
        Dim TentativiStato As Integer = 10
        Timeout = False
        ' Attempts per command after a reply timeout. A timeout consumes one, and a successful
        ' reply restores 3.
        Tentativi = 3
        Esito = True
        MsgLog = ""
        Pos = 0
        Dati = ""
        nCampo = 0
        CodModello = ""
        Trascorsi = 0
        bCAN = New Byte(0) {}
        bENQ = New Byte(0) {}
        bACK = New Byte(0) {}
        Valore = ""
        PosDec = 0
        Dim nTimeoutENQ As Integer = 0
        Dim nNakENQ, nNakComando As Integer
        MaxIndice = 0
        ' ASCII control bytes: CAN (24) clears the printer side, ENQ (5) asks whether it is ready,
        ' and ACK (6) confirms a received reply.
        bCAN(0) = 24
        bACK(0) = 6
        bENQ(0) = 5
        Model = ""
        FW_Version = ""
        Serial_Number = ""
        AliquotaIVA1 = "0"
        AliquotaIVA2 = "0"
        AliquotaIVA3 = "0"
        AliquotaIVA4 = "0"
        AliquotaIVA5 = "0"
        IVA_Reparto1 = "0"
        IVA_Reparto2 = "0"
        IVA_Reparto3 = "0"
        IVA_Reparto4 = "0"
        IVA_Reparto5 = "0"
        IVA_Reparto6 = "0"
        IVA_Reparto7 = "0"
        IVA_Reparto8 = "0"
        IVA_Reparto9 = "0"
        IVA_Reparto10 = "0"
        IVA_Reparto11 = "0"
        IVA_Reparto12 = "0"
        IVA_Reparto13 = "0"
        IVA_Reparto14 = "0"
        IVA_Reparto15 = "0"
        IVA_Reparto16 = "0"
        IVA_Reparto17 = "0"
        IVA_Reparto18 = "0"
        IVA_Reparto19 = "0"
        IVA_Reparto20 = "0"
        ' A zero TimeoutReply falls back to 12000 ms. The same value then bounds both the ENQ wait
        ' and the command-reply wait.
        If TimeoutReply = 0 Then
            TimeoutReply = 12000
        End If
        Dim TimeoutComando As Long
        Dim TimeoutENQ As Long = TimeoutReply
        TimeoutComando = TimeoutReply
        ScriviLog(1, "Avvio richiesta Dati Iniziali alla stampante", 0, 0)
        ' Cnt 0 to 2 covers the three fixed queries. With nsele = 2, Cnt 3 to 22 adds the 20
        ' department queries.
        MaxIndice = 2
        If nsele = 2 Then
            MaxIndice = 22
        End If
        Dim bComando() As Byte
        Dim Risposta, CodStato As String
        Dim ex As Exception
        For Cnt = 0 To MaxIndice
            nTimeoutENQ = 0
            nNakENQ = 0 : nNakComando = 0
            If Cnt = 0 Then
                Comando = "a/"
                MsgLog = "Elaboro comando <a/> - richiesta Modello e Serial Number"
            ElseIf Cnt = 1 Then
                Comando = "v/"
                MsgLog = "Elaboro comando <v/> - richiesta Versione Firmware"
            ElseIf Cnt = 2 Then
                Comando = "e/"
                MsgLog = "Elaboro comando <e/> - richiesta Aliquote IVA"
            Else
                ' Department number is Cnt - 2. For example, Cnt = 3 builds "d/1/" and Cnt = 22
                ' builds "d/20/".
                Comando = "d/" & (Cnt - 2).ToString.Trim & "/"
                MsgLog = "Elaboro comando <d/> - richiesto Codice IVA per Reparto " & (Cnt - 2).ToString.Trim
            End If
            ScriviLog(2, MsgLog, 0, 0)
            WaitRispostaRS232 = False
            WaitRispostaComandoRS232 = False
            If Comando.Length > 0 Then
                ' A trailing "/" is added if missing before framing. The commands built above
                ' already end with one.
                If Comando.Substring(Comando.Length - 1, 1) <> "/" Then
                    Comando &= "/"
                End If
                ' CompletaSF20 leaves the framed command in ComandoSF20, which replaces Comando
                ' and is also what Pstatus.CmdSent records.
                CompletaSF20(Comando)
                Comando = ComandoSF20
                ' Converted with the system default code page before writing to the port.
                bComando = System.Text.Encoding.Default.GetBytes(Comando)
                Try
                    If Not MSCOMM1.IsOpen Then
                        MSCOMM1.Open()
                    End If
                    ' Handshake loop, which exits only when the printer answers ENQ with a lone
                    ' ACK.
                    Do
                        RXbufferRS232 = ""
                        Trascorsi = 0
                        Timeout = False
                        ' Three CAN bytes go out before every ENQ, including retries.
                        MSCOMM1.Write(bCAN, 0, 1)
                        MSCOMM1.Write(bCAN, 0, 1)
                        MSCOMM1.Write(bCAN, 0, 1)
                        WaitRispostaRS232 = True
                        ClearPstatus(ModuleSF20net.Pstatus)
                        ModuleSF20net.Pstatus.CmdSent = "ENQ"
                        OraInvio = DateTime.Now
                        MSCOMM1.Write(bENQ, 0, 1)
                        ' Polls ReadExisting with no pause, appending to RXbufferRS232 until a
                        ' byte arrives or the time limit passes.
                        Do While WaitRispostaRS232
                            RXbufferRS232 &= MSCOMM1.ReadExisting()
                            If RXbufferRS232.Length > 0 Then
                                ' Only a buffer of exactly one byte is classified. Byte 21 means
                                ' NAK, byte 6 means ACK, and anything else, including several
                                ' bytes read at once, counts as ERR.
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
                            If TimeoutENQ > 0 Then
                                OraAttuale = DateTime.Now
                                Durata = OraAttuale.Subtract(OraInvio)
                                ' Elapsed milliseconds are built from the TimeSpan parts. For
                                ' example, 1 min 2.5 s gives 60000 + 2000 + 500 = 62500.
                                Trascorsi = Durata.Minutes * 60 * 1000 + Durata.Seconds * 1000 + Durata.Milliseconds
                                If Trascorsi >= TimeoutENQ Then
                                    WaitRispostaRS232 = False
                                    WaitRispostaComandoRS232 = False
                                    RispostaRS232 = ""
                                    Timeout = True
                                End If
                            End If
                        Loop
                        ' NAK or ERR replies to ENQ repeat the handshake, up to MaxRetryENQ times
                        ' for the command. Timeouts are counted apart.
                        If RispostaRS232 = "NAK" Or RispostaRS232 = "ERR" Then
                            ScriviLog(2, "Risposta NAK o ERR a ENQ! Ritorno a Invio CAN e ENQ", 0, 0)
                            nNakENQ += 1
                            ' The check fails only when the count exceeds MaxRetryENQ, so NAK or
                            ' ERR replies are tolerated MaxRetryENQ times and the next one aborts.
                            If nNakENQ > MaxRetryENQ Then
                                ScriviLog(2, "Abbandono InviaRichiestaRS232 per NAK o ERR a ENQ", 0, 0)
                                Esito = False
                                ReplyExt = "Massimo numero tentativi di invio ENQ."
                                Exit For
                            End If
                            Thread.Sleep(50)
                        Else
                            If Not Timeout Then
                                Exit Do
                            End If
                            Timeout = False
                            nTimeoutENQ += 1
                            ' The first ENQ timeout repeats the handshake, and the second one
                            ' abandons the whole request.
                            If nTimeoutENQ = 2 Then
                                ScriviLog(2, "Abbandono InviaRichiestaRS232 per Timeout Risposta a ENQ", 0, 0)
                                Esito = False
                                ReplyExt = "Timeout risposta a ENQ."
                                Exit For
                            End If
                            ScriviLog(2, "Timeout Risposta a ENQ! Ritorno a Invio CAN e ENQ", 0, 0)
                            RispostaRS232 = ""
                        End If
                    Loop
                    ' Command loop. It resends the same command bytes after a NAK, up to
                    ' MaxRetryCMD times.
                    Do
                        WaitRispostaRS232 = True
                        WaitRispostaComandoRS232 = True
                        RXbufferRS232 = ""
                        ClearPstatus(ModuleSF20net.Pstatus)
                        ModuleSF20net.Pstatus.CmdSent = Comando
                        OraInvio = DateTime.Now
                        MSCOMM1.Write(bComando, 0, bComando.Length)
                        Trascorsi = 0
                        Timeout = False
                        ' Keeps reading while either the ACK or the full reply is still pending. A
                        ' lone ACK clears only the first flag.
                        Do While WaitRispostaRS232 Or WaitRispostaComandoRS232
                            RXbufferRS232 &= MSCOMM1.ReadExisting()
                            If RXbufferRS232.Length > 0 Then
                                ' A reply is complete when the buffer ends with ETX (byte 3). A
                                ' leading ACK is stripped before the reply text is extracted.
                                If RXbufferRS232.Substring(RXbufferRS232.Length - 1, 1) = Chr(3) Then
                                    If RXbufferRS232.Substring(0, 1) = Chr(6) Then
                                        RispostaRS232 = "ACK"
                                        WaitRispostaRS232 = False
                                        RXbufferRS232 = RXbufferRS232.Substring(1)
                                    End If
                                    RispostaComandoRS232 = RXbufferRS232
                                    ' Drops the first character and the last three of the framed
                                    ' reply, leaving the status code and data. For example, with
                                    ' 12 characters left after the ACK, the text is characters 2
                                    ' to 9.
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
                            If TimeoutComando > 0 Then
                                OraAttuale = DateTime.Now
                                Durata = OraAttuale.Subtract(OraInvio)
                                Trascorsi = Durata.Minutes * 60 * 1000 + Durata.Seconds * 1000 + Durata.Milliseconds
                                If Trascorsi >= TimeoutComando Then
                                    WaitRispostaRS232 = False
                                    WaitRispostaComandoRS232 = False
                                    RXbufferRS232 = ""
                                    Timeout = True
                                End If
                            End If
                        Loop
                        ' Exits on a complete reply, where RispostaRS232 is emptied, and also on a
                        ' timeout. The timeout is handled after the loop.
                        If Not (RispostaRS232 = "NAK" Or RispostaRS232 = "ERR") Then
                            Exit Do
                        End If
                        ScriviLog(2, "Risposta NAK o ERR a Comando! Ritorno a Invio Comando", 0, 0)
                        RispostaRS232 = ""
                        nNakComando += 1
                        If nNakComando > MaxRetryCMD Then
                            ScriviLog(2, "Abbandono InviaRichiestaRS232 per NAK o ERR a Comando", 0, 0)
                            Esito = False
                            ReplyExt = "Massimo numero tentativi di invio Comando."
                            Exit For
                        End If
                    Loop
                    ' A reply timeout repeats the same command while Tentativi allows it. The
                    ' third consecutive timeout on one command abandons the request.
                    If Timeout Then
                        Timeout = False
                        If Tentativi > 1 Then
                            ScriviLog(2, "Timeout Risposta a comando! Ripeto il Comando", 0, 0)
                            Tentativi -= 1
                            ' Continue For runs Next, which increments Cnt, so decrementing it
                            ' first repeats the current command.
                            Cnt -= 1
                            Thread.Sleep(50)
                            Continue For
                        End If
                        ScriviLog(2, "Timeout Risposta a comando! Terminati i tentativi. Abbandono la richiesta dati", 0, 0)
                        RispostaRS232 = ""
                        Esito = False
                        ReplyExt = "Timeout richiesta dati."
                        Exit For
                    End If
                    Tentativi = 3
                    ' Acknowledges the received reply before parsing it.
                    MSCOMM1.Write(bACK, 0, 1)
                    Risposta = RispostaComandoRS232
                    ScriviLog(2, "Ricevuto messaggio :" & Risposta, 0, 0)
                    ' The first two characters are the printer status. The first eight are
                    ' recorded as the Pstatus header.
                    CodStato = Risposta.Substring(0, 2)
                    DammiPostaction(CodStato)
                    ScriviPstatus(Risposta.Substring(0, 8), Risposta)
                    ' Status flags are cleared for every reply, so they reflect only the latest
                    ' one.
                    FineCarta = False
                    SportelloAperto = False
                    DisplayDisconnesso = False
                    StatoNonOK = False
                    If CodStato = "00" Then
                        TentativiStato = 5
                        ScriviLog(2, "Condizione stampante : OK", 0, 0)
                        ' Data fields start at character 9. If the reply is 9 characters or fewer,
                        ' Dati is not reassigned.
                        If Risposta.Length > 9 Then
                            Dati = Risposta.Substring(9)
                        End If
                        ' Reads three "/"-separated fields. For example, Dati "123/X/TN/" gives
                        ' serial "123", skips "X" and uses "TN" as the model code.
                        If Cnt = 0 Then
                            nCampo = 0
                            Do
                                Pos = InStr(1, Dati, "/", CompareMethod.Text)
                                If Pos > 0 Then
                                    If nCampo = 0 Then
                                        Serial_Number = Dati.Substring(0, Pos - 1).Trim
                                    ElseIf nCampo = 2 Then
                                        CodModello = Dati.Substring(0, Pos - 1).Trim.ToUpper
                                        Model = ""
                                        ' Known two-letter codes map to model names, and any other
                                        ' code leaves Model empty. Model later selects the status
                                        ' codes set after the loop.
                                        If CodModello = "TN" Then
                                            Model = "Hydra"
                                        ElseIf CodModello = "PD" Then
                                            Model = "Helios"
                                        ElseIf CodModello = "CA" Then
                                            Model = "EdoPlus"
                                        ElseIf CodModello = "AB" Then
                                            Model = "SKY tp07FR"
                                        ElseIf CodModello = "AA" Then
                                            Model = "SKY tp07F"
                                        ElseIf CodModello = "NA" Then
                                            Model = "AxonOne"
                                        End If
                                    End If
                                    ' InStr is 1-based, so Substring(Pos) drops the field together
                                    ' with its "/".
                                    Dati = Dati.Substring(Pos)
                                End If
                                nCampo += 1
                            Loop While nCampo <= 2
                        ElseIf Cnt = 1 Then
                            FW_Version = ""
                            ' Firmware version is the text before the first "/". With no "/",
                            ' FW_Version stays empty.
                            Pos = InStr(1, Dati, "/", CompareMethod.Text)
                            If Pos > 0 Then
                                FW_Version = Dati.Substring(0, Pos - 1).Trim
                            End If
                            Esito = True
                        ElseIf Cnt = 2 Then
                            ' Reads up to five "/"-separated rates into AliquotaIVA1 to
                            ' AliquotaIVA5, in order. Missing fields keep "0".
                            nCampo = 0
                            Do
                                Pos = InStr(1, Dati, "/", CompareMethod.Text)
                                If Pos > 0 Then
                                    Valore = Dati.Substring(0, Pos - 1)
                                    ' A rate with ".00" is cut before it, so "22.00" becomes "22",
                                    ' while "10.50" is kept as is.
                                    PosDec = InStr(1, Valore, ".00", CompareMethod.Text)
                                    If PosDec > 0 Then
                                        Valore = Valore.Substring(0, PosDec - 1).Trim
                                    End If
                                    If nCampo = 0 Then
                                        AliquotaIVA1 = Valore
                                    ElseIf nCampo = 1 Then
                                        AliquotaIVA2 = Valore
                                    ElseIf nCampo = 2 Then
                                        AliquotaIVA3 = Valore
                                    ElseIf nCampo = 3 Then
                                        AliquotaIVA4 = Valore
                                    ElseIf nCampo = 4 Then
                                        AliquotaIVA5 = Valore
                                    End If
                                    Dati = Dati.Substring(Pos)
                                End If
                                nCampo += 1
                            Loop While nCampo <= 4
                        Else
                            ' The first field is skipped and the second is the rate index. For
                            ' example, "03/2/" yields "2".
                            Pos = InStr(1, Dati, "/", CompareMethod.Text)
                            If Pos > 0 Then
                                Dati = Dati.Substring(Pos)
                                Pos = InStr(1, Dati, "/", CompareMethod.Text)
                                If Pos > 0 Then
                                    Valore = Dati.Substring(0, Pos - 1)
                                End If
                                ' Indexes 1 to 5 are replaced by the matching rate text read by
                                ' "e/". Any other index stores "0".
                                If Valore = "1" Then
                                    Valore = AliquotaIVA1
                                ElseIf Valore = "2" Then
                                    Valore = AliquotaIVA2
                                ElseIf Valore = "3" Then
                                    Valore = AliquotaIVA3
                                ElseIf Valore = "4" Then
                                    Valore = AliquotaIVA4
                                ElseIf Valore = "5" Then
                                    Valore = AliquotaIVA5
                                Else
                                    Valore = "0"
                                End If
                                ' Cnt 3 to 22 map to departments 1 to 20.
                                If Cnt = 3 Then
                                    IVA_Reparto1 = Valore
                                ElseIf Cnt = 4 Then
                                    IVA_Reparto2 = Valore
                                ElseIf Cnt = 5 Then
                                    IVA_Reparto3 = Valore
                                ElseIf Cnt = 6 Then
                                    IVA_Reparto4 = Valore
                                ElseIf Cnt = 7 Then
                                    IVA_Reparto5 = Valore
                                ElseIf Cnt = 8 Then
                                    IVA_Reparto6 = Valore
                                ElseIf Cnt = 9 Then
                                    IVA_Reparto7 = Valore
                                ElseIf Cnt = 10 Then
                                    IVA_Reparto8 = Valore
                                ElseIf Cnt = 11 Then
                                    IVA_Reparto9 = Valore
                                ElseIf Cnt = 12 Then
                                    IVA_Reparto10 = Valore
                                ElseIf Cnt = 13 Then
                                    IVA_Reparto11 = Valore
                                ElseIf Cnt = 14 Then
                                    IVA_Reparto12 = Valore
                                ElseIf Cnt = 15 Then
                                    IVA_Reparto13 = Valore
                                ElseIf Cnt = 16 Then
                                    IVA_Reparto14 = Valore
                                ElseIf Cnt = 17 Then
                                    IVA_Reparto15 = Valore
                                ElseIf Cnt = 18 Then
                                    IVA_Reparto16 = Valore
                                ElseIf Cnt = 19 Then
                                    IVA_Reparto17 = Valore
                                ElseIf Cnt = 20 Then
                                    IVA_Reparto18 = Valore
                                ElseIf Cnt = 21 Then
                                    IVA_Reparto19 = Valore
                                ElseIf Cnt = 22 Then
                                    IVA_Reparto20 = Valore
                                End If
                            End If
                        End If
                    ElseIf CodStato = "1A" Then
                        ' Busy status repeats the same command after 50 ms. This branch does not
                        ' use TentativiStato, so it repeats for as long as the printer reports
                        ' busy.
                        ScriviLog(2, "Condizione stampante : STAMPANTE BUSY", 0, 0)
                        Thread.Sleep(50)
                        ' No Continue For is needed here because nothing follows in the loop body.
                        ' Next restores Cnt to the same command.
                        Cnt -= 1
                    ElseIf CodStato = cPaperEnd Then
                        ' The paper-end, cover-open and display status codes are compared against
                        ' cPaperEnd, cSpoOpen and cDispNok as they were before this call. Each
                        ' sets its flag and StatoNonOK.
                        FineCarta = True
                        StatoNonOK = True
                        ScriviLog(2, "Condizione stampante : STAMPANTE FINE CARTA", 0, 0)
                        ' Repeats the command while TentativiStato lasts, then fails with a
                        ' specific ReplyExt.
                        If TentativiStato > 0 Then
                            TentativiStato -= 1
                            Thread.Sleep(50)
                            Cnt -= 1
                            Continue For
                        End If
                        Esito = False
                        ReplyExt = "Fine Carta."
                        Exit For
                    ElseIf CodStato = cSpoOpen Then
                        SportelloAperto = True
                        StatoNonOK = True
                        ScriviLog(2, "Condizione stampante : SPORTELLO APERTO", 0, 0)
                        If TentativiStato > 0 Then
                            TentativiStato -= 1
                            Thread.Sleep(50)
                            Cnt -= 1
                            Continue For
                        End If
                        Esito = False
                        ReplyExt = "Sportello aperto."
                        Exit For
                    ElseIf CodStato = cDispNok Then
                        DisplayDisconnesso = True
                        StatoNonOK = True
                        ScriviLog(2, "Condizione stampante : DISPLAY DISCONNESSO", 0, 0)
                        If TentativiStato > 0 Then
                            TentativiStato -= 1
                            Thread.Sleep(50)
                            Cnt -= 1
                            Continue For
                        End If
                        Esito = False
                        ReplyExt = "Display disconnesso."
                        Exit For
                    ElseIf CodStato = "50" Or CodStato = "5E" Or CodStato = "36" Then
                        If CodStato = "5E" Then
                            ReplyExt = "Scontrino aperto da tastiera."
                            ScriviLog(2, "Condizione stampante : scontrino aperto da tastiera.", 0, 0)
                        Else
                            ReplyExt = "Stampante non disponibile."
                            ScriviLog(2, "Condizione stampante : stampante non disponibile.", 0, 0)
                        End If
                        Esito = False
                        Exit For
                    Else
                        ' Any other status is retried like the paper-end case until TentativiStato
                        ' runs out.
                        If TentativiStato > 0 Then
                            TentativiStato -= 1
                            Thread.Sleep(50)
                            Cnt -= 1
                            Continue For
                        End If
                        Esito = False
                        ' The failure text comes from PostActionError, read after DammiPostaction
                        ' was called with this status.
                        ReplyExt = PostActionError
                        ScriviLog(2, "Condizione stampante : " & ReplyExt & ".", 0, 0)
                        Exit For
                    End If
                Catch exc As Exception
                    ' Any exception ends the sequence with its message in ReplyExt. This includes
                    ' a port that cannot be opened and a reply too short for the Substring calls.
                    ex = exc
                    ScriviLog(2, "Errore durante la richiesta dati: " & exc.Message, 0, 0)
                    Esito = False
                    ReplyExt = exc.Message
                    Exit For
                End Try
            End If
        Next
        ' Runs after both full completion and an early exit.
        RispostaRS232 = ""
        ' Sets the status codes from Model only when a model was recognised. These codes are used
        ' by later calls, not by the replies already handled.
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
        If Esito Then
            ScriviLog(1, "Richiesta Dati Iniziali eseguita con successo!", 0, 2)
        Else
            ScriviLog(1, "Richiesta Dati Iniziali non riuscita!", 0, 2)
        End If
        ' Returns Esito, which stays True only if no branch above set it False.
        InviaRichiestaRS232 = Esito
    End Function

#End Region

End Class
