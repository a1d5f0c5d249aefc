''' <summary>
''' Administration dashboard shown as a modal dialog: it reports the kiosk's on-line state, opens
''' the maintenance and report forms, and runs the daily fiscal close. The close first asks the
''' configured register driver to close, then stamps every still-open document with the next close
''' number and date. Only a fully successful close returns DialogResult.OK, while Escape and the
''' kiosk button return Cancel. The kiosk state lives in My.Settings.KioskOnLine and is mirrored in
''' the status button's colour, text and Tag ("A" on-line, "D" off-line).
''' </summary>
Public Class frmkDashBoard
    Public bolChange As Boolean = False
    ''' <summary>
    ''' The field is copied from the module-level setting when the form is created, so a later
    ''' change to that setting is not seen by an open dashboard.
    ''' </summary>
    Dim m_password As String = m_config_dashboard_password

    Sub New()

        InitializeComponent()

        ' These styles make the form paint only in WM_PAINT, repaint whole on resize, and draw
        ' through a back buffer to limit flicker.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)

    End Sub



    Private Sub frmkDashBoard_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Setting DialogResult on a form opened with ShowDialog closes it and hands Cancel
            ' back to the caller; btnKiosk does the same.
            DialogResult = DialogResult.Cancel
        End If
    End Sub


    Private Sub frmkDashBoard_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        setLanguage()
        lblVersione.Text = "Versione " + Application.ProductVersion

        ' On load any value other than 0 is shown as on-line, whereas the click handler treats
        ' only 1 as on-line.
        If My.Settings.KioskOnLine = 0 Then
            btnKioskStato.Tag = "D"
            btnKioskStato.FillColor = Color.FromArgb(180, 0, 0)
            btnKioskStato.Text = "Kiosk Off-Line"
        Else
            btnKioskStato.Tag = "A"
            btnKioskStato.FillColor = Color.FromArgb(0, 180, 0)
            btnKioskStato.Text = "Kiosk On-Line"
        End If


        mdlMain.OpenConnection()

    End Sub


    Private Sub setLanguage()

    End Sub

    Private Sub btnKiosk_Click(sender As Object, e As EventArgs) Handles btnKiosk.Click
        DialogResult = DialogResult.Cancel
    End Sub


    Private Sub ChiusuraFiscale()

        Dim m_isRegRch As Boolean = False
        Dim bolExec As Boolean = True
        Dim m_registratore = New Object

        ' From here on, a failing statement jumps to ErrChiusura, which reports the error
        ' without stamping the documents or setting DialogResult.
        On Error GoTo ErrChiusura

        ' === Esecuzione Chiusura Fiscale? =====================================================================================================
        '
        If MsgBoxExt("Vuoi eseguire la chiusura fiscale giornaliera?") <> DialogResult.OK Then Return
        '
        '=======================================================================================================================================

        Me.Cursor = Cursors.WaitCursor

        m_ciusura_automatica_data = Today
        m_RegCassaName = m_config_reg_driver
        m_RegCassaCom = m_config_reg_ip
        m_RegBaundRate = m_config_reg_port

        ' The driver name is matched case-insensitively. An unrecognised name leaves m_isRegRch
        ' False, so no device close is attempted but the documents are still stamped below.
        ' MICRELECXONXOFF reuses the same class as XON/XOFF.
        Select Case m_config_reg_driver.ToUpper
            Case "RCH"
                m_registratore = New clsRegRCH(1)
                m_isRegRch = True
            Case "EPSON"
                m_registratore = New clsRegCustomPos
                m_isRegRch = True
            Case "XON/XOFF"
                m_registratore = New clsXonXoff()
                m_isRegRch = True
            Case "MICRELEC"
                m_registratore = New clsMicrelec()
                m_isRegRch = True
            Case "MICRELECXONXOFF"
                m_registratore = New clsXonXoff()
                m_isRegRch = True
            Case "DITRONWINECR"
                m_registratore = New clsDitronWinEcr()
                m_isRegRch = True
        End Select

        If m_isRegRch Then
            ' Chiusura Fiscale ! -------------------------------------------------
            If Not m_registratore.CashFiscalClose() Then
                Me.Cursor = Cursors.Default
                MsgBoxExt("Errore chiusura fiscale: il registratore non ha eseguito la chiusura.")
                ' Leaving here touches no documents, so they keep ChiusuraCassa 0 and are picked
                ' up by the next successful close.
                Exit Sub
            End If
            ' --------------------------------------------------------------------

        End If


        Dim objDB As New clsSqlDB
        Dim lngChiusuraCassa As Long = 0
        Dim dtChiusuraCassa As Date = Today


        lngChiusuraCassa = getNumeroChiusuraCassa(connDB)

        ' Closes run before 06:00 belong to the previous business day: a close at 02:30 is dated
        ' yesterday, one at 06:00 keeps today.
        If Now.Hour >= 0 And Now.Hour <= 5 Then
            ' ChiusuraCassaData= Data Precedente
            dtChiusuraCassa = DateAdd(DateInterval.Day, -1, Today)
        End If


        objDB.sqlConnection = connDB
        objDB.sqlTable = "Documenti"

        ' Every matched document gets the same close number and date, and its GuidCloud is reset
        ' to an empty string.
        objDB.sqlSetField("ChiusuraCassa", lngChiusuraCassa, clsSqlDB.sqlTipoDati.Numerico)
        objDB.sqlSetField("ChiusuraCassaData", dtChiusuraCassa, clsSqlDB.sqlTipoDati.DataOra)

        objDB.sqlSetField("GuidCloud", String.Empty, clsSqlDB.sqlTipoDati.Testo)

        ' CONTROLLI !
        objDB.sqlSetWhere("ChiusuraCassa", 0, clsSqlDB.sqlTipoDati.Numerico)
        ' Without a positive register id there is no register filter, so the still-open documents
        ' of every register are stamped.
        If m_config_reg_cassa_id > 0 Then
            objDB.sqlSetWhere("id_cassa", m_config_reg_cassa_id, clsSqlDB.sqlTipoDati.Numerico)
        End If

        objDB.sqlUpdate()

        objDB = Nothing

        Me.Cursor = Cursors.Default

        ' This blocks the UI thread for one second after the cursor is restored and before the
        ' success message.
        Threading.Thread.Sleep(1000)

        MsgBoxExt("Chiusura giornaliera eseguita con successo!")


        ' OK closes the dashboard and tells the caller the close completed.
        DialogResult = DialogResult.OK
        Exit Sub

