' Payments from the checkout's pay button, behind the licence with demo_mode off: card terminals and services
' (Ingenico, myPOS, Viva Wallet, Stripe), fidelity card, RalveRix and the digital receipt, against the stand-ins
' that .ci/run starts: the web services on 127.0.0.1:8118 (reached through http_proxy/https_proxy, control
' endpoints straight), the Ingenico terminal on 127.0.0.1:8093 and the myPOS library.
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports AlviDor

Public Class PagamentiTests
    ' reg_pagamenti of the tests: each method its own code, none the form's default.
    Private Const PAGAMENTI As String = "[carta_credito:4,2];[vivawallet:5,3];[mypos:6,3];[stripe:7,3];[ralverix:8,3]"
    ' Text of the QR code on the receipt screen the test closed last (Nothing when none was shown).
    Private Shared m_QR As String
    Private Shared ReadOnly m_Timer As New List(Of Timer)
    Private Shared m_Errore As Exception

#Region "helpers"
    Private Shared Function Controllo(percorso As String, Optional leggi As Boolean = False) As String
        Using wc As New WebClient
            Dim url = "http://127.0.0.1:8118/control/" & percorso
            Return If(leggi, wc.DownloadString(url), wc.UploadString(url, "POST", ""))
        End Using
    End Function

    Private Shared Sub Terminale(comando As String)
        Using c As New TcpClient("127.0.0.1", 8093), r As New IO.StreamReader(c.GetStream())
            Dim b = Text.Encoding.ASCII.GetBytes(comando & vbLf)
            c.GetStream().Write(b, 0, b.Length)
            Assert.Equal("OK", r.ReadLine())
        End Using
    End Sub

    ''' <summary>A tap: raises the control's Click as the control does (the Guna buttons have no PerformClick).</summary>
    Private Shared Sub Clicca(c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>Inside UI.Esegui: once a shown form of type T satisfies cond, runs azione on it (once; Paga ends the wait).</summary>
    Private Shared Sub Quando(Of T As Form)(cond As Func(Of T, Boolean), azione As Action(Of T))
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso cond(x))
                                If f Is Nothing Then Return
                                tm.Stop()
                                Try
                                    azione(f)
                                Catch ex As Exception
                                    m_Errore = If(m_Errore, ex)   ' the program may swallow it (e.g. EndPay around the receipt screen)
                                End Try
                            End Sub
        tm.Start()
        m_Timer.Add(tm)
    End Sub

    ''' <summary>
    ''' The kiosk as app_config.xml would set it with only this payment method, digital receipts (reg_driver DIGITAL)
    ''' and the test's reg_pagamenti; a catalogue article of the test's own, a free take-away table and a cart of
    ''' qta of that article. Returns the total the checkout will ask for.
    ''' </summary>
    Private Shared Function Prepara(metodo As String, articolo As String, prezzo As Decimal, qta As Integer) As Decimal
        Ambiente.Inizializza()
        Assert.True(OpenConnection())
        m_config_app_demo = False
        m_config_reg_driver = "DIGITAL" : m_config_reg_digital = True
        m_config_reg_reg_pagamenti = PAGAMENTI
        m_config_pay_ingenico = metodo = "INGENICO" : m_config_pay_ip = "127.0.0.1" : m_config_pay_port = "8093"
        m_config_pay_mypos = metodo = "MYPOS"
        m_config_pay_vivawallet = metodo = "VIVAWALLET"
        m_config_pay_vivawallet_terminal_id = "16009999" : m_config_pay_vivawallet_merchant_id = "MERCHANT-PAG"
        m_config_pay_stripe = metodo = "STRIPE"
        m_config_pay_fidelity_card = metodo = "FIDELITYCARD"
        m_config_pay_ralverix = metodo = "RALVERIX"
        ' one take-away table for these tests, last in getPrimoTavoloAsportoLibero's order (other tests' tables come first)
        If Valore("SELECT id_sys FROM Tavoli WHERE Codice='0PAG'") Is Nothing Then
            Ambiente.Sql("INSERT INTO Sale (nome) VALUES ('ASPORTO PAGAMENTI')",
                         "INSERT INTO Tavoli (id_sal, Codice, Stato, Asporto) SELECT MAX(id_sys), '0PAG', 'L', 1 FROM Sale")
        End If
        Ambiente.Sql("INSERT INTO Categorie (Descrizione, Visibile, id_rep) VALUES ('PAGAMENTI', 1, 1)",
                     "INSERT INTO Articoli (articolo, listino1, Visibile_Cliente, PreferitiTipo, id_sca) SELECT '" & articolo & "', " & Str(prezzo) & ", 1, 0, MAX(id_sys) FROM Categorie")
        ' what the home screen loads, limited to the test's article
        m_TableProduct = getDataTable("SELECT Articoli.*, Categorie.id_rep FROM Articoli LEFT JOIN Categorie ON Articoli.id_sca=Categorie.id_sys WHERE Articoli.articolo='" & articolo & "'")
        m_TableOrder.Rows.Clear()
        m_TableOrder.Rows.Add(m_TableProduct.Rows(0)("id_sys"), articolo, prezzo, qta, prezzo * qta, "", "", 0, False, "", "", 0, 0, "")
        Return prezzo * qta
    End Function

    Private Shared Sub Ripristina()
        getXMLConnection()
        m_config_reg_digital = False
        Global.myPOS.myPOSTerminal.StandInApprova = False
        m_TableOrder.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Opens the checkout on the cart and taps its pay button (the only one); returns its DialogResult once the
    ''' payment forms have closed. durante runs first on the UI thread (to register what the customer does on the
    ''' payment form). A receipt screen with the QR code is read into m_QR and closed with its button.
    ''' </summary>
    Private Shared Function Paga(Optional durante As Action = Nothing) As DialogResult
        Dim esito As DialogResult
        m_QR = Nothing
        m_Errore = Nothing
        UI.Esegui(Sub()
                      Dim f = AlviDor.My.MyProject.Forms.frmKCheckout
                      Try
                          durante?.Invoke()
                          Quando(Of frmKPayPrint)(Function(p) p.btnClose.Visible,
                                                  Sub(p)
                                                      m_QR = New ZXing.BarcodeReader().Decode(CType(p.picImage.BackgroundImage, Drawing.Bitmap))?.Text
                                                      Clicca(p.btnClose)
                                                  End Sub)
                          f.Show()
                          Clicca(f.btnPay1)
                          esito = f.DialogResult
                      Finally
                          ' what a failure left open
                          For Each x In Application.OpenForms.Cast(Of Form).Where(Function(o) o.GetType.Assembly Is f.GetType.Assembly).ToList()
                              x.Dispose()
                          Next
                          m_Timer.ForEach(Sub(t) t.Dispose())
                          m_Timer.Clear()
                      End Try
                  End Sub)
        If m_Errore IsNot Nothing Then Throw New Exception("on the payment forms: " & m_Errore.Message, m_Errore)
        Return esito
    End Function

    ''' <summary>What the customer does on the Stripe form: the card, then OK; a refused card closes the form.</summary>
    Private Shared Sub CartaStripe()
        Quando(Of frmKPayStripe)(Function(s) True,
                                 Sub(s)
                                     s.txtCardNumber.Text = "4242424242424242"
                                     s.txtCardMonth.Text = "12" : s.txtCardYear.Text = "2030"
                                     s.txtCardCvc.Text = "123"
                                     Clicca(s.btnOk)
                                     If s.DialogResult = DialogResult.None Then Clicca(s.btnChiudi)
                                 End Sub)
    End Sub

    ''' <summary>Approves (or declines) the next payment of the method on its stand-in.</summary>
    Private Shared Sub Decidi(metodo As String, approva As Boolean)
        Select Case metodo
            Case "INGENICO" : Terminale(If(approva, "APPROVE", "DECLINE"))
            Case "MYPOS" : Global.myPOS.myPOSTerminal.StandInApprova = approva
            Case "VIVAWALLET" : Controllo("viva/" & If(approva, "approve", "decline"))
            Case "STRIPE" : Controllo("stripe/" & If(approva, "approve", "decline"))
        End Select
    End Sub
#End Region

    <Theory>
    <InlineData("INGENICO", 4)>
    <InlineData("MYPOS", 6)>
    <InlineData("VIVAWALLET", 5)>
    <InlineData("STRIPE", 7)>
    Public Sub CartaApprovataSalvaOrdineEDocumentoColCodiceDiRegPagamenti(metodo As String, codice As Integer)
        Dim articolo = "PANINO " & metodo
        Try
            Dim totale = Prepara(metodo, articolo, 3.5D, 2)
            Dim ordini = Ultimo("Tavoli_Ordini"), documenti = Ultimo("Documenti")
            Decidi(metodo, True)
            Assert.Equal(DialogResult.OK, Paga(If(metodo = "STRIPE", New Action(AddressOf CartaStripe), Nothing)))

            Assert.Equal(2, CInt(Valore("SELECT a.quantita FROM Tavoli_Ordini_Articoli a WHERE a.id_ord>" & ordini & " AND a.articolo='" & articolo & "'")))
            Dim doc = getDataTable("SELECT * FROM Documenti WHERE id_sys>" & documenti)
            Assert.Equal(1, doc.Rows.Count)
            Assert.Equal(totale, CDec(doc.Rows(0)("Totale")))
            Assert.Equal(codice, CInt(doc.Rows(0)("tipoPagamento")))
            Dim id = doc.Rows(0)("id_sys")
            Assert.Equal(codice.ToString, Valore("SELECT CodicePagamento FROM Documenti_Pagamenti WHERE id_doc=" & id).ToString)
            Assert.Equal(totale, CDec(Valore("SELECT Importo FROM Documenti_Pagamenti WHERE id_doc=" & id)))
            Assert.Equal(2, CInt(Valore("SELECT quantita FROM Documenti_Item WHERE id_rif=" & id & " AND articolo='" & articolo & "'")))
        Finally
            Ripristina()
        End Try
    End Sub

    <Theory>
    <InlineData("INGENICO")>
    <InlineData("MYPOS")>
    <InlineData("VIVAWALLET")>
    <InlineData("STRIPE")>
    Public Sub CartaRifiutataNonSalvaNulla(metodo As String)
        Try
            Prepara(metodo, "TOAST " & metodo, 4D, 1)
            Dim ordini = Ultimo("Tavoli_Ordini"), documenti = Ultimo("Documenti")
            Decidi(metodo, False)
            Assert.NotEqual(DialogResult.OK, Paga(If(metodo = "STRIPE", New Action(AddressOf CartaStripe), Nothing)))
            If metodo = "STRIPE" Then Assert.Contains("declined", UI.UltimoMessaggio, StringComparison.OrdinalIgnoreCase)
            Assert.Equal(ordini, Ultimo("Tavoli_Ordini"))
            Assert.Equal(documenti, Ultimo("Documenti"))
        Finally
            Ripristina()
        End Try
    End Sub

    ''' <summary>The card scanned into the form, then Enter as the scanner sends it.</summary>
    Private Shared Sub Tessera(codice As String)
        Quando(Of frmKPayFidelityCard)(Function(f) True,
                                       Sub(f)
                                           f.txtCardNumber.Text = codice
                                           GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.txtCardNumber, {New KeyEventArgs(Keys.Enter)})
                                           If f.DialogResult = DialogResult.None Then Clicca(f.btnClose)
                                       End Sub)
    End Sub

    Private Shared Function Cliente(tessera As String, credito As Decimal) As Long
        Ambiente.Sql("INSERT INTO Clienti (NTessera, Cognome, Nome) VALUES ('" & tessera & "', 'ROSSI', 'ANNA')")
        Dim id = getIdClienteByFidelityCard(tessera)
        Ambiente.Sql("INSERT INTO Clienti_Movimenti (id_cli, tipo, importo, punti) VALUES (" & id & ", 'C', " & Str(credito) & ", 0)")
        Return id
    End Function

    <Fact>
    Public Sub FidelityCardConCreditoPagaEIlCreditoScendeDelTotale()
        Try
            Dim totale = Prepara("FIDELITYCARD", "PIADINA FIDELITY", 3.5D, 2)
            Dim id = Cliente("FC-PAG-1", 20D)
            Dim ordini = Ultimo("Tavoli_Ordini"), documenti = Ultimo("Documenti")
            Assert.Equal(DialogResult.OK, Paga(Sub() Tessera("FC-PAG-1")))
            Assert.Equal(20D - totale, getClienteFidelityCardCredito(id))
            Assert.Equal(2, CInt(Valore("SELECT quantita FROM Tavoli_Ordini_Articoli WHERE id_ord>" & ordini & " AND articolo='PIADINA FIDELITY'")))
            Assert.Equal(totale, CDec(Valore("SELECT Totale FROM Documenti WHERE id_sys>" & documenti & " AND id_cli=" & id)))
        Finally
            Ripristina()
        End Try
    End Sub

    <Fact>
    Public Sub FidelityCardConCreditoScarsoVieneRifiutata()
        Try
            Prepara("FIDELITYCARD", "PIADINA SENZA CREDITO", 3.5D, 2)
            Dim id = Cliente("FC-PAG-2", 5D)
            Dim ordini = Ultimo("Tavoli_Ordini"), documenti = Ultimo("Documenti")
            Assert.NotEqual(DialogResult.OK, Paga(Sub() Tessera("FC-PAG-2")))
            Assert.Equal(getTextLanguage("fidelity_controlla_credito"), UI.UltimoMessaggio, ignoreCase:=True)
            Assert.Equal(5D, getClienteFidelityCardCredito(id))
            Assert.Equal(ordini, Ultimo("Tavoli_Ordini"))
            Assert.Equal(documenti, Ultimo("Documenti"))
        Finally
            Ripristina()
        End Try
    End Sub

    ''' <summary>The customer's smartphone: completes or refuses the payment order as soon as the portal has it.</summary>
    Private Shared Function Smartphone(esito As String) As Threading.Tasks.Task
        Return Threading.Tasks.Task.Run(Sub()
                                            For i = 1 To 150
                                                Try
                                                    Controllo("payportal/" & esito)
                                                    Return
                                                Catch ex As WebException
                                                    Threading.Thread.Sleep(200)   ' 409: no order pending yet
                                                End Try
                                            Next
                                        End Sub)
    End Function

    <Theory>
    <InlineData("ok")>
    <InlineData("cancel")>
    Public Sub RalveRixSalvaLOrdineSoloAPagamentoCompletato(esito As String)
        Dim articolo = "KEBAB RALVERIX " & esito.ToUpper
        Try
            Dim totale = Prepara("RALVERIX", articolo, 6D, 1)
            Dim ordini = Ultimo("Tavoli_Ordini"), documenti = Ultimo("Documenti")
            Dim telefono = Smartphone(esito)
            Dim risultato = Paga()
            Assert.True(telefono.Wait(1000))
            Assert.Contains(articolo, Controllo("payportal/orders", True))
            If esito = "ok" Then
                Assert.Equal(DialogResult.OK, risultato)
                Assert.Equal(1, CInt(Valore("SELECT quantita FROM Tavoli_Ordini_Articoli WHERE id_ord>" & ordini & " AND articolo='" & articolo & "'")))
                Assert.Equal(8, CInt(Valore("SELECT tipoPagamento FROM Documenti WHERE id_sys>" & documenti)))
            Else
                Assert.NotEqual(DialogResult.OK, risultato)
                Assert.Equal(ordini, Ultimo("Tavoli_Ordini"))
                Assert.Equal(documenti, Ultimo("Documenti"))
            End If
        Finally
            Ripristina()
        End Try
    End Sub

    <Fact>
    Public Sub ScontrinoDigitaleArrivaAlServerConRigheETotaleEIlSuoQRSiVede()
        Try
            Dim totale = Prepara("INGENICO", "CAFFE DIGITALE", 1.2D, 3)
            Dim ordini = Ultimo("Tavoli_Ordini")
            Decidi("INGENICO", True)
            Assert.Equal(DialogResult.OK, Paga())

            Assert.NotNull(m_QR)
            Assert.StartsWith("https://www.receipts.example/scontrinodigitale.aspx?guid=", m_QR)
            Dim guid = m_QR.Substring(m_QR.IndexOf("guid=") + 5)
            Dim ricevuta = Controllo("receipts?guid=" & guid, True)
            Assert.Contains("""Prodotto"":""CAFFE DIGITALE""", ricevuta)
            Assert.Contains("""Quantita"":3", ricevuta)
            Assert.Contains("""Totale"":3.6", ricevuta)
            ' the page the QR code points at, through the proxy like a phone on the net
            Using wc As New WebClient
                Assert.Contains("CAFFE DIGITALE", wc.DownloadString(m_QR))
            End Using
            ' closing the receipt screen ends the order and frees its table
            Dim ordine = getDataTable("SELECT id_tav, Stato FROM Tavoli_Ordini WHERE id_sys>" & ordini)
            Assert.Equal("D", ordine.Rows(0)("Stato").ToString)
            Assert.Equal("L", Valore("SELECT stato FROM Tavoli WHERE id_sys=" & ordine.Rows(0)("id_tav")).ToString)
        Finally
            Ripristina()
        End Try
    End Sub
End Class
