' Builds text commands for a fiscal cash register and passes them to the register driver by
' writing batches to a command file. Most methods queue lines through SendCommand with the send
' flag False and finish with one call passing True. That call flushes the whole shared buffer as
' one batch, so rows queued by the print methods reach the register only when a later method
' sends. A fiscal receipt runs FiscalOpen, then FiscalPrintRowSell for each row, then FiscalClose,
' with m_total_row_fiscal carrying the running row total between them for the check at close.
' Failures show a message box and give False.
Imports System.Data

Public Class clsDitronWinEcr

    ''' <summary>
    ''' Pending batch shared by every method. It grows with each SendCommand call and is emptied
    ''' only by a send, so lines left queued by one method go out with the next send from any other
    ''' method.
    ''' </summary>
    Dim sEcrCommand As String = String.Empty
    ''' <summary>
    ''' Printable row width in characters. The alignment and price-padding code measures against it:
    ''' with 48, a right-aligned 10-character text gets 38 leading spaces.
    ''' </summary>
    Public m_com_row_line As Integer = 48
    ''' <summary>
    ''' Running total of the fiscal rows. FiscalOpen resets it, FiscalPrintRowSell raises or lowers
    ''' it, and FiscalClose compares it with the payments. Nothing assigned to a Decimal gives 0.
    ''' </summary>
    Dim m_total_row_fiscal As Decimal = Nothing

    Public m_result_log As String = String.Empty

#Region "COMMON"

    ''' <summary>
    ''' Both commands are only queued, so they lead the first batch that any later call sends.
    ''' </summary>
    Public Sub New()
        SendCommand("CLEAR")
        SendCommand("CHIAVE REG")
    End Sub

    ''' <summary>
    ''' Commands pile up in sEcrCommand, one per CRLF-terminated line, and reach the driver only on
    ''' a call with bolSendECR True. That call waits (up to 5 s) until WinEcr has taken the previous
    ''' scontrino.txt, writes the whole batch to it and then empties the buffer. A call that only
    ''' queues returns False, and a send returns True once the file is written (False after four
    ''' failed writes).
    ''' </summary>
    Function SendCommand(sCommand As String, Optional bolSendECR As Boolean = False) As Boolean

        ' Counts write attempts, starting at 1 and rising by one per failed write. Reaching 5
        ' therefore means four failures.
        Dim nIndex As Integer = 1
        Dim sNameFileXmlCommand As String

        If sCommand <> String.Empty Then

            ' An empty command adds nothing, so SendCommand("", True) flushes whatever is already
            ' pending.
            sEcrCommand += sCommand & vbCrLf

        End If

        ' Queue-only calls always return False, so their result says nothing about the register.
        If bolSendECR = False Then Return False

        sNameFileXmlCommand = "c:\ditron\scontrino.txt"

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Under Mono the write lands on c:/ditron/scontrino.txt (MONO_IOMAP) or on the literal name, so both are checked.
        For nAttesa As Integer = 1 To 50
            ' The driver deletes the file once it has taken the previous batch, so its presence
            ' means the last batch is still pending. The loop polls every 100 ms, 50 times, and
            ' then proceeds to overwrite the file anyway.
            If Not IO.File.Exists(sNameFileXmlCommand) AndAlso
               Not IO.File.Exists(sNameFileXmlCommand.Replace("\", IO.Path.DirectorySeparatorChar)) Then Exit For
            System.Threading.Thread.Sleep(100)
        Next

        Do

            Try

                ' Append is False, so the file is replaced with the full batch. ASCII encoding
                ' turns characters above 127 into '?', which is why descriptions are stripped of
                ' accents before being queued.
                My.Computer.FileSystem.WriteAllText(sNameFileXmlCommand, sEcrCommand, False, System.Text.Encoding.ASCII)
                Exit Do

            Catch ex As Exception

                nIndex += 1
                System.Threading.Thread.Sleep("500")

            End Try

            ' nIndex reaches 5 after the fourth failed write, which ends the retries.
            If nIndex = 5 Then Exit Do

        Loop

        Try

        Catch ex As Exception

            MsgBoxExt("DITRON WIN ECR" & ex.Message.ToUpper, True)

        End Try

        ' The buffer is cleared even after failed writes, so a batch that was never written is
        ' dropped rather than kept for the next send.
        sEcrCommand = String.Empty

        Cursor.Current = Cursors.Default

        ' After four failed writes the batch did not reach the register.
        Return nIndex < 5

    End Function

    ''' <summary>
    ''' Shows the same two lines on both the customer and the operator display. It sends at once, so
    ''' anything queued goes out with it. The result is True unless an exception occurs, whatever
    ''' the write returned.
    ''' </summary>
    Function setDiplay(sRiga1 As String, sRiga2 As String, Optional bolUpper As Boolean = True, Optional bolSetChiaveReg As Boolean = False) As Boolean

        setDiplay = True

        Dim strSql As String = String.Empty

        If bolUpper = True Then

            sRiga1 = (sRiga1.ToUpper).Trim
            sRiga2 = (sRiga2.ToUpper).Trim

        End If

        Try

            SendCommand("VIS CLI1='" + sRiga1 + "', CLI2='" + sRiga2 + "', OPE1='" + sRiga1 + "', OPE2='" + sRiga2 + "'", True)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            setDiplay = False

        End Try

        Return setDiplay

    End Function

    Function setClear() As Boolean

        setClear = True

        Dim strSql As String = String.Empty

        Try

            ' Sent alone, so it also flushes any pending lines before the clear.
            SendCommand("=K", True)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            setClear = False

        End Try

        Return setClear

    End Function

    ''' <summary>
    ''' Opens the cash drawer with an immediate send. The result is True unless an exception occurs.
    ''' </summary>
    Function CashOpen() As Boolean

        CashOpen = True

        Try

            'apro cassetto
            SendCommand("INP TERM=37", True)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            CashOpen = False

        End Try

        Return CashOpen

    End Function

    ''' <summary>
    ''' Switches mode with =C3, prints journal entries, then returns to =C1. Each step is a separate
    ''' file write, with a 250 ms pause between steps.
    ''' </summary>
    Function ReadDGFE(sData1 As DateTime, sData2 As DateTime, Optional nDalNumero As Integer = 0, Optional nAlNumero As Integer = 0) As Boolean

        ReadDGFE = True

        Try

            SendCommand("=C3", True)
            System.Threading.Thread.Sleep(250)

            ' The receipt-number form is chosen only when both bounds are positive; otherwise the
            ' date range from sData1 to sData2 is used. For example, 10 and 20 give "=C452/$1/&" +
            ' sData1 as ddMMyy + "/[10/]20".
            If nDalNumero > 0 And nAlNumero > 0 Then

                SendCommand("=C452/$1/&" & sData1.ToString("ddMMyy") & "/[" & nDalNumero & "/]" & nAlNumero & "", True)

            Else

                SendCommand("=C451/$1/&" & sData1.ToString("ddMMyy") & "/[" & sData2.ToString("ddMMyy") & "", True)

            End If

            System.Threading.Thread.Sleep(250)
            SendCommand("=C1", True)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            ReadDGFE = False

        End Try

        Return ReadDGFE

    End Function

    ''' <summary>
    ''' Sets the register's date and time from a string. The mode switch =C4 is queued and travels
    ''' in the same batch as the setting line. The closing =C1 is only queued, so it goes out with
    ''' the next send from any method.
    ''' </summary>
    Function CashChangeData(sData As String) As Boolean

        CashChangeData = True

        Dim strSql As String = String.Empty

        Try

            ' Turns a time written with a dot, such as 10.30, into colon form before IsDate checks
            ' it.
            sData = Replace(sData, ".", ":  ")

            If IsDate(sData) = True Then

                SendCommand("=C4")
                strSql = ">>/?d/$" & CDate(sData).ToString("ddMMyy") & "/*" & CDate(sData).ToString("HHmmss")
                CashChangeData = SendCommand(strSql, True)

                If CashChangeData = True Then

                    SendCommand("=C1")

                End If

            Else

                MsgBox("Attenzione, data non valida!", MsgBoxStyle.Exclamation)
                CashChangeData = False

            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            CashChangeData = False

        End Try

        ' The success box appears only when the send returned True and no exception occurred. The
        ' function result is the same flag.
        If CashChangeData = True Then

            MsgBox("Data impostata con successo.", MsgBoxStyle.Information)

        End If

    End Function

    ''' <summary>
    ''' Prints a non-fiscal slip recording a cancelled amount. =K and =o are queued first, then the
    ''' slip rows, and the final =o sends everything as one batch. A non-numeric sImporto makes
    ''' FormatNumber throw, which is caught and gives False.
    ''' </summary>
    Function CashFiscalDelete(sImporto As String, Optional sOperatore As String = "") As Boolean

        CashFiscalDelete = True

        Try

            SendCommand("=K")
            SendCommand("=o")

            Me.NoFiscalPrintRow("** ANNULLA DOCUMENTO **", 1)
            Me.NoFiscalPrintRow(String.Empty, 0)
            ' Now is turned into text with the current culture's date and time format.
            Me.NoFiscalPrintRow("DATA: " & Now, 0)
            Me.NoFiscalPrintRow(String.Empty, 0)
            Me.NoFiscalPrintRow("IMPORTO: " & FormatNumber(sImporto, 2), 0)
            Me.NoFiscalPrintRow(String.Empty, 0)

            If sOperatore <> String.Empty Then

                Me.NoFiscalPrintRow("OPERATORE: " & sOperatore.ToUpper, 0)
                Me.NoFiscalPrintRow(String.Empty, 0)

            End If

            Me.NoFiscalPrintRow("** FINE OPERAZIONE **", 1)
            SendCommand("=o", True)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            CashFiscalDelete = False

        End Try

    End Function

    ''' <summary>
    ''' Daily closure. The result is whatever SendCommand reports for the write.
    ''' </summary>
    Function CashFiscalClose() As Boolean

        CashFiscalClose = True

        Try

            'azzeramento giornaliero in EJ
            CashFiscalClose = SendCommand("AZZGIO tipo=1", True)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            CashFiscalClose = False

        End Try

    End Function

    ''' <summary>
    ''' Sends =C1 along with anything pending. The result stays True unless an exception occurs.
    ''' </summary>
    Function CashFiscalReg1() As Boolean

        CashFiscalReg1 = True

        Try

            SendCommand("=C1", True)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            CashFiscalReg1 = False

        End Try

    End Function

    ''' <summary>
    ''' Sends the same command as ReportGiornalieri with "REP".
    ''' </summary>
    Function CashReadFiscalClose() As Boolean

        CashReadFiscalClose = True

        Try

            SendCommand("report num=2", True)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            CashReadFiscalClose = False

        End Try

    End Function

    ''' <summary>
    ''' Only queues the start of a non-fiscal slip. Rows follow with NoFiscalPrintRow, and
    ''' NoFiscalClose sends the whole slip.
    ''' </summary>
    Function NoFiscalOpen() As Boolean

        NoFiscalOpen = True

        Try

            SendCommand("ALLEG ON")

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            NoFiscalOpen = False

        End Try

    End Function

    Function NoFiscalClose() As Boolean

        NoFiscalClose = True

        Try

            SendCommand("ALLEG FINE", True)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            NoFiscalClose = False

        End Try

    End Function

    ''' <summary>
    ''' Queues one slip row. Quotes are removed because the text sits inside single quotes in the
    ''' command. nAlignment 0 means left, 1 centred, 2 right; any other value queues nothing.
    ''' </summary>
    Function NoFiscalPrintRow(sText As String, Optional nAlignment As Integer = 0, Optional nFont As Integer = 1) As Boolean

        NoFiscalPrintRow = True
        sText = sText.Replace("'", "")

        Try

            If nAlignment = 0 Then SendCommand("ALLEG RIGA='" & sText & "'", False)
            ' The division yields a Double, which VB converts to an Integer by rounding half to
            ' even. An 11-character text gives (48-11)/2 = 18.5, which becomes 18 spaces. A text
            ' longer than the row makes Space throw, and the row is reported as False.
            If nAlignment = 1 Then SendCommand("ALLEG RIGA='" & Space((m_com_row_line - sText.Length) / 2) & sText & "'", False)
            If nAlignment = 2 Then SendCommand("ALLEG RIGA='" & Space(m_com_row_line - sText.Length) & sText & "'", False)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            NoFiscalPrintRow = False

        End Try

    End Function

    ''' <summary>
    ''' Builds a slip row with the price flush right. For 2 × PANE at 1.50 in a two-decimal format,
    ''' the left part "2 X PANE" is 8 characters and the price is 4, so 48-8-4 = 36 spaces fill the
    ''' row. A quantity of 0 leaves out the "n X " prefix.
    ''' </summary>
    Function NoFiscalPrintRowSell(nQnt As Integer, sText As String, nPrice As Decimal, Optional bolUpperCase As Boolean = True, Optional nFont As Integer = 1) As Boolean

        NoFiscalPrintRowSell = True
        Dim sNoFiscalRow As String = String.Empty
        Dim sPrice As String = FormatNumber(nPrice, 2)
        Dim sQnt As String = nQnt.ToString

        If bolUpperCase = True Then sText = sText.ToUpper
        sText = sText.Replace("'", "")

        Try

            If nQnt = 0 Then

                sNoFiscalRow = sText & Space(m_com_row_line - (sText).Length - sPrice.Length) & sPrice

            Else

                sNoFiscalRow = sQnt & " X " & sText & Space((m_com_row_line) - (sQnt & " X " & sText).Length - sPrice.Length) & sPrice

            End If

            SendCommand("ALLEG RIGA='" & sNoFiscalRow & "'", False)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            NoFiscalPrintRowSell = False

        End Try

    End Function

    Sub NoFiscalPrintIntestazioneAzienda()

        ' Queues a centred header for every row of the Attività table. When IntestazioneStampa is
        ' empty, Ragione is used instead, and the phone and VAT lines are skipped when their
        ' fields are empty. Nothing is sent here.
        Dim dataTable As DataTable = getDataTable("SELECT * FROM Attività")

        For Each riga As DataRow In dataTable.Rows

            Dim sattNomeAttivita As String = riga.Item("IntestazioneStampa").ToString.ToUpper
            If sattNomeAttivita = String.Empty Then sattNomeAttivita = riga.Item("Ragione").ToString.ToUpper
            Me.NoFiscalPrintRow(sattNomeAttivita, 1)
            Me.NoFiscalPrintRow(riga.Item("intestatario").ToString.ToUpper, 1)
            Me.NoFiscalPrintRow(riga.Item("indirizzo").ToString.ToUpper, 1)
            Me.NoFiscalPrintRow(riga.Item("cap").ToString.ToUpper & " " & riga.Item("citta").ToString.ToUpper & " (" & riga.Item("provincia").ToString.ToUpper & ")", 1)
            If riga.Item("Telefono").ToString <> String.Empty Then Me.NoFiscalPrintRow("TEL. " & riga.Item("Telefono").ToString.ToUpper, 1)
            If riga.Item("PartitaIva").ToString <> String.Empty Then Me.NoFiscalPrintRow("P.IVA " & riga.Item("PartitaIva").ToString.ToUpper, 1)

        Next

        dataTable.Dispose()

    End Sub

#End Region

#Region "LISTINI RT"

#Region "COMMON"

    ''' <summary>
    ''' Converts an amount written with a comma decimal separator into dot form for the register.
    ''' For example, "1.234,50 €" becomes "1234.50". Any dot is treated as a thousands separator and
    ''' removed.
    ''' </summary>
    Private Function getValueNumber(sValue As String) As String

        getValueNumber = String.Empty
        getValueNumber = sValue

        'gestione valore importo
        getValueNumber = Replace(getValueNumber, ".", "")
        getValueNumber = Replace(getValueNumber, ",", ".")
        getValueNumber = Replace(getValueNumber, " ", "")
        getValueNumber = Replace(getValueNumber, "€", "")

    End Function

    ''' <summary>
    ''' Quotes are removed because DES is enclosed in single quotes in the command. A "X " is
    ''' removed where it starts a word. The result is cut to nMaxLenght characters, 36 by default, and
    ''' padded with spaces only when bolCompleteSpace is True.
    ''' </summary>
    Private Function getDescrizioneArticolo(sArticoloDescrizione As String, Optional nMaxLenght As Integer = 36, Optional bolCompleteSpace As Boolean = False) As String

        getDescrizioneArticolo = String.Empty

        ' Accented letters are replaced by plain ones so the text survives the ASCII file write.
        sArticoloDescrizione = Replace(sArticoloDescrizione, "à", "a")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "è", "e")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "ì", "i")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "ò", "o")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "ù", "u")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "'", "")
        sArticoloDescrizione = Replace(sArticoloDescrizione, """", "")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "®", "")
        sArticoloDescrizione = System.Text.RegularExpressions.Regex.Replace(sArticoloDescrizione, "\bX ", "")
        sArticoloDescrizione = Trim(sArticoloDescrizione)

        ' Mid is 1-based, so this keeps the first nMaxLenght characters.
        If sArticoloDescrizione.Length > nMaxLenght Then sArticoloDescrizione = Mid(sArticoloDescrizione, 1, nMaxLenght)
        If bolCompleteSpace = True Then If sArticoloDescrizione.Length < nMaxLenght Then sArticoloDescrizione += Space(nMaxLenght - sArticoloDescrizione.Length)

        Return sArticoloDescrizione

    End Function

#End Region

#Region "Documento Fiscale"

    ''' <summary>
    ''' Only resets the running total; nothing is queued or sent.
    ''' </summary>
    Function FiscalOpen() As Boolean

        FiscalOpen = True

        Try
            m_total_row_fiscal = 0
        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            FiscalOpen = False

        End Try

    End Function

    ''' <summary>
    ''' Closes the receipt with its payments and sends the whole pending batch. With no payment
    ''' table, one payment uses the code nIDPagamento; otherwise each row of dtPagamenti adds its
    ''' own payment line. The result is the outcome of the final send.
    ''' </summary>
    Function FiscalClose(ByRef dtPagamenti As DataTable, Optional nIDPagamento As Integer = Nothing, Optional nIncassato As Decimal = 0, Optional bolChiudiScontrinoFidelity As Boolean = True) As Boolean

        Dim nCodicePagamento As Integer = Nothing
        Dim bolStampaScontrino As Boolean = True
        Dim nTotalPayment_DT As Decimal = Decimal.Zero
        Dim nCountRigaPagamento As Integer = 0

        ' Rounds the received amount to two decimals through FormatNumber's text.
        nIncassato = FormatNumber(nIncassato, 2)

        Try

            ' If dtPagamenti is Nothing, the exception is swallowed and the count stays 0, which
            ' selects the single-payment path below.
            nCountRigaPagamento = dtPagamenti.Rows.Count

        Catch ex As Exception

        End Try

        Try

            'in caso il DataTable dei pagamneti non sia valorizzato invio comando senza mezzi di pagamento
            If dtPagamenti Is Nothing Or nCountRigaPagamento = Nothing Then

                'imposto il tipo di pagamento predefinito
                nCodicePagamento = nIDPagamento

                ' The application's payment code is mapped by getPagamentoRT before it is sent.
                nCodicePagamento = getPagamentoRT(nCodicePagamento)

                'se il  nIncassato è vuoto il pagamento l'importo è il Totale righe prodotto
                If nIncassato = 0 Then

                    ' With no amount given, the payment is taken as the row total and CHIUS
                    ' carries no IMP, leaving the amount to the register.
                    nTotalPayment_DT = m_total_row_fiscal

                    SendCommand("CHIUS T=" & nCodicePagamento, False)
                    bolStampaScontrino = SendCommand("CHIUS", True)

                Else

                    nTotalPayment_DT = nIncassato

                    ' The Decimal is turned into text with the current culture and then into dot
                    ' form; for example, 12,50 becomes "12.50".
                    Dim sImporto As String = getValueNumber(nIncassato)

                    'Invio pagamento/chiusura all'RT
                    SendCommand("CHIUS T=" & nCodicePagamento & ", IMP=" & sImporto, False)
                    bolStampaScontrino = SendCommand("CHIUS", True)

                End If

            Else

                For Each riga As DataRow In dtPagamenti.Rows

                    ' Every row adds its Totale to the payment sum used by the check after the
                    ' loop.
                    nTotalPayment_DT += CDbl(riga.Item("Totale").ToString)
                    nCodicePagamento = CInt(riga.Item("Codice").ToString)

                    nCodicePagamento = getPagamentoRT(nCodicePagamento)

                    Dim sImporto As String = getValueNumber(riga.Item("Totale").ToString)
                    Dim sResto As Decimal = CDec(riga.Item("resto").ToString)

                    'se è selezionato il pagamento in SOSPESO non deve essere richiesta la stampa a fondo scontrino
                    If nCodicePagamento = 555 And sResto > 0 Then

                        ' Only the =T line is queued for this case, with no CHIUS payment line.
                        SendCommand("=T" & nCodicePagamento, False)

                    Else

                        'in presenza di più pagamenti la stampa del fondo scontrino viene effettuata solo quando l'IMPORTO PAGATO è al pari del TOTALE DA PAGARE
                        If sResto > 0 Then

                            ' A row with change carries its amount in IMP, while a row without
                            ' change closes for whatever remains due.
                            SendCommand("CHIUS T=" & nCodicePagamento & ", IMP=" & sImporto, False)

                        Else

                            SendCommand("CHIUS T=" & nCodicePagamento, False)

                        End If

                    End If

                Next

                ' One final CHIUS sends all the payment lines and the queued sale rows together.
                bolStampaScontrino = SendCommand("CHIUS", True)

            End If

        Catch ex As Exception

            MsgBox("DataTable Pagmenti: " & ex.Message, MsgBoxStyle.Critical)
            bolStampaScontrino = False

        End Try

        ' The check runs only when rows were totalled. For example, rows of 20.00 against payments
        ' of 15.00 raise the alert and send =T with the last payment code.
        If m_total_row_fiscal > Decimal.Zero And nTotalPayment_DT < m_total_row_fiscal Then

            MsgBox("Attenzione, errore calcolo righe/pagamenti!" & vbCrLf & vbCrLf & "Totale Pagamenti: " & nTotalPayment_DT & " - Totale Righe: " & m_total_row_fiscal, MsgBoxStyle.Critical)
            SendCommand("=T" & nCodicePagamento, True)

        End If

        Return bolStampaScontrino

    End Function

    ''' <summary>
    ''' Queues one fiscal sale row and updates the running total. A zero price returns False without
    ''' queuing anything. A department below 1 becomes 1, and the description is cleaned and cut to
    ''' 36 characters.
    ''' </summary>
    Function FiscalPrintRowSell(nQnt As Integer, sText As String, nPrice As String, Optional nSconto As Integer = 0, Optional nReparto As Integer = 1, Optional bolReso As Boolean = False, Optional bolUpperCase As Boolean = True) As Boolean

        FiscalPrintRowSell = True

        'non stampare le righe con prezzo = 0
        If CDec(nPrice) = 0 Then Return False

        If bolUpperCase = True Then sText = sText.ToUpper
        If nReparto < 1 Then nReparto = 1

        nPrice = FormatNumber(nPrice, 2)

        Try

            sText = getDescrizioneArticolo(sText)

            'gestione sconto
            If nSconto > 0 Then nPrice = FormatNumber(getScontoValue(CDec(nPrice), nSconto), 2)

            ' The price is sent unsigned, in dot form, with a leading 0. With a comma culture,
            ' 12,50 becomes "012.50".
            Dim sPrice As String = "0" & Replace(Math.Abs(CDec(nPrice)), ",", ".")

            'vendita standard
            If nReparto >= 1 Then

                'vendita +
                If nPrice >= 0 Then

                    'stampa riga di vendita
                    If bolReso = False Then

                        If nQnt > 1 Then

                            ' The quantity goes into QTY only above 1; otherwise QTY=1 is sent.
                            SendCommand("VEND REP=" & nReparto & ", QTY=" & nQnt & ", PRE=" & sPrice & ", DES= '" & sText & "'", False)

                        Else

                            SendCommand("VEND REP=" & nReparto & ", QTY=1, PRE=" & sPrice & ", DES= '" & sText & "'", False)

                        End If

                        ' Adds quantity times price; for example, 3 × 2.50 adds 7.50.
                        m_total_row_fiscal += (nQnt * nPrice)

                    Else

                        ' A return row at a non-negative price queues no command and only lowers
                        ' the running total.
                        m_total_row_fiscal -= (nQnt * nPrice)

                    End If

                Else

                    'riga di sconto/reso
                    SendCommand("SCONTO VAL=" & sPrice & ",SUBTOT", False)
                    ' A negative price is sent as a discount on the subtotal, and its absolute
                    ' value is taken off the total.
                    m_total_row_fiscal -= Math.Abs(CDec(nPrice))

                End If

            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            FiscalPrintRowSell = False

        End Try

        Return FiscalPrintRowSell

    End Function

    ''' <summary>
    ''' Queues a message row inside the fiscal receipt, using the same alignment rules and row width
    ''' as NoFiscalPrintRow.
    ''' </summary>
    Function FiscalPrintRowNoFiscal(sText As String, Optional bolUpperCase As Boolean = True, Optional nAlignment As Integer = 0, Optional bolProgressivo As Boolean = False) As Boolean

        FiscalPrintRowNoFiscal = True

        If bolUpperCase = True Then sText = sText.ToUpper

        Try

            If nAlignment = 0 Then SendCommand("PRMSG RIGA='" & sText & "'", False)
            If nAlignment = 1 Then SendCommand("PRMSG RIGA='" & Space((m_com_row_line - sText.Length) / 2) & sText & "'", False)
            If nAlignment = 2 Then SendCommand("PRMSG RIGA='" & Space(m_com_row_line - sText.Length) & sText & "'", False)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            FiscalPrintRowNoFiscal = False

        End Try

    End Function

    ''' <summary>
    ''' Queues a barcode line holding sText. When the flag is True, =c is sent too, which flushes
    ''' the batch.
    ''' </summary>
    Function PrintRowBarcode(sText As String, Optional bolChiudiScontrinoFidelity As Boolean = True) As Boolean

        PrintRowBarcode = True

        Try

            SendCommand("=""/$8/(" & sText & ")", False)

            If bolChiudiScontrinoFidelity = True Then SendCommand("=c", True)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            PrintRowBarcode = False

        End Try

    End Function

