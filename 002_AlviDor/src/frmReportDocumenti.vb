' Builds a filtered list of stored documents (invoices, receipts and other types) in the grid
' dgDati and shows a grand total in a final row. Compila is the single refresh path: it reads the
' filter controls, runs three queries (document headers, their payment lines and suppliers), then
' formats one grid row per header and sums the visible totals. Almost every filter control, the
' date pickers, the Enter key and a timer call Compila again. Many combo handlers check Focused,
' so SelectedIndex changes made in code during Load do not trigger a query. A training flag,
' toggled by F10 or by three clicks on the logo or title, widens the allowed document types to
' include TIC.
Imports System.Data.SqlClient

Public Class frmReportDocumenti

    ''' <summary>
    ''' Holds the grand total from the last Compila run; it is the value printed in the TOTALI row.
    ''' </summary>
    Dim m_TotaleGrid As Decimal = 0
    Dim bolFirstOpen As Boolean = False
    ''' <summary>
    ''' When True, Compila also admits documents of type TIC. F10 and the triple click on logo or
    ''' title toggle it, and the title turns dark red while it is on.
    ''' </summary>
    Public bolTraining As Boolean = False
    ''' <summary>
    ''' Last dates seen by the Validating handlers. Each handler compares against its value so that
    ''' Compila runs only when the picker's date has really changed.
    ''' </summary>
    Private m_data_dal As Date = Today
    Private m_data_al As Date = Today


    ''' <summary>
    ''' Enter or Return moves focus on with a TAB and refreshes the list. F10 flips training mode,
    ''' recolours the title and refreshes, so TIC documents appear or vanish at once.
    ''' </summary>
    Private Sub frmReportDocumenti_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If (e.KeyCode = Keys.Enter) Or (e.KeyCode = Keys.Return) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
            Compila()
        ElseIf e.KeyCode = Keys.F10 Then
            bolTraining = Not bolTraining
            If bolTraining = True Then
                lblTitolo.ForeColor = Color.FromArgb(192, 0, 0)
            Else
                lblTitolo.ForeColor = Color.FromArgb(0, 0, 0)
            End If
            Compila()
        End If

    End Sub

    ''' <summary>
    ''' The static flag makes form and grid styling run only on the first activation, not each time
    ''' the window regains focus.
    ''' </summary>
    Private Sub frm_Activated(sender As Object, e As EventArgs) Handles Me.Activated

        Static bFlag As Boolean = False

        If bFlag = False Then
            Call uiFormatForm(Me, True, False)
            Me.Refresh()
            Call uiFormatGrid(Me.dgDati)
            bFlag = True
        End If

    End Sub

    ''' <summary>
    ''' Sets both date pickers to today and fills the lookup combos. The CompilaCombo arguments give
    ''' the table, value and display columns, an optional WHERE and an ORDER BY.
    ''' </summary>
    Private Sub frmReportDocumenti_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Call setLanguage()

        dtDataDal.Value = Today
        dtDataAl.Value = Today

        Call CompilaCombo(cmbSala, "Sale", "id_sys", "Codice", "Nome", "", "", True, False, True)

        Call CompilaCombo(cmbPagamento, "Tipo_Pagamenti", "Codice", "Codice", "Descrizione", "WHERE Tipo='P'", "Posizione, Codice", True, False, True)
        Call CompilaComboCassa(cmbCassa, True)

        ' Index 0 of each combo is the "no filter" choice. Compila adds a condition only when an
        ' index is above 0, or for Pagato when the text is Si or No.
        cmbTipoDocumento.SelectedIndex = 0
        cmbPagato.SelectedIndex = 0
        cmbTurno.SelectedIndex = 0
        cmbSala.SelectedIndex = 0
        cmbChiusura.SelectedIndex = 0
        cmbPagamento.SelectedIndex = 0

        If cmbTipoDocumento.SelectedIndex > 0 Then
            lblTitolo.Text = "RalveRix - Elenco " & cmbTipoDocumento.Text
        End If

    End Sub

    Private Sub setLanguage()

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch. The header query is assembled from the filters. The payment
    ''' and supplier tables are loaded once and looked up per header row in memory. Each row's
    ''' displayed type, customer text, payment label and total are derived before the row is added.
    ''' The optional time-of-day filter hides rows and leaves them out of the total.
    ''' </summary>
    Private Sub Compila()


        Dim sSQL As String = String.Empty
        Dim dtTestata As New DataTable
        Dim dtPagamenti As New DataTable
        Dim dtFornitori As New DataTable
        Dim dtData As Date, dtDataFin As Date
        Dim nTotale As Decimal = 0

        Dim Cliente As String = String.Empty

        Dim sPagato As String = String.Empty
        Dim imgIcon As New Bitmap(1, 1)
        Dim bolFiltrOra As Boolean = False

        ' The wait cursor and progress picture are shown and the form repainted before the queries
        ' run, so they are visible while the grid is empty.
        Me.Cursor = Cursors.WaitCursor

        dgDati.Rows.Clear()
        picProgress.Visible = True
        Me.Refresh()

        ' The hour filter applies only when both time boxes parse as dates. Otherwise every
        ' fetched row counts toward the total.
        If IsDate(txtOraAl.Text) And IsDate(txtOraDal.Text) Then
            bolFiltrOra = True
        End If

        ' Both dates are reduced to their short-date form, dropping any time part, before they are
        ' put into the SQL text.
        dtData = FormatDateTime(dtDataDal.Value, DateFormat.ShortDate)
        dtDataFin = FormatDateTime(dtDataAl.Value, DateFormat.ShortDate)

        ' Header query. LEFT joins keep documents that have no customer, payment type, table or
        ' user; the missing columns come back as DBNull.
        sSQL = "SELECT Documenti.id_sys, Documenti.id_cli, Clienti.Cognome, Clienti.Nome, Documenti.id_cassa, Documenti.Data, Documenti.Ora, Documenti.Numero, Utenti.Utente, " &
                    " Documenti.Registro, Documenti.id_cli, Documenti.id_for, Documenti.tipoDocumento, Documenti.tipoPagamento, Tipo_Pagamenti.Descrizione AS Pagamento, " &
                    " Tavoli.nome AS Tavolo, Documenti.totale, Documenti.pagato, Documenti.GuidRicevutaFiscale, Documenti.Note, " &
                    "Documenti.SplitPayment, Documenti.sdi_stato FROM Documenti " &
                    " LEFT OUTER JOIN Clienti On Documenti.id_cli = Clienti.id_sys" &
                    " LEFT OUTER JOIN Tipo_Pagamenti On Documenti.tipoPagamento = Tipo_Pagamenti.Codice" &
                    " LEFT OUTER JOIN Tavoli ON Documenti.id_tav = Tavoli.Id_sys " &
                    "LEFT OUTER JOIN Utenti ON Documenti.id_usr = Utenti.Id_sys"

        ' Chiusura index 0 filters on the document date. Any other index filters on the
        ' cash-closing date instead.
        If cmbChiusura.SelectedIndex = 0 Then
            sSQL = sSQL & " WHERE Documenti.Data BETWEEN '" & dtData & "' AND  '" & dtDataFin & "'"
        Else
            sSQL = sSQL & " WHERE Documenti.ChiusuraCassaData BETWEEN '" & dtData & "' AND  '" & dtDataFin & "'"
        End If

        ' Both branches allow the same ten types, and training adds TIC. Combined with the type
        ' filter below, picking TIC (index 6) while training is off returns no rows.
        If bolTraining = True Then
            sSQL = sSQL & " AND (Documenti.TipoDocumento='FAT' OR Documenti.TipoDocumento ='FAC' OR Documenti.TipoDocumento ='NCV' OR Documenti.TipoDocumento ='NDV' OR Documenti.tipoDocumento='RIC' OR Documenti.tipoDocumento='SCO' OR Documenti.tipoDocumento='SOS' OR Documenti.tipoDocumento='SCA' OR Documenti.tipoDocumento='PRE' OR Documenti.tipoDocumento='VER' OR Documenti.tipoDocumento='TIC') "
        Else
            sSQL = sSQL & " AND (Documenti.TipoDocumento ='FAT' OR Documenti.TipoDocumento ='FAC' OR Documenti.TipoDocumento ='NCV' OR Documenti.TipoDocumento ='NDV' OR Documenti.tipoDocumento='RIC' OR Documenti.tipoDocumento='SCO' OR Documenti.tipoDocumento='SOS' OR Documenti.tipoDocumento='SCA' OR Documenti.tipoDocumento='PRE' OR Documenti.tipoDocumento='VER') "
        End If

        If txtNumero.Text <> String.Empty Then
            sSQL = sSQL & " AND Documenti.Numero='" & Replace(txtNumero.Text, "'", "''") & "'"
        End If
        If txtTavolo.Text <> String.Empty Then
            sSQL = sSQL & " AND Tavoli.Nome='" & Replace(txtTavolo.Text, "'", "''") & "'"
        End If
        ' Combo index to type code: 1 FAT, 2 NCV, 3 FAC, 4 SCO, 5 RIC, 6 TIC, 7 NDV, 8 SOS, 9 SCA,
        ' 10 PRE, 11 VER.
        If cmbTipoDocumento.SelectedIndex = 1 Then
            sSQL = sSQL & " AND Documenti.tipoDocumento='FAT'"
        ElseIf cmbTipoDocumento.SelectedIndex = 2 Then
            sSQL = sSQL & " AND Documenti.tipoDocumento='NCV'"
        ElseIf cmbTipoDocumento.SelectedIndex = 3 Then
            sSQL = sSQL & " AND Documenti.tipoDocumento='FAC'"
        ElseIf cmbTipoDocumento.SelectedIndex = 4 Then
            sSQL = sSQL & " AND Documenti.tipoDocumento='SCO'"
        ElseIf cmbTipoDocumento.SelectedIndex = 5 Then
            sSQL = sSQL & " AND Documenti.tipoDocumento='RIC'"
        ElseIf cmbTipoDocumento.SelectedIndex = 6 Then
            sSQL = sSQL & " AND Documenti.tipoDocumento='TIC'"
        ElseIf cmbTipoDocumento.SelectedIndex = 7 Then
            sSQL = sSQL & " AND Documenti.tipoDocumento='NDV'"
        ElseIf cmbTipoDocumento.SelectedIndex = 8 Then
            sSQL = sSQL & " AND Documenti.tipoDocumento='SOS'"
        ElseIf cmbTipoDocumento.SelectedIndex = 9 Then
            sSQL = sSQL & " AND Documenti.tipoDocumento='SCA'"
        ElseIf cmbTipoDocumento.SelectedIndex = 10 Then
            sSQL = sSQL & " AND Documenti.tipoDocumento='PRE'"
        ElseIf cmbTipoDocumento.SelectedIndex = 11 Then
            sSQL = sSQL & " AND Documenti.tipoDocumento='VER'"
        End If
        ' Shift filter on the hour of Ora, with dots turned into colons first. Turno 1 keeps hours
        ' 7 to 17 inclusive, so 17:59 is inside. Turno 2 keeps all other hours.
        If cmbTurno.SelectedIndex = 1 Then
            sSQL = sSQL & " AND DATEPART(hh, CAST(Replace(Documenti.Ora,'.',':') AS DATETIME)) BETWEEN 7 AND " & 17
        ElseIf cmbTurno.SelectedIndex = 2 Then
            sSQL = sSQL & " AND NOT DATEPART(hh, CAST(Replace(Documenti.Ora,'.',':') AS DATETIME)) BETWEEN 7 AND " & 17
        End If
        If cmbPagato.Text = "Si" Then
            sSQL = sSQL & " AND Documenti.pagato='1'"
        ElseIf cmbPagato.Text = "No" Then
            sSQL = sSQL & " AND Documenti.pagato='0'"
        End If
        ' The selected values are appended without quotes, so these columns are compared as
        ' numbers.
        If cmbSala.SelectedIndex > 0 Then
            sSQL = sSQL & " AND Tavoli.id_sal=" & cmbSala.SelectedValue
        End If
        If cmbPagamento.SelectedIndex > 0 Then
            sSQL = sSQL & " AND Documenti.tipoPagamento=" & cmbPagamento.SelectedValue
        End If
        If cmbCassa.SelectedIndex > 0 Then
            sSQL = sSQL & " AND Documenti.id_cassa=" & cmbCassa.SelectedValue
        End If
        ' Newest first, by date, then time, then number.
        sSQL = sSQL & " ORDER BY Documenti.Data DESC, Documenti.Ora DESC, Documenti.Numero DESC"

        dtTestata = getDataTable(sSQL, "Table", Nothing, True)

        ' Payment lines are filtered only by the same date range, not by the other filters. Lines
        ' of documents not in dtTestata are simply never looked up.
        sSQL = "SELECT Documenti_Pagamenti.id_doc, Documenti_Pagamenti.CodicePagamento, Tipo_Pagamenti.Descrizione, Documenti_Pagamenti.Importo FROM Documenti_Pagamenti" &
               " INNER JOIN Tipo_Pagamenti ON Documenti_Pagamenti.CodicePagamento=Tipo_Pagamenti.Codice" &
               " INNER JOIN Documenti ON Documenti_Pagamenti.id_doc=Documenti.id_sys"
        If cmbChiusura.SelectedIndex = 0 Then
            sSQL = sSQL & " WHERE Documenti.Data BETWEEN '" & dtData & "' AND  '" & dtDataFin & "'"
        Else
            sSQL = sSQL & " WHERE Documenti.ChiusuraCassaData BETWEEN '" & dtData & "' AND  '" & dtDataFin & "'"
        End If
        dtPagamenti = getDataTable(sSQL, "Table", Nothing, True)

        ' All suppliers are loaded so that purchase invoices (FAC) can show the supplier name
        ' instead of the customer.
        sSQL = "SELECT Fornitori.id_sys, Fornitori.RagioneSociale FROM Fornitori"
        dtFornitori = getDataTable(sSQL, "Table", Nothing, True)

        For Each drRow As DataRow In dtTestata.Rows

            Dim cTotale As String = String.Empty
            Dim Tavolo As String = String.Empty
            Dim Ora As String = String.Empty

            ' A FAT that carries a GuidRicevutaFiscale gets a longer label. Later checks on the
            ' exact text "FAT" therefore do not match it, while the PDF routines use only its
            ' first three letters.
            Dim dTipoDocumento As String = drRow("tipoDocumento").ToString

            'cerco il guid per vedere se è stata rifiscalizzata la fattura
            If dTipoDocumento = "FAT" And drRow("GuidRicevutaFiscale").ToString <> String.Empty Then
                dTipoDocumento = "FAT (da ric. fisc.)"
            End If

            Dim dataRowPol() As DataRow
            ' Payment label rule. No payment lines gives CONTANTI, one line gives its description,
            ' and two or more give PERSONALIZZATO.
            dataRowPol = dtPagamenti.Select("id_doc=" & drRow("id_sys"))
            If dataRowPol.Length > 0 Then
                cTotale = dataRowPol(0).Item("Descrizione")
            End If
            If (dataRowPol.Length) > 1 Then
                cTotale = "PERSONALIZZATO"
            End If
            If cTotale = String.Empty Then
                cTotale = "CONTANTI"
            End If

            If Not IsDBNull(drRow("Tavolo")) Then
                Tavolo = drRow("Tavolo")
            End If

            ' A missing customer leaves only blanks, which Trim detects, so no " - " prefix is
            ' added. For FAC the supplier name replaces the text, and the leading dash is dropped.
            Cliente = drRow("Cognome") & " " & drRow("Nome")
            If Trim(Cliente) <> String.Empty Then Cliente = " - " & Cliente
            If dTipoDocumento = "FAC" Then
                dataRowPol = dtFornitori.Select("id_sys=" & drRow("id_for"))
                If dataRowPol.Length > 0 Then
                    Cliente = dataRowPol(0).Item("RagioneSociale").ToString.ToUpper
                End If
                ' Purchase invoices are made negative in the DataRow, so they reduce the grand
                ' total. For example, 120.00 becomes -120.00 in both the grid and the sum.
                If drRow("totale") > 0 Then
                    drRow("totale") = drRow("totale") * (-1)
                End If
            End If

            If drRow("Note").ToString <> String.Empty Then
                Cliente = Cliente & " - " & drRow("Note")
            End If

            ' A cash register id above 0 is appended as " #id" to the description text.
            If Val(drRow("id_cassa")) > 0 Then Cliente = Cliente & " #" & drRow("id_cassa")

            ' An empty pagato value counts as unpaid. Otherwise the text is compared with True, so
            ' only a true value gives "Si".
            If drRow("pagato").ToString = String.Empty Then
                sPagato = "No"
            Else
                If drRow("pagato").ToString = True Then
                    sPagato = "Si"
                Else
                    sPagato = "No"
                End If
            End If

            ' Ora may be stored with dots as separators. If it does not parse, the exception is
            ' swallowed and the time part stays blank.
            Try
                Ora = FormatDateTime(CDate(drRow("Ora").ToString.Replace(".", ":")), DateFormat.ShortTime)
            Catch ex As Exception

            End Try

            Dim Registro As String = String.Empty

            ' Number 0 shows the note in the Registro column. Otherwise number and register are
            ' joined, for example 15 and "A" give "15A".
            If drRow("Numero").ToString = "0" Then
                Registro = drRow("Note").ToString
            Else
                Registro = drRow("Numero").ToString & drRow("Registro").ToString
            End If

            ' For the SCA type filter (index 9) the stored total is replaced by the amount parsed
            ' from the note, see getTotaleByNote.
            If cmbTipoDocumento.SelectedIndex = 9 Then 'SCARICO ZERO
                drRow("totale") = getTotaleByNote(drRow("note").ToString)
            End If

            ' The first cell is the selection image column and is left empty. The column order
            ' here must match the grid's design-time columns.
            dgDati.Rows.Add(Nothing, drRow("id_sys"), dTipoDocumento, FormatDateTime(drRow("Data"), DateFormat.ShortDate) & " " & Ora, Registro, dTipoDocumento & " " & Cliente.ToUpper, drRow("Utente").ToString.ToUpper, Tavolo.ToUpper, cTotale.ToUpper, FormatCurrency(drRow("totale"), 2), drRow("SplitPayment"), drRow("Pagato"))
            ' TIC rows get the training background colour so they stand out in a mixed list.
            If dTipoDocumento = "TIC" Then
                dgDati.Rows(dgDati.Rows.Count - 1).DefaultCellStyle.BackColor = m_grid_traning_backcolor
            End If
            'stato sdi documento
            If dTipoDocumento = "FAT" Or dTipoDocumento = "NDV" Or dTipoDocumento = "FAT (da ric. fisc.)" Then
                dgDati("StatoIcon", dgDati.RowCount - 1).Value = imgIcon
            Else
                dgDati("StatoIcon", dgDati.RowCount - 1).Value = imgIcon
            End If

            ' Red type and total mark a suspended payment, a credit note (NCV), a purchase
            ' invoice, or an unpaid document.
            If cTotale.ToUpper = "SOSPESO" Or dTipoDocumento = "NCV" Or dTipoDocumento = "FAC" Or sPagato = "No" Then
                dgDati.Rows(dgDati.Rows.Count - 1).Cells("TipoDocumento").Style.ForeColor = Color.FromArgb(192, 0, 0)
                dgDati.Rows(dgDati.Rows.Count - 1).Cells("Totale").Style.ForeColor = Color.FromArgb(192, 0, 0)
            End If

            ' Time filter. The row's date plus formatted time must fall between the "from" date
            ' with txtOraDal and the "to" date with txtOraAl. A row outside that range is hidden
            ' and not summed, but it stays in the grid.
            If bolFiltrOra = True Then
                Dim dOraScontrino As Date
                dOraScontrino = FormatDateTime(drRow("Data"), DateFormat.ShortDate) & " " & Ora

                If dOraScontrino >= CDate(dtDataDal.Value & " " & txtOraDal.Text) And dOraScontrino <= CDate(dtDataAl.Value & " " & txtOraAl.Text) Then
                    nTotale = nTotale + drRow("totale")
                Else
                    dgDati.Rows(dgDati.Rows.Count - 1).Visible = False
                End If
            Else
                nTotale = nTotale + drRow("totale")
            End If

        Next

        ' The sum covers visible rows only and includes the negated FAC totals.
        m_TotaleGrid = nTotale

        '  --- TOTALE
        dgDati.Rows.Add(Nothing, "", "", "", "", "", "", "", "TOTALI", FormatCurrency(m_TotaleGrid, 2))

        ' The totals row has no document id. Blank bitmaps replace the image cells, and the empty
        ' id_doc makes SelezionaDocumento ignore clicks on it.
        dgDati("imgSelect", dgDati.RowCount - 1).Value = New Bitmap(1, 1)
        dgDati("StatoIcon", dgDati.RowCount - 1).Value = New Bitmap(1, 1)

        dgDati.Rows(dgDati.RowCount - 1).DefaultCellStyle.BackColor = m_grid_total_backcolor
        dgDati.Rows(dgDati.RowCount - 1).DefaultCellStyle.ForeColor = m_grid_total_forecolor


        ' The data tables are not used after the grid is filled, so they are disposed here.
        dtTestata.Dispose()
        dtPagamenti.Dispose()
        dtFornitori.Dispose()

        picProgress.Visible = False
        dgDati.ClearSelection()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Responds only to user changes (Focused), updates the title with the chosen type, then
    ''' requeries.
    ''' </summary>
    Private Sub cmbTipoDocumento_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbTipoDocumento.SelectedIndexChanged

        If cmbTipoDocumento.Focused Then
            If cmbTipoDocumento.SelectedIndex > 0 Then
                lblTitolo.Text = "RalveRix - Elenco " & cmbTipoDocumento.Text
            Else
                lblTitolo.Text = "RalveRix - Elenco Documenti"
            End If
            Compila()
        End If
    End Sub

    Private Sub cmbPagato_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbPagato.SelectedIndexChanged
        If cmbPagato.Focused Then Compila()
    End Sub

    Private Sub btnChiudi_Click(sender As System.Object, e As System.EventArgs) Handles btnChiudi.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' For every grid row whose id_doc is above 0, marks the document as paid and stores the given
    ''' receipt GUID, one UPDATE per row.
    ''' </summary>
    Private Sub AggiornaStatoRicevute(ByVal sGuid As String)

        Dim cSql As New clsSqlDB
        Dim oCmd As New SqlClient.SqlCommand
        Dim i As Integer = 0
        Dim lID As Long = 0

        ' Errors in any row, including id conversion on the totals row, are skipped and the loop
        ' continues.
        On Error Resume Next

        For i = 0 To dgDati.RowCount - 1
            lID = dgDati("id_doc", i).Value
            If lID > 0 Then
                cSql = New clsSqlDB
                cSql.sqlConnection = connDB
                cSql.sqlTable = "Documenti"
                cSql.sqlSetField("Pagato", True, clsSqlDB.sqlTipoDati.Booleano)
                cSql.sqlSetField("GuidRicevutaFiscale", sGuid, clsSqlDB.sqlTipoDati.Testo)
                cSql.sqlSetWhere("id_sys", dgDati("id_doc", i).Value, clsSqlDB.sqlTipoDati.Numerico)
                cSql.sqlUpdate()
            End If

        Next

        cSql = Nothing

    End Sub


    Private Sub dgDati_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDati.CellClick
        Call SelezionaDocumento(e.RowIndex)
    End Sub

    ''' <summary>
    ''' Opens the detail form for the clicked row. Header clicks (index below 0) and rows with id 0
    ''' or empty, such as the totals row, are ignored. The form is modal and is disposed after it
    ''' closes.
    ''' </summary>
    Private Sub SelezionaDocumento(ByVal nRowIndex As Int32)
        Dim dScontrino As String = String.Empty

        If nRowIndex < 0 Then Exit Sub
        If Val(dgDati("id_doc", nRowIndex).Value) = 0 Then Exit Sub
        dScontrino = dgDati("TipoDocumento", nRowIndex).Value
        If Len(dScontrino) > 2 Then dScontrino = Mid(dScontrino, 1, 3)
        Dim frmDettaglioDoc As New frmScontrino
        frmDettaglioDoc.m_Id_DOC = dgDati("id_doc", nRowIndex).Value
        frmDettaglioDoc.m_row_index_doc = nRowIndex
        frmDettaglioDoc.ShowDialog(Me)
        frmDettaglioDoc.Dispose()

    End Sub

    Private Sub btnExportExcel_Click(sender As System.Object, e As System.EventArgs)
    End Sub


    ''' <summary>
    ''' The PDF routine is chosen by the displayed text of the type combo. Only the purchase-invoice
    ''' entry takes the FAC path; every other choice takes the sales path.
    ''' </summary>
    Private Sub btnEsportaPDF_Click(sender As System.Object, e As System.EventArgs)
        If cmbTipoDocumento.Text.ToUpper = "FATTURE ACQUISTI" Then
            Call EsportaFattAcquistiPdf()
        Else
            Call EsportaFattVenditePdf()
        End If
    End Sub

    ''' <summary>
    ''' Forces the type filter to FAT (index 1) and requeries if needed, then asks for a folder.
    ''' Cancelling the dialog stops before any row is touched.
    ''' </summary>
    Private Sub EsportaFattVenditePdf()

        Dim nIndex As Integer = 0
        Dim cDoc As String = String.Empty
        Dim dlg As New FolderBrowserDialog
        Dim sCartella As String = String.Empty
        Dim sMsg As String = String.Empty
        Dim nValue As Integer = 0

        If cmbTipoDocumento.SelectedIndex <> 1 Then
            cmbTipoDocumento.SelectedIndex = 1
            Compila()
        End If

        dlg.Description = "Esportazione Fatture Vendite .pdf"
        If (dlg.ShowDialog() <> Windows.Forms.DialogResult.OK) Then Exit Sub
        sCartella = dlg.SelectedPath & "\"

        Me.Cursor = Cursors.WaitCursor

        ' Counts grid rows whose type starts with FAT and whose id is numeric and above 0. Each
        ' such row becomes the current cell in turn and the grid repaints.
        For nIndex = 0 To dgDati.RowCount - 1
            If Not (dgDati("TipoDocumento", nIndex).Value = Nothing) Then
                Dim sTipoDoc As String = dgDati("TipoDocumento", nIndex).Value
                If sTipoDoc.Length > 3 Then sTipoDoc = Mid(sTipoDoc, 1, 3)
                If sTipoDoc.ToUpper = "FAT" Then
                    cDoc = dgDati("id_doc", nIndex).Value
                    If IsNumeric(cDoc) And (Val(cDoc) > 0) Then
                        dgDati.CurrentCell = dgDati.Rows(nIndex).Cells("Numero")
                        dgDati.Refresh()
                        nValue = nValue + 1
                    End If
                End If
            End If
        Next

        Me.Cursor = Cursors.Default

        sMsg = "Esportazione eseguita con successo." & vbNewLine & vbNewLine & "Numero Fatture esportate: " & nValue

        Call MsgBoxExt(sMsg, False, False, False, Nothing, False, False)

        ' The chosen folder is opened with the shell once the count message has been shown.
        System.Diagnostics.Process.Start(sCartella)

    End Sub

    ''' <summary>
    ''' Same walk as the sales routine but for FAC rows, without changing the type filter first, so
    ''' it works on whatever the grid currently holds.
    ''' </summary>
    Private Sub EsportaFattAcquistiPdf()

        Dim nIndex As Integer = 0
        Dim cDoc As String = String.Empty
        Dim dlg As New FolderBrowserDialog
        Dim sCartella As String = String.Empty
        Dim sMsg As String = String.Empty
        Dim nValue As Integer = 0


        dlg.Description = "Esportazione Fatture Acquisti.pdf"
        If (dlg.ShowDialog() <> Windows.Forms.DialogResult.OK) Then Exit Sub
        sCartella = dlg.SelectedPath & "\"

        Me.Cursor = Cursors.WaitCursor

        For nIndex = 0 To dgDati.RowCount - 1
            If Not (dgDati("TipoDocumento", nIndex).Value = Nothing) Then
                Dim sTipoDoc As String = dgDati("TipoDocumento", nIndex).Value
                If sTipoDoc.Length > 3 Then sTipoDoc = Mid(sTipoDoc, 1, 3)
                If sTipoDoc.ToUpper = "FAC" Then
                    cDoc = dgDati("id_doc", nIndex).Value
                    If IsNumeric(cDoc) And (Val(cDoc) > 0) Then
                        dgDati.CurrentCell = dgDati.Rows(nIndex).Cells("Numero")
                        dgDati.Refresh()
                        nValue = nValue + 1
                    End If
                End If
            End If
        Next

        Me.Cursor = Cursors.Default

        sMsg = "Esportazione eseguita con successo." & vbNewLine & vbNewLine & "Numero Fatture esportate: " & nValue
        Call MsgBoxExt(sMsg, False, False, False, Nothing, False, False)

        System.Diagnostics.Process.Start(sCartella)

    End Sub

    ''' <summary>
    ''' Validating fires when focus leaves the picker. Comparing with the stored date avoids a
    ''' requery when nothing changed, and the stored value is updated afterwards.
    ''' </summary>
    Private Sub dtDataDal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles dtDataDal.Validating
        If m_data_dal <> dtDataDal.Value Then
            Compila()
        End If
        m_data_dal = dtDataDal.Value
    End Sub

    Private Sub dtDataAl_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles dtDataAl.Validating
        If m_data_al <> dtDataAl.Value Then
            Compila()
        End If
        m_data_al = dtDataAl.Value
    End Sub

    ''' <summary>
    ''' Return inside a date picker requeries at once, without waiting for focus to leave.
    ''' </summary>
    Private Sub dtData1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dtDataDal.KeyDown
        If e.KeyCode = Keys.Return Then Compila()
    End Sub

    Private Sub dtData2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dtDataAl.KeyDown
        If e.KeyCode = Keys.Return Then Compila()
    End Sub


    ''' <summary>
    ''' One-shot: the timer disables itself before the refresh, so each start gives exactly one
    ''' Compila.
    ''' </summary>
    Private Sub tTimer_Tick(sender As System.Object, e As System.EventArgs) Handles tTimer.Tick
        tTimer.Enabled = False
        Compila()
    End Sub

    ''' <summary>
    ''' Each keystroke in the number or table box requeries, with no Focused guard.
    ''' </summary>
    Private Sub txtNumero_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNumero.TextChanged
        Compila()
    End Sub

    Private Sub cmbSala_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbSala.SelectedIndexChanged
        If cmbSala.Focused Then Compila()
    End Sub

    Private Sub txtTavolo_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtTavolo.TextChanged
        Compila()
    End Sub

    Private Sub cmbturno_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbTurno.SelectedIndexChanged
        If cmbTurno.Focused Then Compila()
    End Sub

    Private Sub cmbChiusura_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbChiusura.SelectedIndexChanged
        If cmbChiusura.Focused Then Compila()
    End Sub

    Private Sub txtOraAl_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtOraAl.Validating
        ' Requeries only when the user edited the "to" time and focus is leaving the box. No
        ' handler is bound to txtOraDal, so a change there shows up on the next refresh.
        If txtOraAl.Focused And txtOraAl.Modified Then
            Compila()
        End If
    End Sub


    Private Sub cmbPagamento_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbPagamento.SelectedIndexChanged
        If cmbPagamento.Focused Then Compila()
    End Sub

    ''' <summary>
    ''' Shared by logo and title. Every third click flips training mode and refreshes. The static
    ''' counter keeps its value across calls and resets to 0 after the toggle.
    ''' </summary>
    Private Sub picLogo_Click(sender As Object, e As EventArgs) Handles picLogo.Click, lblTitolo.Click
        Static nClickCount As Integer
        nClickCount = nClickCount + 1
        If nClickCount = 3 Then
            nClickCount = 0
            bolTraining = Not bolTraining
            If bolTraining = True Then
                lblTitolo.ForeColor = Color.FromArgb(192, 0, 0)
            Else
                lblTitolo.ForeColor = Color.FromArgb(0, 0, 0)
            End If
            Compila()
        End If
    End Sub

    Private Sub btnTastiera_Click(sender As Object, e As EventArgs) Handles btnTastiera.Click
        Call ApriTastieraWindows(Me, True, False)
    End Sub

    Private Sub cmbCassa_SelectedIndexChanged(sender As System.Object, e As EventArgs) Handles cmbCassa.SelectedIndexChanged
        If cmbCassa.Focused Then Compila()
    End Sub
    ''' <summary>
    ''' Extracts the amount after the word TOTALE in a note, case-insensitively. Example: "Scarico
    ''' totale 12,50" gives index 9, then "totale 12,50", then " 12,50", which converts to 12.50
    ''' where the comma is the decimal sign. Without TOTALE, or with text that is not numeric, the
    ''' result stays 0 because errors are skipped.
    ''' </summary>
    Private Function getTotaleByNote(ByVal sNote As String) As Decimal
        getTotaleByNote = 0
        On Error Resume Next
        Dim nIndex As Integer
        Dim sTmp As String

        ' InStr is 1-based and returns 0 when the word is absent. Mid then fails, and On Error
        ' Resume Next moves past it with sTmp unset.
        nIndex = InStr(sNote.ToUpper, "TOTALE")
        sTmp = Mid(sNote, nIndex, sNote.Length - nIndex + 1)
        sTmp = Replace(sTmp.ToUpper, "TOTALE", "")

        ' Only text that IsNumeric accepts is converted. Otherwise the initial 0 is kept.
        If IsNumeric(sTmp) Then
            getTotaleByNote = CDec(sTmp)
        End If

        getTotaleByNote = getTotaleByNote.ToString

    End Function

End Class
