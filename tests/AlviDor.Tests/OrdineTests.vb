Imports AlviDor
Imports System.Reflection

''' <summary>The kiosk order path, from frmKHome to the saved order, through the forms' own handlers.</summary>
Public Class OrdineTests

    ''' <summary>
    ''' Drives nested modal dialogs: each step waits until its form type is the topmost open form (and has
    ''' been so for its wait), then runs its action posted on the UI thread, so that a dialog the action
    ''' opens does not stop the next steps. An action that throws, or a step not reached in 20 s, stops the
    ''' chain and cancels the open dialogs.
    ''' </summary>
    Private Class Passi
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread's message loop, which keeps running inside
        ''' each nested ShowDialog, so steps keep being checked while the dialogs block their
        ''' callers.
        ''' </summary>
        Private WithEvents m_Timer As New Windows.Forms.Timer With {.Interval = 100}
        ''' <summary>
        ''' Pending steps in order: the form type to wait for and the action wrapped to take a plain
        ''' Form; kept in step with m_Attese, one wait per step.
        ''' </summary>
        Private ReadOnly m_Coda As New Queue(Of KeyValuePair(Of Type, Action(Of Form)))
        ''' <summary>
        ''' Minimum wait in milliseconds for each step; dequeued together with its step so the two
        ''' queues stay aligned.
        ''' </summary>
        Private m_Attese As New Queue(Of Integer)
        ''' <summary>
        ''' Time of Avvia or of the last step fired: both the per-step wait and the 20 s limit count
        ''' from here, so the limit applies to each step, not to the whole chain.
        ''' </summary>
        Private m_Da As Date
        ''' <summary>
        ''' Stays Nothing while all goes well; otherwise holds the first failure text, which later
        ''' failures do not overwrite, and the tests assert on it with it as the message.
        ''' </summary>
        Public Errore As String

        ''' <summary>
        ''' Returns Me so calls chain. The cast to T only runs on a form whose type equals
        ''' GetType(T) exactly, since the tick compares types with IsNot, so a subclass of T never
        ''' matches.
        ''' </summary>
        Public Function Quando(Of T As Form)(azione As Action(Of T), Optional attesaMs As Integer = 300) As Passi
            m_Coda.Enqueue(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) azione(CType(f, T))))
            m_Attese.Enqueue(attesaMs)
            Return Me
        End Function

        ''' <summary>
        ''' Called inside the same UI.Esegui body that taps btnStart, so the timer is already
        ''' running when that tap opens the first modal dialog and blocks.
        ''' </summary>
        Public Sub Avvia()
            m_Da = Date.Now
            m_Timer.Start()
        End Sub

        Private Sub m_Timer_Tick(sender As Object, e As EventArgs) Handles m_Timer.Tick
            ' Only visible forms count, and the last one in OpenForms is taken as the topmost.
            Dim aperti = Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList()
            ' Stops only when no step is left and no visible modal remains; a dialog still open
            ' after the last step keeps the timer going until the 20 s limit sets Errore to
            ' "aperti: ..." and cancels it.
            If m_Coda.Count = 0 AndAlso Not aperti.Any(Function(x) x.Modal) Then m_Timer.Stop() : Return
            Dim f = aperti.LastOrDefault()
            ' Two ways out: an action threw, or no step has fired for 20 s since the previous one.
            If Errore IsNot Nothing OrElse (Date.Now - m_Da).TotalSeconds > 20 Then
                ' When steps remain, the text names the form type that never came on top, then
                ' lists the visible forms by Name to show where the flow stopped instead.
                If Errore Is Nothing Then Errore = If(m_Coda.Count = 0, "", "passo " & m_Coda.Peek().Key.Name & " mai raggiunto; ") & "aperti: " & String.Join(", ", aperti.Select(Function(x) x.Name))
                ' Emptying the queue ends the chain, so once the dialogs below are gone the check
                ' at the top stops the timer.
                m_Coda.Clear()
                For Each x In aperti
                    ' Setting DialogResult on a modal form closes it, so each pending ShowDialog
                    ' returns and the test's UI.Esegui call can finish instead of hanging.
                    If x.Modal Then x.DialogResult = DialogResult.Cancel
                Next
                Return
            End If
            ' Waits while the top form is not the awaited type, or is the awaited type but already
            ' closing with a DialogResult set (for example the previous instance of frmKOrdine or
            ' frmKCheckout on its way out).
            If m_Coda.Count = 0 OrElse f Is Nothing OrElse f.GetType() IsNot m_Coda.Peek().Key OrElse f.DialogResult <> DialogResult.None Then Return
            ' The wait counts from the previous step, not from when this form appeared; for
            ' example frmKOrdine waits 1200 ms instead of the default 300.
            If (Date.Now - m_Da).TotalMilliseconds < m_Attese.Peek() Then Return
            Dim passo = m_Coda.Dequeue()
            m_Attese.Dequeue()
            ' Resets the clock so the next step's wait and timeout start now.
            m_Da = Date.Now
            ' Posting with BeginInvoke lets this tick return at once; if the action opens a modal
            ' dialog, that ShowDialog blocks inside the posted call while the timer keeps ticking
            ' in the dialog's loop and drives the next step.
            f.BeginInvoke(Sub()
                              Try
                                  passo.Value.Invoke(f)
                              Catch ex As Exception
                                  ' Caught here so the exception does not escape the message loop;
                                  ' the next tick sees Errore and cancels the open dialogs.
                                  If Errore Is Nothing Then Errore = passo.Key.Name & ": " & ex.ToString()
                              End Try
                          End Sub)
        End Sub
    End Class

    ''' <summary>Raises a control's Click (tiles and Guna buttons have no PerformClick), or another On... event.</summary>
    Private Shared Sub Tocca(c As Control, Optional evento As String = "OnClick", Optional args As EventArgs = Nothing)
        ' The method is looked up by name among the non-public instance methods of the control's
        ' runtime type, so the control's own override runs; args must match its parameter type,
        ' such as KeyEventArgs for OnKeyDown or DataGridViewCellEventArgs for OnCellClick.
        c.GetType().GetMethod(evento, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {If(args, EventArgs.Empty)})
    End Sub

    Private Shared Function Tile(Of T As Control)(contenitore As Control, cond As Func(Of T, Boolean)) As T
        ' Searches only the container's direct children; First throws when none matches, and
        ' inside a step that becomes Errore and ends the chain.
        Return contenitore.Controls.OfType(Of T)().First(cond)
    End Function

    ''' <summary>Closes the home screen and clears what an order leaves behind (cart, disk/table, order type, payment),
    ''' as the next order's start would, for the tests that follow.</summary>
    Private Shared Sub Chiudi(home As frmKHome)
        ' The null-conditional call covers a test that failed before the home form was created.
        UI.Esegui(Sub() home?.Dispose())
        ' These module-level tables and fields are shared by every test in the process, so they
        ' are emptied here whatever the test's outcome.
        m_TableOrder.Rows.Clear() : m_TableArticoliGruppo.Rows.Clear()
        m_dischetto_id_tav = 0 : m_dischetto_key = "" : m_TipoOrdine = "" : m_order_pay = ""
    End Sub

    ''' <summary>The test's catalogue: a category with a burger (a variant, a removable onion), water, chips
    ''' (offered as favourite), a menu of burger + drink; returns the ids by name.</summary>
    Private Shared Function Catalogo(s As String) As Dictionary(Of String, Long)
        Dim id As New Dictionary(Of String, Long)
        ' Takes the latest id_sys of a table as the row just inserted, so each lookup must come
        ' right after its own INSERT.
        Dim ultimo = Function(t As String) CLng(getDataTable("SELECT max(id_sys) FROM " & t).Rows(0)(0))
        ' A parent category at Posizione 900, with the test's category under it through id_rif;
        ' the suffix s keeps every name unique per test, so later lookups and asserted rows do not
        ' mix with other tests' data.
        Ambiente.Sql("INSERT INTO Categorie (id_rif, Descrizione, Visibile, Monitor_Comande, Posizione, id_rep) VALUES (0, 'PADRE " & s & "', 1, 0, 900, 0)")
        id("padre") = ultimo("Categorie")
        Ambiente.Sql("INSERT INTO Categorie (id_rif, Descrizione, Visibile, Monitor_Comande, Posizione, id_rep) VALUES (" & id("padre") & ", 'PANINI " & s & "', 1, 0, 1, 0)")
        id("cat") = ultimo("Categorie")
        ' Each entry is name|Listino1|MenuGiorno|PreferitiTipo|visibile_cliente:
        ' "PATATINE|3|0|1|1" costs 3 and is offered as a favourite, CIPOLLA costs 0 and is hidden,
        ' and MENU is the only one with MenuGiorno 1.
        For Each a In {"BURGER|8.5|0|0|1", "ACQUA|1.5|0|0|1", "PATATINE|3|0|1|1", "CIPOLLA|0|0|0|0", "MENU|10|1|0|1"}
            Dim p = a.Split("|"c)
            Ambiente.Sql("INSERT INTO Articoli (articolo, descrizione, id_sca, id_cat, posizione, Listino1, visibile_cliente, MenuGiorno, richiedi_quantita, PreferitiTipo, Disponibilita, StampanteReparto, Cantina, prezzoA) " &
                         "VALUES ('" & p(0) & " " & s & "', 'desc', " & id("cat") & ", 0, 1, " & p(1) & ", " & p(4) & ", " & p(2) & ", 0, " & p(3) & ", 50, 0, '', 0.4)")
            ' The dictionary key is the bare name, such as "BURGER", without the suffix.
            id(p(0)) = ultimo("Articoli")
        Next
        ' Bacon is a + variant of the burger only (id_cat 0, id_art the burger) costing 1; the
        ' onion becomes the burger's ingredient with quantity 1; the menu gets group PANINO with
        ' the burger at PrezzoMenu 10 and group BIBITA with water at 0.
        Ambiente.Sql("INSERT INTO Categorie_Varianti (id_cat, id_art, tipo, gruppo, descrizione, prezzo) VALUES (0, " & id("BURGER") & ", '+', 'EXTRA " & s & "', 'BACON " & s & "', 1)",
                     "INSERT INTO Articoli_Legami_Scarico (id_rif, id_art, quantita, prezzo_meno) VALUES (" & id("BURGER") & ", " & id("CIPOLLA") & ", 1, 0)",
                     "INSERT INTO Articoli_Menu_Giorno (id_rif, id_art, Gruppo, Posizione, PrezzoMenu, Facoltativo, SceltaMin) VALUES (" & id("MENU") & ", " & id("BURGER") & ", 'PANINO', 1, 10, 0, 1)",
                     "INSERT INTO Articoli_Menu_Giorno (id_rif, id_art, Gruppo, Posizione, PrezzoMenu, Facoltativo, SceltaMin) VALUES (" & id("MENU") & ", " & id("ACQUA") & ", 'BIBITA', 2, 0, 0, 1)")
        ' Read after all four statements, but only the first one writes Categorie_Varianti, so
        ' this is the bacon's id.
        id("variante") = ultimo("Categorie_Varianti")
        Return id
    End Function

    ''' <summary>Started as after the licence: eat here with a pager disk (a busy and an unknown one refused first),
    ''' a burger without onion with bacon x2, water, the menu proposed for the burger (its burger with bacon), chips
    ''' from the favourites then removed in the checkout, paid at the counter.</summary>
    <Fact>
    Public Sub MangiaQuiConDischettoProdottiMenuEPagamentoInCassa()
        Ambiente.Inizializza()
        UI.Esegui(Sub() OpenConnection())
        Dim id = Catalogo("ORD1")
        ' One room with table 731 free ('L') and 732 occupied ('O'), no 739; the disk step types
        ' these codes.
        Ambiente.Sql("INSERT INTO Sale (nome) VALUES ('SALA ORD1')",
                     "INSERT INTO Tavoli (id_sal, Codice, Stato, Asporto) SELECT max(id_sys), '731', 'L', 0 FROM Sale",
                     "INSERT INTO Tavoli (id_sal, Codice, Stato, Asporto) SELECT max(id_sys), '732', 'O', 0 FROM Sale")
        Dim idTavolo = CLng(getDataTable("SELECT id_sys FROM Tavoli WHERE Codice='731'").Rows(0)(0))
        ' primo records how many messages came before this test, so the assert below only looks at
        ' the ones this order raised.
        Dim numero As String = Nothing, totale As String = Nothing, schede As Integer = 0, primo = UI.Messaggi.Count
        Dim p As New Passi
        p.Quando(Of frmKHomeScelta)(Sub(f) Tocca(f.btnMangiaQui)) _
         .Quando(Of frmKDischetto)(Sub(f)
                                       ' Tries 732 (busy), then 739 (unknown), then 731; btnCancel
                                       ' clears the entry before each code, and each digit is
                                       ' tapped on its button, for example '7' on btn07 and '0' on
                                       ' btn0, searched through nested controls.
                                       For Each codice In {"732", "739", "731"}
                                           Tocca(f.btnCancel)
                                           For Each c In codice
                                               Tocca(f.Controls.Find(If(c = "0"c, "btn0", "btn0" & c), True)(0))
                                           Next
                                           Tocca(f.btnOk)
                                       Next
                                   End Sub) _
         .Quando(Of frmKOrdine)(Sub(f)
                                    ' F10 on the order form opens frmKAllergeni, which the next
                                    ' step closes; the 1200 ms wait comes before this first action
                                    ' on the form.
                                    Tocca(f, "OnKeyDown", New KeyEventArgs(Keys.F10))
                                End Sub, 1200) _
         .Quando(Of frmKAllergeni)(Sub(f) Tocca(f.btnClose)) _
         .Quando(Of frmKOrdine)(Sub(f)
                                    Tocca(Tile(Of ucCategorie)(f.flpCategorie, Function(c) c.ID = id("cat")))
                                    ' The tap on the burger first offers its menu through
                                    ' frmKMenuSceltaProposta, where the next step takes the burger
                                    ' alone.
                                    Tocca(Tile(Of ucProdotti)(f.flpArticoli, Function(c) c.ID = id("BURGER")))
                                End Sub) _
         .Quando(Of frmKMenuSceltaProposta)(Sub(f) Tocca(Tile(Of ucProdotti)(f.flPanel, Function(c) c.ID = id("BURGER")))) _
         .Quando(Of frmKProduct)(Sub(f)
                                     ' The only ingredient tile is the onion, and tapping it gives
                                     ' the SENZA CIPOLLA row; then bacon, and btnPiu raises the
                                     ' quantity to 2.
                                     Tocca(Tile(Of ucProdotti)(f.flPanelIngredienti, Function(c) True))
                                     Tocca(Tile(Of ucProdotti)(f.flPanelVarianti, Function(c) c.ID = id("variante")))
                                     Tocca(f.btnPiu)
                                     Tocca(f.btnAggiungiCarello)
                                 End Sub) _
         .Quando(Of frmKOrdine)(Sub(f) Tocca(Tile(Of ucProdotti)(f.flpArticoli, Function(c) c.ID = id("ACQUA")))) _
         .Quando(Of frmKProduct)(Sub(f) Tocca(f.btnAggiungiCarello)) _
         .Quando(Of frmKOrdine)(Sub(f) Tocca(Tile(Of ucProdotti)(f.flpArticoli, Function(c) c.ID = id("BURGER")))) _
         .Quando(Of frmKMenuSceltaProposta)(Sub(f) Tocca(Tile(Of ucProdotti)(f.flPanel, Function(c) c.ID = id("MENU")))) _
         .Quando(Of frmKProduct)(Sub(f)
                                     Tocca(Tile(Of ucProdotti)(f.flPanelVarianti, Function(c) c.ID = id("variante")))
                                     Tocca(f.btnAggiungiCarello)
                                 End Sub) _
         .Quando(Of frmKMenuArticoli)(Sub(f) Tocca(Tile(Of ucProdotti)(f.flPanel, Function(c) c.ID = id("ACQUA")))) _
         .Quando(Of frmKMenu)(Sub(f) Tocca(Tile(Of ucScelteMenu)(f.flPanel, Function(c) c.Posizione = 1).lblInfo)) _
         .Quando(Of frmInfoArticolo)(Sub(f) Tocca(f.btnOK)) _
         .Quando(Of frmKMenu)(Sub(f) Tocca(f.btnConferma)) _
         .Quando(Of frmKOrdine)(Sub(f) Tocca(f.btnOK)) _
         .Quando(Of frmKPreferiti)(Sub(f)
                                       ' PATATINE is offered here because its PreferitiTipo is 1.
                                       Tocca(Tile(Of ucProdotti)(f.flPanel, Function(c) c.ID = id("PATATINE")))
                                       Tocca(f.btnConferma)
                                   End Sub) _
         .Quando(Of frmKCheckout)(Sub(f)
                                      ' Four cards are expected: burger, water, menu and chips.
                                      schede = f.flPanel.Controls.Count
                                      ' Not c.Menu picks the plain water card, not the one inside
                                      ' the menu, so water goes to 2; the minus on the chips
                                      ' removes them after the ELIMINA question.
                                      Tocca(Tile(Of ucCheckout)(f.flPanel, Function(c) c.ID = id("ACQUA") AndAlso Not c.Menu).btnPiu)
                                      Tocca(Tile(Of ucCheckout)(f.flPanel, Function(c) c.ID = id("PATATINE")).btnMeno)
                                      totale = f.lblTotale.Text
                                      Tocca(f.btnPay1)
                                  End Sub) _
         .Quando(Of frmKPayPrint)(Sub(f) numero = f.lblNumero.Text, 1500)
        Dim home As frmKHome = Nothing
        Try
            ' Module-level settings, set only for this test and restored in Finally so later tests
            ' see the defaults.
            m_config_view_mangiaqui_portavia = True : m_config_view_disk_pager = True : m_config_view_menu = True
            m_config_pay_order = True : m_SecondiLogoutMini = 0
            ' OK is the answer given to the questions met on the way, such as the ELIMINA
            ' confirmation asserted below.
            UI.Risposta = DialogResult.OK
            ' The whole chain runs inside this call: tapping btnStart opens the first modal
            ' dialog, and the timer drives the rest until the last dialog closes.
            UI.Esegui(Sub()
                          home = New frmKHome
                          home.Show()
                          p.Avvia()
                          Tocca(home.btnStart)
                      End Sub)
        Finally
            m_config_view_mangiaqui_portavia = False : m_config_view_disk_pager = False : m_config_view_menu = False
            m_config_pay_order = False : m_SecondiLogoutMini = 120
            Chiudi(home)
        End Try
        Assert.True(p.Errore Is Nothing, p.Errore)
        ' The messages must come in this order: busy disk, unknown disk, delete the chips,
        ' confirm.
        Assert.Matches("(?s)OCCUPATO.*\|.*CONTROLLARE.*\|.*ELIMINA.*\|.*CONFERMARE", String.Join("|", UI.Messaggi.Skip(primo)).ToUpper)
        Assert.Equal(4, schede)
        ' 33,00 = burger 2 × 9.50 (8.50 + 1 bacon) + water 2 × 1.50 + menu 11 (10 + 1 bacon); the
        ' chips were removed. The comma reflects the display culture.
        Assert.EndsWith("33,00", totale)

        Dim ordine = getDataTable("SELECT * FROM Tavoli_Ordini WHERE id_tav=" & idTavolo & " ORDER BY id_sys DESC").Rows(0)
        Dim n = CLng(ordine("Progressivo_Giornaliero"))
        ' The pay screen shows the daily number with four digits, for example n = 7 gives "#0007".
        Assert.Equal("#" & n.ToString("0000"), numero)
        ' Tipo_Asporto Q is eat-here, and ClientGuid "alvidor_" & n has the same form as the code
        ' the QR test scans.
        Assert.Equal({"M", "Q", "MANGIA QUI # " & n, "alvidor_" & n}, {ordine("Stato"), ordine("Tipo_Asporto"), ordine("Note"), ordine("ClientGuid")})
        Dim righe = getDataTable("SELECT articolo, quantita, prezzo, importo, MenuGiorno FROM Tavoli_Ordini_Articoli WHERE id_ord=" & CLng(ordine("id_sys")) & " ORDER BY id_sys").Rows.Cast(Of DataRow) _
            .Select(Function(r) String.Format(Globalization.CultureInfo.InvariantCulture, "{0}|{1}|{2:0.00}|{3:0.00}|{4}", r(0), r(1), r(2), r(3), r(4))).ToArray()
        ' The bacon's price is folded into its item (9.50, 11.00) while the SENZA and + rows carry
        ' 0; MenuGiorno 1 marks the menu head and 2, 3, 4 its following rows at 0; #ORDER marks
        ' payment at the counter.
        Assert.Equal({"BURGER ORD1|2|9.50|19.00|0", "SENZA CIPOLLA ORD1|2|0.00|0.00|0", "+ BACON ORD1|2|0.00|0.00|0",
                      "ACQUA ORD1|2|1.50|3.00|0", "MENU ORD1|1|11.00|11.00|1", "BURGER ORD1|1|0.00|0.00|2", "+ BACON ORD1|1|0.00|0.00|3", "ACQUA ORD1|1|0.00|0.00|4",
                      "#ORDER|1|0.00|0.00|0"}, righe)
        ' Paid at the counter: the disk's table is left as it was.
        Assert.Equal("L", getDataTable("SELECT stato FROM Tavoli WHERE id_sys=" & idTavolo).Rows(0)(0).ToString)
    End Sub

    ''' <summary>A plain burger and one without onion stay two lines, and + in the checkout changes only its own;
    ''' the menu proposed for a burger, taken with bacon, edited again in the checkout without the bacon goes back
    ''' to its own price.</summary>
    <Fact>
    Public Sub PaninoSenzaCipollaEMenuModificatiNelCheckout()
        Ambiente.Inizializza()
        UI.Esegui(Sub() OpenConnection())
        Dim id = Catalogo("ORD5")
        ' A take-away room (Asporto 1) with one free table for the order to land on.
        Ambiente.Sql("INSERT INTO Sale (nome) VALUES ('ASPORTO ORD5')",
                     "INSERT INTO Tavoli (id_sal, Codice, Stato, Asporto) SELECT max(id_sys), '0RD5', 'L', 1 FROM Sale")
        Dim prima As String = Nothing, dopo As String = Nothing
        Dim bacon = Function(f As frmKProduct) Tile(Of ucProdotti)(f.flPanelVarianti, Function(c) c.ID = id("variante"))
        Dim p As New Passi
        p.Quando(Of frmKOrdine)(Sub(f)
                                    ' Waits up to 5000 ms for the form's tTimer to stop before
                                    ' tapping its tiles.
                                    UI.AttendiChe(Function() Not f.tTimer.Enabled, 5000)
                                    Tocca(Tile(Of ucCategorieV2)(f.flpCategorie, Function(c) c.ID = id("cat")))
                                    Tocca(Tile(Of ucProdotti)(f.flpArticoli, Function(c) c.ID = id("BURGER")))
                                End Sub, 1200) _
         .Quando(Of frmKMenuSceltaProposta)(Sub(f) Tocca(Tile(Of ucProdotti)(f.flPanel, Function(c) c.ID = id("BURGER")))) _
         .Quando(Of frmKProduct)(Sub(f) Tocca(f.btnAggiungiCarello)) _
         .Quando(Of frmKOrdine)(Sub(f) Tocca(Tile(Of ucProdotti)(f.flpArticoli, Function(c) c.ID = id("BURGER")))) _
         .Quando(Of frmKMenuSceltaProposta)(Sub(f) Tocca(Tile(Of ucProdotti)(f.flPanel, Function(c) c.ID = id("BURGER")))) _
         .Quando(Of frmKProduct)(Sub(f)
                                     ' The second burger drops its onion, so it stays a separate
                                     ' line from the plain one added before it.
                                     Tocca(Tile(Of ucProdotti)(f.flPanelIngredienti, Function(c) True))
                                     Tocca(f.btnAggiungiCarello)
                                 End Sub) _
         .Quando(Of frmKOrdine)(Sub(f) Tocca(Tile(Of ucProdotti)(f.flpArticoli, Function(c) c.ID = id("BURGER")))) _
         .Quando(Of frmKMenuSceltaProposta)(Sub(f) Tocca(Tile(Of ucProdotti)(f.flPanel, Function(c) c.ID = id("MENU")))) _
         .Quando(Of frmKProduct)(Sub(f)
                                     Tocca(bacon(f))
                                     Tocca(f.btnAggiungiCarello)
                                 End Sub) _
         .Quando(Of frmKMenuArticoli)(Sub(f) Tocca(Tile(Of ucProdotti)(f.flPanel, Function(c) c.ID = id("ACQUA")))) _
         .Quando(Of frmKMenu)(Sub(f) Tocca(f.btnConferma)) _
         .Quando(Of frmKOrdine)(Sub(f) Tocca(f.btnOK)) _
         .Quando(Of frmKPreferiti)(Sub(f) Tocca(f.btnClose)) _
         .Quando(Of frmKCheckout)(Sub(f)
                                      ' Last() picks the burger without onion, added after the
                                      ' plain one, so only that card goes to 2.
                                      Tocca(f.flPanel.Controls.OfType(Of ucCheckout)().Where(Function(c) c.ID = id("BURGER")).Last().btnPiu)
                                      prima = f.lblTotale.Text
                                      ' Opens the menu again; the following steps edit its burger
                                      ' at Posizione 0 and confirm without the bacon.
                                      Tocca(Tile(Of ucCheckout)(f.flPanel, Function(c) c.Menu).btnModifica)
                                  End Sub) _
         .Quando(Of frmKMenu)(Sub(f) Tocca(Tile(Of ucScelteMenu)(f.flPanel, Function(c) c.Posizione = 0).btnModifica)) _
         .Quando(Of frmKProduct)(Sub(f)
                                     ' the burger opens again with no extra chosen
                                     Tocca(f.btnAggiungiCarello)
                                 End Sub) _
         .Quando(Of frmKMenu)(Sub(f) Tocca(f.btnConferma)) _
         .Quando(Of frmKCheckout)(Sub(f)
                                      dopo = f.lblTotale.Text
                                      Tocca(f.btnPay1)
                                  End Sub)
        Dim home As frmKHome = Nothing
        Try
            m_config_category_icon_left = True : m_config_view_menu = True
            m_config_pay_order = True : m_SecondiLogoutMini = 0
            UI.Risposta = DialogResult.OK
            UI.Esegui(Sub()
                          home = New frmKHome
                          home.Show()
                          p.Avvia()
                          Tocca(home.btnStart)
                      End Sub)
        Finally
            m_config_category_icon_left = False : m_config_view_menu = False
            m_config_pay_order = False : m_SecondiLogoutMini = 120
            Chiudi(home)
        End Try
        Assert.True(p.Errore Is Nothing, p.Errore)
        ' 36,50 = plain burger 8.50 + 2 × 8.50 without onion + menu 11 (10 + 1 bacon); after the
        ' edit the menu is back to 10, so 35,50.
        Assert.EndsWith("36,50", prima)
        Assert.EndsWith("35,50", dopo)
        ' The latest order that holds the menu item is this test's order.
        Dim idOrd = CLng(getDataTable("SELECT max(id_ord) FROM Tavoli_Ordini_Articoli WHERE id_art=" & id("MENU")).Rows(0)(0))
        ' MenuGiorno<2 keeps the items and menu heads and leaves out the menu's component rows.
        Dim righe = getDataTable("SELECT articolo, quantita, prezzo FROM Tavoli_Ordini_Articoli WHERE id_ord=" & idOrd & " AND MenuGiorno<2 ORDER BY id_sys").Rows.Cast(Of DataRow) _
            .Select(Function(r) String.Format(Globalization.CultureInfo.InvariantCulture, "{0}|{1}|{2:0.00}", r(0), r(1), r(2))).ToArray()
        Assert.Equal({"BURGER ORD5|1|8.50", "BURGER ORD5|2|8.50", "SENZA CIPOLLA ORD5|2|0.00", "MENU ORD5|1|10.00"}, righe.Take(4).ToArray())
    End Sub

    ''' <summary>A menu group of two choices (water and a burger): the burger's bacon, chosen in its editor, goes to
    ''' the burger only.</summary>
    <Fact>
    Public Sub MenuDueScelteVariantiSoloDellArticoloModificato()
        Ambiente.Inizializza()
        UI.Esegui(Sub() OpenConnection())
        Dim id = Catalogo("ORD7")
        ' The BIBITA group now asks for 2 choices and offers the burger next to the water, so one
        ' group holds both articles.
        Ambiente.Sql("UPDATE Articoli_Menu_Giorno SET SceltaMin=2 WHERE id_rif=" & id("MENU") & " AND Gruppo='BIBITA'",
                     "INSERT INTO Articoli_Menu_Giorno (id_rif, id_art, Gruppo, Posizione, PrezzoMenu, Facoltativo, SceltaMin) VALUES (" & id("MENU") & ", " & id("BURGER") & ", 'BIBITA', 2, 0, 0, 2)")
        ' Finds a choice tile in the menu's article list by the catalogue name.
        Dim scelta = Function(f As frmKMenuArticoli, art As String) Tile(Of ucProdotti)(f.flPanel, Function(c) c.ID = id(art))
        Dim acqua As String = Nothing, burger As String = Nothing
        Dim p As New Passi
        p.Quando(Of frmKOrdine)(Sub(f)
                                    UI.AttendiChe(Function() Not f.tTimer.Enabled, 5000)
                                    Tocca(Tile(Of ucCategorieV2)(f.flpCategorie, Function(c) c.ID = id("cat")))
                                    Tocca(Tile(Of ucProdotti)(f.flpArticoli, Function(c) c.ID = id("BURGER")))
                                End Sub, 1200) _
         .Quando(Of frmKMenuSceltaProposta)(Sub(f) Tocca(Tile(Of ucProdotti)(f.flPanel, Function(c) c.ID = id("MENU")))) _
         .Quando(Of frmKProduct)(Sub(f) Tocca(f.btnAggiungiCarello)) _
         .Quando(Of frmKMenuArticoli)(Sub(f) Tocca(scelta(f, "BURGER").btnModifica)) _
         .Quando(Of frmKProduct)(Sub(f)
                                     Tocca(Tile(Of ucProdotti)(f.flPanelVarianti, Function(c) c.ID = id("variante")))
                                     Tocca(f.btnAggiungiCarello)
                                 End Sub) _
         .Quando(Of frmKMenuArticoli)(Sub(f)
                                          ' Each choice is added once to fill the two slots of the
                                          ' group.
                                          Tocca(scelta(f, "ACQUA").btnQntAdd)
                                          Tocca(scelta(f, "BURGER").btnQntAdd)
                                      End Sub) _
         .Quando(Of frmKMenu)(Sub(f)
                                  ' The chosen components are read from m_TableArticoliGruppo
                                  ' while the menu form is still open; the filter compares id_art
                                  ' as text, and the burger is taken from the BIBITA group.
                                  acqua = m_TableArticoliGruppo.Select("id_art='" & id("ACQUA") & "'")(0)("varianti_ids").ToString
                                  burger = m_TableArticoliGruppo.Select("id_art='" & id("BURGER") & "' AND gruppo='BIBITA'")(0)("varianti_ids").ToString
                                  Tocca(f.btnClose)
                              End Sub) _
         .Quando(Of frmKOrdine)(Sub(f) Tocca(f.btnHome))
        Dim home As frmKHome = Nothing
        Try
            m_config_category_icon_left = True : m_config_view_menu = True : m_SecondiLogoutMini = 0
            UI.Risposta = DialogResult.OK
            UI.Esegui(Sub()
                          home = New frmKHome
                          home.Show()
                          p.Avvia()
                          Tocca(home.btnStart)
                      End Sub)
        Finally
            m_config_category_icon_left = False : m_config_view_menu = False : m_SecondiLogoutMini = 120
            Chiudi(home)
        End Try
        Assert.True(p.Errore Is Nothing, p.Errore)
        ' The water, chosen in the same group, must carry no variant.
        Assert.Equal("", acqua)
        Assert.Contains(id("variante").ToString, burger)
    End Sub

    ''' <summary>Eat here at a table chosen in frmKTavoli: a condiment item (frmKMenuCondimenti) edited again in
    ''' the checkout, and an item whose price is asked on the keypad (frmTastieraNumerica).</summary>
    <Fact>
    Public Sub AlTavoloConCondimentiModificatiEPrezzoRichiesto()
        Ambiente.Inizializza()
        UI.Esegui(Sub() OpenConnection())
        Dim id = Catalogo("ORD4")
        ' PIADINA has MenuGiorno 6 and Cantina equal to the condiment group name; PIZZA has
        ' Listino1 0 and richiedi_quantita 1; MAIONESE is a global + condiment (id_cat and id_art
        ' 0) at 0.5; T41 is free and T42 occupied.
        Ambiente.Sql("INSERT INTO Articoli (articolo, id_sca, id_cat, posizione, Listino1, visibile_cliente, MenuGiorno, richiedi_quantita, Cantina, prezzoA, YouCanEatCountPranzo, YouCanEatCount) VALUES ('PIADINA ORD4', " & id("cat") & ", 0, 2, 5, 1, 6, 0, 'SALSE ORD4', 1, 0, 0)",
                     "INSERT INTO Articoli (articolo, id_sca, id_cat, posizione, Listino1, visibile_cliente, MenuGiorno, richiedi_quantita, Cantina, prezzoA) VALUES ('PIZZA ORD4', " & id("cat") & ", 0, 3, 0, 1, 0, 1, '', 1)",
                     "INSERT INTO Categorie_Varianti (id_cat, id_art, tipo, gruppo, descrizione, prezzo, prezzo_con, prezzo_meno, menu_gratis) VALUES (0, 0, '+', 'SALSE ORD4', 'MAIONESE ORD4', 0.5, 0.5, 0, 0)",
                     "INSERT INTO Sale (nome) VALUES ('SALA ORD4')",
                     "INSERT INTO Tavoli (id_sal, Codice, nome, Stato, Asporto) SELECT max(id_sys), 'T41', 'TAVOLO 41', 'L', 0 FROM Sale",
                     "INSERT INTO Tavoli (id_sal, Codice, nome, Stato, Asporto) SELECT max(id_sys), 'T42', 'TAVOLO 42', 'O', 0 FROM Sale")
        ' Both helpers take the id of the first row with that code or name.
        Dim art = Function(nome As String) CLng(getDataTable("SELECT id_sys FROM Articoli WHERE articolo='" & nome & "'").Rows(0)(0))
        Dim tav = Function(codice As String) CLng(getDataTable("SELECT id_sys FROM Tavoli WHERE Codice='" & codice & "'").Rows(0)(0))
        Dim occupatoElencato As Boolean = True, tipoOrdine As String = Nothing, totale As String = Nothing
        Dim p As New Passi
        p.Quando(Of frmKHomeScelta)(Sub(f) Tocca(f.btnMangiaQui)) _
         .Quando(Of frmKTavoli)(Sub(f)
                                    ' Table buttons are named "btnTavolo_" plus the table's id;
                                    ' the occupied T42 must not be listed.
                                    occupatoElencato = f.flpTavoli.Controls.ContainsKey("btnTavolo_" & tav("T42"))
                                    Tocca(f.flpTavoli.Controls("btnTavolo_" & tav("T41")))
                                End Sub) _
         .Quando(Of frmKOrdine)(Sub(f)
                                    UI.AttendiChe(Function() Not f.tTimer.Enabled, 5000)
                                    Tocca(Tile(Of ucCategorie)(f.flpCategorie, Function(c) c.ID = id("cat")))
                                    Tocca(Tile(Of ucProdotti)(f.flpArticoli, Function(c) c.ID = art("PIADINA ORD4")))
                                End Sub, 1200) _
         .Quando(Of frmKMenuCondimenti)(Sub(f)
                                            ' A click on column 2 of the first row of the
                                            ' condiment grid adds the mayonnaise.
                                            Tocca(f.dgVarianti, "OnCellClick", New DataGridViewCellEventArgs(2, 0))
                                            Tocca(f.btnConferma)
                                        End Sub) _
         .Quando(Of frmKOrdine)(Sub(f) Tocca(Tile(Of ucProdotti)(f.flpArticoli, Function(c) c.ID = art("PIZZA ORD4")))) _
         .Quando(Of frmTastieraNumerica)(Sub(f)
                                             ' Types 4.5 on the keypad as the pizza's price.
                                             For Each b In {f.btn04, f.btnPunto, f.btn05, f.btnOk}
                                                 Tocca(b)
                                             Next
                                         End Sub) _
         .Quando(Of frmKProduct)(Sub(f) Tocca(f.btnAggiungiCarello)) _
         .Quando(Of frmKOrdine)(Sub(f) Tocca(f.btnOK)) _
         .Quando(Of frmKPreferiti)(Sub(f) Tocca(f.btnClose)) _
         .Quando(Of frmKCheckout)(Sub(f) Tocca(Tile(Of ucCheckout)(f.flPanel, Function(c) c.ID = art("PIADINA ORD4")).btnModifica)) _
         .Quando(Of frmKMenuCondimenti)(Sub(f)
                                            ' Editing the piadina again and clicking the same cell
                                            ' adds a second mayonnaise row, as asserted below.
                                            Tocca(f.dgVarianti, "OnCellClick", New DataGridViewCellEventArgs(2, 0))
                                            Tocca(f.btnConferma)
                                        End Sub) _
         .Quando(Of frmKCheckout)(Sub(f)
                                      tipoOrdine = f.lblTipoOrdine.Text
                                      totale = f.lblTotale.Text
                                      Tocca(f.btnPay1)
                                  End Sub)
        Dim home As frmKHome = Nothing
        Try
            m_config_view_mangiaqui_portavia = True : m_config_view_tavoli = True
            m_config_pay_order = True : m_SecondiLogoutMini = 0
            UI.Risposta = DialogResult.OK
            UI.Esegui(Sub()
                          home = New frmKHome
                          home.Show()
                          p.Avvia()
                          Tocca(home.btnStart)
                      End Sub)
        Finally
            m_config_view_mangiaqui_portavia = False : m_config_view_tavoli = False
            m_config_pay_order = False : m_SecondiLogoutMini = 120
            Chiudi(home)
        End Try
        Assert.True(p.Errore Is Nothing, p.Errore)
        Assert.False(occupatoElencato)
        ' The order type label ends with the chosen table's code.
        Assert.EndsWith(" - T41", tipoOrdine)
        ' 10,50 = piadina 6.00 (5 + 2 × 0.50 mayonnaise) + pizza 4.50.
        Assert.EndsWith("10,50", totale)
        Dim ordine = getDataTable("SELECT * FROM Tavoli_Ordini WHERE id_tav=" & tav("T41") & " ORDER BY id_sys DESC").Rows(0)
        Assert.Equal("Q", ordine("Tipo_Asporto").ToString)
        Dim righe = getDataTable("SELECT articolo, quantita, prezzo, importo FROM Tavoli_Ordini_Articoli WHERE id_ord=" & CLng(ordine("id_sys")) & " ORDER BY id_sys").Rows.Cast(Of DataRow) _
            .Select(Function(r) String.Format(Globalization.CultureInfo.InvariantCulture, "{0}|{1}|{2:0.00}|{3:0.00}", r(0), r(1), r(2), r(3))).ToArray()
        Assert.Equal({"PIADINA ORD4|1|6.00|6.00", "+ MAIONESE ORD4|1|0.00|0.00", "+ MAIONESE ORD4|1|0.00|0.00", "PIZZA ORD4|1|4.50|4.50", "#ORDER|1|0.00|0.00"}, righe)
    End Sub

    ''' <summary>A plain burger tapped twice (one row of 2), chips from the favourites, 10% kiosk discount, paid
    ''' in cash (CashMatic in demo mode) with the RCH register: the document holds what was paid, the order the
    ''' discount given, the stock the sold items and their ingredient.</summary>
    <Fact>
    Public Sub ScontoPagatoInContantiConCassaFiscale()
        Ambiente.Inizializza()
        UI.Esegui(Sub() OpenConnection())
        Dim id = Catalogo("ORD2")
        ' The order takes the first free table (a take-away one first): this one when no other test left one.
        Ambiente.Sql("INSERT INTO Sale (nome) VALUES ('ASPORTO ORD2')",
                     "INSERT INTO Tavoli (id_sal, Codice, Stato, Asporto) SELECT max(id_sys), '0RD2', 'L', 1 FROM Sale")
        ' primo lets the assert after the chain check that this order raised no message at all.
        Dim p As New Passi, primo = UI.Messaggi.Count
        p.Quando(Of frmKOrdine)(Sub(f)
                                    UI.AttendiChe(Function() Not f.tTimer.Enabled, 5000)
                                    Tocca(Tile(Of ucCategorieV2)(f.flpCategorie, Function(c) c.ID = id("cat")))
                                    Tocca(Tile(Of ucProdotti)(f.flpArticoli, Function(c) c.ID = id("BURGER")))
                                End Sub, 1200) _
         .Quando(Of frmKProduct)(Sub(f) Tocca(f.btnAggiungiCarello)) _
         .Quando(Of frmKOrdine)(Sub(f) Tocca(Tile(Of ucProdotti)(f.flpArticoli, Function(c) c.ID = id("BURGER")))) _
         .Quando(Of frmKProduct)(Sub(f) Tocca(f.btnAggiungiCarello)) _
         .Quando(Of frmKOrdine)(Sub(f) Tocca(f.btnOK)) _
         .Quando(Of frmKPreferiti)(Sub(f)
                                       Tocca(Tile(Of ucProdotti)(f.flPanel, Function(c) c.ID = id("PATATINE")))
                                       Tocca(f.btnConferma)
                                   End Sub) _
         .Quando(Of frmKCheckout)(Sub(f) Tocca(f.btnPay1))
        Dim home As frmKHome = Nothing
        Try
            ' A 10% kiosk discount, CashMatic payment in demo mode and the RCH register at a local
            ' address, all reset in Finally.
            m_config_category_icon_left = True : m_config_sconto_percentuale = 10 : m_SecondiLogoutMini = 0
            m_config_pay_cachmatic = True : m_config_app_demo = True
            m_config_reg_driver = "RCH" : m_config_reg_ip = "127.0.0.1:8081"
            UI.Esegui(Sub()
                          home = New frmKHome
                          home.Show()
                          p.Avvia()
                          Tocca(home.btnStart)
                      End Sub)
        Finally
            m_config_category_icon_left = False : m_config_sconto_percentuale = 0 : m_SecondiLogoutMini = 120
            m_config_pay_cachmatic = False : m_config_app_demo = False
            m_config_reg_driver = "" : m_config_reg_ip = ""
            Chiudi(home)
        End Try
        Assert.True(p.Errore Is Nothing, p.Errore)
        ' No message box on the way (the one-time ALTER TABLE of the catalogue load fails silently once done).
        Assert.Empty(UI.Messaggi.Skip(primo))

        ' The latest order holding this test's burger.
        Dim idOrd = CLng(getDataTable("SELECT max(id_ord) FROM Tavoli_Ordini_Articoli WHERE id_art=" & id("BURGER")).Rows(0)(0))
        Dim ordine = getDataTable("SELECT * FROM Tavoli_Ordini WHERE id_sys=" & idOrd).Rows(0)
        Assert.Equal({"D", "K", "KIOSK"}, {ordine("Stato"), ordine("Tipo_Asporto"), ordine("Note")})
        Dim righe = getDataTable("SELECT articolo, quantita, prezzo, importo FROM Tavoli_Ordini_Articoli WHERE id_ord=" & idOrd & " ORDER BY id_sys").Rows.Cast(Of DataRow) _
            .Select(Function(r) String.Format(Globalization.CultureInfo.InvariantCulture, "{0}|{1}|{2:0.00}|{3:0.00}", r(0), r(1), r(2), r(3))).ToArray()
        ' 17 + 3 = 20, and 10% of it gives the -2.00 discount row; #CASHMATIC marks the payment.
        Assert.Equal({"BURGER ORD2|2|8.50|17.00", "PATATINE ORD2|1|3.00|3.00", "SCONTO KIOSK 10%|1|-2.00|-2.00", "#CASHMATIC|1|0.00|0.00"}, righe)

        Dim doc = getDataTable("SELECT * FROM Documenti WHERE id_tav=" & CLng(ordine("id_tav")) & " ORDER BY id_sys DESC").Rows(0)
        ' The document total is after the discount: 20 - 2 = 18.
        Assert.Equal(18D, CDec(doc("Totale")))
        Assert.Equal({"SCO", "1", "RALVERIX KIOSK"}, {doc("tipoDocumento"), doc("tipoPagamento").ToString, doc("Note")})
        Dim pag = getDataTable("SELECT CodicePagamento, Importo FROM Documenti_Pagamenti WHERE id_doc=" & CLng(doc("id_sys"))).Rows
        Assert.Equal(1, pag.Count)
        Assert.Equal({"1", "18"}, {pag(0)(0).ToString, CDec(pag(0)(1)).ToString("0.##")})
        ' The document's items add up to 18 as well, so the discount is carried into them.
        Dim voci = getDataTable("SELECT sum(importo) FROM Documenti_Item WHERE id_rif=" & CLng(doc("id_sys"))).Rows(0)(0)
        Assert.Equal(18D, CDec(voci))
        ' The burger and its ingredient (bill of materials) leave the stock; the table is free again.
        For Each a In {"BURGER", "CIPOLLA"}
            ' Two burgers sold and one onion per burger give -2 both in the movements and in
            ' Disponibilita.
            Assert.Equal(-2D, CDec(getDataTable("SELECT sum(quantita) FROM Magazzino_Articoli WHERE id_art=" & id(a)).Rows(0)(0)))
            Assert.Equal(-2D, CDec(getDataTable("SELECT Disponibilita FROM Articoli WHERE id_sys=" & id(a)).Rows(0)(0)))
        Next
        Assert.Equal("L", getDataTable("SELECT stato FROM Tavoli WHERE id_sys=" & CLng(ordine("id_tav"))).Rows(0)(0).ToString)
        ' Checked only when FISCALI is set; the file in its rch folder whose name sorts last must
        ' show the total 18,00.
        Dim fiscali = Environment.GetEnvironmentVariable("FISCALI")
        If fiscali IsNot Nothing Then
            Dim scontrino = IO.Directory.GetFiles(IO.Path.Combine(fiscali, "rch"), "*scontrino*").Max()
            Assert.Matches("TOTALE COMPLESSIVO +18,00", IO.File.ReadAllText(scontrino))
        End If
    End Sub

    ''' <summary>The QR code of a saved order (its id, as the 80 mm ticket prints it), scanned on the home screen, opens the checkout with that order:
    ''' SENZA/+ rows join the description of their item, menu components and the payment marker stay out.
    ''' An unknown code shows the warning.</summary>
    <Fact>
    Public Sub CodiceQrRicaricaOrdineSalvatoNelCheckout()
        Ambiente.Inizializza()
        UI.Esegui(Sub() OpenConnection())
        Dim id = Catalogo("ORD3")
        ' An order written straight to the database: daily number 7, take-away 'V', state 'M', no
        ' table.
        Ambiente.Sql("INSERT INTO Tavoli_Ordini (id_tav, Progressivo_Giornaliero, ClientGuid, Tipo_Asporto, Stato) VALUES (0, 7, 'alvidor_7', 'V', 'M')")
        Dim idOrd = CLng(getDataTable("SELECT max(id_sys) FROM Tavoli_Ordini").Rows(0)(0))
        ' Each entry is id_art, articolo, quantita, prezzo, importo, MenuGiorno; id_art -1 marks
        ' the SENZA, + and #ORDER rows, and MenuGiorno 1 and 2 mark the menu head and its water
        ' component.
        For Each r In {id("BURGER") & ",'BURGER ORD3',2,9.5,19,0", "-1,'SENZA CIPOLLA ORD3',2,0,0,0", "-1,'+ BACON ORD3',2,0,0,0",
                       id("MENU") & ",'MENU ORD3',1,10,10,1", id("ACQUA") & ",'ACQUA ORD3',1,0,0,2", "-1,'SENZA GHIACCIO',1,0,0,3", "-1,'#ORDER',1,0,0,0"}
            Ambiente.Sql("INSERT INTO Tavoli_Ordini_Articoli (id_ord, id_art, articolo, quantita, prezzo, importo, MenuGiorno) VALUES (" & idOrd & "," & r & ")")
        Next
        Dim schede As String() = Nothing, totale As String = Nothing
        Dim p As New Passi
        p.Quando(Of frmKCheckout)(Sub(f)
                                      ' Each card as article|quantity|description, with line
                                      ' breaks joined by spaces.
                                      schede = f.flPanel.Controls.OfType(Of ucCheckout).Select(Function(c) c.Articolo & "|" & c.Quantita & "|" & c.Descrizione.Replace(vbCrLf, " ")).ToArray()
                                      totale = f.lblTotale.Text
                                      Tocca(f.btnBack)
                                  End Sub) _
         .Quando(Of frmKCheckout)(Sub(f) Tocca(f.btnBack))
        ' The catalogue table is saved here and put back in Finally.
        Dim home As frmKHome = Nothing, prodotti = m_TableProduct
        Try
            ' As right after the start: no catalogue loaded yet, so no favourites are offered.
            m_SecondiLogoutMini = 0 : m_TableProduct = New DataTable
            UI.Esegui(Sub()
                          home = New frmKHome
                          home.Show()
                          p.Avvia()
                          ' The saved order's id_sys and one 1000 higher, meant to match no order;
                          ' each is typed and sent with Enter.
                          For Each codice In {"alvidor_" & idOrd, "alvidor_" & (idOrd + 1000)}
                              home.txtBarcode.Text = codice
                              Tocca(home.txtBarcode, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                          Next
                      End Sub)
        Finally
            m_SecondiLogoutMini = 120 : m_TableProduct = prodotti
            Chiudi(home)
        End Try
        Assert.True(p.Errore Is Nothing, p.Errore)
        ' Two cards only: the burger carries its SENZA and + rows in its description, the menu
        ' shows none, and the water component, its SENZA GHIACCIO row and #ORDER stay out.
        Assert.Equal({"BURGER ORD3|2|SENZA CIPOLLA ORD3 + BACON ORD3", "MENU ORD3|1|"}, schede)
        ' 29,00 = burger 19 + menu 10.
        Assert.EndsWith("29,00", totale)
        ' The unknown code raises the not-found warning.
        Assert.Contains("NON PRESENTE", UI.UltimoMessaggio.ToUpper)
    End Sub
End Class
