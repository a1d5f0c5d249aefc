' Drives a cash payment on a self-cash machine reached over HTTP at the configured IP, then hands
' the finished sale to frmKPayPrint. On load the form logs in (tipo 40) and sends the amount in
' cents (tipo 1). It keeps the returned transaction id, and tTimerPay polls the status (tipo 2)
' with that id until the machine reports either a completed payment or change it could not return.
' A completed payment goes straight to InitSalva. Unreturned change goes there only after the
' machine accepts a type 1 cancel. InitSalva stops the three timers, runs the print dialog and
' closes the form with OK. The close buttons and Escape instead send a cancel (tipo 3) and close
' with Cancel only if the machine accepts it. In demo mode Load sends nothing, and a one-shot
' timer or Alt+F12 completes the sale. All requests run synchronously on the UI thread.
Imports System.Security.Cryptography
Imports System.Data.Common
Imports System.Math
Imports Newtonsoft.Json

Public Class frmKPayVNE
    'ALT + F12    'SIMULA ESECUZIONE SCRIVIANIA
    Dim m_vne_ip As String = ""
    ''' <summary>
    ''' The initializer runs while m_vne_ip is still empty, so this URL has no host; Load rebuilds
    ''' it from the configured IP before the first request.
    ''' </summary>
    Dim m_vne_url As String = "http://" & m_vne_ip & "/selfcashapi/"
    Dim m_vne_result As String = ""
    ''' <summary>
    ''' Transaction id returned by the tipo 1 request; both the poll and the cancel send it, and it
    ''' stays empty in demo mode or when no transaction was accepted.
    ''' </summary>
    Dim m_vne_current_id As String = ""
    ''' <summary>
    ''' Set true by any non-empty login answer; a logout call returns at once while it is false.
    ''' </summary>
    Dim m_vne_logged As Boolean = False
    Dim m_vne_user As String = "admin"
    Dim m_vne_password As String = ""
    ''' <summary>
    ''' Holds only the raw answer of the most recent request, since every request overwrites it.
    ''' </summary>
    Public m_vne_log As String = ""


    ''' <summary>
    ''' Answer of the tipo 1 and tipo 3 requests; importo is in cents, so the sample value 50 stands
    ''' for 0.50.
    ''' </summary>
    Public Class vne_result_invio
        Public Property id As String
        Public Property importo As Integer
        Public Property tipo As Integer
        Public Property req_status As Integer
    End Class

    ''' <summary>
    ''' All amounts are in cents; the unreturned-change sample has amount 40, inserted 45, rest 0
    ''' and not_returned 5.
    ''' </summary>
    Public Class PaymentDetails
        Public Property status As String
        Public Property amount As Integer
        Public Property not_returned As Integer
        Public Property inserted As Integer
        Public Property rest As Integer
    End Class

    ''' <summary>
    ''' Answer of the tipo 2 poll; payment_status 1 with status "completed" ends the sale, while
    ''' payment_status 2 covers both still waiting and change not returned.
    ''' </summary>
    Public Class vne_result_payment
        Public Property payment_status As Integer
        Public Property payment_details As PaymentDetails
        Public Property id As String
        Public Property tipo As Integer
        Public Property req_status As Integer
    End Class

    ''' <summary>
    ''' Set by the caller before the form is shown; Load refuses a value of zero or less.
    ''' </summary>
    Public m_ValoreDaPagare As Decimal = 0
    Private m_FirstOpen = True
    Private m_ValoreSaldato As Decimal = 0
    Private m_Resto As Decimal = 0
    Private m_RestoNonErogato As Decimal = 0
    Private m_IDTavoloSelezionato As Long = 0
    Private m_ProgressivoGiornaliero As Long = 0
    ''' <summary>
    ''' Set once the machine accepts a cancel, so a pending demo tick no longer completes the sale.
    ''' </summary>
    Private m_Annulla As Boolean = False
    ''' <summary>
    ''' Gets its Codice, Totale and Resto columns and a single row only when more money was inserted
    ''' than asked.
    ''' </summary>
    Private m_dtPagamenti As New DataTable

    Private Sub frmKPayVNE_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Alt+F12 runs the demo completion without asking the cash machine, in demo mode only.
        If m_config_app_demo AndAlso e.Alt And e.KeyCode = Keys.F12 Then
            DemoChiudeTransazione()
        End If

        ' Escape goes through the same confirmation and cancel as the close buttons.
        If e.KeyCode = Keys.Escape Then
            btnChiudi_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub frmKPayVNE_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call setLanguage()
        ' Places the form so its bottom edge sits 85 pixels above the bottom edge of frmKCheckout.
        Me.Top = frmKCheckout.Top + frmKCheckout.Height - Me.Height - 85
        lblImportoDaPagare.Text = "€ " & FormatNumber(m_ValoreDaPagare, -1)
        If m_config_app_demo Then
            ' In demo mode only the one-shot demo timer runs; no IP check, login or amount is
            ' sent, so m_vne_current_id stays empty.
            tTimerDemo.Enabled = True
            Exit Sub
        End If
        tTimerDemo.Enabled = False

        m_vne_ip = m_config_pay_vne_ip
        If m_vne_ip = String.Empty Then
            MsgBox("Attenzione, errore configurazione ip!", MsgBoxStyle.Critical)
            Me.Close()
            Exit Sub
        End If
        m_vne_url = "http://" & m_vne_ip & "/selfcashapi/"

        ' Shown and painted before the blocking login, so the amount is visible while the machine
        ' is contacted.
        Me.Visible = True
        Me.Refresh()

        'verifica connessione al portale
        If vneLogin() Then
            'invia importo
            If m_ValoreDaPagare > 0 Then
                ' Reached only after a login with a non-empty answer; if login fails nothing is
                ' sent and the form stays open until the user cancels.
                vneScontrino(m_ValoreDaPagare)
            Else
                MsgBox("Attenzione, importo non valido!", MsgBoxStyle.Critical)
                Me.Close()
            End If
        End If
        tTimerAnimazione.Enabled = True

    End Sub

    Private Sub setLanguage()
        Call getTextLanguage("pay_importo_da_pagare", lblCaptionImportoPagare.Text)
        Call getTextLanguage("pay_importo_versato", lblCaptionImportoVersato.Text)
        Call getTextLanguage("pay_controlla_display", lblDisplay.Text)
        Call getTextLanguage("pay_effettua_pagamento", lblLogPagamento.Text)
        Call getTextLanguage("torna_indietro", btnBack.Text)
    End Sub

    Private Sub btnChiudi_Click(sender As Object, e As EventArgs) Handles btnBack.Click, btnClose.Click
        Dim sMessaggio As String
        sMessaggio = getTextLanguage("pay_vuoi_annullare", sMessaggio)
        If MsgBoxExt(sMessaggio, False, False, False, Nothing, False, False) = Windows.Forms.DialogResult.OK Then
            ' Once InitSalva has set OK the sale is already done, so a confirmed cancel sends
            ' nothing.
            If Me.DialogResult = Windows.Forms.DialogResult.OK Then Exit Sub
            ' The form closes only when the machine accepts the cancel.
            If vneAnnullaScontrino(m_vne_current_id) Then
                m_Annulla = True
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
            Exit Sub
        End If
    End Sub

    Private Sub FormChangeColor(ByVal oColor As Color)
        lblLogPagamento.BackColor = oColor
        lblLogPagamento.ForeColor = Color.White
    End Sub

    Private Sub InitSalva()
        Me.Cursor = Cursors.WaitCursor
        ' The timers stop before the modal print step, so no poll, blink or demo close runs behind it.
        tTimerDemo.Enabled = False
        tTimerPay.Enabled = False
        tTimerAnimazione.Enabled = False
        frmKPayPrint.m_CodicePagamento = 1 'codice contanti
        frmKPayPrint.m_CodicePagamentoRT = 1 'codice contanti
        Call getPagamentoByXML("cassa_automatica")
        ' FormatNumber rounds to two decimals before the value is assigned back, so 12.349 reaches
        ' the print form as 12.35.
        frmKPayPrint.m_ValoreDaPagare = FormatNumber(m_ValoreDaPagare, 2)
        frmKPayPrint.m_RestoNonErogato = m_RestoNonErogato
        Dim result = frmKPayPrint.ShowDialog(Me)
        frmKPayPrint.Dispose()
        ' Setting OK closes this modal form and makes later close clicks skip the cancel request.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Alternates the status label between teal and black on every tick so it blinks.
    ''' </summary>
    Private Sub tTimerAnimazione_Tick(sender As Object, e As EventArgs) Handles tTimerAnimazione.Tick
        If (lblLogPagamento.ForeColor = Color.Teal) Then
            lblLogPagamento.ForeColor = Color.Black
            lblLogPagamento.Refresh()
        Else
            lblLogPagamento.ForeColor = Color.Teal
            lblLogPagamento.Refresh()
        End If
    End Sub

    Private Sub tTimerDemo_Tick(sender As Object, e As EventArgs) Handles tTimerDemo.Tick
        'Chiude solo se non viene annullato
        tTimerDemo.Enabled = False
        If Not m_Annulla Then
            DemoChiudeTransazione()
        End If
    End Sub


    ''' <summary>
    ''' Shows the due amount as paid, blocks two seconds so the message can be read, then finishes
    ''' exactly as a real payment does.
    ''' </summary>
    Private Sub DemoChiudeTransazione()
        lblLogPagamento.Visible = True
        lblImportoPagato.Text = lblImportoDaPagare.Text
        lblImportoPagato.Refresh()
        FormChangeColor(Color.Green)
        lblLogPagamento.Text = "°°° VERSIONE DEMO PAGAMENTO OK °°°"
        lblLogPagamento.Refresh()
        Threading.Thread.Sleep(2000)
        InitSalva()
    End Sub

    ''' <summary>
    ''' Sends tipo 40 to log in or, with bolLogout, tipo 41; success means only that the answer was
    ''' non-empty, and its content is never checked.
    ''' </summary>
    Public Function vneLogin(Optional ByVal bolLogout As Boolean = False) As Boolean
        Dim dati As New Dictionary(Of String, String)
        Dim result As String = String.Empty
        Dim bolRet As Boolean = True

        dati = New Dictionary(Of String, String)
        If bolLogout = False Then
            dati.Add("tipo", 40)
        Else
            If m_vne_logged = False Then
                Exit Function
            End If
            dati.Add("tipo", 41)
        End If
        dati.Add("opName", m_vne_user)

        Me.Cursor = Cursors.WaitCursor
        result = postDataString(m_vne_url, dati, True, "", "")
        If result = String.Empty Then
            m_vne_logged = False
            bolRet = False
        Else
            m_vne_logged = True
            bolRet = True
        End If
        m_vne_log = result & vbCrLf
        Me.Cursor = Cursors.Default
        vneLogin = bolRet
    End Function

    ''' <summary>
    ''' Always returns True; a refused or unreadable answer is signalled by a message and a Cancel
    ''' DialogResult, which closes the form.
    ''' </summary>
    Public Function vneScontrino(ByVal nValue As Decimal) As Boolean
        Dim dati As New Dictionary(Of String, String)
        Dim result As String = String.Empty
        Dim bolRet As Boolean = True
        Dim sImporto As String = FormatNumber(nValue, 2)

        'formato importo
        sImporto = sImporto.Replace(",", "")
        ' Stripping both separators turns the two-decimal text into cents: 12.5 formats as "12,50"
        ' or "12.50" and becomes "1250", and since grouping is removed too, 1234.5 becomes
        ' "123450".
        sImporto = sImporto.Replace(".", "")

        dati = New Dictionary(Of String, String)
        dati.Add("tipo", 1)
        dati.Add("importo", sImporto)
        dati.Add("opName", m_vne_user)
        dati.Add("refundable", 1)
        result = postDataString(m_vne_url, dati, True, "", "")

        '{"id":"286065fe931d764733172a35918d1a51c442a05b90252d671b16d6f4e50a0ca0",
        '"importo":50,
        '"tipo":1,
        '"req_status":1}

        Dim oResult = JsonConvert.DeserializeObject(Of vne_result_invio)(result)
        ' If the id is empty, no polling starts and the form waits for the customer to cancel. An
        ' empty answer (machine not reached) is an error.
        If oResult IsNot Nothing AndAlso oResult.req_status = 1 Then
            m_vne_current_id = oResult.id
            If oResult.id <> String.Empty Then
                tTimerPay.Enabled = True
            End If
        Else
            MsgBox("Attenzione, errore invio transazione!", MsgBoxStyle.Critical)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        m_vne_log = result & vbCrLf
        vneScontrino = bolRet
    End Function

    ''' <summary>
    ''' Returns True when the machine accepts the request (req_status 1), or when there is no
    ''' transaction id (demo mode), so nothing was started on the machine.
    ''' </summary>
    Public Function vneAnnullaScontrino(ByVal sId As String, Optional ByVal tipo As Integer = 2) As Boolean
        Dim dati As New Dictionary(Of String, String)
        Dim result As String = String.Empty
        Dim bolRet As Boolean = True

        dati = New Dictionary(Of String, String)
        ' tipo defaults to 2 for the close buttons; the poll passes 1 when change was not
        ' returned.
        dati.Add("tipo", 3)
        dati.Add("id", sId)
        dati.Add("tipo_annullamento", tipo)
        dati.Add("opName", m_vne_user)
        result = postDataString(m_vne_url, dati, True, "", "")
        Dim oResult = JsonConvert.DeserializeObject(Of vne_result_invio)(result)
        ' Parsed as bolRet = ((sId = "") OrElse ...), so the first = assigns and the second
        ' compares.
        bolRet = sId = String.Empty OrElse (oResult IsNot Nothing AndAlso oResult.req_status = 1)

        m_vne_log = result & vbCrLf
        vneAnnullaScontrino = bolRet
    End Function

    Private Sub tTimerPay_Tick(sender As Object, e As EventArgs) Handles tTimerPay.Tick

        Dim idTavolo As Integer = 1
        Dim dati As New Dictionary(Of String, String)
        Dim result As String = String.Empty

        ' A runtime error moves on to the next statement instead of leaving the handler, so the
        ' tick normally still reaches a re-enable of the timer.
        On Error Resume Next

        ' Stopped for the whole tick so the blocking request and sleeps cannot overlap another
        ' tick; every path that keeps polling turns it back on.
        tTimerPay.Enabled = False

        dati = New Dictionary(Of String, String)
        dati.Add("tipo", 2)
        dati.Add("id", m_vne_current_id)
        result = postDataString(m_vne_url, dati, True, "", "")
        'Sample richiesta "{""id"":""""40f2f7777bfd8eef88e84f67f0cdf0c916b4894feb7ec2afcdfaa5a0d834ed71"",""tipo"":2}"
        'RISPOSTA VALIDA
        '{"payment_status":1,
        '"payment_details":{
        ' "status":"completed","amount":50,"not_returned":0,"inserted":50,"rest":0},
        '"id":"286065fe931d764733172a35918d1a51c442a05b90252d671b16d6f4e50a0ca0",
        '"tipo":2,
        '"req_status":1}
        'RISPOSTA NON VALIDA (ATTESA)
        '{"payment_status":2,
        ' "payment_details":{"status":"notcompleted","amount":50,"not_returned":0,"inserted":0,"rest":0},
        ' "id":"286065fe931d764733172a35918d1a51c442a05b90252d671b16d6f4e50a0ca0",
        ' "tipo":2,
        ' "req_status":1}
        'RISPOSTA NON EROGAZIONE RESTO
        '{"payment_status":2,
        ' "payment_details":{"status":"notcompleted","amount":40,"not_returned":5,"inserted":45,"rest":0},
        ' "id":"286065fe931d764733172a35918d1a51c442a05b90252d671b16d6f4e50a0ca0",
        ' "tipo":2,
        ' "req_status":1}

        Dim oResult As vne_result_payment = JsonConvert.DeserializeObject(Of vne_result_payment)(result)
        If oResult Is Nothing OrElse oResult.payment_details Is Nothing OrElse oResult.payment_details.status Is Nothing Then
            ' An empty or partial answer counts as not ready: wait one second and poll again.
            Threading.Thread.Sleep(1000)
            tTimerPay.Enabled = True
            Exit Sub
        End If
        ' Both amounts arrive in cents; the division yields a Double that is stored as Decimal, so
        ' 45 becomes 0.45.
        Dim ImportoRichiestoPrecedentementeVersato As Decimal = oResult.payment_details.amount / 100
        Dim ImportoVersatoCaptionDouble As Decimal = oResult.payment_details.inserted / 100
        Dim ImportoVersatoCaption As String = "€ " & FormatNumber(ImportoVersatoCaptionDouble, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        lblImportoPagato.Text = ImportoVersatoCaption
        lblImportoPagato.Refresh()
        If oResult.payment_status = 1 Then
            If oResult.payment_details.status.ToLower() = "completed" Then
                lblLogPagamento.Visible = True
                lblLogPagamento.Text = "°°° TRANSAZIONE CONCLUSA °°°"
                lblLogPagamento.Refresh()
                Threading.Thread.Sleep(500)
                ' Only an overpayment records a row: inserted 60 against amount 50 gives Totale
                ' 0.60 and Resto 0.10, with Codice always 1 from idTavolo.
                If ImportoVersatoCaptionDouble > ImportoRichiestoPrecedentementeVersato Then
                    m_dtPagamenti.Columns.Add("Codice", Type.GetType("System.String"))
                    m_dtPagamenti.Columns.Add("Totale", Type.GetType("System.Decimal"))
                    m_dtPagamenti.Columns.Add("Resto", Type.GetType("System.Decimal"))
                    m_dtPagamenti.Rows.Add(idTavolo, FormatNumber(ImportoVersatoCaptionDouble, 2), FormatNumber(ImportoVersatoCaptionDouble - ImportoRichiestoPrecedentementeVersato, 2))
                End If
                InitSalva()
                Exit Sub
            End If
        End If
        ' "notcompleted" is also the answer while the customer is still putting money in: only more than the
        ' amount means change not returned.
        If oResult.payment_status = 2 And oResult.payment_details.status.ToLower = "notcompleted" And ImportoVersatoCaptionDouble > ImportoRichiestoPrecedentementeVersato Then
            ' For the sample with amount 40, rest 0 and inserted 45 this gives |40 + 0 - 45| = 5
            ' cents, shown as 0.05.
            Dim ImportoNonErogato = Math.Abs(oResult.payment_details.amount + oResult.payment_details.rest - oResult.payment_details.inserted)
            Dim ImportoNonErogatoCaption As Decimal = ImportoNonErogato / 100
            lblLogPagamento.Visible = True
            lblLogPagamento.ForeColor = Color.Red
            lblLogPagamento.Text = "ATTENZIONE RESTO NON EROGATO € " & FormatNumber(ImportoNonErogatoCaption, 2)
            lblLogPagamento.Refresh()
            ' The warning stays visible for 2.5 seconds before the machine is asked to cancel with
            ' type 1.
            Threading.Thread.Sleep(2500)
            If ImportoVersatoCaptionDouble > ImportoRichiestoPrecedentementeVersato Then
                'Return the rest
                If vneAnnullaScontrino(m_vne_current_id, 1) Then
                    ' Only an accepted cancel passes the unreturned change to the print form and
                    ' closes the sale; otherwise polling continues.
                    m_RestoNonErogato = ImportoNonErogatoCaption
                    m_dtPagamenti.Columns.Add("Codice", Type.GetType("System.String"))
                    m_dtPagamenti.Columns.Add("Totale", Type.GetType("System.Decimal"))
                    m_dtPagamenti.Columns.Add("Resto", Type.GetType("System.Decimal"))
                    m_dtPagamenti.Rows.Add(idTavolo, FormatNumber(ImportoVersatoCaptionDouble, 2), FormatNumber(ImportoNonErogatoCaption, 2))
                    InitSalva()
                    Exit Sub
                End If
            End If
        End If
        ' Still waiting, as with a "notcompleted" answer where no more than the amount has been
        ' inserted: pause one second and poll again.
        Threading.Thread.Sleep(1000)
        tTimerPay.Enabled = True
    End Sub

End Class
