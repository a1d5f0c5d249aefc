Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Speech

Public Class frmKHome

#Region "Variabili"
    ''' <summary>
    ''' Set once the first successful LoadDataBase has run updateDatabase, so the schema step runs
    ''' only once per form instance even though LoadDataBase runs before every order.
    ''' </summary>
    Private m_LoadFirst As Boolean = False
    ''' <summary>
    ''' Current slide number, kept between 1 and 6 by tTimerBanner_Tick; Load sets it to 1 when
    ''' slide 1 is shown.
    ''' </summary>
    Private m_SlideIndex As Integer = 1
    ''' <summary>
    ''' While True, ShowOrdine returns at once, so no order screen can open from the home form.
    ''' </summary>
    Private m_FuoriServizio As Boolean = False
    ''' <summary>
    ''' Read by the field initializer once, when the form instance is built; lblVersione_Click
    ''' compares typed text against this copy.
    ''' </summary>
    Private m_password As String = m_config_kiosk_password
    ''' <summary>
    ''' Assigned only in setVideo, so it stays Nothing when m_config_home_video is False; every use
    ''' is guarded by that flag.
    ''' </summary>
    Private WithEvents oVideoPlayer As AxWMPLib.AxWindowsMediaPlayer

#End Region

#Region "Form Function"

    ''' <summary>
    ''' Any close, including the one from Escape, asks first; any answer other than OK cancels it
    ''' and the kiosk stays open.
    ''' </summary>
    Private Sub frmHome_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        If MsgBoxExt("Sei sicuro di voler chiudere il programma?") <> DialogResult.OK Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' F10 only flips the out-of-service display until the next activation, because
    ''' frmHome_Activated resets it from My.Settings.KioskOnLine.
    ''' </summary>
    Private Sub frmKHome_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F10 Then
            m_FuoriServizio = Not m_FuoriServizio
            lblFuoriServizio.Visible = m_FuoriServizio
            btnStart.Visible = Not m_FuoriServizio
        End If
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Handles both Activated and Shown, so it runs again each time a modal dialog closes and the
    ''' home regains focus: video resumes and the out-of-service state is re-read from My.Settings,
    ''' overriding any F10 toggle.
    ''' </summary>
    Private Sub frmHome_Activated(sender As Object, e As EventArgs) Handles Me.Activated, Me.Shown
        ' Player errors are swallowed so a failing video never blocks the reset of the kiosk state
        ' below.
        Try
            If m_config_home_video Then oVideoPlayer.Ctlcontrols.play()
        Catch ex As Exception

        End Try
        If My.Settings.KioskOnLine = 0 Then
            m_FuoriServizio = True
            lblFuoriServizio.Visible = True
            btnStart.Visible = False
        Else
            m_FuoriServizio = False
            lblFuoriServizio.Visible = False
            btnStart.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Pauses the video while another window, such as an order dialog, has focus; Activated resumes
    ''' it.
    ''' </summary>
    Private Sub frmKHome_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        Try
            If m_config_home_video Then oVideoPlayer.Ctlcontrols.pause()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Replaces the slide background with a looping video panel that covers the form except the
    ''' bottom 400 px, and stops the banner timer so slides do not change underneath it. Each call
    ''' adds another panel and moves btnStart down another 28 px; its only caller is Load.
    ''' </summary>
    Private Sub setVideo()
        Me.BackColor = Color.White
        Me.BackgroundImage = Nothing
        lblVersione.ForeColor = Color.Black
        pnlBottom.Height = 400
        tTimerBanner.Enabled = False
        btnAccessibilità.Visible = False
        btnStart.Top += 28

        oVideoPlayer = New AxWMPLib.AxWindowsMediaPlayer

        Dim pnlVideoContainer As New Panel
        pnlVideoContainer.Left = 0
        pnlVideoContainer.Top = 0
        pnlVideoContainer.Width = Me.Width
        pnlVideoContainer.Height = Me.Height - 400

        pnlVideoContainer.Controls.Add(oVideoPlayer)
        ' The Dock setting sits between BeginInit and EndInit; the player properties that follow
        ' are set after EndInit.
        oVideoPlayer.BeginInit()
        oVideoPlayer.Dock = DockStyle.Fill
        oVideoPlayer.EndInit()
        ' Disabled, without controls or context menu, so the video takes no user input.
        oVideoPlayer.Enabled = False
        oVideoPlayer.uiMode = "none"
        oVideoPlayer.enableContextMenu = False
        oVideoPlayer.stretchToFit = True
        oVideoPlayer.settings.setMode("loop", True)
        ' Plain concatenation: m_Local_Dir_Config must already end with a path separator.
        oVideoPlayer.URL = m_Local_Dir_Config & "home_video.mp4"
        oVideoPlayer.Ctlcontrols.play()

        ' The panel is added to the form only after the player is fully configured.
        Me.Controls.Add(pnlVideoContainer)
    End Sub

    ''' <summary>
    ''' Order matters: the language is set first so texts are ready, the colours are applied after
    ''' the first slide, and setVideo runs last because it overwrites BackColor and the version
    ''' label colour.
    ''' </summary>
    Private Sub frmHome_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetLaguageApp(m_language)

        lblVersione.Text = "Ver. " & Application.ProductVersion
        ' Moved off-screen rather than hidden, so the box can still hold focus and receive scanner
        ' keystrokes.
        txtBarcode.Top = -500
        lblFuoriServizio.Top = Me.Height - lblFuoriServizio.Height - 185
        If m_config_count < 2 Then tTimerBanner.Enabled = False
        If m_accessibilita Then btnAccessibilità.Visible = True

        'Carica Immagine sfondo
        Try
            ' A missing or unreadable first slide is ignored and leaves the form with its back
            ' colour only.
            If m_config_home_slide_1 <> String.Empty Then
                m_SlideIndex = 1
                Me.BackgroundImage = Image.FromFile(m_Local_Dir_Config & m_config_home_slide_1)
                ' Stretching is applied only to forms wider than 1200 px; narrower ones keep the
                ' default layout.
                If Me.Width > 1200 Then Me.BackgroundImageLayout = ImageLayout.Stretch
            End If
        Catch ex As Exception

        End Try

        ' With m_config_load_order on, tTimerLoad reopens the order screen by itself, and
        ' checkLogOut stops doing idle logouts.
        If m_config_load_order Then tTimerLoad.Enabled = True

        'Colori applicazione
        Me.BackColor = m_config_app_backcolor
        Me.ForeColor = m_config_app_forecolor
        btnStart.FillColor = m_config_app_backcolor
        btnStart.ForeColor = m_config_app_forecolor
        lblFuoriServizio.BackColor = m_config_app_backcolor
        lblFuoriServizio.ForeColor = m_config_app_forecolor

        lblRalveRix.ForeColor = m_config_app_backcolor

        btnLanguageIT.Visible = m_config_language
        btnLanguageEN.Visible = m_config_language
        btnLanguageDE.Visible = m_config_language
        btnLanguageFR.Visible = m_config_language
        btnLanguageES.Visible = m_config_language

        ' Runs after the colours above because it sets BackColor to white and the version text to
        ' black.
        If m_config_home_video Then setVideo()

        Dim sText As String = getTextLanguage("speack_welcome")
        SpeackText(sText)
    End Sub

    Private Sub setLanguage()
        getTextLanguage("home_fuori_servizo", lblFuoriServizio.Text)
        getTextLanguage("home_welcome", btnStart.Text)
    End Sub

    ''' <summary>
    ''' A click anywhere on the form background starts a normal order, like btnStart but without
    ''' stopping the video.
    ''' </summary>
    Private Sub Me_Click(sender As Object, e As EventArgs) Handles Me.Click
        m_accessibilita = False
        ShowOrdine("K")
    End Sub

    ''' <summary>
    ''' Gate, then flow: out-of-service, opening hour and database load must all pass; the globals
    ''' of the previous order are reset; then either the order form opens directly, or the choice
    ''' dialog, an optional pager dialog and the order form follow, each step continuing only on OK.
    ''' </summary>
    Private Sub ShowOrdine(Optional ByVal sTipoOrdine As Object = "K")
        If m_FuoriServizio Then Exit Sub
        If m_app_time_init > 0 Then
            ' Hours 0 to 6 take the empty branch and pass. Example with m_app_time_init = 11: at
            ' 09:30 the message shows and nothing opens; at 03:00 or 12:00 the order continues.
            If TimeOfDay.Hour >= 0 And TimeOfDay.Hour < 7 Then
            ElseIf TimeOfDay.Hour < m_app_time_init Then
                MsgBoxExt("Attenzione, è possibile effettuare l'ordine dalle ore " & m_app_time_init & "")
                Exit Sub
            End If
        End If
        ' All menu tables are reloaded before every order, so catalogue changes show up on the
        ' next order without a restart.
        If LoadDataBase() = False Then Exit Sub
        m_dischetto_id_tav = 0
        m_dischetto_key = String.Empty
        m_order_pay = String.Empty
        m_TipoOrdine = sTipoOrdine
        If Not m_config_view_mangiaqui_portavia Then
            ' Default form instances are disposed after ShowDialog, so the next access builds a
            ' fresh form with no state left over from the last customer.
            frmKOrdine.ShowDialog()
            frmKOrdine.Dispose()
        Else
            Dim DlgResult = frmKHomeScelta.ShowDialog()
            frmKHomeScelta.Dispose()
            ' Cancelling the choice or pager dialog returns to the home screen without opening the
            ' order.
            If DlgResult = DialogResult.OK Then
                If m_config_view_disk_pager Then
                    DlgResult = frmKDischetto.ShowDialog()
                    frmKDischetto.Dispose()
                    If DlgResult <> DialogResult.OK Then Exit Sub
                End If
                frmKOrdine.ShowDialog()
                frmKOrdine.Dispose()
            End If
        End If
    End Sub


    ''' <summary>
    ''' The ALTER fails harmlessly once the column exists; the UPDATE then gives rows that lack a
    ''' value stato 1, so they stay listed by the variant query in LoadDataBase.
    ''' </summary>
    Private Sub updateDatabase()
        Dim sQuery As String = String.Empty

        sQuery = "ALTER TABLE Categorie_Varianti ADD [stato] INT Default(1)"
        ExecuteQuery(sQuery, False) ' the column is there after the first start

        sQuery = "UPDATE Categorie_Varianti SET [stato]=1 WHERE [stato] IS NULL"
        ExecuteQuery(sQuery)


    End Sub

    ''' <summary>
    ''' Returns False only when the connection cannot be opened, restoring the cursor first; on
    ''' success it replaces every shared in-memory table and finally empties m_TableOrder, so each
    ''' order starts with an empty cart.
    ''' </summary>
    Private Function LoadDataBase() As Boolean
        Me.Cursor = Cursors.WaitCursor

        If OpenConnection() = False Then
            Me.Cursor = Cursors.Default
            Return False
        End If

        If m_LoadFirst = False Then
            updateDatabase()
            m_LoadFirst = True
        End If

        m_azienda_nome = getAzienda()

        ' When the company VAT number equals this fixed value, lblRalveRix is hidden.
        If m_azienda_piva = "01234567890" Then
            lblRalveRix.Visible = False
        End If

        dtTipoPagamenti = getDataTable("SELECT * FROM Tipo_Pagamenti WHERE Tipo='P'")

        ' Only subcategories (Id_rif > 0) are loaded, joined to their parent row so they sort by
        ' the parent's position first, then their own.
        m_TableCategory = getDataTable("SELECT Categorie.* FROM Categorie INNER JOIN Categorie As Categoria On Categorie.Id_rif = Categoria.Id_sys WHERE (Categorie.Id_rif > 0) AND Categorie.Visibile=1 AND Categorie.Monitor_Comande <> -1 ORDER BY Categoria.Posizione, Categorie.Posizione")

        m_TableProduct = getDataTable("SELECT Articoli.*, Categorie.id_rep FROM Articoli LEFT JOIN Categorie ON Articoli.id_sca=Categorie.id_sys  WHERE (Articoli.Visibile_Cliente>0)  ORDER BY Articoli.Posizione, Articoli.Articolo")

        ' Holds the first 12 customer-visible articles with Listino1 above 2.5, ordered by
        ' Disponibilita, then position and name.
        m_TablePiuVenduti = getDataTable("SELECT TOP 12 Articoli.*, Categorie.id_rep FROM Articoli LEFT JOIN Categorie ON Articoli.id_sca=Categorie.id_sys  WHERE (Articoli.Visibile_Cliente>0)  AND (Articoli.Listino1>2.5)  ORDER BY Articoli.Disponibilita, Articoli.Posizione, Articoli.Articolo")

        m_TableIngredienti = getDataTable("SELECT Articoli_Legami_Scarico.*, Articoli.Articolo FROM Articoli_Legami_Scarico INNER JOIN Articoli ON Articoli_Legami_Scarico.id_art=Articoli.id_sys")

        m_TableVariant = getDataTable("SELECT * FROM Categorie_Varianti WHERE (Stato=1 OR Stato IS NULL) ORDER BY Descrizione")

        m_TableMenu = getDataTable("SELECT * FROM Articoli_Menu_Giorno")

        m_TableMenuProposte = getDataTable("SELECT DISTINCT Articoli_Menu_Giorno.id_art, Articoli_Menu_Giorno.PrezzoMenu, Articoli_Menu_Giorno.Turno, Articoli.* FROM Articoli INNER JOIN Articoli_Menu_Giorno ON Articoli_Menu_Giorno.id_rif=Articoli.id_sys WHERE Articoli.MenuGiorno>0 ORDER BY Listino5 DESC")

        'Azzero tabella ordine
        m_TableOrder.Rows.Clear()

        Me.Cursor = Cursors.Default

        Return True
    End Function

    ''' <summary>
    ''' If the downloaded version record differs as described, the user is asked and the downloader
    ''' opens in auto-download mode.
    ''' </summary>
    Private Sub getWebLastVersion()
        Dim objVersion As XMLVersionWeb = getVersionApplicationWeb()
        If objVersion.Versione > Application.ProductVersion Then
            If MsgBoxExt("Attenzione, è disponibile il seguente aggiornamento:" & vbCrLf & vbCrLf & "Riepilogo aggiornamento versione: " & objVersion.Versione & vbCrLf & objVersion.Descrizione & vbCrLf & "Si vuole procedere con il Teleaggiornamento?") = DialogResult.OK Then
                Dim frm As New frmWebFileDownloader
                frm.m_AutoDownload = True
                frm.ShowDialog(Me)
                frm.Dispose()
            End If
        End If
    End Sub

    Private Sub tTimerUpdate_Tick(sender As Object, e As EventArgs) Handles tTimerUpdate.Tick
        ' Disabled before the check, so the version check runs once and a pending message box
        ' cannot let the timer fire it again.
        tTimerUpdate.Enabled = False
        getWebLastVersion()
    End Sub

    ''' <summary>
    ''' A scanner types its code and sends Enter (key 13). The input is checked in order: the
    ''' FISCALCLOSE keyword, then order QR codes, then fidelity cards; anything else gives the
    ''' unrecognised-card message.
    ''' </summary>
    Private Sub txtBarcode_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBarcode.KeyDown
        If e.KeyCode = 13 Then
            If OpenConnection() = False Then Exit Sub

            If txtBarcode.Text.ToUpper() = "FISCALCLOSE" Then
                txtBarcode.Clear()
                ChiusuraFiscale()
                Exit Sub
            End If

#Region "Carica Ordine Codice QR"
            ' Both prefixes count, including the form with '?' separators, which getOrderKiosk
            ' rewrites to underscores.
            If txtBarcode.Text.Contains("alvidor_") = True Or txtBarcode.Text.Contains("net?food?kiosk?") = True Then
                getOrderKiosk(txtBarcode.Text)
                Exit Sub
            End If
#End Region

#Region "Carica Fidelity Card"
            Dim id_cus = getIdClienteByFidelityCard(txtBarcode.Text)
            If id_cus > 0 Then
                Dim sCliente As String = getCliente(id_cus)
                Dim sCredito As Decimal = getClienteFidelityCardCredito(id_cus)

                ' The labels of the default instance are filled before ShowDialog, which shows
                ' that same instance.
                frmKFidelityCard.lblCardName.Text = sCliente.ToUpper()
                frmKFidelityCard.lblCardNumber.Text = txtBarcode.Text.ToUpper()
                frmKFidelityCard.lblCardCredit.Text = "IL TUO CREDITO E DI € " & FormatNumber(sCredito, 2)

                'Apro i dettagli della carta fedelta
                frmKFidelityCard.ShowDialog(Me)

                frmKFidelityCard.Dispose()
            Else
                MsgBoxExt("Attenzione, tessera non riconosciuta!", True, True)
            End If
#End Region
            ' Clear and refocus so the next scan starts with an empty box; the QR and keyword
            ' paths clear the box themselves.
            txtBarcode.Clear()
            txtBarcode.Focus()
        End If
    End Sub

    Private Sub getOrderKiosk(ByVal sCodice As String)

        sCodice = Replace(sCodice, "?", "_")

        ' Example: "net?food?kiosk?1234" becomes "net_food_kiosk_1234", then "1234", so the id is
        ' 1234. Val stops at the first non-digit, so "alvidor_12ab" gives 12, and text before the
        ' prefix gives 0.
        Dim sID As Long = Val(Replace(Replace(sCodice, "alvidor_", ""), "net_food_kiosk_", ""))
        If sID = 0 Then
            MsgBoxExt("Attenzione, codice ordine non presente nel database!", True, True)
            txtBarcode.Clear()
            Exit Sub
        End If

        frmKCheckout.m_id_ordine = sID
        frmKCheckout.ShowDialog()
        frmKCheckout.Dispose()

        txtBarcode.Clear()

    End Sub

    ''' <summary>
    ''' Moves to the next slide 1..6, wrapping from 6 to 1. If that slide's file is missing it falls
    ''' back to slide 1 and resets the index; if slide 1 is missing too, the current image stays.
    ''' </summary>
    Private Sub tTimerBanner_Tick(sender As Object, e As EventArgs) Handles tTimerBanner.Tick

        Dim sImage As String = m_config_home_slide_1

        'Attivo prossima slide
        If m_SlideIndex = 6 Then
            m_SlideIndex = 1
        Else
            m_SlideIndex += 1
        End If

        Select Case m_SlideIndex
            Case 1
                sImage = m_config_home_slide_1
            Case 2
                sImage = m_config_home_slide_2
            Case 3
                sImage = m_config_home_slide_3
            Case 4
                sImage = m_config_home_slide_4
            Case 5
                sImage = m_config_home_slide_5
            Case 6
                sImage = m_config_home_slide_6
        End Select

        'Se immagine non esiste uso la prima
        If IO.File.Exists(m_Local_Dir_Config & sImage) = False Then
            sImage = m_config_home_slide_1
            m_SlideIndex = 1
            If IO.File.Exists(m_Local_Dir_Config & sImage) = False Then
                Exit Sub
            End If
        End If

        ' The old image is disposed before replacement so each tick does not leak a bitmap.
        If Me.BackgroundImage IsNot Nothing Then Me.BackgroundImage.Dispose()

        'Carica immagine
        Try
            ' Copying into a new Bitmap lets the Using block dispose the image read from the file,
            ' so the file is not held open while shown.
            Using img As Image = Image.FromFile(m_Local_Dir_Config & sImage)
                Me.BackgroundImage = New Bitmap(img)
            End Using
        Catch ex As Exception
            Me.BackgroundImage = Nothing ' the old one is disposed: a slide that is no image shows the colour
        End Try

    End Sub

    ''' <summary>
    ''' Idle logout: when no input has arrived for longer than the limit, every other open form is
    ''' closed and the kiosk falls back to this home screen.
    ''' </summary>
    Private Sub checkLogOut()
        If m_SecondiLogoutMini = 0 Then Exit Sub

        If m_config_load_order Then Exit Sub

        ' GetLastInputInfo requires the structure size to be set before the call.
        lastInputInfo.structSize = Marshal.SizeOf(lastInputInfo)
        lastInputInfo.tickCount = 0

        GetLastInputInfo(lastInputInfo)

        Dim TimeSeconds As Integer = m_SecondiLogoutMini
        ' A cart with items gets the longer limit. Example: mini 60 s, cart 180 s, 90 s idle: an
        ' empty cart logs out, a filled one does not.
        If m_TableOrder.Rows.Count > 0 Then TimeSeconds = m_SecondiLogoutCarello

        ' Both tick counts wrap after 49.7 days, so the difference is taken modulo 2^32.
        If CInt(((CLng(Environment.TickCount) - lastInputInfo.tickCount) And &HFFFFFFFFL) / 1000) > TimeSeconds Then
            ' ToList takes a snapshot, because closing forms changes Application.OpenForms during
            ' the loop.
            For Each item As Form In Application.OpenForms.Cast(Of Form).ToList()
                If item.Name <> Me.Name Then
                    item.Close()
                End If
            Next
        End If

    End Sub

    Private Sub tTimerBarcode_Tick(sender As Object, e As EventArgs) Handles tTimerBarcode.Tick
        ' Keeps scanner input going to the off-screen barcode box whenever focus drifts away.
        If txtBarcode.Focused = False Then txtBarcode.Focus()
    End Sub

    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        m_accessibilita = False
        ' Stopped rather than paused; Activated starts it again when the order closes.
        If m_config_home_video Then oVideoPlayer.Ctlcontrols.stop()
        ShowOrdine("K")
    End Sub

    ''' <summary>
    ''' One timer drives both the idle logout and the automatic daily close.
    ''' </summary>
    Private Sub tTimerLogOut_Tick(sender As Object, e As EventArgs) Handles tTimerLogOut.Tick
        checkLogOut()
        checkChiusuraAutomatica()
    End Sub

    Private Sub btnLanguageIT_Click(sender As Object, e As EventArgs) Handles btnLanguageIT.Click
        SetLaguageApp("IT")
    End Sub

    Private Sub btnLanguageEN_Click(sender As Object, e As EventArgs) Handles btnLanguageEN.Click
        SetLaguageApp("EN")
    End Sub

    Private Sub btnLanguageFR_Click(sender As Object, e As EventArgs) Handles btnLanguageFR.Click
        SetLaguageApp("FR")
    End Sub

    Private Sub btnLanguageDE_Click(sender As Object, e As EventArgs) Handles btnLanguageDE.Click
        SetLaguageApp("DE")
    End Sub

    Private Sub btnLanguageES_Click(sender As Object, e As EventArgs) Handles btnLanguageES.Click
        SetLaguageApp("ES")
    End Sub

    ''' <summary>
    ''' Stores the code in upper case, clears every language button border, then highlights the one
    ''' that matches; any other code leaves all borders clear. setLanguage then refreshes the texts.
    ''' </summary>
    Private Sub SetLaguageApp(ByVal sLng As String)
        m_language = sLng.ToUpper()

        btnLanguageIT.BorderColor = Color.Transparent
        btnLanguageEN.BorderColor = Color.Transparent
        btnLanguageDE.BorderColor = Color.Transparent
        btnLanguageFR.BorderColor = Color.Transparent
        btnLanguageES.BorderColor = Color.Transparent

        If sLng.ToUpper() = "IT" Then
            btnLanguageIT.BorderColor = m_config_app_backcolor
        End If
        If sLng.ToUpper() = "EN" Then
            btnLanguageEN.BorderColor = m_config_app_backcolor
        End If
        If sLng.ToUpper() = "DE" Then
            btnLanguageDE.BorderColor = m_config_app_backcolor
        End If
        If sLng.ToUpper() = "FR" Then
            btnLanguageFR.BorderColor = m_config_app_backcolor
        End If
        If sLng.ToUpper() = "ES" Then
            btnLanguageES.BorderColor = m_config_app_backcolor
        End If

        setLanguage()
    End Sub
    Private Sub tTimerLoad_Tick(sender As Object, e As EventArgs) Handles tTimerLoad.Tick
        ' Fires only when the home form is the only open form, so while an order dialog is open
        ' the ticks do nothing, and a new order opens once it closes.
        If Application.OpenForms.Count = 1 Then ShowOrdine("K")
    End Sub

    ''' <summary>
    ''' Counts clicks on the version and exit labels; the third click asks for the password.
    ''' </summary>
    Dim bo As Integer
    Private Sub lblVersione_Click(sender As Object, e As EventArgs) Handles lblVersione.Click, lblExit.Click
        Dim sResult As String = String.Empty
        bo += 1
        ' The counter resets after the third click whatever the result, so every attempt needs
        ' three new clicks.
        If bo = 3 Then
            txtBarcode.Focus()
            If frmTastiera.ShowDialog(Me) = DialogResult.OK Then
                sResult = frmTastiera.m_TextResult
            End If
            frmTastiera.Dispose()

            ' The comparison ignores case; a match opens the dashboard.
            If sResult.ToLower() = m_password.ToLower() Then
                frmkDashBoard.ShowDialog(Me)
                frmkDashBoard.Dispose()
                frmHome_Activated(Me, EventArgs.Empty) ' the kiosk switch of the dashboard, also where no window manager activates the home
            End If

            txtBarcode.Clear()
            bo = 0
        End If

    End Sub

    Private Sub checkChiusuraAutomatica()
        If m_config_reg_chiusura_automatica = False Then Exit Sub
        ' The timer can tick several times within 23:59; the date check lets the close run only
        ' once per day.
        If TimeOfDay.Hour = "23" And TimeOfDay.Minute = "59" Then
            If m_ciusura_automatica_data <> Today() Then
                ChiusuraFiscale(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the register settings into the globals, creates the driver class matching
    ''' m_config_reg_driver (two names share clsXonXoff) and calls CashFiscalClose on it through
    ''' late binding. An unknown driver prints nothing, but the day is already marked as closed.
    ''' </summary>
    Private Sub ChiusuraFiscale(Optional ByVal bolMessage As Boolean = True)
        Dim blnAutomaticPrinting As Boolean = False 'Contorllo se la stampante è definita nel systema
        Dim blnAddCustomer As Boolean = True 'Aggiungo cliente al massaggi
        Dim objPrint As New Object
        Dim DlgResult As DialogResult

        If bolMessage Then
            DlgResult = MsgBoxExt("Vuoi eseguire la chiusura giornaliera?")
            If DlgResult <> DialogResult.OK Then Exit Sub
        End If

        ' Set before the driver is chosen, so checkChiusuraAutomatica will not retry today even if
        ' no driver matches.
        m_ciusura_automatica_data = Today()
        m_RegCassaName = m_config_reg_driver
        m_RegCassaCom = m_config_reg_ip
        m_RegBaundRate = m_config_reg_port

        Select Case m_config_reg_driver.ToUpper
            Case Is = "EPSON"
                objPrint = New clsRegCustomPos
                blnAutomaticPrinting = True
            Case Is = "RCH"
                objPrint = New clsRegRCH(1)
                blnAutomaticPrinting = True
            Case Is = "XON/XOFF"
                objPrint = New clsXonXoff
                blnAutomaticPrinting = True
            Case Is = "MICRELEC"
                objPrint = New clsMicrelec
                blnAutomaticPrinting = True
            Case Is = "MICRELECXONXOFF"
                objPrint = New clsXonXoff
                blnAutomaticPrinting = True
            Case Is = "DITRONWINECR"
                objPrint = New clsDitronWinEcr
                blnAutomaticPrinting = True
        End Select

        If blnAutomaticPrinting Then
            objPrint.CashFiscalClose()
        End If

    End Sub

    ''' <summary>
    ''' Same as btnStart except that accessibility mode is switched on for the order.
    ''' </summary>
    Private Sub btnAccessibilità_Click(sender As Object, e As EventArgs) Handles btnAccessibilità.Click
        m_accessibilita = True
        ShowOrdine("K")
    End Sub

#End Region


End Class
