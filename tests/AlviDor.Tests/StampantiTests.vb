' Ticket printers, on the stand-ins .ci/run starts: the ESC/POS printers of stubs/Devices (receipt printer on
' 127.0.0.1:9100 and the pty ./COM9, kitchen printer on 127.0.0.3:9100 and ./COM10; each ticket as text in
' $STAMPANTI/cassa and $STAMPANTI/cucina) and the 80 mm Windows printer, the CUPS queue AlviDor80 printing to PDF in
' ~/PDF (cups-pdf). The receipt screen as a paid order reaches it, and the printers screen (frmStampanti).
Imports System.IO
Imports System.Reflection
Imports AlviDor

''' <summary>
''' Tests ticket printing from end to end, on the receipt, kitchen and PDF printers. The order tests
''' first set the printer globals and record the highest ticket number in each ESC/POS output
''' folder. Then they pay an order through the receipt screen and poll the folders, or the cups-pdf
''' output, for a new ticket naming the test's own article. The printers-screen tests insert
''' Stampanti rows with SQL and open the screen on the shared UI thread through Stampanti. They
''' drive its grid and buttons, then check the database and the message boxes that UI recorded.
''' Every test calls Ambiente.Inizializza, and each uses distinctive reparto or article names so its
''' rows can be found and removed.
''' </summary>
Public Class StampantiTests

