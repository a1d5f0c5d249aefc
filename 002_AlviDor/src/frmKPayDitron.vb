' Takes a cash payment through an automatic cash machine reached over HTTP, with a user:password
' string passed to mdlMain.postDataStringV2 on every call. On load it creates a payment for
' m_ValoreDaPagare with POST /pay, keeps the returned token, starts the payment with /beginPayment
' and enables tTimerPay; if any step fails the form closes. Each poll reads the payment status by
' token and shows the amount paid. On TERMINATED with SUCCESS it records change and the amount not
' dispensed, then hands off to the print form, and the form returns OK. ABORTED or ERROR, or a
' confirmed cancel, deletes the payment and returns Cancel, while demo mode makes no requests and
' simulates a completed payment.
Imports System.Threading

Public Class frmKPayDitron

    ''' <summary>
    ''' Default host:port, used unless m_config_pay_ditron_ip is set in Load.
    ''' </summary>
    Private m_ditron_ip As String = "127.0.0.1:7409"
    ''' <summary>
    ''' Built once from the initial host; Load rebuilds it after replacing the host, so both must
    ''' stay in step.
    ''' </summary>
    Private m_ditron_url As String = "http://" & m_ditron_ip
    Private m_ditron_result As String = ""
    ''' <summary>
    ''' Empty until POST /pay answers SUCCESS; polling and cancelling both send this value.
    ''' </summary>
    Private m_ditron_current_token As String = ""
    Private m_ditron_logged As Boolean = False
    Private m_ditron_user As String = "pin"
    Private m_ditron_password As String = "0000"
    ''' <summary>
    ''' Holds only the latest response text, overwritten by each call that writes it.
    ''' </summary>
    Public m_ditron_log As String = ""

    ''' <summary>
    ''' Set by the caller before the form is shown; zero or negative values make Load close the form
    ''' without contacting the machine.
    ''' </summary>
    Public m_ValoreDaPagare As Decimal = 0
    Dim m_FirstOpen As Object = True
    Dim m_ValoreSaldato As Decimal = 0
    Dim m_Resto As Decimal = 0

    ''' <summary>
    ''' Copied from the machine's notDispensed on success and passed on to the print form.
    ''' </summary>
    Dim m_RestoNonErogato As Decimal = 0
    Dim m_IDTavoloSelezionato As Long = 0
    Dim m_ProgressivoGiornaliero As Long = 0

    ''' <summary>
    ''' Set once the payment is cancelled, so a pending demo tick does not complete it.
    ''' </summary>
    Private m_Annulla As Boolean = False
    ''' <summary>
    ''' Gets its columns and one row only when the customer paid more than was due.
    ''' </summary>
    Private m_dtPagamenti As New DataTable()

    ''' <summary>
    ''' JSON answer to POST and DELETE on /pay; only token and resDescription are read, with
    ''' resDescription compared to SUCCESS.
    ''' </summary>
    Public Class ditron_result_invio
        Public Property token() As String
        Public Property transactionStatus() As String
        Public Property resCode() As Integer
        Public Property resDescription() As String
    End Class

    Public Class PaymentDetails
        Public Property status() As String
        Public Property amount() As Integer
        Public Property not_returned() As Integer
        Public Property inserted() As Integer
        Public Property rest() As Integer
    End Class

    ''' <summary>
    ''' JSON answer to the status GET; amounts arrive as Double and are converted to Decimal before
    ''' they are compared or shown.
    ''' </summary>
    Public Class ditron_result_payment
        Public Property description() As String
        Public Property dispensed() As Double
        Public Property notDispensed() As Double
        Public Property paid() As Double
        Public Property toBePaid() As Double
        Public Property estimatedNotDispensed() As Double
        Public Property toDispense() As Double
        Public Property transactionType() As String
        Public Property transactionStatus() As String
        Public Property resCode() As Integer
        Public Property resDescription() As String
    End Class

    Private Sub frmKPayDitron_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        ' Alt+F12 completes the payment only in demo mode and has no effect otherwise.
        If e.Alt And e.KeyCode = Keys.F12 Then
            ' fai finta di aver pagato 
            If m_config_app_demo = True Then
                DemoChiudeTransazione()
            End If
        End If

        ' Escape goes through the same confirm-and-cancel path as the two buttons.
        If e.KeyCode = Keys.Escape Then
            btnChiudi_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub frmKPayDitron_Load(sender As Object, e As EventArgs) Handles Me.Load

        setLanguage()
        ' Bottom edge is aligned 85 pixels above the bottom of frmKCheckout's default instance.
        Me.Top = (frmKCheckout.Top + frmKCheckout.Height - Me.Height) - 85
        lblImportoDaPagare.Text = "€ " & FormatNumber(m_ValoreDaPagare, -1)

        ' In demo mode no HTTP request is made; tTimerDemo completes the payment after its
        ' interval.
        If m_config_app_demo = True Then
            tTimerDemo.Enabled = True
        Else
            tTimerDemo.Enabled = False
            If m_config_pay_ditron_ip <> String.Empty Then
                m_ditron_ip = m_config_pay_ditron_ip
            End If
            If m_ditron_ip = String.Empty Then
                MsgBox("Attenzione, errore configurazione ip!", vbCritical)
                Me.Close()
            Else
                m_ditron_url = "http://" & m_ditron_ip

                ' The form is shown and painted before the blocking HTTP calls below, so the
                ' amount is visible while Load waits.
                Me.Visible = True
                Me.Refresh()

                If m_ValoreDaPagare > 0 Then
                    If ditronScontrino(m_ValoreDaPagare) = True Then
                        tTimerAnimazione.Enabled = True
                    Else
                        Me.Close()
                    End If
                Else
                    MsgBox("Attenzione, importo non valido!", vbCritical)
                    Me.Close()
                End If
            End If
        End If

    End Sub

    Private Sub setLanguage()
        Dim sKeyLang As String = ""

        sKeyLang = "pay_importo_da_pagare" : getTextLanguage(sKeyLang, lblCaptionImportoPagare.Text)
        sKeyLang = "pay_importo_versato" : getTextLanguage(sKeyLang, lblCaptionImportoVersato.Text)

        sKeyLang = "pay_controlla_display" : getTextLanguage(sKeyLang, lblDisplay.Text)
        sKeyLang = "pay_effettua_pagamento" : getTextLanguage(sKeyLang, lblLogPagamento.Text)
        sKeyLang = "torna_indietro" : getTextLanguage(sKeyLang, btnBack.Text)

    End Sub

    Private Sub btnChiudi_Click(sender As Object, e As EventArgs) Handles btnBack.Click, btnClose.Click
        Dim sMessage As String = Nothing

        sMessage = getTextLanguage("pay_vuoi_annullare", sMessage)
        ' A completed payment (DialogResult already OK) cannot be cancelled; if the machine
        ' refuses the cancel, the form stays open and polling continues.
        If MsgBoxExt(sMessage, False, False, False, Nothing, False, False) = DialogResult.OK Then
            If Me.DialogResult = DialogResult.OK Then Exit Sub
            If ditronAnnullaScontrino(m_ditron_current_token) = True Then
                m_Annulla = True
                ' Setting DialogResult closes the modal form.
                DialogResult = DialogResult.Cancel
            End If
        End If
    End Sub

    Private Sub FormChangeColor(ByVal oColor As Color)
        lblLogPagamento.BackColor = oColor
        lblLogPagamento.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' All timers stop before the print dialog opens, so no polling, blinking or demo tick runs behind it.
    ''' This form returns OK whatever the print dialog returns.
    ''' </summary>
    Private Sub InitSalva()
        Me.Cursor = Cursors.WaitCursor
        tTimerPay.Enabled = False
        tTimerAnimazione.Enabled = False
        tTimerDemo.Enabled = False
        ' Fields are set on the print form's default instance; disposing it afterwards means the
        ' next access gets a fresh instance.
        frmKPayPrint.m_CodicePagamento = 1
        frmKPayPrint.m_CodicePagamentoRT = 1
        getPagamentoByXML("cassa_automatica")
        frmKPayPrint.m_ValoreDaPagare = FormatNumber(m_ValoreDaPagare, 2)
        frmKPayPrint.m_RestoNonErogato = m_RestoNonErogato
        Dim oResult As DialogResult = frmKPayPrint.ShowDialog(Me)
        frmKPayPrint.Dispose()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub tTimerAnimazione_Tick(sender As Object, e As EventArgs) Handles tTimerAnimazione.Tick

        ' Alternates the text between Teal and Black on each tick; any other colour becomes Teal
        ' first.
        If lblLogPagamento.ForeColor = Color.Teal Then
            lblLogPagamento.ForeColor = Color.Black : lblLogPagamento.Refresh()
        Else
            lblLogPagamento.ForeColor = Color.Teal : lblLogPagamento.Refresh()
        End If

    End Sub

    Private Sub tTimerDemo_Tick(sender As Object, e As EventArgs) Handles tTimerDemo.Tick
        ' Disabled first so the demo completion runs only once.
        tTimerDemo.Enabled = False
        If m_Annulla = False Then
            DemoChiudeTransazione()
        End If
    End Sub

    Private Sub DemoChiudeTransazione()
        lblLogPagamento.Visible = True
        lblImportoPagato.Text = lblImportoDaPagare.Text : lblImportoPagato.Refresh()
        FormChangeColor(Color.Green)
        lblLogPagamento.Text = "°°° VERSIONE DEMO PAGAMENTO OK °°°" : lblLogPagamento.Refresh()
        ' Blocks the UI thread for two seconds so the demo message is seen before the print
        ' dialog.
        Thread.Sleep(2000)
        InitSalva()
    End Sub

    Public Function ditronScontrino(ByVal nValue As Decimal) As Boolean
        Dim parameters As New Dictionary(Of String, String)()
        Dim responseString As String = String.Empty
        ' Two decimals without digit grouping, then the decimal comma becomes a dot: 12.5 formats
        ' as "12,50" under a comma culture and is sent as "12.50".
        Dim sImporto As String = FormatNumber(nValue, 2, TriState.UseDefault, TriState.UseDefault, TriState.False)

        sImporto = sImporto.Replace(",", ".")
        Dim userPass As String = m_ditron_user + ":" + m_ditron_password
        parameters = New Dictionary(Of String, String)()
        parameters.Add("toBePaid", sImporto)
        parameters.Add("description", "RALVERIX PAY")
        responseString = mdlMain.postDataStringV2(m_ditron_url & "/pay", parameters, "POST", String.Empty, userPass)
        ' postDataStringV2 returns the literal "error" when the request fails.
        If responseString = "error" Then
            MsgBox("Attenzione, errore invio transazione!", vbCritical)
            Return False
        End If
        Dim ditronResultInvio As ditron_result_invio = Newtonsoft.Json.JsonConvert.DeserializeObject(Of ditron_result_invio)(responseString)
        If ditronResultInvio Is Nothing Then
            MsgBox("Attenzione, errore invio transazione!", vbCritical)
            Return False
        End If
        If ditronResultInvio.resDescription.ToUpper() = "SUCCESS" Then
            m_ditron_current_token = ditronResultInvio.token
            parameters = New Dictionary(Of String, String)()
            parameters.Add("token", m_ditron_current_token)
            ' Starts the payment on the machine; this response replaces the first one, so
            ' m_ditron_log ends up holding it.
            responseString = mdlMain.postDataStringV2(m_ditron_url & "/beginPayment", parameters, "POST", String.Empty, userPass)

            If responseString = "error" Then
                ' Deletes the payment just created so the machine is not left with it open; the
                ' cancel result is ignored and False makes Load close the form.
                ditronAnnullaScontrino(m_ditron_current_token)
                Return False
            End If

            ' With an empty token, True is still returned and the label starts blinking, but no
            ' status polling starts.
            If ditronResultInvio.token <> String.Empty Then
                tTimerPay.Enabled = True
            End If
        Else
            MsgBox("Attenzione, errore invio transazione!", vbCritical)
            Return False
        End If

        m_ditron_log = responseString & vbCrLf


        Return True

    End Function

    Public Function ditronAnnullaScontrino(sId As String) As Boolean
        Dim parameters As New Dictionary(Of String, String)()
        Dim responseString As String = String.Empty
        Dim userPass As String = m_ditron_user + ":" + m_ditron_password

        ' With no token nothing is sent, and the function returns True, so callers close the
        ' form. With a token it returns True only when the machine answers SUCCESS.
        Dim sSuccess As Boolean = True
        ' annullo solo se ho inviato 
        If m_ditron_current_token = String.Empty Then
            ' do nothing....
        Else
            parameters = New Dictionary(Of String, String)()
            parameters.Add("token", m_ditron_current_token)

            ' Cancelling is a DELETE on the same /pay endpoint used to create the payment,
            ' identified by the stored token.
            responseString = mdlMain.postDataStringV2(m_ditron_url & "/pay", parameters, "DELETE", String.Empty, userPass)
            Dim ditronResultInvio As ditron_result_invio = Newtonsoft.Json.JsonConvert.DeserializeObject(Of ditron_result_invio)(responseString)
            ' Null-safe and case-insensitive, so a missing or unparsable answer counts as failure.
            sSuccess = ditronResultInvio IsNot Nothing AndAlso String.Equals(ditronResultInvio.resDescription, "SUCCESS", StringComparison.OrdinalIgnoreCase)

            m_ditron_log = responseString & vbCrLf
        End If
        Return sSuccess

    End Function

    Private Sub tTimerPay_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tTimerPay.Tick
        ' Fixed at 1; it becomes the Codice of the single change row.
        Dim iCount As Integer = 1
        Dim parameters As New Dictionary(Of String, String)()
        Dim responseString As String = String.Empty


        ' Any exception skips to the next statement; a failed parse leaves ditronResultPayment
        ' Nothing, and the branch below retries on the next tick.
        On Error Resume Next

        ' Off while the HTTP call runs so ticks cannot overlap; it is turned back on for retries
        ' and left off on terminal outcomes.
        tTimerPay.Enabled = False

        Dim userPass As String = m_ditron_user & ":" & m_ditron_password
        ' GET with the token in the query string and no body.
        responseString = mdlMain.postDataStringV2(m_ditron_url & "/pay?" + "token=" & m_ditron_current_token, Nothing, "GET", "", userPass)
        Dim ditronResultPayment As ditron_result_payment = Newtonsoft.Json.JsonConvert.DeserializeObject(Of ditron_result_payment)(responseString)
        If ditronResultPayment Is Nothing Then
            tTimerPay.Enabled = True
            Exit Sub
        End If
        Dim nToBePaid As Decimal = New Decimal(ditronResultPayment.toBePaid)
        Dim nPaid As Decimal = New Decimal(ditronResultPayment.paid)

        lblImportoPagato.Text = "€ " & FormatNumber(nPaid, 2) : lblImportoPagato.Refresh()

        ' TERMINATED without SUCCESS falls through to the checks below and, unless they match,
        ' polling continues.
        If ditronResultPayment.transactionStatus = "TERMINATED" Then
            If String.Equals(ditronResultPayment.resDescription, "SUCCESS", StringComparison.OrdinalIgnoreCase) Then
                lblLogPagamento.Visible = True
                lblLogPagamento.Text = "°°° TRANSAZIONE CONCLUSA °°°" : lblLogPagamento.Refresh()
                Thread.Sleep(500)
                ' ======================================================================================================
                ' ======================================================================================================
                ' gestione resto ed importo pagato
                ' se è maggiore, gestisce il resto

                If nPaid > nToBePaid Then
                    m_dtPagamenti.Columns.Add("Codice", Type.GetType("System.String"))
                    m_dtPagamenti.Columns.Add("Totale", Type.GetType("System.Decimal"))
                    m_dtPagamenti.Columns.Add("Resto", Type.GetType("System.Decimal"))
                    m_dtPagamenti.Rows.Add(iCount, FormatNumber(nPaid, 2), FormatNumber(nPaid - nToBePaid, 2))
                End If

                ' ======================================================================================================
                ' ======================================================================================================
                m_RestoNonErogato = New Decimal(ditronResultPayment.notDispensed)
                ' InitSalva stops every timer and sets OK; Exit Sub keeps tTimerPay from being
                ' re-enabled below.
                InitSalva()
                Exit Sub
            End If
        End If

        ' Exact, case-sensitive status comparison, unlike the resDescription checks.
        If ditronResultPayment.transactionStatus = "ABORTED" Or ditronResultPayment.transactionStatus = "ERROR" Then
            lblLogPagamento.Visible = True
            lblLogPagamento.ForeColor = Color.Red
            lblLogPagamento.Text = "ATTENZIONE PAGAMENTO ANNULLATO" : lblLogPagamento.Refresh()
            System.Threading.Thread.Sleep(2500)
            ' The machine has ended the payment itself, so the form closes with Cancel whatever the
            ' cancel call answers.
            ditronAnnullaScontrino(m_ditron_current_token)
            m_Annulla = True
            ' Leaves tTimerPay disabled, so polling ends as the form closes.
            DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

        ' Any other status means the payment is still running, so the next tick polls again.
        tTimerPay.Enabled = True

    End Sub

End Class
