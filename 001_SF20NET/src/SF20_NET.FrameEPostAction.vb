' Builds outgoing printer frames and turns the printer's numeric reply codes into a message and a
' follow-up level. It also resets and reads the printer-status record kept by the class.
' CompletaSF20 wraps a command in STX, a two-digit checksum and ETX, and leaves the frame, a
' readable copy and the checksum in class fields for the sending code. DammiPostaction reads a
' hexadecimal reply code, chooses one of two code tables by the Model field, and writes the level,
' the message and the decimal code into four class fields. ClearPstatus blanks every member of a
' PrinterStatus it is handed, and ReadPstatus returns one member of the class's Pstatus as text,
' picked by an enum value.
Imports System.IO.Ports


Partial Public Class SF20_NET

    ''' <summary>
    ''' Frames cCom for sending as STX, then cCom, then the two checksum digits, then ETX. The
    ''' results go into ComandoSF20, ComandoSF20vedi and CKbyte, so each call replaces the frame
    ''' built by the previous one, and the sending code must read them after this call and before
    ''' the next. The checksum covers cCom only; STX, the checksum digits and ETX are not part of
    ''' the sum.
    ''' </summary>
    Private Sub CompletaSF20(ByVal cCom As String)
        ' STX is put in front of the command outside the checksum loop, so it never changes the
        ' checksum.
        ComandoSF20 = Chr(2) + cCom
        ' The readable copy writes the words STX and ETX in place of the control characters and
        ' shows the checksum as CK[nn]. It is built in step with ComandoSF20 and has to be changed
        ' with it if the frame layout changes.
        ComandoSF20vedi = "STX " + cCom
        Dim i As Integer
        ' The running sum starts at zero, so an empty command gives a checksum of 0, stored as
        ' "00".
        Dim ckb As Integer = 0
        i = 0
        ' The sum runs over the bytes that are sent (Encoding.Default, as every sender here encodes),
        ' so accented letters count as they travel (two bytes each where the default is UTF-8, as on Mono).
        For Each b As Byte In System.Text.Encoding.Default.GetBytes(cCom)
            ckb += b
            ' Reducing on every byte keeps the total below 256, so a long command cannot
            ' overflow Integer. The result is the byte sum Mod 256, which differs from the plain
            ' sum Mod 100. For "zzz" this gives 10, whereas 366 Mod 100 would give 66.
            ckb = ckb Mod 256
        Next
        ' The final reduction keeps the checksum between 0 and 99, so it always fits in two
        ' decimal digits. For "AB" the bytes 65 and 66 sum to 131, which stays 131 after Mod 256
        ' and becomes 31 here.
        ckb = ckb Mod 100
        ' PadLeft makes single-digit checksums two characters wide, so a sum of 5 is sent as "05".
        ' The frame relies on this fixed width, because the checksum is always the two characters
        ' just before ETX.
        CKbyte = ckb.ToString.Trim.PadLeft(2, "0")
        ' The checksum travels as two ASCII digit characters, not as one binary byte, and ETX then
        ' closes the frame.
        ComandoSF20 += CKbyte + Chr(3)
        ' For cCom "AB" the readable copy becomes "STX ABCK[31] ETX", with no space between the
        ' command and the checksum tag.
        ComandoSF20vedi += "CK[" + CKbyte + "] ETX"
    End Sub

    ''' <summary>
    ''' Decodes a reply code from the printer into a message and a follow-up level. cNum is
    ''' hexadecimal text, and the number it gives selects a row in one of two tables; the same
    ''' number can mean different things in each table. Nothing is returned: the level goes to
    ''' PostAction, the message to PostActionError and MsgDescrizione, and the decimal code to
    ''' MsgCodice. Level 0 is used only for code 0 and level 1 only for code 26 (busy). Level 2
    ''' covers most command errors and unknown codes, level 4 conditions such as paper out, and
    ''' level 9 hardware, memory and journal faults.
    ''' </summary>
    Private Sub DammiPostaction(ByVal cNum As String)
        Dim h As Integer
        Dim ckb As Long
        Dim Descrizione As String
        h = 0
        Descrizione = ""
        ' The code is read as base 16, so "1A" gives 26 (busy, level 1) and "10" gives 16, not 10.
        ' Text that is not hexadecimal makes Convert.ToInt32 throw a FormatException, which this
        ' method does not catch. A Nothing argument converts to 0 and so reads as success.
        ckb = Convert.ToInt32(cNum, 16)
        ' Model is compared in upper case, so any casing of AxonOne selects the first table. Every
        ' other value, including an empty string, falls to the second table. Model must not be
        ' Nothing, since ToUpper is called on it.
        Select Case Model.ToUpper
            ' Table for the AXONONE model. Its codes run from 0 to 71, jump to 80, then run from
            ' 100 to 128. Any code in the gaps, such as 75 or 90, falls to the Case Else at the
            ' end of this table.
            Case "AXONONE"
                Select Case ckb
                    ' Code 0 is the only code that leaves the level at 0 in either table, so
                    ' callers can treat PostAction = 0 as success.
                    Case 0
                        Descrizione = "Comando Elaborato correttamente"
                        h = 0
                    Case 1
                        Descrizione = "Campi del comando insufficienti"
                        h = 2
                    Case 2
                        Descrizione = "Presente campo/i comando in eccesso"
                        h = 2
                    Case 3
                        Descrizione = "Un campo del comando e' troppo corto"
                        h = 2
                    Case 4
                        Descrizione = "Controllare i campi del comando"
                        h = 2
                    Case 5
                        Descrizione = "Controllare i campi del comando"
                        h = 2
                    Case 6
                        Descrizione = "Comando non supportato"
                        h = 2
                    Case 7
                        Descrizione = "Il PLU non esiste"
                        h = 2
                    Case 8
                        Descrizione = "Il reparto non esiste"
                        h = 2
                    Case 9
                        Descrizione = "Aliquota IVA errata"
                        h = 2
                    Case 10
                        Descrizione = "Numero operatore inesistente"
                        h = 2
                    Case 11
                        Descrizione = "Password operatore errata"
                        h = 2
                    Case 12
                        Descrizione = "Pagamento inesistente"
                        h = 2
                    Case 13
                        Descrizione = "The requested Fiscal record doesn’t exist"
                        h = 2
                    Case 14
                        Descrizione = "The requested Fiscal record type doesn’t exist"
                        h = 2
                    Case 15
                        Descrizione = "Printing type error"
                        h = 2
                    Case 16
                        Descrizione = "Giornata aperta, effettuare azzeramento Z1"
                        h = 2
                    Case 17
                        Descrizione = "Disconnect Jumpers first"
                        h = 2
                    Case 18
                        Descrizione = "Data-Ora errata"
                        h = 2
                    Case 19
                        Descrizione = "CAN NOT PERFORM SALES"
                        h = 2
                    Case 20
                        Descrizione = "Scontrino fiscale aperto"
                        h = 2
                    Case 21
                        Descrizione = "Pagamento non valido"
                        h = 2
                    Case 22
                        Descrizione = "Entrate - Prelievi in corso"
                        h = 2
                    Case 23
                        Descrizione = "Aliquota IVA errata, controllare corrispondenza IVA-Reparto"
                        h = 2
                    Case 24
                        Descrizione = "Errore prezzo"
                        h = 2
                    Case 25
                        Descrizione = "Protocollo ONLINE attivo"
                        h = 2
                    Case 26
                        Descrizione = "Stampante Busy, reinviare il comando"
                        ' Level 1 is given only to this busy code, in both tables, and the message
                        ' asks for the command to be sent again.
                        h = 1
                    Case 27
                        Descrizione = "Operazione di vendita non valida"
                        h = 2
                    Case 28
                        Descrizione = "Sconto - Aumento non valido"
                        h = 2
                    Case 29
                        Descrizione = "Raggiunto limite massimo Intestazioni scontrino"
                        ' From here on the level is set row by row with no pattern: this header
                        ' limit gets 9 while most neighbouring codes get 2.
                        h = 9
                    Case 30
                        Descrizione = "A user’s report is open"
                        h = 2
                    Case 31
                        Descrizione = "A user’s report is open"
                        h = 2
                    Case 32
                        Descrizione = "The Fiscal Memory has no transactions"
                        h = 2
                    Case 33
                        Descrizione = "Numero Sconto - Aumento non valido"
                        h = 2
                    Case 34
                        Descrizione = "Raggiunto limite massimo PLU registrabili"
                        h = 2
                    Case 35
                        Descrizione = "Errore nell'invio dei dati BMP"
                        h = 2
                    Case 36
                        Descrizione = "The BMP index number doesn’t exist"
                        h = 2
                    Case 37
                        Descrizione = "Numero categoria inesistente"
                        h = 2
                    Case 38
                        Descrizione = "Printer ID index error"
                        h = 2
                    Case 39
                        Descrizione = "Error printing type"
                        h = 2
                    Case 40
                        Descrizione = "Unit ID index error"
                        h = 2
                    Case 41
                        Descrizione = "Impossibile effettuare ulteriori vendite"
                        h = 2
                    Case 42
                        Descrizione = "Errore tastiera - Tastiera scollegata"
                        h = 9
                    Case 43
                        Descrizione = "Raggiunto limite massimo aliquote IVA programmabili"
                        h = 9
                    Case 44
                        Descrizione = "Errore Giornale elettronico"
                        ' Codes 44 to 48 are journal and memory-card faults with level 9 in this
                        ' table. In the second table code 44 means paper out with level 4, so a
                        ' code can only be read together with the model.
                        h = 9
                    Case 45
                        Descrizione = "giornale elettronico scollegato"
                        h = 9
                    Case 46
                        Descrizione = "Giornale elettronico non formattato"
                        h = 9
                    Case 47
                        Descrizione = "Compact Flash Serial Number mismatch error"
                        h = 9
                    Case 48
                        Descrizione = "Compact Flash Index Number mismatch error"
                        h = 9
                    Case 49
                        Descrizione = "Carta finita"
                        ' Paper out (49) and open roll cover (50) get level 4 here. The second
                        ' table gives the same two conditions codes 44 and 51.
                        h = 4
                    Case 50
                        Descrizione = "Portello rotolo aperto"
                        h = 4
                    Case 51
                        Descrizione = "There is a printer’s timeout"
                        h = 2
                    Case 52
                        Descrizione = "Stampante scollegata"
                        h = 9
                    Case 53
                        Descrizione = "Errore taglierina"
                        h = 9
                    Case 54
                        Descrizione = "Memoria fiscale scollegata"
                        h = 9
                    Case 55
                        Descrizione = "Fatal error"
                        h = 9
                    Case 56
                        Descrizione = "Posizionare la chiave in EMISSIONE RICEVUTA"
                        h = 2
                    Case 57
                        Descrizione = "Problema batteria tampone"
                        h = 9
                    Case 58
                        Descrizione = "Jumpers ancora inseriti. Rimuovere jumpers"
                        h = 9
                    Case 59
                        Descrizione = "Errore giornale elettronico"
                        h = 9
                    Case 60
                        Descrizione = "Giornale elettronico pieno"
                        h = 9
                    Case 61
                        Descrizione = "Data - ora errate"
                        h = 9
                    Case 62
                        Descrizione = "Barcode errato"
                        h = 2
                    Case 63
                        Descrizione = "Bonus index error (>20)"
                        h = 2
                    Case 64
                        Descrizione = "Client can not have credit and balance amount"
                        h = 2
                    Case 65
                        Descrizione = "Invalid add/delete parameter"
                        h = 2
                    Case 66
                        Descrizione = "Cliente non trovato"
                        h = 2
                    Case 67
                        Descrizione = "Database clienti pieno"
                        h = 2
                    Case 68
                        Descrizione = "Errore database clienti"
                        h = 2
                    Case 69
                        Descrizione = "Cliente rimosso"
                        h = 2
                    Case 70
                        Descrizione = "Tastiera errata"
                        h = 2
                    Case 71
                        Descrizione = "Stampante surriscaldata"
                        h = 9
                    ' Code 80 follows 71 directly, so codes 72 to 79 have no row in this table and
                    ' are reported as unrecognized.
                    Case 80
                        Descrizione = "Parola (TOTALE) non ammessa"
                        h = 2
                    Case 100
                        Descrizione = "Quantità superiore al consentito"
                        h = 2
                    Case 101
                        Descrizione = "Importo superiore al consentito"
                        h = 2
                    Case 102
                        Descrizione = "PLU inesistente"
                        h = 2
                    Case 103
                        Descrizione = "Reparto inesistente" : h = 2
                    Case 104
                        Descrizione = "Scontrino aperto" : h = 2
                    Case 105
                        Descrizione = "Entrata di cassa in corso"
                        h = 2
                    Case 106
                        Descrizione = "Prelievo di cassa in corso"
                        h = 2
                    Case 107
                        Descrizione = "Importo IVA negativo"
                        h = 2
                    Case 108
                        Descrizione = "Nessuno scontrino aperto"
                        h = 2
                    Case 109
                        Descrizione = "No transactions in the receipt ."
                        h = 2
                    Case 110
                        Descrizione = "Action is not allowed"
                        h = 2
                    Case 111
                        Descrizione = "The total payment amount must be inserted first"
                        h = 2
                    Case 112
                        Descrizione = "Totale negativo non permesso"
                        h = 2
                    Case 113
                        Descrizione = "Richiesto SUBTOTALE prima"
                        h = 2
                    Case 114
                        Descrizione = "Modifica non consentita"
                        h = 2
                    Case 115
                        Descrizione = "Scontrino aperto"
                        h = 2
                    Case 116
                        Descrizione = "There is an open CASH IN/OUT."
                        h = 2
                    Case 117
                        Descrizione = "There is not an open CASH IN."
                        h = 2
                    Case 118
                        Descrizione = "There is not an open CASH OUT."
                        h = 2
                    Case 119
                        Descrizione = "Codice pagamento errato"
                        h = 2
                    Case 120
                        Descrizione = "Codice reparto errato"
                        h = 2
                    Case 121
                        Descrizione = "Ticket’s decimal quantity is not allowed."
                        h = 2
                    Case 122
                        Descrizione = "Sconto - aumento a zero non consentito"
                        h = 2
                    Case 123
                        Descrizione = "Raggiunto limite sconto - aumento"
                        h = 2
                    Case 124
                        Descrizione = "Vendita con importo zero non permessa"
                        h = 2
                    Case 125
                        Descrizione = "Reparto - PLU non attivi"
                        h = 2
                    Case 126
                        Descrizione = "Raggiunto l'importo massimo per totale scontrino"
                        h = 2
                    Case 127
                        Descrizione = "Raggiunto l'importo massimo"
                        h = 2
                    Case 128
                        Descrizione = "Coupon discount in subtotal is not allowed."
                        h = 2
                    Case Else
                        ' Unknown codes get level 2 rather than 0, so an unexpected reply is never
                        ' reported as success. MsgCodice still carries the number that was
                        ' received.
                        Descrizione = "Codice non riconosciuto" : h = 2
                End Select
            ' Table used for every model other than AXONONE. Its codes run without gaps from 0 to
            ' 101. From code 29 onward many rows differ from the AXONONE table in text or level.
            Case Else
                Select Case ckb
                    Case 0
                        Descrizione = "Comando Elaborato correttamente"
                        h = 0
                    Case 1
                        Descrizione = "Campi del comando insufficienti"
                        h = 2
                    Case 2
                        Descrizione = "Presente campo/i comando in eccesso o troppo lungo"
                        h = 2
                    Case 3
                        Descrizione = "Un campo del comando e' troppo corto"
                        h = 2
                    Case 4
                        Descrizione = "Controllare i campi del comando"
                        h = 2
                    Case 5
                        Descrizione = "Controllare i campi del comando"
                        h = 2
                    Case 6
                        Descrizione = "Comando non supportato"
                        h = 2
                    Case 7
                        Descrizione = "Il PLU non esiste"
                        h = 2
                    Case 8
                        Descrizione = "Il reparto non esiste"
                        h = 2
                    Case 9
                        Descrizione = "Aliquota IVA errata, controllare corrispondenza IVA-Reparto"
                        h = 2
                    Case 10
                        Descrizione = "Numero operatore inesistente"
                        h = 2
                    Case 11
                        Descrizione = "Password operatore errata"
                        h = 2
                    Case 12
                        Descrizione = "Pagamento inesistente"
                        h = 2
                    Case 13
                        Descrizione = "The requested Fiscal record doesn’t exist"
                        h = 2
                    Case 14
                        Descrizione = "The requested Fiscal record type doesn’t exist"
                        h = 2
                    Case 15
                        Descrizione = "Printing type error"
                        h = 2
                    Case 16
                        Descrizione = "Giornata aperta, effettuare azzeramento Z1"
                        h = 2
                    Case 17
                        Descrizione = "Disconnect Jumpers first"
                        h = 2
                    Case 18
                        Descrizione = "Data-Ora errata"
                        h = 2
                    Case 19
                        Descrizione = "CAN NOT PERFORM SALES"
                        h = 2
                    Case 20
                        Descrizione = "Scontrino fiscale aperto, chiudere scontrino."
                        h = 2
                    Case 21
                        Descrizione = "Pagamento non valido"
                        h = 2
                    Case 22
                        Descrizione = "Entrate - Prelievi in corso"
                        h = 2
                    Case 23
                        Descrizione = "Aliquota IVA errata, controllare corrispondenza IVA-Reparto"
                        h = 2
                    Case 24
                        Descrizione = "Errore prezzo"
                        h = 2
                    Case 25
                        Descrizione = "Protocollo ONLINE attivo"
                        h = 2
                    Case 26
                        Descrizione = "Stampante Busy, reinviare il comando"
                        h = 1
                    Case 27
                        Descrizione = "Operazione di vendita non valida"
                        h = 2
                    Case 28
                        Descrizione = "Sconto - Aumento non valido"
                        h = 2
                    Case 29
                        Descrizione = "Raggiunto limite massimo Programmazione Intestazioni scontrino"
                        h = 9
                    Case 30
                        ' Codes 30 and 31 carry the same message and level here, as they do in the
                        ' AXONONE table.
                        Descrizione = "Un report utente e' aperto"
                        h = 2
                    Case 31
                        Descrizione = "Un report utente e' aperto" : h = 2
                    Case 32
                        Descrizione = "The Fiscal Memory has no transactions" : h = 2
                    Case 33
                        Descrizione = "Numero Sconto-Aumento non valido" : h = 2
                    Case 34
                        Descrizione = "Raggiunto limite massimo PLU registrabili" : h = 2
                    Case 35
                        Descrizione = "Errore nell'invio dei dati BMP" : h = 2
                    Case 36
                        Descrizione = "The BMP index number doesn’t exist" : h = 2
                    Case 37
                        Descrizione = "Numero categoria inesistente" : h = 2
                    Case 38
                        Descrizione = "Printer ID index error" : h = 2
                    Case 39
                        Descrizione = "Error printing type" : h = 2
                    Case 40
                        Descrizione = "Unit ID index error" : h = 2
                    Case 41
                        Descrizione = "Impossibile effettuare ulteriori vendite" : h = 2
                    Case 42
                        Descrizione = "Errore tastiera - Tastiera scollegata" : h = 9
                    Case 43
                        Descrizione = "Problema batteria tampone" : h = 9
                    Case 44
                        ' Paper out is code 44 in this table and code 49 in the AXONONE table;
                        ' both give level 4.
                        Descrizione = "Carta finita" : h = 4
                    Case 45
                        Descrizione = "Errore taglierina" : h = 9
                    Case 46
                        Descrizione = "Stampante scollegata" : h = 9
                    Case 47
                        Descrizione = "Stampante surriscaldata" : h = 9
                    Case 48
                        Descrizione = "Memoria fiscale scollegata" : h = 9
                    Case 49
                        Descrizione = "Fatal error" : h = 9
                    Case 50
                        Descrizione = "Jumpers ancora inseriti. Rimuovere jumpers" : h = 9
                    Case 51
                        Descrizione = "Portello rotolo aperto" : h = 4
                    Case 52
                        Descrizione = "Raggiunto limite massimo aliquote IVA programmabili" : h = 9
                    Case 53
                        Descrizione = "No More Lines" : h = 2
                    Case 54
                        Descrizione = "Into menu - premere CL su tastiera" : h = 2
                    Case 55
                        Descrizione = "No Ticket Discount" : h = 2
                    Case 56
                        Descrizione = "Not Supported" : h = 2
                    Case 57
                        Descrizione = "Access not allowed for current clerk" : h = 2
                    Case 58
                        Descrizione = "Wrong Baud Rate" : h = 2
                    Case 59
                        Descrizione = "PLU Inattivo" : h = 2
                    Case 60
                        Descrizione = "Giornale elettronico pieno" : h = 9
                    Case 61
                        Descrizione = "Valore troppo grande" : h = 2
                    Case 62
                        Descrizione = "Invalid add/delete parameter" : h = 2
                    Case 63
                        Descrizione = "Dipartimento Inattivo" : h = 2
                    Case 64
                        Descrizione = "Cannot open Drawer." : h = 2
                    Case 65
                        Descrizione = "There is not an open receipt." : h = 2
                    Case 66
                        Descrizione = "Error in SD reports." : h = 2
                    Case 67
                        Descrizione = "Discount/Markup limit is exceeded." : h = 2
                    Case 68
                        Descrizione = "Zero Discount/Markup." : h = 2
                    Case 69
                        Descrizione = "Description is blank." : h = 2
                    Case 70
                        Descrizione = "Wrong Key code." : h = 2
                    Case 71
                        Descrizione = "Client index error" : h = 2
                    Case 72
                        Descrizione = "Wrong Client code." : h = 2
                    Case 73
                        Descrizione = "Out of limits bonus." : h = 2
                    Case 74
                        Descrizione = "Wrong Promotion link index." : h = 2
                    Case 75
                        Descrizione = "WORD NOT ALLOWED (TOTALE)" : h = 2
                    Case 76
                        Descrizione = "Error in barcode data." : h = 2
                    Case 77
                        Descrizione = "Change is not allowed for this Payment type." : h = 2
                    Case 78
                        Descrizione = "Must insert the payment amount." : h = 2
                    Case 79
                        Descrizione = "Same Header lines." : h = 2
                    Case 80
                        Descrizione = "In Error Message." : h = 2
                    Case 81
                        Descrizione = "Not found SD data." : h = 2
                    Case 82
                        Descrizione = "There is no more data to read from SD." : h = 2
                    Case 83
                        Descrizione = "Set the limit to read SD data." : h = 2
                    Case 84
                        Descrizione = "Negative Receipt total." : h = 2
                    Case 85
                        Descrizione = "Receipt sales amount exceeded." : h = 2
                    Case 86
                        Descrizione = "Daily sales amount exceeded." : h = 2
                    Case 87
                        ' Codes 87 to 90 concern the SD card and fiscal communication, and all
                        ' four get level 9.
                        Descrizione = "The SD is full." : h = 9
                    Case 88
                        Descrizione = "The SD is old." : h = 9
                    Case 89
                        Descrizione = "Out of SD limit." : h = 9
                    Case 90
                        Descrizione = "Fiscal COmm. problem" : h = 9
                    Case 91
                        ' Codes 91 to 101 all get level 4, except code 96, which gets level 3.
                        Descrizione = "Cannot send email at the moment" : h = 4
                    Case 92
                        Descrizione = "Already running an EJ report" : h = 4
                    Case 93
                        Descrizione = "already running a Fiscal memory report" : h = 4
                    Case 94
                        Descrizione = "Scontrino aperto da tastiera" : h = 4
                    Case 95
                        Descrizione = "In trasferimento Elctronick Journa" : h = 4
                    Case 96
                        ' Code 96 is the only row in either table with level 3.
                        Descrizione = "Non è possibile trasferire pagamento" : h = 3
                    Case 97
                        Descrizione = "Display Disconnesso" : h = 4
                    Case 98
                        Descrizione = "Disconnessione DGFE" : h = 4
                    Case 99
                        Descrizione = "Errore Batteria" : h = 4
                    Case 100
                        Descrizione = "Totale scontrino a zero" : h = 4
                    Case 101
                        Descrizione = "In esecuzione comando FTP" : h = 4
                    Case Else
                        ' As in the first table, an unlisted code, for example 102 or above, gives
                        ' level 2 and the unrecognized message.
                        Descrizione = "Codice non riconosciuto" : h = 2
                End Select
        End Select
        ' The four results are written only after a table has chosen a row. Every row, including
        ' Case Else, sets both the text and the level, so no field keeps a value from a previous
        ' call. PostActionError and MsgDescrizione receive the same text.
        PostAction = h
        PostActionError = Descrizione
        ' MsgCodice holds the decimal form of the code, not the hex text that was received, so
        ' "1A" is stored as "26".
        MsgCodice = ckb.ToString.Trim
        MsgDescrizione = Descrizione
    End Sub

    ''' <summary>
    ''' Resets a status record: strings become empty and flags become False across the top-level,
    ''' reply, Device and Fiscal members. PS is passed ByRef, so the reset lands in the caller's own
    ''' variable, such as the class's Pstatus, whether PrinterStatus is a structure or a class.
    ''' Empty strings rather than Nothing are stored, so ReadPstatus afterwards returns "" for text
    ''' members and "False" for flags.
    ''' </summary>
    Private Function ClearPstatus(ByRef PS As PrinterStatus) As Boolean
        ' Top-level text members come first: the acknowledgement, the command sent, the full reply
        ' and the last reply.
        PS.ACK = ""
        PS.CmdSent = ""
        PS.FullString = ""
        PS.LastReply = ""
        ' All reply members are text, including ErrorPostAction, which stays a string here even
        ' though DammiPostaction works out the level as a number.
        PS.reply.ErrorNumber = ""
        PS.reply.ErrorDescription = ""
        PS.reply.ErrorPostAction = ""
        ' StatusCode is cleared to an empty string and every device flag to False, so no fault
        ' stays set from an earlier reply.
        PS.Device.StatusCode = ""
        PS.Device.Fconn = False
        PS.Device.Pconn = False
        PS.Device.TMout = False
        PS.Device.PPEnd = False
        PS.Device.Fatal = False
        PS.Device.Busy = False
        PS.Device.Cutter = False
        PS.Device.BatWarn = False
        PS.Device.FFull = False
        ' Fiscal members are reset the same way. FFull exists in both Device and Fiscal, and each
        ' copy is cleared separately.
        PS.Fiscal.FiscalCode = ""
        PS.Fiscal.CIN = False
        PS.Fiscal.COut = False
        PS.Fiscal.DayOpen = False
        PS.Fiscal.Euro = False
        PS.Fiscal.FFull = False
        PS.Fiscal.TROpen = False
        PS.Fiscal.PayM = False
        PS.Fiscal.EJopen = False
        PS.Fiscal.DRopen = False
        ' The result is always True, since no step here reports failure.
        Return True
    End Function

    ''' <summary>
    ''' Returns one member of the class's Pstatus as text, chosen by Attrib. String members are
    ''' returned as stored, while Boolean members go through Visual Basic's implicit conversion and
    ''' come back as "True" or "False". An Attrib with no matching case returns "N/A", so a caller
    ''' can tell an unknown request from an empty field.
    ''' </summary>
    Public Function ReadPstatus(ByVal Attrib As PSAttributeEnum) As String
        Dim Rit As String
        Select Case Attrib
            Case SF20_NET.PSAttributeEnum.Ps_Ack
                ' The first four cases return the raw text members: the acknowledgement, the
                ' command sent, the last reply and the full reply string.
                Rit = Pstatus.ACK
            Case SF20_NET.PSAttributeEnum.PS_CmdSent
                Rit = Pstatus.CmdSent
            Case SF20_NET.PSAttributeEnum.PS_LastReply
                Rit = Pstatus.LastReply
            Case SF20_NET.PSAttributeEnum.PS_FullReply
                Rit = Pstatus.FullString
            Case SF20_NET.PSAttributeEnum.PS_Reply_ErrorDescription
                Rit = Pstatus.reply.ErrorDescription
            Case SF20_NET.PSAttributeEnum.PS_Reply_ErrorNumber
                Rit = Pstatus.reply.ErrorNumber
            Case SF20_NET.PSAttributeEnum.PS_Reply_ErrorPostAction
                Rit = Pstatus.reply.ErrorPostAction
            Case SF20_NET.PSAttributeEnum.PS_Device_Busy
                ' From here the Device members are Boolean, except StatusCode. Assigning them to
                ' the String Rit relies on implicit conversion, which gives "True" or "False".
                Rit = Pstatus.Device.Busy
            Case SF20_NET.PSAttributeEnum.PS_Device_Fatal
                Rit = Pstatus.Device.Fatal
            Case SF20_NET.PSAttributeEnum.PS_Device_Fconn
                Rit = Pstatus.Device.Fconn
            Case SF20_NET.PSAttributeEnum.PS_Device_Pconn
                Rit = Pstatus.Device.Pconn
            Case SF20_NET.PSAttributeEnum.PS_Device_PPEnd
                Rit = Pstatus.Device.PPEnd
            Case SF20_NET.PSAttributeEnum.PS_Device_StatusCode
                Rit = Pstatus.Device.StatusCode
            Case SF20_NET.PSAttributeEnum.PS_Device_TMout
                Rit = Pstatus.Device.TMout
            Case SF20_NET.PSAttributeEnum.PS_Device_BatWarn
                Rit = Pstatus.Device.BatWarn
            Case SF20_NET.PSAttributeEnum.PS_Device_FFull
                Rit = Pstatus.Device.FFull
            Case SF20_NET.PSAttributeEnum.PS_Device_Cutter
                Rit = Pstatus.Device.Cutter
            ' Fiscal members follow the same pattern: FiscalCode is returned as stored text, and
            ' the flags as "True" or "False".
            Case SF20_NET.PSAttributeEnum.PS_Fiscal_CIN
                Rit = Pstatus.Fiscal.CIN
            Case SF20_NET.PSAttributeEnum.PS_Fiscal_COut
                Rit = Pstatus.Fiscal.COut
            Case SF20_NET.PSAttributeEnum.PS_Fiscal_DayOpen
                Rit = Pstatus.Fiscal.DayOpen
            Case SF20_NET.PSAttributeEnum.PS_Fiscal_Euro
                Rit = Pstatus.Fiscal.Euro
            Case SF20_NET.PSAttributeEnum.PS_Fiscal_FFull
                Rit = Pstatus.Fiscal.FFull
            Case SF20_NET.PSAttributeEnum.PS_Fiscal_FiscalCode
                Rit = Pstatus.Fiscal.FiscalCode
            Case SF20_NET.PSAttributeEnum.PS_Fiscal_PayM
                Rit = Pstatus.Fiscal.PayM
            Case SF20_NET.PSAttributeEnum.PS_Fiscal_TROpen
                Rit = Pstatus.Fiscal.TROpen
            Case SF20_NET.PSAttributeEnum.PS_Fiscal_EJopen
                Rit = Pstatus.Fiscal.EJopen
            Case SF20_NET.PSAttributeEnum.PS_Fiscal_DRopen
                Rit = Pstatus.Fiscal.DRopen
            Case Else
                ' Any enum value not listed above, including an integer cast to the enum that
                ' matches no member, returns "N/A" instead of throwing.
                Rit = "N/A"
        End Select
        Return Rit
    End Function

End Class
