''' <summary>
''' Drives a payment on a cash machine and shows its progress. On load it starts a polling timer and
''' a blinking timer, or in demo mode only a one-shot demo timer. The first poll sends the total to
''' the machine, and every poll reads the settled, paid and dispensed amounts. When the dispensed
''' change equals paid minus due, it stores one row of totals and calls InitSalva. When the change
''' is short, it shows the amount not dispensed in red and still calls InitSalva, which stops the
''' timers, sets the OK result and opens the print form modally. Escape or the back and close
''' buttons ask for confirmation and then cancel on the machine.
''' </summary>
Public Class frmKPayCashMatic

    Public m_ValoreDaPagare As Decimal = 0
    ''' <summary>
    ''' Stays True until the first poll has sent the total to the machine.
    ''' </summary>
    Dim m_FirstOpen = True
    Dim m_ValoreSaldato As Decimal = 0
    Dim m_Resto As Decimal = 0
    Dim m_ValoreNonErogato As Decimal = 0
    Dim m_IDTavoloSelezionato As Long = 0
    Dim m_ProgressivoGiornaliero As Long = 0
    ''' <summary>
    ''' Set on cancel so that a later demo tick does not complete the payment.
    ''' </summary>
    Dim m_Annulla As Boolean = False
    Dim m_dtPagamenti As New DataTable

    Private Sub frmPayment_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' In demo mode, Alt+F12 completes the transaction at once instead of waiting for the demo
        ' timer.
        If m_config_app_demo AndAlso e.Alt And e.KeyCode = Keys.F12 Then
            DemoChiudeTransazione()
        End If
        If e.KeyCode = Keys.Escape Then
            btnChiudi_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub frmPayment_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setLanguage()
        pIndicator.ProgressColor = m_config_app_backcolor
        ' Places the form so that its bottom edge sits 85 pixels above the bottom edge of the
        ' checkout form.
        Me.Top = frmKCheckout.Top + frmKCheckout.Height - Me.Height - 85
        lblImportoDaPagare.Text = "€ " & FormatNumber(m_ValoreDaPagare)
        If m_config_app_demo Then
            tTimerDemo.Enabled = True
        Else
            tTimerDemo.Enabled = False
            tTimerPay.Enabled = True
            tTimerAnimazione.Enabled = True
        End If
    End Sub

    'language
    Private Sub setLanguage()
        getTextLanguage("pay_importo_da_pagare", lblImportoPagare.Text)
        getTextLanguage("pay_importo_versato", lblImportoVersato.Text)
        getTextLanguage("pay_controlla_display", lblDisplay.Text)
        getTextLanguage("pay_effettua_pagamento", lblLogPagamento.Text)
        getTextLanguage("torna_indietro", btnBack.Text)
    End Sub

    Private Sub btnChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click, btnClose.Click
        Dim xMsg As String
        xMsg = getTextLanguage("pay_vuoi_annullare", xMsg)
        If MsgBoxExt(xMsg, False, False, False, Nothing, False, False) = DialogResult.OK Then
            ' Once InitSalva has set OK, a confirmed cancel does nothing, so a completed payment
            ' is not cancelled on the machine.
            If Me.DialogResult = DialogResult.OK Then Exit Sub
            m_Annulla = True
            cashmaticAnnulla()
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub FormChangeColor(ByVal oColor As Color)
        'set new color
        lblLogPagamento.BackColor = oColor
        lblLogPagamento.ForeColor = Color.White
    End Sub

    Private Sub tTimerPay_Tick(sender As Object, e As EventArgs) Handles tTimerPay.Tick
        Dim xValoreSaldato As Decimal
        Dim xValorePagato As Decimal
        Dim xErogato As Decimal
        Dim xMsg As String
        If m_FirstOpen = True Then
            'serve per inizializzare la comunicazione con il cashmatic
            cashmaticSendTotale(FormatNumber(m_ValoreDaPagare, 2))
            m_FirstOpen = False
        End If
        m_FirstOpen = False


        'recupero valore saldato
        xValoreSaldato = cashmaticGetSaldato()
        xValorePagato = cashmaticGetPagato()
        xErogato = cashmaticGetErogato()


        'check valore saldato
        If xValoreSaldato = -1 Then
            m_ValoreSaldato = 0
        Else
            m_ValoreSaldato = xValoreSaldato
        End If


        'check valore pagato
        If xValorePagato > 0 Then
            m_ValoreSaldato = xValorePagato
        End If

        'stampo valore
        lblImportoPagato.Text = "€ " & FormatNumber(m_ValoreSaldato, 2)
        lblImportoPagato.Refresh()
        'check se ha pagato
        If xValoreSaldato <= 0 Or xValorePagato <= 0 Then Exit Sub
        ' Needs an exact match: with 7.50 due and 10.00 paid, completion happens only when the
        ' dispensed reading is 2.50.
        If xErogato = (xValorePagato - m_ValoreDaPagare) Then
            lblLogPagamento.Visible = True
            'change color
            FormChangeColor(Color.Green)
            'calcolo resto
            m_Resto = m_ValoreSaldato - m_ValoreDaPagare
            'check fondi
            If m_Resto < 0 Then
                Exit Sub
            Else
                'stampo
                xMsg = getTextLanguage("pay_transazione_conclusa", xMsg)
                lblLogPagamento.Text = "°°° " & xMsg & " °°°"
                lblLogPagamento.Refresh()
                Threading.Thread.Sleep(500)
            End If

            'carico valore nella tabella
            m_dtPagamenti.Columns.Add("Codice", System.Type.GetType("System.String"))
            m_dtPagamenti.Columns.Add("Totale", System.Type.GetType("System.Decimal"))
            m_dtPagamenti.Columns.Add("Resto", System.Type.GetType("System.Decimal"))
            ' The row holds code "1", the amount paid and the change, e.g. 10.00 and 2.50.
            m_dtPagamenti.Rows.Add("1", FormatNumber(m_ValoreSaldato, 2), FormatNumber(m_Resto, 2))

            'salvo pagamento  e rientro
            InitSalva()

        Else
            ' A dispensed reading of -1 skips this branch, so the tick waits for a later reading.
            If xErogato > -1 Then
                'recupero che deve erogare
                m_ValoreNonErogato = xValorePagato - m_ValoreDaPagare - xErogato
                ' A negative result means more was dispensed than expected; nothing is shown and
                ' polling continues.
                If m_ValoreNonErogato < 0 Then Exit Sub
                lblLogPagamento.Visible = True
                'change color
                FormChangeColor(Color.Red)
                'stampo errore
                xMsg = getTextLanguage("pay_non_erogato", xMsg)
                lblLogPagamento.Text = "+++ " & xMsg & " " & FormatCurrency(m_ValoreNonErogato, 2) & " +++"
                lblLogPagamento.Refresh()
                Threading.Thread.Sleep(1000)
                InitSalva()
            End If
        End If
    End Sub

    Private Sub InitSalva()
        'salvo pagamento  e rientro
        Me.Cursor = Cursors.WaitCursor
        ' All timers stop before the modal print dialog. Otherwise ShowDialog keeps pumping
        ' messages and Tick would run the payment check and save again.
        tTimerDemo.Enabled = False
        tTimerPay.Enabled = False
        tTimerAnimazione.Enabled = False
        ' Setting OK before the print dialog also blocks btnChiudi_Click from cancelling while
        ' printing is in progress.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        'SALVO PAGAMENTO
        frmKPayPrint.m_CodicePagamento = 1
        frmKPayPrint.m_CodicePagamentoRT = 1
        getPagamentoByXML("cassa_automatica")
        frmKPayPrint.m_ValoreDaPagare = FormatNumber(m_ValoreDaPagare, 2)
        Dim returnPOS = frmKPayPrint.ShowDialog(Me)
        ' Disposing the default instance makes the next use of frmKPayPrint create a fresh form.
        frmKPayPrint.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub tTimerAnimazione_Tick(sender As Object, e As EventArgs) Handles tTimerAnimazione.Tick
        ' Each tick swaps the log label between teal and black, which makes it blink.
        If lblLogPagamento.ForeColor = Color.Teal Then
            lblLogPagamento.ForeColor = Color.Black
            lblLogPagamento.Refresh()
        Else
            lblLogPagamento.ForeColor = Color.Teal
            lblLogPagamento.Refresh()
        End If
    End Sub

    Private Sub tTimerDemo_Tick(sender As Object, e As EventArgs) Handles tTimerDemo.Tick
        ' Turns itself off first, so the demo completion runs only once.
        tTimerDemo.Enabled = False
        If Not m_Annulla Then Me.DemoChiudeTransazione()
    End Sub

    Private Sub DemoChiudeTransazione()
        'chiudo demo

        'salva stampa
        lblLogPagamento.Visible = True
        ' In demo mode the paid label is simply copied from the amount due.
        lblImportoPagato.Text = lblImportoDaPagare.Text
        lblImportoPagato.Refresh()
        'change color
        FormChangeColor(Color.Green)
        'stampo
        lblLogPagamento.Text = "°°° VERSIONE DEMO PAGAMENTO OK °°°"
        lblLogPagamento.Refresh()
        Threading.Thread.Sleep(2000)
        InitSalva()
    End Sub
End Class
