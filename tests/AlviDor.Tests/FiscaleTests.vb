Imports System.IO
Imports System.Reflection
Imports AlviDor

''' <summary>Fiscal printers (reg_driver): a paid order's receipt and department tickets as frmKPayPrint prints
''' them, then the daily close from the dashboard or the FISCALCLOSE barcode, through each driver class against
''' its stand-in started by .ci/run; what the stand-in printed is read from $FISCALI/&lt;its folder&gt;.</summary>
Public Class FiscaleTests

    ''' <summary>
    ''' Each row gives the driver, its address and port, the output folder under FISCALI, and the
    ''' payment code. It also says whether the close runs from the dashboard button or from the
    ''' FISCALCLOSE barcode. The payment code 1 to 3 indexes CONTANTI, ASSEGNI, CARTA DI CREDITO.
    ''' </summary>
    <Theory>
    <InlineData("RCH", "127.0.0.1:8081", "", "rch", 1, False)>
    <InlineData("EPSON", "127.0.0.1:8082", "", "epson", 3, True)>
    <InlineData("XON/XOFF", "127.0.0.1", "1471", "xonxoff", 1, True)>
    <InlineData("MICRELECXONXOFF", "COM8", "9600", "xonxoffcom", 3, False)>
    <InlineData("MICRELEC", "127.0.0.2", "9101", "micrelec", 3, True)>
    <InlineData("DITRONWINECR", "", "", "ditron", 1, False)>
    Public Sub OrdinePagatoStampaScontrinoTallonciniEChiudeLaGiornata(driver As String, ip As String, porta As String,
                                                                      cartella As String, pagamentoRT As Integer, dalCruscotto As Boolean)
        Ambiente.Inizializza()
        Dim dir = Path.Combine(Environment.GetEnvironmentVariable("FISCALI"), cartella)
        ' The upper-cased folder name is appended to every department name and order note. Each
        ' case therefore creates rows with distinct names, and the lookups by name below find only
        ' its own rows.
        Dim suffisso = cartella.ToUpper
        Ambiente.Sql("INSERT INTO Stampanti (numero, reparto, stampante, IdStampanteControllo, com, ip, fontsize, StampaRiepilogativa, Note) " &
                     "VALUES (0, 'CUCINA-" & suffisso & "', '', 0, '', '', '10', 0, ''), (0, 'BAR-" & suffisso & "', '', 0, '', '', '10', 0, '')",
                     "INSERT INTO Tavoli_Ordini (id_tav, Progressivo_Giornaliero, Note, Data) VALUES (0, 42, 'FISCALE-" & suffisso & "', '" & Today.ToString("dd/MM/yyyy") & "')")
        ' The driver settings and the discount are shared globals, so they are saved here and put
        ' back in the Finally block.
        Dim vecchi = {m_config_reg_driver, m_config_reg_ip, m_config_reg_port}
        Dim vecchioSconto = m_config_sconto_percentuale
        ' The files already in the folder are listed before printing. Stampati then considers only
        ' files that appear afterwards.
        Dim prima = Directory.GetFiles(dir)
        Dim cucina, bar, ordine As Long
        Try
            UI.Esegui(Sub()
                          cucina = CLng(getDataTable("SELECT id_sys FROM Stampanti WHERE reparto='CUCINA-" & suffisso & "'").Rows(0)(0))
                          bar = CLng(getDataTable("SELECT id_sys FROM Stampanti WHERE reparto='BAR-" & suffisso & "'").Rows(0)(0))
                          ordine = CLng(getDataTable("SELECT id_sys FROM Tavoli_Ordini WHERE Note='FISCALE-" & suffisso & "'").Rows(0)(0))
                          ' The second line has id_art -1 and price 0 and belongs to the kitchen
                          ' department. It must show as "+ BUFALA" under the pizza on the kitchen
                          ' ticket, and must be absent from the receipt.
                          Ambiente.Sql("INSERT INTO Tavoli_Ordini_Articoli (id_ord, id_art, id_rep, articolo, quantita, prezzo, importo) VALUES " &
                                       "(" & ordine & ", 1, " & cucina & ", 'PIZZA MARGHERITA', 2, 7.5, 15), (" & ordine & ", -1, " & cucina & ", '+ BUFALA', 1, 0, 0), " &
                                       "(" & ordine & ", 2, " & bar & ", 'ACQUA', 1, 1.5, 1.5)")
                          m_config_reg_driver = driver : m_config_reg_ip = ip : m_config_reg_port = porta
                          ' With a 10 percent discount: 15,00 + 1,50 = 16,50. Ten percent of that
                          ' is 1,65, and 16,50 - 1,65 = 14,85. That is m_ValoreDaPagare and the
                          ' SCONTO and TOTALE lines asserted below.
                          m_config_sconto_percentuale = 10
                          m_TableOrder.Rows.Clear()
                          m_TableOrder.Rows.Add(1, "Pizza Margherita", 7.5D, 2, 15D, "", "", 0, False, "", "", 0, 0, "")
                          ' The Bufala row differs from the other two by its zero price and the 1
                          ' in its thirteenth value. The receipt asserts expect no line for it.
                          m_TableOrder.Rows.Add(3, "Bufala", 0D, 1, 0D, "", "", 0, False, "", "", 0, 1, "")
                          m_TableOrder.Rows.Add(2, "Acqua", 1.5D, 1, 1.5D, "", "", 0, False, "", "", 0, 0, "")
                          Dim messaggi = UI.Messaggi.Count
                          Using f As New frmKPayPrint With {.m_ValoreDaPagare = 14.85D, .m_CodicePagamentoRT = pagamentoRT}
                              ' m_ProgressivoGiornaliero and m_IDOrdine are non-public fields, so
                              ' they are set through Imposta. The 42 reappears as "ORDINE N. 42"
                              ' on the receipt.
                              Imposta(f, "m_ProgressivoGiornaliero", 42L)
                              Imposta(f, "m_IDOrdine", ordine)
                              Chiama(f, "StampaRegScontrino")
                              Chiama(f, "StampaRegTallon")
                          End Using
                          ' An unchanged message count means printing the receipt and the tickets
                          ' raised no message at all.
                          Assert.Equal(messaggi, UI.Messaggi.Count)
                      End Sub)

            ' Exactly one new file whose name contains "-scontrino-" is expected. Its lines are
            ' joined with vbLf so the patterns can end each line with \n.
            Dim scontrino = String.Join(vbLf, Stampati(dir, prima, "-scontrino-", 1)(0))
            Assert.Matches("PIZZA MARGHERITA +10% +15,00\n +2 x 7,50\n", scontrino)
            Assert.Matches("ACQUA +10% +1,50\n", scontrino)
            Assert.Matches("SCONTO.* -1,65\n", scontrino)
            Assert.Contains("ORDINE N. 42", scontrino)
            Assert.DoesNotContain("BUFALA", scontrino)
            Assert.Matches("TOTALE COMPLESSIVO +14,85\n", scontrino)
            Assert.Matches({"CONTANTI", "ASSEGNI", "CARTA DI CREDITO"}(pagamentoRT - 1) & " +14,85\n", scontrino)

            ' Two non-fiscal tickets are expected, ordered by file name. The first must be the
            ' kitchen's and the second the bar's.
            Dim tallonicini = Stampati(dir, prima, "-nonfiscale-", 2).Select(Function(t) String.Join(vbLf, t)).ToList()
            ' a department's ticket number counts the day's earlier orders of it: the day's first prints # 1
            Dim biglietto = Function(reparto As Long) 1 + CInt(Valore("SELECT count(DISTINCT Tavoli_Ordini.id_sys) FROM Tavoli_Ordini INNER JOIN Tavoli_Ordini_Articoli ON Tavoli_Ordini_Articoli.id_ord=Tavoli_Ordini.id_sys" &
                                                                 " WHERE Data='" & Today.ToString("dd/MM/yyyy") & "' AND id_rep=" & reparto & " AND Tavoli_Ordini.id_sys<" & ordine))
            Assert.Matches("CUCINA-" & suffisso & " # " & biglietto(cucina) & "\n", tallonicini(0))
            Assert.Matches("2 X PIZZA MARGHERITA +15,00\n", tallonicini(0))
            Assert.Contains("    + BUFALA", tallonicini(0))
            Assert.Contains("RalveRix - ", tallonicini(0))
            Assert.Matches("BAR-" & suffisso & " # " & biglietto(bar) & "\n", tallonicini(1))
            Assert.Matches("1 X ACQUA +1,50\n", tallonicini(1))

            UI.Risposta = DialogResult.OK
            If dalCruscotto Then
                ' The added 'SCO' document has no ChiusuraCassa yet. The expected close number is
                ' the current maximum plus one, and after the button's click this document must
                ' carry exactly that number.
                Ambiente.Sql("INSERT INTO Documenti (id_cassa, tipoDocumento, Totale, Note) VALUES (" & m_config_reg_cassa_id & ", 'SCO', 14.85, 'FISCALE-" & suffisso & "')")
                Dim numero = CLng(getDataTable("SELECT max(ChiusuraCassa) FROM Documenti").Rows(0)(0).ToString) + 1
                UI.Esegui(Sub()
                              Using d As New frmkDashBoard
                                  Chiama(d.btnChiusuraFiscale, "OnClick", EventArgs.Empty)
                              End Using
                          End Sub)
                Assert.Equal(numero, CLng(getDataTable("SELECT ChiusuraCassa FROM Documenti WHERE Note='FISCALE-" & suffisso & "'").Rows(0)(0)))
            Else
                UI.Esegui(Sub()
                              Using h As New frmKHome
                                  ' The home form's timers are switched off, so only the simulated
                                  ' Enter on the barcode box can start the close.
                                  For Each t In {h.tTimerUpdate, h.tTimerBanner, h.tTimerBarcode, h.tTimerLogOut, h.tTimerLoad}
                                      t.Enabled = False
                                  Next
                                  h.txtBarcode.Text = "FISCALCLOSE"
                                  Chiama(h.txtBarcode, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                              End Using
                          End Sub)
            End If
            ' Whichever way it was started, the close must produce one new "-chiusuraZ-" file.
            Dim chiusura = String.Join(vbLf, Stampati(dir, prima, "-chiusuraZ-", 1)(0))
            Assert.Contains("CHIUSURA GIORNALIERA", chiusura)
            Assert.Matches("DOCUMENTI COMMERCIALI +[1-9]", chiusura)
        Finally
            ' Cleanup removes only this case's two printers. The orders, order lines and document
            ' added above stay in the database.
            Ambiente.Sql("DELETE FROM Stampanti WHERE reparto IN ('CUCINA-" & suffisso & "', 'BAR-" & suffisso & "')")
            m_config_reg_driver = vecchi(0) : m_config_reg_ip = vecchi(1) : m_config_reg_port = vecchi(2)
            m_config_sconto_percentuale = vecchioSconto
            m_TableOrder.Rows.Clear()
        End Try
    End Sub

    ''' <summary>The documents of one kind the stand-in printed since <paramref name="prima"/>, oldest first,
    ''' waiting up to 15 s for <paramref name="quanti"/> of them (some stand-ins work after the driver returns).</summary>
    Private Shared Function Stampati(dir As String, prima As String(), tipo As String, quanti As Integer) As List(Of String())
        ' Polls the folder every 100 ms for up to 15 s. It stops as soon as there are enough new
        ' files of the kind, or when time runs out.
        Dim nuovi As New List(Of String)
        Dim fine = Date.Now.AddSeconds(15)
        Do
            nuovi = Directory.GetFiles(dir).Except(prima).Where(Function(f) f.Contains(tipo)).OrderBy(Function(f) f).ToList()
            If nuovi.Count >= quanti OrElse Date.Now > fine Then Exit Do
            Threading.Thread.Sleep(100)
        Loop
        ' The count must match exactly, so an extra file of the same kind fails the test as much
        ' as a missing one does.
        Assert.True(nuovi.Count = quanti, tipo & ": " & nuovi.Count & " stampati in " & dir & ", attesi " & quanti)
        Return nuovi.Select(Function(f) File.ReadAllLines(f)).ToList()
    End Function

    Private Shared Sub Imposta(oggetto As Object, campo As String, valore As Object)
        ' GetField looks only at instance non-public fields visible on the object's runtime type.
        ' A wrong name yields Nothing, and SetValue then fails with a NullReferenceException.
        oggetto.GetType.GetField(campo, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(oggetto, valore)
    End Sub

End Class