#End Region

#Region "Documenti Non Fiscale"

    ''' <summary>
    ''' REP, FIN and IVA select reports 2, 3 and 4. Any other value sends nothing and returns True.
    ''' </summary>
    Function ReportGiornalieri(sTipo As String) As Boolean

        ReportGiornalieri = True
        Dim strSql As String = String.Empty

        Try

            If sTipo = "REP" Then ReportGiornalieri = SendCommand("report num=2", True)
            If sTipo = "FIN" Then ReportGiornalieri = SendCommand("report num=3", True)
            If sTipo = "IVA" Then ReportGiornalieri = SendCommand("report num=4", True)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            ReportGiornalieri = False

        End Try

    End Function

    ''' <summary>
    ''' Switches mode with =C3, sends =C422, and returns to =C1 only when that write succeeded. The
    ''' result ignores the write outcomes.
    ''' </summary>
    Function InviaDatiPendentiAGE() As Boolean

        InviaDatiPendentiAGE = True
        Dim strSql As String = String.Empty

        Try

            SendCommand("=C3", True)
            System.Threading.Thread.Sleep("250")
            If SendCommand("=C422", True) = True Then
                System.Threading.Thread.Sleep("250")
                SendCommand("=C1", True)
            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            InviaDatiPendentiAGE = False

        End Try

    End Function

    ''' <summary>
    ''' Sends =K first, then the delete line for the document. For closure 12 and receipt 345 the
    ''' line is "=k/&amp;" + the date as ddMMyy + "/[12/]345". The box asks the user to check the
    ''' result, since only the write is known here.
    ''' </summary>
    Function AGEDocumentDelete(sData As DateTime, sNumeroChiusura As Long, sNumeroScontrino As Long) As Boolean

        AGEDocumentDelete = True
        Dim sDelete As String = String.Empty

        Try

            SendCommand("=K", True)
            System.Threading.Thread.Sleep("250")

            sDelete = "=k/&" & sData.ToString("ddMMyy") & "/[" & sNumeroChiusura & "/]" & sNumeroScontrino & ""
            SendCommand(sDelete, True)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            AGEDocumentDelete = False

        End Try

        If AGEDocumentDelete = True Then

            MsgBox("Comando inviato alla stampante." & vbCrLf & vbCrLf & "Controllare l'esito dell'operazione.", MsgBoxStyle.Information)

        End If

    End Function

    ''' <summary>
    ''' Sends a fixed connection-test command along with anything pending. The result is True unless
    ''' an exception occurs.
    ''' </summary>
    Function TestConnessioneAGE() As Boolean

        TestConnessioneAGE = True
        Dim strSql As String = String.Empty

        Try

            SendCommand("=C170/$502", True)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            TestConnessioneAGE = False

        End Try

    End Function

    ''' <summary>
    ''' Switches mode with =C3 and sends a fixed query. It returns to =C1 only when the query was
    ''' written, and the result is that write's outcome.
    ''' </summary>
    Function DGFESpazioLibero() As Boolean

        DGFESpazioLibero = True

        Try

            SendCommand("=C3", True)
            System.Threading.Thread.Sleep("250")

            DGFESpazioLibero = SendCommand("=C411/&150120", True)

            If DGFESpazioLibero = True Then

                System.Threading.Thread.Sleep("250")
                SendCommand("=C1", True)

            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            DGFESpazioLibero = False

        End Try

    End Function

    ''' <summary>
    ''' Sends an arbitrary command together with any pending lines. The result is False only on an
    ''' exception.
    ''' </summary>
    Function SendCommandText(sCommand As String) As Boolean

        Dim bolResult As Boolean = True

        Try

            SendCommand(sCommand, True)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            bolResult = False

        End Try

        Return bolResult

    End Function

