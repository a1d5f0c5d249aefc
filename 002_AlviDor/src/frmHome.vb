''' <summary>
''' Runs the kiosk's home screen: it applies colours, language and rotating background slides, and
''' starts an order when the customer taps the screen or the start button. Each order start reloads
''' the catalogue tables from the database and resets shared order globals, then opens the choice,
''' pager-disk and order dialogs in turn. A hidden barcode box keeps keyboard focus, so scanned text
''' goes to fiscal close, kiosk order checkout or fidelity-card lookup. Timers rotate the slides,
''' start orders on their own, check once for updates and close every other form after idle time.
''' Admin actions need repeated label clicks and a password typed on the on-screen keyboard.
''' </summary>
Public Class frmHome
    ''' <summary>
    ''' Set after the first successful connection, so the schema update in updateDatabase runs once
    ''' per form instance.
    ''' </summary>
    Dim m_LoadFirst As Boolean = False
    Dim m_SlideIndex As Integer = 1
    ''' <summary>
    ''' Out-of-service flag toggled by F10; while it is set, ShowOrdine does nothing, so taps and
    ''' timers cannot start an order.
    ''' </summary>
    Dim m_FuoriServizio As Boolean = False
    Dim m_password As String = "ADMIN_PASSWORD_PLACEHOLDER"
    ''' <summary>
    ''' Any answer other than OK cancels the close. Escape, the password-protected exit and the
    ''' window's own close all pass through this prompt.
    ''' </summary>
    Private Sub frmHome_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If MsgBoxExt("Sei sicuro di voler chiudere il programma?") <> Windows.Forms.DialogResult.OK Then
            e.Cancel = True
        End If
    End Sub
    Private Sub frmSpash_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F10 Then
            m_FuoriServizio = Not m_FuoriServizio
            Me.lblFuoriServizio.Visible = m_FuoriServizio
            Me.btnStart.Visible = Not m_FuoriServizio
        End If
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The language is applied first so the button borders and texts match the stored language code
    ''' before the form shows.
    ''' </summary>
    Private Sub frmHome_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetLaguageApp(m_language)
        Me.lblVersione.Text = "Ver. " & Application.ProductVersion
        ' Moves the barcode box off the visible area while it can still take focus, so scanner
        ' input lands in it unseen.
        Me.txtBarcode.Top = -500
        If m_config_count < 2 Then
            tTimerBanner.Enabled = False
        End If
        Try
            ' A missing or unreadable first slide is ignored, and the form keeps its designer
            ' background.
            If m_config_home_slide_1 <> String.Empty Then
                m_SlideIndex = 1
                Me.BackgroundImage = Image.FromFile(m_Local_Dir_Config & m_config_home_slide_1)
            End If
        Catch ex As Exception
        End Try
        ' Enables the timer that opens the order screen whenever the home form is the only open
        ' form.
        If m_config_load_order Then
            Me.tTimerLoad.Enabled = True
        End If
        Me.BackColor = m_config_app_backcolor
        Me.ForeColor = m_config_app_forecolor
        Me.btnStart.FillColor = m_config_app_backcolor
        Me.btnStart.ForeColor = m_config_app_forecolor
        Me.lblFuoriServizio.BackColor = m_config_app_backcolor
        Me.lblFuoriServizio.ForeColor = m_config_app_forecolor
        Me.btnLanguageIT.Visible = m_config_language
        Me.btnLanguageEN.Visible = m_config_language
        Me.btnLanguageDE.Visible = m_config_language
        Me.btnLanguageFR.Visible = m_config_language
        Me.btnLanguageES.Visible = m_config_language
    End Sub
    Private Sub setLanguage()

        ' Passes the current control texts to getTextLanguage with their keys. Called from
        ' SetLaguageApp after each language change.
        getTextLanguage("home_fuori_servizo", lblFuoriServizio.Text)
        getTextLanguage("home_welcome", Me.btnStart.Text)

    End Sub
    Private Sub Me_Click(sender As Object, e As EventArgs) Handles Me.Click
        ShowOrdine("K")
    End Sub
    ''' <summary>
    ''' Chained flow: the choice screen must return OK, then the optional pager-disk screen must
    ''' return OK, before the order form opens. Each dialog is disposed after use, so the next call
    ''' starts from a fresh form.
    ''' </summary>
    Private Sub ShowOrdine(Optional sTipoOrdine As Object = "K")
        If Not m_FuoriServizio Then
            If m_app_time_init > 0 Then
                ' Hours 0 to 6 are exempt from the start-time limit. With m_app_time_init = 11, an
                ' order at 9:00 is refused, while 3:00 and 12:00 are allowed.
                If Not (TimeOfDay.Hour >= 0 And TimeOfDay.Hour < 7) Then
                    If TimeOfDay.Hour < m_app_time_init Then
                        MsgBoxExt("Attenzione, è possibile effettuare l'ordine dalle ore " & m_app_time_init & "")
                        Exit Sub
                    End If
                End If
            End If
            ' Reloads all catalogue tables on every order start, so changes made in the database
            ' show on the next order.
            LoadDataBase()
            ' Clears the pager-disk and payment state left by the previous order before the new
            ' order type is stored.
            m_dischetto_id_tav = 0
            m_dischetto_key = String.Empty
            m_order_pay = String.Empty
            m_TipoOrdine = sTipoOrdine
            If Not m_config_view_mangiaqui_portavia Then
                frmKOrdine.ShowDialog()
                frmKOrdine.Dispose()
            Else
                Dim iRetScelta As DialogResult = frmHomeScelta.ShowDialog()
                frmHomeScelta.Dispose()
                If iRetScelta = Windows.Forms.DialogResult.OK Then
                    If m_config_view_disk_pager Then
                        Dim iRetDischetto As DialogResult = frmKDischetto.ShowDialog()
                        frmKDischetto.Dispose()
                        If iRetDischetto <> Windows.Forms.DialogResult.OK Then
                            Exit Sub
                        End If
                    End If
                    frmKOrdine.ShowDialog()
                    frmKOrdine.Dispose()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds the stato column, default 1, to Categorie_Varianti and sets 1 on rows where it is null,
    ''' so the variant query in LoadDataBase, which keeps Stato=1 or null, still returns old rows.
    ''' </summary>
    Private Sub updateDatabase()
        Dim sSQL As String = String.Empty
        ExecuteQuery("ALTER TABLE Categorie_Varianti ADD [stato] INT Default(1)", False)
        ExecuteQuery("UPDATE Categorie_Varianti SET [stato]=1 WHERE [stato] IS NULL")
    End Sub
    Private Sub LoadDataBase()
        Cursor = Cursors.WaitCursor
        ' On a failed connection the cursor is restored and the tables from the last load stay as
        ' they were.
        If Not OpenConnection() Then
            Cursor = Cursors.Default
            Exit Sub
        End If
        If Not m_LoadFirst Then
            updateDatabase()
            m_LoadFirst = True
        End If
        m_azienda_nome = getAzienda()

        ' lblRalveRix is hidden only for this exact value, and nothing here shows it again.
        If m_azienda_piva = "01234567890" Then
            lblRalveRix.Visible = False
        End If

        dtTipoPagamenti = getDataTable("SELECT * FROM Tipo_Pagamenti WHERE Tipo='P'")
        ' Keeps only child categories (Id_rif > 0) whose parent is visible and whose
        ' Monitor_Comande is not -1, ordered by parent position and then by child position.
        m_TableCategory = getDataTable("SELECT Categorie.* FROM Categorie INNER JOIN Categorie As Categoria On Categorie.Id_rif = Categoria.Id_sys WHERE (Categorie.Id_rif > 0) AND Categoria.Visibile=1 AND Categorie.Monitor_Comande <> -1 ORDER BY Categoria.Posizione, Categorie.Posizione")
        ' The left join keeps products with no matching category; their id_rep is null.
        m_TableProduct = getDataTable("SELECT Articoli.*, Categorie.id_rep FROM Articoli LEFT JOIN Categorie ON Articoli.id_sca=Categorie.id_sys  WHERE (Articoli.Visibile_Cliente>0)  ORDER BY Articoli.Posizione, Articoli.Articolo")
        m_TableIngredienti = getDataTable("SELECT Articoli_Legami_Scarico.*, Articoli.Articolo FROM Articoli_Legami_Scarico INNER JOIN Articoli ON Articoli_Legami_Scarico.id_art=Articoli.id_sys")
        m_TableVariant = getDataTable("SELECT * FROM Categorie_Varianti WHERE (Stato=1 OR Stato IS NULL) ORDER BY Descrizione")
        m_TableMenu = getDataTable("SELECT * FROM Articoli_Menu_Giorno")
        ' Empties the cart. checkLogOut picks the shorter idle limit while this table has no rows.
        m_TableOrder.Rows.Clear()
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Driver names are matched ignoring case. A driver not in the list leaves bRegFiscaleInit
    ''' false, so no close is sent. The register settings are copied before any driver class is
    ''' built.
    ''' </summary>
    Private Sub ChiusuraFiscale()
        If MsgBoxExt("Vuoi eseguire la chiusura giornaliera?") = Windows.Forms.DialogResult.OK Then
            Dim bRegFiscaleInit As Boolean = False
            Dim oRegFiscale As Object = New Object
            m_RegCassaName = m_config_reg_driver
            m_RegCassaCom = m_config_reg_ip
            m_RegBaundRate = m_config_reg_port
            Select Case m_config_reg_driver.ToUpper
                Case "RCH"
                    oRegFiscale = New clsRegRCH(1)
                    bRegFiscaleInit = True
                Case "EPSON"
                    oRegFiscale = New clsRegCustomPos
                    bRegFiscaleInit = True
                Case "XON/XOFF"
                    oRegFiscale = New clsXonXoff
                    bRegFiscaleInit = True
                Case "MICRELEC"
                    oRegFiscale = New clsMicrelec
                    bRegFiscaleInit = True
                Case "MICRELECXONXOFF"
                    ' MICRELECXONXOFF uses the same class as XON/XOFF.
                    oRegFiscale = New clsXonXoff
                    bRegFiscaleInit = True
                Case "DITRONWINECR"
                    oRegFiscale = New clsDitronWinEcr
                    bRegFiscaleInit = True
            End Select
            If bRegFiscaleInit = True Then
                ' Late-bound call on Object: the method is looked up on the driver object at run
                ' time.
                oRegFiscale.CashFiscalClose
            End If
        End If
    End Sub
    Dim m_countAdmin As Integer
    ''' <summary>
    ''' The password prompt opens only on the fifth click. The counter is reset after the prompt
    ''' whatever the result, so another five clicks are needed.
    ''' </summary>
    Private Sub lblVersione_Click(sender As Object, e As EventArgs) Handles lblVersione.Click
        Dim sPassword As String = String.Empty
        m_countAdmin = m_countAdmin + 1
        If m_countAdmin = 5 Then
            txtBarcode.Focus()
            If frmTastiera.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                sPassword = frmTastiera.m_TextResult
            End If
            frmTastiera.Dispose()
            ' The compare ignores case because both sides are lowercased.
            If sPassword.ToLower = m_password.ToLower Then
                ChiusuraFiscale()
            End If
            txtBarcode.Clear()
            m_countAdmin = 0
        End If
    End Sub
    Dim m_countLogOut As Integer
    ''' <summary>
    ''' Same scheme as lblVersione_Click, with three clicks and its own counter. A correct password
    ''' leads to the close confirmation in frmHome_Closing.
    ''' </summary>
    Private Sub lblExit_Click(sender As Object, e As EventArgs) Handles lblExit.Click
        Dim sPassword As String = String.Empty
        m_countLogOut = m_countLogOut + 1
        If m_countLogOut = 3 Then
            txtBarcode.Focus()
            If frmTastiera.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                sPassword = frmTastiera.m_TextResult
            End If
            frmTastiera.Dispose()
            If sPassword.ToLower = m_password.ToLower Then
                Me.Close()
            End If
            txtBarcode.Clear()
            m_countLogOut = 0
        End If
    End Sub
    Private Sub getWebLastVersion()
        Dim xmlVersion As XMLVersionWeb = getVersionApplicationWeb()
        If xmlVersion.Versione > Application.ProductVersion Then
            If MsgBoxExt("Attenzione, è disponibile il seguente aggiornamento:" & vbNewLine & vbNewLine &
                         "Riepilogo aggiornamento versione: " & xmlVersion.Versione & vbNewLine & xmlVersion.Descrizione & vbNewLine &
                         "Si vuole procedere con il Teleaggiornamento?") = Windows.Forms.DialogResult.OK Then
                Dim frmWebFile As New frmWebFileDownloader : frmWebFile.m_AutoDownload = True
                frmWebFile.ShowDialog(Me)
                frmWebFile.Dispose()
            End If
        End If
    End Sub
    Private Sub tTimerUpdate_Tick(sender As Object, e As EventArgs) Handles tTimerUpdate.Tick
        ' Disabled before the check, so the update prompt is shown once and the timer cannot fire
        ' again while its dialogs are open.
        Me.tTimerUpdate.Enabled = False
        getWebLastVersion()
    End Sub
    ''' <summary>
    ''' Only Enter acts, and nothing is done when the connection cannot be opened. Scanned text is
    ''' checked in order: fiscal-close command, kiosk order code, then fidelity card.
    ''' </summary>
    Private Sub txtBarcode_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBarcode.KeyDown
        If e.KeyCode = Keys.Enter Then
            If OpenConnection() Then
                ' The command word is matched ignoring case, and the box is cleared before the
                ' password prompt so the word is not left in it.
                If Me.txtBarcode.Text.ToUpper = "FISCALCLOSE" Then
                    txtBarcode.Clear()
                    Dim sPassword As String = String.Empty
                    If frmTastiera.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        sPassword = frmTastiera.m_TextResult
                    End If
                    frmTastiera.Dispose()
                    If sPassword.ToLower = m_password.ToLower Then
                        ChiusuraFiscale()
                    End If
                    Exit Sub
                End If
                ' Contains is case-sensitive here and the question marks are literal characters.
                ' getOrderKiosk turns them into underscores before removing the prefix.
                If Me.txtBarcode.Text.Contains("alvidor_") Or Me.txtBarcode.Text.Contains("net?food?kiosk?") Then
                    getOrderKiosk(Me.txtBarcode.Text)
                    Exit Sub
                End If
                Dim id_cliente As Long = getIdClienteByFidelityCard(txtBarcode.Text)
                ' A code that matches no card is told, and the box is cleared.
                If id_cliente > 0 Then
                    Dim nome_cliente As String = getCliente(CInt(id_cliente)), credito_cliente As Decimal = getClienteFidelityCardCredito(CInt(id_cliente))
                    frmKFidelityCard.lblCardName.Text = nome_cliente.ToUpper
                    frmKFidelityCard.lblCardNumber.Text = txtBarcode.Text.ToUpper
                    frmKFidelityCard.lblCardCredit.Text = "IL TUO CREDITO E DI € " & FormatNumber(credito_cliente, 2)
                    frmKFidelityCard.ShowDialog(Me)
                    frmKFidelityCard.Dispose()
                Else
                    MsgBoxExt("Attenzione, tessera non riconosciuta!", True, True)
                End If
                txtBarcode.Clear()
                txtBarcode.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Strips either prefix and reads the rest as the order id, then hands it to the checkout
    ''' dialog. For "net?food?kiosk?42" the text becomes "net_food_kiosk_42" and then 42.
    ''' </summary>
    Private Sub getOrderKiosk(ByVal sCodice As String)
        sCodice = Replace(sCodice, "?", "_")
        ' Val reads leading digits only, so "alvidor_123" gives 123. Text without leading digits
        ' gives 0, and the not-found message is shown.
        Dim iID As Long = CLng(Val(Replace(Replace(sCodice, "alvidor_", ""), "net_food_kiosk_", "")))
        If iID = 0 Then
            MsgBoxExt("Attenzione, codice ordine non presente nel database!", True, True)
            txtBarcode.Clear()
            Exit Sub
        End If
        frmKCheckout.m_id_ordine = iID
        frmKCheckout.ShowDialog()
        frmKCheckout.Dispose()
        txtBarcode.Clear()
    End Sub
    ''' <summary>
    ''' Cycles the slide index 1 to 6 and wraps from 6 back to 1. With index 3, slide 4 is picked
    ''' next.
    ''' </summary>
    Private Sub tTimerBanner_Tick(sender As Object, e As EventArgs) Handles tTimerBanner.Tick
        Dim sImage As String = m_config_home_slide_1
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
        ' A missing slide file falls back to slide 1 and resets the index, so after that fallback
        ' the next tick tries slide 2. If slide 1 is missing too, the current image stays.
        If Not System.IO.File.Exists(m_Local_Dir_Config & sImage) Then
            sImage = m_config_home_slide_1
            m_SlideIndex = 1
            If Not System.IO.File.Exists(m_Local_Dir_Config & sImage) Then
                Exit Sub
            End If
        End If
        ' The new image is set before the old one is disposed, so the form never paints a disposed
        ' image. Disposing also frees the file loaded by Image.FromFile.
        Dim oOldImage As Image = Me.BackgroundImage
        Me.BackgroundImage = Image.FromFile(m_Local_Dir_Config & sImage)
        If oOldImage IsNot Nothing Then oOldImage.Dispose()
        Me.Refresh()
    End Sub
    Private Sub checkLogOut()
        ' A zero limit turns idle logout off. Auto-load mode also skips it, because tTimerLoad
        ' reopens the order screen.
        If m_SecondiLogoutMini = 0 Then Exit Sub
        If m_config_load_order Then Exit Sub
        ' The structure size must be filled in before GetLastInputInfo is called.
        lastInputInfo.structSize = System.Runtime.InteropServices.Marshal.SizeOf(lastInputInfo)
        lastInputInfo.tickCount = 0
        GetLastInputInfo(lastInputInfo)
        Dim iTimeOut As Integer = CInt(m_SecondiLogoutMini)
        If m_TableOrder.Rows.Count > 0 Then iTimeOut = CInt(m_SecondiLogoutCarello)
        ' Idle seconds come from the tick of the last input. With 90,400 ms idle, CType rounds to
        ' 90, so a 90 s limit is not yet exceeded. The cart limit applies whenever m_TableOrder
        ' has rows.
        ' Both tick counts wrap after 49.7 days, so the difference is taken modulo 2^32.
        If CType((((CLng(Environment.TickCount) - lastInputInfo.tickCount) And &HFFFFFFFFL) / 1000), Integer) > iTimeOut Then
            ' The open forms are copied to a list first, because closing a form changes
            ' Application.OpenForms during the loop.
            For Each ofrmApp As Form In Application.OpenForms.Cast(Of Form).ToList()
                If ofrmApp.Name <> "frmHome" Then
                    ofrmApp.Close()
                End If
            Next
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Returns focus to the hidden barcode box whenever it has lost it, so scans are not lost.
    ''' </summary>
    Private Sub tTimerBarcode_Tick(sender As Object, e As EventArgs) Handles tTimerBarcode.Tick
        If Not txtBarcode.Focused Then
            txtBarcode.Focus()
        End If
    End Sub
    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        ShowOrdine("K")
    End Sub
    Private Sub tTimerLogOut_Tick(sender As Object, e As EventArgs) Handles tTimerLogOut.Tick
        checkLogOut()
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
    ''' Stores the upper-case code in m_language and outlines only the matching button. A code
    ''' outside the five leaves every border transparent.
    ''' </summary>
    Private Sub SetLaguageApp(ByVal sLng As String)
        m_language = sLng.ToUpper
        Me.btnLanguageIT.BorderColor = Color.Transparent
        Me.btnLanguageEN.BorderColor = Color.Transparent
        Me.btnLanguageDE.BorderColor = Color.Transparent
        Me.btnLanguageFR.BorderColor = Color.Transparent
        Me.btnLanguageES.BorderColor = Color.Transparent
        If sLng.ToUpper = "IT" Then Me.btnLanguageIT.BorderColor = m_config_app_backcolor
        If sLng.ToUpper = "EN" Then Me.btnLanguageEN.BorderColor = m_config_app_backcolor
        If sLng.ToUpper = "DE" Then Me.btnLanguageDE.BorderColor = m_config_app_backcolor
        If sLng.ToUpper = "FR" Then Me.btnLanguageFR.BorderColor = m_config_app_backcolor
        If sLng.ToUpper = "ES" Then Me.btnLanguageES.BorderColor = m_config_app_backcolor
        setLanguage()
    End Sub
    Private Sub tTimerLoad_Tick(sender As Object, e As EventArgs) Handles tTimerLoad.Tick
        ' Starts an order only when the home form is the sole open form. An order already on
        ' screen, or a dialog from another path, blocks it.
        If Application.OpenForms.Count = 1 Then
            ShowOrdine("K")
        End If
    End Sub
End Class
