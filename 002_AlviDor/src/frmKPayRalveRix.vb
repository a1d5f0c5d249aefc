Imports System.Threading
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports ZXing

''' <summary>
''' When the form is shown modally, setting DialogResult to OK or Cancel closes it, and the caller
''' reads that value as the payment outcome.
''' </summary>
Public Class frmKPayRalveRix
    Public m_ValoreDaPagare As Decimal = 0D
    Public m_CodicePagamento As String = String.Empty
    Public m_Resto As Decimal = 0
    Public m_dtPagamenti As New DataTable

    ''' <summary>
    ''' This GUID is created once per form instance and links the QR code URL, the payment request
    ''' in initPay and the status polling to the same transaction.
    ''' </summary>
    Public m_GuidPosDigital As String = Guid.NewGuid.ToString
    ''' <summary>
    ''' Field initializers run in declaration order, so m_GuidPosDigital already holds its value
    ''' when this URL is built.
    ''' </summary>
    Private m_ralverix_url_qrcode_pos As String = "https://www.payportal.example/PosDigitale.aspx?guid=" + m_GuidPosDigital
    Private m_ralverix_url_read_pos As String = "https://www.payportal.example/api/SandStatoTransazione"
    Private Sub frmKPayRalveRix_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ChiudiForm()

        End If

        ' In demo mode, Alt+F12 ends the form as approved without polling, after showing a green
        ' banner for two seconds.
        If m_config_app_demo And e.Alt And e.KeyCode = Keys.F12 Then

            lblLog.Text = "°°° VERSIONE DEMO PAGAMENTO OK °°°"
            lblLog.BackColor = Color.Green
            lblLog.ForeColor = Color.White
            ' Refresh repaints the label right away, because Thread.Sleep then blocks the UI
            ' thread.
            lblLog.Refresh()
            Thread.Sleep(2000)
            DialogResult = DialogResult.OK

        End If
    End Sub

    Private Sub frmKPayRalveRix_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' This puts the form's bottom edge 85 pixels above the bottom edge of the checkout form.
        Me.Top = frmKCheckout.Top + frmKCheckout.Height - Me.Height - 85

        'GESTIONE DEI WAIT INDICATOR
        pIndicator.ProgressColor = m_config_app_backcolor
        lblImportoDaPagare.Text = "€ " + FormatNumber(m_ValoreDaPagare)

        'PREPARA I DATI PER IL PAGAMENTO con QRCODE
        '================
        'APIVERSION 2.0 - 03 2023

        Dim writer As BarcodeWriter = New BarcodeWriter()
        writer.Format = BarcodeFormat.QR_CODE
        writer.Options = New Common.EncodingOptions() With {
        .Width = 400,
        .Height = 400,
        .Margin = 1}

        ' The QR bitmap is 400x400 with a margin of 1 and encodes the portal URL that carries this
        ' form's GUID.
        Dim result = writer.Write(m_ralverix_url_qrcode_pos)
        picImage.BackgroundImage = result

    End Sub

    Private Sub ChiudiForm()
        If MsgBoxExt("Vuoi annullare il pagamento in corso?", False, False, False, Nothing, False, False) = DialogResult.OK Then
            ' If the payment was approved while the confirmation box was open, the OK result is
            ' kept rather than replaced with Cancel.
            If Me.DialogResult = DialogResult.OK Then Exit Sub
            DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ChiudiForm()
    End Sub

    Private Sub tTimer_Tick(sender As Object, e As EventArgs) Handles tTimerInit.Tick
        ' The timer disables itself first, so the payment request goes out on the first tick only.
        tTimerInit.Enabled = False
        initPay()

    End Sub

    Private Sub initPay()
        'PREPARA I DATI PER IL PAGAMENTO con QRCODE
        '================
        'APIVERSION 2.0 - 03 2023

        Dim isSended As Boolean = sendDigitalPayment(m_TableOrder, 0, Nothing, 0, String.Empty, String.Empty, m_GuidPosDigital)
        If isSended = False Then
            ' If the request is not sent, the form closes and polling never starts.
            Close()
        Else
            tTimerPay.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Each tick posts the GUID to the status endpoint and looks for payment_ok, payment_cancel or
    ''' payment_error in the lowercased reply. Any other reply leaves the timer running, so the next
    ''' tick asks again.
    ''' </summary>
    Private Sub tTimerPay_Tick(sender As Object, e As EventArgs) Handles tTimerPay.Tick
        Dim param As New Dictionary(Of String, Object)
        param.Add("guid_pos", m_GuidPosDigital)

        Dim myInfoOrder As String = postDataStringV2(m_ralverix_url_read_pos, param, "POST", "", "")

        If myInfoOrder.ToLower.Contains("payment_ok") Then
            tTimerPay.Enabled = False

            lblDesc.Text = "PAGAMENTO AUTORIZZATO"
            lblDesc.BackColor = Color.Green
            lblDesc.ForeColor = Color.White
            lblDesc.Refresh()

            Thread.Sleep("1000")

            DialogResult = DialogResult.OK
        End If

        ' This check runs separately from the OK check, so a reply that contains both an OK marker
        ' and an error marker ends with Cancel.
        If myInfoOrder.ToLower.Contains("payment_cancel") Or myInfoOrder.ToLower.Contains("payment_error") Then
            tTimerPay.Enabled = False

            lblDesc.Text = "ERRORE PAGAMENTO"
            lblDesc.BackColor = Color.FromArgb(192, 0, 0)
            lblDesc.ForeColor = Color.White
            lblDesc.Refresh()

            Thread.Sleep("1000")

            DialogResult = DialogResult.Cancel
        End If

    End Sub
End Class
