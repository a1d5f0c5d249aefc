' Cash payments from the checkout's pay button, behind the licence with demo_mode off, on the cash machine stand-ins
' that .ci/run starts (stubs/Devices): CashMatic (files in <tests' folder>/C:/Cashmatic, control on 127.0.0.1:8095),
' VNE (127.0.0.1:8091) and Ditron (127.0.0.1:7409). The customer's notes and coins go in through each stand-in's
' control endpoint; the hopper's change through /controllo/fondo.
Imports System.Net
Imports System.Reflection
Imports System.Threading
Imports AlviDor

Public Class ContantiTests
    Private Shared ReadOnly m_Timer As New List(Of System.Windows.Forms.Timer)
    Private Shared m_Log As String

#Region "helpers"
    Private Shared Function Controllo(macchina As String, comando As String) As String
        Dim porta = If(macchina = "CASHMATIC", 8095, If(macchina = "VNE", 8091, 7409))
        Using wc As New WebClient With {.Proxy = Nothing}
            Dim url = "http://127.0.0.1:" & porta & "/controllo/" & comando
            Return If(comando = "stato", wc.DownloadString(url), wc.UploadString(url, "POST", ""))
        End Using
    End Function

    ''' <summary>The customer: once the machine waits for money, puts in the amount (e.g. "20.00").</summary>
    Private Shared Function Cliente(macchina As String, importo As String) As Tasks.Task
        Return Tasks.Task.Run(Sub()
                                  For i = 1 To 150
                                      If Controllo(macchina, "stato").StartsWith("stato attesa") Then
                                          Controllo(macchina, "inserisci?importo=" & importo)
                                          Return
                                      End If
                                      Thread.Sleep(200)
                                  Next
                              End Sub)
    End Function

    ''' <summary>The machine's state once it starts with inizio (the stand-in takes the kiosk's files every 50 ms).</summary>
    Private Shared Function Stato(macchina As String, inizio As String) As String
        Dim s = Controllo(macchina, "stato")
        For i = 1 To 20
            If s.StartsWith(inizio) Then Exit For
            Thread.Sleep(100)
            s = Controllo(macchina, "stato")
        Next
        Return s
    End Function

    Private Shared Sub Clicca(c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Shared Function Testo(f As Form, controllo As String) As String
        Return f.Controls.Find(controllo, True)(0).Text
    End Function

    ''' <summary>Inside UI.Esegui: once a shown form named nome satisfies cond, runs azione on it (once).</summary>
    Private Shared Sub Quando(nome As String, cond As Func(Of Form, Boolean), azione As Action(Of Form))
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                Dim f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Name = nome AndAlso x.Visible AndAlso cond(x))
                                If f Is Nothing Then Return
                                tm.Stop()
                                azione(f)
                            End Sub
        tm.Start()
        m_Timer.Add(tm)
    End Sub

    ''' <summary>
    ''' The kiosk with only this cash machine, digital receipts (reg_driver DIGITAL) and cassa_automatica code 5;
    ''' an article of the test's own, a free take-away table and a cart of qta of it; the hopper's change.
    ''' </summary>
    Private Shared Function Prepara(macchina As String, articolo As String, prezzo As Decimal, qta As Integer, fondo As String) As Decimal
        Ambiente.Inizializza()
        Assert.True(OpenConnection())
        m_config_app_demo = False
        m_config_reg_driver = "DIGITAL" : m_config_reg_digital = True
        m_config_reg_reg_pagamenti = "[cassa_automatica:5,1]"
        m_config_pay_cachmatic = macchina = "CASHMATIC"
        m_config_pay_vne = macchina = "VNE" : m_config_pay_vne_ip = "127.0.0.1:8091"
        m_config_pay_ditron = macchina = "DITRON" : m_config_pay_ditron_ip = "127.0.0.1:7409"
        Ambiente.Sql("INSERT INTO Categorie (Descrizione, Visibile, id_rep) VALUES ('CAT " & articolo & "', 1, 1)",
                     "INSERT INTO Articoli (articolo, id_sca, listino1, Visibile_Cliente, PreferitiTipo) SELECT '" & articolo & "', MAX(id_sys), " & Str(prezzo) & ", 1, 0 FROM Categorie",
                     "INSERT INTO Sale (nome) VALUES ('ASPORTO CONTANTI')",
                     "INSERT INTO Tavoli (id_sal, Codice, Stato, Asporto) SELECT MAX(id_sys), 'CON', 'L', 1 FROM Sale")
        m_TableProduct = getDataTable("SELECT Articoli.*, Categorie.id_rep FROM Articoli LEFT JOIN Categorie ON Articoli.id_sca=Categorie.id_sys WHERE Articoli.articolo='" & articolo & "'")
        m_TableOrder.Rows.Clear()
        m_TableOrder.Rows.Add(m_TableProduct.Rows(0)("id_sys"), articolo, prezzo, qta, prezzo * qta, "", "", 0, False, "", "", 0, 0, "")
        Controllo(macchina, "fondo?importo=" & fondo)
        Return prezzo * qta
    End Function

    Private Shared Sub Ripristina()
        getXMLConnection()
        m_config_reg_digital = False
        m_TableOrder.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Opens the checkout on the cart and taps its pay button; returns its DialogResult once the payment forms have
    ''' closed. durante runs first on the UI thread (what the customer does on the cash machine's form). The receipt
    ''' screen is closed with its button; the text of the machine's form log at that moment goes to m_Log.
    ''' </summary>
    Private Shared Function Paga(nomeForm As String, Optional durante As Action = Nothing) As DialogResult
        Dim esito As DialogResult
        m_Log = Nothing
        UI.Esegui(Sub()
                      Dim f = AlviDor.My.MyProject.Forms.frmKCheckout
                      Try
                          Dim cassa As Form = Nothing
                          durante?.Invoke()
                          Quando(nomeForm, Function(c) True, Sub(c) cassa = c)
                          Quando("frmKPayPrint", Function(p) p.Controls.Find("btnClose", True)(0).Visible,
                                 Sub(p)
                                     m_Log = Testo(cassa, "lblLogPagamento")
                                     Clicca(p.Controls.Find("btnClose", True)(0))
                                 End Sub)
                          f.Show()
                          Clicca(f.btnPay1)
                          esito = f.DialogResult
                      Finally
                          f.Close()
                          m_Timer.ForEach(Sub(t) t.Dispose())
                          m_Timer.Clear()
                      End Try
                  End Sub)
        Return esito
    End Function

    Private Shared Function NomeForm(macchina As String) As String
        Return If(macchina = "CASHMATIC", "frmKPayCashMatic", If(macchina = "VNE", "frmKPayVNE", "frmKPayDitron"))
    End Function
#End Region

    <Theory>
    <InlineData("CASHMATIC")>
    <InlineData("VNE")>
    <InlineData("DITRON")>
    Public Sub PagatoConRestoSalvaOrdineEDocumentoColCodiceCassaAutomatica(macchina As String)
        Dim articolo = "PIZZA " & macchina
        Try
            Dim totale = Prepara(macchina, articolo, 6.25D, 2, "100.00")
            Dim ordini = Ultimo("Tavoli_Ordini"), documenti = Ultimo("Documenti")
            Dim versamento = Cliente(macchina, "20.00")
            Assert.Equal(DialogResult.OK, Paga(NomeForm(macchina)))
            Assert.True(versamento.Wait(1000))
            ' the machine took 20.00 and gave back 7.50
            Assert.Contains("stato pagato dovuto 12.50 inserito 20.00 erogato 7.50 non_erogato 0.00", Controllo(macchina, "stato"))

            Assert.Equal(2, CInt(Valore("SELECT quantita FROM Tavoli_Ordini_Articoli WHERE id_ord>" & ordini & " AND articolo='" & articolo & "'")))
            Dim doc = getDataTable("SELECT * FROM Documenti WHERE id_sys>" & documenti)
            Assert.Equal(1, doc.Rows.Count)
            Assert.Equal(totale, CDec(doc.Rows(0)("Totale")))
            Assert.Equal(5, CInt(doc.Rows(0)("tipoPagamento")))
            Assert.Equal("5", Valore("SELECT CodicePagamento FROM Documenti_Pagamenti WHERE id_doc=" & doc.Rows(0)("id_sys")).ToString)
            Assert.Equal(totale, CDec(Valore("SELECT Importo FROM Documenti_Pagamenti WHERE id_doc=" & doc.Rows(0)("id_sys"))))
        Finally
            Ripristina()
        End Try
    End Sub

    ''' <summary>An amount of a thousand or more goes to the Ditron machine as "1250.00", without the thousands separator.</summary>
    <Fact>
    Public Sub DitronImportoDaMilleEuroInSu()
        Try
            Prepara("DITRON", "PIZZA DITRON MILLE", 625D, 2, "100.00")
            Dim versamento = Cliente("DITRON", "1300.00")
            Assert.Equal(DialogResult.OK, Paga("frmKPayDitron"))
            Assert.True(versamento.Wait(1000))
            Assert.Contains("stato pagato dovuto 1250.00 inserito 1300.00 erogato 50.00 non_erogato 0.00", Controllo("DITRON", "stato"))
        Finally
            Ripristina()
        End Try
    End Sub

    <Theory>
    <InlineData("CASHMATIC")>
    <InlineData("VNE")>
    Public Sub RestoScarsoMostraIlNonErogatoESalvaLOrdine(macchina As String)
        Dim articolo = "CALZONE " & macchina
        Try
            Prepara(macchina, articolo, 6.25D, 2, "2.00")
            Dim ordini = Ultimo("Tavoli_Ordini"), documenti = Ultimo("Documenti")
            Dim versamento = Cliente(macchina, "20.00")
            Assert.Equal(DialogResult.OK, Paga(NomeForm(macchina)))
            Assert.True(versamento.Wait(1000))
            Assert.Contains("erogato 2.00 non_erogato 5.50", Controllo(macchina, "stato"))
            ' the form told the customer the 5.50 it could not give back, and the order is kept
            Assert.Contains("NON EROGATO", m_Log)
            Assert.Contains("5,50", m_Log)
            Assert.Equal(2, CInt(Valore("SELECT quantita FROM Tavoli_Ordini_Articoli WHERE id_ord>" & ordini & " AND articolo='" & articolo & "'")))
            Assert.Equal(5, CInt(Valore("SELECT tipoPagamento FROM Documenti WHERE id_sys>" & documenti)))
        Finally
            Ripristina()
        End Try
    End Sub

    <Theory>
    <InlineData("CASHMATIC")>
    <InlineData("VNE")>
    <InlineData("DITRON")>
    Public Sub AnnullatoDalClienteRestituisceIlVersatoENonSalvaNulla(macchina As String)
        Try
            Prepara(macchina, "FOCACCIA " & macchina, 4D, 2, "100.00")
            Dim ordini = Ultimo("Tavoli_Ordini"), documenti = Ultimo("Documenti")
            Dim versamento = Cliente(macchina, "5.00")
            Dim inAttesa As String = Nothing
            ' the customer has put in 5.00 of the 8.00 and goes back (and confirms)
            Dim esito = Paga(NomeForm(macchina), Sub() Quando(NomeForm(macchina), Function(c) Testo(c, "lblImportoPagato").Contains("5,00"),
                                                          Sub(c)
                                                              inAttesa = Testo(c, "lblLogPagamento")
                                                              ' Alt+F12 completes a payment in demo mode only
                                                              Chiama(c, "OnKeyDown", New KeyEventArgs(Keys.Alt Or Keys.F12))
                                                              Clicca(c.Controls.Find("btnBack", True)(0))
                                                          End Sub))
            Assert.NotEqual(DialogResult.OK, esito)
            Assert.True(versamento.Wait(1000))
            Assert.DoesNotContain("EROGATO", inAttesa.ToUpper)
            Assert.StartsWith("stato annullato dovuto 8.00 inserito 5.00", Stato(macchina, "stato annullato"))
            Assert.Equal(ordini, Ultimo("Tavoli_Ordini"))
            Assert.Equal(documenti, Ultimo("Documenti"))
        Finally
            Ripristina()
        End Try
    End Sub

    ''' <summary>The customer puts in the rest as he goes back: the machine refuses the cancel, so the payment ends
    ''' as paid and the order is saved.</summary>
    <Theory>
    <InlineData("VNE")>
    <InlineData("DITRON")>
    Public Sub AnnullamentoRifiutatoDallaMacchinaConcludeIlPagamento(macchina As String)
        Dim articolo = "BRUSCHETTA " & macchina
        Try
            Prepara(macchina, articolo, 4D, 2, "100.00")
            Dim ordini = Ultimo("Tavoli_Ordini")
            Dim versamento = Cliente(macchina, "5.00")
            Dim esito = Paga(NomeForm(macchina), Sub() Quando(NomeForm(macchina), Function(c) Testo(c, "lblImportoPagato").Contains("5,00"),
                                                          Sub(c)
                                                              Controllo(macchina, "inserisci?importo=3.00")
                                                              Clicca(c.Controls.Find("btnBack", True)(0))
                                                          End Sub))
            Assert.Equal(DialogResult.OK, esito)
            Assert.True(versamento.Wait(1000))
            Assert.Equal(2, CInt(Valore("SELECT quantita FROM Tavoli_Ordini_Articoli WHERE id_ord>" & ordini & " AND articolo='" & articolo & "'")))
        Finally
            Ripristina()
        End Try
    End Sub

    <Fact>
    Public Sub DitronAnnullatoSullaMacchinaTornaAlCheckoutSenzaSalvare()
        Try
            Prepara("DITRON", "PIADINA DITRON", 5D, 1, "100.00")
            Dim ordini = Ultimo("Tavoli_Ordini"), documenti = Ultimo("Documenti")
            Dim macchina = Tasks.Task.Run(Sub()
                                              For i = 1 To 150
                                                  If Controllo("DITRON", "stato").StartsWith("stato attesa") Then
                                                      Controllo("DITRON", "annulla")
                                                      Return
                                                  End If
                                                  Thread.Sleep(200)
                                              Next
                                          End Sub)
            Assert.NotEqual(DialogResult.OK, Paga("frmKPayDitron"))
            Assert.True(macchina.Wait(1000))
            Assert.Equal(ordini, Ultimo("Tavoli_Ordini"))
            Assert.Equal(documenti, Ultimo("Documenti"))
        Finally
            Ripristina()
        End Try
    End Sub
End Class
