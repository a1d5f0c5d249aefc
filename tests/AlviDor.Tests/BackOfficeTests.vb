Imports System.Reflection
Imports AlviDor

''' <summary>
''' Test helper for the back office: the code opens its screens with ShowDialog, so a test says beforehand what
''' to do in the next dialog of a type (Quando), then clicks. Errors inside the dialogs are kept and given back by
''' Controlla, after the dialog was closed so the test never hangs on it.
''' </summary>
Public Module Finestre
    ''' <summary>
    ''' Errors raised by a dialog action, and the "did not open" error of a wait that timed out.
    ''' Controlla reports only the first of them and empties the list.
    ''' </summary>
    Private ReadOnly m_Errori As New List(Of Exception)
    ''' <summary>
    ''' Every polling timer that Quando starts. It is kept so that Controlla can stop the waits
    ''' still pending when a test ends, before they could fire on a later test's forms.
    ''' </summary>
    Private ReadOnly m_Attese As New List(Of Timer)
    ''' <summary>
    ''' Messages collected here never fail a test by themselves. ConDashboard only appends them to
    ''' the text of a failure that already happened.
    ''' </summary>
    Private ReadOnly m_ErroriTimer As New List(Of String)
    ''' <summary>
    ''' Set once the ThreadException handler is attached, so later calls of Quando don't attach it
    ''' again and each error is recorded once.
    ''' </summary>
    Private m_Gestore As Boolean

    ''' <summary>Runs azione on the next form of type T that shows (forms already open don't count), then closes it if it is still open.</summary>
    Public Sub Quando(Of T As Form)(azione As Action(Of T), Optional secondi As Integer = 20)
        If Not m_Gestore Then
            ' errors of the program's own timers: kept for the failure text (they may come from another test's form)
            AddHandler Application.ThreadException, Sub(s, e) m_ErroriTimer.Add(e.Exception.Message)
            m_Gestore = True
        End If
        ' Snapshot of the forms of type T already open. A form in this list is never picked, so a
        ' window left over from an earlier step can't satisfy a wait meant for the next one.
        Dim prima = Application.OpenForms.OfType(Of T)().ToList()
        ' Deadline for the wait. With the default 20 seconds, a wait begun at 10:00:00 gives up at
        ' the first tick after 10:00:20.
        Dim fine = Date.Now.AddSeconds(secondi)
        ' A WinForms Timer ticks on the UI thread through the message loop. It therefore keeps
        ' running while the code under test sits inside a modal ShowDialog, and that is how the
        ' action reaches the dialog.
        Dim tm As New Timer With {.Interval = 50}
        m_Attese.Add(tm)
        AddHandler tm.Tick, Sub()
                                ' A form counts only if it is new and visible. A form created but
                                ' not shown yet is skipped until a later tick.
                                Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso Not prima.Contains(x))
                                If f Is Nothing Then
                                    ' Before the deadline an empty tick just returns and polling
                                    ' goes on.
                                    If Date.Now < fine Then Return
                                    ' On timeout the timer stops itself and the failure is queued,
                                    ' not thrown. An exception in a Tick handler would go to the
                                    ' message loop instead of the test.
                                    tm.Dispose()
                                    m_Errori.Add(New Exception(GetType(T).Name & " non si è aperto"))
                                    Return
                                End If
                                ' The timer is disposed before the action runs. This way a later
                                ' tick can't act on the same dialog again, even while azione pumps
                                ' messages, for example by opening another dialog.
                                tm.Dispose()
                                Try
                                    ' Exceptions are caught, so a failed assertion still lets the
                                    ' next step close the dialog and the caller's ShowDialog
                                    ' return. The error surfaces later in Controlla.
                                    azione(f)
                                Catch ex As Exception
                                    m_Errori.Add(ex)
                                End Try
                                ' The dialog is closed here only if the action left it open with
                                ' no result. A dialog that the action closed or answered follows
                                ' its own flow, and in both cases the modal loop ends instead of
                                ' hanging the test.
                                If Not f.IsDisposed AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then f.Close()
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>Rethrows the first error met inside a dialog; what was still awaited is dropped.</summary>
    Public Sub Controlla()
        ' Timers are disposed whether they fired or not. A wait that never fired adds no error,
        ' because only what is already in m_Errori is reported.
        For Each tm In m_Attese
            tm.Dispose()
        Next
        m_Attese.Clear()
        If m_Errori.Count = 0 Then Return
        Dim ex = m_Errori(0)
        m_Errori.Clear()
        ' The original exception becomes the InnerException, so its stack is kept. The other
        ' errors were discarded by the Clear above, so the next call starts empty.
        Throw New Exception(ex.Message, ex)
    End Sub

    ''' <summary>A click on any control through its own Click handlers (Guna buttons have no PerformClick).</summary>
    Public Sub Clicca(c As Control)
        ' Controls implementing IButtonControl are clicked through their own PerformClick.
        If TypeOf c Is IButtonControl Then
            DirectCast(c, IButtonControl).PerformClick()
        Else
            ' Any other control gets the protected Control.OnClick called by reflection. That
            ' raises its Click handlers directly, with no check on Enabled or Visible.
            GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        End If
    End Sub

    ''' <summary>Calls a member of the form that no control reaches from a test (a Private Sub of its own code).</summary>
    Public Function Chiama(o As Object, nome As String, ParamArray args() As Object) As Object
        ' The method is looked up by name only, with no argument types. Protected members
        ' inherited from base classes are found too, which is how OnCellClick of a DataGridView is
        ' reached. An exception thrown inside arrives wrapped in a TargetInvocationException.
        Return o.GetType().GetMethod(nome, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(o, args)
    End Function

    ''' <summary>Types on the password keyboard (frmTastiera) and confirms.</summary>
    Public Sub Digita(f As frmTastiera, testo As String)
        ' Each character is upper-cased and mapped to a non-public property named btn plus that
        ' character. For example, "kfood" clicks btnK, btnF, btnO, btnO, btnD. A character with no
        ' such property gives Nothing and the call fails.
        For Each ch In testo.ToUpper
            Clicca(DirectCast(f.GetType().GetProperty("btn" & ch, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Control))
        Next
        ' The last key is followed by btnOk, which confirms the entry.
        f.btnOk.PerformClick()
    End Sub

    ''' <summary>The back office as frmKHome opens it, shown while azione runs.</summary>
    Public Sub ConDashboard(azione As Action(Of frmkDashBoard))
        Ambiente.Inizializza()
        ' Risposta is reset to OK at every run, so a value a previous test left doesn't carry
        ' over.
        UI.Risposta = DialogResult.OK
        UI.Esegui(Sub()
                      ' Cleared at the start so that errors left by an earlier test are not blamed
                      ' on this one.
                      m_Errori.Clear()
                      m_ErroriTimer.Clear()
                      Dim d As New frmkDashBoard
                      ' Show, not ShowDialog. The dashboard stays non-modal, so azione can click
                      ' its buttons directly. The modal dialogs those clicks open must be answered
                      ' by waits set up beforehand with Quando.
                      d.Show()
                      ' Number of messages before azione runs. A failure text lists only the
                      ' messages added after this point.
                      Dim n = UI.Messaggi.Count
                      Try
                          azione(d)
                          Controlla()
                      Catch ex As Exception
                          ' Failure text built in the form "original [messaggi: A / B] [timer:
                          ' X]", so the program's messages and timer errors appear next to the
                          ' assertion.
                          Throw New Exception(ex.Message & " [messaggi: " & String.Join(" / ", UI.Messaggi.Skip(n)) & "] [timer: " & String.Join(" / ", m_ErroriTimer) & "]", ex)
                      Finally
                          ' The dashboard is disposed on both success and failure, so its forms
                          ' don't stay in Application.OpenForms for the next test.
                          d.Dispose()
                      End Try
                      ' Runs only when azione succeeded. It stops any pending waits and reports
                      ' errors recorded while the dashboard was being disposed.
                      Controlla()
                  End Sub)
    End Sub

    Public Function Valore(sql As String) As Object
        Dim t = getDataTable(sql)
        ' Returns Nothing both for no rows and for a DBNull cell, so callers can treat both cases
        ' with If(..., 0) or Assert.Null.
        Return If(t.Rows.Count = 0 OrElse IsDBNull(t.Rows(0)(0)), Nothing, t.Rows(0)(0))
    End Function

    Public Function Ultimo(tabella As String) As Long
        ' MAX over an empty table is NULL, which Valore turns into Nothing. Ultimo then gives 0.
        Return CLng(If(Valore("SELECT MAX(id_sys) FROM " & tabella), 0))
    End Function

    ''' <summary>Real input on the X display (XTest), as a person's.</summary>
    Public Sub Xdotool(argomenti As String)
        ' Without shell execute the program is started by name from the path. WaitForExit blocks
        ' until the command has ended.
        Using p = Process.Start(New ProcessStartInfo("xdotool", argomenti) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub
End Module

''' <summary>frmkDashBoard and the screens it opens, on rows each test puts in.</summary>
Public Class BackOfficeTests

    ''' <summary>The kiosk switch as started by start.sh (no window manager, so the home is never activated):
    ''' off line from the start, then switched on and off again in the dashboard opened from the home.</summary>
    <Fact>
    Public Sub DallaHomeConPasswordFuoriServizioEDiNuovoAlKiosk()
        Ambiente.Inizializza()
        UI.Risposta = DialogResult.OK
        UI.Esegui(Sub()
                      ' The kiosk starts off line. With 0 the home must show lblFuoriServizio and
                      ' hide btnStart.
                      AlviDor.My.MySettings.Default.KioskOnLine = 0
                      Dim home As New frmKHome
                      home.Show()
                      ' AttendiChe is given a limit of 3000 and checks the two controls together.
                      ' The argument True means the home is out of service: label shown and start
                      ' button hidden.
                      Dim fuoriServizio = Function(atteso As Boolean) AttendiChe(Function() home.lblFuoriServizio.Visible = atteso AndAlso home.btnStart.Visible = Not atteso, 3000)
                      Try
                          Assert.True(fuoriServizio(True))
                          ' Two rounds. In the first, btnKioskStato must switch the setting to 1;
                          ' in the second, back to 0.
                          For Each stato In {1, 0}
                              ' Both waits are set up before the clicks that open their dialogs.
                              ' Each one is bound to the next new form of its type: the keyboard
                              ' first, then the dashboard.
                              Quando(Of frmTastiera)(Sub(t) Digita(t, "kfood"))
                              Quando(Of frmkDashBoard)(Sub(d)
                                                           Clicca(d.btnKioskStato)
                                                           Assert.Equal(stato, AlviDor.My.MySettings.Default.KioskOnLine)
                                                           Clicca(d.btnKiosk)
                                                           ' btnKiosk must leave the dashboard with Cancel.
                                                           ' Since the result is no longer None, Quando doesn't
                                                           ' close it a second time.
                                                           Assert.Equal(DialogResult.Cancel, d.DialogResult)
                                                       End Sub)
                              ' In this flow the three clicks on the version label lead to the
                              ' keyboard and then to the dashboard, which the two waits answer.
                              For i = 1 To 3
                                  Clicca(home.lblVersione)
                              Next
                              ' By this point the modal dialogs have returned, so failed
                              ' assertions inside them fail the test here.
                              Controlla()
                              ' After round 1 (stato 1) the home must leave out-of-service mode.
                              ' After round 2 (stato 0) it must show it again.
                              Assert.True(fuoriServizio(stato = 0))
                          Next
                      Finally
                          ' The setting is restored to on line and saved, so the next test doesn't
                          ' start from a changed KioskOnLine.
                          AlviDor.My.MySettings.Default.KioskOnLine = 1
                          AlviDor.My.MySettings.Default.Save()
                          home.Close()
                          home.Dispose()
                      End Try
                  End Sub)
    End Sub

    <Fact>
    Public Sub ChiusuraFiscaleNumeraIDocumentiApertiDellaCassa()
        Ambiente.Inizializza()
        ' a register of its own, so the closure stamps no document of the other tests
        Dim cassa = m_config_reg_cassa_id, driver = m_config_reg_driver, ip = m_config_reg_ip, porta = m_config_reg_port
        m_config_reg_cassa_id = 77
        m_config_reg_driver = ""
        ' Two open documents with no closure number, one on register 77 and one on 78. Their Note
        ' values let the queries find them.
        Ambiente.Sql("INSERT INTO Documenti (id_cassa, tipoDocumento, Totale, data, ora, numero, Note, GuidCloud) VALUES (77, 'SCO', 4, '01/01/2002', '10:00', 1, 'BO-Z1', 'g1')",
                     "INSERT INTO Documenti (id_cassa, tipoDocumento, Totale, data, ora, numero, Note, GuidCloud) VALUES (78, 'SCO', 5, '01/01/2002', '10:00', 1, 'BO-Z2', 'g2')")
        Try
            ConDashboard(Sub(d)
                             ' With a Cancel answer the first click must stamp nothing.
                             UI.Risposta = DialogResult.Cancel
                             Clicca(d.btnChiusuraFiscale)
                             Assert.Equal(0, CInt(Valore("SELECT ChiusuraCassa FROM Documenti WHERE Note='BO-Z1'")))
                             UI.Risposta = DialogResult.OK
                             ' a register that does not answer closes nothing, so no document is stamped
                             m_config_reg_driver = "XON/XOFF" : m_config_reg_ip = "127.0.0.1" : m_config_reg_port = "9"
                             Clicca(d.btnChiusuraFiscale)
                             Assert.Equal(0, CInt(Valore("SELECT ChiusuraCassa FROM Documenti WHERE Note='BO-Z1'")))
                             ' After the failed closure the dashboard must not have ended with OK.
                             Assert.NotEqual(DialogResult.OK, d.DialogResult)
                             m_config_reg_driver = ""
                             ' Expected closure number. For example, if the highest ChiusuraCassa
                             ' is 5, the document must get 6.
                             Dim atteso = CInt(Valore("SELECT max(ChiusuraCassa) FROM Documenti")) + 1
                             Clicca(d.btnChiusuraFiscale)
                             Dim r = getDataTable("SELECT ChiusuraCassa, ChiusuraCassaData, GuidCloud FROM Documenti WHERE Note='BO-Z1'").Rows(0)
                             Assert.Equal(atteso, CInt(r("ChiusuraCassa")))
                             ' A closure at any hour up to 5 inclusive belongs to the previous
                             ' day. A run at 05:30 on the 10th expects the 9th; one at 06:00
                             ' expects the 10th.
                             Assert.Equal(If(Now.Hour <= 5, Today.AddDays(-1), Today), CDate(r("ChiusuraCassaData")).Date)
                             ' GuidCloud was 'g1' before the closure and must be left empty
                             ' afterwards.
                             Assert.Equal("", r("GuidCloud").ToString)
                             ' another register's document stays open
                             Assert.Equal(0, CInt(Valore("SELECT ChiusuraCassa FROM Documenti WHERE Note='BO-Z2'")))
                             Assert.Equal("Chiusura giornaliera eseguita con successo!", UI.UltimoMessaggio, ignoreCase:=True)
                             ' A successful closure ends the dashboard with OK.
                             Assert.Equal(DialogResult.OK, d.DialogResult)
                         End Sub)
        Finally
            ' Restored even when an assertion failed, so later tests see the original register.
            m_config_reg_driver = driver : m_config_reg_ip = ip : m_config_reg_port = porta
            m_config_reg_cassa_id = cassa
        End Try
    End Sub

    <Fact>
    Public Sub ConfigurazioneSoloConLaPasswordNfood()
        Dim file As String = Nothing
        ConDashboard(Sub(d)
                         file = m_Local_Dir_Config & "app_config.xml"
                         ' With kfood the configuration button must add no message at all, unlike
                         ' with nfood below.
                         Dim n = UI.Messaggi.Count
                         Quando(Of frmTastiera)(Sub(t) Digita(t, "kfood"))
                         Clicca(d.btnConfigurazione)
                         Controlla()
                         Assert.Equal(n, UI.Messaggi.Count)
                         Quando(Of frmTastiera)(Sub(t) Digita(t, "nfood"))
                         Clicca(d.btnConfigurazione)
                         Controlla()
                         ' Mono's shell execute hands no file to an opener here, so the program says why.
                         Assert.Contains("APP_CONFIG.XML", UI.UltimoMessaggio.ToUpper)
                     End Sub)
        ' a password set in app_config.xml (dashboard_password)
        m_config_dashboard_password = "forno"
        Try
            ConDashboard(Sub(d)
                             Dim n = UI.Messaggi.Count
                             Quando(Of frmTastiera)(Sub(t) Digita(t, "forno"))
                             Clicca(d.btnConfigurazione)
                             Controlla()
                             ' Skip(n) keeps only messages added in this run. With none,
                             ' LastOrDefault gives Nothing and Contains fails.
                             Assert.Contains("APP_CONFIG.XML", UI.Messaggi.Skip(n).LastOrDefault?.ToUpper)
                         End Sub)
        Finally
            ' Put back to nfood, the password the first run of this test relies on.
            m_config_dashboard_password = "nfood"
        End Try
    End Sub

    <Fact>
    Public Sub EsciChiedeConfermaPrimaDiChiudereIlProgramma()
        ConDashboard(Sub(d)
                         Dim motivi As New List(Of CloseReason)
                         ' Only closes requested through Application.Exit are recorded and
                         ' cancelled, so the test process keeps its forms while the exit path is
                         ' checked.
                         Dim rifiuta As FormClosingEventHandler = Sub(s, e)
                                                                      If e.CloseReason <> CloseReason.ApplicationExitCall Then Return
                                                                      motivi.Add(e.CloseReason)
                                                                      e.Cancel = True
                                                                  End Sub
                         ' Snapshot of the forms open now. The handler goes on each of them and
                         ' comes off in the Finally.
                         Dim forms = Application.OpenForms.Cast(Of Form).ToList()
                         For Each f In forms
                             AddHandler f.FormClosing, rifiuta
                         Next
                         Try
                             UI.Risposta = DialogResult.Cancel
                             Clicca(d.btnChiudiApp)
                             ' With the answer Cancel, no exit may be attempted.
                             Assert.Empty(motivi)
                             UI.Risposta = DialogResult.OK
                             Clicca(d.btnChiudiApp)
                             ' Single requires exactly one recorded closing, whose reason is
                             ' ApplicationExitCall.
                             Assert.Equal(CloseReason.ApplicationExitCall, motivi.Single())
                         Finally
                             For Each f In forms
                                 RemoveHandler f.FormClosing, rifiuta
                             Next
                         End Try
                     End Sub)
    End Sub

    <Fact>
    Public Sub ReportDocumentiFiltraTotalizzaEApreIlDettaglio()
        Ambiente.Inizializza()
        ' A register and a payment type used only by this test.
        Ambiente.Sql("INSERT INTO Casse (Cassa, Stato) VALUES ('CASSA BO', 1)",
                     "INSERT INTO Tipo_Pagamenti (Codice, Descrizione, Tipo, Posizione) VALUES (81, 'CONTANTI BO', 'P', 1)")
        Dim c = CInt(Valore("SELECT max(id_sys) FROM Casse"))
        ' Three documents dated 3 Feb 2001, with fields type, total, date, time, number and
        ' closing date. The SCO of 12.5 is closed the same day, the FAT of 30 on 4 Feb, and the
        ' TIC of 7 the same day.
        For Each riga In {"'SCO', 12.5, '03/02/2001', '12:30', 11, '03/02/2001'", "'FAT', 30, '03/02/2001', '20:15', 12, '04/02/2001'",
                          "'TIC', 7, '03/02/2001', '13:00', 13, '03/02/2001'"}
            Ambiente.Sql("INSERT INTO Documenti (id_cassa, tipoDocumento, Totale, data, ora, numero, ChiusuraCassaData, Pagato, SplitPayment) VALUES (" & c & ", " & riga & ", 1, 0)")
        Next
        Dim sco = CInt(Valore("SELECT id_sys FROM Documenti WHERE numero=11 AND id_cassa=" & c))
        ' The receipt's single line is 2 × 6.25 = 12.5. It is paid 20 with payment code 81.
        Ambiente.Sql("INSERT INTO Documenti_Item (id_rif, id_art, articolo, quantita, prezzo, importo) VALUES (" & sco & ", 1, 'Pizza BO', 2, 6.25, 12.5)",
                     "INSERT INTO Documenti_Pagamenti (id_doc, CodicePagamento, Importo, Ticket) VALUES (" & sco & ", '81', 20, 0)")
        ConDashboard(Sub(d)
                         Quando(Of frmReportDocumenti)(
                             Sub(r)
                                 ' Rows with an id_doc above 0. The totals row is left out, since
                                 ' Val of an empty cell is 0.
                                 Dim righe = Function() r.dgDati.Rows.Cast(Of DataGridViewRow).Where(Function(x) Val(x.Cells("id_doc").Value) > 0).ToList()
                                 r.dtDataDal.Value = New Date(2001, 2, 3)
                                 r.dtDataAl.Value = New Date(2001, 2, 3)
                                 r.cmbCassa.SelectedValue = c.ToString
                                 Chiama(r, "Compila")
                                 ' The date and register filter gives the SCO and the FAT but not
                                 ' the TIC. The last row holds 12.5 + 30 = 42.5.
                                 Assert.Equal(2, righe().Count)
                                 Assert.Equal(FormatCurrency(42.5, 2), r.dgDati("Totale", r.dgDati.RowCount - 1).Value)
                                 r.cmbTipoDocumento.SelectedIndex = 1   ' Fatture Vendita
                                 Chiama(r, "Compila")
                                 Assert.Equal("FAT", righe().Single().Cells("TipoDocumento").Value)
                                 r.cmbTipoDocumento.SelectedIndex = 0
                                 r.cmbChiusura.SelectedIndex = 1       ' by the closing date: the invoice was closed the next day
                                 Chiama(r, "Compila")
                                 ' Filtered by closing date 3 Feb, only the SCO remains, because
                                 ' the FAT was closed on the 4th.
                                 Assert.Equal("SCO", righe().Single().Cells("TipoDocumento").Value)
                                 Assert.Equal("CONTANTI BO", righe().Single().Cells("TipoPagamento").Value)
                                 ' The detail wait is set before the cell click. The click opens
                                 ' frmScontrino modally and would otherwise block.
                                 Quando(Of frmScontrino)(Sub(s)
                                                             Dim testi = s.dgGrid.Rows.Cast(Of DataGridViewRow).Select(Function(x) CStr(x.Cells("Descrizione").Value)).ToList()
                                                             Assert.Contains("2 X PIZZA BO", testi)
                                                             ' A RESTO line is expected because 20 was paid
                                                             ' against 12.5.
                                                             Assert.Contains("RESTO", testi)
                                                             Assert.Equal("DETTAGLIO DOCUMENTO #" & c, s.lblTitolo.Text)
                                                         End Sub)
                                 r.dgDati.CurrentCell = righe().Single().Cells("Cliente")
                                 ' The protected OnCellClick is raised on the grid with column
                                 ' index 5 and the row of the current cell.
                                 Chiama(r.dgDati, "OnCellClick", New DataGridViewCellEventArgs(5, r.dgDati.CurrentCell.RowIndex))
                             End Sub)
                         ' The report wait above is already set when this click opens
                         ' frmReportDocumenti.
                         Clicca(d.btnDocumenti)
                     End Sub)
    End Sub

    <Fact>
    Public Sub CategorieSottocategorieEVariantiDellaSottocategoria()
        Ambiente.Inizializza()
        ConDashboard(Sub(d)
                         Quando(Of frmCategorie)(
                             Sub(f)
                                 f.btnNuovaCategoria.PerformClick()
                                 f.txtDescrizione.Text = "PIZZE BO"
                                 f.txtDescrizioneEn.Text = "PIZZAS BO"
                                 f.txtPosizione.Text = "3"
                                 f.btnSalva.PerformClick()
                                 ' id_rif=0 marks a top-level category.
                                 Dim idCat = CLng(Valore("SELECT id_sys FROM Categorie WHERE Descrizione='PIZZE BO' AND id_rif=0"))
                                 ' After saving, the list must select the new category.
                                 Assert.Equal(idCat, CLng(f.lstCategorie.SelectedValue))
                                 f.btnNuovaSottocategoria.PerformClick()
                                 f.txtDescrizione.Text = "ROSSE BO"
                                 f.chkGestioneMagazzino.Checked = True
                                 f.btnSalva.PerformClick()
                                 Assert.True(Valore("SELECT id_sys FROM Categorie WHERE Descrizione='ROSSE BO'") IsNot Nothing, String.Join("|", UI.Messaggi))
                                 Dim sotto = getDataTable("SELECT id_sys, id_rif, Gestione_Magazzino, Monitor_Comande FROM Categorie WHERE Descrizione='ROSSE BO'").Rows(0)
                                 Assert.Equal(idCat, CLng(sotto("id_rif")))
                                 ' Monitor_Comande must stay 0 even though Gestione_Magazzino was
                                 ' checked.
                                 Assert.Equal(0, CInt(sotto("Monitor_Comande")))
                                 Assert.Equal(CLng(sotto("id_sys")), CLng(f.lstSottocategorie.SelectedValue))
                                 Quando(Of frmVarianti)(Sub(v)
                                                            v.cmbGruppo.Text = "IMPASTI BO"
                                                            v.txtDescrizione.Text = "Integrale"
                                                            ' The price is typed with a comma and must be stored
                                                            ' as 1.5.
                                                            v.txtPrezzoVpiu.Text = "1,50"
                                                            v.btnConferma.PerformClick()
                                                        End Sub)
                                 ' The variant wait is already set when this button opens
                                 ' frmVarianti.
                                 f.btnAddVariante.PerformClick()
                                 Controlla()
                                 Dim v1 = getDataTable("SELECT id_sys, id_cat, gruppo, prezzo FROM Categorie_Varianti WHERE descrizione='Integrale'").Rows(0)
                                 Assert.Equal(CLng(sotto("id_sys")), CLng(v1("id_cat")))
                                 Assert.Equal(1.5D, CDec(v1("prezzo")))
                                 ' frmVarianti refreshed this list through CompilaVarianti
                                 Assert.Equal(CLng(v1("id_sys")), CLng(f.dgVarianti.CurrentRow.Cells("id_sys").Value))
                                 ' a sub-category with variants is not deleted
                                 f.btnElimina.PerformClick()
                                 ' The delete is refused with a message that mentions the
                                 ' variants.
                                 Assert.Contains("VARIANTI", UI.UltimoMessaggio.ToUpper)
                                 ' Once its only variant is removed, the same delete must succeed.
                                 f.btnEliminaVariante.PerformClick()
                                 Assert.Null(Valore("SELECT id_sys FROM Categorie_Varianti WHERE descrizione='Integrale'"))
                                 f.btnElimina.PerformClick()
                                 Assert.Null(Valore("SELECT id_sys FROM Categorie WHERE Descrizione='ROSSE BO'"))
                             End Sub)
                         ' The wait above is bound to the frmCategorie this click opens.
                         Clicca(d.btnCategorie)
                     End Sub)
    End Sub

    <Fact>
    Public Sub IncassiDelGiornoPerTipoDocumentoEPagamento()
        Ambiente.Inizializza()
        ' Two payment types used only by this test.
        Ambiente.Sql("INSERT INTO Tipo_Pagamenti (Codice, Descrizione, Tipo, Posizione) VALUES (91, 'CONTANTI INC', 'P', 1)",
                     "INSERT INTO Tipo_Pagamenti (Codice, Descrizione, Tipo, Posizione) VALUES (92, 'CARTA INC', 'P', 2)")
        ' Three documents on register 2, dated 4 Mar 2001: an SCO of 12.5, a RIC of 5 and a TIC of
        ' 3.
        For Each riga In {"'SCO', 12.5, 'INC1'", "'RIC', 5, 'INC2'", "'TIC', 3, 'INC3'"}
            Ambiente.Sql("INSERT INTO Documenti (id_cassa, tipoDocumento, Totale, Note, data, ora, numero) VALUES (2, " & riga & ", '04/03/2001', '12:00', 1)")
        Next
        Dim id = Function(n As String) Valore("SELECT id_sys FROM Documenti WHERE Note='" & n & "'").ToString
        ' Payments: INC1 has 10 in cash and 2.5 by card, INC2 has 5 in cash, INC3 has 3 in cash.
        Ambiente.Sql("INSERT INTO Documenti_Pagamenti (id_doc, CodicePagamento, Importo, Ticket) VALUES (" & id("INC1") & ", '91', 10, 0)",
                     "INSERT INTO Documenti_Pagamenti (id_doc, CodicePagamento, Importo, Ticket) VALUES (" & id("INC1") & ", '92', 2.5, 0)",
                     "INSERT INTO Documenti_Pagamenti (id_doc, CodicePagamento, Importo, Ticket) VALUES (" & id("INC2") & ", '91', 5, 0)",
                     "INSERT INTO Documenti_Pagamenti (id_doc, CodicePagamento, Importo, Ticket) VALUES (" & id("INC3") & ", '91', 3, 0)")
        ConDashboard(Sub(d)
                         Quando(Of frmReportIncassiGiornalieri)(
                             Sub(f)
                                 ' The grid is read right after the date changes, with no explicit
                                 ' refresh.
                                 f.dtData.Value = New Date(2001, 3, 4)
                                 ' Rows are found by the trimmed text of their first cell.
                                 Dim riga = Function(t As String) f.dgIncassi.Rows.Cast(Of DataGridViewRow).First(Function(x) CStr(x.Cells(0).Value).Trim = t)
                                 Assert.Equal(FormatCurrency(12.5, 2), riga("SCONTRINI").Cells(2).Value)
                                 Assert.Equal("1", riga("TRAINING").Cells(1).Value)
                                 ' Cash is counted twice for 15 = 10 + 5, so the 3 paid on the TIC
                                 ' is not counted.
                                 Assert.Equal("2", riga("CONTANTI INC").Cells(1).Value)
                                 Assert.Equal(FormatCurrency(15, 2), riga("CONTANTI INC").Cells(2).Value)
                                 Assert.Equal(FormatCurrency(2.5, 2), riga("CARTA INC").Cells(2).Value)
                                 ' Total 17.5 = 15 in cash + 2.5 by card.
                                 Assert.Equal("TOTALE INCASSATO " & FormatCurrency(17.5, 2), f.lblTotale.Text)
                             End Sub)
                         Clicca(d.btnIncassi)
                     End Sub)
    End Sub

    <Fact>
    Public Sub AssistenzaRemotaScaricaIlClientFaIlCollegamentoEPortaAvantiLaFinestra()
        ConDashboard(Sub(d)
                         Dim client = m_Local_Dir_Download & "supremo_client.exe"
                         Dim desktop = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
                         IO.Directory.CreateDirectory(desktop)
                         Dim lnk = IO.Path.Combine(desktop, "supremo_client.lnk")
                         ' Leftover files are deleted first, so the checks below only see what
                         ' this click produced.
                         If IO.File.Exists(client) Then IO.File.Delete(client)
                         If IO.File.Exists(lnk) Then IO.File.Delete(lnk)
                         Try
                             Clicca(d.btnAssistenza)
                             ' The two bytes MZ begin the Windows executable format.
                             Assert.Equal("MZ", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(client), 0, 2))
                             Dim b = IO.File.ReadAllBytes(lnk)
                             ' A shell link file begins with its header size, 0x4C.
                             Assert.Equal(&H4C, BitConverter.ToInt32(b, 0))
                             ' The path is stored as UTF-16. Both sides use forward slashes so the
                             ' comparison doesn't depend on separators.
                             Assert.Contains(client.Replace("\", "/"), Text.Encoding.Unicode.GetString(b).Replace("\", "/"))
                             Dim hwnd = FindWindow(Nothing, "Supremo")
                             ' A window with that title must have appeared.
                             Assert.NotEqual(0, hwnd)
                         Finally
                             IO.File.Delete(lnk)
                             ' the client this test process started is ended by its id
                             Dim mio = Process.GetCurrentProcess().Id.ToString
                             For Each p In Process.GetProcesses()
                                 Try
                                     ' In /proc/<pid>/stat, the text after the ")" closing the
                                     ' process name starts with a space. So ") S 1234 ..." splits
                                     ' into "", "S", "1234", and index 2 is the parent id. Only
                                     ' children of this process running that executable are
                                     ' killed. The Catch skips processes that ended or can't be
                                     ' read.
                                     If IO.File.ReadAllText("/proc/" & p.Id & "/stat").Split(")"c)(1).Split(" "c)(2) = mio AndAlso
                                        IO.File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains("supremo_client.exe") Then p.Kill()
                                 Catch
                                 End Try
                             Next
                         End Try
                     End Sub)
    End Sub
End Class
