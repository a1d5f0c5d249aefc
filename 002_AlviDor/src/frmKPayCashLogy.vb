''' <summary>
''' Drives a cash machine over a TCP text protocol to collect one payment, or to run the machine's
''' start-up routine. On load the form reads the host, port and a parameter suffix from the
''' payment-types table and connects. It then sends either an init command or a charge for the due
''' amount rounded up to 0.05. In demo mode no connection is made and a timer fakes success. Replies
''' are not awaited: timers poll the stream, split each reply on '#', update the paid amount and, on
''' success, record a payment row and call InitSalva, which stops all timers, sets DialogResult to
''' OK and opens the print form. Cancelling sends an abort command, and closing drops the connection
''' and replaces the client so the same instance can connect again.
''' </summary>
Public Class frmKPayCashLogy
    Dim m_Cashlogy As New System.Net.Sockets.TcpClient()
    ''' <summary>
    ''' Stream of m_Cashlogy, set by cashlogyConfig; it stays Nothing until a connect succeeds,
    ''' which cashlogyAnnulla and FormClosed both check.
    ''' </summary>
    Private m_Cashlogy_Socket As System.Net.Sockets.NetworkStream

    ''' <summary>
    ''' Defaults used when the CASHLOGY row of dtTipoPagamenti leaves host or port empty;
    ''' getConfigCashlogy overwrites them otherwise.
    ''' </summary>
    Dim m_Cashlogy_ip As String = "127.0.0.1"
    Dim m_Cashlogy_port As String = "8092"
    ''' <summary>
    ''' Suffix appended after the amount in every charge command; getConfigCashlogy replaces it with
    ''' DriverTerminalId when that field is filled.
    ''' </summary>
    Dim m_Cashlogy_params As String = "#0#0#0#0#1#1#0#0#"
    Dim m_Cashlogy_function As String = "#1#1#1#1#1#1#1#1#1#1#1#1#1#1"

    Dim m_Cashlogy_result As String = String.Empty

    ''' <summary>
    ''' Set by the caller before showing the form: True runs the machine start-up instead of a
    ''' payment.
    ''' </summary>
    Public m_Init_machine As Boolean = False

    ''' <summary>
    ''' Amount due, set by the caller; in payment mode Load rounds it up, and the rounded value is
    ''' what gets charged, written to the payment row and passed to frmKPayPrint.
    ''' </summary>
    Public m_ValoreDaPagare As Decimal = 0
    Dim m_FirstOpen = True

    Dim m_ValoreSaldato As Decimal = 0
    Dim m_Resto As Decimal = 0
    Dim m_ValoreNonErogato As Decimal = 0

    Dim m_IDTavoloSelezionato As Long = 0
    Dim m_ProgressivoGiornaliero As Long = 0

    ''' <summary>
    ''' Set once the user confirms cancel, so a pending demo tick does not complete the sale
    ''' afterwards.
    ''' </summary>
    Dim m_Annulla As Boolean = False

    ''' <summary>
    ''' Holds one row per completed payment (Codice, Totale, Resto); the columns are added on first
    ''' use by tTimerPay_Tick.
    ''' </summary>
    Dim m_dtPagamenti As New DataTable

