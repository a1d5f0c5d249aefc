' Runs a card payment for m_ValoreDaPagare on a Viva Wallet terminal through its cloud API and
' closes with DialogResult OK on approval or Cancel otherwise. Load picks the live or demo
' endpoints and credentials, and the one-shot tTimerInit then calls initPay. initPay gets an OAuth
' token, posts a sale under a new session GUID and starts tTimerPay. tTimerPay polls that session
' until it has a result. ChiudiForm cancels the wait and, once a session exists, deletes it on the
' server so the terminal stops waiting too.
Imports System.Threading
Public Class frmKPayVivaWallet
    ''' <summary>
    ''' Amount in euros; initPay sends it to the API in cents.
    ''' </summary>
    Public m_ValoreDaPagare As Decimal = 0
    Public m_CodicePagamento As String = String.Empty
    Public m_Resto As Decimal = 0
    Public m_dtPagamenti As DataTable = New DataTable
    Dim m_vivawallet_error_pos As String = String.Empty
    Dim m_vivawallet_pay_result As Boolean = False
    Public m_vivawallet_pay_terminal_id As String = String.Empty
    Public m_vivawallet_pay_terminal_merchant_id As String = String.Empty
    Public m_vivawallet_user As String = String.Empty
    Public m_vivawallet_password As String = String.Empty
    Dim m_vivawallet_url_token As String = "https://accounts.vivapayments.com/connect/token"
    Dim m_vivawallet_url_transactions As String = "https://api.vivapayments.com/ecr/isv/v1/transactions:sale"
    Dim m_vivawallet_url_sessions As String = "https://api.vivapayments.com/ecr/isv/v1/sessions/"
    ''' <summary>
    ''' Same base as the sessions URL; ChiudiForm adds the session GUID and sends it with DELETE to
    ''' abort the sale.
    ''' </summary>
    Dim m_vivawallet_url_sessions_abort As String = "https://api.vivapayments.com/ecr/isv/v1/sessions/"
    ''' <summary>
    ''' Session GUID, empty until initPay has a token; ChiudiForm only calls the abort endpoint when
    ''' both this and the register id are set.
    ''' </summary>
    Dim m_vivawallet_guid As String = String.Empty
    Dim m_vivawallet_register_id As String = String.Empty
    ''' <summary>
    ''' Bearer token from initPay, reused by the polling and abort calls.
    ''' </summary>
    Dim oToken As oVivaToken
    Private Sub frmKPayMyPos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then ChiudiForm()
        ' The demo shortcut checks the configured merchant id, not the field that Load overwrites
        ' in demo mode, and forces an approved result after two seconds.
        If e.Alt And e.KeyCode = Keys.F12 AndAlso m_config_pay_vivawallet_merchant_id.ToUpper = "DEMO" Then
            lblLog.Text = "°°° VERSIONE DEMO PAGAMENTO OK °°°"
            lblLog.BackColor = Color.Green
            lblLog.ForeColor = Color.White
            lblLog.Refresh()
            Threading.Thread.Sleep(2000)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub
    Private Sub frmKPayMyPos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Places the form so its bottom edge sits 85 pixels above the bottom of the checkout form.
        Me.Top = frmKCheckout.Top + frmKCheckout.Height - Me.Height - 85
        pIndicator.ProgressColor = m_config_app_backcolor
        lblImportoDaPagare.Text = "€ " & FormatNumber(m_ValoreDaPagare)
        lblDisplayPos.Text = lblImportoDaPagare.Text
        m_vivawallet_user = m_config_pay_vivawallet_client_id
        m_vivawallet_password = m_config_pay_vivawallet_client_secret
        m_vivawallet_pay_terminal_id = m_config_pay_vivawallet_terminal_id
        m_vivawallet_pay_terminal_merchant_id = m_config_pay_vivawallet_merchant_id
        ' A merchant id of DEMO, in any case, switches all four endpoints to the demo hosts and
        ' swaps in the demo merchant and client credentials.
        If m_vivawallet_pay_terminal_merchant_id.ToUpper = "DEMO" Then
            m_vivawallet_url_token = "https://demo-accounts.vivapayments.com/connect/token"
            m_vivawallet_url_transactions = "https://demo-api.vivapayments.com/ecr/isv/v1/transactions:sale"
            m_vivawallet_url_sessions = "https://demo-api.vivapayments.com/ecr/isv/v1/sessions/"
            m_vivawallet_url_sessions_abort = "https://demo-api.vivapayments.com/ecr/isv/v1/sessions/"
            m_vivawallet_pay_terminal_merchant_id = "YOUR_VIVAWALLET_DEMO_MERCHANT_ID"
            m_vivawallet_user = "YOUR_VIVAWALLET_DEMO_CLIENT_ID"
            m_vivawallet_password = "YOUR_VIVAWALLET_DEMO_CLIENT_SECRET"
        End If
    End Sub
    ''' <summary>
    ''' Counts back-button presses; the form only asks to close on every third press.
    ''' </summary>
    Dim j As Integer
    Private Sub btnHome_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        j += 1
        ' Presses 1 and 2 just return; press 3 resets the count to 0 and calls ChiudiForm.
        If j < 3 Then Exit Sub
        j = 0
        ChiudiForm()
    End Sub
    Private Sub ChiudiForm()
        If MsgBoxExt("Vuoi annullare l'operazione in corso?" & vbCrLf & vbCrLf & "Premi il tasto annulla (X rossa) sul pos!", False, False, False, Color.Empty, False, False) = Windows.Forms.DialogResult.OK Then
            ' A payment already approved, with DialogResult OK, is never turned into a cancel.
            If Me.DialogResult = Windows.Forms.DialogResult.OK Then Exit Sub
            ' Polling stops before the abort call so a late tick cannot overwrite the Cancel
            ' result.
            tTimerPay.Enabled = False
            If m_vivawallet_guid <> String.Empty And m_vivawallet_register_id <> String.Empty Then
                Dim strRes As String = postDataStringV2(m_vivawallet_url_sessions_abort & m_vivawallet_guid & "?cashRegisterId=" & m_vivawallet_register_id, Nothing, "DELETE", oToken.access_token, "")
                ' The abort reply is compared case-insensitively with OK; any other text is shown
                ' as an error, but the form is still cancelled.
                If strRes.ToUpper <> "OK" Then MsgBox(strRes, MsgBoxStyle.Critical)
            End If
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ChiudiForm()
    End Sub

    Private Sub tTimer_Tick(sender As Object, e As EventArgs) Handles tTimerInit.Tick
        ' Disabled first so initPay runs only once.
        tTimerInit.Enabled = False
        initPay()
    End Sub
    Private Sub initPay()
        ' Client credentials are passed as id:secret to get the token. If the token comes back
        ' empty, nothing else happens and the form stays open with no polling.
        Dim strRes As String = postDataStringVivaToken(m_vivawallet_url_token, Nothing, "POST", "", m_vivawallet_user & ":" & m_vivawallet_password)
        oToken = Newtonsoft.Json.JsonConvert.DeserializeObject(Of oVivaToken)(strRes)
        If oToken.access_token <> String.Empty Then
            ' Each attempt uses fresh GUIDs for both the session and the cash register id, so
            ' polling and abort refer only to this sale.
            m_vivawallet_guid = Guid.NewGuid.ToString
            m_vivawallet_register_id = Guid.NewGuid.ToString
            Dim myobj As New oVivaPay
            myobj.sessionId = m_vivawallet_guid
            myobj.terminalId = m_vivawallet_pay_terminal_id
            myobj.cashRegisterId = m_vivawallet_register_id
            ' Converted to cents, for example 12.34 becomes 1234.
            myobj.amount = m_ValoreDaPagare * 100
            ' ISO 4217 numeric code for the euro.
            myobj.currencyCode = "978"
            myobj.merchantReference = "Ralverix Document"
            myobj.customerTrns = Nothing
            myobj.preauth = False
            myobj.maxInstalments = 0
            myobj.tipAmount = 0
            myobj.showReceipt = False
            Dim myisvDetail As New IsvDetails
            ' One thousandth of the cent amount, stored in an Integer property, so Visual Basic
            ' rounds it. For 1234 cents this gives 1.234, which is sent as 1.
            myisvDetail.amount = m_ValoreDaPagare * 100 * 0.001D
            myisvDetail.merchantId = m_vivawallet_pay_terminal_merchant_id
            myisvDetail.terminalMerchantId = m_vivawallet_pay_terminal_merchant_id
            myobj.isvDetails = myisvDetail
            'POST v1/transactions:sale
            Dim strRes2 As String = postDataStringV2(m_vivawallet_url_transactions, myobj, "POST", oToken.access_token, "")
            ' An empty reply is taken as success here. Any other text is an error and closes the form.
            If strRes2 = String.Empty Then
                tTimerPay.Enabled = True
            Else
                ' The literal reply error closes the form without a message box.
                If strRes2 <> "error" Then MsgBox(strRes2, MsgBoxStyle.Critical)
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
        End If
    End Sub
    Private Sub tTimerPay_Tick(sender As Object, e As EventArgs) Handles tTimerPay.Tick
        ' Polls the session status by its GUID on every tick.
        Dim strRes As String = postDataStringV2(m_vivawallet_url_sessions & m_vivawallet_guid, Nothing, "GET", oToken.access_token, "")
        Dim objRes As oVivaResult = Newtonsoft.Json.JsonConvert.DeserializeObject(Of oVivaResult)(strRes)
        ' A reply containing detail means the session has no result yet, so polling goes on. The
        ' reply was already deserialized, but objRes is only read once this check passes.
        If strRes.Contains("detail") Then Exit Sub
        ' Any other reply is final: polling stops and success alone decides OK or Cancel.
        tTimerPay.Enabled = False
        If objRes.success = True Then
            lblDesc.Text = "TRANSAZIONE AUTORIZZATA"
            lblDesc.BackColor = Color.Green
            lblDesc.ForeColor = Color.White
            lblDesc.Refresh()
            Threading.Thread.Sleep("250")
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            lblDesc.Text = "ERRORE TRANSAZIONE"
            lblDesc.BackColor = Color.FromArgb(192, 0, 0)
            lblDesc.ForeColor = Color.White
            lblDesc.Refresh()
            Threading.Thread.Sleep("1000")
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

    End Sub
    ''' <summary>
    ''' Token reply from the token endpoint. Newtonsoft matches these property names to the JSON
    ''' fields.
    ''' </summary>
    Public Class oVivaToken
        Public Property access_token As String
        Public Property expires_in As Integer
        Public Property token_type As String
        Public Property scope As String
    End Class
    ''' <summary>
    ''' Amount and merchant data sent with the sale and read back in the session result.
    ''' </summary>
    Public Class IsvDetails
        Public Property amount As Integer
        Public Property terminalMerchantId As String
        Public Property merchantId As String
    End Class
    ''' <summary>
    ''' Request body for the sale call, built in initPay and serialized to JSON.
    ''' </summary>
    Public Class oVivaPay
        Public Property sessionId As String
        Public Property terminalId As String
        Public Property cashRegisterId As String
        Public Property amount As Integer
        Public Property currencyCode As String
        Public Property merchantReference As String
        Public Property customerTrns As String
        Public Property preauth As Boolean
        Public Property maxInstalments As Integer
        Public Property tipAmount As Integer
        Public Property showReceipt As Boolean
        Public Property isvDetails As IsvDetails
    End Class
    ''' <summary>
    ''' Session status reply read by tTimerPay_Tick. Only success is read there.
    ''' </summary>
    Public Class oVivaResult
        Public Property sessionId As String
        Public Property terminalId As String
        Public Property cashRegisterId As String
        Public Property amount As Integer
        Public Property currencyCode As String
        Public Property merchantReference As String
        Public Property customerTrns As Object
        Public Property showReceipt As Boolean
        Public Property showTransactionResult As Object
        Public Property tipAmount As Integer
        Public Property success As Boolean
        Public Property eventId As Integer
        Public Property authorizationId As Object
        Public Property transactionId As Object
        Public Property transactionTypeId As Object
        Public Property retrievalReferenceNumber As Object
        Public Property panEntryMode As String
        Public Property applicationLabel As Object
        Public Property aid As Object
        Public Property primaryAccountNumberMasked As Object
        Public Property transactionDateTime As Object
        Public Property abortOperation As Boolean
        Public Property abortAckTime As Object
        Public Property abortSuccess As Object
        Public Property loyaltyInfo As Object
        Public Property verificationMethod As Object
        Public Property tid As String
        Public Property shortOrderCode As String
        Public Property installments As Object
        Public Property message As String
        Public Property preauth As Boolean
        Public Property referenceNumber As Object
        Public Property orderCode As String
        Public Property isvDetails As IsvDetails
        Public Property aadeTransactionId As Object
        Public Property aadeResultCommand As Object
        Public Property dccDetails As Object
        Public Property surchargeAmount As Object
    End Class

End Class
