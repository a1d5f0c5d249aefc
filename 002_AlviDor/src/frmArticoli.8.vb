' Handlers and helpers of the article form cover several jobs. Edited rows of the variants grid
' are saved to the categorie_varianti table, a Code 39 barcode image is built for the article,
' articles are imported from an Excel sheet, allergens are edited in a dialog, and sync parameters
' are assembled from the form fields. The variant save runs from RowValidating, or from RowLeave
' through the shared m_RigaModificata field, which CellValueChanged sets and the save clears. The
' Excel import first reads the sheet into a DataTable through getArticoliFromFileExcel and then
' inserts one articoli row per DataTable row. The article ID in txtID and the shared connDB
' connection tie all the database work to the current article.
Imports System.IO

Partial Public Class frmArticoli
    Inherits System.Windows.Forms.Form

    Private Sub dgVarianti_RowValidating(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgVarianti.RowValidating
        Dim objClsDB As New clsSqlDB
        Dim strMsg As String = String.Empty
        Dim l_ID_var As String = String.Empty

        ' The row is skipped only when the grid reports no pending edit and the user has not
        ' changed a cell of this grid since the last save. Because And evaluates both sides, the
        ' field check runs even when the row is dirty. Clearing the field right away means one
        ' change leads to one save, whichever event gets here first.
        If dgVarianti.IsCurrentRowDirty = False And m_RigaModificata IsNot dgVarianti Then Exit Sub
        m_RigaModificata = Nothing

        ' A row without a variant name is not saved. Setting e.Cancel keeps the user on the row in
        ' RowValidating.
        If dgVarianti("Variante", e.RowIndex).Value = Nothing Then
            strMsg = "Attenzione, inserire una variante."
            frmMsgBox.lblText.Text = strMsg
            frmMsgBox.ShowDialog()
            e.Cancel = True
            Exit Sub
        End If

        ' An empty or non-numeric price becomes a currency-formatted zero with two decimals. A
        ' numeric price is reformatted with the regional default number of decimals (-1), so the
        ' cell always holds currency text before it is stored.
        If dgVarianti("PrezzoVariante", e.RowIndex).Value = Nothing Then
            dgVarianti("PrezzoVariante", e.RowIndex).Value = FormatCurrency("0", 2)
        Else
            If Not IsNumeric(dgVarianti("PrezzoVariante", e.RowIndex).Value) Then
                dgVarianti("PrezzoVariante", e.RowIndex).Value = FormatCurrency("0", 2)
            Else
                dgVarianti("PrezzoVariante", e.RowIndex).Value = FormatCurrency(dgVarianti("PrezzoVariante", e.RowIndex).Value, -1)
            End If
        End If
        'prezzo_meno

        If dgVarianti("Prezzo_Meno", e.RowIndex).Value = Nothing Then
            dgVarianti("Prezzo_Meno", e.RowIndex).Value = FormatCurrency("0", 2)
        Else
            If Not IsNumeric(dgVarianti("Prezzo_Meno", e.RowIndex).Value) Then
                dgVarianti("Prezzo_Meno", e.RowIndex).Value = FormatCurrency("0", 2)
            Else
                dgVarianti("Prezzo_Meno", e.RowIndex).Value = FormatCurrency(dgVarianti("Prezzo_Meno", e.RowIndex).Value, -1)
            End If
        End If

        ' The edit is committed before the values are read, so that the formatted cell values are
        ' the ones passed to sqlSetField.
        dgVarianti.EndEdit(e.RowIndex)

        ' id_var holds the database id of the variant. A value of 0 marks a row that has not been
        ' inserted yet.
        l_ID_var = dgVarianti(dgVarianti.Columns("id_var").Index, e.RowIndex).Value

        objClsDB.sqlConnection = connDB
        objClsDB.sqlTable = "categorie_varianti"
        ' Variants saved here belong to the article, not to a category, so id_cat is stored as 0
        ' and id_art comes from the form's article ID.
        objClsDB.sqlSetField("id_cat", 0, clsSqlDB.sqlTipoDati.Numerico)
        objClsDB.sqlSetField("id_art", Val(txtID.Text), clsSqlDB.sqlTipoDati.Numerico)
        Dim tipo As String = String.Empty
        ' The grid text is mapped to a one-letter stored code: "+/-" becomes "A" and "Nota"
        ' becomes "N", while "+" and "-" are kept as they are. Any other text leaves tipo empty.
        If dgVarianti("TipoVariante", e.RowIndex).Value = "+/-" Then tipo = "A"
        If dgVarianti("TipoVariante", e.RowIndex).Value = "+" Then tipo = "+"
        If dgVarianti("TipoVariante", e.RowIndex).Value = "-" Then tipo = "-"
        If dgVarianti("TipoVariante", e.RowIndex).Value = "Nota" Then tipo = "N"
        objClsDB.sqlSetField("tipo", tipo, clsSqlDB.sqlTipoDati.Testo)
        objClsDB.sqlSetField("descrizione", dgVarianti("Variante", e.RowIndex).Value.ToString.ToUpper, clsSqlDB.sqlTipoDati.Testo)
        objClsDB.sqlSetField("prezzo", dgVarianti("PrezzoVariante", e.RowIndex).Value, clsSqlDB.sqlTipoDati.Numerico)
        objClsDB.sqlSetField("prezzo_meno", dgVarianti("Prezzo_Meno", e.RowIndex).Value, clsSqlDB.sqlTipoDati.Numerico)


        ' New rows are inserted with a code made of the article ID and the row index. For example,
        ' article 12 at row 3 gets "12-3". The new id is written back into id_var, so the next
        ' save of the same row takes the update branch on id_sys.
        If l_ID_var = 0 Then
            objClsDB.sqlSetField("codice", Val(txtID.Text) & "-" & e.RowIndex, clsSqlDB.sqlTipoDati.Testo)
            objClsDB.sqlInsert()

            dgVarianti(dgVarianti.Columns("id_var").Index, e.RowIndex).Value = objClsDB.sqlID
        Else
            objClsDB.sqlSetWhere("id_sys", l_ID_var, clsSqlDB.sqlTipoDati.Numerico)
            objClsDB.sqlUpdate()
        End If

        ' Database errors are only shown to the user. The grid keeps the values already written
        ' into it.
        If objClsDB.sqlErrorNumber <> 0 Then
            MsgBox(objClsDB.sqlErrorDescription, vbCritical)
        End If

    End Sub

    ' Mono raises no RowValidating and keeps no dirty row state: the grid whose row the user
    ' changed is kept here, and the row is validated when it is left (after the cell is committed).
    Private m_RigaModificata As DataGridView

    ''' <summary>
    ''' A change is recorded only while a cell is in edit mode. Values set from code outside an edit
    ''' therefore do not mark the grid as needing a save.
    ''' </summary>
    Private Sub dgRiga_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgVarianti.CellValueChanged, dgBarcode.CellValueChanged
        If sender.IsCurrentCellInEditMode Then m_RigaModificata = sender
    End Sub

    ''' <summary>
    ''' Only the grid recorded in m_RigaModificata is validated. The handler builds its own cancel
    ''' arguments from the cell being left and calls that grid's validating method directly.
    ''' </summary>
    Private Sub dgRiga_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgVarianti.RowLeave, dgBarcode.RowLeave
        If m_RigaModificata IsNot sender Then Exit Sub
        Dim args As New DataGridViewCellCancelEventArgs(e.ColumnIndex, e.RowIndex)
        If sender Is dgVarianti Then dgVarianti_RowValidating(sender, args) Else dgBarcode_RowValidating(sender, args)
    End Sub

    Private Sub btnGeneraBarcode_Click(sender As Object, e As EventArgs) Handles btnGeneraBarcode.Click
        ' Errors from this point on are ignored and execution continues with the next statement.
        On Error Resume Next

        ' An article without an ID has not been saved yet, so no barcode can be derived from it.
        If txtID.Text = String.Empty Then
            MsgBoxExt("Attenzione, salvare prima l'articolo!", False, False, False, Nothing, False, False)
            Exit Sub
        End If

        If txtBarcode.Text = String.Empty Then
            If MsgBoxExt("Attenzione, vuoi generare un barcode?", False, False, False, Nothing, False, False) = Windows.Forms.DialogResult.OK Then
                ' The barcode is built from the year and the padded article ID. Mid starting at
                ' character 3 of a four-digit year keeps its last two digits, and the ID is padded
                ' to six digits. For example, ID 57 gives the two year digits followed by
                ' "000057". The new barcode is also written to the Articoli row straight away.
                txtBarcode.Text = Mid(Today().Year.ToString, 3, 3) & Format(Val(txtID.Text), "000000")
                ExecuteQuery("UPDATE Articoli SET Barcode='" & txtBarcode.Text & "' WHERE id_sys=" & Val(txtID.Text), True, Nothing)
            Else
                Exit Sub
            End If
        End If

        ' The image is saved as a BMP named after the barcode in the temporary folder.
        ' Process.Start then opens it with the shell's default program for that file type.
        Dim path_file As String = m_Local_Dir_Temp & txtBarcode.Text & ".bmp"
        Dim writer As New ZXing.BarcodeWriter
        writer.Format = ZXing.BarcodeFormat.CODE_39
        Dim result = writer.Write(txtBarcode.Text)
        result.Save(path_file)
        Process.Start(path_file)
    End Sub

    Private Sub ImportExcelArticoli()
        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()

        ' A Nothing result means either no file was chosen or reading failed, and in both cases
        ' nothing is imported.
        Dim dtArticoli As DataTable = getArticoliFromFileExcel()
        If dtArticoli Is Nothing Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' Each sheet row becomes a new articoli record. Most fields get fixed defaults: unit PZ,
        ' VAT 10, stock management on, visible, fiscal department 1 and the note "IMPORT FILE
        ' EXCEL". The same name is copied into every language column.
        For Each Row As DataRow In dtArticoli.Rows
            Dim objClsDB As clsSqlDB
            objClsDB = New clsSqlDB
            objClsDB.sqlConnection = connDB

            objClsDB.sqlTable = "articoli"

            objClsDB.sqlSetField("codice", Row("CodiceArticolo"), clsSqlDB.sqlTipoDati.Testo)
            objClsDB.sqlSetField("barcode", Row("Barcode"), clsSqlDB.sqlTipoDati.Testo)
            objClsDB.sqlSetField("CodiceFornitore", "", clsSqlDB.sqlTipoDati.Testo)
            objClsDB.sqlSetField("posizione", "0", clsSqlDB.sqlTipoDati.Numerico)

            objClsDB.sqlSetField("articolo", Row("Articolo"), clsSqlDB.sqlTipoDati.Testo)
            objClsDB.sqlSetField("articolo_en", Row("Articolo"), clsSqlDB.sqlTipoDati.Testo)
            objClsDB.sqlSetField("articolo_de", Row("Articolo"), clsSqlDB.sqlTipoDati.Testo)
            objClsDB.sqlSetField("articolo_fr", Row("Articolo"), clsSqlDB.sqlTipoDati.Testo)
            objClsDB.sqlSetField("articolo_es", Row("Articolo"), clsSqlDB.sqlTipoDati.Testo)
            objClsDB.sqlSetField("descrizione", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            objClsDB.sqlSetField("descrizione_en", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            objClsDB.sqlSetField("descrizione_de", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            objClsDB.sqlSetField("descrizione_fr", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            objClsDB.sqlSetField("descrizione_es", String.Empty, clsSqlDB.sqlTipoDati.Testo)

            objClsDB.sqlSetField("Um", "PZ", clsSqlDB.sqlTipoDati.Testo)

            ' DataRow column lookup ignores case, so "IdSottocategoria" matches the
            ' "IdSottoCategoria" column added by the reader. The subcategory row supplies the
            ' parent category id (id_rif) and the upper-cased category name. When no category row
            ' matches, 0 and an empty name are stored.
            objClsDB.sqlSetField("id_sca", Row("IdSottocategoria"), clsSqlDB.sqlTipoDati.Numerico)
            Dim objData1 As DataTable = getDataTable("SELECT * FROM Categorie WHERE id_sys='" & Val(Row("IdSottocategoria")) & "'", "Table", Nothing, True)
            If objData1.Rows.Count > 0 Then
                objClsDB.sqlSetField("id_cat", objData1.Rows(0).Item("id_rif").ToString, clsSqlDB.sqlTipoDati.Numerico)
                objClsDB.sqlSetField("Categoria", objData1.Rows(0).Item("descrizione").ToString.ToUpper, clsSqlDB.sqlTipoDati.Testo)
            Else
                objClsDB.sqlSetField("id_cat", 0, clsSqlDB.sqlTipoDati.Numerico)
                objClsDB.sqlSetField("Categoria", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            End If

            objClsDB.sqlSetField("GestioneMagazzino", 1, clsSqlDB.sqlTipoDati.Numerico)
            objClsDB.sqlSetField("iva", 10, clsSqlDB.sqlTipoDati.Numerico)
            objClsDB.sqlSetField("ivaA", 10, clsSqlDB.sqlTipoDati.Numerico)
            objClsDB.sqlSetField("prezzoA", 0, clsSqlDB.sqlTipoDati.Numerico)

            ' Dots in the price are replaced with commas before the value is passed as numeric, so
            ' "12.50" becomes "12,50". The same price is stored in all five price lists.
            Dim prezzo As String = Replace(Row("PrezzoVendita"), ".", ",")
            objClsDB.sqlSetField("Listino1", prezzo, clsSqlDB.sqlTipoDati.Numerico)
            objClsDB.sqlSetField("Listino2", prezzo, clsSqlDB.sqlTipoDati.Numerico)
            objClsDB.sqlSetField("Listino3", prezzo, clsSqlDB.sqlTipoDati.Numerico)
            objClsDB.sqlSetField("Listino4", prezzo, clsSqlDB.sqlTipoDati.Numerico)
            objClsDB.sqlSetField("Listino5", prezzo, clsSqlDB.sqlTipoDati.Numerico)

            objClsDB.sqlSetField("visibile", True, clsSqlDB.sqlTipoDati.Booleano)
            objClsDB.sqlSetField("visibile_cliente", True, clsSqlDB.sqlTipoDati.Booleano)
            objClsDB.sqlSetField("richiedi_quantita", 0, clsSqlDB.sqlTipoDati.Numerico)

            objClsDB.sqlSetField("QntScortaMinima", 0, clsSqlDB.sqlTipoDati.Numerico)
            objClsDB.sqlSetField("reparto_fiscale", 1, clsSqlDB.sqlTipoDati.Numerico)

            objClsDB.sqlSetField("MenuGiorno", 0, clsSqlDB.sqlTipoDati.Numerico)
            objClsDB.sqlSetField("MenuGiornoPrezzoFisso", 0, clsSqlDB.sqlTipoDati.Numerico)

            objClsDB.sqlSetField("DataModifica", Today, clsSqlDB.sqlTipoDati.DataOra)

            objClsDB.sqlSetField("Note", "IMPORT FILE EXCEL", clsSqlDB.sqlTipoDati.Testo)
            objClsDB.sqlSetField("Disponibilita", 0, clsSqlDB.sqlTipoDati.Numerico)

            ' The reader always fills IdFornitore with "0", so imported articles get supplier 0.
            Dim l_id_for As Long = Row("IdFornitore")
            objClsDB.sqlSetField("id_for", l_id_for, clsSqlDB.sqlTipoDati.Numerico)

            Dim id_sys As Long = 0

            If id_sys > 0 Then
                objClsDB.sqlSetWhere("id_sys", id_sys, clsSqlDB.sqlTipoDati.Testo)
                objClsDB.sqlUpdate()
            Else
                objClsDB.sqlInsert()
            End If

            objClsDB = Nothing
        Next

        Me.Cursor = Cursors.Default
        MsgBox("Importazione Articoli eseguita con successo!", vbInformation)
    End Sub

    Public Function getArticoliFromFileExcel() As DataTable
        Dim OFD As OpenFileDialog = New OpenFileDialog() ' Creates a new Open File Dialog
        Dim xlsLocation As String = String.Empty
        Dim strPath As String = String.Empty
        Dim strFilename As String = String.Empty

        ' From here on, errors do not stop the method. The last error number is read after the
        ' loop, so that Excel can still be closed before the result is decided.
        On Error Resume Next

        OFD.Filter = "File Excel |*.xlsx;*.xls"
        OFD.ShowDialog(Me) ' The code '.filter filters files based in their extension. If you remove that code, you can view all files and select whatever you want.
        xlsLocation = OFD.FileName ' The selected filepath is stored in xlsLocation as string.
        OFD.Dispose()
        ' Cancelling the dialog leaves FileName empty, and the method then returns Nothing.
        If xlsLocation = String.Empty Then Return Nothing

        Dim dt As New DataTable("Dati")

        dt.Columns.Add("IdSottoCategoria")
        dt.Columns.Add("IdFornitore")
        dt.Columns.Add("CodiceArticolo")
        dt.Columns.Add("Articolo")
        dt.Columns.Add("PrezzoEcommerce")
        dt.Columns.Add("PrezzoVendita")

        dt.Columns.Add("Barcode")

        ' Excel is started through late-bound COM automation, so the machine must have Excel
        ' installed. The data is read from the worksheet named "Sheet1".
        Dim MyApp = CreateObject("Excel.Application")
        Dim oXlDoc = MyApp.Workbooks.Open(xlsLocation, , False) 'Opens the excel and allow to write as well.
        Dim oSheet = oXlDoc.Worksheets("Sheet1") 'Opens the Sheet to read.

        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()

        ' Row 1 is treated as the header, and data rows run from row 2 to the row count of the
        ' sheet's used range.
        Dim lastRow As Integer = oSheet.UsedRange.Rows.Count
        Dim IntStartRecord As Integer = 2
        For index = IntStartRecord To lastRow


            Dim IdSottoCategoria As String = String.Empty
            Dim IdFornitore As String = String.Empty
            Dim CodiceArticolo As String = String.Empty
            Dim Articolo As String = String.Empty
            Dim PrezzoEcommerce As String = String.Empty
            Dim PrezzoVendita As String = String.Empty
            Dim Barcode As String = String.Empty

            Dim Id_article As String = String.Empty
            Dim Regular_Price As String = String.Empty
            Dim Categoria As String = String.Empty
            Dim Stock As String = String.Empty
            Dim Quantity As String = String.Empty
            Dim UnitaMisura As String = String.Empty


            Articolo = oSheet.Range("C" & index).Value
            Id_article = "0"
            Quantity = "0"
            Regular_Price = "0"
            UnitaMisura = "PZ"
            Stock = "0"

            IdSottoCategoria = oSheet.Range("N" & index).Value
            IdFornitore = "0"
            CodiceArticolo = oSheet.Range("B" & index).Value
            PrezzoEcommerce = oSheet.Range("M" & index).Value
            PrezzoVendita = oSheet.Range("M" & index).Value
            Barcode = oSheet.Range("I" & index).Value

            ' Non-numeric prices and subcategory ids are replaced with "0", so the later numeric
            ' fields always receive a number.
            If Not IsNumeric(PrezzoEcommerce) Then PrezzoEcommerce = "0"
            If Not IsNumeric(PrezzoVendita) Then PrezzoVendita = "0"

            If Not IsNumeric(IdSottoCategoria) Then IdSottoCategoria = "0"
            If Not IsNumeric(Categoria) Then Categoria = "0"

            dt.Rows.Add(IdSottoCategoria, IdFornitore, CodiceArticolo, Articolo, PrezzoEcommerce, PrezzoVendita, Barcode)
        Next index


        Dim errNumero As Integer = Err.Number
        Dim errDescrizione As String = Err.Description

        ' The workbook is closed without saving and Excel is quit before the COM objects are
        ' released. This keeps the Excel process from staying open after the import.
        oXlDoc.Close(False)
        MyApp.Quit()
        System.Runtime.InteropServices.Marshal.ReleaseComObject(oSheet)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(oXlDoc)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(MyApp)
        MyApp = Nothing
        oXlDoc = Nothing
        oSheet = Nothing
        ' Any error raised during the read discards the whole table, so that a partly read sheet
        ' is not imported.
        If errNumero <> 0 Then
            MsgBox(errDescrizione, vbCritical)
            Return Nothing
        End If
        Return dt

    End Function

    ''' <summary>
    ''' The current allergen text is passed to the dialog, and the edited text is copied back only
    ''' when the user confirms with OK.
    ''' </summary>
    Private Sub btnAllergeni_Click(sender As Object, e As EventArgs) Handles btnAllergeni.Click
        Dim fAll As New frmArticoliAllergeni

        fAll.m_allergeni = txtAllergeni.Text
        If fAll.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtAllergeni.Text = fAll.m_allergeni
        End If
        fAll.Dispose()
    End Sub

    Private Sub SyncArticolo()
        Dim result As Boolean = False
        Dim params As New Dictionary(Of String, Object)

        params.Add("id_categoria", cmbSottocategoria.SelectedValue)
        params.Add("tipo", "A")
        params.Add("codice", txtID.Text)

        Dim pos As Long = 0
        ' When the full description has a line break after its first character, it is split at the
        ' first break. The first line becomes articolo and the rest becomes descrizione. For
        ' example, "PIZZA" followed by CRLF and "Tomato" gives InStr 6, articolo "PIZZA" and
        ' descrizione "Tomato" starting at character 8. Otherwise the name field and the whole
        ' description are used as they are.
        If txtDescrizioneArticoloFull.Text.ToString.LastIndexOf(vbCrLf) <= 0 Then
            params.Add("articolo", txtArticolo.Text)
            params.Add("descrizione", txtDescrizioneArticoloFull.Text)
        Else
            pos = InStr(txtDescrizioneArticoloFull.Text, vbCrLf)
            params.Add("articolo", Mid(txtDescrizioneArticoloFull.Text, 1, pos - 1))
            params.Add("descrizione", Mid(txtDescrizioneArticoloFull.Text, pos + 2, txtDescrizioneArticoloFull.Text.ToString.Length - pos + 1))
        End If

        ' Price list 3 is sent as the base price, list 1 as the lunch price and list 2 as the
        ' dinner price.
        params.Add("prezzo", txtListino3.Text)
        params.Add("prezzo_pranzo", txtListino1.Text)
        params.Add("prezzo_cena", txtListino2.Text)
        params.Add("um", cmbUM.Text)
        params.Add("posizione", txtPosizione.Text)
        params.Add("stock", txtDisponibilità.Text)
        ' Index 2 of the article type combo is the one that sends richiesta_peso as 1.
        If cmbTipoArticolo.SelectedIndex = 2 Then
            params.Add("richiesta_peso", 1)
        Else
            params.Add("richiesta_peso", 0)
        End If
        params.Add("barcode", txtBarcode.Text)
        params.Add("logo_icon", getImageArticolo(txtID.Text))

        params.Add("log_import", "kiosk - " & Now.ToString.ToLower)
        ' The selected indexes of the two sync combos are sent as the delivery and digital menu
        ' values.
        params.Add("delivery", cmbSincroDeliveryTakeAway.SelectedIndex)
        params.Add("digital_menu", cmbSincroMenuKiosk.SelectedIndex)

        Dim stato As String = "A"
        params.Add("stato", stato)

        MsgBoxExt("Articolo sincronizzato - result: " & result, False, False, False, Nothing, False, False)
    End Sub

End Class