#End Region

    ''' <summary>
    ''' Writes a command and its error to a file named after the time down to the second, so two
    ''' calls in the same second share a name. On Error Resume Next makes any failure here silent.
    ''' </summary>
    Private Sub CreateLogFile(sCommand As String, sError As String)

        On Error Resume Next

        Dim dAdesso As Date = Now
        ' Month, day, hour, minute and second are zero-padded to two digits, so names sort in time
        ' order.
        Dim sNameFile As String = m_Local_Dir_RegCassa & "\error_rch_" & dAdesso.Year & "_" & Format(dAdesso.Month, "00") & "_" & Format(dAdesso.Day, "00") & "_" & Format(dAdesso.Hour, "00") & "_" & Format(dAdesso.Minute, "00") & "_" & Format(dAdesso.Second, "00") & ".txt"
        Dim ErrWrittr As System.IO.StreamWriter

        ErrWrittr = System.IO.File.CreateText(sNameFile)

        ErrWrittr.Write(sCommand)
        ErrWrittr.Write(vbCrLf)
        ErrWrittr.Write("*********************************************************************************************************")
        ErrWrittr.Write(vbCrLf)
        ErrWrittr.Write(sError)

        ErrWrittr.Flush()
        ErrWrittr.Close()

    End Sub

#End Region

#Region "Stampa Codice Lotteria"

    ''' <summary>
    ''' Accepts only a code of exactly 8 characters; anything else returns False with nothing
    ''' queued. Both lines are queued, so they travel with the next send, such as FiscalClose.
    ''' </summary>
    Function FiscalPrintRowCodiceLotteria(sCodiceLotteria As String) As Boolean

        FiscalPrintRowCodiceLotteria = True

        If sCodiceLotteria.Length <> 8 Then Return False

        Try

            SendCommand("INP TERM=167", False)
            SendCommand("INP ALFA='" & sCodiceLotteria & "', TERM=145 ", False)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            FiscalPrintRowCodiceLotteria = False

        End Try

    End Function

#End Region

#Region "Stampa QrCode Lotteria Fedeltà"

    Function PrintRowQrCode(sText As String) As Boolean
        PrintRowQrCode = True


    End Function

#End Region

End Class
