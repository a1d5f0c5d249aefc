Imports System.Drawing
Imports AlviDor

''' <summary>The kiosk home screen (frmKHome) and the jobs it starts, shown as mdlMain shows it after the licence.</summary>
Public Class HomeTests

    <Fact>
    Public Sub LinguaCambiaITestiEINomiDiCategorieEProdotti()
        Ambiente.Inizializza()
        ' The child category takes max(id_sys), so its id_rif is the parent's id. The article's
        ' id_sca is also max(id_sys), which is the child category just inserted. Each row has
        ' English and German texts next to the Italian one.
        Ambiente.Sql("INSERT INTO Categorie (id_rif, Descrizione, Visibile, Monitor_Comande, Posizione) VALUES (0, 'HOME PADRE', 1, 0, 1)",
                     "INSERT INTO Categorie (id_rif, Descrizione, descrizione_en, descrizione_de, Visibile, Monitor_Comande, Posizione) SELECT max(id_sys), 'HOME PANINI', 'HOME SANDWICHES', 'HOME BROTE', 1, 0, 1 FROM Categorie",
                     "INSERT INTO Articoli (articolo, articolo_en, articolo_de, id_sca, id_cat, visibile_cliente, Listino1, posizione, MenuGiorno, richiedi_quantita) SELECT 'PANINO HOME', 'HOME ROLL', 'HOME BROETCHEN', max(id_sys), max(id_rif), 1, 5, 1, 0, 0 FROM Categorie")
        Dim visti As New List(Of String)
        ' The language buttons appear only with m_config_language on. It is switched off again in
        ' the Finally block.
        m_config_language = True
        UI.Esegui(Sub()
                      Dim h = ApriHome()
                      Try
                          Assert.True(h.btnLanguageEN.Visible)
                          Clic(h.btnLanguageEN)
                          Assert.Equal("TOUCH TO START", h.btnStart.Text)
                          Assert.Equal("CASH DESK OUT OF ORDER", h.lblFuoriServizio.Text)
                          ' The handler is registered before the start button is pressed, so it
                          ' catches the order form when that form shows. It opens the category
                          ' found by its English name, records the article names shown, then
                          ' closes the form.
                          Quando(Of frmKOrdine)(Sub(o)
                                                    Dim cat = o.flpCategorie.Controls.OfType(Of ucCategorie).FirstOrDefault(Function(c) c.Categoria = "HOME SANDWICHES")
                                                    If cat IsNot Nothing Then
                                                        visti.Add(cat.Categoria)
                                                        Clic(cat)
                                                        visti.AddRange(o.flpArticoli.Controls.OfType(Of ucProdotti).Select(Function(p) p.Articolo))
                                                    End If
                                                    o.Close()
                                                End Sub)
                          Clic(h.btnStart)
                          Clic(h.btnLanguageDE)
                          Assert.Equal("ZUM BESTELLEN TIPPEN", h.btnStart.Text)
                      Finally
                          ' The form is switched back to Italian before it closes, so the texts it
                          ' changed do not stay in English.
                          Clic(h.btnLanguageIT)
                          m_config_language = False
                          ChiudiHome(h)
                      End Try
                  End Sub)
        ' Both names are the English ones, so category and article texts follow the chosen
        ' language.
        Assert.Equal({"HOME SANDWICHES", "HOME ROLL"}, visti)
    End Sub

    <Fact>
    Public Sub TesseraFedeltaMostraNomeECreditoEQuellaSconosciutaLoDice()
        Ambiente.Inizializza()
        ' The two movements add up to 20 - 7,5 = 12,50. That is the credit the card form must
        ' show.
        Ambiente.Sql("INSERT INTO Clienti (NTessera, Cognome, Nome) VALUES ('HOME-CARD-1', 'Bianchi', 'Anna')",
                     "INSERT INTO Clienti_Movimenti (id_cli, tipo, importo) SELECT max(id_sys), 'R', 20 FROM Clienti",
                     "INSERT INTO Clienti_Movimenti (id_cli, tipo, importo) SELECT max(id_sys), 'S', -7.5 FROM Clienti")
        Dim visto As String = Nothing
        UI.Esegui(Sub()
                      Dim h = ApriHome()
                      Try
                          Quando(Of frmKFidelityCard)(Sub(f)
                                                             visto = f.lblCardName.Text & "|" & f.lblCardNumber.Text & "|" & f.lblCardCredit.Text
                                                             f.Close()
                                                         End Sub)
                          ' The code is typed in lower case yet matches the upper-case card, and
                          ' the box is emptied after Enter.
                          h.txtBarcode.Text = "home-card-1"
                          Tasto(h.txtBarcode, Keys.Enter)
                          Assert.Equal("", h.txtBarcode.Text)
                          h.txtBarcode.Text = "HOME-CARD-NESSUNA"
                          Tasto(h.txtBarcode, Keys.Enter)
                          Assert.Equal("Attenzione, tessera non riconosciuta!", UI.UltimoMessaggio, ignoreCase:=True)
                      Finally
                          ChiudiHome(h)
                      End Try
                  End Sub)
        ' The label shows the surname and then the name, in capitals.
        Assert.Equal("BIANCHI ANNA|HOME-CARD-1|IL TUO CREDITO E DI € 12,50", visto)
    End Sub

    <Fact>
    Public Sub CodiceFiscalcloseEChiusuraAutomaticaDelle2359ChiudonoLaGiornata()
        Ambiente.Inizializza()
        ' what the RCH stand-in of .ci/run (127.0.0.1:8081) prints
        Dim cartella = IO.Path.Combine(Environment.GetEnvironmentVariable("FISCALI"), "rch")
        ' chiusure counts the close files printed so far in the folder. prima is the count before
        ' the test.
        Dim chiusure = Function() IO.Directory.GetFiles(cartella, "*chiusuraZ*").Length
        Dim prima = chiusure()
        Dim vecchi = {m_config_reg_driver, m_config_reg_ip, m_config_reg_port}
        m_config_reg_driver = "RCH" : m_config_reg_ip = "127.0.0.1:8081" : m_config_reg_port = ""
        UI.Esegui(Sub()
                      Dim h = ApriHome()
                      Try
                          ' With UI.Risposta at Cancel, the close question appears but no close
                          ' file is added. With OK, exactly one more appears within 5 s.
                          UI.Risposta = DialogResult.Cancel
                          h.txtBarcode.Text = "fiscalclose"
                          Tasto(h.txtBarcode, Keys.Enter)
                          Assert.Equal("Vuoi eseguire la chiusura giornaliera?", UI.UltimoMessaggio, ignoreCase:=True)
                          Assert.Equal(prima, chiusure())
                          Assert.Equal("", h.txtBarcode.Text)
                          UI.Risposta = DialogResult.OK
                          h.txtBarcode.Text = "FISCALCLOSE"
                          Tasto(h.txtBarcode, Keys.Enter)
                          Assert.True(UI.AttendiChe(Function() chiusure() = prima + 1, 5000), "nessuna chiusura Z dal codice FISCALCLOSE")

                          ' The kiosk's clock at 23:58: no close; at 23:59: one close only.
                          m_config_reg_chiusura_automatica = True
                          ' An old date in m_ciusura_automatica_data means today's automatic close
                          ' has not run yet. After it runs, the value must be Today, and two more
                          ' seconds must bring no second close.
                          m_ciusura_automatica_data = #1/1/1980#
                          ' A 500 ms interval makes the timer check the clock several times within
                          ' each wait.
                          h.tTimerLogOut.Interval = 500
                          ' At 23:58 nothing happens during 1,5 s. At 23:59 a close appears.
                          Orologio(New TimeSpan(23, 58, 0))
                          UI.Attendi(1500)
                          Assert.Equal(prima + 1, chiusure())
                          Orologio(New TimeSpan(23, 59, 0))
                          Assert.True(UI.AttendiChe(Function() chiusure() = prima + 2, 5000), "nessuna chiusura automatica alle 23:59")
                          Assert.Equal(Today, m_ciusura_automatica_data)
                          UI.Attendi(2000)
                          Assert.Equal(prima + 2, chiusure())
                      Finally
                          m_config_reg_chiusura_automatica = False
                          m_config_reg_driver = vecchi(0) : m_config_reg_ip = vecchi(1) : m_config_reg_port = vecchi(2)
                          ' Orologio(Nothing) removes TZ, so the clock goes back to the system
                          ' zone for later tests.
                          Orologio(Nothing)
                          ChiudiHome(h)
                      End Try
                  End Sub)
    End Sub

    <Fact>
    Public Sub FuoriServizioDaImpostazioneEF10EOrarioDiApertura()
        Ambiente.Inizializza()
        Dim aperto = 0
        UI.Esegui(Sub()
                      ' With KioskOnLine at 0 the home must show itself out of service, hide the
                      ' start button and ignore a touch on it. F10 then brings it back into
                      ' service.
                      AlviDor.My.MySettings.Default.KioskOnLine = 0
                      Dim h = ApriHome()
                      ' ripeti:=True counts every order form that opens, not just the first. The
                      ' timer is disposed in the Finally block.
                      Dim t = Quando(Of frmKOrdine)(Sub(o)
                                                       aperto += 1
                                                       o.Close()
                                                   End Sub, ripeti:=True)
                      Try
                          Assert.True(UI.AttendiChe(Function() h.lblFuoriServizio.Visible, 3000))
                          Assert.False(h.btnStart.Visible)
                          Clic(h.btnStart)
                          Assert.Equal(0, aperto)
                          Tasto(h, Keys.F10)
                          Assert.False(h.lblFuoriServizio.Visible)
                          Assert.True(h.btnStart.Visible)

                          ' Opening hour 11: at 10:30 the order is refused, at 11:05 it opens.
                          m_app_time_init = 11
                          Orologio(New TimeSpan(10, 30, 0))
                          Clic(h.btnStart)
                          Assert.Equal("Attenzione, è possibile effettuare l'ordine dalle ore 11", UI.UltimoMessaggio, ignoreCase:=True)
                          Assert.Equal(0, aperto)
                          Orologio(New TimeSpan(11, 5, 0))
                          Clic(h.btnStart)
                          Assert.Equal(1, aperto)
                      Finally
                          t.Dispose()
                          m_app_time_init = 0
                          AlviDor.My.MySettings.Default.KioskOnLine = 1
                          Orologio(Nothing)
                          ChiudiHome(h)
                      End Try
                  End Sub)
    End Sub

    <Fact>
    Public Sub LeSlideDiConfigRuotanoEIlVideoSiRiproduce()
        Ambiente.Inizializza()
        Dim colori = {Color.Red, Color.Lime, Color.Blue}
        ' Three 8x8 PNG files filled with a solid colour each. Reading pixel (1,1) tells which
        ' slide is shown.
        For i = 0 To 2
            Using b As New Bitmap(8, 8), g = Graphics.FromImage(b), m As New IO.MemoryStream
                g.Clear(colori(i))
                b.Save(m, Imaging.ImageFormat.Png)
                IO.File.WriteAllBytes(m_Local_Dir_Config & "home_slide_test" & i + 1 & ".png", m.ToArray())
            End Using
        Next
        ' the fourth slide is not an image: the home shows its colour and goes on
        IO.File.WriteAllText(m_Local_Dir_Config & "home_slide_test4.png", "non un'immagine")
        IO.File.WriteAllBytes(m_Local_Dir_Config & "home_video.mp4", New Byte(1023) {})
        Dim visti As New List(Of Integer)
        UI.Esegui(Sub()
                      m_config_home_slide_1 = "home_slide_test1.png" : m_config_home_slide_2 = "home_slide_test2.png"
                      m_config_home_slide_3 = "home_slide_test3.png" : m_config_home_slide_4 = "home_slide_test4.png"
                      m_config_count = 4
                      Dim h = ApriHome()
                      Try
                          h.tTimerBanner.Interval = 300
                          Dim fine = Date.Now.AddSeconds(4)
                          While Date.Now < fine
                              h.Refresh()
                              ' A missing background counts as 0. A colour is recorded only when
                              ' it differs from the last one, so visti holds the order in which
                              ' slides changed.
                              Dim c = If(h.BackgroundImage Is Nothing, 0, DirectCast(h.BackgroundImage, Bitmap).GetPixel(1, 1).ToArgb())
                              If visti.Count = 0 OrElse visti.Last <> c Then visti.Add(c)
                              UI.Attendi(50)
                          End While
                      Finally
                          ChiudiHome(h)
                          m_config_home_slide_1 = "" : m_config_home_slide_2 = "" : m_config_home_slide_3 = "" : m_config_home_slide_4 = ""
                          m_config_count = 0
                      End Try

                      m_config_home_video = True
                      h = ApriHome()
                      Try
                          ' Tutti searches all nested controls. Exactly one media player must
                          ' exist, playing the configured file in loop mode, and the slide timer
                          ' must be off while the video runs.
                          Dim video = Tutti(h).OfType(Of AxWMPLib.AxWindowsMediaPlayer).Single()
                          Assert.EndsWith("home_video.mp4", video.URL)
                          Assert.True(IO.File.Exists(video.URL))
                          Assert.Equal(AxWMPLib.WMPPlayState.wmppsPlaying, video.playState)
                          Assert.True(video.settings.getMode("loop"))
                          Assert.False(h.tTimerBanner.Enabled)
                          Dim durante = AxWMPLib.WMPPlayState.wmppsUndefined
                          ' The player state is read while the order form is open and must be
                          ' Stopped. Starting an order therefore stops the video.
                          Quando(Of frmKOrdine)(Sub(o)
                                                    durante = video.playState
                                                    o.Close()
                                                End Sub)
                          Clic(h.btnStart)
                          Assert.Equal(AxWMPLib.WMPPlayState.wmppsStopped, durante)
                      Finally
                          m_config_home_video = False
                          ChiudiHome(h)
                      End Try
                  End Sub)
        ' The expected cycle is red, lime, blue, then 0 for the unreadable fourth slide. Entry i
        ' is compared with attesi(i Mod 4), so the sequence must start at slide 1 and never skip
        ' one.
        Dim attesi = colori.Select(Function(c) c.ToArgb()).Concat({0}).ToList()
        ' At least six changes are required in 4 s at 300 ms per slide, so the cycle must wrap
        ' past the fourth slide at least once.
        Assert.True(visti.Count >= 6, "slide viste: " & visti.Count)
        For i = 0 To visti.Count - 1
            Assert.Equal(attesi(i Mod 4), visti(i))
        Next
    End Sub

    <Fact>
    Public Sub SenzaInputPerISecondiDelLogoutSiChiudeOgniFinestraTranneLaHome()
        Ambiente.Inizializza()
        Dim secondi As Double = 0
        Dim tastiera As Boolean = False
        Dim rimaste As List(Of String) = Nothing
        Dim input = Threading.Tasks.Task.Run(Sub()
                                                 ' 6 s of real pointer moves on the X display, then nothing.
                                                 For i = 1 To 12
                                                     ' Twelve moves 500 ms apart alternate between x 110
                                                     ' and x 100. That gives 6 s of real input, which
                                                     ' must keep the order form from closing.
                                                     Xdotool("mousemove " & (100 + 10 * (i Mod 2)) & " 100")
                                                     Threading.Thread.Sleep(500)
                                                 Next
                                             End Sub)
        UI.Esegui(Sub()
                      Dim h = ApriHome()
                      Try
                          ' ApriHome zeroes m_SecondiLogoutMini, so the 3 s value is set only
                          ' after it. ChiudiHome then restores the value saved before.
                          m_SecondiLogoutMini = 3
                          h.tTimerLogOut.Interval = 500
                          Quando(Of frmKOrdine)(Sub(o)
                                                    ' The keyboard opened over the order form must be
                                                    ' closed by the logout too, since only frmKHome may
                                                    ' remain afterwards.
                                                    Forms.frmTastiera.Show(o)
                                                    tastiera = Forms.frmTastiera.Visible
                                                End Sub)
                          ' If the logout never fires, this second handler closes the order form
                          ' after 30 s so the test can end.
                          Dim sicurezza = Quando(Of frmKOrdine)(Sub(o) o.Close(), dopoMs:=30000)
                          Dim inizio = Date.Now
                          ' Clic returns only when the order form has closed. secondi is therefore
                          ' how long the form stayed open.
                          Clic(h.btnStart)
                          secondi = (Date.Now - inizio).TotalSeconds
                          sicurezza.Dispose()
                          UI.Attendi(300)
                          rimaste = Application.OpenForms.Cast(Of Form).Select(Function(f) f.Name).ToList()
                      Finally
                          ChiudiHome(h)
                      End Try
                  End Sub)
        input.Wait()
        Assert.True(tastiera)
        Assert.All(rimaste, Sub(n) Assert.Equal("frmKHome", n))
        ' input for 6 s, then closed once more than 3 s without input have passed
        Assert.InRange(secondi, 8.5, 13)
    End Sub

    <Fact>
    Public Sub TastieraNumericaConCtrlPremutoRendeNegativoIlValore()
        Ambiente.Inizializza()
        Dim valori As New List(Of Decimal)
        UI.Esegui(Sub()
                      Dim h = ApriHome()
                      Try
                          ' The first pass clicks 1 and 2 and presses OK while Control is held
                          ' down, the second without it. That gives -12 and then 12.
                          For Each ctrl In {True, False}
                              Quando(Of frmTastieraNumerica)(Sub(t)
                                                                 t.btn01.PerformClick()
                                                                 t.btn02.PerformClick()
                                                                 If ctrl Then Xdotool("keydown Control_L")
                                                                 t.btnOk.PerformClick()
                                                                 If ctrl Then Xdotool("keyup Control_L")
                                                             End Sub)
                              Forms.frmTastieraNumerica.m_Title = "RICHIESTA PREZZO"
                              Assert.Equal(DialogResult.OK, Forms.frmTastieraNumerica.ShowDialog(h))
                              valori.Add(Forms.frmTastieraNumerica.m_Value)
                              ' Disposing the default instance makes My.Forms create a new one on
                              ' the next pass, so the value and state of the first pass do not
                              ' carry over.
                              Forms.frmTastieraNumerica.Dispose()
                          Next
                      Finally
                          ChiudiHome(h)
                      End Try
                  End Sub)
        Assert.Equal({-12D, 12D}, valori)
    End Sub

    <Fact>
    Public Sub AggiornamentoAnnunciatoVieneScaricatoInDownload()
        Ambiente.Inizializza()
        Dim dati = Environment.GetEnvironmentVariable("WEBSERVICES_DATA")
        Assert.False(String.IsNullOrEmpty(dati), "WEBSERVICES_DATA (cartella dello stand-in web) non impostata")
        Dim cartella = IO.Path.Combine(dati, "update")
        ' 1048576 bytes (1024 KB) of data from a fixed seed, so the downloaded file can be
        ' compared byte for byte.
        Dim contenuto(1048575) As Byte
        Call New Random(7).NextBytes(contenuto)
        IO.File.WriteAllBytes(IO.Path.Combine(cartella, "AlviDor_9.1.0.0.zip"), contenuto)
        ' file.txt names the zip to fetch, version.txt the announced version, and description.txt
        ' the text shown with it. The summary message must contain the version followed by that
        ' text.
        IO.File.WriteAllText(IO.Path.Combine(cartella, "file.txt"), "AlviDor_9.1.0.0.zip")
        IO.File.WriteAllText(IO.Path.Combine(cartella, "description.txt"), "Nuova cassa veloce")
        IO.File.WriteAllText(IO.Path.Combine(cartella, "version.txt"), "9.1.0.0")
        Dim scaricato = m_Local_Dir_Download & "AlviDor_9.1.0.0.zip"
        If IO.File.Exists(scaricato) Then IO.File.Delete(scaricato)
        Dim scaricatore As frmWebFileDownloader = Nothing
        Dim stati As New List(Of String)
        Try
            UI.Esegui(Sub()
                          UI.Risposta = DialogResult.OK
                          Quando(Of frmWebFileDownloader)(Sub(f)
                                                              scaricatore = f
                                                              AddHandler f.lblStato.TextChanged, Sub() stati.Add(f.lblStato.Text)
                                                          End Sub)
                          Dim h = ApriHome()
                          Try
                              ' The download counts as finished when the downloader form has been
                              ' disposed. The test waits up to 20 s for that.
                              Assert.True(UI.AttendiChe(Function() scaricatore IsNot Nothing AndAlso scaricatore.IsDisposed, 20000), "download non concluso")
                          Finally
                              ChiudiHome(h)
                          End Try
                      End Sub)
        Finally
            ' Only version.txt is removed afterwards. The zip, file.txt and description.txt stay
            ' in the folder.
            IO.File.Delete(IO.Path.Combine(cartella, "version.txt"))
        End Try
        Assert.Contains("Riepilogo aggiornamento versione: 9.1.0.0" & vbCrLf & "Nuova cassa veloce", String.Join("|", UI.Messaggi), StringComparison.OrdinalIgnoreCase)
        Assert.Equal(DialogResult.OK, scaricatore.DialogResult)
        Assert.Equal(100, scaricatore.pbDownload.Value)
        ' The status must pass through 1.024 KB of 1.024 KB, with a dot as the thousands
        ' separator, and end on the completed message with the saved path.
        Assert.Contains("Download in corso... 1.024 KB di 1.024 KB", stati)
        Assert.Equal("Download completato: " & scaricato, stati.Last)
        Assert.Equal(contenuto, IO.File.ReadAllBytes(scaricato))
    End Sub

    <Fact>
    Public Sub TreTocchiSullaVersioneEPasswordApronoIlBackOffice()
        Ambiente.Inizializza()
        Dim dashboard = 0
        ' the built-in password, then one set in app_config.xml (kiosk_password)
        For Each password In {"kfood", "forno"}
            m_config_kiosk_password = password
            UI.Esegui(Sub()
                          Dim h = ApriHome()
                          Try
                              For Each parola In {password, password.Substring(0, 4)}
                                  Quando(Of frmTastiera)(Sub(t)
                                                             For Each c In parola
                                                                 ' Each character is typed by clicking the key whose
                                                                 ' text, in lower case, equals it.
                                                                 t.pnlTasti.Controls.OfType(Of Button).First(Function(b) b.Text.ToLower = c).PerformClick()
                                                             Next
                                                             t.btnOk.PerformClick()
                                                         End Sub)
                                  Dim d = Quando(Of frmkDashBoard)(Sub(f)
                                                                       dashboard += 1
                                                                       f.Close()
                                                                   End Sub)
                                  Clic(h.lblVersione)
                                  Clic(h.lblVersione)
                                  ' After two touches on the version label no keyboard is open
                                  ' yet; the third touch opens it.
                                  Assert.False(Application.OpenForms.OfType(Of frmTastiera).Any())
                                  Clic(h.lblVersione)
                                  d.Dispose()
                              Next
                          Finally
                              ChiudiHome(h)
                          End Try
                      End Sub)
        Next
        m_config_kiosk_password = "kfood"
        Assert.Equal(2, dashboard)
    End Sub

#Region "Aiuti"
    Private Shared ReadOnly Property Forms As AlviDor.My.MyProject.MyForms
        Get
            Return AlviDor.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' Holds the logout seconds saved by ApriHome until ChiudiHome puts them back.
    ''' </summary>
    Private Shared m_Logout As Long

    ''' <summary>frmKHome as mdlMain.Main shows it; the idle logout stays off unless a test sets m_SecondiLogoutMini.</summary>
    Private Shared Function ApriHome() As frmKHome
        ' The logout is turned off while the home is shown. DoEvents lets the messages queued by
        ' Show run before the form is returned.
        m_Logout = m_SecondiLogoutMini
        m_SecondiLogoutMini = 0
        Dim h As New frmKHome
        h.Show()
        Application.DoEvents()
        Return h
    End Function

    Private Shared Sub ChiudiHome(h As frmKHome)
        UI.Risposta = DialogResult.OK
        h.Close()
        ' Restores the logout seconds saved at opening, including any value a test changed in
        ' between.
        m_SecondiLogoutMini = m_Logout
    End Sub

    ''' <summary>Raises Click as a touch on the control does.</summary>
    Private Shared Sub Clic(c As Control)
        ' OnClick is protected on Control, so it is reached by reflection. This works the same for
        ' buttons, labels and user controls.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>Raises KeyDown on the control as a key (e.g. a barcode reader's Enter) does.</summary>
    Private Shared Sub Tasto(c As Control, k As Keys)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New KeyEventArgs(k)})
    End Sub

    Private Shared Function Tutti(c As Control) As IEnumerable(Of Control)
        ' Depth-first: each child comes before its own descendants, at any depth.
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Tutti(x)))
    End Function

    ''' <summary>Sets the kiosk's clock to read hh:mm now (the seconds stay), through a time zone made with zic
    ''' (Mono reads TZ; zic offsets are whole minutes); Nothing puts it back.</summary>
    Private Shared Sub Orologio(ora As TimeSpan?)
        Dim tz As String = Nothing
        If ora.HasValue Then
            ' Not in the last seconds of a minute, so the minute set stays for a while.
            If Date.UtcNow.Second >= 55 Then Threading.Thread.Sleep((61 - Date.UtcNow.Second) * 1000)
            ' m is the difference in minutes between the wanted time and the current UTC time.
            Dim m = CInt(ora.Value.TotalMinutes) - CInt(Math.Floor(Date.UtcNow.TimeOfDay.TotalMinutes))
            ' VB's Mod keeps the sign, hence the added 1440. The result falls in -720 to 719. For
            ' example, wanted 23:59 (1439) at UTC 00:10 (10) gives 1429, which becomes 3589 Mod
            ' 1440 = 709, and 709 - 720 = -11. The zone is therefore UTC minus 11 minutes.
            m = ((m Mod 1440) + 1440 + 720) Mod 1440 - 720
            Dim d = IO.Path.Combine(IO.Path.GetTempPath(), "home-tz")
            IO.Directory.CreateDirectory(d)
            ' Writes a one-line zone with that offset as hours:minutes, for example -0:11. zic
            ' then compiles it into the folder.
            IO.File.WriteAllText(IO.Path.Combine(d, "zona"), "Zone Home/Orologio " & If(m < 0, "-", "") & (Math.Abs(m) \ 60) & ":" & (Math.Abs(m) Mod 60).ToString("00") & " - HO" & vbLf)
            Using p = Process.Start(New ProcessStartInfo("zic", "-d " & d & " " & IO.Path.Combine(d, "zona")) With {.UseShellExecute = False})
                p.WaitForExit()
            End Using
            tz = IO.Path.Combine(d, "Home", "Orologio")
        End If
        ' Setting TZ to Nothing removes the variable. ClearCachedData makes TimeZoneInfo read the
        ' local zone again.
        Environment.SetEnvironmentVariable("TZ", tz)
        TimeZoneInfo.ClearCachedData()
    End Sub

    ''' <summary>Once a form of type T is shown (e.g. a modal dialog the code opens), runs the action on it (once, or each time with ripeti).</summary>
    Private Shared Function Quando(Of T As Form)(azione As Action(Of T), Optional dopoMs As Integer = 0, Optional ripeti As Boolean = False) As Timer
        Dim inizio = Stopwatch.StartNew()
        ' gia holds the forms already handled, so each new instance of T gets the action once even
        ' with ripeti.
        Dim gia As New HashSet(Of Form)
        Dim tm As New Timer With {.Interval = 100}
        ' Looked for at each tick and at each message the loop (also a modal one) dispatches, so a
        ' dialog that opens and closes quickly is caught at its first paint.
        Dim filtro As New Filtro
        filtro.Prova = Sub()
                           ' Once the timer is disposed or stopped, the filter removes itself at
                           ' the next message.
                           If Not tm.Enabled Then
                               Application.RemoveMessageFilter(filtro)
                               Return
                           End If
                           Dim f = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible AndAlso Not gia.Contains(x))
                           ' Forms that appear before dopoMs has passed are left alone and checked
                           ' again at later messages.
                           If f Is Nothing OrElse inizio.ElapsedMilliseconds < dopoMs Then Return
                           gia.Add(f)
                           ' The timer is disposed before the action runs. Messages pumped during
                           ' the action, for example by a modal loop, therefore find it disabled
                           ' and do not run the action again.
                           If Not ripeti Then tm.Dispose()
                           azione(f)
                       End Sub
        AddHandler tm.Tick, Sub() filtro.Prova()
        Application.AddMessageFilter(filtro)
        tm.Start()
        ' The caller can dispose the returned timer to stop waiting for a form that never shows.
        Return tm
    End Function

    Private Class Filtro
        Implements IMessageFilter
        Public Prova As Action

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            Prova()
            ' Returning False lets every message go on to its target; the filter only watches.
            Return False
        End Function
    End Class
#End Region
End Class