#Region "LAYOUT"
    Private Sub frmPayment_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Alt+F12 runs the demo completion in demo mode only, which calls InitSalva without adding a
        ' payment row.
        If m_config_app_demo AndAlso e.Alt And e.KeyCode = Keys.F12 Then
            DemoChiudeTransazione()
        End If
        ' Escape goes through the same confirmation prompt as the close buttons.
        If e.KeyCode = Keys.Escape Then
            btnChiudi_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub frmPayment_Load(sender As Object, e As EventArgs) Handles Me.Load
        setLanguage()
        pIndicator.ProgressColor = m_config_app_backcolor
        ' Places this form so its bottom edge sits 85 pixels above the bottom of frmKCheckout.
        Me.Top = frmKCheckout.Top + frmKCheckout.Height - Me.Height - 85
        lblImportoDaPagare.Text = "€ " & FormatNumber(m_ValoreDaPagare)
        If m_config_app_demo Then
            tTimerDemo.Enabled = True
        Else
            ' Init mode hides the amount labels, sends "#I#" and waits for the reply through
            ' tTimerInitMachine; if the connection fails the form closes at once.
            tTimerDemo.Enabled = False : If m_Init_machine = True Then
                lblImportoPagare.Visible = False
                lblImportoDaPagare.Visible = False
                lblImportoVersato.Visible = False
                lblImportoPagato.Visible = False
                lblLogPagamento.Visible = True
                lblLogPagamento.Text = "INIT CASHOLOGY"
                Dim bConnected As Boolean = cashlogyConfig()
                If bConnected Then
                    cashlogyInitMachine()
                    tTimerInitMachine.Enabled = True
                Else
                    Me.Close()
                End If
            Else
                ' Rounds up to the next 0.05 before charging; the label set above still shows the
                ' amount as received.
                m_ValoreDaPagare = ArrotondaNumeroPerEccesso(m_ValoreDaPagare)
                Dim bConnected As Boolean = cashlogyConfig()
                If bConnected Then
                    ' With a zero or negative amount no charge is sent and no polling starts, so
                    ' only the blinking label runs until the user closes the form.
                    If m_ValoreDaPagare > 0 Then
                        tTimerPay.Enabled = True
                        cashlogyCharge(m_ValoreDaPagare)
                    End If
                Else
                    tTimerPay.Enabled = False
                    Me.Close()
                End If
                tTimerAnimazione.Enabled = True
            End If
        End If
    End Sub
    Private Sub setLanguage()
        getTextLanguage("pay_importo_da_pagare", lblImportoPagare.Text)
        getTextLanguage("pay_importo_versato", lblImportoVersato.Text)
        getTextLanguage("pay_controlla_display", lblDisplay.Text)
        getTextLanguage("pay_effettua_pagamento", lblLogPagamento.Text)
        getTextLanguage("torna_indietro", btnBack.Text)
    End Sub

    Private Sub btnChiudi_Click(sender As Object, e As EventArgs) Handles btnBack.Click, btnClose.Click
        Dim smsg As String = Nothing
        smsg = getTextLanguage("pay_vuoi_annullare", smsg)
        If MsgBoxExt(smsg, False, False, False, Nothing, False, False) = DialogResult.OK Then
            ' Once InitSalva has set OK the sale is complete, so a late cancel must neither send
            ' the abort command nor overwrite the result.
            If Me.DialogResult = DialogResult.OK Then Exit Sub
            m_Annulla = True
            cashlogyAnnulla()
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub
    Private Sub FormChangeColor(ByVal oColor As Color)
        lblLogPagamento.BackColor = oColor
        lblLogPagamento.ForeColor = Color.White
    End Sub
    Private Sub frmKPayCashLogy_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closes the stream and the client, then creates a new TcpClient because a closed one
        ' cannot connect again; a later cashlogyConfig on this instance needs the fresh client.
        If m_Cashlogy_Socket IsNot Nothing Then m_Cashlogy_Socket.Close()
        m_Cashlogy_Socket = Nothing
        m_Cashlogy.Close()
        m_Cashlogy = New System.Net.Sockets.TcpClient()
    End Sub
