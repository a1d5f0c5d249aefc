' Takes a card payment for the amount in m_ValoreDaPagare and, once the card is charged, records
' and prints the sale. The on-screen keypad and backspace edit whichever card field last got
' focus, which m_focus tracks. The OK button or pay label checks the fields and calls
' sendPaymentStripe, which turns the card into a token and then creates a charge in euro cents
' through the Stripe library. After a successful charge, InitSalva saves the order to the
' Tavoli_Ordini tables, then the receipt to Documenti, then prints on the fiscal register and on
' any configured ESC/POS printer. The flags m_Addebitato and m_OrdineSalvato let a retry after a
' failed save skip steps that already succeeded, and the form closes with OK only when both saves
' succeed.
Imports System.IO

Public Class frmKPayStripe

    ''' <summary>
    ''' Set by the caller before the form is shown; the same value drives the label, the charged
    ''' amount, the document total and the printed total.
    ''' </summary>
    Public m_ValoreDaPagare As Decimal = 0
    ''' <summary>
    ''' Filled by SalvaOrdine and later written into the document header, so SalvaOrdine must run
    ''' before SalvaDocumento.
    ''' </summary>
    Dim m_IDTavoloSelezionato As Long = 0
    ''' <summary>
    ''' Holds the daily order number returned by AddOrdineTavolo, or -1 when there were no order
    ''' rows; both printouts show it only when it is above zero.
    ''' </summary>
    Dim m_ProgressivoGiornaliero As Long = 0
    Dim m_dtPagamenti As DataTable = New DataTable()
    ''' <summary>
    ''' Name of the card text box that last got focus; the keypad and backspace handlers act only
    ''' when it is txtCardNumber or txtCardCvc.
    ''' </summary>
    Dim m_focus As String = String.Empty
    ''' <summary>
    ''' Set to True only when the order header insert fails, and read back by SalvaOrdine right
    ''' after the call.
    ''' </summary>
    Dim m_ErroreOrdine As Boolean = False
    ''' <summary>
    ''' Stays True once a charge succeeds, so pressing OK again after a failed save retries the
    ''' saving without charging the card a second time.
    ''' </summary>
    Dim m_Addebitato As Boolean = False
    ''' <summary>
    ''' Stays True once the order rows are written, so a retry after a failed document save does not
    ''' write the order again.
    ''' </summary>
    Dim m_OrdineSalvato As Boolean = False

    ''' <summary>
    ''' Places the form so its bottom edge sits 85 pixels above the owner's bottom edge, so the form
    ''' must be shown with an owner, then applies the configured colours and shows the amount
    ''' formatted by FormatNumber.
    ''' </summary>
    Private Sub frmStripe_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        'posiziona il form
        Me.Top = Owner.Top + Owner.Height - Me.Height - 85

        Me.lblTitle.BackColor = m_config_app_backcolor
        Me.btnChiudi.BackColor = m_config_app_backcolor
        Me.lblTitle.ForeColor = m_config_app_forecolor

        Me.lblPay.Text = "PAGA CON CARTA DI CREDITO € " & FormatNumber(m_ValoreDaPagare)


    End Sub

    ''' <summary>
    ''' Closes the modal dialog with Cancel; a charge that has already been made is not reversed
    ''' here.
    ''' </summary>
    Private Sub btnChiudi_Click(sender As System.Object, e As System.EventArgs) Handles btnChiudi.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Paints the pay label with the given colour and white text, as used for the
    ''' end-of-transaction state.
    ''' </summary>
    Private Sub FormChangeColor(ByVal oColor As System.Drawing.Color)

        Me.lblPay.BackColor = oColor
        Me.lblPay.ForeColor = Color.White

    End Sub


    Private Function getStripePayment() As Boolean

        Dim bRet As Boolean = True

        Return bRet

    End Function


    ''' <summary>
    ''' Saves in two stages. OrElse skips SalvaOrdine once m_OrdineSalvato is set, and only a
    ''' successful SalvaDocumento sets DialogResult OK, which closes the modal form. On failure the
    ''' form stays open with the flags kept for a retry.
    ''' </summary>
    Private Sub InitSalva()

        Me.Cursor = Cursors.WaitCursor

        If m_OrdineSalvato OrElse SalvaOrdine() Then

            m_OrdineSalvato = True

            If SalvaDocumento() Then

                Me.Cursor = Cursors.Default

                Me.DialogResult = Windows.Forms.DialogResult.OK

            End If
        End If

        Me.Cursor = Cursors.Default

    End Sub


    ''' <summary>
    ''' Chooses the first free take-away table and writes the order for it. Success is judged only
    ''' by m_ErroreOrdine, so an empty order, which returns -1 without setting the flag, still
    ''' counts as saved.
    ''' </summary>
    Private Function SalvaOrdine() As Boolean

        Dim bRet As Boolean = True

        m_IDTavoloSelezionato = getPrimoTavoloAsportoLibero()

        m_ErroreOrdine = False
        m_ProgressivoGiornaliero = AddOrdineTavolo(m_IDTavoloSelezionato)
        If m_ErroreOrdine Then bRet = False

        Return bRet

    End Function


    ''' <summary>
    ''' Writes one Tavoli_Ordini header and one Tavoli_Ordini_Articoli row for each row of
    ''' m_TableOrder, then returns the daily number it gave the header. The table is marked "O"
    ''' while writing and set back to "L" at the end, or on a header error.
    ''' </summary>
    Private Function AddOrdineTavolo(ByVal id_tav As Long, Optional ByVal bolStampaReparti As Boolean = True) As Long

        Dim db As New clsSqlDB
        Dim i As Integer = 0
        Dim nIDOrdine As Long = 0
        Dim nBacinella As Integer = 0
        Dim nIvaID As Long = 0
        Dim Nota As String = String.Empty
        Dim sLabel As String = String.Empty
        Dim nProgressivo As Long = 0

        ' No rows means nothing is written, the table state is left untouched, and the result is
        ' -1.
        If m_TableOrder.Rows.Count < 1 Then Return -1

        ' The stampa flag is the inverse of the parameter: printing to departments (the default)
        ' stores 0, otherwise 1.
        If bolStampaReparti = True Then

            nBacinella = 0

        Else

            nBacinella = 1


        End If

        Call setStatoTavolo(id_tav, "O", True, False)

        '----------------------------------------------------------------------------
        ' SALVA LA TESTATA
        '----------------------------------------------------------------------------
        db = New clsSqlDB
        db.sqlConnection = connDB
        db.sqlTable = "Tavoli_Ordini"
        db.sqlSetField("id_tav", id_tav, clsSqlDB.sqlTipoDati.Numerico)
        db.sqlSetField("id_cam", 0, clsSqlDB.sqlTipoDati.Numerico)
        ' The daily number is fetched before the insert, stored in the header and returned to the
        ' caller.
        nProgressivo = getProgressivoOrdineGiornaliero()
        db.sqlSetField("Progressivo_Giornaliero", nProgressivo, clsSqlDB.sqlTipoDati.Numerico)
        db.sqlSetField("data", Today, clsSqlDB.sqlTipoDati.Testo)
        db.sqlSetField("ora", TimeOfDay, clsSqlDB.sqlTipoDati.Testo)
        db.sqlSetField("ClientGuid", String.Empty, clsSqlDB.sqlTipoDati.Testo)
        db.sqlSetField("FidelityCard", String.Empty, clsSqlDB.sqlTipoDati.Testo)
        db.sqlSetField("Note", "-", clsSqlDB.sqlTipoDati.Testo)
        db.sqlSetField("id_asp", 0, clsSqlDB.sqlTipoDati.Numerico)
        db.sqlSetField("Stato", "A", clsSqlDB.sqlTipoDati.Testo)
        db.sqlInsert()
        ' On a header failure the user sees the database message, the error flag is raised and the
        ' table is freed again, so no rows are written.
        If Not db.sqlErrorNumber = 0 Then
            MsgBox(db.sqlErrorDescription, vbCritical)
            m_ErroreOrdine = True
            Call setStatoTavolo(id_tav, "L", True, True)
            Return -1
        End If
        '-----------------------------------------------------------------------------
        ' PRENDE L'ID DELLA TESTATA INSERITA ED INIZIA A CICLARE PER INSERIRE I CORPI
        '-----------------------------------------------------------------------------
        nIDOrdine = db.sqlID

        For i = 0 To m_TableOrder.Rows.Count - 1

            db = New clsSqlDB
            db.sqlConnection = connDB
            db.sqlTable = "Tavoli_Ordini_Articoli"

            db.sqlSetField("id_art", m_TableOrder.Rows(i)("id_art").ToString, clsSqlDB.sqlTipoDati.Numerico)

            Dim Rows() As DataRow
            ' Looks up the ordered article in m_TableProduct by id_sys to find its department; Val
            ' turns an empty id into 0.
            Rows = m_TableProduct.Select("id_sys=" & Val(m_TableOrder.Rows(i)("id_art").ToString))

            If Rows.Length > 0 Then

                ' A positive StampanteReparto takes priority: "4" gives id_rep 4, while "0" or
                ' empty falls back to the product's own id_rep. An article not found in the
                ' products gets 0.
                If Val(Rows(0)("StampanteReparto").ToString) > 0 Then

                    db.sqlSetField("id_rep", Rows(0)("StampanteReparto").ToString, clsSqlDB.sqlTipoDati.Numerico)

                Else

                    db.sqlSetField("id_rep", Rows(0)("id_rep").ToString, clsSqlDB.sqlTipoDati.Numerico)

                End If

            Else

                db.sqlSetField("id_rep", 0, clsSqlDB.sqlTipoDati.Numerico)

            End If

            db.sqlSetField("articolo", m_TableOrder.Rows(i)("prodotto").ToString.Trim, clsSqlDB.sqlTipoDati.Testo)
            db.sqlSetField("quantita", m_TableOrder.Rows(i)("quantita").ToString, clsSqlDB.sqlTipoDati.Numerico)
            db.sqlSetField("quantitaScarico", m_TableOrder.Rows(i)("quantita").ToString, clsSqlDB.sqlTipoDati.Numerico)
            db.sqlSetField("prezzo", m_TableOrder.Rows(i)("prezzo").ToString, clsSqlDB.sqlTipoDati.Numerico)
            db.sqlSetField("importo", m_TableOrder.Rows(i)("importo").ToString, clsSqlDB.sqlTipoDati.Numerico)
            db.sqlSetField("MenuGiorno", "0", clsSqlDB.sqlTipoDati.Numerico)
            db.sqlSetField("Turno", "1", clsSqlDB.sqlTipoDati.Numerico)
            db.sqlSetField("variante", "0", clsSqlDB.sqlTipoDati.Booleano)
            db.sqlSetField("note", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            ' Rows are numbered from 1 in the order they appear in m_TableOrder.
            db.sqlSetField("posizione", i + 1, clsSqlDB.sqlTipoDati.Numerico)
            db.sqlSetField("DataComanda", Now, clsSqlDB.sqlTipoDati.Testo)
            db.sqlSetField("stampa", nBacinella, clsSqlDB.sqlTipoDati.Numerico)
            db.sqlSetField("pagato", 0, clsSqlDB.sqlTipoDati.Numerico)
            db.sqlSetField("StatoComanda", "I", clsSqlDB.sqlTipoDati.Testo)
            db.sqlSetField("id_ord", nIDOrdine, clsSqlDB.sqlTipoDati.Numerico)
            db.sqlInsert()

        Next

        ' Frees the table once all rows are inserted; inserts of individual rows are not checked
        ' for errors here.
        Call setStatoTavolo(id_tav, "L", True, True)

        db = Nothing

        Return nProgressivo

    End Function

    ''' <summary>
    ''' Writes the receipt header to Documenti, then its payments, then one Documenti_Item row and
    ''' one stock movement for each order row, and finally prints. It returns False only when a
    ''' header or item insert fails, leaving any earlier rows in place.
    ''' </summary>
    Private Function SalvaDocumento() As Boolean

        Dim bRet As Boolean = True

        Dim db As New clsSqlDB
        Dim nNumeroDocumento As Long = 0
        Dim nIDDoc As Long = 0

        Dim nQtaTot As Decimal = 0
        Dim nQtaItem As Decimal = 0
        Dim sTipoDoc As String = "SCO"


        ' The receipt number comes from the day's counter for this connection and is reused in
        ' each stock movement.
        nNumeroDocumento = getNumeroScontrino(connDB, Today)
        ' The card's payment code: 3, or the one reg_pagamenti gives "stripe" (as for the other cards).
        frmKPayPrint.m_CodicePagamento = 3
        getPagamentoByXML("stripe")
        Dim nCodicePagamento As Integer = frmKPayPrint.m_CodicePagamento
        ' The payment code is read from frmKPayPrint's default instance, which is disposed right
        ' after, once the value is copied.
        frmKPayPrint.Dispose()


        '-----------------------------------------------------------------------------
        ' INSERISCE LA TESTATA
        '-----------------------------------------------------------------------------
        db = New clsSqlDB
        db.sqlConnection = connDB
        db.sqlTable = "Documenti"
        db.sqlSetField("id_cassa", m_config_reg_cassa_id, clsSqlDB.sqlTipoDati.Numerico)
        db.sqlSetField("tipoDocumento", "SCO", clsSqlDB.sqlTipoDati.Testo)
        db.sqlSetField("tipoPagamento", nCodicePagamento, clsSqlDB.sqlTipoDati.Numerico)
        db.sqlSetField("Pagato", "1", clsSqlDB.sqlTipoDati.Numerico)
        db.sqlSetField("Corrispettivo", "", clsSqlDB.sqlTipoDati.Numerico)
        db.sqlSetField("Imponibile", "", clsSqlDB.sqlTipoDati.Numerico)
        db.sqlSetField("Aliquota", "", clsSqlDB.sqlTipoDati.Numerico)
        db.sqlSetField("Iva", "", clsSqlDB.sqlTipoDati.Numerico)
        db.sqlSetField("Coperti", 0, clsSqlDB.sqlTipoDati.Numerico)
        db.sqlSetField("Totale", m_ValoreDaPagare, clsSqlDB.sqlTipoDati.Numerico)
        db.sqlSetField("Note", "RALVERIX KIOSK", clsSqlDB.sqlTipoDati.Testo)
        db.sqlSetField("id_usr", 0, clsSqlDB.sqlTipoDati.Numerico)
        db.sqlSetField("data", Today, clsSqlDB.sqlTipoDati.Testo)
        db.sqlSetField("ora", TimeOfDay, clsSqlDB.sqlTipoDati.Testo)
        db.sqlSetField("numero", nNumeroDocumento, clsSqlDB.sqlTipoDati.Numerico)
        db.sqlSetField("id_cli", "0", clsSqlDB.sqlTipoDati.Numerico)
        db.sqlSetField("id_pre", "0", clsSqlDB.sqlTipoDati.Numerico)

        ' Links the receipt to the table that SalvaOrdine chose; it stays 0 if SalvaOrdine never
        ' ran.
        db.sqlSetField("id_tav", m_IDTavoloSelezionato, clsSqlDB.sqlTipoDati.Numerico)
        db.sqlSetField("asporto", True, clsSqlDB.sqlTipoDati.Booleano)


        db.sqlInsert()

        If Not db.sqlErrorNumber = 0 Then
            MsgBox(db.sqlErrorDescription, vbCritical)
            Return False
        End If

        ' The new header id ties the payment rows and every item row to this receipt.
        nIDDoc = db.sqlID

        'SALVA I PAGAMENTI EFFETUATI
        SalvaPagamenti(nIDDoc, Me.m_dtPagamenti, nCodicePagamento, m_ValoreDaPagare)

        '-----------------------------------------------------------------------------
        ' INSERISCE I CORPI
        '-----------------------------------------------------------------------------
        Dim row As DataRow

        For Each row In m_TableOrder.Rows

            ' Stops at the first row with an empty article id, so any rows after it are neither
            ' itemised nor moved in stock.
            If row("id_art").ToString = String.Empty Then Exit For

            ' Writes 0 back into the shared order row, so the conversions below and the later
            ' printing loops see a number.
            If row("Quantita").ToString = String.Empty Then row("Quantita") = 0

            ' The two quantities differ on purpose: the movement uses the raw value, while the
            ' item uses at least 1. For example, Quantita "0" stores item quantity 1 but a
            ' movement of 0, and "2" gives 2 for both.
            nQtaTot = row("Quantita").ToString
            nQtaItem = Val(row("Quantita").ToString)

            If Not nQtaItem > 0 Then nQtaItem = 1


            db = New clsSqlDB
            db.sqlConnection = connDB
            db.sqlTable = "Documenti_Item"

            db.sqlSetField("id_rif", nIDDoc, clsSqlDB.sqlTipoDati.Numerico)
            db.sqlSetField("id_art", row("id_art").ToString, clsSqlDB.sqlTipoDati.Numerico)
            db.sqlSetField("articolo", row("prodotto").ToString, clsSqlDB.sqlTipoDati.Testo)
            db.sqlSetField("quantita", nQtaItem, clsSqlDB.sqlTipoDati.Numerico)
            db.sqlSetField("prezzo", row("prezzo").ToString, clsSqlDB.sqlTipoDati.Numerico)
            db.sqlSetField("importo", row("importo").ToString, clsSqlDB.sqlTipoDati.Numerico)
            db.sqlSetField("variante", 0, clsSqlDB.sqlTipoDati.Booleano)
            db.sqlSetField("note", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            db.sqlInsert()

            ' This check runs before SalvaMovimentiArticoli, so no movement is written for the
            ' row whose insert failed.
            If Not db.sqlErrorNumber = 0 Then
                MsgBox(db.sqlErrorDescription, vbCritical)
                Return False
            End If

            SalvaMovimentiArticoli("S", Now, nNumeroDocumento, "SCONTRINO", row("id_art").ToString, "", 0, row("prezzo").ToString, nQtaTot, "", "", 0, "SCO")

        Next


        db = Nothing

        ' Prints the fiscal receipt first, then a courtesy copy on each ESC/POS target that has a
        ' setting; when both are set, both copies print.
        StampaScontrino()

        If Not m_config_printer_ip = String.Empty Then StampaRiepilogoEscPos("ETH")
        If Not m_config_printer_serial = String.Empty Then StampaRiepilogoEscPos("COM")

        Return bRet

    End Function

    ''' <summary>
    ''' Picks a fiscal register driver by the configured name, case-insensitively, prints each order
    ''' row as a sale plus the order number as a non-fiscal line, and closes the receipt.
    ''' </summary>
    Private Function StampaScontrino() As Boolean

        Dim bRet As Boolean = False
        Dim bReturn As Boolean = True

        Dim oReg As New Object

        m_RegCassaName = m_config_reg_driver
        m_RegCassaCom = m_config_reg_ip
        m_RegBaundRate = m_config_reg_port

        'CARICA LE LIBRERIA DI STAMPA FISCALE
        Select Case m_config_reg_driver.ToUpper

            Case "RCH"

                oReg = New clsRegRCH(1)
                bRet = True

            Case "EPSON"

                oReg = New clsRegCustomPos
                bRet = True

            Case "XON/XOFF"

                oReg = New clsXonXoff()
                bRet = True

            Case "MICRELEC"

                oReg = New clsMicrelec()
                bRet = True

            ' Both XON/XOFF settings create the same driver class.
            Case "MICRELECXONXOFF"

                oReg = New clsXonXoff()
                bRet = True

            Case "DITRONWINECR"

                oReg = New clsDitronWinEcr()
                bRet = True

        End Select

        ' An unknown or empty driver name skips fiscal printing and still reports success.
        If Not bRet Then Return True

        ' oReg is declared As Object, so these calls are late-bound and resolved at run time on
        ' the chosen driver class.
        oReg.FiscalOpen()

        Dim row As DataRow

        For Each row In m_TableOrder.Rows

            oReg.FiscalPrintRowSell(row("quantita"), row("prodotto"), row("prezzo"))

        Next

        If Not m_ProgressivoGiornaliero <= 0 Then

            oReg.FiscalPrintRowNoFiscal("ORDINE N. " & m_ProgressivoGiornaliero)

        End If

        oReg.FiscalClose(New DataTable, 3)

        Return bReturn

    End Function


    ''' <summary>
    ''' Builds a plain courtesy ticket with a banner, the order number when it is above zero, one
    ''' sale line for each order row and the total, then sends it over the network or the serial
    ''' port.
    ''' </summary>
    Private Function StampaRiepilogoEscPos(Optional ByVal sTipo As String = "ETH") As Boolean

        Dim bRet As Boolean = True

        'STAMPA DI CORTESIA
        Dim oPrint As New clsPrintEscPos()

        oPrint.PrintRow("***** RALVERIX KIOSK *****", 1, 1, True)
        oPrint.PrintRow(" ")
        oPrint.PrintRow(" ")


        If Not m_ProgressivoGiornaliero <= 0 Then

            oPrint.PrintRow("ORDINE N. " & m_ProgressivoGiornaliero, 1, 1, True)

        End If

        '-----------------------------------------------------------------
        ' STAMPA IL CORPO DELLE COMANDE
        '-----------------------------------------------------------------

        oPrint.PrintRow(" ")
        oPrint.PrintRow(" ")

        Dim row As DataRow

        For Each row In m_TableOrder.Rows

            ' CDec and CStr throw if a row holds a value they cannot convert, such as DBNull in
            ' quantita.
            oPrint.PrintRowVendita(CDec(row("quantita")), CStr(row("prodotto")), CDec(row("prezzo")))
            oPrint.PrintRow(" ")

        Next

        oPrint.PrintRow(" ")

        ' The total printed is the amount to pay, not a sum of the printed rows.
        oPrint.PrintRow("TOTALE ORDINE " & FormatNumber(m_ValoreDaPagare, 2), 1, 2, True)

        oPrint.PrintRow(" ")
        oPrint.PrintRow("STAMPATA IL " & Now, 1, 1)
        oPrint.PrintRow(" ")
        oPrint.PrintRow(" ")
        oPrint.PrintRow("***** RALVERIX KIOSK *****", 1, 1, True)
        oPrint.PrintRow(" ")

        ' Any other value of sTipo builds the ticket but sends it nowhere.
        If sTipo.ToUpper = "ETH" Then oPrint.Print(1)
        If sTipo.ToUpper = "COM" Then oPrint.PrintCom(1)

        Return bRet

    End Function

    '----------------------------------------------------------------------------------------------
    'GESTISCE IL TIMER DI ANIMAZIONE SU FONDO TRANSAZIONE IN CORSO
    '----------------------------------------------------------------------------------------------
    Private Sub tTimerAnimazione_Tick(sender As System.Object, e As System.EventArgs)

        ' Switches the label background between two colours on each tick; any other starting
        ' colour goes to PapayaWhip first.
        If Me.lblPay.BackColor = Color.PapayaWhip Then
            Me.lblPay.BackColor = Color.Azure
        Else
            Me.lblPay.BackColor = Color.PapayaWhip
        End If

        Me.lblPay.Refresh()

    End Sub

    '-----------------------------------------------------------------------------------------------------
    ' La sequenza degli eventi solo eseguiti per mockup perchè in questa versione non è presente l'SDK
    ' per effettuare la transazione elettronica. Sostituire con la valorizzazione del controllo
    ' all'interno del quale sono inviate le informazioni via seriale.
    '-----------------------------------------------------------------------------------------------------
    Private Sub DemoChiudeTransazione()

        ' ********************------------------------------------------------
        ' Riporta in visualizzazione la label che propone il messaggio di 
        ' riposizionamento carta per la stampa. Chiude la transazione
        ' ********************------------------------------------------------
        Me.lblPay.Visible = True
        ' Shows the green completed state and repaints at once, because InitSalva blocks the UI
        ' thread while it saves and prints.
        FormChangeColor(Color.Green)
        Me.lblPay.Text = "°°° TRANSAZIONE CONCLUSA °°°"
        Me.lblPay.Refresh()

        InitSalva()

        System.Threading.Thread.Sleep(500)

        Exit Sub

    End Sub

    ''' <summary>
    ''' Handles both the pay label and the OK button. The card number must be exactly 16 characters
    ''' and the CVC exactly 3, while month and year only need to be non-empty; each failing check
    ''' focuses its field and stops.
    ''' </summary>
    Private Sub lblPay_Click(sender As System.Object, e As System.EventArgs) Handles lblPay.Click, btnOk.Click

        If Not Me.txtCardNumber.Text.Length = 16 Then

            MsgBoxExt("Attenzione, controllare il numero della carta!")
            Me.txtCardNumber.Focus()
            Exit Sub

        End If

        If Me.txtCardMonth.Text = String.Empty Then

            MsgBoxExt("Attenzione, controllare il mese della carta!")
            Me.txtCardMonth.Focus()
            Exit Sub

        End If

        If Me.txtCardYear.Text = String.Empty Then

            MsgBoxExt("Attenzione, controllare l'anno della carta!")
            Me.txtCardYear.Focus()
            Exit Sub

        End If

        If Not Me.txtCardCvc.Text.Length = 3 Then

            MsgBoxExt("Attenzione, controllare il codice cvc della carta!")
            Me.txtCardCvc.Focus()
            Exit Sub

        End If

        ' OrElse skips the charge once m_Addebitato is set, and Val turns a non-numeric month or
        ' year into 0 before the call.
        If m_Addebitato OrElse sendPaymentStripe(Me.txtCardNumber.Text, Val(Me.txtCardMonth.Text), Val(Me.txtCardYear.Text), Me.txtCardCvc.Text, Me.m_ValoreDaPagare) Then

            m_Addebitato = True
            InitSalva()

        End If

    End Sub

    ''' <summary>
    ''' Creates a card token and then a charge against it, returning True only when both calls
    ''' succeed. The amount goes in cents through Convert.ToInt32, so 12.50 becomes 1250 and 12.345
    ''' becomes 1234, since an exact half rounds to the even number.
    ''' </summary>
    Private Function sendPaymentStripe(ByVal sCardNumber As String, ByVal sCardMonth As Integer, ByVal sCardYear As Integer, ByVal sCardCVC As String, ByVal nImporto As Decimal) As Boolean

        Dim myCharge As New Stripe.Charge
        Dim nID As Long = 0
        Dim sCodice As String = String.Empty
        Dim resReturn As Boolean = False

        '--CHIAVE PER L'STRIPE TERMINAL --
        Dim Key As String
        ' The secret key comes from configuration and is set globally for the Stripe library
        ' before each request.
        Key = m_config_pay_stripe_key

        Me.Cursor = Cursors.WaitCursor

        'recupera le info di pagamento
        Stripe.StripeConfiguration.SetApiKey(Key)

        Dim myToken = New Stripe.TokenCreateOptions()
        Dim myCard As New Stripe.TokenCardOptions() : myToken.Card = myCard

        myCard.Number = sCardNumber
        myCard.ExpMonth = sCardMonth
        myCard.ExpYear = sCardYear
        myCard.Cvc = sCardCVC

        Dim tokenService As New Stripe.TokenService()
        Dim stripeTokenn As New Stripe.Token()

        Try
            ' Any token error, such as a declined or malformed card, is shown to the user and ends
            ' the call with no charge attempted.
            stripeTokenn = tokenService.Create(myToken)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBoxExt(ex.Message, False, False)
            Return False
        End Try

        '---------- CREA IL PAGAMENTO ----------
        Dim myCharg = New Stripe.ChargeCreateOptions()

        ' importoin cents
        myCharg.Amount = Convert.ToInt32((nImporto * 100))
        myCharg.Description = "RalveRix Kiosk"
        myCharg.Currency = "EUR"
        ' The charge is paid from the single-use token just created rather than from raw card
        ' data.
        myCharg.Source = stripeTokenn.Id

        Dim chargeService = New Stripe.ChargeService()

        Try
            ' Only a call that returns without an exception counts as charged; the returned charge
            ' object is not examined.
            Dim stripeCharge = chargeService.Create(myCharg)
            resReturn = True
        Catch ex As Exception
            MsgBoxExt(ex.Message, False, False)
            resReturn = False
        End Try

        Me.Cursor = Cursors.Default

        Return resReturn

    End Function


    ''' <summary>
    ''' Shared by the four card fields: the focused field turns light yellow and the others turn
    ''' back to white.
    ''' </summary>
    Private Sub txtCardNumber_LostFocus(sender As Object, e As EventArgs) Handles txtCardYear.LostFocus, txtCardNumber.LostFocus, txtCardCvc.LostFocus, txtCardMonth.LostFocus
        sender.BackColor = Color.White
    End Sub

    Private Sub txtCardNumber_GotFocus(sender As Object, e As EventArgs) Handles txtCardMonth.GotFocus, txtCardYear.GotFocus, txtCardCvc.GotFocus, txtCardNumber.GotFocus
        sender.BackColor = Color.LightYellow
        ' Records which field the keypad should write into; the Name property is read late-bound
        ' through sender.
        m_focus = sender.name
    End Sub


    ''' <summary>
    ''' Appends the pressed button's caption to the focused number or CVC field, capped at 16 and 3
    ''' characters. Month and year are not fed by the keypad, so they must be typed directly.
    ''' </summary>
    Private Sub btn0_Click(sender As Object, e As EventArgs) Handles btn0.Click, btn01.Click, btn02.Click, btn03.Click, btn04.Click, btn05.Click, btn06.Click, btn07.Click, btn08.Click, btn09.Click

        If m_focus = "txtCardNumber" Then

            ' Masking is lifted while the digit is added and the caret is moved, then restored
            ' with an asterisk.
            Me.txtCardNumber.PasswordChar = ""

            Me.txtCardNumber.Focus()

            If Me.txtCardNumber.Text.Length < 16 Then

                Me.txtCardNumber.Text += sender.text

            End If

            Threading.Thread.Sleep(200)
            ' A start position past the end of the text puts the caret after the last character.
            Me.txtCardNumber.SelectionStart = Me.txtCardNumber.Text.Length + 1

            Me.txtCardNumber.PasswordChar = "*"

        End If


        If m_focus = "txtCardCvc" Then

            Me.txtCardCvc.PasswordChar = ""

            Me.txtCardCvc.Focus()

            If Me.txtCardCvc.Text.Length < 3 Then

                Me.txtCardCvc.Text += sender.text

            End If

            Threading.Thread.Sleep(200)
            Me.txtCardCvc.SelectionStart = Me.txtCardCvc.Text.Length + 1

            Me.txtCardCvc.PasswordChar = "*"

        End If


    End Sub

    ''' <summary>
    ''' Works as backspace on the focused number or CVC field; an empty field is left as it is.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        If m_focus = "txtCardNumber" Then

            Me.txtCardNumber.Focus()

            If Me.txtCardNumber.Text.Length > 0 Then
                ' Keeps all but the last character, so "1234" becomes "123".
                Me.txtCardNumber.Text = Mid$(Me.txtCardNumber.Text, 1, Me.txtCardNumber.TextLength - 1)
            End If

            Me.txtCardNumber.SelectionStart = Me.txtCardNumber.Text.Length + 1

        End If

        If m_focus = "txtCardCvc" Then

            Me.txtCardCvc.Focus()

            If Me.txtCardCvc.Text.Length > 0 Then
                Me.txtCardCvc.Text = Mid$(Me.txtCardCvc.Text, 1, Me.txtCardCvc.TextLength - 1)
            End If

            Me.txtCardCvc.SelectionStart = Me.txtCardCvc.Text.Length + 1

        End If

    End Sub
End Class
