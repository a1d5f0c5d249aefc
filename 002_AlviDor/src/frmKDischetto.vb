''' <summary>
''' Dialog for entering a disk code of up to three digits on an on-screen keypad, with the digits
''' shown in lblDiscketto. On OK it checks the code with getTavoloByDisk. A valid code stores the
''' returned table id and the typed key in the shared fields m_dischetto_id_tav and m_dischetto_key,
''' then closes with DialogResult.OK. Escape and the back button close with Cancel, and the back
''' button also empties the key. On load it sets the translated texts, the app colours and a
''' background image from the config folder.
''' </summary>
Public Class frmKDischetto
    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        'enable double buffering
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Private Sub frmKDischetto_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If
    End Sub

    Private Sub frmKDischetto_Load(sender As Object, e As EventArgs) Handles Me.Load
        'language
        setLanguage()


        'backcolor/forecolor
        Me.BackColor = m_config_app_backcolor
        Me.ForeColor = m_config_app_forecolor

        'background
        Try
            ' The old image is kept so it can be disposed only after the replacement is assigned,
            ' and the loaded file is copied into a new Bitmap so the file is released when the
            ' Using block ends.
            Dim oldImage As Image = Me.BackgroundImage
            Using img As Image = Bitmap.FromFile(m_Local_Dir_Config & "app_home_empty.png")
                Me.BackgroundImage = New Bitmap(img)
            End Using
            If oldImage IsNot Nothing Then oldImage.Dispose()
            ' Forms wider than 1200 pixels tile the image instead of using the designer layout.
            If Me.Width > 1200 Then
                Me.BackgroundImageLayout = ImageLayout.Tile
            End If
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub

    Private Sub frmKDischetto_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' This releases the Bitmap copy created in Load.
        If Me.BackgroundImage IsNot Nothing Then Me.BackgroundImage.Dispose()
    End Sub

    Private Sub setLanguage()
        getTextLanguage("disk_seleziona", lblDesc.Text)
        getTextLanguage("torna_indietro", btnBack.Text)

    End Sub


    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' IsNumeric rejects the "--" placeholder and an empty label, so no lookup runs before a
        ' digit is pressed.
        If Not IsNumeric(lblDiscketto.Text) Then
            Dim strMsg = "Attenzione, eseguire una seleziona valida!"
            getTextLanguage("msg_seleziona_valida_disk", strMsg)
            MsgBoxExt(strMsg, True, True, False, Nothing, False, False)
            Exit Sub
        End If

        'cerco disco
        m_dischetto_id_tav = getTavoloByDisk(lblDiscketto.Text, True)
        If m_dischetto_id_tav = -1 Then
            Dim strMsg = "Attenzione, il codice risulta occupato in cassa!"
            getTextLanguage("msg_codice_occupato", strMsg)
            MsgBoxExt(strMsg, True, True, False, Nothing, False, False)
            lblDiscketto.Text = "--"
            Exit Sub
        ElseIf m_dischetto_id_tav = 0 Then
            Dim strMsg = "Attenzione, controllare la seleziene ed inserire un codice valido!"
            getTextLanguage("msg_controlla_seleziona_disk", strMsg)
            MsgBoxExt(strMsg, True, True, False, Nothing, False, False)
            lblDiscketto.Text = "--"
            Exit Sub
        End If

        ' The key is stored only after validation succeeds, together with the table id set above.
        m_dischetto_key = lblDiscketto.Text
        Me.DialogResult = DialogResult.OK


    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' This only clears the entry and does not close the dialog.
        lblDiscketto.Text = "--"
    End Sub

    ''' <summary>
    ''' All ten digit buttons share this handler, which appends the clicked button's caption. The
    ''' "--" placeholder is cleared first, and input stops at three characters, so pressing 4, 2, 7,
    ''' 9 leaves "427".
    ''' </summary>
    Private Sub btn01_Click(sender As Object, e As EventArgs) Handles btn01.Click, btn02.Click, btn03.Click, btn04.Click, btn05.Click, btn06.Click, btn07.Click, btn08.Click, btn09.Click, btn0.Click
        If lblDiscketto.Text = "--" Then
            lblDiscketto.Text = String.Empty
        End If

        If lblDiscketto.Text.Length = 3 Then Exit Sub

        lblDiscketto.Text += sender.text


    End Sub


    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        ' The key is emptied so a caller reading it after Cancel does not see an earlier code.
        m_dischetto_key = String.Empty
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub
End Class