#End Region
#Region "CASHLOGY"
    ''' <summary>
    ''' Polls for the reply to a charge. Each tick does one Read and treats the bytes as one whole
    ''' reply split on '#': field 1 is the status, field 2 the amount inserted in cents and, on
    ''' errors, field 3 the change already paid out.
    ''' </summary>
    Private Sub tTimerPay_Tick(sender As Object, e As EventArgs) Handles tTimerPay.Tick
        If m_Cashlogy.Connected Then
            If m_Cashlogy.Available > 0 And m_Cashlogy_Socket.CanRead() = True Then
                Dim myReadBuffer(m_Cashlogy.ReceiveBufferSize) As Byte
                m_Cashlogy_Socket.Read(myReadBuffer, 0, CInt(m_Cashlogy.ReceiveBufferSize))
                m_Cashlogy_result = System.Text.Encoding.ASCII.GetString(myReadBuffer)
                Dim arrayClog = Split(m_Cashlogy_result, "#")
                Dim strStatus As String = arrayClog(1).ToString
                Dim nChargeTotale As String = 0
                Dim bPagato As Boolean = False
                If IsNumeric(arrayClog(2).ToString) Then
                    ' Converts cents to currency, e.g. "1500" gives 15.00, shown as the amount
                    ' paid so far.
                    nChargeTotale = (CDbl(arrayClog(2).ToString) / CDbl(100))
                    lblImportoPagato.Text = "€ " & FormatNumber(nChargeTotale, 2)
                    lblImportoPagato.Refresh()
                End If
                ' Cancel from the machine side sets DialogResult to Cancel and records nothing.
                If strStatus.Contains("WR:CANCEL") Then
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Exit Sub
                End If
                ' A warning or error status can still carry a completed payment. Low coin or note
                ' levels turn the label red, and if the inserted amount covers the amount due the
                ' sale is recorded anyway.
                If strStatus.Contains("WR") Or strStatus.Contains("ER") Then
                    If strStatus.Contains("LEVEL") Then
                        lblLogPagamento.Visible = True
                        lblLogPagamento.Text = "WARNING LIVELLI MONETE/BANCONOTE"
                        lblLogPagamento.Refresh()
                        System.Threading.Thread.Sleep("500")
                        FormChangeColor(Color.Red)
                    End If
                    If CDec(nChargeTotale) >= m_ValoreDaPagare Then
                        bPagato = True
                        Dim nResto As Decimal = CDec(nChargeTotale) - m_ValoreDaPagare
                        If nResto >= 0 Then
                            If Not m_dtPagamenti.Columns.Contains("Codice") Then m_dtPagamenti.Columns.Add("Codice", System.Type.GetType("System.String"))
                            If Not m_dtPagamenti.Columns.Contains("Totale") Then m_dtPagamenti.Columns.Add("Totale", System.Type.GetType("System.Decimal"))
                            If Not m_dtPagamenti.Columns.Contains("Resto") Then m_dtPagamenti.Columns.Add("Resto", System.Type.GetType("System.Decimal"))
                            Dim nIDPagamentoVersato As Integer = getPagamentoByCodice("CASHLOGY", False)
                            Dim nTotaleVersato = FormatNumber(m_ValoreDaPagare, 2)
                            Dim nRestoVersato = FormatNumber(0, 2)
                            ' The row stores the amount due with zero change, not the amount
                            ' inserted; e.g. 20.00 inserted for 15.00 due still stores 15.00.
                            m_dtPagamenti.Rows.Add(nIDPagamentoVersato, nTotaleVersato, nRestoVersato)
                        End If
                        If strStatus.Contains("ER") Then
                            Dim nRestoMacchina As Decimal = CDec(0)
                            Dim nRestoDaErogare As Decimal = CDec(0)
                            If IsNumeric(arrayClog(2).ToString) Then
                                nChargeTotale = CDbl(arrayClog(2).ToString) / CDbl(100)
                            End If
                            If IsNumeric(arrayClog(3).ToString) Then
                                nRestoMacchina = CDbl(arrayClog(3).ToString) / CDbl(100)
                            End If
                            ' Change still owed is inserted minus paid out minus due; e.g. 20.00
                            ' inserted, 3.00 returned and 15.00 due leaves 2.00 shown as still to
                            ' be handed out.
                            nRestoDaErogare = (nChargeTotale - nRestoMacchina) - m_ValoreDaPagare
                            lblLogPagamento.Visible = True
                            lblLogPagamento.Text = "ERRORE EROGAZIONE RESTO" & vbNewLine & vbNewLine & "DA EROGARE " & FormatCurrency(nRestoDaErogare, 2)
                            lblLogPagamento.Refresh()
                            MsgBoxExt(lblLogPagamento.Text, False, False, False, Color.FromArgb(&HC0, 0, 0), False, False)
                            FormChangeColor(Color.Red)
                        End If
                    Else
                        ' An error with the amount not yet covered records nothing; the form stays
                        ' open with a red label.
                        If strStatus.Contains("ER") Then
                            lblLogPagamento.Visible = True
                            lblLogPagamento.Text = "ERRORE GENERICO DI COLLEGAMENTO"
                            lblLogPagamento.Refresh()
                            MsgBoxExt(lblLogPagamento.Text, False, False, False, Color.FromArgb(&HC0, 0, 0), False, False)
                            FormChangeColor(Color.Red)
                        End If
                    End If
                Else
                    ' Without WR or ER in the status, a reply starting with "#0" counts as
                    ' success; any other reply is ignored and polling continues.
                    If m_Cashlogy_result.Length > 1 Then
                        Dim nFunc As String = Mid(m_Cashlogy_result, 1, 2)
                        If nFunc = "#0" Then
                            bPagato = True
                            If m_dtPagamenti Is Nothing Then
                                m_dtPagamenti = New DataTable
                            End If
                            If Not m_dtPagamenti.Columns.Contains("Codice") Then m_dtPagamenti.Columns.Add("Codice", System.Type.GetType("System.String"))
                            If Not m_dtPagamenti.Columns.Contains("Totale") Then m_dtPagamenti.Columns.Add("Totale", System.Type.GetType("System.Decimal"))
                            If Not m_dtPagamenti.Columns.Contains("Resto") Then m_dtPagamenti.Columns.Add("Resto", System.Type.GetType("System.Decimal"))
                            Dim nIDPagamentoVersato As Integer = getPagamentoByCodice("CASHLOGY", False)
                            Dim nTotaleVersato = FormatNumber(m_ValoreDaPagare, 2)
                            Dim nRestoVersato = FormatNumber(0, 2)
                            m_dtPagamenti.Rows.Add(nIDPagamentoVersato, nTotaleVersato, nRestoVersato)
                        End If
                    End If
                End If
                ' Every successful branch ends here; InitSalva also stops this timer, so no later
                ' reply is processed.
                If bPagato Then
                    InitSalva()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Closes out the sale. The timers stop first so no later reply or demo tick can trigger a
    ''' second save. Then DialogResult is set to OK, which makes btnChiudi_Click ignore cancels.
    ''' Finally frmKPayPrint gets payment code 1 and the amount, is shown modally with this form as
    ''' owner, and is disposed.
    ''' </summary>
    Private Sub InitSalva()
        Me.Cursor = Cursors.WaitCursor
        tTimerDemo.Enabled = False
        tTimerPay.Enabled = False
        tTimerAnimazione.Enabled = False
        Me.DialogResult = DialogResult.OK
        frmKPayPrint.m_CodicePagamento = 1
        frmKPayPrint.m_CodicePagamentoRT = 1
        Call getPagamentoByXML("cassa_automatica")
        frmKPayPrint.m_ValoreDaPagare = CDec(FormatNumber(m_ValoreDaPagare, 2))
        Dim rDialog As DialogResult = frmKPayPrint.ShowDialog(Me)
        frmKPayPrint.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Blinks the status label between teal and black on each tick.
    ''' </summary>
    Private Sub tTimerAnimazione_Tick(sender As Object, e As EventArgs) Handles tTimerAnimazione.Tick
        If lblLogPagamento.ForeColor = Color.Teal Then
            lblLogPagamento.ForeColor = Color.Black
            lblLogPagamento.Refresh()
        Else
            lblLogPagamento.ForeColor = Color.Teal
            lblLogPagamento.Refresh()
        End If
    End Sub
    Private Sub tTimerDemo_Tick(sender As Object, e As EventArgs) Handles tTimerDemo.Tick
        ' Runs once: disabling the timer first keeps the demo from completing twice.
        tTimerDemo.Enabled = False
        If m_Annulla Then Exit Sub
        DemoChiudeTransazione()
    End Sub
    ''' <summary>
    ''' Fakes a paid sale: it shows the due amount as paid, turns the label green, blocks the UI for
    ''' 2 seconds, then calls InitSalva without adding a payment row.
    ''' </summary>
    Private Sub DemoChiudeTransazione()
        lblLogPagamento.Visible = True
        lblImportoPagato.Text = lblImportoDaPagare.Text
        lblImportoPagato.Refresh()
        FormChangeColor(Color.Green)
        lblLogPagamento.Text = "°°° VERSIONE DEMO PAGAMENTO OK °°°"
        lblLogPagamento.Refresh()
        System.Threading.Thread.Sleep(2000)
        InitSalva()
    End Sub

    ''' <summary>
    ''' Returns False after showing the error when the connect fails; Load then closes the form. The
    ''' port string is converted to Integer by VB for Connect.
    ''' </summary>
    Public Function cashlogyConfig() As Boolean
        cashlogyConfig = True
        getConfigCashlogy()
        Try
            m_Cashlogy.Connect(m_Cashlogy_ip, m_Cashlogy_port)
            m_Cashlogy_Socket = m_Cashlogy.GetStream()
        Catch ex As Exception
            MsgBoxExt("ERRORE CONNESSIONE CASHLOGY!" & vbNewLine & vbNewLine & Err().Description, False, False, False, Nothing, False, False)
            cashlogyConfig = False
        End Try
    End Function
    Function getConfigCashlogy() As Boolean
        ' Any error here is skipped, so a missing column leaves the current defaults in place.
        On Error Resume Next
        ' Only the first row whose driver is CASHLOGY is used.
        Dim rowsCashlogy() As DataRow = dtTipoPagamenti.Select("driver='CASHLOGY'")
        If rowsCashlogy.Length > 0 Then
            If rowsCashlogy(0)("DriverPosIp").ToString Is Nothing Then
                rowsCashlogy(0)("DriverPosIp") = String.Empty
            End If
            If rowsCashlogy(0)("DriverPosPort").ToString Is Nothing Then
                rowsCashlogy(0)("DriverPosPort") = 0
            End If
            If rowsCashlogy(0)("DriverTerminalId").ToString Is Nothing Then
                rowsCashlogy(0)("DriverTerminalId") = String.Empty
            End If
            If rowsCashlogy(0)("DriverPosIp").ToString <> String.Empty Then
                m_Cashlogy_ip = rowsCashlogy(0)("DriverPosIp").ToString
            End If
            If rowsCashlogy(0)("DriverPosPort").ToString <> String.Empty Then
                ' The port is taken only when it parses to a positive number; otherwise 8092
                ' stays.
                If Val(rowsCashlogy(0)("DriverPosPort").ToString) > 0 Then
                    m_Cashlogy_port = rowsCashlogy(0)("DriverPosPort").ToString
                End If
            End If
            If rowsCashlogy(0)("DriverTerminalId").ToString <> String.Empty Then
                m_Cashlogy_params = rowsCashlogy(0)("DriverTerminalId").ToString
            End If
        End If
    End Function
    Public Function cashlogyInitMachine() As Boolean
        cashlogyInitMachine = True
        Dim myWriteBuffer As [Byte]()
        ' Start-up command; its reply is read by tTimerInitMachine_Tick.
        myWriteBuffer = System.Text.Encoding.UTF8.GetBytes("#I#")
        Try
            m_Cashlogy_Socket.Write(myWriteBuffer, 0, myWriteBuffer.Length)
        Catch ex As Exception
            MsgBoxExt("ERRORE AVVIO CASHLOGY!" & vbNewLine & vbNewLine & Err().Description, False, False, False, Nothing, False, False)
            cashlogyInitMachine = False
        End Try
    End Function
    ''' <summary>
    ''' Turns the amount into cents by dropping the decimal separator from its text, which needs
    ''' exactly two decimals. For example 12.35 becomes "1235", and 0.50 becomes "050" and then
    ''' "0050" after padding to four digits. The rounding in Load always yields a value with two
    ''' decimals.
    ''' </summary>
    Public Function cashlogyCharge(ByVal nTotale As Decimal) As Boolean
        cashlogyCharge = True
        Dim totale As String = String.Empty
        totale = nTotale.ToString
        totale = totale.Replace(",", "")
        totale = totale.Replace(".", "")
        totale = Format(CInt(totale), "0000")
        Dim myWriteBuffer As [Byte]()
        ' The full message is "#C#1#1#", then the amount, then m_Cashlogy_params, e.g.
        ' "#C#1#1#1235" followed by the suffix.
        myWriteBuffer = System.Text.Encoding.UTF8.GetBytes("#C#1#1#" & totale & m_Cashlogy_params)
        Try
            m_Cashlogy_Socket.Write(myWriteBuffer, 0, myWriteBuffer.Length)
        Catch ex As Exception
            MsgBoxExt(Err().Description, True, True, False, Nothing, False, False)
            cashlogyCharge = False
        End Try
    End Function
    Public Function cashlogyAnnulla() As Boolean
        cashlogyAnnulla = True
        Dim myWriteBuffer As [Byte]()
        ' Abort command, sent when the user confirms cancel.
        myWriteBuffer = System.Text.Encoding.UTF8.GetBytes("#!#")
        Try
            ' Returns False without sending when no connection exists, as in demo mode or after a
            ' failed connect.
            If m_Cashlogy_Socket Is Nothing Then Return False
            m_Cashlogy_Socket.Write(myWriteBuffer, 0, myWriteBuffer.Length)
        Catch ex As Exception
            MsgBoxExt(Err().Description, True, True, False, Nothing, False, False)
            cashlogyAnnulla = False
        End Try
    End Function
    ''' <summary>
    ''' Polls for the init reply. The timer is stopped while reading and restarted only when the
    ''' reply has neither the success nor the error marker.
    ''' </summary>
    Private Sub tTimerInitMachine_Tick(sender As Object, e As EventArgs) Handles tTimerInitMachine.Tick
        If m_Cashlogy.Connected Then
            If m_Cashlogy.Available > 0 And m_Cashlogy_Socket.CanRead() = True Then
                tTimerInitMachine.Enabled = False
                Dim myReadBuffer(m_Cashlogy.ReceiveBufferSize) As Byte
                m_Cashlogy_Socket.Read(myReadBuffer, 0, CInt(m_Cashlogy.ReceiveBufferSize))
                m_Cashlogy_result = System.Text.Encoding.ASCII.GetString(myReadBuffer).ToUpper
                ' Matching runs on the upper-cased reply: "#0" without "#ER" is success, and "#ER"
                ' anywhere is failure. Either result sets m_cashlogy_init_machine and a
                ' DialogResult, which ends a form shown with ShowDialog.
                If m_Cashlogy_result.Contains("#0") And Not m_Cashlogy_result.Contains("#ER") Then
                    m_cashlogy_init_machine = True
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                ElseIf m_Cashlogy_result.Contains("#ER") Then
                    MsgBoxExt("Errore init cashology!" & vbNewLine & vbNewLine & m_Cashlogy_result, False, False, False, Nothing, False, False)
                    m_cashlogy_init_machine = False
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Else
                    tTimerInitMachine.Enabled = True
                End If
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Rounds up to a multiple of 0.05. For 12.32 that is 246.4 steps, whose ceiling is 247, giving
    ''' 12.35; 12.30 stays as it is. Errors are skipped.
    ''' </summary>
    Private Function ArrotondaNumeroPerEccesso(ByVal valore As Decimal, Optional ByVal decimali As Integer = 2) As Decimal
        On Error Resume Next
        Return Math.Ceiling(valore / 0.05D) * 0.05D
    End Function
    ''' <summary>
    ''' Looks up a payment type by description or driver and returns the Codice of the first match.
    ''' With no table or no match it returns 1, or 0 when bolDefaultZero is set.
    ''' </summary>
    Private Function getPagamentoByCodice(ByVal sDescPagamento As String, Optional ByVal bolDefaultZero As Boolean = False) As Integer
        Dim nCodicePagamento As Integer = 1
        If bolDefaultZero Then nCodicePagamento = 0
        If dtTipoPagamenti IsNot Nothing Then
            ' Doubles single quotes so the value stays a literal inside the Select filter.
            Dim sFiltro As String = Replace(sDescPagamento, "'", "''")
            Dim drTipoPagamenti() As DataRow = dtTipoPagamenti.Select("descrizione='" & sFiltro & "' OR Driver ='" & sFiltro & "'")
            If drTipoPagamenti.Length > 0 Then
                nCodicePagamento = drTipoPagamenti(0)("Codice").ToString
            End If
        End If
        Return nCodicePagamento
    End Function

End Class
