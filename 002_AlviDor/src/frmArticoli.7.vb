' Event handlers and helpers behind the article form: filling and reordering the dgMenuGiorno
' grid, computing cost figures from dgDistintaBase, editing or deleting rows of dgMagazzino,
' loading variants and handling data from a serial port. Loaders query the database through the
' shared connDB connection or the ExecuteQuery and getDataTable helpers, keyed on the article id
' held in txtID, so txtID must hold the current article before any of them runs. Every edit in
' dgDistintaBase ends in CalcolaCostoProduzione, which also reads txtPrezzoA and txtListino1.
' RicalcolaPrezziDistintaBase refreshes the Prezzo cells first and then calls the same
' calculation. Text boxes and grid cells are checked through ValidateControl, whose result becomes
' the Cancel flag of the validating event.
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class frmArticoli
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Functions"

    ''' <summary>
    ''' Rebuilds dgMenuGiorno from Articoli_Menu_Giorno rows whose Id_rif matches txtID. Rows are
    ''' sorted by Posizione, then Gruppo, then Articolo. The first two grid columns are left empty
    ''' and the remaining cells follow the SELECT column order, so the query and the grid columns
    ''' must change together.
    ''' </summary>
    Private Sub CompilaGridMenuGiorno()

        Dim cmdTmp As New SqlCommand
        Dim rdrTmp As SqlDataReader
        Dim strSottocategoria As String

        ' Clearing first means repeated calls replace the list instead of appending duplicates.
        dgMenuGiorno.Rows.Clear()

        cmdTmp.Connection = connDB
        cmdTmp.CommandText = "SELECT Articoli_Menu_Giorno.id_sys, Articoli_Menu_Giorno.id_art,   " &
                             "Articoli_Menu_Giorno.Gruppo, Articoli_Menu_Giorno.PrezzoMenu, Articoli_Menu_Giorno.Turno,  " &
                             "Articoli_Menu_Giorno.TurnoStampa, Articoli_Menu_Giorno.Facoltativo, Articoli_Menu_Giorno.Nota,  " &
                             "Categorie.Descrizione AS Sottocategoria, Articoli.Articolo, Articoli.Descrizione, Articoli.Listino1 AS Prezzo  " &
                             "FROM Articoli_Menu_Giorno INNER Join Articoli ON Articoli_Menu_Giorno.id_art = Articoli.Id_sys " &
                             "LEFT Join Categorie ON Articoli.Id_sca = Categorie.Id_sys WHERE Articoli_Menu_Giorno.Id_rif='" & Val(txtID.Text) & "' " &
                             "ORDER BY Articoli_Menu_Giorno.Posizione, Articoli_Menu_Giorno.Gruppo, Articoli.Articolo"
        rdrTmp = cmdTmp.ExecuteReader
        While rdrTmp.Read

            strSottocategoria = String.Empty

            ' The LEFT JOIN yields DBNull when the article has no matching category; ToString
            ' turns that into an empty string, which is then shown as "Tutti".
            strSottocategoria = rdrTmp("Sottocategoria").ToString
            If strSottocategoria = String.Empty Then strSottocategoria = "Tutti"

            dgMenuGiorno.Rows.Add(Nothing, _
                                  Nothing, _
                                  rdrTmp("id_sys"), _
                                  rdrTmp("id_art"), _
                                  rdrTmp("Gruppo"), _
                                  strSottocategoria, _
                                  rdrTmp("Articolo"), _
                                  rdrTmp("Descrizione"), _
                                  rdrTmp("Prezzo"), _
                                  rdrTmp("PrezzoMenu"), _
                                  rdrTmp("Turno"), _
                                  rdrTmp("TurnoStampa"), _
                                  rdrTmp("Facoltativo"), _
                                  rdrTmp("Nota"))
        End While
        ' The reader is closed before returning because connDB is shared, and an open reader on it
        ' blocks other commands on the same connection unless it allows multiple active result
        ' sets.
        rdrTmp.Close()
        cmdTmp.Dispose()

    End Sub

    ''' <summary>
    ''' Only rows with pending edits are checked. For the three named columns, a True result from
    ''' ValidateControl sets e.Cancel, which keeps the user in the cell until the value passes.
    ''' </summary>
    Private Sub dgMenuGiorno_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) _
        Handles dgMenuGiorno.CellValidating

        If dgMenuGiorno.IsCurrentRowDirty Then

            If e.ColumnIndex = dgMenuGiorno.Columns.Item("MenuPrezzo").Index Then _
                e.Cancel = ValidateControl(ValidateTipoDati.Valuta, dgMenuGiorno.EditingControl, 2)

            If e.ColumnIndex = dgMenuGiorno.Columns.Item("MenuTurno").Index Then _
                e.Cancel = ValidateControl(ValidateTipoDati.Numerico, dgMenuGiorno.EditingControl, 2)

            If e.ColumnIndex = dgMenuGiorno.Columns.Item("MenuTurnoStampa").Index Then _
                e.Cancel = ValidateControl(ValidateTipoDati.Numerico, dgMenuGiorno.EditingControl, 2)

        End If

    End Sub

    ''' <summary>
    ''' Moves the current row up by swapping every cell value, hidden id columns included, with the
    ''' row above, so each row's data travels together. Only the grid changes here; nothing is
    ''' written to the database.
    ''' </summary>
    Private Sub btnRowUp_Click(sender As Object, e As EventArgs) Handles btnMenuRowUp.Click

        Dim intCurrentRow As Integer = 0
        Dim objValue As Object
        Dim intCol As Integer = 0
        Dim Row1, row2 As DataGridViewRow

        If Not (dgMenuGiorno.CurrentRow Is Nothing) Then

            intCurrentRow = dgMenuGiorno.CurrentRow.Index

            ' Row 0 has nothing above it, so it is left in place.
            If intCurrentRow > 0 Then

                Row1 = dgMenuGiorno.Rows(intCurrentRow)
                row2 = dgMenuGiorno.Rows(intCurrentRow - 1)

                For intCol = 0 To (dgMenuGiorno.Columns.Count - 1)
                    objValue = row2.Cells(intCol).Value
                    row2.Cells(intCol).Value = Row1.Cells(intCol).Value
                    Row1.Cells(intCol).Value = objValue
                Next

                '// aggiorno la grid##
                dgMenuGiorno.CurrentCell = dgMenuGiorno.Item(0, intCurrentRow - 1)
                dgMenuGiorno.FirstDisplayedScrollingRowIndex = intCurrentRow - 1

            End If

        End If

    End Sub

    ''' <summary>
    ''' Mirror of btnRowUp_Click: it swaps all cell values with the row below, then moves the
    ''' current cell and the scroll position to follow.
    ''' </summary>
    Private Sub btnRowDown_Click(sender As Object, e As EventArgs) Handles btnMenuRowDown.Click

        Dim intCurrentRow As Integer = 0
        Dim objValue As Object
        Dim intCol As Integer = 0
        Dim Row1, row2 As DataGridViewRow
        Dim intTotalRows As Integer = 0

        If Not (dgMenuGiorno.CurrentRow Is Nothing) Then

            '// recupero il numero totale di righe##
            intTotalRows = dgMenuGiorno.RowCount

            '// recupero riga selezionata##
            intCurrentRow = dgMenuGiorno.CurrentRow.Index

            '///// regole sullo spostamento///////

            '// non spostare se non ci sono righe##
            If intTotalRows = 1 Then Exit Sub

            '// non spostare oltre l'ultima riga##
            If intCurrentRow < 0 Then Exit Sub

            ' Rows whose index is RowCount-2 or higher never swap downward. With RowCount 5
            ' (indices 0–4), only rows 0–2 can move down, and row 2 ends up at index 3.
            If intCurrentRow >= (intTotalRows - 2) Then Exit Sub

            '// avvia lo spostamento delle righe##

            Row1 = dgMenuGiorno.Rows(intCurrentRow)
            row2 = dgMenuGiorno.Rows(intCurrentRow + 1)

            For intCol = 0 To (dgMenuGiorno.Columns.Count - 1)
                objValue = row2.Cells(intCol).Value
                row2.Cells(intCol).Value = Row1.Cells(intCol).Value
                Row1.Cells(intCol).Value = objValue
            Next

            '// aggiorno la grid##
            dgMenuGiorno.CurrentCell = dgMenuGiorno.Item(0, intCurrentRow + 1)
            dgMenuGiorno.FirstDisplayedScrollingRowIndex = intCurrentRow + 1

        End If
    End Sub

    Private Sub txtAnnata_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
        Handles txtAnnata.Validating, txtPeso.Validating
        ' One handler serves both txtAnnata and txtPeso, so it validates the sender rather than a
        ' fixed control.
        e.Cancel = ValidateControl(ValidateTipoDati.Numerico, sender, 2)
    End Sub

    Private Sub txtPreferiti_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
        Handles txtPreferitiPosizione.Validating
        e.Cancel = ValidateControl(ValidateTipoDati.Numerico, txtPreferitiPosizione, 2)
    End Sub

    Private Sub cmbPreferiti_SelectedIndexChanged(sender As Object, e As System.EventArgs) _
        Handles cmbPreferiti.SelectedIndexChanged

        ' Index 0 disables and empties the position box. Any other choice enables it and fills in
        ' 1 if it is blank, so a position value is always present while a choice is active.
        If cmbPreferiti.SelectedIndex = 0 Then
            txtPreferitiPosizione.Enabled = False
            txtPreferitiPosizione.Clear()
        Else
            txtPreferitiPosizione.Enabled = True
            If txtPreferitiPosizione.Text = String.Empty Then txtPreferitiPosizione.Text = 1
        End If

    End Sub

    Private Sub btnSincronizza_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtTempoProduzione_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
        Handles txtTempoProduzione.Validating
        e.Cancel = ValidateControl(ValidateTipoDati.Numerico, txtTempoProduzione, 2)
    End Sub

    ''' <summary>
    ''' The serial port raises DataReceived on a background thread, so every control access below
    ''' goes through Me.Invoke to run on the UI thread.
    ''' </summary>
    Private Sub cSerialPortBarcode_DataReceived(sender As Object, e As System.IO.Ports.SerialDataReceivedEventArgs) _
        Handles cSerialPortBarcode.DataReceived

        Dim Codice As String = String.Empty

        ' The pause gives the rest of the transmission time to arrive before ReadExisting takes
        ' whatever is buffered.
        Threading.Thread.Sleep(100)
        Codice = Codice & cSerialPortBarcode.ReadExisting
        ' The characters '#', 'F', 'i' and carriage return are stripped wherever they appear in
        ' the received text, not just at its ends.
        Codice = Replace(Codice, "#", String.Empty)
        Codice = Replace(Codice, "F", String.Empty)
        Codice = Replace(Codice, "i", String.Empty)
        Codice = Replace(Codice, vbCr, String.Empty)

        Me.Invoke(Sub()
                      txtBarcode.Text = Codice
                      Call getBarcode()
                  End Sub)
        ' Focus is set in a separate Invoke after a second pause, once getBarcode has already run
        ' on the UI thread.
        Threading.Thread.Sleep(100)
        Me.Invoke(Sub() txtBarcode.Focus())

    End Sub

    Private Sub cmbMenuGiorno_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles cmbMenuGiorno.SelectedIndexChanged

        ' The two label captions depend only on the index, and they are updated before the focus
        ' check, so they also change when the index is set from code.
        If cmbMenuGiorno.SelectedIndex = 6 Then
            lblYouCanEatCountPranzo.Text = "Salse Gratis"
            lblYouCanEatCountCena.Text = "Altro Gratis"
        Else
            lblYouCanEatCountPranzo.Text = "AYCE Max Pranzo"
            lblYouCanEatCountCena.Text = "AYCE Max Cena"
        End If

        '// non faccio nessuna azione se non ha ancora il focus##
        If cmbMenuGiorno.Focused = False Then Exit Sub

        '// se Base, metto i prezzi a 0##
        If cmbMenuGiorno.SelectedIndex = 3 Then

            ' All five price boxes end up enabled on both branches; only index 3 also resets their
            ' text to 0 formatted with two decimals.
            txtListino1.Enabled = True
            txtListino1.Text = FormatNumber(0, 2)

            txtListino2.Enabled = True
            txtListino2.Text = FormatNumber(0, 2)

            txtListino3.Enabled = True
            txtListino3.Text = FormatNumber(0, 2)

            txtListino4.Enabled = True
            txtListino4.Text = FormatNumber(0, 2)

            txtListino5.Enabled = True
            txtListino5.Text = FormatNumber(0, 2)

        Else

            txtListino1.Enabled = True
            txtListino2.Enabled = True
            txtListino3.Enabled = True
            txtListino4.Enabled = True
            txtListino5.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Adds Prezzo × Quantita over every dgDistintaBase row. For example, rows 2.5×3 and 1.2×0.5
    ''' give 8.1. That total goes to txtFoodCost and, when bolPrezzoA is True and the total is above
    ''' zero, to txtPrezzoA. With txtPrezzoA at 8.1 and txtListino1 at 27, the percentage is 30.00%
    ''' and the margin is 18.90.
    ''' </summary>
    Private Sub CalcolaCostoProduzione(Optional bolPrezzoA As Boolean = True)

        Dim intAggiornaRiga As Integer = 0
        Dim curPrezzoA As Decimal = 0

        '// calcolo il costo di produzione##
        curPrezzoA = Decimal.Zero
        ' Any statement that raises an error is skipped. A row whose Prezzo or Quantita cannot be
        ' converted adds nothing to the total, and a failing percentage or margin line leaves that
        ' box as it was.
        On Error Resume Next
        For intAggiornaRiga = 0 To dgDistintaBase.Rows.Count - 1
            curPrezzoA = CType(curPrezzoA + (CType(dgDistintaBase.Item("Prezzo", intAggiornaRiga).Value, Decimal) * CType(dgDistintaBase.Item("Quantita", intAggiornaRiga).Value, Decimal)), Decimal)
        Next
        txtFoodCost.Text = FormatCurrency(curPrezzoA, 5)
        If bolPrezzoA And (curPrezzoA > Decimal.Zero) Then txtPrezzoA.Text = FormatNumber(curPrezzoA, 5)

        ' These figures use whatever txtPrezzoA holds, so with a zero total, or with bolPrezzoA
        ' False, they are based on the existing purchase price.
        txtFoodCostPer.Text = FormatNumber(100 * CDbl(txtPrezzoA.Text) / CDbl(txtListino1.Text), 2) & "%"
        txtFoodCostMargine.Text = FormatCurrency(CDbl(txtListino1.Text) - CDbl(txtPrezzoA.Text), 2)

    End Sub

    Private Sub dgDistintaBase_CellValidated(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles dgDistintaBase.CellValidated
        CalcolaCostoProduzione()
    End Sub

    ' Mono puts the typed value into the cell only after CellValidated, so the cost is worked out
    ' again when the edited value reaches the cell.
    Private Sub dgDistintaBase_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgDistintaBase.CellValueChanged
        ' Value changes made from code while no cell is being edited do not trigger a
        ' recalculation; RicalcolaPrezziDistintaBase calls it once after its own writes.
        If dgDistintaBase.IsCurrentCellInEditMode Then CalcolaCostoProduzione()
    End Sub

    Private Sub dgMagazzino_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) _
        Handles dgMagazzino.CellDoubleClick

        Dim id_mov As Long
        Dim decPrezzoA, decPrezzoV As Decimal

        '###########################################
        '// situazione di errore##
        If e.RowIndex = -1 Then Exit Sub

        '###########################################
        '// gestione eliminazione di un movimento sul magazzino##
        id_mov = Val(dgMagazzino.Item("id_mov", e.RowIndex).Value)
        ' An id_mov of 0 means the row has no stored movement, so nothing is deleted or updated.
        If id_mov = 0 Then Exit Sub

        '////////////////////
        If e.ColumnIndex = -1 Then
            '// eliminazione riga##
            If MsgBoxExt("Attenzione, vuoi eliminare il movimento selezionato?", False, False, False, Nothing, False, False) = DialogResult.OK Then


                '// elimino la riga##
                If ExecuteQuery("DELETE FROM Magazzino_Articoli WHERE id_sys=" & id_mov, True, Nothing) Then


                    '// aggiorno anche la quantita'##
                    AggiornaQntArticoli(Val(txtID.Text))

                    dgMagazzino.Rows.RemoveAt(e.RowIndex)

                End If

            End If
        End If

        '###########################################
        '// Cambio valore PrezzoV sul magazzino##
        If e.ColumnIndex = dgMagazzino.Columns.Item("PrezzoV").Index Then

            ' PrezzoV is edited through the numeric keypad form. The cell shows the new value with
            ' two decimals.
            decPrezzoV = CType(dgMagazzino.Item("PrezzoV", e.RowIndex).Value, Decimal)

            frmTastieraNumerica.m_Title = "Cambio PrezzoV"
            frmTastieraNumerica.m_Value = decPrezzoV


            If frmTastieraNumerica.ShowDialog = Windows.Forms.DialogResult.OK Then
                dgMagazzino.Item("PrezzoV", e.RowIndex).Value = FormatCurrency(frmTastieraNumerica.m_Value, 2)


                ' The comma is replaced with a dot so the stored literal does not depend on the
                ' culture's decimal separator; for example 12,5 is written as '12.5'.
                ExecuteQuery("UPDATE Magazzino_Articoli  SET PrezzoV='" & frmTastieraNumerica.m_Value.ToString.Replace(",", ".") & "' WHERE id_sys=" & id_mov, True, Nothing)

            End If

            ' The keypad form is disposed after each use, whether the dialog was confirmed or
            ' cancelled.
            frmTastieraNumerica.Dispose()

        End If

        '###########################################
        '// Cambio valore PrezzoA sul magazzino##
        If e.ColumnIndex = dgMagazzino.Columns.Item("PrezzoA").Index Then

            ' Same flow as PrezzoV, but the cell shows five decimals, matching the precision used
            ' for purchase prices elsewhere in this form.
            decPrezzoA = CType(dgMagazzino.Item("PrezzoA", e.RowIndex).Value, Decimal)
            frmTastieraNumerica.m_Title = "Cambio PrezzoA"
            frmTastieraNumerica.m_Value = decPrezzoA
            If frmTastieraNumerica.ShowDialog = Windows.Forms.DialogResult.OK Then
                dgMagazzino.Item("PrezzoA", e.RowIndex).Value = FormatCurrency(frmTastieraNumerica.m_Value, 5)

                ExecuteQuery("UPDATE Magazzino_Articoli  SET PrezzoA='" & frmTastieraNumerica.m_Value.ToString.Replace(",", ".") & "' WHERE id_sys=" & id_mov, True, Nothing)

            End If

            frmTastieraNumerica.Dispose()

        End If

    End Sub

    Private Sub tabArticolo_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles tabArticolo.SelectedIndexChanged

        '###################################################
        '// posso caricare il magazzino subito##
        If tabArticolo.SelectedTab.Name = "tabMovimentiArticolo" Then
            CompilaMagazzino()
        End If

        '###################################################
        '// posso caricare le varianti##
        If tabArticolo.SelectedTab.Name = "tabDistintaBase" Then
            CompilaVarianti()
        End If

        '###################################################
        '// posso caricare i barcode##
        If tabArticolo.SelectedTab.Name = "tabFornitori" Then
            CompilaBarcode()
        End If


    End Sub

    Private Sub TraslateArticoli()

    End Sub

    Private Sub btnRicalcolaPrezzi_Click(sender As Object, e As EventArgs) _
        Handles btnRicalcolaPrezzi.Click
        RicalcolaPrezziDistintaBase()
    End Sub

    ''' <summary>
    ''' For each dgDistintaBase row with a positive id_art, the row's Prezzo is replaced by
    ''' getPrezzoA when that price is above zero and differs from the cell. Changed cells turn blue.
    ''' Passing bolMessage False skips the empty-grid warning, the confirmation and the final
    ''' message, so callers can run it silently.
    ''' </summary>
    Private Sub RicalcolaPrezziDistintaBase(Optional bolMessage As Boolean = True)

        Dim strID_ART As String
        Dim intAggiornaRiga As Integer = 0
        Dim bolAggiornato As Boolean = False

        '// numero grezzo per vedere se ci sono righe##
        If Not dgDistintaBase.Rows.Count > 1 Then
            If bolMessage Then MsgBoxExt("Attenzione, non ci sono articoli da aggiornare!", True, True, False, Nothing, False, False)
            Exit Sub
        End If

        If bolMessage Then
            If MsgBoxExt("Attenzione, vuoi aggiornare i prezzi di acquisto della distinta base?", False, False, False, Nothing, False, False) <> Windows.Forms.DialogResult.OK Then Exit Sub
        End If

        '############################################################################################
        '// ciclo righe, cerco di aggiornare i prezzi di acquisto##
        For intAggiornaRiga = 0 To dgDistintaBase.Rows.Count - 1
            strID_ART = dgDistintaBase.Item("id_art", intAggiornaRiga).Value
            If Val(strID_ART) > 0 Then

                Dim curPrezzoA As Decimal = getPrezzoA(CLng(strID_ART))
                If curPrezzoA > Decimal.Zero Then
                    If curPrezzoA <> CType(dgDistintaBase.Item("Prezzo", intAggiornaRiga).Value, Decimal) Then
                        dgDistintaBase.Item("Prezzo", intAggiornaRiga).Value = FormatNumber(curPrezzoA, 5)
                        dgDistintaBase.Item("Prezzo", intAggiornaRiga).Style.ForeColor = Color.Blue
                        bolAggiornato = True
                    End If
                End If


            End If
        Next

        ' The cost is recalculated only when at least one price changed; the success message below
        ' is shown either way.
        If bolAggiornato Then CalcolaCostoProduzione()

        If bolMessage Then MsgBoxExt("Prezzi di acquisto aggiornati con successo!", False, False, False, Nothing, False, False)
        dgDistintaBase.ClearSelection()

    End Sub

    ''' <summary>
    ''' Gives a new GUID to every article whose GuidArticolo is empty and leaves existing values
    ''' untouched, so a second run changes nothing.
    ''' </summary>
    Private Sub updateGuidArticoli()

        Dim dtdGuid As DataTable
        Dim dtrGuid As DataRow
        Dim strGuidArticolo As String
        Dim objGuid As Guid

        '#######################################################################################
        '//carico i guid articolo##
        If MsgBoxExt("Vuoi aggiornare i Guid degli articoli?", False, False, False, Nothing, False, False) <> Windows.Forms.DialogResult.OK Then Exit Sub
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        dtdGuid = getDataTable("SELECT id_sys, GuidArticolo FROM Articoli", "Table", Nothing, True)

        For Each dtrGuid In dtdGuid.Rows

            strGuidArticolo = dtrGuid("GuidArticolo").ToString

            If strGuidArticolo = String.Empty Then
                objGuid = Guid.NewGuid
                strGuidArticolo = objGuid.ToString
                ExecuteQuery("UPDATE Articoli SET GuidArticolo='" & strGuidArticolo & "' WHERE id_sys='" & dtrGuid("id_sys").ToString & "'", True, Nothing)
            End If

        Next
        Windows.Forms.Cursor.Current = Cursors.Default
        MsgBoxExt("Guid Articoli Aggiornati con sucesso!", False, False, False, Nothing, False, False)

        dtdGuid.Dispose()

    End Sub

    ''' <summary>
    ''' For every article id in ascending order, the id is written into txtID and CaricaImmagine is
    ''' called with the image folder plus the id and ".png"; for example, id 42 gives
    ''' m_Local_Dir_Image &amp; "42.png". Afterwards txtID and the picture are cleared, and the
    ''' folder is opened in the shell.
    ''' </summary>
    Private Sub downloadFotoArticoli()

        Dim dtdTmp As DataTable
        Dim dtrTmp As DataRow

        Dim strFotoArticolo As String
        Dim path_image As String
        path_image = m_Local_Dir_Image

        '#############################################################################
        '// carico gli id articolo##
        If MsgBoxExt("Vuoi scaricare nella cartella le foto degli articoli?", False, False, False, Nothing, False, False) <> Windows.Forms.DialogResult.OK Then _
            Exit Sub
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        dtdTmp = getDataTable("SELECT id_sys FROM Articoli ORDER BY id_sys", "Table", Nothing, True)

        For Each dtrTmp In dtdTmp.Rows

            txtID.Text = Val(dtrTmp("id_sys").ToString)

            strFotoArticolo = m_Local_Dir_Image & dtrTmp("id_sys").ToString & ".png"
            CaricaImmagine(strFotoArticolo)

        Next
        Windows.Forms.Cursor.Current = Cursors.Default
        MsgBoxExt("Operazione eseguita con successo!", False, False, False, Nothing, False, False)
        txtID.Text = String.Empty
        picFotoArticolo.BackgroundImage = Nothing
        System.Diagnostics.Process.Start(path_image)

        dtdTmp.Dispose()

    End Sub

    Private Sub CmbRepartoFiscale_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles cmbRepartoFiscale.SelectedIndexChanged

        ' Only changes made by the user map the department choice onto the VAT combo.
        If Not cmbRepartoFiscale.Focused Then Exit Sub

        On Error Resume Next
        ' The VAT index is the department index minus one: department 3 selects VAT 2, and
        ' department 0 gives -1. An index the VAT combo cannot take raises an error that is
        ' skipped.
        cmbIvaV.SelectedIndex = cmbRepartoFiscale.SelectedIndex - 1

        ' With no VAT item selected, the combo text is set to 0.
        If cmbIvaV.SelectedIndex = -1 Then
            cmbIvaV.Text = 0
        End If
    End Sub

    Private Sub TxtPrezzoA_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles txtPrezzoA.KeyPress, txtListino1.KeyPress, txtListino2.KeyPress, txtListino3.KeyPress, _
        txtListino4.KeyPress, txtListino5.KeyPress

        ' Each price box accepts either '.' or ',' and swaps it for the current culture's decimal
        ' separator. With a comma culture, typing '.' inserts ','.
        If Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator = "," Then
            If e.KeyChar = "." Then
                e.KeyChar = ","
                e.Handled = False
            End If
        Else
            If e.KeyChar = "," Then
                e.KeyChar = "."
                e.Handled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens a second instance of this form as a modal dialog for creating an article, then reads
    ''' m_save_last_id from it after it closes. A value of 0 means nothing was saved and the bill of
    ''' materials is left unchanged.
    ''' </summary>
    Private Sub btnNuovoProdotto_Click(sender As Object, e As EventArgs) Handles btnNuovoProdotto.Click

        Dim lngIDArticolo As Long = 0
        Dim strMessage As String = String.Empty

        Dim interfaceMakeProduct As New frmArticoli

        '/////////////////////////////////
        '// Nuovo Inserimento Articolo##
        interfaceMakeProduct.m_save_closing = True
        interfaceMakeProduct.WindowState = FormWindowState.Normal
        interfaceMakeProduct.StartPosition = FormStartPosition.CenterScreen
        interfaceMakeProduct.ShowDialog()
        lngIDArticolo = interfaceMakeProduct.m_save_last_id
        interfaceMakeProduct.Dispose()

        '/////////////////////////////////
        '// controllo se articolo esiste gia' nel menu##
        If lngIDArticolo > 0 Then

            ' When ControllaInserimentoArticolo returns True, the article is already in the list,
            ' so a message is shown and no row is added.
            If ControllaInserimentoArticolo(lngIDArticolo) Then

                strMessage = "Attenzione, l'articolo esiste già nella lista."

                With frmMsgBox
                    .lblText.Text = strMessage
                    .ShowDialog()
                End With

                Exit Sub

            End If

            dgDistintaBase.Rows.Add()
            ' Rows.Add places the new row before the grid's trailing new-row line, so the added
            ' row sits at index RowCount-2.
            SelezionaArticolo(dgDistintaBase.RowCount - 2, CInt(lngIDArticolo))
            CalcolaCostoProduzione()

        End If

    End Sub

    Private Sub dgVarianti_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs)
        dgVarianti.Item(0, e.RowIndex).Value = Nothing
    End Sub

    Private Sub btnAddVariante_Click(sender As Object, e As EventArgs) Handles btnAddVariante.Click

        Dim frm As New frmVarianti
        Dim intRet As DialogResult
        Dim lngIDVariante As Long

        ' Variants are stored against txtID, so an unsaved article (id 0) cannot receive any.
        If Val(txtID.Text) = 0 Then
            MsgBoxExt("Attenzione, selezionare o salvare l'articolo in corso!", False, False, False, Nothing, False, False)
            Exit Sub
        End If

        frm.m_id_sottocategoria = 0
        frm.m_id_articolo = Val(txtID.Text)
        frm.m_sottocategoria = txtArticolo.Text

        intRet = frm.ShowDialog()

        lngIDVariante = frm.m_id_variante

        frm.Dispose()

        ' After OK, the list is reloaded and scrolled to the new variant. The method then calls
        ' itself to open the dialog again, so variants can be added one after another until the
        ' user cancels.
        If intRet = DialogResult.OK Then
            CompilaVarianti(lngIDVariante)
            btnAddVariante_Click(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Fills dgVarianti with this article's categorie_varianti rows, sorted by tipo descending and
    ''' then by description. Each tipo code is shown as the matching TipoVariante item, and any code
    ''' other than A, +, - or N falls back to item 0.
    ''' </summary>
    Sub CompilaVarianti(Optional id_variante_select As Integer = 0)

        Dim cmdTmp As New SqlCommand
        Dim rdrTmp As SqlDataReader
        Dim strTipoVariante As String = String.Empty
        Dim intRigaSelezionata As Integer = 0

        dgVarianti.Rows.Clear()
        cmdTmp.Connection = connDB
        cmdTmp.CommandText = "SELECT * FROM categorie_varianti WHERE id_art='" & Val(txtID.Text) & "' ORDER BY tipo DESC, descrizione ASC"

        rdrTmp = cmdTmp.ExecuteReader
        While rdrTmp.Read

            strTipoVariante = TipoVariante.Items(0).ToString 'Gestione
            If rdrTmp("tipo") = "A" Then strTipoVariante = TipoVariante.Items(1).ToString 'Scelta
            If rdrTmp("tipo") = "+" Then strTipoVariante = TipoVariante.Items(2).ToString 'Aggiunta
            If rdrTmp("tipo") = "-" Then strTipoVariante = TipoVariante.Items(3).ToString 'Togli 
            If rdrTmp("tipo") = "N" Then strTipoVariante = TipoVariante.Items(4).ToString 'Nota 

            dgVarianti.Rows.Add(rdrTmp("id_sys"), _
                                rdrTmp("codice"), _
                                strTipoVariante, _
                                rdrTmp("descrizione").ToString.ToUpper, _
                                rdrTmp("prezzo"), _
                                rdrTmp("prezzo_meno"))

            ' Records the grid index of the requested variant. If it is not found, the index stays
            ' 0 and the grid scrolls to the top.
            If id_variante_select = rdrTmp("id_sys") Then intRigaSelezionata = dgVarianti.Rows.Count - 1

        End While

        ' Scrolling happens only when a variant id was passed; a plain reload keeps the default
        ' position.
        If id_variante_select > 0 Then dgVarianti.FirstDisplayedScrollingRowIndex = intRigaSelezionata

        rdrTmp.Close()
        cmdTmp.Dispose()

    End Sub

#End Region


End Class
