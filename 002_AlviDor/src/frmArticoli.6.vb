' Backs part of an article form: validating price and numeric boxes, rebuilding the subcategory
' list when the category changes, and running two grids, a bill of materials and a daily menu,
' whose rows are filled from the Articoli table after the article picker returns ids. The photo
' moves between the picture box, a local folder and Articoli_Foto. CaricaImmagine sets id_foto and
' must run before SalvaImmagine, which uses it to choose insert or update. SceltaLogo stores the
' chosen file path in picFotoArticolo.Tag, and SalvaImmagine reads it. Deleting a grid row whose
' id_sys is not zero removes its stored row at once, and getHtmlMessage turns the menu grid into
' an HTML mail body.
Imports System.Data.SqlClient
Imports System.IO
Imports ZXing
Imports ZXing.Common
Imports ZXing.QrCode
Imports System.Data.OleDb
Partial Public Class frmArticoli
    Inherits System.Windows.Forms.Form

    Private Sub txtListino4_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtListino4.Validating
        ' ValidateControl's Boolean result becomes e.Cancel, so a True result keeps the focus in
        ' the box; list prices use nListinoDecimal decimals.
        e.Cancel = ValidateControl(ValidateTipoDati.Valuta, txtListino4, nListinoDecimal)
    End Sub

    Private Sub txtListino5_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtListino5.Validating
        e.Cancel = ValidateControl(ValidateTipoDati.Valuta, txtListino5, nListinoDecimal)
    End Sub

    Private Sub cmbCategoria_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbCategoria.SelectedIndexChanged

        ' Focus() returns False when the combo cannot take the focus, for example before the form
        ' is shown, so selection changes made from code at that time leave the subcategory combo
        ' as it is.
        If Not cmbCategoria.Focus() Then Exit Sub

        If cmbCategoria.SelectedValue IsNot Nothing Then

            'Compilo la combo sottocategoria.
            CompilaCombo(cmbSottocategoria, "categorie", "id_sys", "descrizione", "descrizione", "WHERE id_rif='" & cmbCategoria.SelectedValue.ToString & "'", "", True, True, False)

            ' With the first category entry selected, the subcategory is reset to its own first
            ' item and locked; any other category unlocks it.
            If cmbCategoria.SelectedIndex = 0 Then
                If cmbSottocategoria.Items.Count > 0 Then cmbSottocategoria.SelectedIndex = 0
                cmbSottocategoria.Enabled = False
            Else
                cmbSottocategoria.Enabled = True
            End If

        End If

    End Sub

    Private Sub txtPosizione_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPosizione.Validating
        e.Cancel = ValidateControl(ValidateTipoDati.Numerico, txtPosizione, 2)
    End Sub

    ''' <summary>
    ''' Scans every grid row and returns True on the first id_art match; empty cells compare as 0
    ''' under late-bound equality, so they never match a positive id.
    ''' </summary>
    Private Function ControllaInserimentoArticolo(ByVal id_art As Long) As Boolean
        Dim i As Integer = 0

        For i = 0 To dgDistintaBase.RowCount - 1
            If dgDistintaBase("id_art", i).Value = id_art Then Return True
        Next

        Return False
    End Function

    'Metodo per verificare se un articolo è gia inserito nel menù del giorno.
    Private Function ControllaInserimentoArticoloMenu(ByVal id_art As Long) As Boolean
        Dim i As Integer = 0

        ' Same scan as ControllaInserimentoArticolo, run over the menu grid's MenuId_art column.
        For i = 0 To dgMenuGiorno.RowCount - 1
            If dgMenuGiorno("MenuId_art", i).Value = id_art Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Fills bill-of-materials row nRow from the article with id id_art: its id, upper-cased name
    ''' and unit, and purchase price prezzoA.
    ''' </summary>
    Private Sub SelezionaArticolo(ByVal nRow As Integer, ByVal id_art As Integer)
        Dim SQLDb As New SqlClient.SqlCommand
        Dim RS As SqlClient.SqlDataReader
        Dim nPrezzo As Decimal = 0

        ' A statement that raises an error is passed over and the next one runs, so a field that
        ' cannot be read leaves its cell as it was.
        On Error Resume Next
        SQLDb.Connection = connDB
        SQLDb.CommandText = "SELECT * FROM articoli WHERE articoli.id_sys='" & id_art & "'"
        RS = SQLDb.ExecuteReader

        If RS.Read Then

            nPrezzo = 0
            dgDistintaBase(dgDistintaBase.Columns("id_art").Index, nRow).Value = RS("id_sys")
            dgDistintaBase(dgDistintaBase.Columns("Descrizione").Index, nRow).Value = RS("Articolo").ToString.ToUpper
            dgDistintaBase(dgDistintaBase.Columns("Um").Index, nRow).Value = RS("Um").ToString.ToUpper
            nPrezzo = RS("prezzoA")
            ' Five decimals match the five the Prezzo column is validated with in
            ' dgDistintaBase_CellValidating.
            dgDistintaBase(dgDistintaBase.Columns("Prezzo").Index, nRow).Value = FormatNumber(nPrezzo, 5)

            ' Val of an empty cell is 0, so a fresh row gets quantity 1, while a row whose article
            ' is being replaced keeps the quantity already typed.
            If Val(dgDistintaBase(dgDistintaBase.Columns("Quantita").Index, nRow).Value) = 0 Then
                dgDistintaBase(dgDistintaBase.Columns("Quantita").Index, nRow).Value = 1
            End If
        End If

        RS.Close()
        SQLDb.Dispose()

    End Sub

    'Metodo per la selezione di un articolo e inserimento nel menù del giorno.
    Private Sub SelezionaArticoloMenu(ByVal nRow As Integer, ByVal id_art As Integer)
        Dim SQLDb As New SqlClient.SqlCommand
        Dim RS As SqlClient.SqlDataReader

        On Error Resume Next
        SQLDb.Connection = connDB
        ' The LEFT JOIN keeps articles that have no subcategory; for them Sottocategoria comes
        ' back as DBNull.
        SQLDb.CommandText = "SELECT Articoli.*, Categorie.Descrizione AS Sottocategoria  FROM Articoli LEFT JOIN Categorie ON Articoli.id_sca=Categorie.id_sys WHERE articoli.id_sys='" & id_art & "'"
        RS = SQLDb.ExecuteReader

        If RS.Read Then

            dgMenuGiorno("MenuId_art", nRow).Value = RS("id_sys")
            dgMenuGiorno("MenuCategoria", nRow).Value = RS("Sottocategoria")
            ' DBNull.ToString gives an empty string, so articles without a subcategory are filed
            ' under "Tutti".
            If dgMenuGiorno("MenuCategoria", nRow).Value.ToString = "" Then dgMenuGiorno("MenuCategoria", nRow).Value = "Tutti"
            dgMenuGiorno("MenuGruppo", nRow).Value = dgMenuGiorno("MenuCategoria", nRow).Value
            dgMenuGiorno("MenuArticolo", nRow).Value = RS("Articolo")
            dgMenuGiorno("MenuDescrizione", nRow).Value = RS("Descrizione")
            ' MenuPrezzoArticolo keeps the article's Listino1 price, while MenuPrezzo is the price
            ' charged in the menu and is the one zeroed below.
            dgMenuGiorno("MenuPrezzoArticolo", nRow).Value = FormatNumber(RS("Listino1"), 2)
            dgMenuGiorno("MenuPrezzo", nRow).Value = FormatNumber(RS("Listino1"), 2)
            'Se il listino del menù è a prezzo Zero allora reimposto il prezzo a zero.
            If cmbMenuPrezzoFisso.SelectedIndex = 1 Then
                dgMenuGiorno("MenuPrezzo", nRow).Value = FormatNumber(0, 2)
            End If

            ' A new row inherits the shift and print shift of the row above, so consecutive picks
            ' land in the same shift; the first row starts at shift 1. Facoltativo and Nota start
            ' at 0 on both paths.
            If nRow > 0 Then
                dgMenuGiorno("MenuTurno", nRow).Value = dgMenuGiorno("MenuTurno", nRow - 1).Value
                dgMenuGiorno("MenuTurnoStampa", nRow).Value = dgMenuGiorno("MenuTurnoStampa", nRow - 1).Value
                dgMenuGiorno("MenuFacoltativo", nRow).Value = 0
                dgMenuGiorno("MenuNota", nRow).Value = 0
            Else
                dgMenuGiorno("MenuTurno", nRow).Value = 1
                dgMenuGiorno("MenuTurnoStampa", nRow).Value = 1
                dgMenuGiorno("MenuFacoltativo", nRow).Value = 0
                dgMenuGiorno("MenuNota", nRow).Value = 0
            End If

        End If

        RS.Close()
        SQLDb.Dispose()

    End Sub

    Private Sub btnCaricaLogo_Click(sender As System.Object, e As System.EventArgs) Handles btnCaricaLogo.Click

        SceltaLogo()

    End Sub

    'Seleziona il Logo dal File.
    Private Sub SceltaLogo()
        Dim nOpenDialog As New OpenFileDialog
        Dim sImmagine As String = String.Empty
        Dim sMsg As String = String.Empty

        On Error Resume Next

        ' DefaultExt only appends an extension to a name typed without one; it does not filter the
        ' files shown.
        nOpenDialog.DefaultExt = "*.jpg"
        ' The dialog result is not read: cancelling leaves FileName empty, and the check below
        ' then exits.
        nOpenDialog.ShowDialog()
        sImmagine = nOpenDialog.FileName

        'Se il percorso file è vuoto esco senza fare nulla.
        If sImmagine = String.Empty Then Exit Sub

        'Imposto il Cursore.
        Me.Cursor = Cursors.WaitCursor

        'Carico l'immagine nel control.
        picFotoArticolo.BackgroundImage = Global.System.Drawing.Image.FromFile(sImmagine)
        picFotoArticolo.Refresh()
        ' The path is recorded in Tag only when loading raised no error; SalvaImmagine writes to
        ' the database only when Tag holds a path.
        If Err.Number = 0 Then picFotoArticolo.Tag = sImmagine

        If Err.Number <> 0 Then
            sMsg = "Errore nel caricamento, cambiare immagine"
            MsgBoxExt(sMsg, False, False, False, Nothing, False, False)
        Else
            ' After a successful load the cached photo table m_RegFotoArticoli is read again from
            ' Articoli_Foto.
            m_RegFotoArticoli = getDataTable("SELECT id_art, img_foto FROM Articoli_Foto", "Table", Nothing, True)
        End If

        Err.Clear()
        Me.Cursor = Cursors.Default

    End Sub

    'Salvo su DB l'immagine salvata..
    Private Sub SalvaImmagine()
        Dim sqlDb As New clsSqlDB

        'Salvo anche nella cartella Locale.
        If Not picFotoArticolo.BackgroundImage Is Nothing Then picFotoArticolo.BackgroundImage.Save(m_Local_Dir_Image & txtID.Text & ".png")

        ' Tag is set only by SceltaLogo; an unset Tag is Nothing, and Nothing = String.Empty is
        ' True in VB, so without a newly chosen file only the local PNG above is written.
        If picFotoArticolo.Tag = String.Empty Then Exit Sub

        sqlDb.sqlConnection = connDB
        sqlDb.sqlTable = "Articoli_Foto"
        sqlDb.sqlSetField("id_art", txtID.Text, clsSqlDB.sqlTipoDati.Numerico)
        ' id_foto comes from CaricaImmagine: 0 means the article has no photo row yet, so one is
        ' inserted; otherwise row id_sys = id_foto is updated.
        If id_foto = 0 Then
            sqlDb.sqlInsert()
        Else
            sqlDb.sqlSetWhere("id_sys", id_foto, clsSqlDB.sqlTipoDati.Numerico)
            sqlDb.sqlUpdate()
        End If
        ' The image is set from the file path in Tag only after the insert or update above.
        sqlDb.sqlSetImage("img_foto", picFotoArticolo.Tag)
        ' A database error clears m_righe_salvate; nothing here sets it back to True.
        If sqlDb.sqlErrorNumber <> 0 Then m_righe_salvate = False

        sqlDb = Nothing

        Err.Clear()

    End Sub

    'Carica l'immagine dal DB.
    Private Sub CaricaImmagine(Optional ByVal sFileName As String = "")
        Dim SynchroDB As New SqlClient.SqlCommand
        Dim RsSynchro As SqlClient.SqlDataReader
        Dim sTempFile As String

        On Error Resume Next

        ' Reset first so that an article without a stored photo leaves id_foto at 0 and the next
        ' save inserts.
        id_foto = 0

        SynchroDB.Connection = connDB
        ' Val of an empty ID is 0, so no article id leads to a lookup for id_art 0.
        SynchroDB.CommandText = "SELECT * FROM Articoli_Foto  WHERE id_art='" & Val(txtID.Text) & "'"
        RsSynchro = SynchroDB.ExecuteReader

        If RsSynchro.Read Then

            id_foto = RsSynchro("id_sys")

            sTempFile = My.Computer.FileSystem.GetTempFileName
            ' With sFileName given, the image goes to that file and the file is kept; otherwise a
            ' temporary file is used and deleted below.
            If sFileName <> String.Empty Then sTempFile = sFileName
            Dim s As New IO.FileStream(sTempFile, IO.FileMode.OpenOrCreate, IO.FileAccess.Write)
            ' The column value is a byte array, written whole through its Length.
            s.Write(RsSynchro("img_foto"), 0, RsSynchro("img_foto").length)
            s.Close()

            ' The image is copied into memory, so the file is not kept open, and a temp file is deleted.
            Dim imgFile As Image = Global.System.Drawing.Image.FromFile(sTempFile)
            picFotoArticolo.BackgroundImage = New Bitmap(imgFile)
            imgFile.Dispose()
            If sFileName = String.Empty Then IO.File.Delete(sTempFile)
            picFotoArticolo.Refresh()

        End If

        RsSynchro.Close()
        SynchroDB.Dispose()


    End Sub

    'Duplica un articolo.
    Private Sub btnDuplica_Click(sender As System.Object, e As System.EventArgs) Handles btnDuplica.Click
        Dim sMsg As String = String.Empty
        Dim I As Integer = 0

        If txtID.Text = String.Empty Then

            sMsg = "Attenzione, selezionare un articolo per poterlo duplicare."
            MsgBoxExt(sMsg, False, False, False, Nothing, False, False)

        Else

            ' Clearing the ID and zeroing each grid row's id_sys keeps all the data on screen, but
            ' a row deleted afterwards has id 0 and so removes nothing from the database.
            txtID.Clear()

            ' With an edicola progressive present, the barcode is kept and only the progressive is
            ' cleared and focused; otherwise the barcode is cleared.
            If txtProgressivoEdicola.Text = String.Empty Then
                txtBarcode.Clear()
            Else
                txtProgressivoEdicola.Clear()
                txtProgressivoEdicola.Focus()
            End If

            For I = 0 To dgMenuGiorno.RowCount - 1
                dgMenuGiorno("MenuId_sys", I).Value = 0
            Next

            For I = 0 To dgDistintaBase.RowCount - 1
                'Aggiungo l'articolo in lista.
                dgDistintaBase("id_sys", I).Value = 0
            Next

            sMsg = "Articolo duplicato con successo, confermare con il pulsante Salva."
            MsgBoxExt(sMsg, False, False, False, Nothing, False, False)

        End If

    End Sub


    Private Sub txtBarcode_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtBarcode.KeyDown, txtAllergeni.KeyDown, txtDescrizioneArticoloFull.KeyDown, txtArticolo.KeyDown

        ' Enter in any of the four boxes runs the same check; the Nothing arguments do no harm
        ' because the handler does not read them.
        If e.KeyCode = Keys.Enter Then txtBarcode_Validating(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' All four boxes trigger the same check, which always reads txtBarcode whatever the sender,
    ''' and it never cancels validation.
    ''' </summary>
    Private Sub txtBarcode_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtBarcode.Validating, txtAllergeni.Validating, txtDescrizioneArticoloFull.Validating, txtArticolo.Validating
        getBarcode()
    End Sub


    ''' <summary>
    ''' Looks up the article already holding the barcode and offers to open it; nothing happens
    ''' unless the id found is positive and differs from the open article's ID.
    ''' </summary>
    Private Sub getBarcode()
        Dim sMsg As String = String.Empty
        Dim i As Long = 0

        'Mostro in automatico l'articolo se il barcode è già stato inserito.
        i = getIDArticoloUltimoProgressivo(txtBarcode.Text)

        'Se è lo stesso articolo non faccio nulla.
        If i = Val(txtID.Text) Then

        ElseIf i > 0 Then
            sMsg = "Attenzione, il Barcode è già stato inserito!" & vbCrLf & "Vuoi visualizzare l'articolo?"
            frmMsgBox.lblText.Text = sMsg
            frmMsgBox.ShowDialog()
            If frmMsgBox.DialogResult = DialogResult.OK Then

                ' Switching the ID and calling CompilaArticolo loads the other article in place of
                ' the current one.
                txtID.Text = i
                CompilaArticolo()
                txtArticolo.Select()

            Else
                ' Declining clears the barcode so the duplicate is not kept on the current
                ' article.
                txtBarcode.Text = String.Empty
                txtBarcode.Select()
            End If
        End If

    End Sub

    Private Sub txtQntScortaMin_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtQntScortaMin.Validating
        e.Cancel = ValidateControl(ValidateTipoDati.Numerico, txtQntScortaMin, 2)
    End Sub

    ''' <summary>
    ''' Sums quantity times unit price over the bill-of-materials rows; for example 2 × 1.5 plus 0.5
    ''' × 4 gives 5, shown as 5.00.
    ''' </summary>
    Private Sub btnRicalcolaPrezzoA_Click(sender As System.Object, e As System.EventArgs) Handles btnRicalcolaPrezzoA.Click
        Dim sMsg As String = String.Empty
        Dim i As Integer = 0
        Dim nPrezzoAcquisto As Decimal = 0

        'Conteggio del Prezzo Totale di Acquisto calcolato dalla Distinta Base.
        For i = 0 To dgDistintaBase.RowCount - 1
            ' The cells hold formatted strings, and late-bound multiplication converts them back
            ' under the current culture; the empty new-entry row multiplies to 0.
            nPrezzoAcquisto += dgDistintaBase("Quantita", i).Value * dgDistintaBase("Prezzo", i).Value
        Next

        'Se il costo calcolato è Zero esco senza modificare il Costo di acquisto.
        If nPrezzoAcquisto = 0 Then Exit Sub

        'Imposto il valore del costo di acquisto ricalcolato.
        txtPrezzoA.Text = FormatNumber(nPrezzoAcquisto, 2)

        sMsg = "Costo di acquisto ricalcolato con successo!"
        frmMsgBox.lblText.Text = sMsg
        frmMsgBox.ShowDialog()

    End Sub

    Private Sub btnChiudi_Click(sender As System.Object, e As System.EventArgs) Handles btnChiudi.Click
        Dim nResult As MsgBoxResult
        Dim sMsg As String = String.Empty

        ' Unsaved changes require an OK on the confirmation before the form closes.
        If m_modified Then
            'Chiedo conferma salvataggio
            sMsg = "Attenzione, vuoi chiudere senza salvare?"
            nResult = MsgBoxExt(sMsg, False, False, False, Nothing, False, False)
            If nResult <> MsgBoxResult.Ok Then Exit Sub
        End If

        ' Setting DialogResult on a modal form closes it.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Requires a saved article (non-zero ID) and stock management switched on (any index but 0).
    ''' </summary>
    Private Sub btnCaricoImmediato_Click(sender As System.Object, e As System.EventArgs) Handles btnCaricoImmediato.Click
        Dim sMsg As String = String.Empty

        If Val(txtID.Text) = 0 Then
            sMsg = "Attenzione, selezionare un articolo o salvare quello corrente!"
            frmMsgBox.lblText.Text = sMsg
            frmMsgBox.ShowDialog()
            Exit Sub
        Else
            'Controllo se è abilitata la gestione del magazzino.
            If cmbGestioneMagazzino.SelectedIndex = 0 Then
                sMsg = "Attenzione, la gestione del magazzino non è attiva per questo prodotto!"
                frmMsgBox.lblText.Text = sMsg
                frmMsgBox.ShowDialog()
                Exit Sub
            Else

            End If
        End If

    End Sub

    Private Sub dgDistintaBase_RowsAdded(sender As Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgDistintaBase.RowsAdded
        dgDistintaBase.Item(0, e.RowIndex).Value = Nothing
    End Sub

    Private Sub dgDistintaBase_CellBeginEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgDistintaBase.CellBeginEdit
        ' Cells can be edited only once the picker has filled id_art; Val of an empty cell is 0.
        If Val(dgDistintaBase("id_art", e.RowIndex).Value) = 0 Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Each check reads the editing control, which holds the text being typed: quantity as a number
    ''' with 2 decimals, discount as currency with 2, and price as currency with 5.
    ''' </summary>
    Private Sub dgDistintaBase_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgDistintaBase.CellValidating
        If e.ColumnIndex = dgDistintaBase.Columns("Quantita").Index Then e.Cancel = ValidateControl(ValidateTipoDati.Numerico, dgDistintaBase.EditingControl, 2)
        If e.ColumnIndex = dgDistintaBase.Columns("PrezzoMeno").Index Then e.Cancel = ValidateControl(ValidateTipoDati.Valuta, dgDistintaBase.EditingControl, 2)
        If e.ColumnIndex = dgDistintaBase.Columns("Prezzo").Index Then e.Cancel = ValidateControl(ValidateTipoDati.Valuta, dgDistintaBase.EditingControl, 5)
    End Sub

    'Imgscelta cella --- Scelta nuovo articolo
    Private Sub dgDistintaBase_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDistintaBase.CellClick
        Dim bFlag As Boolean = False
        ' These text boxes are never shown; they only receive the code and the description from
        ' the article picker.
        Dim nTxtCodice As New TextBox
        Dim nTxtDescrizione As New TextBox
        Dim sMsg As String = String.Empty

        If e.ColumnIndex <> dgDistintaBase.Columns("imgScelta").Index Then Exit Sub

        bFlag = SceltaArticolo(Me, nTxtCodice, nTxtDescrizione, "", False, True, False)

        If bFlag Then
            'Controllo se non inserisco l'articolo padre nella lista.
            If nTxtCodice.Text = txtID.Text Then
                sMsg = "Attenzione, non è possibile inserire l'articolo Padre nella lista."
                frmMsgBox.lblText.Text = sMsg
                frmMsgBox.ShowDialog()
                Exit Sub
            End If

            'Controllo se l'articolo non è già stato inserito.
            If ControllaInserimentoArticolo(nTxtCodice.Text) Then
                sMsg = "Attenzione, l'articolo esiste già nella lista."
                frmMsgBox.lblText.Text = sMsg
                frmMsgBox.ShowDialog()
                Exit Sub
            End If

            'Carico la riga in griglia.
            If e.RowIndex = dgDistintaBase.RowCount - 1 Then
                dgDistintaBase.Rows.Add()
                SelezionaArticolo(e.RowIndex, nTxtCodice.Text)
            Else
                SelezionaArticolo(e.RowIndex, nTxtCodice.Text)
            End If

            ' The production cost is worked out again after each pick.
            CalcolaCostoProduzione(True)

        End If

    End Sub

    'Evento di cancellazione di una riga dalla DistintaBase.
    Private Sub dgDistintaBase_UserDeletingRow(sender As Object, e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles dgDistintaBase.UserDeletingRow
        Dim sIdSys As String = String.Empty
        Dim nResult As MsgBoxResult

        On Error Resume Next

        ' id_sys is 0 for rows never saved and for rows zeroed by btnDuplica_Click.
        sIdSys = Val(dgDistintaBase(dgDistintaBase.Columns("id_sys").Index, e.Row.Index).Value)

        'Chiedo conferma salvataggio
        nResult = MsgBoxExt("Attenzione, vuoi eliminare la riga selezionata?", False, False, False, Nothing, False, False)
        If nResult <> MsgBoxResult.Ok Then
            e.Cancel = True
            Exit Sub
        End If

        ' Such rows leave the grid with no database delete, and the handler ends before the cost
        ' call below.
        If CDbl(sIdSys) = 0 Then Exit Sub
        ' The stored row is deleted at once, not at the next save.
        ExecuteQuery("DELETE FROM Articoli_Legami_Scarico WHERE id_sys ='" & sIdSys & "'", True, Nothing)

        ' The row leaves the grid after this event, so the cost is worked out once it has gone.
        BeginInvoke(New Action(Of Boolean)(AddressOf CalcolaCostoProduzione), True)

    End Sub

    Private Sub dgMenuGiorno_RowsAdded(sender As Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgMenuGiorno.RowsAdded
        dgMenuGiorno.Item(0, e.RowIndex).Value = Nothing
        dgMenuGiorno.Item(1, e.RowIndex).Value = Nothing
    End Sub

    Private Sub dgMenuGiorno_UserDeletingRow(sender As Object, e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles dgMenuGiorno.UserDeletingRow
        Dim sIdSys As String = String.Empty
        Dim SQLDb As New SqlClient.SqlCommand
        Dim sMsg As String = String.Empty

        On Error Resume Next

        ' With the daily menu off, the row is kept, in the grid and in the database.
        If cmbMenuGiorno.SelectedIndex = 0 Then
            sMsg = "Attenzione, attivare la funzionalità Menù del giorno!"
            frmMsgBox.lblText.Text = sMsg
            frmMsgBox.ShowDialog()
            e.Cancel = True
            Exit Sub
        End If

        ' The same id_sys rule as the bill of materials applies, but no confirmation is asked and
        ' the delete runs immediately.
        sIdSys = Val(dgMenuGiorno.Item("MenuId_sys", e.Row.Index).Value)
        If CDbl(sIdSys) = 0 Then Exit Sub
        SQLDb.Connection = connDB
        SQLDb.CommandText = "DELETE FROM Articoli_Menu_Giorno WHERE id_sys ='" & sIdSys & "'"
        SQLDb.ExecuteNonQuery()
        SQLDb.Dispose()

    End Sub

    'Evento cellclick
    Private Sub dgMenuGiorno_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMenuGiorno.CellClick
        Dim bFlag As Boolean = False
        Dim nTxtCodice As New TextBox
        Dim nTxtDescrizione As New TextBox
        Dim sMsg As String = String.Empty
        Dim bAddRow As Boolean = False

        ' The menu feature must be on, except for article type index 5, which is always allowed
        ' through.
        If cmbMenuGiorno.SelectedIndex = 0 And cmbTipoArticolo.SelectedIndex <> 5 Then
            sMsg = "Attenzione, attivare la funzionalità Menù del giorno!"
            frmMsgBox.lblText.Text = sMsg
            frmMsgBox.ShowDialog()
            Exit Sub
        End If

        'Gestione immagine scelta articolo.
        If e.ColumnIndex = dgMenuGiorno.Columns("MenuImgScelta").Index Then

            bAddRow = False
            ' The flag tells the picker whether the click was on the last row; a pick made there
            ' may come back as several ids separated by vbCrLf.
            If e.RowIndex = dgMenuGiorno.RowCount - 1 Then bAddRow = True

            bFlag = SceltaArticolo(Me, nTxtCodice, nTxtDescrizione, "", False, False, bAddRow)

            If bFlag Then
                'Controllo se non inserisco l'articolo padre nella lista.
                If nTxtCodice.Text = txtID.Text Then
                    sMsg = "Attenzione, non è possibile inserire l'articolo Padre nella lista."
                    frmMsgBox.lblText.Text = sMsg
                    frmMsgBox.ShowDialog()
                    Exit Sub
                End If

                ' A single id fills the clicked row, adding a row first when the click was on the
                ' last one.
                If Not (nTxtCodice.Text.Contains(vbCrLf)) Then
                    'Carico la riga in griglia.
                    If bAddRow Then dgMenuGiorno.Rows.Add()
                    SelezionaArticoloMenu(e.RowIndex, nTxtCodice.Text)
                Else
                    ' For example "12" & vbCrLf & "34" & vbCrLf gives "12", "34" and "", and since
                    ' Val("") is 0 only two rows are added, each at the end of the grid.
                    Dim strArray() As String = Split(nTxtCodice.Text, vbCrLf)
                    Dim i As Integer = 0

                    For i = 0 To strArray.Length - 1
                        Dim dArticle As Long = CLng(Val(strArray(i).ToString))
                        ' The menu itself is left out, as for a single pick.
                        If dArticle > 0 And dArticle <> Val(txtID.Text) Then
                            Dim nAddedRow As Integer = dgMenuGiorno.Rows.Add()
                            SelezionaArticoloMenu(nAddedRow, dArticle)
                        End If
                    Next
                End If

            End If
        End If

        'Gestione immagine modifica articolo.
        If e.ColumnIndex = dgMenuGiorno.Columns("MenuImgEdit").Index Then

            ' A click on the header row (index -1) or on a row with no article does nothing.
            If e.RowIndex = -1 OrElse dgMenuGiorno("MenuId_art", e.RowIndex).Value Is Nothing Then Exit Sub

            ' A row not yet stored (id_sys 0) is saved before the editor opens.
            If dgMenuGiorno("MenuId_sys", e.RowIndex).Value = 0 Then
                SalvaMenuGiorno()
            End If

            Dim frmEdit As New frmArticoliEdit
            frmEdit.mIdArticolo = dgMenuGiorno("MenuId_art", e.RowIndex).Value
            Dim nResult As System.Windows.Forms.DialogResult = frmEdit.ShowDialog
            frmEdit.Dispose()

            ' Only an OK from the editor reloads the grid from the database.
            If nResult = Windows.Forms.DialogResult.OK Then
                'Aggiorno i dati sulla griglia..
                CompilaGridMenuGiorno()
                Exit Sub
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds the mail body: one table row per menu grid row, with the category upper-cased, the
    ''' article name, and its lower-cased description in italics when there is one.
    ''' </summary>
    Private Function getHtmlMessage(ByVal oTableAzienda As System.Data.DataTable) As String
        Dim htmlMsg As String = String.Empty
        Dim i As Integer = 0

        htmlMsg = "Buongiorno, in allegato il menù del giorno di " & Today.ToLongDateString & "<br><br>"
        htmlMsg &= "<table>"

        ' From here on, a failing statement is skipped and building continues with the next one.
        On Error Resume Next

        'Compongo il contenuto della  Newsletter in xhtml.
        For i = 0 To dgMenuGiorno.RowCount - 1

            htmlMsg &= "<tr>"
            htmlMsg &= "   <td>" & dgMenuGiorno("MenuCategoria", i).Value.ToString.ToUpper & "</td>"
            ' A cell with no value compares equal to String.Empty, so it is handled as an empty
            ' description.
            If dgMenuGiorno("MenuDescrizione", i).Value = String.Empty Then
                htmlMsg &= "   <td>" & dgMenuGiorno("MenuArticolo", i).Value.ToString & "</td>"
            Else
                htmlMsg &= "   <td>" & dgMenuGiorno("MenuArticolo", i).Value.ToString & "<br><i>" & dgMenuGiorno("MenuDescrizione", i).Value.ToString.ToLower & "</i></td>"
            End If
            ' The price cell is written only with fixed-price index 0; with any other setting,
            ' rows have two cells.
            If cmbMenuPrezzoFisso.SelectedIndex = 0 Then
                htmlMsg &= "   <td>" & FormatCurrency(dgMenuGiorno("MenuPrezzo", i).Value, 2) & "</td>"
            End If
            htmlMsg &= "</tr>"

        Next

        'Chiudo la tabella.
        htmlMsg &= "</table><br><br>"

        htmlMsg &= "Vi aspettiamo al nostro ristorante augurandovi una buona giornata.<br><br>"
        ' The company details are read from the first row of the table only.
        htmlMsg &= "Cordiali Saluti</br><b>" & oTableAzienda.Rows(0)("Ragione").ToString & "</b><br><br>"
        htmlMsg &= oTableAzienda.Rows(0)("Indirizzo").ToString & " " & oTableAzienda.Rows(0)("Citta").ToString & " " & oTableAzienda.Rows(0)("Provincia").ToString & "<br>"
        htmlMsg &= "Telefono: " & oTableAzienda.Rows(0)("Telefono").ToString & "<br>"
        htmlMsg &= "Email: " & oTableAzienda.Rows(0)("Email").ToString & "<br>"
        htmlMsg &= "Web: " & oTableAzienda.Rows(0)("Web").ToString & "<br><br>"
        htmlMsg &= "Newsletter generata dal software gestionale <b>RalveRix</b> - Powered by <b><a href='http://www.vendor.example'>Vendor Software</a></b>"

        ' The table passed in is disposed here, so the caller cannot use it afterwards.
        oTableAzienda.Dispose()

        Return htmlMsg.ToString

    End Function

End Class