#Region "helpers"
    ''' <summary>
    ''' Tickets are files named by their number, such as 12.txt. Other files here, like
    ''' carta-esaurita, are skipped by the *.txt filter in Ultimo and Scontrino.
    ''' </summary>
    Private Shared Function Cartella(stampante As String) As String
        Return Path.Combine(Environment.GetEnvironmentVariable("STAMPANTI"), stampante)
    End Function

    ''' <summary>Number of the last ticket the printer has written so far.</summary>
    Private Shared Function Ultimo(stampante As String) As Integer
        ' DefaultIfEmpty(0) makes an empty folder give 0, so every later ticket counts as new. For
        ' example, files 7.txt and 12.txt give 12.
        Return Directory.GetFiles(Cartella(stampante), "*.txt").Select(Function(f) CInt(Path.GetFileNameWithoutExtension(f))).DefaultIfEmpty(0).Max()
    End Function

    ''' <summary>The first ticket after number dopo that contains testo (waits for it up to 10 s); Nothing if none.</summary>
    Private Shared Function Scontrino(stampante As String, dopo As Integer, testo As String) As String
        Dim fine = Date.Now.AddSeconds(10)
        Do
            ' The folder is reread on every pass, so tickets written while waiting are found. Only
            ' numbers above dopo count, which keeps tickets from earlier tests out.
            For Each f In Directory.GetFiles(Cartella(stampante), "*.txt").OrderBy(Function(x) x)
                If CInt(Path.GetFileNameWithoutExtension(f)) > dopo Then
                    Dim t = File.ReadAllText(f)
                    If t.Contains(testo) Then Return t
                End If
            Next
            ' The deadline is tested only after a full scan, so a ticket that appears just before
            ' it is still read.
            If Date.Now > fine Then Return Nothing
            Threading.Thread.Sleep(200)
        Loop
    End Function

    ''' <summary>
    ''' The folder may not exist until the first PDF is printed, hence the Directory.Exists check in
    ''' Pdf.
    ''' </summary>
    Private Shared ReadOnly CartellaPdf As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")

    ''' <summary>The text of the first PDF written by cups-pdf after the time dopo that contains testo (waits up to 60 s).</summary>
    Private Shared Function Pdf(dopo As Date, testo As String) As String
        Dim fine = Date.Now.AddSeconds(60)
        Do
            If Directory.Exists(CartellaPdf) Then
                ' Callers pass a time one second before the order, so a PDF stamped at the start
                ' of the test still qualifies.
                For Each f In New DirectoryInfo(CartellaPdf).GetFiles("*.pdf").Where(Function(x) x.LastWriteTime >= dopo)
                    ' With "-" pdftotext writes the text to standard output, and -layout keeps the
                    ' columns. A PDF that is still being written and lacks testo is simply tried
                    ' again on the next pass.
                    Dim p = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & f.FullName & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    ' Standard output is read to its end before WaitForExit, so the child never
                    ' blocks on a full pipe.
                    Dim t = p.StandardOutput.ReadToEnd()
                    p.WaitForExit()
                    If t.Contains(testo) Then Return t
                Next
            End If
            If Date.Now > fine Then Return Nothing
            Threading.Thread.Sleep(500)
        Loop
    End Function

    ''' <summary>
    ''' A paid order of qta of the test's own article, as a payment form ends it: the receipt screen saves the order and
    ''' prints the summaries on the configured printers, then closes itself. No fiscal register. Returns the order.
    ''' </summary>
    Private Shared Function OrdinePagato(articolo As String, prezzo As Decimal, qta As Integer) As DataRow
        Ambiente.Inizializza()
        Assert.True(OpenConnection())
        ' With demo mode off, no fiscal driver and digital off, the receipt screen only prints the
        ' summaries.
        m_config_app_demo = False
        m_config_reg_driver = "" : m_config_reg_digital = False
        ' Creates a category on reparto 1, the article under the newest category (MAX(id_sys)), a
        ' takeaway room and a free table. Str always writes a dot decimal, so 3.5D becomes " 3.5"
        ' whatever the culture.
        Ambiente.Sql("INSERT INTO Categorie (Descrizione, Visibile, id_rep) VALUES ('CAT " & articolo & "', 1, 1)",
                     "INSERT INTO Articoli (articolo, id_sca, listino1, Visibile_Cliente, PreferitiTipo) SELECT '" & articolo & "', MAX(id_sys), " & Str(prezzo) & ", 1, 0 FROM Categorie",
                     "INSERT INTO Sale (nome) VALUES ('ASPORTO STAMPANTI')",
                     "INSERT INTO Tavoli (id_sal, Codice, Stato, Asporto) SELECT MAX(id_sys), 'STA', 'L', 1 FROM Sale")
        ' The category's id_rep is joined in, so the product row carries its reparto.
        m_TableProduct = getDataTable("SELECT Articoli.*, Categorie.id_rep FROM Articoli LEFT JOIN Categorie ON Articoli.id_sca=Categorie.id_sys WHERE Articoli.articolo='" & articolo & "'")
        m_TableOrder.Rows.Clear()
        ' Holds the article id, name, unit price, quantity and line total. For example, 3.5 × 2 =
        ' 7.00 gives the "2 X PANINO RETE 7,00 E" line checked later.
        m_TableOrder.Rows.Add(m_TableProduct.Rows(0)("id_sys"), articolo, prezzo, qta, prezzo * qta, "", "", 0, False, "", "", 0, 0, "")
        ' The form must run on the UI thread. ShowDialog returns once the form closes itself, and
        ' UI's timer answers any message box it opens.
        UI.Esegui(Sub()
                      Dim p = AlviDor.My.MyProject.Forms.frmKPayPrint
                      p.m_CodicePagamento = 1 : p.m_CodicePagamentoRT = 1
                      p.m_ValoreDaPagare = prezzo * qta
                      Assert.Equal(DialogResult.OK, p.ShowDialog())
                      p.Dispose()
                  End Sub)
        ' The newest order row with this article is this test's order, even if earlier runs left
        ' rows with the same name.
        Return getDataTable("SELECT o.* FROM Tavoli_Ordini o WHERE o.id_sys=(SELECT MAX(id_ord) FROM Tavoli_Ordini_Articoli WHERE articolo='" & articolo & "')").Rows(0)
    End Function

    ''' <summary>
    ''' Empties m_TableOrder so the next test's order holds only its own row.
    ''' </summary>
    Private Shared Sub Ripristina()
        getXMLConnection()
        m_TableOrder.Rows.Clear()
    End Sub

    ''' <summary>Opens the printers screen (as the dashboard does, but not modal), runs azione on it, closes it.</summary>
    Private Shared Sub Stampanti(azione As Action(Of frmStampanti))
        UI.Esegui(Sub()
                      Dim f = AlviDor.My.MyProject.Forms.frmStampanti
                      Try
                          f.Show()
                          UI.Attendi(1500)   ' its timer checks the ESC/POS printers once
                          azione(f)
                      Finally
                          ' Closing and disposing in Finally, even after a failed assert, makes
                          ' the next access to the My.Forms default instance create a fresh form.
                          f.Close()
                          f.Dispose()
                      End Try
                  End Sub)
    End Sub

    Private Shared Function Riga(f As frmStampanti, reparto As String) As DataGridViewRow
        ' Returns Nothing when no row has that reparto, and Seleziona then throws.
        Return f.dgStampanti.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) Convert.ToString(r.Cells("Reparto").Value) = reparto)
    End Function

    Private Shared Sub Seleziona(f As frmStampanti, reparto As String)
        ' The selected row is the one that the Stampa and Elimina buttons then act on.
        f.dgStampanti.CurrentCell = Riga(f, reparto).Cells("Reparto")
    End Sub

    Private Shared Sub Stampante(reparto As String, stampante As String, com As String, ip As String)
        ' The values are concatenated unescaped, so reparto and printer names must not contain
        ' quotes.
        Ambiente.Sql("INSERT INTO Stampanti (numero, reparto, stampante, IdStampanteControllo, com, ip, fontsize, StampaRiepilogativa, Note) VALUES (0, '" &
                     reparto & "', '" & stampante & "', 0, '" & com & "', '" & ip & "', '10', 0, '')")
    End Sub
#End Region

    <Fact>
    Public Sub OrdinePagatoStampaLoScontrinoSullaStampanteDiCassaELaCopiaInCucinaViaRete()
        Try
            Ambiente.Inizializza()
            ' The receipt and kitchen printers share port 9100 and differ only by address.
            m_config_printer_ip = "127.0.0.1" : m_config_printer_port = "9100" : m_config_printer_ip_kicthen = "127.0.0.3"
            ' Ticket numbers taken before the order, so only tickets printed after it are
            ' searched.
            Dim cassa = Ultimo("cassa"), cucina = Ultimo("cucina")
            Dim ordine = OrdinePagato("PANINO RETE", 3.5D, 2)
            Dim numero = "ORDINE N. " & ordine("Progressivo_Giornaliero").ToString

            Dim t = Scontrino("cassa", cassa, "PANINO RETE")
            Assert.NotNull(t)
            ' Each printed line is framed by "|", and the style that the printer applied follows
            ' it.
            Assert.Contains("|           ***** RALVERIX KIOSK *****           | grassetto", t)
            Assert.Matches("\|\s+" & numero & "\s+\| grassetto", t)
            Assert.Matches("\|2 X PANINO RETE\s+7,00 E\s+\|", t)
            Assert.Contains("TOTALE ORDINE 7,00", t)
            Assert.Contains("[CODE39] ralverix_kiosk_0001", t)
            ' the kitchen copy goes to the kitchen printer, not again to the receipt printer
            Dim k = Scontrino("cucina", cucina, "PANINO RETE")
            Assert.NotNull(k)
            Assert.Contains(numero, k)
            ' Exactly one new receipt ticket proves the kitchen copy was not also sent to the
            ' receipt printer.
            Assert.Equal(cassa + 1, Ultimo("cassa"))
        Finally
            Ripristina()
        End Try
    End Sub

    <Fact>
    Public Sub OrdinePagatoStampaScontrinoECopiaCucinaSulleStampantiSeriali()
        Try
            Ambiente.Inizializza()
            m_config_printer_serial = "COM9" : m_config_printer_serial_kicthen = "COM10"
            Dim cassa = Ultimo("cassa"), cucina = Ultimo("cucina")
            Dim ordine = OrdinePagato("TOAST SERIALE", 2.5D, 1)
            Dim t = Scontrino("cassa", cassa, "TOAST SERIALE")
            Assert.NotNull(t)
            Assert.Contains("ORDINE N. " & ordine("Progressivo_Giornaliero").ToString, t)
            Assert.Contains("TOTALE ORDINE 2,50", t)
            Assert.NotNull(Scontrino("cucina", cucina, "TOAST SERIALE"))
        Finally
            Ripristina()
        End Try
    End Sub

    <Fact>
    Public Sub OrdinePagatoStampaIlRiepilogo80mmSullaStampanteWindowsInPdf()
        Try
            Ambiente.Inizializza()
            ' Routes the summary to the Windows print queue, which cups-pdf turns into a PDF.
            m_config_printer_driver = "AlviDor80"
            Dim inizio = Date.Now.AddSeconds(-1)
            Dim ordine = OrdinePagato("PIADINA PDF", 4D, 3)
            Dim t = Pdf(inizio, "NUMERO ORDINE # " & ordine("id_sys").ToString)
            Assert.NotNull(t)
            Assert.Contains("PIADINA PDF", t)
            Assert.Contains("TOTALE ORDINE", t)
            ' 4 × 3 gives the 12,00 total.
            Assert.Contains("12,00", t)
        Finally
            Ripristina()
        End Try
    End Sub

    <Fact>
    Public Sub ElencoAggiungeModificaEdEliminaLeStampanti()
        Try
            Ambiente.Inizializza()
            Assert.True(OpenConnection())
            ' a printer stored without a mirror printer (IdStampanteControllo NULL)
            Ambiente.Sql("INSERT INTO Stampanti (numero, reparto, stampante, ip) VALUES (0, 'BAR ELENCO', 'ESC/POS', '127.0.0.1')")
            Stampanti(Sub(f)
                          Assert.Equal("127.0.0.1", Riga(f, "BAR ELENCO").Cells("Ip").Value)
                          ' a new printer typed in the last row, then saved
                          f.dgStampanti.Rows.Add("", "PIZZERIA NUOVA", "", "ESC/POS", "", "12", "Riepilogo sempre", "", "127.0.0.3")
                          f.btnSalva.PerformClick()
                          Assert.Equal("Salvataggio effettuato con successo", UI.UltimoMessaggio, ignoreCase:=True)
                          Dim nuova = getDataTable("SELECT * FROM Stampanti WHERE reparto='PIZZERIA NUOVA'")
                          Assert.Equal(1, nuova.Rows.Count)
                          Assert.Equal("127.0.0.3", nuova.Rows(0)("ip").ToString)
                          Assert.Equal(2, CInt(nuova.Rows(0)("StampaRiepilogativa")))
                          ' The id is kept so the rename can be checked against the same database
                          ' row.
                          Dim id = CLng(nuova.Rows(0)("id_sys"))
                          ' renamed and saved again: the same row
                          Riga(f, "PIZZERIA NUOVA").Cells("Reparto").Value = "PIZZERIA FORNO"
                          f.btnSalva.PerformClick()
                          Assert.Equal("PIZZERIA FORNO", getDataTable("SELECT reparto FROM Stampanti WHERE id_sys=" & id).Rows(0)(0).ToString)
                          ' deleted
                          Seleziona(f, "PIZZERIA FORNO")
                          f.btnElimina.PerformClick()
                          Assert.Null(Riga(f, "PIZZERIA FORNO"))
                          Assert.Equal(0, getDataTable("SELECT * FROM Stampanti WHERE id_sys=" & id).Rows.Count)
                      End Sub)
        Finally
            ' All three names are deleted because the test may stop at any step.
            Ambiente.Sql("DELETE FROM Stampanti WHERE reparto IN ('BAR ELENCO', 'PIZZERIA NUOVA', 'PIZZERIA FORNO')")
        End Try
    End Sub

    <Fact>
    Public Sub SalvaRifiutaUnaStampanteEscPosConIpNonValido()
        Ambiente.Inizializza()
        Assert.True(OpenConnection())
        Stampanti(Sub(f)
                      ' The last octet, 300, is above 255, so the address is invalid.
                      f.dgStampanti.Rows.Add("", "GRIGLIA IP ERRATO", "", "ESC/POS", "", "10", "No", "", "127.0.0.300")
                      f.btnSalva.PerformClick()
                      Assert.Equal("Attenzione, controlla indirizzo ip!", UI.UltimoMessaggio, ignoreCase:=True)
                      Assert.Equal(0, getDataTable("SELECT * FROM Stampanti WHERE reparto='GRIGLIA IP ERRATO'").Rows.Count)
                  End Sub)
    End Sub

    <Fact>
    Public Sub IlControlloStatoSegnaInRossoLeStampantiSpenteOSenzaCarta()
        Dim carta = Path.Combine(Cartella("cucina"), "carta-esaurita")
        Try
            Ambiente.Inizializza()
            Assert.True(OpenConnection())
            Stampante("STATO ACCESA", "ESC/POS", "", "127.0.0.1")
            Stampante("STATO SENZA CARTA", "ESC/POS", "", "127.0.0.3")
            Stampante("STATO SPENTA", "ESC/POS", "", "127.0.0.9")
            File.WriteAllText(carta, "")
            ' Messages already recorded are counted so that only the screen's new ones are checked
            ' afterwards.
            Dim messaggi = UI.Messaggi.Count
            Stampanti(Sub(f)
                          ' Dark red in the id_sys cell marks a printer in error.
                          Dim rosso = Drawing.Color.FromArgb(192, 0, 0)
                          Assert.NotEqual(rosso, Riga(f, "STATO ACCESA").Cells("id_sys").Style.BackColor)
                          Assert.Equal(rosso, Riga(f, "STATO SENZA CARTA").Cells("id_sys").Style.BackColor)
                          Assert.Equal(rosso, Riga(f, "STATO SPENTA").Cells("id_sys").Style.BackColor)
                      End Sub)
            Dim nuovi = UI.Messaggi.Skip(messaggi).Select(Function(m) m.ToUpper).ToList()
            Assert.Contains(nuovi, Function(m) m.EndsWith("STAMPANTE IN ERRORE!" & vbCrLf & "MANCA CARTA O STAMPANTE APERTA."))
            Assert.Contains(nuovi, Function(m) m.EndsWith("STAMPANTE IN ERRORE!" & vbCrLf & "LA STAMPANTE È SPENTA O NON RAGGIUNGIBILE."))
        Finally
            File.Delete(carta)
            Ambiente.Sql("DELETE FROM Stampanti WHERE reparto LIKE 'STATO %'")
        End Try
    End Sub

    <Fact>
    Public Sub StampeDiProvaSuEscPosWindowsESeriale()
        Try
            Ambiente.Inizializza()
            Assert.True(OpenConnection())
            Stampante("PROVA ESCPOS", "ESC/POS", "", "127.0.0.1")
            Stampante("PROVA WINDOWS", "AlviDor80", "", "")
            ' A serial printer needs only its COM number. It has no printer name and no address.
            Stampante("PROVA SERIALE", "", "9", "")
            Dim cassa = Ultimo("cassa"), inizio = Date.Now.AddSeconds(-1)
            Stampanti(Sub(f)
                          Seleziona(f, "PROVA ESCPOS") : f.btnStampa.PerformClick()
                          Seleziona(f, "PROVA WINDOWS") : f.btnStampa.PerformClick()
                          Seleziona(f, "PROVA SERIALE") : f.btnStampa.PerformClick()
                      End Sub)
            Dim t = Scontrino("cassa", cassa, "REPARTO PROVA ESCPOS")
            Assert.NotNull(t)
            Assert.Matches("STAMPA PAGINA DI PROVA\s*\| grassetto altezza x5 inverso", t)
            ' The serial test page is searched in the receipt folder too, since COM9 is the
            ' receipt printer's port, as in the serial order test.
            Dim s = Scontrino("cassa", cassa, "STAMPA DI PROVA")
            Assert.NotNull(s)
            Assert.Contains("Software RalveRix Ver. 2.0", s)
            Assert.NotNull(Pdf(inizio, "REPARTO PROVA WINDOWS"))
        Finally
            Ambiente.Sql("DELETE FROM Stampanti WHERE reparto LIKE 'PROVA %'")
        End Try
    End Sub

    <Fact>
    Public Sub AzzeraCodaSegnaStampateLeComandeInCoda()
        Ambiente.Inizializza()
        Assert.True(OpenConnection())
        ' An open order holding one article that is still queued (stampa 0).
        Ambiente.Sql("INSERT INTO Tavoli_Ordini (id_tav, Note, Stato) VALUES (0, 'CODA STAMPANTI', 'A')",
                     "INSERT INTO Tavoli_Ordini_Articoli (id_ord, articolo, quantita, stampa) SELECT MAX(id_sys), 'COMANDA IN CODA', 1, 0 FROM Tavoli_Ordini")
        Stampanti(Sub(f)
                      f.btnAzzeraCoda.PerformClick()
                      Assert.Equal("Coda di stampa azzerata con successo!", UI.UltimoMessaggio, ignoreCase:=True)
                  End Sub)
        ' Clearing the queue sets stampa to 2 on the queued article.
        Assert.Equal(2, CInt(getDataTable("SELECT stampa FROM Tavoli_Ordini_Articoli WHERE articolo='COMANDA IN CODA'").Rows(0)(0)))
    End Sub
End Class
