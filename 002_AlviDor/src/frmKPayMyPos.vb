Imports myPOS

''' <summary>
''' Runs one card payment of m_ValoreDaPagare on a myPOS terminal and reports the outcome through
''' the form's DialogResult. On load it subscribes to the terminal's events, checks the terminal's
''' status and starts the purchase. The terminal's callbacks reach the UI through BeginInvoke. The
''' final SALE result sets OK or Cancel. Escape, the close button or three clicks on the back button
''' ask the user before cancelling, and a demo configuration can simulate approval with Alt+F12.
''' </summary>
Public Class frmKPayMyPos
    Private m_ErrorPos As String = String.Empty
    Private m_PayResult As Boolean = False

    ''' <summary>
    ''' Amount the caller sets before the form loads; it is shown in the euro labels and passed to
    ''' the terminal as a Double.
    ''' </summary>
    Public m_ValoreDaPagare As Decimal = 0


    Private Sub frmKPayMyPos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'ESCAPE PER USCIRE
        If e.KeyCode = Keys.Escape Then
            Me.ChiudiForm()
        End If

        'Controllo se premuto il tasto ALT + F12 nello stesso momento
        If m_config_app_demo And e.Alt = True And e.KeyCode = Keys.F12 Then
            ' Refresh is needed before Sleep because the blocked UI thread would not repaint the
            ' label during the two-second pause.
            lblLog.Text = "°°° VERSIONE DEMO PAGAMENTO OK °°°"
            lblLog.BackColor = Color.Green
            lblLog.ForeColor = Color.White
            lblLog.Refresh()
            Threading.Thread.Sleep(2000)
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub frmKPayMyPos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'SETTA UNA POSIZIONE SOPRA LA TOOLBAR
        Me.Top = CInt((Me.Owner.Top + Me.Owner.Height) - Me.Height) - 85

        pIndicator.ProgressColor = m_config_app_backcolor

        lblImportoDaPagare.Text = "€ " & FormatNumber(m_ValoreDaPagare)
        lblDisplayPos.Text = lblImportoDaPagare.Text

        'GESTIONE TIMER ANIMAZIONE
        Me.tTimerAnimazione.Enabled = True


        'EVENTI POS TERMINALE
        AddHandler myPos.ProcessingFinished, AddressOf myProcessPOS
        ' Both the receipt-data and card-detected events only change the label; the final result
        ' arrives through ProcessingFinished.
        AddHandler myPos.onApprovalGetReceiptData, AddressOf myOnApprovalPOS
        AddHandler myPos.onCardDetected, AddressOf myOnApprovalPOS

        ' The handlers are registered first, so events raised by the purchase are caught.
        Me.myPOSInitPay()
    End Sub

#Region "MYPOS TERMINAL UTILIZZATO COME CARD READER"

    Public Function myPOSInitPay() As Boolean
        Dim ResInizializzazionePos = True

        myPos.SetLanguage(Language.Italian)
        myPos.SetCOMTimeout(2500)
        myPos.isFixedPinpad = True
        myPos.SetReceiptMode(ReceiptMode.CustomerAndMerchandDuplicate)

        ' Only an offline terminal is initialized on the configured COM port, and a busy one only
        ' triggers a warning; the purchase is started in every case.
        Dim result = myPos.GetStatus()
        If result = RequestResult.TerminalOffline Then
            Dim initResult = myPos.Initialize(m_config_pay_mypos_com)
        End If

        If result = RequestResult.Occupied Then
            MsgBoxExt("Attenzione, il myPOS risulta in uno stato occupato!")
        End If
        ' The purchase starts once the terminal is ready; its outcome comes back as a SALE result.
        Me.InitPay()

        Return ResInizializzazionePos
    End Function

    Public Function myProcessPOS(r As ProcessingResult)
        ' myPos outlives this form: a closed form ignores the terminal's later events.
        If IsDisposed Then Return False
        ' Stores the result in the shared myPosStatus, which SetStatus reads after it is
        ' marshalled to the UI thread.
        myPosStatus = r

        If r.Method = Method.SALE Then
            Me.SetStatus()
        End If

        Return True
    End Function

    Public Function myOnApprovalPOS()
        If IsDisposed Then Return False
        Me.SetLabelAutorizzazione()
        Return True
    End Function


#End Region

#Region "PAGAMENTO"

    Private Sub InitPay()
        ' Terminal callbacks arrive off the UI thread, so the call is re-posted through
        ' BeginInvoke; the other label methods follow the same pattern.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(AddressOf InitPay))
        Else
            Dim purchas As Double = m_ValoreDaPagare
            Dim result As RequestResult = myPos.Purchase(purchas, Currencies.EUR, "AlviDor")
        End If

    End Sub

    'MOSTRO L'ESITO DELLA TRANSAZIONE E CHIUDO IL FORM
    Private Sub SetStatus()
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(AddressOf SetStatus))
        Else
            ' Any status other than SUCCESS counts as failure. Setting DialogResult ends the
            ' dialog once the message has been shown.
            If myPosStatus.Status <> TransactionStatus.SUCCESS Then
                lblLog.Text = "ERRORE TRANSAZIONE RIPROVARE"
                lblLog.BackColor = Color.Red
                lblLog.ForeColor = Color.White
                lblLog.Refresh()
                Threading.Thread.Sleep("2500")
                Me.DialogResult = DialogResult.Cancel
            Else
                lblLog.Text = "TRANSAZIONE AUTORIZZATA"
                lblLog.BackColor = Color.Green
                lblLog.ForeColor = Color.White
                lblLog.Refresh()
                Threading.Thread.Sleep("1000")
                Me.DialogResult = DialogResult.OK
            End If
        End If
    End Sub

    'MOSTRO CHE L'AUTORIZZAZIONE AL PAGAMENTO E' IN CORSO
    Private Sub SetLabelAutorizzazione()
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(AddressOf SetLabelAutorizzazione))
        Else
            lblLog.Text = "AUTORIZZAZIONE IN CORSO"
        End If
    End Sub


#End Region

    'GESTIONE ANIMAZIONE TESTO
    Private Sub tTimerAnimazione_Tick(sender As Object, e As EventArgs) Handles tTimerAnimazione.Tick
        ' Each tick swaps Teal and Black to make the status text blink.
        If lblLog.ForeColor = Color.Teal Then
            lblLog.ForeColor = Color.Black
            lblLog.Refresh()
        Else
            lblLog.ForeColor = Color.Teal
            lblLog.Refresh()
        End If
    End Sub


    Private Sub btnHome_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        ' Static keeps the count between clicks: clicks one and two do nothing, the third opens
        ' the prompt and resets the count.
        Static k As Integer
        k = k + 1
        If Not (k < 3) Then
            k = 0
            'CHIUDO IL FORM PER AVVIARE DI NUOVO IL PROGRAMMA
            ChiudiForm()
        End If
    End Sub


    Private Sub ChiudiForm()
        Dim vRet As DialogResult = MsgBoxExt("Vuoi annullare l'operazione in corso?" & vbCrLf & vbCrLf &
                                             "Premi il tasto annulla (X rossa) sul pos!")
        If vRet = DialogResult.OK Then
            ' Keeps an already approved payment from being turned into a cancellation.
            If Me.DialogResult = DialogResult.OK Then Exit Sub
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ChiudiForm()
    End Sub
End Class