ErrChiusura:
        Me.Cursor = Cursors.Default
        MsgBoxExt("Errore chiusura fiscale: " + Err.Description)

    End Sub

    Private Sub btnChiusuraFiscale_Click(sender As Object, e As EventArgs) Handles btnChiusuraFiscale.Click
        '
        Call ChiusuraFiscale()
        '
    End Sub

    Private Sub btnKioskStato_Click(sender As Object, e As EventArgs) Handles btnKioskStato.Click

        If My.Settings.KioskOnLine = 1 Then

            ' Kiosk è ON-Line . Messo off-line
            If MsgBoxExt("Vuoi mettere off-line il Kiosk?") = DialogResult.OK Then
                My.Settings.KioskOnLine = 0
                ' Saving persists the state across restarts, where Load reads it again.
                My.Settings.Save()
                btnKioskStato.Tag = "D"

                btnKioskStato.FillColor = Color.FromArgb(180, 0, 0)
                btnKioskStato.Text = "Kiosk Off-Line"
            End If

        Else


            ' Kiosk è OFF-Line . Messo on-line
            If MsgBoxExt("Vuoi mettere on-line il Kiosk?") = DialogResult.OK Then
                My.Settings.KioskOnLine = 1
                My.Settings.Save()
                btnKioskStato.Tag = "A"

                btnKioskStato.FillColor = Color.FromArgb(0, 180, 0)
                btnKioskStato.Text = "Kiosk On-Line"
            End If
        End If

    End Sub

    Private Sub btnCategorie_Click(sender As Object, e As EventArgs) Handles btnCategorie.Click
        ' Disposing the default instance makes the next reference to the form create a fresh one,
        ' so each click opens a newly initialised form.
        frmCategorie.ShowDialog(Me)
        frmCategorie.Dispose()
    End Sub

    Private Sub btnVarianti_Click(sender As Object, e As EventArgs) Handles btnVarianti.Click
        frmCategorie.ShowDialog(Me)
        frmCategorie.Dispose()
    End Sub

    Private Sub btnArticoli_Click(sender As Object, e As EventArgs) Handles btnArticoli.Click
        frmArticoli.ShowDialog(Me)
        frmArticoli.Dispose()
    End Sub

    Private Sub btnDocumenti_Click(sender As Object, e As EventArgs) Handles btnDocumenti.Click
        frmReportDocumenti.ShowDialog(Me)
        frmReportDocumenti.Dispose()
    End Sub

    Private Sub btnIncassi_Click(sender As Object, e As EventArgs) Handles btnIncassi.Click
        frmReportIncassiGiornalieri.ShowDialog(Me)
        frmReportIncassiGiornalieri.Dispose()
    End Sub

    Private Sub btnAssistenza_Click(sender As Object, e As EventArgs) Handles btnAssistenza.Click
        callRemoteAssistenza(Me)
    End Sub

    Private Sub btnChiudiApp_Click(sender As Object, e As EventArgs) Handles btnChiudiApp.Click
        If MsgBoxExt("Vuoi chiudere RalveRix Kiosk?") = DialogResult.OK Then
            Application.Exit()
        End If
    End Sub

    Private Sub btnConfigurazione_Click(sender As Object, e As EventArgs) Handles btnConfigurazione.Click
        Dim m_text As String = String.Empty

        txtEdit.Clear()
        txtEdit.Focus()

        ' If the keyboard is cancelled, m_text stays String.Empty.
        If frmTastiera.ShowDialog(Me) = DialogResult.OK Then
            m_text = frmTastiera.m_TextResult
        End If

        frmTastiera.Dispose()

        ' The comparison ignores case: "abc" typed matches a stored "ABC".
        If m_text.ToLower = m_password.ToLower Then

            ' The directory is joined with no separator, so m_Local_Dir_Config must already end
            ' with one.
            Dim m_file_xmlapp As String = m_Local_Dir_Config + "app_config.xml"

            If IO.File.Exists(m_file_xmlapp) Then
                ' Opens the file with whatever application Windows associates with .xml. Under Mono the
                ' shell execute of a file that is not a program fails, so its error is shown with the path.
                Try
                    Process.Start(m_file_xmlapp)
                Catch ex As Exception
                    MsgBoxExt("Configurazion File: " + m_file_xmlapp + vbCrLf + ex.Message)
                End Try
            Else
                MsgBoxExt("Configurazion File: " + m_file_xmlapp + " not found!")
            End If

        End If
    End Sub

    Private Sub btnStampanti_Click(sender As Object, e As EventArgs) Handles btnStampanti.Click
        frmStampanti.ShowDialog(Me)
        frmStampanti.Dispose()
    End Sub
End Class
