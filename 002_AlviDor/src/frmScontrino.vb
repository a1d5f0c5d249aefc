''' <summary>
''' Shows one stored document, chosen by m_Id_DOC, as a grid. The grid lists the item lines first,
''' then cash payments with change, barcode ticket payments with their change, and footer rows for
''' split payment, customer or supplier, notes, fiscal result and user. CompilaGrid clears and
''' rebuilds the whole grid from the database on each call: Load calls it once, and the arrow keys
''' and up/down buttons move m_Id_DOC to the next or previous non-training document before calling
''' it again. When m_row_index_doc is not -1, each move also shifts the selected row of
''' frmReportDocumenti's grid. Closing returns OK only when oDialogEdit holds OK, otherwise Cancel.
''' </summary>
Public Class frmScontrino
    ''' <summary>
    ''' Id of the document shown. Callers set it before the form loads, and navigation overwrites
    ''' it. It is pasted straight into every query's text.
    ''' </summary>
    Public m_Id_DOC As Long = 0
    Public m_Hide_Delete As Boolean = False
    Public m_Hide_Button As Boolean = False

    ''' <summary>
    ''' -1 means no linked report row. Otherwise it is the report grid row to keep selected: the
    ''' next document moves it to index minus one, the previous document to index plus one.
    ''' </summary>
    Public m_row_index_doc As Integer = -1
    ''' <summary>
    ''' Type code of the document, taken from its rows. It picks the header wording, how non-article
    ''' lines for purchase invoices ("FAC") are drawn, and which footer row shows the customer or
    ''' supplier.
    ''' </summary>
    Dim m_Tipo_DOC As String = String.Empty
    Public m_modify_doc As Boolean = False

    Dim bolFirstOpen As Boolean = False

    ''' <summary>
    ''' Document total after rounding to two decimals through FormatCurrency. Both payment sums are
    ''' compared against it to work out change.
    ''' </summary>
    Dim nDocumentoTotale As Decimal = 0
    Dim nDocumentoData As String = String.Empty
    Dim nDocumentoNumero As String = String.Empty
    Dim nDocumentoTavolo As String = String.Empty

    ''' <summary>
    ''' Starts as Cancel and is only read when the close button maps it to the form's result.
    ''' </summary>
    Dim oDialogEdit As DialogResult = Windows.Forms.DialogResult.Cancel
   
    Private Sub frmScontrino_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape cancels. Left/Down load the previous document and Right/Up the next, passing
        ' Nothing because the handlers ignore their arguments.
        If e.KeyCode = Keys.Escape Then DialogResult = Windows.Forms.DialogResult.Cancel
        If e.KeyCode = Keys.Left Or e.KeyCode = Keys.Down Then btnDateDown_Click(Nothing, Nothing)
        If e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Then btnDateUp_Click(Nothing, Nothing)
    End Sub

    Private Sub frm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' This Static local hides the field of the same name, so uiFormatForm runs on this
        ' instance's first activation only, and the field itself is never set.
        Static bolFirstOpen As Boolean = False
        If bolFirstOpen = False Then
            uiFormatForm(Me, True, False)
            bolFirstOpen = True
        End If
    End Sub

    Private Sub frmScontrino_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cambia lingua
        Call setLanguage()

        ' Svuota casella descrizione
        lblTavolo.Text = String.Empty

        ' Runs after the language and the table label are reset, so the label is only filled when
        ' the query returns rows.
        CompilaGrid()
    End Sub

    Private Sub setLanguage()

    End Sub

    ''' <summary>
    ''' The header query returns one row per item, each repeating the document fields. Those fields
    ''' are reassigned on every pass and the values from the last row stay. The payment queries, the
    ''' footers and the title then build on those values.
    ''' </summary>
    Private Sub CompilaGrid()
        Dim oTable As New DataTable
        Dim intIndex As Integer = 0
        Dim mSommaPagamenti As Decimal = 0
        Dim mSommaPagamentiBarcode As Decimal = 0
        Dim mCodiceCassa As String = String.Empty
        Dim mIdCliente As String = String.Empty
        Dim mUtente As String = String.Empty
        Dim mIdPrenotazione As String = String.Empty
        Dim mNote As String = String.Empty
        Dim mTabDescrizione As String = String.Empty
        Dim bolSplit As Boolean = False
        Dim vSdi_UID As String = String.Empty
        Dim vRT_Result As String = String.Empty

        dgGrid.RowTemplate.Height = 40
        dgGrid.Rows.Clear()
        ' The INNER JOIN drops a document with no items, leaving the grid empty. The LEFT JOINs
        ' keep rows that have no table or user, giving empty CodiceTavolo or Utente.
        oTable = getDataTable("SELECT Documenti.id_sys, Documenti_Item.id_sys AS id_item, Documenti.id_cli, Documenti.id_pre, Documenti.id_cassa, Documenti.TipoDocumento, " _
         & "Documenti.numero,  " _
         & "Documenti.id_tav, Documenti.ora, Documenti.totale, Documenti_Item.Articolo, Documenti_Item.Quantita, Documenti_Item.Prezzo, Documenti_Item.Importo, " _
         & "Documenti_Item.id_art, Documenti_Item.Variante, " _
         & "Documenti.data, Tavoli.Codice AS CodiceTavolo, Documenti.Note, " _
         & "Utenti.Utente, Documenti.sdi_data, Documenti.sdi_stato, Documenti.sdi_uuid, Documenti.SplitPayment, Documenti.ecr_result " _
         & "FROM Documenti " _
         & "INNER JOIN  Documenti_Item On Documenti.id_sys = Documenti_Item.id_rif " _
         & " LEFT JOIN Tavoli On Documenti.id_tav = Tavoli.id_sys " _
         & " LEFT JOIN Utenti On Documenti.id_usr = Utenti.id_sys " _
         & " WHERE Documenti.id_sys='" & m_Id_DOC & "'", "Table", Nothing, True)

        For Each oRow As DataRow In oTable.Rows
            ' Dettaglio Cassa
            mCodiceCassa = "#" & oRow("id_cassa")
            mIdCliente = oRow("id_cli").ToString
            mUtente = oRow("utente").ToString.ToUpper
            mIdPrenotazione = oRow("id_pre").ToString
            vSdi_UID = oRow("sdi_uuid").ToString
            mNote = oRow("note").ToString
            vRT_Result = oRow("ecr_result").ToString

            ' Unknown type codes leave the header description empty. For "FAC" the note stands in
            ' for the number and no time is shown.
            m_Tipo_DOC = oRow("TipoDocumento")
            If m_Tipo_DOC = "SCO" Then mTabDescrizione = "Scontrino n. " & oRow("Numero") & " del " & oRow("Data") & " ora " & oRow("Ora")
            If m_Tipo_DOC = "FAT" Then mTabDescrizione = "Fattura Vendita n. " & oRow("Numero") & " del " & oRow("Data") & " ora " & oRow("Ora")
            If m_Tipo_DOC = "FAC" Then mTabDescrizione = "Fattura Acquisto n. " & mNote & " del " & oRow("Data")
            If m_Tipo_DOC = "RIC" Then mTabDescrizione = "Ricevuta n. " & oRow("Numero") & " del " & oRow("Data") & " ora " & oRow("Ora")
            If m_Tipo_DOC = "TIC" Then mTabDescrizione = "Training n. " & oRow("Numero") & " del " & oRow("Data") & " ora " & oRow("Ora")
            If m_Tipo_DOC = "DIV" Then mTabDescrizione = "Div Conti n. " & oRow("Numero") & " del " & oRow("Data") & " ora " & oRow("Ora")
            If m_Tipo_DOC = "SOS" Then mTabDescrizione = "Sospeso n. " & oRow("Numero") & " del " & oRow("Data") & " ora " & oRow("Ora")
            If m_Tipo_DOC = "SCA" Then mTabDescrizione = "Scarico Magazzino n. " & oRow("Numero") & " del " & oRow("Data") & " ora " & oRow("Ora")


            ' With a table code, the label shows the table and the Tag holds its id. Otherwise it
            ' shows the register, and the Tag and the stored table are 0.
            If oRow("CodiceTavolo").ToString <> String.Empty Then
                lblTavolo.Text = "TAVOLO " & oRow("CodiceTavolo")
                lblTavolo.Tag = oRow("id_tav")
                nDocumentoTavolo = oRow("id_tav")
            Else
                lblTavolo.Text = "CASSA " & mCodiceCassa
                lblTavolo.Tag = 0
                nDocumentoTavolo = 0
            End If

            ' FormatCurrency returns text that is converted back to Decimal, so for example 12.5
            ' is kept as 12.50.
            nDocumentoTotale = FormatCurrency(oRow("Totale"), 2)
            nDocumentoData = oRow("Data")
            nDocumentoNumero = oRow("Numero").ToString

            ' Set only while the grid is still empty, that is, on the first item. The column
            ' headers carry the description and the total.
            If dgGrid.Rows.Count = 0 Then
                dgGrid.Columns("Descrizione").HeaderText = mTabDescrizione.ToUpper
                dgGrid.Columns("Importo").HeaderText = FormatCurrency(nDocumentoTotale, 2)
            End If

            ' Dettaglio Documento
            If oRow("id_art") > 0 Then
                ' Article lines show "quantity X name" in bold and also fill the third and fourth
                ' columns with the document id and the item id.
                intIndex = dgGrid.Rows.Add(oRow("Quantita") & " X " & oRow("Articolo").ToString.ToUpper, oRow("Importo"), oRow("id_sys"), oRow("id_item"))
                dgGrid.Rows(intIndex).Cells("Descrizione").Style.Font = New Font("Verdana", 9, FontStyle.Bold)
            Else
                ' For purchase invoices, every non-article line keeps its quantity.
                If m_Tipo_DOC = "FAC" Then
                    intIndex = dgGrid.Rows.Add(oRow("Quantita") & " X " & oRow("Articolo").ToString.ToUpper, oRow("Importo"))
                Else
                    ' A non-article line with a positive amount shows its quantity. Zero or
                    ' negative lines are indented three spaces with no quantity.
                    If oRow("id_art") = 0 And oRow("Importo") > 0 Then
                        intIndex = dgGrid.Rows.Add(oRow("Quantita") & " X " & oRow("Articolo").ToString.ToUpper, oRow("Importo"))
                    Else
                        intIndex = dgGrid.Rows.Add("   " & oRow("Articolo").ToString.ToUpper, oRow("Importo"))
                    End If
                End If
            End If

            ' Amounts of zero are hidden by painting them transparent, including when the row is
            ' selected.
            If dgGrid.Rows(intIndex).Cells("Importo").Value = 0 Then
                dgGrid.Rows(intIndex).Cells("Importo").Style.ForeColor = Color.Transparent
                dgGrid.Rows(intIndex).Cells("Importo").Style.SelectionForeColor = Color.Transparent
            End If

            ' The order matters. Negative rows turn red, "MANCIA" overrides that with blue, and a
            ' positive non-article line overrides with grey.
            If oRow("Importo") < 0 Then dgGrid.Rows(intIndex).DefaultCellStyle.ForeColor = Color.FromArgb(192, 0, 0)
            If oRow("Articolo").ToString.ToUpper = "MANCIA" Then dgGrid.Rows(intIndex).DefaultCellStyle.ForeColor = Color.FromArgb(0, 0, 192)

            If oRow("Importo") > 0 And oRow("id_art") = 0 Then dgGrid.Rows(intIndex).DefaultCellStyle.ForeColor = Color.FromArgb(64, 64, 64)
            ' Taken from the last row, like the other header fields.
            bolSplit = oRow("SplitPayment")
        Next

        '###################################################################################################
        '
        '   ESTRAZIONE RIEPILOGO PAGAMENTO SENZA BARCODE - SOLO DESCRIZIONE IN CRUDO
        '
        '
        oTable = getDataTable("SELECT Documenti_Pagamenti.* " _
         & "FROM Documenti_Pagamenti " _
         & "WHERE Documenti_Pagamenti.id_doc='" & m_Id_DOC & "' AND Documenti_Pagamenti.Ticket=0 " _
         & "ORDER BY Documenti_Pagamenti.Importo, Documenti_Pagamenti.id_sys", "Table", Nothing, True)
        ' Spazio 
        intIndex = dgGrid.Rows.Add
        'SEPARATORE
        intIndex = dgGrid.Rows.Add
        ' Follows a blank row: an 8-pixel band in the separator colour between the items and the
        ' payments.
        dgGrid.Rows(intIndex).Height = 8
        dgGrid.Rows(intIndex).Cells("Descrizione").Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgGrid.Rows(intIndex).DefaultCellStyle.BackColor = m_grid_separator_backcolor
        ' Cash payments (Ticket=0) are ordered by amount then id and added up for the change
        ' check.
        For Each oRow As DataRow In oTable.Rows
            mSommaPagamenti += oRow("Importo")
            intIndex = dgGrid.Rows.Add(getPagamento(oRow("CodicePagamento").ToString).ToUpper, oRow("Importo"))
        Next

        ' Change appears only when cash exceeds the total. For example, a total of 18.50 paid with
        ' 20 adds RESTO -1.50 in red.
        If mSommaPagamenti > nDocumentoTotale Then
            intIndex = dgGrid.Rows.Add("RESTO", -FormatCurrency(mSommaPagamenti - nDocumentoTotale, 2))
            dgGrid.Rows(intIndex).DefaultCellStyle.ForeColor = Color.FromArgb(192, 0, 0)
        End If

        '###################################################################################################
        '
        '   ESTRAZIONE RIEPILOGO PAGAMENTO CON BARCODE - DETTAGLIO RIGA SINGOLA 1 X EURO
        '
        '
        oTable = getDataTable("SELECT Documenti_Pagamenti.* " _
        & "FROM Documenti_Pagamenti " _
        & "WHERE Documenti_Pagamenti.id_doc='" & m_Id_DOC & "' AND Documenti_Pagamenti.Ticket=1", "Table", Nothing, True)
        'SEPARATORE
        If oTable.Rows.Count > 0 Then
            ' The ticket section, a blank row plus a centred title, is added only when barcode
            ' payments exist.
            intIndex = dgGrid.Rows.Add
            intIndex = dgGrid.Rows.Add("             ***RIEPILOGO TICKET***")
            dgGrid.Rows(intIndex).DefaultCellStyle.BackColor = m_grid_separator_backcolor
            dgGrid.Rows(intIndex).Cells("Descrizione").Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            For Each oRow As DataRow In oTable.Rows
                ' TicketQnt text times the amount gives the line value. For example, 3 tickets of
                ' 5.29 give 15.87.
                mSommaPagamentiBarcode += (oRow("TicketQnt").ToString * oRow("Importo"))
                dgGrid.Rows.Add(oRow("TicketQnt").ToString & " X " & oRow("CodicePagamento").ToString.ToUpper.ToUpper, (oRow("TicketQnt").ToString * oRow("Importo")))
            Next
        End If
        ' Barcode change is checked against the total on its own, apart from the cash sum. For
        ' example, tickets worth 20 against 18.50 add -1.50.
        If mSommaPagamentiBarcode > nDocumentoTotale Then
            intIndex = dgGrid.Rows.Add("1 X RESTO BARCODE", -FormatCurrency(mSommaPagamentiBarcode - nDocumentoTotale, 2))
            dgGrid.Rows(intIndex).DefaultCellStyle.ForeColor = Color.FromArgb(192, 0, 0)
        End If
        '###################################################################################################
        If bolSplit = True Then
            ' A blank row followed by a split-payment notice.
            intIndex = dgGrid.Rows.Add
            intIndex = dgGrid.Rows.Add("FATTURA IN SPLIT PAYMENT")
        End If

        ' Val turns an empty or non-numeric id into 0, which skips the footer. Sales types look up
        ' the customer name, "FAC" shows the raw id as supplier, and the other types show nothing.
        If Val(mIdCliente) > 0 Then
            If m_Tipo_DOC = "FAT" Or m_Tipo_DOC = "RIC" Or m_Tipo_DOC = "SCO" Or m_Tipo_DOC = "SOS" Then
                intIndex = dgGrid.Rows.Add("CLIENTE: " & getCliente(CInt(mIdCliente)))
            End If
            If m_Tipo_DOC = "FAC" Then
                intIndex = dgGrid.Rows.Add("FORNITORE: " & mIdCliente)
            End If

        End If
        If mNote <> String.Empty Then
            intIndex = dgGrid.Rows.Add
            intIndex = dgGrid.Rows.Add("NOTE: " & mNote)
        End If

        ' Expects four ";"-separated fields, with the last two printed as four-digit numbers:
        ' "A;B;12;7" gives "RT: A - B | 0012 - 0007". If a conversion fails, the error is
        ' swallowed after the blank row has already been added.
        If vRT_Result <> String.Empty Then
            Try
                Dim vData() As String = Split(vRT_Result, ";")
                If vData.Length = 4 Then
                    intIndex = dgGrid.Rows.Add
                    intIndex = dgGrid.Rows.Add("RT: " & vData(0) & " - " & vData(1) & " | " & Format(CInt(vData(2)), "0000") & " - " & Format(CInt(vData(3)), "0000"))
                End If
            Catch ex As Exception

            End Try
        End If

        If mUtente <> String.Empty Then
            intIndex = dgGrid.Rows.Add
            intIndex = dgGrid.Rows.Add("UTENTE: " & mUtente)
        End If

        ' The title names the register only when one was recorded.
        If mCodiceCassa <> "#0" Then
            lblTitolo.Text = "DETTAGLIO DOCUMENTO " & mCodiceCassa
        Else
            lblTitolo.Text = "DETTAGLIO DOCUMENTO"
        End If

        ' Only purchase invoices get rows resized to their content. All other rows keep the
        ' 40-pixel template height.
        If m_Tipo_DOC = "FAC" Then dgGrid.AutoResizeRows()
        oTable.Dispose()
        dgGrid.ClearSelection()
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChiudi.Click
        ' Turns oDialogEdit into the form's result, which closes a modal form.
        If oDialogEdit = Windows.Forms.DialogResult.OK Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub
    Private Sub btnDateUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDateUp.Click
        ' Apre il DOC successivo
        Dim oTable As DataTable = getDataTable("SELECT TOP 1 id_sys  FROM Documenti WHERE  id_sys>" & m_Id_DOC & " AND Documenti.tipoDocumento<>'TIC' ORDER BY id_sys", "Table", Nothing, True)

        ' At the last document, the current view is kept and a message is shown.
        If oTable.Rows.Count > 0 Then
            m_Id_DOC = oTable.Rows(0).Item("id_sys")
            CompilaGrid()
            ' The report row index is lowered by one to match the next document.
            If m_row_index_doc <> -1 Then
                SelezionaRigaReportDocument(m_row_index_doc - 1)
            End If
        Else
            MsgBoxExt("Attenzione, non ci sono documenti da visualizzare!", True, True, False, Nothing, False, False)
        End If
        oTable.Dispose()
    End Sub

    Private Sub btnDateDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDateDown.Click
        ' Apre il DOC precedente
        Dim oTable As DataTable = getDataTable("SELECT TOP 1 id_sys  FROM Documenti WHERE id_sys<" & m_Id_DOC & " AND Documenti.tipoDocumento<>'TIC' ORDER BY id_sys DESC", "Table", Nothing, True)

        If oTable.Rows.Count > 0 Then
            m_Id_DOC = oTable.Rows(0).Item("id_sys")
            CompilaGrid()
            ' The report row index is raised by one to match the previous document.
            If m_row_index_doc <> -1 Then
                SelezionaRigaReportDocument(m_row_index_doc + 1)
            End If
        Else
            MsgBoxExt("Attenzione, non ci sono documenti da visualizzare!", True, True, False, Nothing, False, False)
        End If
        oTable.Dispose()
    End Sub

    Private Sub SelezionaRigaReportDocument(ByVal row_index As Integer)
        Try
            ' The index is stored before selecting, so it changes even when the row does not
            ' exist. The resulting exception is swallowed.
            m_row_index_doc = row_index
            frmReportDocumenti.dgDati.Rows(row_index).Selected = True
            frmReportDocumenti.dgDati.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnReport_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Opens the report form's default instance modally and disposes it once it closes.
        frmReportDocumenti.ShowDialog()
        frmReportDocumenti.Dispose()
    End Sub

End Class
