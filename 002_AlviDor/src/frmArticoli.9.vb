' Manages an article's barcodes and supplier codes in two grids, and also handles form startup,
' printer checks and a plain-text article import. Button handlers validate the text boxes and
' insert rows into Articoli_Barcode or Fornitori_Codici through clsSqlDB or ExecuteQuery. They
' then call CompilaBarcode, which reloads both grids from the database. Grid edits are written
' back in validation events, and deletions go through UserDeletingRow or row-header double-clicks,
' with KeyDown and MouseDoubleClick relaying those events where Mono does not raise them. Rows are
' tied to the article id held in txtID, and the add and create buttons refuse to run while it is
' zero.
Imports System.Data.SqlClient


Partial Public Class frmArticoli
    Inherits Form

    Private Sub btnAggiungiFornitore_Click(sender As Object, e As EventArgs) Handles btnAggiungiFornitore.Click
        Dim sPrezzoA As String = 0
        Dim sCodiceVirgola As String = "-"

        ' The article must already exist in the database, because every supplier code is stored
        ' against its id_sys. Val returns 0 for empty or non-numeric text, so both an unsaved and
        ' a blank form stop here.
        If Val(txtID.Text) = 0 Then
            MsgBoxExt("Attenzione, salvare o selezionare un articolo esistente!")
            Exit Sub
        End If

        If txtCodiceFornitore.Text = String.Empty Then
            MsgBoxExt("Attenzione, inserire il codice Fornitore!")
            Exit Sub
        End If


        If txtFornitore.Text = String.Empty Then
            MsgBoxExt("Attenzione, inserire il Fornitore!")
            Exit Sub
        End If


        ' For an EANLIST entry with no numeric quantity, the quantity is set to 1 but the handler
        ' still exits, so a second click is needed to store the codes.
        If IsNumeric(txtQuantitaF.Text) = False Then
            If txtCodiceFornitore.Text.ToUpper.Contains("EANLIST:") = True Then
                txtQuantitaF.Text = 1
            Else
                MsgBoxExt("Attenzione, controllare la quantità!")
            End If
            Exit Sub
        End If

        ' A quantity such as "0" or "-2" passes IsNumeric and is rejected here, so only positive
        ' amounts reach the insert.
        If CDec(txtQuantitaF.Text) <= 0 Then
            MsgBoxExt("Attenzione, controllare la quantità!")
            Exit Sub
        End If


        ' The check ignores case because of ToUpper. Text such as "eanlist:111,222" is handed to
        ' getFornitoriEanList, which inserts one row per code and clears the inputs itself.
        If txtCodiceFornitore.Text.ToUpper.Contains("EANLIST:") = True Then
            getFornitoriEanList(txtCodiceFornitore.Text)
            CompilaBarcode()
            Exit Sub
        End If

        Dim sqlDb As New clsSqlDB
        sqlDb.sqlConnection = connDB
        sqlDb.sqlTable = "Fornitori_Codici"
        sqlDb.sqlSetField("id_art", Val(txtID.Text), clsSqlDB.sqlTipoDati.Numerico)
        ' The supplier id comes from the Tag of txtFornitore, not its text. If the Tag is empty,
        ' Val gives 0 and the row is stored with id_for 0.
        sqlDb.sqlSetField("id_for", Val(txtFornitore.Tag), clsSqlDB.sqlTipoDati.Numerico)
        sqlDb.sqlSetField("barcode", txtCodiceFornitore.Text, clsSqlDB.sqlTipoDati.Testo)
        sqlDb.sqlSetField("quantita", txtQuantitaF.Text, clsSqlDB.sqlTipoDati.Numerico)
        sqlDb.sqlInsert()
        ' Both grids are rebuilt from the database, so the new row shows with the id_sys it was
        ' given on insert.
        CompilaBarcode()

        'Se il prezzo acquisto è 0, imposta il prezzo di acquisto
        If CDec(txtPrezzoA.Text) = 0 Then
            If IsNumeric(sPrezzoA) = True Then
                Dim dQnt As Decimal = 1
                If IsNumeric(txtQuantitaF.Text) Then dQnt = txtQuantitaF.Text
                txtPrezzoA.Text = FormatNumber(sPrezzoA / dQnt, 2)
            End If
        End If

        txtCodiceFornitore.Text = String.Empty
        txtFornitore.Text = String.Empty
        ' Resetting the Tag means the next code needs a supplier chosen again, not just its name
        ' typed in.
        txtFornitore.Tag = String.Empty
        txtCodiceFornitore.Focus()

    End Sub

    Private Sub CompilaBarcode()

        ' Both grids are cleared before the id check, so an unsaved article shows empty grids, not
        ' the rows of the article viewed before.
        dgBarcode.Rows.Clear()
        dgFornitori.Rows.Clear()

        If Val(txtID.Text) = 0 Then
            Exit Sub
        End If

        Dim dr As DataRow
        Dim dt As DataTable


        dt = getDataTable("SELECT * FROM Articoli_Barcode WHERE id_art=" & Val(txtID.Text))
        For Each dr In dt.Rows
            ' The fourth column is always filled with "-", because Articoli_Barcode rows have no
            ' supplier.
            dgBarcode.Rows.Add(dr("id_sys").ToString, dr("Barcode").ToString, dr("Quantita").ToString, "-")
        Next

        ' No row is left selected, so a Delete key press right after loading removes nothing
        ' through dgRiga_KeyDown.
        dgBarcode.ClearSelection()

        ' The supplier codes of the article, with the supplier's name where id_for names one.
        Dim daFornitori As New SqlDataAdapter("SELECT c.id_sys, c.barcode, c.quantita, f.RagioneSociale FROM Fornitori_Codici c LEFT JOIN Fornitori f ON f.id_sys=c.id_for WHERE c.id_art=@id_art ORDER BY c.id_sys", connDB)
        daFornitori.SelectCommand.Parameters.AddWithValue("@id_art", Val(txtID.Text))
        dt = New DataTable
        ' Fill opens and closes connDB itself if it is closed, and leaves it as it was otherwise.
        daFornitori.Fill(dt)
        For Each dr In dt.Rows
            ' With the LEFT JOIN, a code whose supplier is missing gives DBNull for
            ' RagioneSociale, and its ToString shows as an empty cell.
            dgFornitori.Rows.Add(dr("id_sys").ToString, dr("barcode").ToString, dr("quantita").ToString, dr("RagioneSociale").ToString)
        Next

    End Sub

    Private Sub dgFornitori_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgFornitori.UserDeletingRow
        Dim sqlCmd As New SqlCommand
        Dim sMess As String = String.Empty
        ' The id comes from the hidden for_id column. A row never saved has no id, gives 0, and is
        ' removed from the grid without touching the database.
        Dim id_delete As Long = Val(dgFornitori.Item("for_id", e.Row.Index).Value)

        If id_delete = 0 Then
            Exit Sub
        End If

        ' Setting Cancel keeps the row in the grid when the user declines or the delete fails, so
        ' grid and table stay in step.
        If EliminaBarcodeFornitore(id_delete) = False Then
            e.Cancel = True
        End If

    End Sub

    Private Sub dgBarcode_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgBarcode.UserDeletingRow
        Dim id_delete As Long = Val(dgBarcode.Item("bar_id", e.Row.Index).Value)
        If id_delete = 0 Then Exit Sub
        ' Barcode rows are deleted without a confirmation prompt. The row stays in the grid only
        ' when ExecuteQuery reports failure.
        e.Cancel = Not ExecuteQuery("DELETE FROM Articoli_Barcode WHERE id_sys=" & id_delete)
    End Sub

    ' Mono removes the selected rows on Delete without raising UserDeletingRow (.NET raises it
    ' after KeyDown). So the key runs the grid's own UserDeletingRow handlers here, removes the
    ' rows they do not cancel and leaves no row selected for the grid to remove again.
    Private Sub dgRiga_KeyDown(sender As Object, e As KeyEventArgs) Handles dgBarcode.KeyDown, dgDistintaBase.KeyDown, dgMenuGiorno.KeyDown, dgVarianti.KeyDown, dgFornitori.KeyDown
        If e.KeyCode <> Keys.Delete Then Exit Sub
        Dim dg As DataGridView = sender
        e.Handled = True
        ' The selection is copied with ToList first, because removing rows changes SelectedRows
        ' during the loop. The new-row placeholder is skipped, since it cannot be removed.
        For Each r As DataGridViewRow In dg.SelectedRows.Cast(Of DataGridViewRow).Where(Function(x) Not x.IsNewRow).ToList()
            Dim args As New DataGridViewRowCancelEventArgs(r)
            ' OnUserDeletingRow is protected, so it is reached through reflection. It raises
            ' UserDeletingRow, which runs whichever handler is bound to that grid, such as
            ' dgFornitori_UserDeletingRow.
            GetType(DataGridView).GetMethod("OnUserDeletingRow", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dg, {args})
            If Not args.Cancel Then dg.Rows.Remove(r)
        Next
        dg.ClearSelection()
    End Sub

    ' Mono raises CellDoubleClick only over a cell, not over a row header (ColumnIndex -1, where a
    ' double-click deletes the row), so there the grid's handler is run here; .NET raises it itself.
    Private Sub dgRiga_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles dgMagazzino.MouseDoubleClick, dgDistintaBase.MouseDoubleClick, dgVarianti.MouseDoubleClick, dgFornitori.MouseDoubleClick
        ' sender is an Object, so HitTest is called late-bound on the grid that raised the event.
        Dim hit As DataGridView.HitTestInfo = sender.HitTest(e.X, e.Y)
        ' Unless the click is on a row header and the runtime is Mono, the handler exits, so on
        ' .NET the grid's own CellDoubleClick is the only call.
        If hit.Type <> DataGridViewHitTestType.RowHeader Or Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
        ' Column -1 marks the header, which is the only column the CellDoubleClick handlers act
        ' on.
        Dim args As New DataGridViewCellEventArgs(-1, hit.RowIndex)
        If sender Is dgMagazzino Then dgMagazzino_CellDoubleClick(sender, args)
        If sender Is dgDistintaBase Then dgDistintaBase_CellDoubleClick(sender, args)
        If sender Is dgVarianti Then dgVarianti_CellDoubleClick(sender, args)
        If sender Is dgFornitori Then dgFornitori_CellDoubleClick(sender, args)
    End Sub

    Private Sub dgFornitori_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgFornitori.CellDoubleClick

        ' A RowIndex of -1 is the column header row, and any real column index is a plain cell.
        ' Only a row-header double-click deletes.
        If e.RowIndex = -1 Then Exit Sub
        If e.ColumnIndex <> -1 Then Exit Sub

        Dim id_delete As Long = Val(dgFornitori.Item("for_id", e.RowIndex).Value)

        If id_delete = 0 Then
            Exit Sub
        End If

        If EliminaBarcodeFornitore(id_delete) = True Then
            ' The row is removed directly, because no UserDeletingRow event is involved on this
            ' path.
            dgFornitori.Rows.RemoveAt(e.RowIndex)
        End If


    End Sub

    ''' <summary>
    ''' Returns False when the id is zero, the user answers No or the delete fails. The callers keep
    ''' the row in the grid in that case.
    ''' </summary>
    Private Function EliminaBarcodeFornitore(id_delete As Long) As Boolean
        Dim sqlCmd As New SqlCommand
        Dim sMess As String = String.Empty

        If id_delete = 0 Then
            Return False
        End If

        sMess = "Attenzione, eliminare definitivamente la riga selezionata?"
        ' Only an explicit No stops the delete; any other answer from MsgBox goes on to the
        ' delete.
        If MsgBox(sMess, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Return False
        End If

        sqlCmd.Connection = connDB
        ' id_delete is a Long, so the quoted text holds only its digits.
        sqlCmd.CommandText = "DELETE FROM Fornitori_Codici WHERE id_sys ='" & id_delete & "'"

        Try
            ' ExecuteNonQuery uses connDB as it is. If it is closed or the command fails, the
            ' exception goes to the Catch and the row stays in the grid.
            sqlCmd.ExecuteNonQuery()
            sMess = "Record, eliminato con successo!"
            MsgBoxExt(sMess, True, True)
            Return True
        Catch ex As Exception
            ' Inside a Catch block the VB Err object holds the caught exception, so its message is
            ' shown.
            MsgBox(Err.Description)
            Return False
        End Try


    End Function

    Private Sub btnCreaBarcode_Click(sender As Object, e As EventArgs) Handles btnCreaBarcode.Click
        If Val(txtID.Text) = 0 Then
            MsgBoxExt("Attenzione, salvare oppure selezionare un articolo!")
            Exit Sub
        End If

        If MsgBoxExt("Vuoi creare un nuovo barcode?") = DialogResult.OK Then
            ' A placeholder barcode "-" with quantity 1 is inserted. The user then edits it in
            ' dgBarcode, and dgBarcode_RowValidating writes the change back.
            ExecuteQuery("INSERT INTO Articoli_Barcode  (id_art, Barcode, Quantita) VALUES ('" & Val(txtID.Text) & "', '-', '1')")
            CompilaBarcode()
        End If
    End Sub


    Private Sub tTimer_Tick(sender As Object, e As EventArgs) Handles tTimer.Tick
        ' The timer is turned off first, so the loading below runs once per opening.
        tTimer.Enabled = False
        Me.Cursor = Cursors.WaitCursor

        '-----------------------------------------------------------------
        ' CARICA GLI ITEMS DELLE COMBO BOX TRAMITE QUERY DIRETTE AL DB
        CompilaCombo(cmbCategoria, "categorie", "id_sys", "descrizione", "descrizione", "WHERE id_rif='0'")
        ' The combo boxes are filled before any SelectedIndex is set below, because an index needs
        ' the items to exist.
        CompilaComboReparti(cmbRepartoFiscale)
        CompilaComboIva(cmbIvaV)
        CompilaComboIva(cmbIvaA)
        CompilaComboStampanti()

        '-----------------------------------------------------------------
        ' IMPOSTAZIONI PREDEFINITE
        cmbUM.SelectedIndex = 0
        cmbPreferiti.SelectedIndex = 0
        cmbVisibileCassa.SelectedIndex = 1
        cmbSincroMenuKiosk.SelectedIndex = 1
        cmbGestioneMagazzino.SelectedIndex = 1
        cmbSincroDeliveryTakeAway.SelectedIndex = 1
        cmbYouCanEat.SelectedIndex = 0
        txtFornitore.Tag = String.Empty


        ' The sales VAT defaults to 10. If the text is still empty afterwards, the first item is
        ' used when the list has any.
        cmbIvaV.Text = 10
        If cmbIvaV.Text = String.Empty Then
            If cmbIvaV.Items.Count > 0 Then
                cmbIvaV.SelectedIndex = 0
            End If
        End If

        ' Both VAT boxes are filled by CompilaComboIva, so the same index gives purchase VAT the
        ' same entry as sales VAT.
        cmbIvaA.SelectedIndex = cmbIvaV.SelectedIndex
        cmbRepartoFiscale.SelectedIndex = 1
        cmbTipoArticolo.SelectedIndex = 0
        cmbTipoScadenzaEdicola.SelectedIndex = 0
        cmbMenuGiorno.SelectedIndex = 0
        cmbMenuPrezzoFisso.SelectedIndex = 1
        ' Category and subcategory are cleared first, then set from m_id_cat_select and
        ' m_id_sca_select when those are positive. This matches on id_sys, the value member given
        ' to CompilaCombo.
        cmbCategoria.SelectedIndex = -1
        cmbSottocategoria.SelectedIndex = -1
        lblLogNewsletter.Text = String.Empty
        cmbControllaPrezzo.SelectedIndex = 0

        If m_id_cat_select > 0 Then
            cmbCategoria.SelectedValue = m_id_cat_select
        End If

        If m_id_sca_select > 0 Then
            cmbSottocategoria.SelectedValue = m_id_sca_select
        End If

        If m_menu_guidato > 0 Then
            ' A guided menu value preselects that menu entry and shows it in dark red.
            cmbMenuGiorno.SelectedIndex = m_menu_guidato
            cmbMenuGiorno.ForeColor = Color.FromArgb(192, 0, 0)
        End If

        ' A non-empty id means an existing article, which CompilaArticolo loads over the defaults
        ' set above.
        If txtID.Text <> String.Empty Then
            CompilaArticolo()
        End If


        Me.Cursor = Cursors.Default

        If txtID.Text = String.Empty Then
            txtArticolo.Focus()
        End If

    End Sub

    Private Sub btnSalvaNuovo_Click(sender As Object, e As EventArgs) Handles btnSalvaNuovo.Click
        ' Both save buttons run Salva, which differs only in the Boolean passed.
        Salva(True)
    End Sub

    Private Sub btnSalvaEsci_Click(sender As Object, e As EventArgs) Handles btnSalvaEsci.Click
        Salva(False)
    End Sub

    Private Sub btnTastiera_Click(sender As Object, e As EventArgs) Handles btnTastiera.Click
        txtArticolo.Focus()
        ApriTastieraWindows(Me, True)
    End Sub

    Private Sub dgBarcode_RowValidating(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgBarcode.RowValidating
        ' The row is saved when the grid marks it dirty, or when m_RigaModificata points to this
        ' grid. The field is reset at once, so that second case applies only once.
        If dgBarcode.IsCurrentRowDirty = False And m_RigaModificata IsNot dgBarcode Then
            Exit Sub
        End If
        m_RigaModificata = Nothing

        If dgBarcode.Item("bar_barcode", e.RowIndex).Value = String.Empty Then
            MsgBoxExt("Attenzione, Barcode non valido!")
            e.Cancel = True
            Exit Sub
        End If

        ' The quantity has to be present and numeric, so "abc" or an empty cell keeps the user on
        ' the row.
        If dgBarcode.Item("bar_quantita", e.RowIndex).Value = String.Empty Then
            MsgBoxExt("Attenzione, Quantita non valida!")
            e.Cancel = True
            Exit Sub
        End If

        If IsNumeric(dgBarcode.Item("bar_quantita", e.RowIndex).Value) = False Then
            MsgBoxExt("Attenzione, Quantita non valida!")
            e.Cancel = True
            Exit Sub
        End If


        ' EndEdit commits the cell being typed in, so the values read below include the last
        ' keystrokes.
        dgBarcode.EndEdit(e.RowIndex)
        Dim sql As New clsSqlDB
        sql.sqlConnection = connDB
        sql.sqlTable = "Articoli_Barcode"
        sql.sqlSetField("Barcode", dgBarcode.Item("bar_barcode", e.RowIndex).Value.ToString, clsSqlDB.sqlTipoDati.Testo)
        ' The quantity is formatted with five decimals before it is passed as a number.
        sql.sqlSetField("Quantita", FormatNumber(dgBarcode.Item("bar_quantita", e.RowIndex).Value.ToString, 5), clsSqlDB.sqlTipoDati.Numerico)
        ' The update targets the row's own id_sys from the hidden bar_id column, so only that
        ' barcode changes.
        sql.sqlSetWhere("id_sys", dgBarcode.Item("bar_id", e.RowIndex).Value, clsSqlDB.sqlTipoDati.Numerico)
        sql.sqlUpdate()
    End Sub


    Private Function checkStampantiReparto() As Boolean
        Dim nomeStampanteCat As String

        'Non è possibile stampare lo stesso prodotto su due stampanti
        checkStampantiReparto = True

        ' With no second or third printer there is nothing to compare, so the article passes at
        ' once.
        If cmbStampanteReparto2.Text = String.Empty And cmbStampanteReparto3.Text = String.Empty Then
            Return True
        End If

        ' Names are compared without case. For example, printer 1 "BAR" and printer 2 "bar"
        ' conflict. With printer 2 empty and printer 3 set, printer 1 is compared to "" and so
        ' only clashes if it is empty too.
        If cmbStampanteReparto1.Text.ToUpper = cmbStampanteReparto2.Text.ToUpper Then
            checkStampantiReparto = False
        End If

        If cmbStampanteReparto1.Text.ToUpper = cmbStampanteReparto3.Text.ToUpper Then
            checkStampantiReparto = False
        End If

        If cmbStampanteReparto2.Text.ToUpper = cmbStampanteReparto3.Text.ToUpper Then
            ' Printers 2 and 3 may both be "NOTIFICA", the one repeat allowed between them.
            If Not cmbStampanteReparto3.Text.ToUpper = "NOTIFICA" Then
                checkStampantiReparto = False
            End If
        End If

        ' The category printer is looked up from the selected subcategory's id, and printers 2 and
        ' 3 may not repeat it.
        nomeStampanteCat = getNomeStampanteByCategoria(Val(cmbSottocategoria.SelectedValue))

        'La stampante 2 non può essere uguale a quella di categoria
        If cmbStampanteReparto2.Text <> String.Empty And cmbStampanteReparto2.Text.ToUpper = nomeStampanteCat.ToUpper Then
            checkStampantiReparto = False
        End If

        'La stampante 3 non può essere uguale a quella di categoria
        If cmbStampanteReparto3.Text <> String.Empty And cmbStampanteReparto3.Text.ToUpper = nomeStampanteCat.ToUpper Then
            checkStampantiReparto = False
        End If

    End Function


    Private Sub txtQuantitaF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtQuantitaF.Validating
        '-------------------------------------------------------------------
        'CONTROLLA I DATI INSERITI NEI CONTROLLI
        ValidateControl(ValidateTipoDati.Numerico, sender, 2)
    End Sub


    Private Sub txtDisponibilitàGiornaliera_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDisponibilitàGiornaliera.Validating
        '-------------------------------------------------------------------
        'CONTROLLA I DATI INSERITI NEI CONTROLLI
        e.Cancel = ValidateControl(ValidateTipoDati.Numerico, sender, 0)
    End Sub

    Private Function getFornitoriEanList(sEanList As String) As Boolean
        Dim i As Integer = 0
        Dim aCodici() As String

        ' The result is set to True and never changed, and the caller ignores it.
        getFornitoriEanList = True
        Me.Cursor = Cursors.WaitCursor

        ' The whole text is uppercased before the prefix is removed, so the stored codes are
        ' uppercase too. For example, "eanlist:ab1,ab2" becomes "AB1,AB2".
        sEanList = Replace(sEanList.ToUpper, "EANLIST:", String.Empty)
        ' Split keeps spaces and empty pieces. "111, 222," gives "111", " 222" and "", and each
        ' piece is inserted as a code.
        aCodici = Split(sEanList, ",")

        For i = 0 To aCodici.Length - 1
            Dim barcode As String = aCodici(i).ToString

            Dim sqlDb As New clsSqlDB
            sqlDb.sqlConnection = connDB
            sqlDb.sqlTable = "Fornitori_Codici"
            sqlDb.sqlSetField("id_art", Val(txtID.Text), clsSqlDB.sqlTipoDati.Numerico)
            sqlDb.sqlSetField("id_for", Val(txtFornitore.Tag), clsSqlDB.sqlTipoDati.Numerico)
            sqlDb.sqlSetField("barcode", barcode, clsSqlDB.sqlTipoDati.Testo)
            ' Every code in the list gets the same supplier and the same quantity from the form.
            sqlDb.sqlSetField("quantita", txtQuantitaF.Text, clsSqlDB.sqlTipoDati.Numerico)
            sqlDb.sqlInsert()

        Next i

        txtCodiceFornitore.Text = String.Empty
        txtFornitore.Text = String.Empty
        txtFornitore.Tag = String.Empty
        txtCodiceFornitore.Focus()
        Me.Cursor = Cursors.Default

    End Function

    Private Sub dgMagazzino_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMagazzino.CellContentClick

    End Sub

    Private Sub dgFornitori_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgFornitori.CellValidating
        ' Only the QuantitaF column is written back, and the write happens as soon as a numeric
        ' value is validated, before the row is left.
        If e.ColumnIndex <> dgFornitori.Columns("QuantitaF").Index Then
            Exit Sub
        End If

        ' A non-numeric value is neither saved nor rejected, since e.Cancel is not set.
        If IsNumeric(e.FormattedValue) = True Then
            Dim sql As New clsSqlDB
            sql.sqlConnection = connDB
            sql.sqlTable = "Fornitori_Codici"
            sql.sqlSetField("Quantita", CDec(e.FormattedValue), clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetWhere("id_sys", Val(dgFornitori.Item("for_id", e.RowIndex).Value.ToString), clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlUpdate()
        End If

    End Sub

    Private Sub dgVarianti_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgVarianti.UserDeletingRow
        ' Errors are ignored here, so the row always leaves the grid even if the delete fails. A
        ' variant deleted this way is not confirmed.
        On Error Resume Next
        Dim id_delete As String = Val(dgVarianti.Item(dgVarianti.Columns("id_var").Index, e.Row.Index).Value)

        If id_delete = 0 Then
            Exit Sub
        End If

        ExecuteQuery("DELETE FROM categorie_varianti WHERE id_sys ='" & id_delete & "'")
    End Sub


    Private Sub dgVarianti_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgVarianti.CellDoubleClick
        If e.RowIndex = -1 Then Exit Sub
        If e.ColumnIndex <> -1 Then Exit Sub

        Dim id_delete As String = Val(dgVarianti.Item(dgVarianti.Columns("id_var").Index, e.RowIndex).Value)
        If id_delete = 0 Then Exit Sub

        ' Unlike deletion with the Delete key, a header double-click asks first and then reloads
        ' the variants with CompilaVarianti instead of removing the row.
        If MsgBoxExt("Attenzione, vuoi eliminare la variante selezionata?") = DialogResult.OK Then
            ExecuteQuery("DELETE FROM categorie_varianti WHERE id_sys ='" & id_delete & "'")
            CompilaVarianti(0)
        End If

    End Sub

    Private Sub SalvaImportTxt(sText As String)
        Dim sCodBarcode As String = String.Empty
        Dim sql As New clsSqlDB
        Dim i As Integer = 0
        ' The text is split on CR+LF, so lines separated only by LF stay together and become a
        ' single article.
        Dim sRigaArticolo() As String = Split(sText, vbCrLf)


        ' Every imported article goes into the selected category, so the import is refused while
        ' none is chosen.
        If cmbCategoria.Text = String.Empty Then
            MsgBoxExt("Attenzione, selezionare una sottocategoria!")
            Exit Sub
        End If


        If MsgBoxExt("Vuoi importare i dati nella categoria selezionata?") <> DialogResult.OK Then Exit Sub


        'Carica gli articoli
        For i = 0 To sRigaArticolo.Length - 1

            'Controlla che il campo non sia vuoto
            Dim s As String = sRigaArticolo(i).ToString.Trim
            ' Blank or whitespace-only lines jump past the insert, so they create no article.
            If s = String.Empty Then GoTo Salta_Inserimento

            sql = New clsSqlDB
            sql.sqlConnection = connDB
            sql.sqlTable = "Articoli"
            sql.sqlSetField("barcode", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            sql.sqlSetField("ProgressivoEdicola", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            sql.sqlSetField("posizione", 999, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("PreferitiTipo", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("Preferiti", 0, clsSqlDB.sqlTipoDati.Numerico)
            ' The trimmed line, uppercased, is the article name. All other fields get fixed
            ' defaults or the selected category values.
            sql.sqlSetField("articolo", s.ToUpper, clsSqlDB.sqlTipoDati.Testo)
            sql.sqlSetField("descrizione", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            sql.sqlSetField("allergeni", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            sql.sqlSetField("Um", "PZ", clsSqlDB.sqlTipoDati.Testo)
            sql.sqlSetField("id_cat", cmbCategoria.SelectedValue, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("id_sca", cmbSottocategoria.SelectedValue, clsSqlDB.sqlTipoDati.Numerico)

            ' With no subcategory selected, the category text is used alone. Otherwise the two are
            ' joined, for example "BEVANDE - VINI".
            If cmbSottocategoria.SelectedValue = 0 Then
                sql.sqlSetField("categoria", cmbCategoria.Text, clsSqlDB.sqlTipoDati.Testo)
            Else
                sql.sqlSetField("categoria", cmbCategoria.Text & " - " & cmbSottocategoria.Text, clsSqlDB.sqlTipoDati.Testo)
            End If

            sql.sqlSetField("GestioneMagazzino", 1, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("TakeAway", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("iva", 10, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("ivaA", 10, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("prezzoA", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("Listino1", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("Listino2", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("Listino3", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("Listino4", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("Listino5", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("visibile", 1, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("visibile_cliente", 1, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("Sincronizza", 1, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("richiedi_quantita", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("QntScortaMinima", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("DisponibilitaGiornaliera", 0, clsSqlDB.sqlTipoDati.Numerico)
            ' The fiscal department is stored as the combo's index, not its value.
            sql.sqlSetField("reparto_fiscale", cmbRepartoFiscale.SelectedIndex, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("Note", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            sql.sqlSetField("StampanteReparto", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("StampanteReparto2", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("StampanteReparto3", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("MenuGiorno", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("MenuGiornoPrezzoFisso", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("DataModifica", Today, clsSqlDB.sqlTipoDati.DataOra)
            sql.sqlSetField("Cantina", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            sql.sqlSetField("Regione", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            sql.sqlSetField("Annata", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("TempoProduzione", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("id_for", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("CodiceFornitore", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            sql.sqlSetField("ControllaPrezzoZero", False, clsSqlDB.sqlTipoDati.Booleano)
            sql.sqlSetField("TipoScadenza", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("YouCanEatCountPranzo", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("YouCanEatCount", 0, clsSqlDB.sqlTipoDati.Numerico)
            ' Each article gets a new GUID, so repeated names still get distinct identifiers.
            sql.sqlSetField("GuidArticolo", Guid.NewGuid.ToString, clsSqlDB.sqlTipoDati.Testo)
            sql.sqlSetField("CellBackColor", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlSetField("CellForeColor", 0, clsSqlDB.sqlTipoDati.Numerico)
            sql.sqlInsert()

            lblTitolo.Text = "IMPORT " & s
            ' Refresh repaints the label during the loop, which runs on the UI thread and would
            ' otherwise show only the last name.
            lblTitolo.Refresh()

Salta_Inserimento:
        Next

        sql = Nothing
        MsgBoxExt("Importazione eseguita con effettuato con successo", True, True)
        txtDescrizioneArticoloFull.Clear()
    End Sub

    Private Sub btnListino_Click(sender As Object, e As EventArgs) Handles btnListino.Click
        If Val(txtID.Text) = 0 Then
            MsgBoxExt("Attenzione, selezionare o salvare l'articolo in corso!", True, True)
            Exit Sub
        End If


    End Sub
End Class
