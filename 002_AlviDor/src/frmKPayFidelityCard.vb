''' <summary>
''' Takes payment of an order total by fidelity card and then saves and prints the order. The card
''' number entered in the text box and confirmed with Enter is looked up to a customer and a credit,
''' and payment goes ahead only if the credit covers m_ValoreDaPagare. After a successful check the
''' customer transaction is recorded, and InitSalva runs SalvaOrdine and then SalvaDocumento.
''' SalvaOrdine writes the order to a free takeaway table. SalvaDocumento writes the receipt
''' document, its payments, items and stock movements, and then prints. m_TableOrder and
''' m_TableProduct are read by several methods, and the order number from SalvaOrdine must exist
''' before the print methods run, so the two save steps must stay in that order.
''' </summary>
Public Class frmKPayFidelityCard

    ''' <summary>
    ''' Public so the caller can set the amount before the form loads. Load displays it, and the
    ''' document total, the payment record, the customer transaction and the printed totals all use
    ''' this value.
    ''' </summary>
    Public m_ValoreDaPagare As Decimal = 0
    ''' <summary>
    ''' Filled by SalvaOrdine and later written as id_tav on the Documenti row.
    ''' </summary>
    Private m_IDTavoloSelezionato As Long = 0
    ''' <summary>
    ''' Daily order number returned by AddOrdineTavolo. The "ORDINE N." lines are printed only when
    ''' it is greater than 0, so the -1 returned for an empty order suppresses them.
    ''' </summary>
    Private m_ProgressivoGiornaliero As Long = 0
    ''' <summary>
    ''' Passed as it is to SalvaPagamenti together with the total.
    ''' </summary>
    Private m_dtPagamenti As New DataTable

    ''' <summary>
    ''' Set by the card lookup and reset to 0 by ClearField. SalvaDocumento stores it as id_cli.
    ''' </summary>
    Private m_fidelity_id_cliente As Long = 0
    Private m_fidelity_card_number As String = String.Empty
    ''' <summary>
    ''' Holds the card's credit after lookup, and then the remaining credit once payment is
    ''' accepted. The printed receipts show this remaining value.
    ''' </summary>
    Private m_fidelity_card_credito As Decimal = 0

    Private m_focus As String = String.Empty

    '---------------------------------------------------------------
    Private Sub frmPayFidelityCard_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        setLanguage()
        ' Places the form so its bottom edge sits 85 pixels above the owner's bottom edge, so the
        ' form must be shown with an Owner. Example: owner Top 0 and Height 1080, form Height 400,
        ' gives Top 595.
        Me.Top = Owner.Top + Owner.Height - Me.Height - 85

        ' Starts the blinking of the scan prompt. The timer is stopped once the credit check
        ' passes.
        tTimerAnimazione.Enabled = True

        ' Starts from an empty card state, with focus in the card box ready for a scan.
        ClearField()

        ' Rebuilds the label text with the amount formatted to two decimals, after setLanguage has
        ' run.
        lblPagamentoFidelity.Text = getTextLanguage("fidelity_pagamento_fidelity", Nothing) & " €" & FormatNumber(m_ValoreDaPagare, 2)
        txtTotaleDaPagare.Text = FormatCurrency(m_ValoreDaPagare, 2)

    End Sub
    '---------------------------------------------------------------
    Private Sub setLanguage()

        ' The return values are not assigned here; each call passes a language key and the label's
        ' current text.
        getTextLanguage("fidelity_pagamento_fidelity", lblPagamentoFidelity.Text)
        getTextLanguage("fidelity_numero_fidelity", lblCardNumber.Text)
        getTextLanguage("fidelity_credito_fidelity", lblCreditoFidelityCard.Text)
        getTextLanguage("fidelity_totale_pagare", lblDaPagare.Text)
        getTextLanguage("fidelity_credito_dopo", lblCreditoDopoPagato.Text)
        getTextLanguage("fidelity_scansiona", lblScansionaCard.Text)

    End Sub
    '---------------------------------------------------------------
    Private Sub btnChiudi_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Setting DialogResult on a modal form closes it, and the caller sees Cancel.
        Me.DialogResult = DialogResult.Cancel
    End Sub
    '---------------------------------------------------------------
    Private Sub FormChangeColor(ByVal oColor As Color)
        lblScansionaCard.BackColor = oColor
        lblScansionaCard.ForeColor = Color.White
    End Sub
    '---------------------------------------------------------------
    Private Sub InitSalva()

        ' The wait cursor covers both saves and all the printing.
        Cursor = Cursors.WaitCursor

        ' Vede se poter Salvare il Documento
        If SalvaOrdine() Then
            ' SalvaDocumento runs only if SalvaOrdine reports success. The form closes with OK
            ' only when both succeed; otherwise it stays open with the default cursor restored.
            If SalvaDocumento() Then
                Cursor = Cursors.Default
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If

        Cursor = Cursors.Default

    End Sub

    Private Function SalvaOrdine() As Boolean

        Dim bolSalvato As Boolean = True

        ' Picks the first free takeaway table; the order is attached to it.
        m_IDTavoloSelezionato = getPrimoTavoloAsportoLibero()
        ' Stores the order number for the print methods that SalvaDocumento calls later.
        m_ProgressivoGiornaliero = AddOrdineTavolo(m_IDTavoloSelezionato, True)

        Return bolSalvato

    End Function

    ''' <summary>
    ''' Writes one Tavoli_Ordini header and one Tavoli_Ordini_Articoli row per m_TableOrder row. The
    ''' table is marked occupied "O" before the inserts and freed again "L" afterwards. Returns the
    ''' daily order number, or -1 without any database work when the order is empty.
    ''' </summary>
    Private Function AddOrdineTavolo(ByVal id_tav As Long, Optional ByVal bolStampaReparti As Boolean = True) As Long

        Dim dbc As New clsSqlDB
        Dim i As Integer = 0

        Dim id_ord As Long = 0
        Dim stampa As Integer = 0
        Dim id_prod As Long = 0

        Dim oldStatoComanda As String = String.Empty
        Dim nuovoStatoComanda As String = String.Empty

        Dim iProgressivoGiornaliero As Long = 0

        ' An empty order stops here, before the table state changes.
        If m_TableOrder.Rows.Count < 1 Then Return -1

        ' The flag is inverted: True writes 0 and False writes 1 into every item's stampa field.
        ' This form always calls with True.
        If bolStampaReparti = True Then
            stampa = 0
        Else
            stampa = 1
        End If

        ' Setta il tavolo come occupato
        setStatoTavolo(id_tav, "O", True, False, 0, True, "", 0, "", "")

        dbc = New clsSqlDB
        dbc.sqlConnection = connDB
        dbc.sqlTable = "Tavoli_Ordini"
        dbc.sqlSetField("id_tav", id_tav, clsSqlDB.sqlTipoDati.Numerico)
        dbc.sqlSetField("id_cam", 0, clsSqlDB.sqlTipoDati.Numerico)
        ' Fetched just before the header insert; the same value is stored in the row and returned.
        iProgressivoGiornaliero = getProgressivoOrdineGiornaliero()
        dbc.sqlSetField("Progressivo_Giornaliero", iProgressivoGiornaliero, clsSqlDB.sqlTipoDati.Numerico)                 ' Progressivo giornaliero
        dbc.sqlSetField("data", Today, clsSqlDB.sqlTipoDati.Testo)
        dbc.sqlSetField("ora", TimeOfDay, clsSqlDB.sqlTipoDati.Testo)
        dbc.sqlSetField("ClientGuid", String.Empty, clsSqlDB.sqlTipoDati.Testo)
        dbc.sqlSetField("FidelityCard", String.Empty, clsSqlDB.sqlTipoDati.Testo)
        dbc.sqlSetField("Note", "-", clsSqlDB.sqlTipoDati.Testo)
        dbc.sqlSetField("id_asp", 0, clsSqlDB.sqlTipoDati.Numerico)                                       ' Ordine Asporto
        dbc.sqlSetField("Stato", "A", clsSqlDB.sqlTipoDati.Testo)
        dbc.sqlInsert()
        ' The new header's ID links every item row inserted below to this order.
        id_ord = dbc.sqlID

        'Inserisce gli articoli dell'ordine
        For i = 0 To m_TableOrder.Rows.Count - 1

            dbc = New clsSqlDB
            dbc.sqlConnection = connDB
            dbc.sqlTable = "Tavoli_Ordini_Articoli"
            dbc.sqlSetField("id_art", m_TableOrder.Rows(i)("id_art").ToString, clsSqlDB.sqlTipoDati.Numerico)

            Dim dRow() As DataRow

            ' Chooses the department for the item. The product is found by id_sys = Val(id_art). A
            ' positive StampanteReparto wins; otherwise the product's id_rep is used; if the
            ' product is missing, 0 is used. Example: StampanteReparto "3" with id_rep 5 gives 3,
            ' while StampanteReparto "0" gives 5.
            dRow = m_TableProduct.Select("id_sys=" & Val(m_TableOrder.Rows(i)("id_art").ToString))
            If dRow.Length > 0 Then
                If Val(dRow(0)("StampanteReparto").ToString) > 0 Then
                    dbc.sqlSetField("id_rep", dRow(0)("StampanteReparto").ToString, clsSqlDB.sqlTipoDati.Numerico)
                Else
                    dbc.sqlSetField("id_rep", dRow(0)("id_rep").ToString, clsSqlDB.sqlTipoDati.Numerico)
                End If
            Else
                dbc.sqlSetField("id_rep", 0, clsSqlDB.sqlTipoDati.Numerico)
            End If

            dbc.sqlSetField("articolo", m_TableOrder.Rows(i)("prodotto").ToString.Trim, clsSqlDB.sqlTipoDati.Testo)
            dbc.sqlSetField("quantita", m_TableOrder.Rows(i)("quantita").ToString, clsSqlDB.sqlTipoDati.Numerico)
            ' The unload quantity is written equal to the ordered quantity.
            dbc.sqlSetField("quantitaScarico", m_TableOrder.Rows(i)("quantita").ToString, clsSqlDB.sqlTipoDati.Numerico)
            dbc.sqlSetField("prezzo", m_TableOrder.Rows(i)("prezzo").ToString, clsSqlDB.sqlTipoDati.Numerico)
            dbc.sqlSetField("importo", m_TableOrder.Rows(i)("importo").ToString, clsSqlDB.sqlTipoDati.Numerico)

            dbc.sqlSetField("MenuGiorno", "0", clsSqlDB.sqlTipoDati.Numerico)
            dbc.sqlSetField("Turno", "1", clsSqlDB.sqlTipoDati.Numerico)
            dbc.sqlSetField("variante", "0", clsSqlDB.sqlTipoDati.Booleano)
            dbc.sqlSetField("note", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            ' Positions are 1-based and follow the order of the rows in m_TableOrder.
            dbc.sqlSetField("posizione", i + 1, clsSqlDB.sqlTipoDati.Numerico)
            dbc.sqlSetField("DataComanda", Now, clsSqlDB.sqlTipoDati.Testo)
            dbc.sqlSetField("stampa", stampa, clsSqlDB.sqlTipoDati.Numerico)
            dbc.sqlSetField("pagato", 0, clsSqlDB.sqlTipoDati.Numerico)
            dbc.sqlSetField("StatoComanda", "I", clsSqlDB.sqlTipoDati.Testo)
            dbc.sqlSetField("id_ord", id_ord, clsSqlDB.sqlTipoDati.Numerico)
            dbc.sqlInsert()

        Next

        ' Salva il tavolo in stato libero
        setStatoTavolo(id_tav, "L", True, True, 0, True, "", 0, "", "")

        dbc = Nothing

        ' The caller keeps this value in m_ProgressivoGiornaliero.
        Return iProgressivoGiornaliero

    End Function

    ' Salva il documento
    Private Function SalvaDocumento() As Boolean

        ' Writes a Documenti header of type SCO, then the payments, then one Documenti_Item plus
        ' one stock movement per order row, and finally prints. It returns False at the first
        ' failed insert, with a message box.
        Dim bolSalvato As Boolean = True
        Dim dbc As New clsSqlDB
        Dim progressivo As Long = 0
        Dim id_doc As Long = 0
        Dim qtaScontrino As Decimal = 0
        Dim qtaMovimento As Decimal = 0
        Dim tipoDoc As String = "SCO"

        ' Progressivo Scontrino
        progressivo = getNumeroScontrino(connDB, Today)

        '**********************
        '* DOCUMENTI    *******
        '**********************

        dbc = New clsSqlDB
        dbc.sqlConnection = connDB
        dbc.sqlTable = "Documenti"
        dbc.sqlSetField("id_cassa", m_config_reg_cassa_id, clsSqlDB.sqlTipoDati.Numerico)
        dbc.sqlSetField("tipoDocumento", "SCO", clsSqlDB.sqlTipoDati.Testo)
        dbc.sqlSetField("tipoPagamento", "1", clsSqlDB.sqlTipoDati.Numerico)
        dbc.sqlSetField("Pagato", "1", clsSqlDB.sqlTipoDati.Numerico)
        dbc.sqlSetField("Corrispettivo", "", clsSqlDB.sqlTipoDati.Numerico)
        dbc.sqlSetField("Imponibile", "", clsSqlDB.sqlTipoDati.Numerico)
        dbc.sqlSetField("Aliquota", "", clsSqlDB.sqlTipoDati.Numerico)
        dbc.sqlSetField("Iva", "", clsSqlDB.sqlTipoDati.Numerico)
        dbc.sqlSetField("Coperti", 0, clsSqlDB.sqlTipoDati.Numerico)                    ' Numero Coperti
        ' The document total is the amount passed to the form, not a sum of the item rows.
        dbc.sqlSetField("Totale", m_ValoreDaPagare, clsSqlDB.sqlTipoDati.Numerico)      ' Totale
        dbc.sqlSetField("Note", "RALVERIX KIOSK", clsSqlDB.sqlTipoDati.Testo)
        dbc.sqlSetField("id_usr", 0, clsSqlDB.sqlTipoDati.Numerico)
        dbc.sqlSetField("data", Today, clsSqlDB.sqlTipoDati.Testo)
        dbc.sqlSetField("ora", TimeOfDay, clsSqlDB.sqlTipoDati.Testo)
        ' Receipt number obtained from getNumeroScontrino for today before the insert.
        dbc.sqlSetField("numero", progressivo, clsSqlDB.sqlTipoDati.Numerico)                               ' Numero Scontrini
        ' Always at least 1 when reached through the card flow, because the key handler exits on
        ' an invalid customer.
        dbc.sqlSetField("id_cli", m_fidelity_id_cliente, clsSqlDB.sqlTipoDati.Numerico)                     ' Id.Cliente
        dbc.sqlSetField("id_pre", "0", clsSqlDB.sqlTipoDati.Numerico)
        dbc.sqlSetField("id_tav", m_IDTavoloSelezionato, clsSqlDB.sqlTipoDati.Numerico)
        dbc.sqlSetField("asporto", True, clsSqlDB.sqlTipoDati.Booleano)                                     ' Asporto
        dbc.sqlInsert()

        ' Payments and items are written only if the header insert reported no error.
        If dbc.sqlErrorNumber <> 0 Then
            MsgBox(dbc.sqlErrorDescription, vbCritical)
            Return False
        End If

        ' Salva documento pagamenti
        id_doc = dbc.sqlID

        ' The new document ID ties the payment rows to this receipt.
        SalvaPagamenti(id_doc, m_dtPagamenti, m_RegTipoPagamento, m_ValoreDaPagare)

        '**********************
        '* ITEMS DOCUMENTI    *
        '**********************

        For Each row As DataRow In m_TableOrder.Rows

            ' Exit For stops at the first row with no article, so later rows get no item and no
            ' movement either.
            If row("id_art").ToString = String.Empty Then Exit For
            ' Writes 0 back into the shared DataRow, so the print methods later see 0 as well.
            If row("Quantita").ToString = String.Empty Then row("Quantita") = 0

            ' Totale Qta.
            qtaScontrino = row("Quantita").ToString

            ' Qta. per gli Items
            qtaMovimento = Val(row("Quantita").ToString)
            ' The item row gets at least 1, while the stock movement uses the raw quantity in
            ' qtaScontrino. Example: a quantity "0" gives item quantity 1 and movement quantity 0.
            If qtaMovimento <= 0 Then qtaMovimento = 1

            dbc = New clsSqlDB
            dbc.sqlConnection = connDB
            dbc.sqlTable = "Documenti_Item"
            dbc.sqlSetField("id_rif", id_doc, clsSqlDB.sqlTipoDati.Numerico)
            dbc.sqlSetField("id_art", row("id_art").ToString, clsSqlDB.sqlTipoDati.Numerico)
            dbc.sqlSetField("articolo", row("prodotto").ToString, clsSqlDB.sqlTipoDati.Testo)
            dbc.sqlSetField("quantita", qtaMovimento, clsSqlDB.sqlTipoDati.Numerico)
            dbc.sqlSetField("prezzo", row("prezzo").ToString, clsSqlDB.sqlTipoDati.Numerico)
            dbc.sqlSetField("importo", row("importo").ToString, clsSqlDB.sqlTipoDati.Numerico)
            dbc.sqlSetField("variante", 0, clsSqlDB.sqlTipoDati.Booleano)
            dbc.sqlSetField("note", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            dbc.sqlInsert()

            ' This checks the Documenti_Item insert before the row's stock movement is written.
            If dbc.sqlErrorNumber <> 0 Then
                MsgBox(dbc.sqlErrorDescription, vbCritical)
                Return False
            End If

            ' Inserisce Movimento
            SalvaMovimentiArticoli("S", Now, progressivo, "SCONTRINO", row("id_art").ToString, "", 0, row("prezzo").ToString, qtaScontrino, "", "", 0, "SCO", False, "")

        Next

        ' The fiscal receipt is always attempted. Each summary channel prints only when its
        ' setting is non-empty, so several slips can come out together. Print results do not
        ' change the return value.
        dbc = Nothing

        ' Stampa scontrino
        StampaScontrino()

        '----- ESC/POS ETHERNET ----
        If m_config_printer_ip <> String.Empty Then
            StampaRiepilogoEscPos("ETH")
        End If

        '----- ESC/POS COM ----
        If m_config_printer_serial <> String.Empty Then
            StampaRiepilogoEscPos("COM")
        End If

        '----- RIEPILOGO DRIVER ----
        If m_config_printer_driver <> String.Empty Then
            StampaRiepilogoDriver()
        End If

        ' Still True here, since no earlier insert failed.
        Return bolSalvato

    End Function
    '-------------------------------------------------------------------------------
    Private Function StampaScontrino() As Boolean

        ' Prints the fiscal receipt through the register driver named in the configuration, using
        ' late binding on Object.
        Dim bolRegistratore As Boolean = False
        Dim bolStato As Boolean = True
        Dim bolConnetti As Boolean = True
        Dim objReg As Object = New Object

        ' Copies the register configuration into the shared register settings before the driver
        ' object is created.
        m_RegCassaName = m_config_reg_driver
        m_RegCassaCom = m_config_reg_ip
        m_RegBaundRate = m_config_reg_port

        ' Matching is case-insensitive. Both "XON/XOFF" and "MICRELECXONXOFF" use clsXonXoff.
        Select Case m_config_reg_driver.ToUpper

            Case "RCH"
                objReg = New clsRegRCH(1)
                bolRegistratore = True

            Case "EPSON"
                objReg = New clsRegCustomPos
                bolRegistratore = True

            Case "XON/XOFF"
                objReg = New clsXonXoff
                bolRegistratore = True

            Case "MICRELEC"
                objReg = New clsMicrelec
                bolRegistratore = True

            Case "MICRELECXONXOFF"
                objReg = New clsXonXoff
                bolRegistratore = True

            Case "DITRONWINECR"
                objReg = New clsDitronWinEcr
                bolRegistratore = True

        End Select

        ' Nessun registratore configurato
        If bolRegistratore = False Then
            ' An unknown or empty driver name counts as success, and nothing is printed.
            Return True
        End If

        ' The call order is FiscalOpen, the sale rows, the non-fiscal lines, then FiscalClose.
        objReg.FiscalOpen()

        ' Stampa le righe di vendita
        For Each row As DataRow In m_TableOrder.Rows
            ' One sale line per order row, with the raw quantity, product and price values.
            objReg.FiscalPrintRowSell(row("quantita"), row("prodotto"), row("prezzo"))
        Next

        ' Stampa il progressivo giornaliero dell'ordine
        ' Solo se maggiore di 0
        If m_ProgressivoGiornaliero > 0 Then
            objReg.FiscalPrintRowNoFiscal("ORDINE N. " & m_ProgressivoGiornaliero)
        End If

        ' Carta fedeltà
        If m_fidelity_card_number <> String.Empty Then
            objReg.FiscalPrintRowNoFiscal("CARD " & m_fidelity_card_number)
            ' Shows the credit remaining after this payment.
            objReg.FiscalPrintRowNoFiscal("CREDITO " & FormatNumber(m_fidelity_card_credito, 2))
        End If

        objReg.FiscalClose(New DataTable, 3)

        Return bolStato

    End Function

    ''' <summary>
    ''' Builds the summary slip line by line. It sends the slip with Print for "ETH" or PrintCom for
    ''' "COM". Any other sTipo builds the slip without sending it, and the function always returns
    ''' True.
    ''' </summary>
    Private Function StampaRiepilogoEscPos(Optional sTipo As String = "ETH") As Boolean

        Dim bolStato As Boolean = True
        Dim p As New clsPrintEscPos

        p.PrintRow("***** RALVERIX KIOSK *****", 1, 1, True, 0)

        p.PrintRow(" ", 0, 1, False, 0)
        p.PrintRow(" ", 0, 1, False, 0)

        ' Progressivo Giornaliero
        If m_ProgressivoGiornaliero > 0 Then
            p.PrintRow("ORDINE N. " & m_ProgressivoGiornaliero, 1, 1, True, 0)
        End If

        p.PrintRow(" ", 0, 1, False, 0)
        p.PrintRow(" ", 0, 1, False, 0)

        For Each row As DataRow In m_TableOrder.Rows
            ' The row fields are passed with no line amount; the last argument gives a width of
            ' 40.
            p.PrintRowVendita(row("quantita"), row("prodotto"), row("prezzo"), 0, False, True, 40)
            p.PrintRow(" ", 0, 1, False, 0)
        Next

        p.PrintRow(" ", 0, 1, False, 0)

        p.PrintRow("TOTALE ORDINE " & FormatNumber(m_ValoreDaPagare, 2), 1, 2, True, 0)
        p.PrintRow(" ", 0, 1, False, 0)

        ' Carta fedeltà
        If m_fidelity_card_number <> String.Empty Then
            ' The credit shown is the balance left after this payment.
            p.PrintRow("CARD " & m_fidelity_card_number & " - " & "CREDITO EURO " & FormatNumber(m_fidelity_card_credito, 2), 1, 2, True, 0)
            p.PrintRow(" ", 0, 1, False, 0)
        End If

        p.PrintRow("STAMPATA IL " & Now, 1, 1, False, 0)
        p.PrintRow(" ", 0, 1, False, 0)
        p.PrintRow(" ", 0, 1, False, 0)
        p.PrintRow("***** RALVERIX KIOSK *****", 1, 1, True, 0)
        p.PrintRow(" ", 0, 1, False, 0)

        ' The comparison is case-insensitive.
        If sTipo.ToUpper = "ETH" Then p.Print(1)
        If sTipo.ToUpper = "COM" Then p.PrintCom(1)

        Return bolStato

    End Function

    Private Sub tTimerAnimazione_Tick(sender As Object, e As EventArgs) Handles tTimerAnimazione.Tick
        ' Each tick swaps between Gainsboro with black text and the other colour with white text.
        ' Refresh repaints the label at once.
        If lblScansionaCard.BackColor = Color.Gainsboro Then
            lblScansionaCard.BackColor = Color.FromArgb(0, 192, 192)
            lblScansionaCard.ForeColor = Color.White
        Else
            lblScansionaCard.BackColor = Color.Gainsboro
            lblScansionaCard.ForeColor = Color.Black
        End If
        lblScansionaCard.Refresh()
    End Sub

    Private Sub txtCardNumber_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCardNumber.KeyDown
        ' Only Enter triggers processing, so a scanner that ends its input with Enter completes
        ' the card entry.
        If e.KeyCode = Keys.Enter Then
            Dim msg As String


            m_fidelity_card_number = txtCardNumber.Text

            ' The credit is looked up before the customer is validated; an invalid customer is
            ' caught just below.
            m_fidelity_id_cliente = getIdClienteByFidelityCard(m_fidelity_card_number)
            m_fidelity_card_credito = getClienteFidelityCardCredito(m_fidelity_id_cliente)

            ' Cliente non valido
            If m_fidelity_id_cliente < 1 Then
                msg = getTextLanguage("fidelity_controlla_numero", Nothing)
                MsgBoxExt(msg, True, True, False, Nothing, False, False)
                ClearField()
                Exit Sub
            End If

            ' Removes masking so the number and the customer name become readable.
            txtCardNumber.PasswordChar = String.Empty
            txtCardNumber.Text = m_fidelity_card_number & " - " & getCliente(m_fidelity_id_cliente)
            txtCardNumber.Refresh()

            txtFidelityCardCredito.Text = FormatCurrency(m_fidelity_card_credito, 2)
            txtFidelityCardCredito.Refresh()

            ' Parses the two currency strings back with CDec using the current culture. Example:
            ' credit 20,00 and total 12,50 give 7,50.
            txtFidelityCardCreditoDopo.Text = FormatCurrency(CDec(txtFidelityCardCredito.Text) - CDec(txtTotaleDaPagare.Text), 2)
            txtFidelityCardCreditoDopo.Refresh()

            ' Disponibilita
            If CDec(txtFidelityCardCreditoDopo.Text) < 0 Then
                msg = getTextLanguage("fidelity_controlla_credito", Nothing)
                MsgBoxExt(msg, True, True, False, Nothing, False, False)
                ClearField()
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            txtTotaleDaPagare.ForeColor = Color.Black
            txtTotaleDaPagare.BackColor = Color.LightYellow
            txtTotaleDaPagare.Refresh()

            txtCardNumber.SelectionLength = 0
            ' Stops the blinking so the green success colour set below stays visible.
            tTimerAnimazione.Enabled = False

            ' From here on, the field holds the remaining credit that the receipts print.
            m_fidelity_card_credito = CDec(txtFidelityCardCredito.Text) - CDec(txtTotaleDaPagare.Text)

            ' Blocks the UI thread for one second; the string is converted to the Integer 1000.
            ' The Refresh calls above make the changes visible during the pause.
            Threading.Thread.Sleep("1000")

            lblScansionaCard.BackColor = Color.Green
            lblScansionaCard.ForeColor = Color.White
            msg = getTextLanguage("fidelity_pagamento_ok", Nothing)
            lblScansionaCard.Text = msg
            lblScansionaCard.Refresh()

            Threading.Thread.Sleep("1000")

            ' Records the customer transaction for the full amount before InitSalva runs, whatever
            ' the save's outcome.
            SalvaTransazioneClienti(m_fidelity_id_cliente, m_ValoreDaPagare, "S", 0, "")

            InitSalva()

        End If

    End Sub

    Private Sub ClearField()

        ' Resets the card state that SalvaDocumento and the print methods read.
        m_fidelity_card_number = ""
        m_fidelity_id_cliente = 0
        m_fidelity_card_credito = 0

        txtCardNumber.Text = String.Empty
        ' Puts the cursor back in the card box for the next scan.
        txtCardNumber.Focus()

        ' Literal text with a comma as the decimal separator, matching the display format.
        txtFidelityCardCredito.Text = "0,00"
        txtFidelityCardCreditoDopo.Text = "0,00"

    End Sub

    ''' <summary>
    ''' Same slip layout as the ESC/POS version, sent to the Windows printer named in
    ''' m_config_printer_driver. It returns the result of Print.
    ''' </summary>
    Private Function StampaRiepilogoDriver() As Boolean

        Dim bolStato As Boolean = True
        Dim p As New clsPrint80mm

        p.m_printer_name = m_config_printer_driver

        p.PrintRow("***** RALVERIX KIOSK *****", 1, 10, True, 0, False, "")

        p.PrintRow(" ", 0, 10, False, 0, False, "")
        p.PrintRow(" ", 0, 10, False, 0, False, "")

        ' Progressivo Giornaliero
        If m_ProgressivoGiornaliero > 0 Then
            p.PrintRow("ORDINE N. " & m_ProgressivoGiornaliero, 1, 10, True, 0, False, "")
        End If

        p.PrintRow(" ", 0, 10, False, 0, False, "")
        p.PrintRow(" ", 0, 10, False, 0, False, "")

        For Each row As DataRow In m_TableOrder.Rows
            ' The line amount is computed late-bound as quantita times prezzo on the row's Object
            ' values; the width here is 24.
            p.PrintRowVendita(row("quantita"), row("prodotto"), row("prezzo"), row("quantita") * row("prezzo"), 0, 9, False, True, 24, 0)
            p.PrintRow(" ", 0, 10, False, 0, False, "")
        Next

        p.PrintRow(" ", 0, 10, False, 0, False, "")

        p.PrintRow("TOTALE ORDINE " & FormatNumber(m_ValoreDaPagare, 2), 1, 10, True, 0, False, "")
        p.PrintRow(" ", 0, 10, False, 0, False, "")

        ' Carta fedeltà
        If m_fidelity_card_number <> String.Empty Then
            p.PrintRow("CARD " & m_fidelity_card_number & " - " & "CREDITO EURO " & FormatNumber(m_fidelity_card_credito, 2), 1, 10, True, 0, False, "")
            p.PrintRow(" ", 0, 10, False, 0, False, "")
        End If

        p.PrintRow("STAMPATA IL " & Now, 1, 10, False, 0, False, "")
        p.PrintRow(" ", 0, 10, False, 0, False, "")
        p.PrintRow(" ", 0, 10, False, 0, False, "")
        p.PrintRow("***** RALVERIX KIOSK *****", 1, 1, True, 0, False, "")
        p.PrintRow(" ", 0, 10, False, 0, False, "")
        bolStato = p.Print(1)

        Return bolStato

    End Function

End Class
