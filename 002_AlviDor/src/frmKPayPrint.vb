' Finishes a kiosk sale once it has been paid. It saves the cart in m_TableOrder as an order with
' item rows. When a fiscal document is due, it writes one with stock movements and prints it on
' the fiscal register. It then prints an order summary on every configured printer, can send a
' digital receipt and show its QR code, and finally closes the order. Control runs from Load to a
' single tTimerAnimazione tick that calls InitSalvaOrdine, then to tTimerClose or btnClose.
' AddOrdineTavolo must run first because it sets m_IDOrdine, m_ProgressivoGiornaliero and the
' table, which SalvaDocumento, every print method and the close step read back.
Imports ZXing
Imports System.Drawing.Printing
Imports System.Text

''' <summary>
''' Callers set the public m_ fields before the form loads, because all the work starts from its
''' first timer tick; the form reports the end of the sale by setting DialogResult to OK.
''' </summary>
Public Class frmKPayPrint
    ''' <summary>
    ''' Set by the caller before showing the form: the amount paid, after the kiosk discount.
    ''' </summary>
    Public m_ValoreDaPagare As Decimal = CDec(0)
    Public m_RestoNonErogato As Decimal = CDec(0)
    ''' <summary>
    ''' When True and m_PagaInCassa is False, InitSalvaOrdine writes the fiscal document and sends
    ''' the digital receipt. InitSalvaOrdine forces it to False when no fiscal register driver is
    ''' configured, which also keeps the QR code from being shown.
    ''' </summary>
    Public m_SalvaScontrino As Boolean = True
    ''' <summary>
    ''' Payment type stored in Documenti.tipoPagamento and also passed to SalvaPagamenti and
    ''' sendDigitalScontrino; the list of codes is on the tipoPagamento line in SalvaDocumento.
    ''' </summary>
    Public m_CodicePagamento As Integer = 4
    ''' <summary>
    ''' Payment code handed only to the register's FiscalClose in StampaRegScontrino, kept apart
    ''' from m_CodicePagamento, which goes to the database.
    ''' </summary>
    Public m_CodicePagamentoRT As Integer = 2
    ''' <summary>
    ''' True when the customer pays at the till. The order is then saved with Stato M and stampa 1,
    ''' no fiscal document or digital receipt is produced, and neither AddOrdineTavolo nor the close
    ''' step touches the table status.
    ''' </summary>
    Public m_PagaInCassa As Boolean = False
    Public m_PosPrint As Boolean = False
    ''' <summary>
    ''' Read only by StampaRicevutaPos, which prints each of its byte fields as UTF-8 text on the
    ''' card slip.
    ''' </summary>
    Public m_PosData As frmKPayIngenicoPos.TPOSData
#Region "Variables"

    ''' <summary>
    ''' Table the order is attached to, chosen in InitSalvaOrdine; SalvaDocumento stores it in
    ''' Documenti.id_tav and tTimerClose_Tick frees it.
    ''' </summary>
    Private m_IDTavoloSelezionato As Long = 0
    ''' <summary>
    ''' Tavoli_Ordini id returned by AddOrdineTavolo, or -1 for an empty cart. Every read-back
    ''' query, every print and the final status update filter by it, so nothing may print before it
    ''' is set.
    ''' </summary>
    Private m_IDOrdine As Long = 0
    ''' <summary>
    ''' Daily order number: shown on screen, printed as ORDINE N. and written into Note and
    ''' ClientGuid. While it is 0, the ORDINE N. lines are skipped.
    ''' </summary>
    Private m_ProgressivoGiornaliero As Long = 0
    Private m_ProgressivoStampa As Boolean = True

    ''' <summary>
    ''' Handed to SalvaPagamenti together with the payment code and the amount when the fiscal
    ''' document is saved.
    ''' </summary>
    Private m_dtPagamenti As New DataTable
    Private m_stampa_reparti As Boolean = False
    Private m_focus As String = String.Empty
    ''' <summary>
    ''' Table status read from Tavoli just before AddOrdineTavolo sets the table to O.
    ''' </summary>
    Private m_stato_tavolo_precedente As String = String.Empty

    ''' <summary>
    ''' A new GUID for each sale. It is sent with the digital receipt and placed in the QR code, so
    ''' both refer to the same receipt; it stays empty when no digital receipt is sent.
    ''' </summary>
    Private m_GuidRegDigital As String = String.Empty


#End Region

    ''' <summary>
    ''' Applies the language and configured colours, loads the banner and starts the timer. The save
    ''' runs from the timer tick, so the form can show before that long, UI-blocking work begins.
    ''' </summary>
    Private Sub frmKPayPrint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        setLanguage()

        'COLORI
        Me.BackColor = m_config_app_control_backcolor
        Me.ForeColor = m_config_app_control_forecolor

        picBanner.BackColor = m_config_app_backcolor

        lblGrazie.ForeColor = m_config_app_control_forecolor
        lblStampaRicevuta.ForeColor = m_config_app_control_forecolor

        pIndicator.ProgressColor = m_config_app_backcolor

        ' Stays blank until InitSalvaOrdine knows the daily number.
        lblNumero.Text = String.Empty

        'INIZIALIZZO LE IMMAGINI
        Try
            ' A missing or unreadable banner file is ignored, and the banner keeps its plain back
            ' colour.
            picBanner.BackgroundImage = Drawing.Image.FromFile(m_Local_Dir_Config & "app_banner.png")
        Catch ex As Exception

        End Try

        ' Starts the timer whose first tick saves and prints the order.
        tTimerAnimazione.Enabled = True

    End Sub

    Private Sub setLanguage()

        getTextLanguage("print_grazie", lblGrazie.Text)
        getTextLanguage("print_ricevuta", lblStampaRicevuta.Text)

    End Sub

#Region "SALVA VENDITA"

    ''' <summary>
    ''' Runs the sale in a fixed order: pick the table, write the order rows, show the number, write
    ''' the fiscal document when one is due, print the summaries on every configured printer, then
    ''' send the digital receipt. The prints read the rows back by m_IDOrdine, so AddOrdineTavolo
    ''' must come first. The result reflects only the fiscal document: it is True when none was
    ''' written, and printer outcomes never change it.
    ''' </summary>
    Private Function InitSalvaOrdine() As Boolean
        ' Stays True when no fiscal document is written, so a sale without a register still counts
        ' as completed.
        Dim bolSalvaScontrino As Boolean = True
        ' The wait cursor is restored only in the QR branch of tTimerAnimazione_Tick; in the other
        ' branch the form closes with it.
        Me.Cursor = Cursors.WaitCursor

        ' A non-zero m_dischetto_id_tav fixes the table. Otherwise the first free kiosk table is
        ' taken when m_azienda_piva equals the fixed value below, and the first free takeaway
        ' table in any other case.
        If m_dischetto_id_tav = 0 Then
            If m_azienda_piva = "10390380961" Then
                m_IDTavoloSelezionato = getPrimoTavoloKioskLibero()
            Else
                m_IDTavoloSelezionato = getPrimoTavoloAsportoLibero()
            End If
        Else
            m_IDTavoloSelezionato = m_dischetto_id_tav
        End If

        ' AddOrdineTavolo also sets m_ProgressivoGiornaliero, which is why the label is filled
        ' only after this call.
        m_IDOrdine = AddOrdineTavolo(m_IDTavoloSelezionato, True)

        ' Example: daily number 42 shows as #0042. Refresh paints it at once, because the UI
        ' thread stays busy until every print has finished.
        lblNumero.Text = "#" & Format(m_ProgressivoGiornaliero, "0000")
        lblNumero.Refresh()

        ' Without a fiscal register driver there can be no fiscal receipt, so the order is only
        ' printed. Turning m_SalvaScontrino off here also skips the digital receipt and the QR
        ' code.
        If m_config_reg_driver = String.Empty Then rem NON HA LA CASSA FISCALE , STAMPO COME ORDINE
            m_SalvaScontrino = False
        End If

        ' When the customer pays at the till, no fiscal document is written here.
        If m_SalvaScontrino And Not m_PagaInCassa Then
            bolSalvaScontrino = SalvaDocumento()

        End If

        ' Each configured printer gets its own copy of the summary, and any combination may be
        ' set. The driver summary differs from the ESC/POS one: it shows the order id, a QR code
        ' and a payment notice.
        If m_config_printer_driver <> String.Empty Then
            StampaKioskRiepilogoDriver(m_config_printer_driver)
        End If

        If m_config_printer_ip <> String.Empty Then
            ' Empty address and port arguments leave clsPrintEscPos on its own settings; only the
            ' kitchen calls below pass one of their own.
            StampaKioskRiepilogoEscPos("ETH", "", "")
        End If

        If m_config_printer_serial <> String.Empty Then
            StampaKioskRiepilogoEscPos("COM", "", "")
        End If

        If m_config_printer_ip_kicthen <> String.Empty Then
            StampaKioskRiepilogoEscPos("ETH", m_config_printer_ip_kicthen, "")
        End If

        If m_config_printer_serial_kicthen <> String.Empty Then
            StampaKioskRiepilogoEscPos("COM", "", m_config_printer_serial_kicthen)
        End If

        If m_config_printer_driver_kicthen <> String.Empty Then
            StampaKioskRiepilogoDriver(m_config_printer_driver_kicthen)
        End If

        'SALVA E INVIA LO SCONTRINO DIGITALE
        If m_config_reg_digital And (m_SalvaScontrino And Not m_PagaInCassa) Then
            ' The GUID is created right here, just before sending, so the QR code built later in
            ' tTimerAnimazione_Tick carries the same value as the receipt sent.
            m_GuidRegDigital = System.Guid.NewGuid().ToString()
            sendDigitalScontrino(m_TableOrder, m_CodicePagamento, Nothing, m_ProgressivoGiornaliero, String.Empty, String.Empty, m_GuidRegDigital)
        End If

        Return bolSalvaScontrino

    End Function

    ''' <summary>
    ''' Writes one Tavoli_Ordini header, then one Tavoli_Ordini_Articoli row for each cart line with
    ''' a positive quantity, each followed by rows for its removed ingredients and added variants.
    ''' It then adds an optional discount row and an optional payment marker row, and marks the
    ''' table occupied. Returns the new order id, or -1 without writing anything when m_TableOrder
    ''' is empty.
    ''' </summary>
    Private Function AddOrdineTavolo(ByVal id_tav As Long, Optional ByVal bolStampaReparti As Boolean = True) As Long
        Dim dSqlCmd As New clsSqlDB
        Dim i As Integer = 0
        Dim nID_Ord As Integer = 0
        Dim nStampaReparti As Integer = 0
        Dim nID_ArticoloMenuGiorno As Long = 0
        Dim dtTable As DataTable
        Dim sClientGUID As String = String.Empty
        Dim sClientName As String = String.Empty

        Dim sNote As String = "KIOSK"

        ' An empty cart returns before the daily number is drawn, so m_ProgressivoGiornaliero
        ' keeps its previous value.
        If m_TableOrder.Rows.Count < 1 Then Return -1
        ' stampa is 0 when department printing is wanted and 1 otherwise. Every row of the order
        ' gets the same value, including ingredient, variant, discount and marker rows.
        If bolStampaReparti Then
            nStampaReparti = 0
        Else
            nStampaReparti = 1
        End If

        ' A till-paid order always gets 1, whatever the caller asked for.
        If m_PagaInCassa Then
            nStampaReparti = 1
        End If
        ' Fetched before the insert because it also goes into Note and ClientGuid. Example:
        ' progressive 42 with type "V" gives "PORTA VIA # 42" and "alvidor_42".
        m_ProgressivoGiornaliero = getProgressivoOrdineGiornaliero()

        ' Any type other than V and Q keeps the note KIOSK; type A is not given a note here,
        ' although the printed summaries label it as takeaway.
        If m_TipoOrdine = "V" Then
            sNote = "PORTA VIA # " & m_ProgressivoGiornaliero
        End If

        If m_TipoOrdine = "Q" Then
            sNote = "MANGIA QUI # " & m_ProgressivoGiornaliero
        End If

        dSqlCmd = New clsSqlDB
        dSqlCmd.sqlConnection = connDB

        dSqlCmd.sqlTable = "Tavoli_Ordini"
        dSqlCmd.sqlSetField("id_tav", id_tav, clsSqlDB.sqlTipoDati.Numerico)
        dSqlCmd.sqlSetField("id_cam", 999, clsSqlDB.sqlTipoDati.Numerico)
        dSqlCmd.sqlSetField("Progressivo_Giornaliero", m_ProgressivoGiornaliero, clsSqlDB.sqlTipoDati.Numerico)
        dSqlCmd.sqlSetField("data", Today, clsSqlDB.sqlTipoDati.Testo)
        dSqlCmd.sqlSetField("ora", TimeOfDay, clsSqlDB.sqlTipoDati.Testo)
        dSqlCmd.sqlSetField("ClientGuid", "alvidor_" & m_ProgressivoGiornaliero, clsSqlDB.sqlTipoDati.Testo)
        dSqlCmd.sqlSetField("FidelityCard", String.Empty, clsSqlDB.sqlTipoDati.Testo)
        dSqlCmd.sqlSetField("id_asp", 0, clsSqlDB.sqlTipoDati.Numerico)
        dSqlCmd.sqlSetField("Tipo_Asporto", m_TipoOrdine, clsSqlDB.sqlTipoDati.Testo)
        dSqlCmd.sqlSetField("Note", sNote, clsSqlDB.sqlTipoDati.Testo)
        ' M for a till-paid order, A otherwise; tTimerClose_Tick later moves an order that was not
        ' paid at the till to D.
        If m_PagaInCassa Then
            dSqlCmd.sqlSetField("Stato", "M", clsSqlDB.sqlTipoDati.Testo)
        Else
            dSqlCmd.sqlSetField("Stato", "A", clsSqlDB.sqlTipoDati.Testo)
        End If
        dSqlCmd.sqlInsert()
        ' sqlID is the id of the header just inserted; every item row is linked to it through
        ' id_ord.
        nID_Ord = dSqlCmd.sqlID
        ' Numbers the rows of one menu_giorno set. The head row starts the set at 1, each later
        ' menu row, ingredient and variant takes the next value, and any ordinary row resets the
        ' counter to 1. Example: head 1, first component 2, its one removed ingredient 3, next
        ' component 4.
        Dim iIndexArticoloMenuGiorno As Long = 1
        For i = 0 To m_TableOrder.Rows.Count - 1

            Dim nID_Rep As Long = 0
            ' Lines with a quantity of 0 or less are skipped entirely, together with their
            ' ingredients and variants; CInt throws on a quantity that is not numeric.
            If CInt(m_TableOrder.Rows(i).Item("quantita").ToString) > 0 Then


                ' A menu head row (menu_giorno set and no id_rif) starts a new set at 1.
                If CDbl(Val(m_TableOrder.Rows(i).Item("id_rif").ToString)) = 0 And CBool(m_TableOrder.Rows(i).Item("menu_giorno").ToString) Then
                    iIndexArticoloMenuGiorno = 1
                End If

                dSqlCmd = New clsSqlDB
                dSqlCmd.sqlConnection = connDB

                dSqlCmd.sqlTable = "Tavoli_Ordini_Articoli"
                dSqlCmd.sqlSetField("id_art", m_TableOrder.Rows(i).Item("id_art").ToString, clsSqlDB.sqlTipoDati.Numerico)
                ' The department comes from the product: StampanteReparto when it is positive,
                ' otherwise id_rep. A product missing from m_TableProduct is stored with id_rep 0
                ' and passes nID_Rep 0 on to its ingredients and variants.
                Dim rProdottoReparto As DataRow() = m_TableProduct.Select("id_sys=" & Val(m_TableOrder.Rows(i).Item("id_art").ToString))
                If rProdottoReparto.Length > 0 Then

                    If CDbl(Val(rProdottoReparto(0).Item("StampanteReparto").ToString)) > 0 Then
                        dSqlCmd.sqlSetField("id_rep", rProdottoReparto(0).Item("StampanteReparto").ToString, clsSqlDB.sqlTipoDati.Numerico)

                        nID_Rep = rProdottoReparto(0).Item("StampanteReparto").ToString
                    Else
                        dSqlCmd.sqlSetField("id_rep", rProdottoReparto(0).Item("id_rep").ToString, clsSqlDB.sqlTipoDati.Numerico)

                        nID_Rep = rProdottoReparto(0).Item("id_rep").ToString
                    End If
                Else
                    dSqlCmd.sqlSetField("id_rep", 0, clsSqlDB.sqlTipoDati.Numerico)

                End If

                ' Outside Italian, the product text is taken again from m_TableProduct by id_art,
                ' so the saved name follows Articolo there rather than the cart's prodotto; an
                ' id_art of 0 or below keeps the cart text.
                Dim nIdMenuGiorno As String = m_TableOrder.Rows(i).Item("id_art").ToString
                Dim sTesto As String = m_TableOrder.Rows(i).Item("prodotto").ToString.Trim
                If m_language <> "IT" And CDbl(nIdMenuGiorno) > 0 Then
                    Dim rProdottoMenuGiorno As DataRow() = m_TableProduct.Select("id_sys=" & nIdMenuGiorno)
                    If rProdottoMenuGiorno.Length > 0 Then sTesto = rProdottoMenuGiorno(0).Item("Articolo").ToString.Trim
                End If


                ' A row with an id_rif is a component of another line and is stored with price and
                ' amount 0, so only its parent line carries money.
                If Val(m_TableOrder.Rows(i).Item("id_rif").ToString) > 0 Then
                    dSqlCmd.sqlSetField("articolo", sTesto, clsSqlDB.sqlTipoDati.Testo)
                    dSqlCmd.sqlSetField("quantita", m_TableOrder.Rows(i).Item("quantita").ToString, clsSqlDB.sqlTipoDati.Numerico)
                    dSqlCmd.sqlSetField("quantitaScarico", m_TableOrder.Rows(i).Item("quantita").ToString, clsSqlDB.sqlTipoDati.Numerico)
                    dSqlCmd.sqlSetField("prezzo", 0, clsSqlDB.sqlTipoDati.Numerico)
                    dSqlCmd.sqlSetField("importo", 0, clsSqlDB.sqlTipoDati.Numerico)
                Else
                    dSqlCmd.sqlSetField("articolo", sTesto, clsSqlDB.sqlTipoDati.Testo)
                    dSqlCmd.sqlSetField("quantita", m_TableOrder.Rows(i).Item("quantita").ToString, clsSqlDB.sqlTipoDati.Numerico)
                    dSqlCmd.sqlSetField("quantitaScarico", m_TableOrder.Rows(i).Item("quantita").ToString, clsSqlDB.sqlTipoDati.Numerico)
                    dSqlCmd.sqlSetField("prezzo", m_TableOrder.Rows(i).Item("prezzo").ToString, clsSqlDB.sqlTipoDati.Numerico)
                    dSqlCmd.sqlSetField("importo", m_TableOrder.Rows(i).Item("importo").ToString, clsSqlDB.sqlTipoDati.Numerico)

                End If

                ' MenuGiorno 0 marks an ordinary line; a menu line stores its number within the
                ' set.
                If Not CBool(m_TableOrder.Rows(i).Item("menu_giorno").ToString) Then
                    iIndexArticoloMenuGiorno = 1
                    dSqlCmd.sqlSetField("MenuGiorno", "0", clsSqlDB.sqlTipoDati.Numerico)
                Else
                    dSqlCmd.sqlSetField("MenuGiorno", iIndexArticoloMenuGiorno, clsSqlDB.sqlTipoDati.Numerico)
                End If

                dSqlCmd.sqlSetField("Turno", "1", clsSqlDB.sqlTipoDati.Numerico)
                dSqlCmd.sqlSetField("variante", "0", clsSqlDB.sqlTipoDati.Booleano)
                dSqlCmd.sqlSetField("note", String.Empty, clsSqlDB.sqlTipoDati.Testo)

                ' posizione is the cart index plus one; ingredient and variant rows reuse the same
                ' value, so they stay grouped under their line.
                dSqlCmd.sqlSetField("posizione", i + 1, clsSqlDB.sqlTipoDati.Numerico)

                dSqlCmd.sqlSetField("DataComanda", Now, clsSqlDB.sqlTipoDati.Testo)
                dSqlCmd.sqlSetField("stampa", nStampaReparti, clsSqlDB.sqlTipoDati.Numerico)
                dSqlCmd.sqlSetField("pagato", 0, clsSqlDB.sqlTipoDati.Numerico)
                dSqlCmd.sqlSetField("StatoComanda", "I", clsSqlDB.sqlTipoDati.Testo)
                dSqlCmd.sqlSetField("id_ord", nID_Ord, clsSqlDB.sqlTipoDati.Numerico)

                dSqlCmd.sqlInsert()

                ' A menu component saves its ingredients and variants with the running index and
                ' then advances it. A menu head only advances the index, so its own ingredient and
                ' variant lists are not written.
                If CBool(m_TableOrder.Rows(i).Item("menu_giorno").ToString) Then
                    If CDbl(Val(m_TableOrder.Rows(i).Item("id_rif").ToString)) > 0 Then
                        SalvaIngredienti(i, nID_Ord, nID_Rep, nStampaReparti, True, iIndexArticoloMenuGiorno)
                        SalvaVarianti(i, nID_Ord, nID_Rep, nStampaReparti, True, iIndexArticoloMenuGiorno)
                        iIndexArticoloMenuGiorno = iIndexArticoloMenuGiorno + 1
                    Else
                        iIndexArticoloMenuGiorno = iIndexArticoloMenuGiorno + 1
                    End If
                Else
                    ' For ordinary lines menu_giorno is False, so both calls take the plain branch
                    ' and leave the index of 1 they receive untouched.
                    SalvaIngredienti(i, nID_Ord, nID_Rep, nStampaReparti, CBool(m_TableOrder.Rows(i).Item("menu_giorno").ToString), 1)
                    SalvaVarianti(i, nID_Ord, nID_Rep, nStampaReparti, CBool(m_TableOrder.Rows(i).Item("menu_giorno").ToString), 1)
                    iIndexArticoloMenuGiorno = 1
                End If

            End If
        Next


        If m_config_sconto_percentuale > 0 Then
            ' m_ValoreDaPagare is already discounted by frmKCheckout: the row holds the discount given.
            Dim dValorePercentuale As Decimal = -1 * (m_ValoreDaPagare * m_config_sconto_percentuale) / (100 - m_config_sconto_percentuale)
            dSqlCmd = New clsSqlDB
            dSqlCmd.sqlConnection = connDB

            dSqlCmd.sqlTable = "Tavoli_Ordini_Articoli"
            ' id_art -2 marks the discount row. SalvaDocumento skips the stock movement only for
            ' id_art -1, so this row does get one.
            dSqlCmd.sqlSetField("id_art", -2, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("id_rep", 0, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("articolo", "SCONTO KIOSK " & m_config_sconto_percentuale & "%", clsSqlDB.sqlTipoDati.Testo)
            dSqlCmd.sqlSetField("quantita", 1, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("quantitaScarico", 1, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("prezzo", dValorePercentuale, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("importo", dValorePercentuale, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("MenuGiorno", "0", clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("Turno", "1", clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("variante", "0", clsSqlDB.sqlTipoDati.Booleano)
            dSqlCmd.sqlSetField("note", String.Empty, clsSqlDB.sqlTipoDati.Testo)

            ' After the For loop, i equals the row count, so with 3 cart rows the discount row
            ' takes posizione 4.
            dSqlCmd.sqlSetField("posizione", i + 1, clsSqlDB.sqlTipoDati.Numerico)

            dSqlCmd.sqlSetField("DataComanda", Now, clsSqlDB.sqlTipoDati.Testo)
            dSqlCmd.sqlSetField("stampa", nStampaReparti, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("pagato", 0, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("StatoComanda", "I", clsSqlDB.sqlTipoDati.Testo)
            dSqlCmd.sqlSetField("id_ord", nID_Ord, clsSqlDB.sqlTipoDati.Numerico)

            dSqlCmd.sqlInsert()
        End If


        ' When m_order_pay is set, a zero-priced marker row, # followed by that value, is added
        ' with id_art -1. It takes the same posizione as the discount row, because i has not
        ' changed.
        If m_order_pay <> String.Empty Then
            dSqlCmd = New clsSqlDB
            dSqlCmd.sqlConnection = connDB

            dSqlCmd.sqlTable = "Tavoli_Ordini_Articoli"
            dSqlCmd.sqlSetField("id_art", -1, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("id_rep", 0, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("articolo", "#" & m_order_pay, clsSqlDB.sqlTipoDati.Testo)
            dSqlCmd.sqlSetField("quantita", 1, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("quantitaScarico", 1, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("prezzo", 0, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("importo", 0, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("MenuGiorno", "0", clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("Turno", "1", clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("variante", "0", clsSqlDB.sqlTipoDati.Booleano)
            dSqlCmd.sqlSetField("note", String.Empty, clsSqlDB.sqlTipoDati.Testo)

            dSqlCmd.sqlSetField("posizione", i + 1, clsSqlDB.sqlTipoDati.Numerico)

            dSqlCmd.sqlSetField("DataComanda", Now, clsSqlDB.sqlTipoDati.Testo)
            dSqlCmd.sqlSetField("stampa", nStampaReparti, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("pagato", 0, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("StatoComanda", "I", clsSqlDB.sqlTipoDati.Testo)
            dSqlCmd.sqlSetField("id_ord", nID_Ord, clsSqlDB.sqlTipoDati.Numerico)

            dSqlCmd.sqlInsert()
        End If

        dSqlCmd = Nothing

        ' Only a real table outside till payment is marked occupied (O), after its previous stato
        ' has been saved. The table must exist in Tavoli, since Rows(0) is read without a check.
        If id_tav > 0 And Not m_PagaInCassa Then
            dtTable = getDataTable("SELECT * FROM Tavoli WHERE id_sys='" & id_tav & "'", "Table", Nothing, True)
            m_stato_tavolo_precedente = dtTable.Rows(0)("stato").ToString
            setStatoTavolo(id_tav, "O", True, True, 0, True, sNote, m_ValoreDaPagare, m_TipoOrdine, sNote)
        End If

        Return nID_Ord
    End Function

    ''' <summary>
    ''' Adds one row SENZA followed by the name for each non-blank entry of the line's
    ''' semicolon-separated ingredienti_descrizioni list. Each row has price 0 and carries the
    ''' parent's quantity, department and posizione. ingredienti_ids only sets the loop count, so
    ''' the descriptions list needs at least as many entries. On menu lines each row takes the next
    ''' nMenuIndex, and because the index is ByRef the caller sees the advanced value.
    ''' </summary>
    Private Function SalvaIngredienti(ByVal nRow As Integer, ByVal id_ord As Integer, ByVal id_rep As Integer, ByVal nStampaReparti As Integer, ByVal bolMenuGiorno As Boolean, ByRef nMenuIndex As Long) As Boolean
        Dim bolRet As Boolean

        ' Example: ids 5;8 with descriptions ONION; split into two entries each and give a single
        ' row, SENZA ONION, because the second description is blank. An empty column splits into
        ' one blank entry and adds no row.
        Dim sID_Ingredienti() As String = Split(m_TableOrder.Rows(nRow).Item("ingredienti_ids").ToString, ";")
        Dim sDESC_Ingredienti() As String = Split(m_TableOrder.Rows(nRow).Item("ingredienti_descrizioni").ToString, ";")

        Dim dSqlCmd As clsSqlDB
        Dim i As Integer = 0

        For i = 0 To sID_Ingredienti.Length - 1

            If sDESC_Ingredienti(i).ToString.Trim <> String.Empty Then
                dSqlCmd = New clsSqlDB
                dSqlCmd.sqlConnection = connDB

                dSqlCmd.sqlTable = "Tavoli_Ordini_Articoli"
                If Not bolMenuGiorno Then
                    dSqlCmd.sqlSetField("id_art", "-1", clsSqlDB.sqlTipoDati.Numerico)
                    dSqlCmd.sqlSetField("MenuGiorno", "0", clsSqlDB.sqlTipoDati.Numerico)
                    dSqlCmd.sqlSetField("variante", "1", clsSqlDB.sqlTipoDati.Booleano)

                    dSqlCmd.sqlSetField("articolo", "SENZA " & sDESC_Ingredienti(i).ToString.Trim, clsSqlDB.sqlTipoDati.Testo)
                    dSqlCmd.sqlSetField("id_rep", id_rep, clsSqlDB.sqlTipoDati.Numerico)

                Else
                    ' The index is raised before it is used, so on a line saved as n the first
                    ' ingredient gets n+1.
                    nMenuIndex = nMenuIndex + 1

                    dSqlCmd.sqlSetField("id_art", "-1", clsSqlDB.sqlTipoDati.Numerico)
                    dSqlCmd.sqlSetField("MenuGiorno", nMenuIndex, clsSqlDB.sqlTipoDati.Numerico)
                    dSqlCmd.sqlSetField("variante", "1", clsSqlDB.sqlTipoDati.Booleano)

                    dSqlCmd.sqlSetField("articolo", "SENZA " & sDESC_Ingredienti(i).ToString.Trim, clsSqlDB.sqlTipoDati.Testo)

                    dSqlCmd.sqlSetField("id_rep", id_rep, clsSqlDB.sqlTipoDati.Numerico)
                End If

                dSqlCmd.sqlSetField("quantita", m_TableOrder.Rows(nRow).Item("quantita").ToString, clsSqlDB.sqlTipoDati.Numerico)
                dSqlCmd.sqlSetField("quantitaScarico", m_TableOrder.Rows(nRow).Item("quantita").ToString, clsSqlDB.sqlTipoDati.Numerico)
                dSqlCmd.sqlSetField("prezzo", 0, clsSqlDB.sqlTipoDati.Numerico)
                dSqlCmd.sqlSetField("importo", 0, clsSqlDB.sqlTipoDati.Numerico)

                dSqlCmd.sqlSetField("Turno", "1", clsSqlDB.sqlTipoDati.Numerico)
                dSqlCmd.sqlSetField("note", String.Empty, clsSqlDB.sqlTipoDati.Testo)

                ' Same posizione as the parent line, which keeps the group together.
                dSqlCmd.sqlSetField("posizione", nRow + 1, clsSqlDB.sqlTipoDati.Numerico)

                dSqlCmd.sqlSetField("DataComanda", Now, clsSqlDB.sqlTipoDati.Testo)
                dSqlCmd.sqlSetField("stampa", nStampaReparti, clsSqlDB.sqlTipoDati.Numerico)
                dSqlCmd.sqlSetField("pagato", 0, clsSqlDB.sqlTipoDati.Numerico)
                dSqlCmd.sqlSetField("StatoComanda", "I", clsSqlDB.sqlTipoDati.Testo)
                dSqlCmd.sqlSetField("id_ord", id_ord, clsSqlDB.sqlTipoDati.Numerico)

                dSqlCmd.sqlInsert()

            End If

        Next

        Return bolRet
    End Function

    ''' <summary>
    ''' Works like SalvaIngredienti for added variants: each non-blank varianti_descrizioni entry
    ''' becomes a row with a plus sign before the name. Each row has price 0, the parent's quantity,
    ''' department and posizione, and on menu lines the next nMenuIndex. It is called after
    ''' SalvaIngredienti, so variant numbers follow the ingredient numbers.
    ''' </summary>
    Private Function SalvaVarianti(ByVal nRow As Integer, ByVal id_ord As Integer, ByVal id_rep As Integer, ByVal nStampaReparti As Integer, ByVal bolMenuGiorno As Boolean, ByRef nMenuIndex As Long) As Boolean
        Dim bolRet As Boolean
        Dim sID_Varianti() As String = Split(m_TableOrder.Rows(nRow).Item("varianti_ids").ToString, ";")
        Dim sDESC_Varianti() As String = Split(m_TableOrder.Rows(nRow).Item("varianti_descrizioni").ToString, ";")

        Dim dSqlCmd As clsSqlDB
        Dim i As Integer = 0

        For i = 0 To sID_Varianti.Length - 1

            If sDESC_Varianti(i).ToString.Trim <> String.Empty Then

                dSqlCmd = New clsSqlDB
                dSqlCmd.sqlConnection = connDB

                dSqlCmd.sqlTable = "Tavoli_Ordini_Articoli"
                If Not bolMenuGiorno Then
                    dSqlCmd.sqlSetField("id_art", "-1", clsSqlDB.sqlTipoDati.Numerico)
                    dSqlCmd.sqlSetField("MenuGiorno", "0", clsSqlDB.sqlTipoDati.Numerico)
                    dSqlCmd.sqlSetField("variante", "1", clsSqlDB.sqlTipoDati.Booleano)
                    dSqlCmd.sqlSetField("articolo", "+ " & sDESC_Varianti(i).ToString.Trim, clsSqlDB.sqlTipoDati.Testo)
                    dSqlCmd.sqlSetField("id_rep", id_rep, clsSqlDB.sqlTipoDati.Numerico)
                Else
                    ' The index is raised before it is used, continuing from the last ingredient
                    ' written for this line.
                    nMenuIndex = nMenuIndex + 1

                    dSqlCmd.sqlSetField("id_art", "-1", clsSqlDB.sqlTipoDati.Numerico)
                    dSqlCmd.sqlSetField("MenuGiorno", nMenuIndex, clsSqlDB.sqlTipoDati.Numerico)
                    dSqlCmd.sqlSetField("variante", "1", clsSqlDB.sqlTipoDati.Booleano)

                    dSqlCmd.sqlSetField("articolo", "+ " & sDESC_Varianti(i).ToString.Trim, clsSqlDB.sqlTipoDati.Testo)

                    Dim rProdottoVariante As DataRow() = m_TableProduct.Select("id_sys=" & Val(sID_Varianti(i).ToString))
                    dSqlCmd.sqlSetField("id_rep", id_rep, clsSqlDB.sqlTipoDati.Numerico)
                End If

                dSqlCmd.sqlSetField("quantita", m_TableOrder.Rows(nRow).Item("quantita").ToString, clsSqlDB.sqlTipoDati.Numerico)
                dSqlCmd.sqlSetField("quantitaScarico", m_TableOrder.Rows(nRow).Item("quantita").ToString, clsSqlDB.sqlTipoDati.Numerico)
                dSqlCmd.sqlSetField("prezzo", 0, clsSqlDB.sqlTipoDati.Numerico)
                dSqlCmd.sqlSetField("importo", 0, clsSqlDB.sqlTipoDati.Numerico)

                dSqlCmd.sqlSetField("Turno", "1", clsSqlDB.sqlTipoDati.Numerico)
                dSqlCmd.sqlSetField("note", String.Empty, clsSqlDB.sqlTipoDati.Testo)

                dSqlCmd.sqlSetField("posizione", nRow + 1, clsSqlDB.sqlTipoDati.Numerico)

                dSqlCmd.sqlSetField("DataComanda", Now, clsSqlDB.sqlTipoDati.Testo)
                dSqlCmd.sqlSetField("stampa", nStampaReparti, clsSqlDB.sqlTipoDati.Numerico)
                dSqlCmd.sqlSetField("pagato", 0, clsSqlDB.sqlTipoDati.Numerico)
                dSqlCmd.sqlSetField("StatoComanda", "I", clsSqlDB.sqlTipoDati.Testo)
                dSqlCmd.sqlSetField("id_ord", id_ord, clsSqlDB.sqlTipoDati.Numerico)

                dSqlCmd.sqlInsert()
            End If

        Next

        Return bolRet
    End Function

    ''' <summary>
    ''' Writes the fiscal document: a Documenti header of type SCO with the next receipt number and
    ''' the amount paid, then the payment rows. For every row already saved under m_IDOrdine it adds
    ''' one Documenti_Item and, for article rows, one stock movement, then prints on the fiscal
    ''' register. It reads back the rows written by AddOrdineTavolo, so it must run after it. It
    ''' returns False, after showing the error, when the header insert or an item insert fails.
    ''' </summary>
    Private Function SalvaDocumento() As Boolean
        Dim bolRet As Boolean = True
        Dim dSqlCmd As New clsSqlDB
        Dim nID_Doc As Long = 0 '"id_cassa","id_clifor","tipoDocumento","tipoPagamento","Pagato","SePagatoID_Rif","Corrispettivo","Imponibile","Aliquota","Iva","Totale","Note","id_usr","data","ora","numero","id_pre","id_tav","asporto"
        Dim nQuantita As Decimal = 0
        Dim nScarico As Decimal = 0
        Dim sDocumento As String = "SCO"

        ' Today's receipt number; it goes into the header and into every stock movement of this
        ' sale.
        Dim nNumeroScontrino As Long = getNumeroScontrino(connDB, Today)

        dSqlCmd = New clsSqlDB
        dSqlCmd.sqlConnection = connDB

        dSqlCmd.sqlTable = "Documenti"
        dSqlCmd.sqlSetField("id_cassa", m_config_reg_cassa_id, clsSqlDB.sqlTipoDati.Numerico)
        dSqlCmd.sqlSetField("tipoDocumento", "SCO", clsSqlDB.sqlTipoDati.Testo)
        dSqlCmd.sqlSetField("tipoPagamento", m_CodicePagamento, clsSqlDB.sqlTipoDati.Numerico)  '0=CONTO IN ATTESA  1=CONTANTE 2=POS CARTA DI CREDITO 3=ANALOGICO CARTA DI CREDITO 4=PRE ORDINE TAVOLO
        dSqlCmd.sqlSetField("Pagato", "1", clsSqlDB.sqlTipoDati.Numerico)
        ' Corrispettivo, Imponibile, Aliquota and Iva are passed empty; only Totale carries an
        ' amount.
        dSqlCmd.sqlSetField("Corrispettivo", "", clsSqlDB.sqlTipoDati.Numerico)
        dSqlCmd.sqlSetField("Imponibile", "", clsSqlDB.sqlTipoDati.Numerico)
        dSqlCmd.sqlSetField("Aliquota", "", clsSqlDB.sqlTipoDati.Numerico)
        dSqlCmd.sqlSetField("Iva", "", clsSqlDB.sqlTipoDati.Numerico)

        dSqlCmd.sqlSetField("Totale", m_ValoreDaPagare, clsSqlDB.sqlTipoDati.Numerico)

        dSqlCmd.sqlSetField("Note", "RALVERIX KIOSK", clsSqlDB.sqlTipoDati.Testo)
        dSqlCmd.sqlSetField("id_usr", 0, clsSqlDB.sqlTipoDati.Numerico)
        dSqlCmd.sqlSetField("data", Today, clsSqlDB.sqlTipoDati.Testo)
        dSqlCmd.sqlSetField("ora", TimeOfDay, clsSqlDB.sqlTipoDati.Testo)
        dSqlCmd.sqlSetField("numero", nNumeroScontrino, clsSqlDB.sqlTipoDati.Numerico)
        dSqlCmd.sqlSetField("id_pre", "0", clsSqlDB.sqlTipoDati.Numerico)
        dSqlCmd.sqlSetField("id_tav", m_IDTavoloSelezionato, clsSqlDB.sqlTipoDati.Numerico)
        dSqlCmd.sqlSetField("asporto", True, clsSqlDB.sqlTipoDati.Booleano)
        dSqlCmd.sqlInsert()

        ' A failed header insert stops here, before any payment, item or print.
        If dSqlCmd.sqlErrorNumber <> 0 Then
            MsgBox(dSqlCmd.sqlErrorDescription, MsgBoxStyle.Critical)
            Return False
        End If

        nID_Doc = dSqlCmd.sqlID
        ' Payments are saved against the new document id before its items.
        SalvaPagamenti(nID_Doc, m_dtPagamenti, m_CodicePagamento, m_ValoreDaPagare)
        ' Reads back every row of the order, including ingredient, variant, discount and marker
        ' rows.
        Dim dtListinoDefault As DataTable = getDataTable("SELECT * FROM Tavoli_Ordini_Articoli WHERE id_ord='" & m_IDOrdine & "'", "Table", Nothing, True)

        For Each rsRow As DataRow In dtListinoDefault.Rows

            ' A row with an empty id_art ends the loop, so later rows are left out of the
            ' document.
            If rsRow("id_art").ToString = String.Empty Then Exit For
            ' An empty quantity is set to 0 in the in-memory row so the conversions below do not
            ' fail.
            If rsRow("Quantita").ToString = String.Empty Then rsRow("Quantita") = 0

            nQuantita = rsRow("Quantita").ToString
            ' nScarico is the quantity written to Documenti_Item, raised to 1 when it is 0 or
            ' less; nQuantita keeps the raw value for the stock movement. Example: quantity 0
            ' writes 1 to the item and 0 to the movement.
            nScarico = CDec(Val((rsRow("Quantita").ToString)))
            If nScarico <= 0 Then nScarico = 1

            dSqlCmd = New clsSqlDB
            dSqlCmd.sqlConnection = connDB

            dSqlCmd.sqlTable = "Documenti_Item"
            dSqlCmd.sqlSetField("id_rif", nID_Doc, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("id_art", rsRow("id_art").ToString, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("articolo", rsRow("articolo").ToString, clsSqlDB.sqlTipoDati.Testo)
            dSqlCmd.sqlSetField("quantita", nScarico, clsSqlDB.sqlTipoDati.Numerico)

            dSqlCmd.sqlSetField("prezzo", rsRow("prezzo").ToString, clsSqlDB.sqlTipoDati.Numerico)
            dSqlCmd.sqlSetField("importo", rsRow("importo").ToString, clsSqlDB.sqlTipoDati.Numerico)

            dSqlCmd.sqlSetField("variante", 0, clsSqlDB.sqlTipoDati.Booleano)
            dSqlCmd.sqlSetField("note", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            dSqlCmd.sqlInsert()

            ' This checks the item insert before its stock movement. When it fails, the rows
            ' inserted so far stay in the database and the method returns False before printing.
            If dSqlCmd.sqlErrorNumber <> 0 Then
                MsgBox(dSqlCmd.sqlErrorDescription, MsgBoxStyle.Critical)
                Return False
            End If

            ' Rows with id_art -1 (ingredients, variants, the payment marker) get no movement.
            ' Every other row, the -2 discount included, posts an S movement under the receipt
            ' number at the row's price and raw quantity.
            If rsRow("id_art").ToString <> "-1" Then SalvaMovimentiArticoli("S", Now, nNumeroScontrino, "SCONTRINO",
                                                                            CLng(rsRow("id_art").ToString), String.Empty, CDec(0), CDec(rsRow("prezzo").ToString),
                                                                            nQuantita, String.Empty, String.Empty, 0, "SCO", False, String.Empty)

        Next

        dSqlCmd = Nothing

        ' The register receipt prints only after every item is saved, and the department tickets
        ' follow when m_config_reg_ticket is set; SalvaDocumento does not read either print
        ' result.
        StampaRegScontrino()
        If m_config_reg_ticket Then StampaRegTallon()
        Return bolRet

    End Function

#End Region

#Region "STAMPA CASSA FISCALE"

    ''' <summary>
    ''' Prints the fiscal receipt of the order on the register of m_config_reg_driver: one sale
    ''' line per order row, the kiosk discount, the order number, then the payment m_CodicePagamentoRT.
    ''' An unknown driver prints nothing and returns True.
    ''' </summary>
    Private Function StampaRegScontrino() As Boolean
        Dim rPrinter As Object = Nothing
        ' Copies the register settings into the shared m_RegCassa values right before the register
        ' object is created and used.
        m_RegCassaName = m_config_reg_driver
        m_RegCassaCom = m_config_reg_ip
        m_RegBaundRate = m_config_reg_port

        Select Case m_config_reg_driver.ToUpper
            ' XON/XOFF and MICRELECXONXOFF share clsXonXoff. rPrinter is typed Object, so the
            ' calls below are late bound and each driver class only needs methods with these
            ' names.
            Case "RCH" : rPrinter = New clsRegRCH(1)
            Case "EPSON" : rPrinter = New clsRegCustomPos
            Case "XON/XOFF", "MICRELECXONXOFF" : rPrinter = New clsXonXoff
            Case "MICRELEC" : rPrinter = New clsMicrelec
            Case "DITRONWINECR" : rPrinter = New clsDitronWinEcr
        End Select
        If rPrinter Is Nothing Then Return True

        rPrinter.FiscalOpen()
        For Each row As DataRow In m_TableOrder.Rows
            ' Only top-level cart lines with a positive quantity are sold on the register, at
            ' their unit prezzo; rows with an id_rif are left out, just as they are saved with
            ' price 0.
            If Val(row("id_rif").ToString) = 0 And Val(row("quantita").ToString) > 0 Then rPrinter.FiscalPrintRowSell(row("quantita"), row("prodotto"), row("prezzo"))
        Next
        If m_config_sconto_percentuale > 0 Then
            ' Same formula as the discount row in AddOrdineTavolo: 10% of a 45.00 payment gives
            ' -5.00, which is passed formatted to two decimals.
            Dim dSconto As Decimal = -1 * (m_ValoreDaPagare * m_config_sconto_percentuale) / (100 - m_config_sconto_percentuale)
            rPrinter.FiscalPrintRowSell(1, "SCONTO KIOSK " & m_config_sconto_percentuale & "%", FormatNumber(dSconto, 2))
        End If
        ' A non-fiscal line carries the daily number when there is one.
        If m_ProgressivoGiornaliero > 0 Then rPrinter.FiscalPrintRowNoFiscal("ORDINE N. " & m_ProgressivoGiornaliero)
        ' The register object's own close result is returned.
        Return rPrinter.FiscalClose(New DataTable, m_CodicePagamentoRT)
    End Function

    ''' <summary>
    ''' Prints one non-fiscal ticket on the register for each department found in the saved order: a
    ''' heading with the department printer name and its progressive, that department's rows, and a
    ''' footer with date and time. Article rows print as sales with quantity and amount; ingredient
    ''' and variant rows print indented as plain text. A new register object is created for each
    ''' department. On Error Resume Next sends any failing call on to the next statement, and the
    ''' method returns True in every case.
    ''' </summary>
    Private Function StampaRegTallon() As Boolean
        Dim bolPrint As Boolean = False
        Dim bolError As Boolean = True
        Dim rPrinter As New Object
        On Error Resume Next
        m_RegCassaName = m_config_reg_driver
        m_RegCassaCom = m_config_reg_ip  '---- IP Address..... COM.....
        m_RegBaundRate = m_config_reg_port

        Select Case m_config_reg_driver.ToUpper

            Case "RCH"
                rPrinter = New clsRegRCH(1)
                bolPrint = True
            Case "EPSON"
                rPrinter = New clsRegCustomPos
                bolPrint = True
            Case "XON/XOFF"
                rPrinter = New clsXonXoff
                bolPrint = True
            Case "MICRELEC"
                rPrinter = New clsMicrelec
                bolPrint = True
            Case "MICRELECXONXOFF"
                rPrinter = New clsXonXoff
                bolPrint = True
            Case "DITRONWINECR"
                rPrinter = New clsDitronWinEcr
                bolPrint = True

        End Select

        '-------------------------------
        If bolPrint = False Then Return True
        '-------------------------------

        Dim dtPrinters As DataTable
        ' Each department of the order appears once; rows with id_rep 0, such as the discount and
        ' the payment marker, get no ticket.
        dtPrinters = getDataTable("SELECT id_rep  FROM Tavoli_Ordini_Articoli WHERE id_ord='" & m_IDOrdine & "' AND id_rep>0 GROUP BY id_rep", "Table", Nothing, True)
        For Each rPrinterRow As DataRow In dtPrinters.Rows
            Dim nIdRep As Long = CLng(rPrinterRow.Item("id_rep").ToString)
            Dim dtListinoDefault As DataTable = getDataTable("SELECT *  FROM Tavoli_Ordini_Articoli WHERE id_ord='" & m_IDOrdine & "' AND id_rep='" & nIdRep & "'", "Table", Nothing, True)

            Select Case m_config_reg_driver.ToUpper

                Case "RCH"
                    rPrinter = New clsRegRCH(1)
                Case "EPSON"
                    rPrinter = New clsRegCustomPos
                Case "XON/XOFF"
                    rPrinter = New clsXonXoff
                Case "MICRELEC"
                    rPrinter = New clsMicrelec
                Case "MICRELECXONXOFF"
                    rPrinter = New clsXonXoff
                Case "DITRONWINECR"
                    rPrinter = New clsDitronWinEcr
                    bolPrint = True

            End Select

            rPrinter.NoFiscalOpen()
            Dim sStampante As String = getStampanteReparto(nIdRep)
            ' Progressive for this department and order, printed after the printer name, for
            ' example the name followed by # 7.
            Dim nProgressivoRepartoOrdineGiornaliero As Long = getProgressivoRepartoOrdineGiornaliero(nIdRep, m_IDOrdine)
            rPrinter.NoFiscalPrintRow(sStampante & " # " & nProgressivoRepartoOrdineGiornaliero, 1, 4)
            rPrinter.NoFiscalPrintRow(" ")

            For Each rsRow As DataRow In dtListinoDefault.Rows
                ' Only rows with a positive id_art count as articles; the -1 rows print indented
                ' below them.
                If rsRow("id_art") > 0 Then
                    rPrinter.NoFiscalPrintRowSell(rsRow("quantita"), rsRow("articolo"), rsRow("importo"),, 4)
                Else
                    rPrinter.NoFiscalPrintRow("    " & rsRow("articolo"), 0, 3)
                End If
            Next

            rPrinter.NoFiscalPrintRow(String.Empty)
            rPrinter.NoFiscalPrintRow("RalveRix - " & Today().ToShortDateString() & " - " & TimeOfDay.ToShortTimeString(), 1)
            rPrinter.NoFiscalPrintRow(String.Empty)
            rPrinter.NoFiscalClose()
            dtListinoDefault.Dispose()
        Next

        dtPrinters.Dispose()
        Return bolError
    End Function

    ''' <summary>
    ''' Builds and prints an order summary on an ESC/POS printer: a header, the daily number or the
    ''' DISK key, the eat-in or takeaway label, every saved row with quantity, text and price, the
    ''' amount paid, the print time and a barcode. sTipo chooses network (ETH) or serial (COM)
    ''' output; any other value builds the ticket but sends nothing. Always returns True.
    ''' </summary>
    Private Function StampaKioskRiepilogoEscPos(Optional ByVal sTipo As String = "ETH", Optional ByVal sIP As String = "", Optional ByVal sComPort As String = "") As Boolean
        Dim bolRet As Boolean = True
        Dim oPrintEscPos As New clsPrintEscPos
        If sIP <> String.Empty Then oPrintEscPos.m_ip_adress = sIP
        If sComPort <> String.Empty Then oPrintEscPos.m_com_port = sComPort

        oPrintEscPos.PrintRow("***** RALVERIX KIOSK *****", 1, 1, True, 0)
        oPrintEscPos.PrintRow(" ", 0, 1, False, 0)
        oPrintEscPos.PrintRow(" ", 0, 1, False, 0)
        ' When a DISK key is set it replaces the order number, so the two are never printed
        ' together.
        If m_ProgressivoGiornaliero > 0 And m_dischetto_key = String.Empty Then
            oPrintEscPos.PrintRow("ORDINE N. " & m_ProgressivoGiornaliero, 1, 1, True, 0)
        End If
        If m_dischetto_key <> String.Empty Then
            oPrintEscPos.PrintRow(" ", 0, 1, False, 0)
            oPrintEscPos.PrintRow("DISK # " & m_dischetto_key, 1, 12, True, 0)
        End If

        ' Q prints MANGIA QUI, and both A and V print PORTA VIA; any other type prints no label.
        If m_TipoOrdine = "Q" Then
            oPrintEscPos.PrintRow(" ", 0, 1, False, 0)
            oPrintEscPos.PrintRow("MANGIA QUI", 1, 12, True, 0)
        End If
        If m_TipoOrdine = "A" Then
            oPrintEscPos.PrintRow(" ", 0, 1, False, 0)
            oPrintEscPos.PrintRow("PORTA VIA", 1, 12, True, 0)
        End If
        If m_TipoOrdine = "V" Then
            oPrintEscPos.PrintRow(" ", 0, 1, False, 0)
            oPrintEscPos.PrintRow("PORTA VIA", 1, 12, True, 0)
        End If

        oPrintEscPos.PrintRow(" ", 0, 1, False, 0)
        oPrintEscPos.PrintRow(" ", 0, 1, False, 0)

        ' Every row of the order is printed, each followed by a blank line, including ingredient,
        ' variant, discount and marker rows.
        Dim dtListinoDefault As DataTable = getDataTable("SELECT * FROM Tavoli_Ordini_Articoli WHERE id_ord='" & m_IDOrdine & "'", "Table", Nothing, True)

        For Each rsRow As DataRow In dtListinoDefault.Rows

            oPrintEscPos.PrintRowVendita(rsRow("quantita"), rsRow("articolo"), rsRow("prezzo"), 0, False, True, 40)
            oPrintEscPos.PrintRow(" ", 0, 1, False, 0) 'SPAZIO
        Next rsRow

        oPrintEscPos.PrintRow(" ", 0, 1, False, 0) 'SPAZIO
        ' The total is m_ValoreDaPagare, the amount actually paid, not a sum of the rows printed
        ' above.
        oPrintEscPos.PrintRow("TOTALE ORDINE " & FormatNumber(m_ValoreDaPagare, 2), 1, 2, True, 0)
        oPrintEscPos.PrintRow(" ", 0, 1, False, 0) 'SPAZIO
        oPrintEscPos.PrintRow("STAMPATA IL " & Now, 1, 1, False, 0)
        oPrintEscPos.PrintRow(" ", 0, 1, False, 0)
        oPrintEscPos.PrintRow(" ", 0, 1, False, 0)

        ' The barcode content is a fixed text, the same on every ticket.
        oPrintEscPos.PrintBarcode("ralverix_kiosk_0001")

        oPrintEscPos.PrintRow(" ", 0, 1, False, 0)
        oPrintEscPos.PrintRow(" ", 0, 1, False, 0)
        oPrintEscPos.PrintRow("***** RALVERIX KIOSK *****", 1, 1, True, 0)
        oPrintEscPos.PrintRow(" ", 0, 1, False, 0)
        ' The upper-case comparison accepts eth or com in any letter case.
        If sTipo.ToUpper = "ETH" Then
            'STAMPA
            oPrintEscPos.Print(1)
        End If

        If sTipo.ToUpper = "COM" Then
            'STAMPA
            oPrintEscPos.PrintCom(1)
        End If


        Return bolRet
    End Function

    ''' <summary>
    ''' Prints the order summary through a Windows printer driver with clsPrint80mm: company header,
    ''' the order id, the DISK key, the eat-in or takeaway label, every saved row, the amount paid,
    ''' a QR code, and a line telling the customer what to do at the till. An empty sPrinterName
    ''' keeps whatever printer name clsPrint80mm already holds. Always returns True.
    ''' </summary>
    Private Function StampaKioskRiepilogoDriver(Optional ByVal sPrinterName As String = "") As Boolean
        Dim bolRet As Boolean = True
        Dim dSubTotale As Decimal = 0

        Dim oPrint80mm As New clsPrint80mm

        If sPrinterName <> String.Empty Then oPrint80mm.m_printer_name = sPrinterName
        'INTESTAZIONE AZIENDA
        oPrint80mm.PrintIntestazioneAzienda(1, 9, False, 0, False, False, False)
        oPrint80mm.PrintRow(" ", 0, 10, False, 0, False, "")
        oPrint80mm.PrintRow(" ", 0, 10, False, 0, False, "")
        ' Unlike the ESC/POS ticket, this shows the database order id rather than the daily
        ' number, and prints it even when a DISK key is also printed.
        If m_IDOrdine > 0 Then
            oPrint80mm.PrintRow("NUMERO ORDINE # " & m_IDOrdine, 1, 12, True, 0, False, "")
        End If
        If m_dischetto_key <> String.Empty Then
            oPrint80mm.PrintRow(" ", 0, 10, False, 0, False, "")
            oPrint80mm.PrintRow("DISK # " & m_dischetto_key, 1, 12, True, 0, False, "")
        End If

        If m_TipoOrdine = "Q" Then
            oPrint80mm.PrintRow(" ", 0, 10, False, 0, False, "")
            oPrint80mm.PrintRow("MANGIA QUI", 1, 12, True, 0, False, "")
        End If
        If m_TipoOrdine = "A" Then
            oPrint80mm.PrintRow(" ", 0, 10, False, 0, False, "")
            oPrint80mm.PrintRow("PORTA VIA", 1, 12, True, 0, False, "")
        End If
        If m_TipoOrdine = "V" Then
            oPrint80mm.PrintRow(" ", 0, 10, False, 0, False, "")
            oPrint80mm.PrintRow("PORTA VIA", 1, 12, True, 0, False, "")
        End If

        oPrint80mm.PrintRow(" ", 0, 10, False, 0, False, "")
        oPrint80mm.PrintRow(" ", 0, 10, False, 0, False, "")

        Dim dtListinoDefault As DataTable = getDataTable("SELECT * FROM Tavoli_Ordini_Articoli WHERE id_ord='" & m_IDOrdine & "'", "Table", Nothing, True)

        For Each rsRow As DataRow In dtListinoDefault.Rows

            ' Rows with id_art -1 (ingredients, variants, the payment marker) print with quantity
            ' 0 and a leading space; other rows, the -2 discount included, print with their own
            ' quantity.
            If rsRow("id_art").ToString = "-1" Then
                oPrint80mm.PrintRowVendita(0, " " & rsRow("articolo").ToString.Trim, rsRow("prezzo"), rsRow("importo"), 0, 9, False, True, 24, 0)
            Else
                oPrint80mm.PrintRowVendita(rsRow("quantita"), rsRow("articolo"), rsRow("prezzo"), rsRow("importo"), 0, 9, False, True, 24, 0)
            End If
            'SPAZIO
            oPrint80mm.PrintRow(" ", 0, 10, False, 0, False, "")
            dSubTotale = dSubTotale + rsRow("importo")
        Next rsRow
        ' The kiosk discount is one of the rows above (id_art -2, written by AddOrdineTavolo).

        oPrint80mm.PrintRow(" ", 0, 10, False, 0, False, "")
        ' FormatCurrency adds the current culture's currency symbol, whereas the ESC/POS ticket
        ' uses FormatNumber.
        oPrint80mm.PrintRow("TOTALE ORDINE " & FormatCurrency(m_ValoreDaPagare, 2), 1, 12, True, 0, False, "")

        oPrint80mm.PrintRow(" ", 0, 10, False, 0, False, "")
        ' Example: order id 1532 encodes "alvidor_1532". ClientGuid uses the daily
        ' progressive instead.
        oPrint80mm.PrintQRCode("alvidor_" & m_IDOrdine)

        oPrint80mm.PrintRow(" ", 0, 10, False, 0, False, "")
        ' For m_order_pay ORDER or FIDELITYCARD the ticket asks the customer to pay at the till;
        ' any other value, empty included, tells them to collect the fiscal receipt there.
        If m_order_pay = "ORDER" Or m_order_pay = "FIDELITYCARD" Then
            oPrint80mm.PrintRow("VIENI IN CASSA PER IL PAGAMENTO", 1, 10, True, 0, False, "")
        Else
            oPrint80mm.PrintRow("RITIRA DOCUMENTO FISCALE IN CASSA", 1, 10, True, 0, False, "")
        End If

        oPrint80mm.PrintRow(" ", 0, 10, False, 0, False, "")
        oPrint80mm.PrintRow("STAMPATO IL " & Now, 1, 10, False, 0, False, "")

        oPrint80mm.PrintRow(" ", 0, 10, False, 0, False, "")
        oPrint80mm.PrintRow(" ", 0, 10, False, 0, False, "")
        oPrint80mm.PrintRow("***** RALVERIX.CLOUD *****", 1, 10, True, 0, False, "")
        oPrint80mm.PrintRow(" ", 0, 10, False, 0, False, "")
        oPrint80mm.PrintRow(".", 0, 10, False, 0, False, "")

        'STAMPA
        oPrint80mm.Print(1)

        Return bolRet
    End Function

    ''' <summary>
    ''' Prints a card payment slip as a non-fiscal document on the register, from the byte fields of
    ''' m_PosData and the amount paid. It returns True whether or not a register driver is
    ''' configured.
    ''' </summary>
    Private Function StampaRicevutaPos() As Boolean
        Dim bolError As Boolean = True
        Dim bolPrint As Boolean = False

        Dim rPrinter As New Object
        m_RegCassaName = m_config_reg_driver
        m_RegCassaCom = m_config_reg_ip  '---- IP Address..... COM.....
        m_RegBaundRate = m_config_reg_port

        Select Case m_config_reg_driver.ToUpper

            Case "RCH"
                rPrinter = New clsRegRCH(1)
                bolPrint = True
            Case "EPSON"
                rPrinter = New clsRegCustomPos
                bolPrint = True
            Case "XON/XOFF"
                rPrinter = New clsXonXoff
                bolPrint = True
            Case "MICRELEC"
                rPrinter = New clsMicrelec
                bolPrint = True
            Case "MICRELECXONXOFF"
                rPrinter = New clsXonXoff
                bolPrint = True
            Case "DITRONWINECR"
                rPrinter = New clsDitronWinEcr
                bolPrint = True

        End Select

        '-------------------------------
        If bolPrint = False Then Return True
        '-------------------------------

        rPrinter.NoFiscalOpen()

        rPrinter.NoFiscalPrintRow("")
        rPrinter.NoFiscalPrintRow("********************************", 1)
        ' Each m_PosData field is turned into text as UTF-8, so the caller must fill them;
        ' GetString throws when given Nothing.
        rPrinter.NoFiscalPrintRow("Esercente ID " & System.Text.Encoding.UTF8.GetString(m_PosData.TerminalId))
        rPrinter.NoFiscalPrintRow("A.I.I.C." & System.Text.Encoding.UTF8.GetString(m_PosData.AcquirerId))
        rPrinter.NoFiscalPrintRow("Data  Ora " & System.Text.Encoding.UTF8.GetString(m_PosData.DataTrs))
        rPrinter.NoFiscalPrintRow("TML " & System.Text.Encoding.UTF8.GetString(m_PosData.STAN))
        rPrinter.NoFiscalPrintRow("Mod. online   ")
        rPrinter.NoFiscalPrintRow("AUT.  " & System.Text.Encoding.UTF8.GetString(m_PosData.AuthorizationCode))
        rPrinter.NoFiscalPrintRow("Numero di Carta " & System.Text.Encoding.UTF8.GetString(m_PosData.PAN))
        rPrinter.NoFiscalPrintRow("")
        ' IMPORTO is m_ValoreDaPagare, the amount after the kiosk discount.
        rPrinter.NoFiscalPrintRow("IMPORTO EUR " & FormatNumber(m_ValoreDaPagare, 2), 1)
        rPrinter.NoFiscalPrintRow("")
        rPrinter.NoFiscalPrintRow("TRANSAZIONE ESEGUITA", 1)
        rPrinter.NoFiscalPrintRow("********************************", 1)
        rPrinter.NoFiscalClose()


        Return bolError

    End Function

#End Region

    Private Sub tTimerAnimazione_Tick(sender As Object, e As EventArgs) Handles tTimerAnimazione.Tick

        ' The timer is switched off first, so the long save runs on this single tick and never
        ' twice.
        tTimerAnimazione.Enabled = False

        ' The 2-second interval is set before either branch, and only the branches decide whether
        ' the close timer starts.
        tTimerClose.Interval = 2000

        ' The QR code is shown only when InitSalvaOrdine sent the digital receipt. When the save
        ' fails, its error has been shown and the form closes as after a printed receipt.
        If InitSalvaOrdine() = True Then

            If m_config_reg_digital = False Or m_PagaInCassa Or m_SalvaScontrino = False Then
                tTimerClose.Enabled = True
            Else

                ' The close timer stays off, so the form waits on screen until btnClose is
                ' pressed.
                tTimerClose.Enabled = False
                ' The QR payload is the receipt address with m_GuidRegDigital appended, the same
                ' GUID that sendDigitalScontrino received.
                Dim sValue As String = "https://www.receipts.example/scontrinodigitale.aspx?guid=" & m_GuidRegDigital
                ' The image is 400 by 400 pixels with a one-module margin and becomes the picture
                ' box's background.
                Dim writer As BarcodeWriter = New BarcodeWriter With {.Format = BarcodeFormat.QR_CODE, .Options = New ZXing.Common.EncodingOptions With {.Width = 400, .Height = 400, .Margin = 1}}
                Dim bmp As Bitmap = writer.Write(sValue)
                picImage.BackgroundImage = bmp
                lblStampaRicevuta.Text = "INQUADRA IL QRCODE PER VISUALIZZARE " & vbCrLf & "LA RICEVUTA FISCALE"
                ' Restores the cursor that InitSalvaOrdine set to wait and hides the progress
                ' indicator now that the work is over.
                Me.Cursor = Cursors.Default
                Me.Refresh()
                pIndicator.Visible = False
                btnClose.Visible = True
            End If

        Else
            tTimerClose.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Ends the sale. For a table order not paid at the till, it moves the order header to Stato D
    ''' and frees the table (L), then sets DialogResult to OK. btnClose_Click calls it too, so both
    ''' paths close in the same way.
    ''' </summary>
    Private Sub tTimerClose_Tick(sender As Object, e As EventArgs) Handles tTimerClose.Tick
        If m_IDTavoloSelezionato > 0 And Not m_PagaInCassa Then
            ' Filtering by both table and order id leaves any other order on the same table
            ' untouched.
            ExecuteQuery("UPDATE Tavoli_Ordini SET  Stato = 'D' WHERE id_tav='" & m_IDTavoloSelezionato & "' AND id_sys='" & m_IDOrdine & "'", True, Nothing)
            setStatoTavolo(m_IDTavoloSelezionato, "L", True, True, 0, True, "", 0D, "", "")
        End If

        Me.DialogResult = DialogResult.OK
    End Sub


    ''' <summary>
    ''' Shown with the digital receipt's QR code: closing it ends the order as tTimerClose does.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        tTimerClose_Tick(sender, e)

    End Sub

End Class
