''' <summary>
''' Windows Forms dialog that creates or edits one row of Categorie_Varianti and, optionally, the
''' photo linked to it in Articoli_Foto. The caller sets the public m_ fields before showing the
''' form; Load resets the controls, fills the group list and, when m_id_variante is positive, reads
''' the row back through Compila, which also loads the photo. Confirming validates the input,
''' inserts or updates the row through clsSqlDB, saves the photo under the resulting id, refreshes
''' the variant list on frmCategorie and clears the inputs for another entry. The mapping between
''' cmbTipo indexes and the codes A, +, -, N and F appears in both Compila and btnConferma_Click, so
''' the two must be changed together.
''' </summary>
Public Class frmVarianti

    ''' <summary>
    ''' Id_sys of the variant being edited; 0 means a new variant, which makes btnConferma_Click
    ''' insert instead of update.
    ''' </summary>
    Public m_id_variante As Long = 0
    ''' <summary>
    ''' Written to id_cat on save; when the caller leaves it at 0, Compila fills it from the stored
    ''' row. A positive value also triggers the refresh of frmCategorie after saving.
    ''' </summary>
    Public m_id_sottocategoria As Long = 0
    Public m_id_articolo As Long = 0
    Public m_sottocategoria As String = String.Empty
    Public m_gruppo As String = String.Empty

    ''' <summary>
    ''' Id_sys of the Articoli_Foto row for this variant, or 0 when none is known yet.
    ''' CaricaImmagine sets it, and SalvaImmagine uses it to choose between updating that row and
    ''' inserting a new one.
    ''' </summary>
    Private id_variante_foto As Long = 0

    Private Sub frmVarianti_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Setting DialogResult on a modal form closes it, so Escape works like btnChiudi.
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.No
        End If
    End Sub

    Private Sub frm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' A Static local keeps its value between calls on the same instance, so the form
        ' formatting runs only on the first activation, not every time the form regains focus.
        Static nActivated As Boolean = False
        If nActivated = False Then
            Call uiFormatForm(Me, True, False)
            nActivated = True
        End If
    End Sub

    Private Sub frmVarianti_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Call setLanguage()

        cmbTipo.SelectedIndex = 0
        txtPrezzoVpiu.Text = FormatNumber(0, 2)
        txtPrezzoVMeno.Text = FormatNumber(0, 2)
        txtSconto.Text = 0

        txtDistintaBase.Tag = 0
        txtQuantita.Text = FormatNumber(0, 5)
        cmbMenu.SelectedIndex = 0
        ' Index 1 is the default state for a new variant; stato is stored as the combo index
        ' itself.
        cmbStato.SelectedIndex = 1

        id_variante_foto = 0
        picFotoArticolo.Tag = String.Empty
        picFotoArticolo.BackgroundImage = Nothing

        lblTitolo.Text = ("Varianti " & m_sottocategoria).ToUpper
        ' The group list is filled before cmbGruppo.Text is set from m_gruppo, and before Compila
        ' can overwrite it with the stored group.
        Call CompilaGruppiVariante()

        If m_gruppo <> String.Empty Then
            cmbGruppo.Text = m_gruppo
            ' The title shows the group only when no subcategory name was given, e.g. m_gruppo
            ' "Salse" with an empty m_sottocategoria gives "VARIANTI SALSE".
            If m_sottocategoria = String.Empty Then
                lblTitolo.Text = ("Varianti " & m_gruppo).ToUpper
            End If
        End If

        If m_id_variante > 0 Then Call Compila()

    End Sub

    Private Sub setLanguage()
    End Sub

    Private Sub CompilaGruppiVariante()
        Dim dt As New DataTable

        ' GROUP BY yields each distinct group once. Items are appended without clearing, which
        ' works because Load calls this only once.
        dt = getDataTable("SELECT Categorie_Varianti.Gruppo FROM Categorie_Varianti GROUP BY Categorie_Varianti.Gruppo", "Table", Nothing, True)
        For Each dr As DataRow In dt.Rows
            cmbGruppo.Items.Add(dr("Gruppo").ToString)
        Next
        dt.Dispose()

    End Sub

    Private Sub Compila()
        Dim dtVar As New DataTable
        ' With Resume Next a failing line is skipped, so a bad or null column leaves its control
        ' at the value Load gave it instead of stopping the load.
        On Error Resume Next
        dtVar = getDataTable("SELECT * FROM Categorie_Varianti WHERE id_sys=" & m_id_variante, "Table", Nothing, True)

        If dtVar.Rows.Count > 0 Then

            If m_id_sottocategoria = 0 Then m_id_sottocategoria = CLng(dtVar.Rows(0).Item("id_cat").ToString)

            ' A code not in the five cases leaves cmbTipo at index 0 from Load.
            If dtVar.Rows(0).Item("tipo").ToString = "A" Then
                cmbTipo.SelectedIndex = 0
            End If

            If dtVar.Rows(0).Item("tipo").ToString = "+" Then
                cmbTipo.SelectedIndex = 1
            End If

            If dtVar.Rows(0).Item("tipo").ToString = "-" Then
                cmbTipo.SelectedIndex = 2
            End If

            If dtVar.Rows(0).Item("tipo").ToString = "N" Then
                cmbTipo.SelectedIndex = 3
            End If

            If dtVar.Rows(0).Item("tipo").ToString = "F" Then
                cmbTipo.SelectedIndex = 4
            End If

            cmbGruppo.Text = dtVar.Rows(0).Item("gruppo").ToString
            txtDescrizione.Text = dtVar.Rows(0).Item("descrizione").ToString
            txtPosizione.Text = dtVar.Rows(0).Item("posizione").ToString
            txtColore.Text = dtVar.Rows(0).Item("colore").ToString
            txtPrezzoVpiu.Text = FormatNumber(dtVar.Rows(0).Item("prezzo").ToString, 2)
            txtPrezzoVMeno.Text = FormatNumber(dtVar.Rows(0).Item("prezzo_meno").ToString, 2)
            txtPrezzoCon.Text = FormatNumber(dtVar.Rows(0).Item("prezzo_con").ToString, 2)
            txtPrezzoSenza.Text = FormatNumber(dtVar.Rows(0).Item("prezzo_senza").ToString, 2)
            ' Prices get two decimals and the discount none, e.g. a stored 3.5 shows as 3.50 and a
            ' discount of 10 shows as 10.
            txtSconto.Text = FormatNumber(dtVar.Rows(0).Item("sconto").ToString, 0)

            ' menu_gratis and stato are stored as combo indexes, so the combo item order must
            ' match the stored values.
            cmbMenu.SelectedIndex = CInt(dtVar.Rows(0).Item("menu_gratis").ToString)
            ' The bill of materials id is kept in Tag and written back as id_dis on save; the box
            ' text is only for display.
            txtDistintaBase.Tag = Val(dtVar.Rows(0).Item("id_dis").ToString)
            txtQuantita.Text = FormatNumber(dtVar.Rows(0).Item("quantita").ToString, 5)
            cmbStato.SelectedIndex = CInt(dtVar.Rows(0).Item("stato").ToString)
            Call CaricaImmagine()
        End If
        dtVar.Dispose()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChiudi.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub btnConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConferma.Click

        Dim Tipo As String = String.Empty
        Dim nId As Long = 0

        If txtDescrizione.Text.Trim = String.Empty Then
            MsgBoxExt("Attenzione, inserire una descrizione.", True, True, False, Nothing, False, False)
            txtDescrizione.Focus()
            Exit Sub
        End If

        ' The state is checked by its text, so an empty selection blocks the save.
        If cmbStato.Text = String.Empty Then
            MsgBoxExt("Attenzione, inserire uno stato.", True, True, False, Nothing, False, False)
            cmbStato.Focus()
            Exit Sub
        End If
        Dim oDB As New clsSqlDB
        oDB.sqlConnection = connDB
        oDB.sqlTable = "Categorie_Varianti"
        oDB.sqlSetField("id_cat", m_id_sottocategoria, clsSqlDB.sqlTipoDati.Numerico)
        oDB.sqlSetField("id_art", m_id_articolo, clsSqlDB.sqlTipoDati.Numerico)

        If cmbTipo.SelectedIndex = 0 Then Tipo = "A"
        If cmbTipo.SelectedIndex = 1 Then Tipo = "+"
        If cmbTipo.SelectedIndex = 2 Then Tipo = "-"
        If cmbTipo.SelectedIndex = 3 Then Tipo = "N"
        If cmbTipo.SelectedIndex = 4 Then Tipo = "F"
        oDB.sqlSetField("tipo", Tipo, clsSqlDB.sqlTipoDati.Testo)
        ' An empty group is saved as "Nessuno", and the combo shows it too.
        If cmbGruppo.Text = String.Empty Then cmbGruppo.Text = "Nessuno"
        oDB.sqlSetField("gruppo", cmbGruppo.Text, clsSqlDB.sqlTipoDati.Testo)
        oDB.sqlSetField("descrizione", txtDescrizione.Text, clsSqlDB.sqlTipoDati.Testo)
        ' The amounts are passed as the text of the boxes, formatted by FormatNumber and checked
        ' by the Validating handlers.
        oDB.sqlSetField("prezzo", txtPrezzoVpiu.Text, clsSqlDB.sqlTipoDati.Numerico)
        oDB.sqlSetField("prezzo_meno", txtPrezzoVMeno.Text, clsSqlDB.sqlTipoDati.Numerico)
        oDB.sqlSetField("prezzo_con", txtPrezzoCon.Text, clsSqlDB.sqlTipoDati.Numerico)
        oDB.sqlSetField("prezzo_senza", txtPrezzoSenza.Text, clsSqlDB.sqlTipoDati.Numerico)
        oDB.sqlSetField("sconto", txtSconto.Text, clsSqlDB.sqlTipoDati.Numerico)
        oDB.sqlSetField("posizione", txtPosizione.Text, clsSqlDB.sqlTipoDati.Numerico)
        oDB.sqlSetField("id_dis", txtDistintaBase.Tag.ToString, clsSqlDB.sqlTipoDati.Numerico)
        oDB.sqlSetField("quantita", txtQuantita.Text, clsSqlDB.sqlTipoDati.Numerico)
        oDB.sqlSetField("menu_gratis", cmbMenu.SelectedIndex, clsSqlDB.sqlTipoDati.Numerico)
        oDB.sqlSetField("stato", cmbStato.SelectedIndex, clsSqlDB.sqlTipoDati.Numerico)


        ' A new variant gets the placeholder code "-" on insert; an existing one is updated by
        ' id_sys.
        If m_id_variante = 0 Then
            oDB.sqlSetField("codice", "-", clsSqlDB.sqlTipoDati.Testo)
            oDB.sqlInsert()
        Else
            oDB.sqlSetWhere("id_sys", m_id_variante, clsSqlDB.sqlTipoDati.Numerico)
            oDB.sqlUpdate()
        End If

        nId = oDB.sqlID
        ' The id is stored before SalvaImmagine runs, because the saved photo takes its file name
        ' and its id_var from m_id_variante.
        m_id_variante = nId

        If oDB.sqlErrorNumber <> 0 Then
            MsgBox(oDB.sqlErrorDescription, MsgBoxStyle.Critical)
            Exit Sub
        Else
            SalvaImmagine()
            oDB = Nothing

            ' Refreshes the variant list on the default frmCategorie instance, passing the saved
            ' id.
            If m_id_sottocategoria > 0 Then frmCategorie.CompilaVarianti(nId)

            m_gruppo = cmbGruppo.Text

            ' A positive id sets DialogResult to OK, which closes a modal form. Otherwise the form
            ' stays open with the cleared inputs below.
            If m_id_variante > 0 Then
                DialogResult = System.Windows.Forms.DialogResult.OK
            End If

            m_id_variante = 0
            txtDescrizione.Clear()
            txtPrezzoVpiu.Text = FormatNumber(0, 2)
            txtPrezzoVMeno.Text = FormatNumber(0, 2)
            ' The position moves on by one for the next entry, e.g. 3 becomes 4; non-numeric text
            ' counts as 0 through Val and gives 1.
            txtPosizione.Text = Val(txtPosizione.Text) + 1
            txtDistintaBase.Tag = 0
            txtDistintaBase.Clear()
            txtQuantita.Text = FormatNumber(0, 5)
            txtDescrizione.Focus()

            ' Clearing the photo id and path keeps the next variant from reusing this variant's
            ' Articoli_Foto row or image file.
            id_variante_foto = 0
            picFotoArticolo.Tag = String.Empty
            picFotoArticolo.BackgroundImage = Nothing

        End If
    End Sub

    Private Sub txtPrezzoVpiu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPrezzoVpiu.KeyDown, txtPrezzoVMeno.KeyDown, txtQuantita.KeyDown, txtPrezzoCon.KeyDown, txtPrezzoSenza.KeyDown, txtSconto.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The handler ignores its arguments, so passing Nothing is enough. Enter in a numeric
            ' box saves at once.
            Call btnConferma_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub txtPrezzoVpiu_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPrezzoVpiu.Validating
        ' A True result from ValidateControl cancels the event and keeps focus in the box.
        e.Cancel = ValidateControl(ValidateTipoDati.Valuta, sender, 2)
        ' For a new variant only, the "con" price follows the plus price. An existing variant
        ' keeps its stored value.
        If m_id_variante = 0 Then
            If IsNumeric(txtPrezzoVpiu.Text) Then
                txtPrezzoCon.Text = txtPrezzoVpiu.Text
            End If
        End If
    End Sub

    Private Sub txtPrezzoVMeno_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPrezzoVMeno.Validating
        e.Cancel = ValidateControl(ValidateTipoDati.Valuta, sender, 2)

        ' For a new variant only, the "senza" price follows the minus price.
        If m_id_variante = 0 Then
            If IsNumeric(txtPrezzoVMeno.Text) Then
                txtPrezzoSenza.Text = txtPrezzoVMeno.Text
            End If
        End If
    End Sub

    Private Sub txtPrezzoCon_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPrezzoCon.Validating
        e.Cancel = ValidateControl(ValidateTipoDati.Valuta, sender, 2)
    End Sub

    Private Sub txtPrezzoSenza_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPrezzoSenza.Validating
        e.Cancel = ValidateControl(ValidateTipoDati.Valuta, sender, 2)
    End Sub

    Private Sub txtQuantita_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtQuantita.Validating
        ' Five decimals, matching the FormatNumber(…, 5) used for quantita in Load and Compila.
        e.Cancel = ValidateControl(ValidateTipoDati.Valuta, sender, 5)
    End Sub

    Private Sub txtSconto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSconto.Validating
        e.Cancel = ValidateControl(ValidateTipoDati.Numerico, sender, 0)
    End Sub

    Private Sub txtDescrizione_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescrizione.KeyDown, txtDistintaBase.KeyDown, txtPosizione.KeyDown, txtColore.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter saves from these text boxes only when a description exists, so it never brings
            ' up the missing-description message.
            If txtDescrizione.TextLength > 0 Then
                Call btnConferma_Click(Nothing, Nothing)
            End If

        End If

    End Sub


    Private Sub SceltaLogo()
        Dim oFileConfig As New OpenFileDialog
        Dim sNewImage As String = String.Empty, sFileNameDest As String = String.Empty
        On Error Resume Next
        ' DefaultExt only adds an extension to a name typed without one; it does not filter the
        ' listed files.
        oFileConfig.DefaultExt = "*.jpg"
        oFileConfig.ShowDialog()
        sNewImage = oFileConfig.FileName

        ' Cancelling the dialog leaves FileName empty, so nothing changes.
        If sNewImage = String.Empty Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        ' If FromFile fails under Resume Next, the assignment is skipped, the previous image stays
        ' and Err.Number is set.
        picFotoArticolo.BackgroundImage = System.Drawing.Image.FromFile(sNewImage)
        picFotoArticolo.Refresh()
        ' The path goes into Tag only after a successful load; SalvaImmagine writes the database
        ' row only when Tag holds a path.
        If Err.Number = 0 Then picFotoArticolo.Tag = sNewImage
        If Err.Number <> 0 Then MsgBoxExt("Errore nel caricamento, cambiare immagine", False, False, False, Nothing, False, False)
        Err.Clear()
        ' Resume Next makes sure the cursor is restored even after a failed load.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub SalvaImmagine()
        Dim oDB As New clsSqlDB

        If picFotoArticolo.BackgroundImage IsNot Nothing Then
            ' Any displayed image, including one loaded from the database, is written as a PNG
            ' named var_ plus the variant id into the local image folder.
            picFotoArticolo.BackgroundImage.Save(m_Local_Dir_Image & "var_" & m_id_variante & ".png")
        End If

        ' The Articoli_Foto row is written only when a new file was picked in this session.
        If picFotoArticolo.Tag = String.Empty Then Exit Sub
        oDB.sqlConnection = connDB
        oDB.sqlTable = "Articoli_Foto"
        ' The photo row is tied to the variant through id_var, with id_art set to 0.
        oDB.sqlSetField("id_art", 0, clsSqlDB.sqlTipoDati.Numerico)
        oDB.sqlSetField("id_var", m_id_variante, clsSqlDB.sqlTipoDati.Numerico)
        If id_variante_foto = 0 Then
            oDB.sqlInsert()
            id_variante_foto = oDB.sqlID
        Else
            oDB.sqlSetWhere("id_sys", id_variante_foto, clsSqlDB.sqlTipoDati.Numerico)
            oDB.sqlUpdate()
        End If

        ' The image is set from the picked file path after the row has been inserted or updated.
        oDB.sqlSetImage("img_foto", picFotoArticolo.Tag)
        oDB = Nothing
        Err.Clear()
    End Sub

    ''' <summary>
    ''' The blob is written to a temp file, or to sFileName if given, and loaded with
    ''' Image.FromFile. The image is copied into memory, so the file is not kept open, and a
    ''' temp file is deleted afterwards.
    ''' </summary>
    Private Sub CaricaImmagine(Optional ByVal sFileName As String = "")
        ' Only the first matching row is used; its id_sys is kept so a later SalvaImmagine updates
        ' that row instead of adding another.
        Dim dtFoto As DataTable = getDataTable("SELECT * FROM Articoli_Foto  WHERE id_var='" & Val(m_id_variante) & "'", "Table", Nothing, True)

        If dtFoto.Rows.Count > 0 Then
            id_variante_foto = dtFoto.Rows(0).Item("id_sys").ToString
            Dim sTempFile As String = My.Computer.FileSystem.GetTempFileName

            If sFileName <> String.Empty Then sTempFile = sFileName

            Using fsNew As New IO.FileStream(sTempFile, IO.FileMode.OpenOrCreate, IO.FileAccess.Write)
                fsNew.Write(dtFoto.Rows(0).Item("img_foto"), 0, dtFoto.Rows(0).Item("img_foto").length)
                fsNew.Close()
            End Using
            Using imgFile As System.Drawing.Image = System.Drawing.Image.FromFile(sTempFile)
                picFotoArticolo.BackgroundImage = New System.Drawing.Bitmap(imgFile)
            End Using
            If sFileName = String.Empty Then IO.File.Delete(sTempFile)

            picFotoArticolo.Refresh()
        End If
        dtFoto.Dispose()
    End Sub

    Private Sub btnCaricaLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCaricaLogo.Click
        Call SceltaLogo()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTastiera.Click
        ' Focus goes to the description first, so it is the control with focus when the keyboard
        ' opens.
        txtDescrizione.Focus()
        Call ApriTastieraWindows(Me, True, False)
    End Sub

End Class
