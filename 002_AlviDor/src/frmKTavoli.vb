''' <summary>
''' Table picker shown by "Mangia qui" when m_config_view_tavoli is on. It lists the free tables
''' (Tavoli.Stato 'L') of every room, leaving out the take-away tables, as one large button each.
''' Touching a table sets m_dischetto_id_tav and m_dischetto_key the way frmKDischetto does (the
''' table's id and its Codice) and closes with OK; "Torna Indietro" or Escape close with Cancel.
''' </summary>
Public Class frmKTavoli
    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        'enable double buffering
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Private Sub frmKTavoli_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Escape cancels without clearing m_dischetto_key, like frmKDischetto.
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If
    End Sub

    Private Sub frmKTavoli_Load(sender As Object, e As EventArgs) Handles Me.Load
        'language
        setLanguage()

        'backcolor/forecolor
        Me.BackColor = m_config_app_backcolor
        Me.ForeColor = m_config_app_forecolor

        'background
        Try
            ' If the image cannot be loaded, the configured back colour is left as the background.
            Dim oldImage As Image = Me.BackgroundImage
            Using img As Image = Bitmap.FromFile(m_Local_Dir_Config & "app_home_empty.png")
                Me.BackgroundImage = New Bitmap(img)
            End Using
            If oldImage IsNot Nothing Then oldImage.Dispose()
            If Me.Width > 1200 Then
                Me.BackgroundImageLayout = ImageLayout.Tile
            End If
        Catch ex As Exception

        End Try

        CompilaTavoli()
        Me.Refresh()
    End Sub

    Private Sub setLanguage()
        getTextLanguage("torna_indietro", btnBack.Text)
    End Sub

    ''' <summary>
    ''' One button per free table, in room order and then by code. The button shows the table
    ''' name (or its code when the name is empty) and keeps its Tavoli row in Tag.
    ''' </summary>
    Private Sub CompilaTavoli()
        Dim dtTavoli As DataTable

        flpTavoli.SuspendLayout()
        ' The old buttons are disposed when the list is redrawn after a refused choice.
        Do While flpTavoli.Controls.Count > 0
            flpTavoli.Controls(0).Dispose()
        Loop

        dtTavoli = getDataTable("SELECT Tavoli.id_sys, Tavoli.Codice, Tavoli.Nome" &
                                " FROM Tavoli INNER JOIN Sale ON Tavoli.id_sal=Sale.id_sys" &
                                " WHERE Tavoli.Stato='L' AND ISNULL(Tavoli.Asporto,0)=0" &
                                " ORDER BY Sale.Nome, Tavoli.Codice")

        For Each rTavolo As DataRow In dtTavoli.Rows
            Dim btnTavolo As New Button
            Dim sNome As String = rTavolo("Nome").ToString.Trim
            If sNome = String.Empty Then sNome = rTavolo("Codice").ToString

            btnTavolo.Name = "btnTavolo_" & rTavolo("id_sys").ToString
            btnTavolo.Tag = rTavolo
            btnTavolo.Text = sNome.ToUpper
            btnTavolo.Size = New Size(230, 150)
            btnTavolo.Margin = New Padding(8)
            btnTavolo.FlatStyle = FlatStyle.Flat
            btnTavolo.FlatAppearance.BorderSize = 0
            btnTavolo.BackColor = Color.White
            btnTavolo.ForeColor = Color.FromArgb(64, 64, 64)
            btnTavolo.Font = New Font("Segoe UI", 26, FontStyle.Bold)
            btnTavolo.Cursor = Cursors.Hand
            AddHandler btnTavolo.Click, AddressOf btnTavolo_Click
            flpTavoli.Controls.Add(btnTavolo)
        Next

        flpTavoli.ResumeLayout()

        lblDesc.Text = If(flpTavoli.Controls.Count = 0, "NESSUN TAVOLO LIBERO", "SELEZIONA IL TAVOLO:")
    End Sub

    ''' <summary>
    ''' The table is read again before it is taken, since it may have been occupied at the till
    ''' since the list was drawn. An occupied or vanished table gives the frmKDischetto messages
    ''' and the list is redrawn.
    ''' </summary>
    Private Sub btnTavolo_Click(sender As Object, e As EventArgs)
        Dim rTavolo As DataRow = CType(CType(sender, Button).Tag, DataRow)
        Dim id_tav As Long = CLng(rTavolo("id_sys"))
        Dim sStato As String = getStatoTavolo(id_tav)

        If sStato = String.Empty Then
            Dim strMsg = "Attenzione, controllare la seleziene ed inserire un codice valido!"
            getTextLanguage("msg_controlla_seleziona_disk", strMsg)
            MsgBoxExt(strMsg, True, True, False, Nothing, False, False)
            CompilaTavoli()
            Exit Sub
        ElseIf sStato.ToUpper <> "L" Then
            Dim strMsg = "Attenzione, il codice risulta occupato in cassa!"
            getTextLanguage("msg_codice_occupato", strMsg)
            MsgBoxExt(strMsg, True, True, False, Nothing, False, False)
            CompilaTavoli()
            Exit Sub
        End If

        m_dischetto_id_tav = id_tav
        m_dischetto_key = rTavolo("Codice").ToString
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' The table's Stato, or an empty string when the table no longer exists.
    ''' </summary>
    Private Function getStatoTavolo(ByVal id_tav As Long) As String
        Dim sqlConn As New SqlClient.SqlConnection
        Dim sStato As String = String.Empty

        If Not getConnection(sqlConn) Then Return String.Empty
        Using sqlComm As New SqlClient.SqlCommand("SELECT Stato FROM Tavoli WHERE id_sys=@id_sys", sqlConn)
            sqlComm.Parameters.AddWithValue("@id_sys", id_tav)
            Dim oStato As Object = sqlComm.ExecuteScalar()
            If oStato IsNot Nothing AndAlso Not IsDBNull(oStato) Then sStato = oStato.ToString.Trim
        End Using
        sqlConn.Close()
        sqlConn.Dispose()
        Return sStato
    End Function

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        m_dischetto_key = String.Empty
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub frmKTavoli_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If Me.BackgroundImage IsNot Nothing Then Me.BackgroundImage.Dispose()
    End Sub

End Class
