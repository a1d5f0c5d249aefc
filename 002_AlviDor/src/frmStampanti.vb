Imports System.Data.SqlClient
Imports System.Drawing.Printing

Public Class frmStampanti
    'IN QUESTO MODULO VENGONO GESTITE LE STAMPANTI INSTALLATE
    Dim m_modified As Boolean = False

    ''' <summary>
    ''' Asks for confirmation only when there are unsaved edits; any answer other than OK keeps the
    ''' form open.
    ''' </summary>
    Private Sub btnChiudi_Click(sender As Object, e As EventArgs) Handles btnChiudi.Click
        If m_modified Then
            If MsgBoxExt("Attenzione, vuoi chiudere senza salvare?", False, False, False, Nothing, False, False) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Activated fires each time the form regains focus; the Static flag keeps its value between
    ''' calls, so formatting and row height are applied only the first time.
    ''' </summary>
    Private Sub frm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Static bActivated As Boolean

        If bActivated = False Then
            Call uiFormatForm(Me, True, False)

            dgStampanti.RowTemplate.Height = 60

            bActivated = True

        End If
    End Sub
    ''' <summary>
    ''' The order matters: the Stampante combo column must have its items before Compila adds rows
    ''' whose stampante value has to match one of them, or the grid raises DataError.
    ''' </summary>
    Private Sub frmStampanti_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        setLanguage()
        Call CompilaStampanti()
        Call Compila()

    End Sub

    Private Sub setLanguage()

    End Sub

    ''' <summary>
    ''' Builds the Stampante combo column list as a blank item, the installed printers, then the
    ''' "ESC/POS" item.
    ''' </summary>
    Private Sub CompilaStampanti()

        Dim nStampante As Integer = 0
        Dim sStampante As String = String.Empty
        Dim nStampanteTot As Integer = 0

        ' The blank item lets a row have no driver printer, which btnStampa_Click treats as a
        ' COM-port row.
        Stampante.Items.Add(String.Empty)

        ' InstalledPrinters is zero-based, so the 1..Count loop reads Item(n - 1); with no
        ' printers installed the loop is skipped and only the blank and ESC/POS items remain.
        nStampanteTot = PrinterSettings.InstalledPrinters.Count
        For nStampante = 1 To nStampanteTot
            sStampante = PrinterSettings.InstalledPrinters.Item(nStampante - 1)
            Stampante.Items.Add(sStampante)
        Next

        ' "ESC/POS" stands for no Windows printer; the save, check and test-print code compare
        ' against this exact text to choose network printing.
        Stampante.Items.Add("ESC/POS")

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the stampanti table, turning stored ids and indexes back into the
    ''' display text the combo columns expect.
    ''' </summary>
    Private Sub Compila()

        Dim nIndex As Integer = 0

        dgStampanti.Rows.Clear()

        Dim Tabella As DataTable = getDataTable("SELECT * FROM stampanti", "Table", Nothing, True)

        For Each dr As DataRow In Tabella.Rows

            nIndex = nIndex + 1

            Dim strStampaRiepilogativa As String = String.Empty

            ' The stored value is an index into the StampaRiepilogativa items, the reverse of
            ' getComboIndex at save; for example "2" selects the third item.
            If Not IsDBNull(dr("StampaRiepilogativa").ToString) Then
                strStampaRiepilogativa = StampaRiepilogativa.Items.Item(CInt(Val(dr("StampaRiepilogativa").ToString))).ToString
            End If

            ' The values must follow the grid's column order; the control printer is stored as an
            ' id and shown as a name through getNomeStampante, the reverse of getIdStampante at
            ' save.
            Dim idx As Integer = dgStampanti.Rows.Add(dr("id_sys").ToString, dr("reparto").ToString, dr("com").ToString, dr("stampante"), getNomeStampante(CLng(Val(dr("IdStampanteControllo").ToString))).ToString, dr("fontSize").ToString, strStampaRiepilogativa, dr("note").ToString, dr("ip").ToString)

            ' Rows whose IdDeviazione is above zero get a yellow id cell.
            If Val(dr("IdDeviazione").ToString) > 0 Then
                dgStampanti.Rows(idx).Cells("id_sys").Style.BackColor = Color.Yellow
                dgStampanti.Refresh()
            End If

        Next

        dgStampanti.ClearSelection()

        Tabella.Dispose()

    End Sub

    ''' <summary>
    ''' Walks the rows up to, but not including, the last one and asks each ESC/POS printer for its
    ''' status on port 9100; rows with other printers are not checked.
    ''' </summary>
    Private Sub CheckStampanti()

        Dim i As Integer = 0

        Me.Cursor = Cursors.WaitCursor

        For i = 0 To dgStampanti.Rows.Count - 2

            If Not dgStampanti("Stampante", i).Value Is Nothing Then

                If dgStampanti("Stampante", i).Value.ToString = "ESC/POS" Then

                    Dim Print As New clsPrint80mm

                    Print.m_esc_pos_ip = dgStampanti("Ip", i).Value.ToString
                    Print.m_esc_pos_port = 9100

                    If Not Print.escposSendGetStatus Then
                        ' A failed status check paints the id cell dark red (RGB 192, 0, 0),
                        ' distinct from the yellow used by Compila.
                        dgStampanti.Rows(i).Cells("id_sys").Style.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
                        dgStampanti.Refresh()
                    End If

                End If

            End If

        Next

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Reads the departments in name order into a DataTable bound to cmb, id_sys as value and
    ''' reparto as text. It also appends the same names to the StampanteControllo column between a
    ''' blank item and "Tutti i reparti".
    ''' </summary>
    Public Sub CompilaReparti(ByRef cmb As Object)

        Dim objCMD As New SqlCommand
        Dim sqlReader As SqlDataReader
        Dim objCONN As New SqlConnection
        Dim Table As New DataTable

        ' With Resume Next, any failing statement is skipped and the method carries on, so a
        ' failed connection leaves the lists partly filled.
        On Error Resume Next

        objCONN.ConnectionString = m_ConnectionString
        objCONN.Open()

        objCMD.Connection = objCONN
        objCMD.CommandText = "SELECT *  FROM stampanti ORDER BY reparto"
        sqlReader = objCMD.ExecuteReader

        Table.Columns.Add("id_sys")
        Table.Columns.Add("reparto")

        StampanteControllo.Items.Add(String.Empty)

        Do While sqlReader.Read()
            Table.LoadDataRow(New Object() {sqlReader("id_sys"), sqlReader("reparto")}, True)
            StampanteControllo.Items.Add(sqlReader("reparto"))
        Loop

        StampanteControllo.Items.Add("Tutti i reparti")

        cmb.DataSource = Table
        cmb.DisplayMember = "reparto"
        cmb.ValueMember = "id_sys"
        ' Leaves the bound combo with no department selected.
        cmb.SelectedIndex = -1

        sqlReader.Close()
        objCMD.Dispose()

        objCONN.Close()
        objCONN.Dispose()

    End Sub

    Private Sub tsbSalva_Click(sender As Object, e As EventArgs) Handles btnSalva.Click

        Dim nIndex As Integer = 0
        Dim objDatabase As clsSqlDB = New clsSqlDB
        Dim sKey As String = ""
        Dim sPort As String = ""
        Dim sPrinter As String = ""
        Dim sMsg As String = String.Empty

        ' Commits the cell being edited, so its value is part of the checks and the save.
        dgStampanti.EndEdit()

        ' The first pass only validates. One bad address on any ESC/POS row stops the save before
        ' any row is written. A Nothing address is replaced with "" so ToString can be called.
        For nIndex = 0 To dgStampanti.RowCount - 1
            If Not dgStampanti("Stampante", nIndex).Value Is Nothing Then
                If dgStampanti("Stampante", nIndex).Value.ToString = "ESC/POS" Then
                    If dgStampanti("Ip", nIndex).Value Is Nothing Then
                        dgStampanti("Ip", nIndex).Value = ""
                    End If
                    If Not getIpIsValid(dgStampanti("Ip", nIndex).Value.ToString) Then
                        MsgBoxExt("Attenzione, controlla indirizzo ip!", False, False, False, Nothing, False, False)
                        Exit Sub
                    End If
                End If
            End If
        Next

        ' nIndex runs from 1, and the rows are read as nIndex - 1, so nIndex is also the saved
        ' "numero": the first row gets 1. Stopping at RowCount - 1 leaves the last grid row out of
        ' the save.
        For nIndex = 1 To dgStampanti.RowCount - 1

            objDatabase = New clsSqlDB

            ' Val turns an empty or missing id into 0, which selects an insert below; any other id
            ' updates that record.
            sKey = Val(dgStampanti.Item(dgStampanti.Columns.Item("id_sys").Index, nIndex - 1).Value)
            sPort = dgStampanti.Item(dgStampanti.Columns.Item("PortaCom").Index, nIndex - 1).Value
            sPrinter = dgStampanti.Item(dgStampanti.Columns.Item("Stampante").Index, nIndex - 1).Value

            objDatabase.sqlConnection = connDB
            objDatabase.sqlTable = "stampanti"

            objDatabase.sqlSetField("numero", CStr(nIndex), clsSqlDB.sqlTipoDati.Numerico)
            objDatabase.sqlSetField("reparto", dgStampanti.Item(dgStampanti.Columns.Item("Reparto").Index, nIndex - 1).Value, clsSqlDB.sqlTipoDati.Testo)
            objDatabase.sqlSetField("stampante", sPrinter, clsSqlDB.sqlTipoDati.Testo)
            objDatabase.sqlSetField("IdStampanteControllo", getIdStampante(dgStampanti("StampanteControllo", nIndex - 1).Value), clsSqlDB.sqlTipoDati.Numerico)
            objDatabase.sqlSetField("com", sPort, clsSqlDB.sqlTipoDati.Testo)
            objDatabase.sqlSetField("ip", dgStampanti.Item(dgStampanti.Columns.Item("Ip").Index, nIndex - 1).Value, clsSqlDB.sqlTipoDati.Testo)
            ' A font size of 0 or non-numeric text is replaced with "10" in the grid itself, then
            ' saved.
            If Val(dgStampanti.Item(dgStampanti.Columns.Item("FontSize").Index, nIndex - 1).Value) = 0 Then
                dgStampanti.Item(dgStampanti.Columns.Item("FontSize").Index, nIndex - 1).Value = "10"
            End If
            objDatabase.sqlSetField("fontsize", dgStampanti.Item(dgStampanti.Columns.Item("FontSize").Index, nIndex - 1).Value, clsSqlDB.sqlTipoDati.Testo)
            ' The summary option is saved as the position of the chosen item, or 0 when the text
            ' is not found.
            objDatabase.sqlSetField("StampaRiepilogativa", getComboIndex(dgStampanti("StampaRiepilogativa", nIndex - 1).Value), clsSqlDB.sqlTipoDati.Numerico)
            objDatabase.sqlSetField("Note", dgStampanti.Item(dgStampanti.Columns.Item("Note").Index, nIndex - 1).Value, clsSqlDB.sqlTipoDati.Testo)

            If sKey = 0 Then
                objDatabase.sqlInsert()
            Else
                objDatabase.sqlSetWhere("id_sys", sKey, clsSqlDB.sqlTipoDati.Numerico)
                objDatabase.sqlUpdate()
            End If

            ' The sqlID value is written back into the id cell, and the next save reads that cell
            ' as the key.
            dgStampanti.Item(dgStampanti.Columns.Item("id_sys").Index, nIndex - 1).Value = objDatabase.sqlID

            ' Checked after each row, so on an error the earlier rows stay written, the loop stops
            ' and m_modified stays True.
            If objDatabase.sqlErrorNumber <> 0 Then
                MsgBox(objDatabase.sqlErrorDescription, MsgBoxStyle.Critical)
                Exit Sub
            End If

        Next

        m_modified = False

        sMsg = "Salvataggio effettuato con successo"

        MsgBoxExt(sMsg, False, False, False, Nothing, False, False)

    End Sub
    ''' <summary>
    ''' Searches the StampaRiepilogativa items by text. An empty or unknown value returns 0, the
    ''' same as the first item.
    ''' </summary>
    Private Function getComboIndex(ByVal sValue As String) As Integer
        Dim nIndex As Integer = 0

        For nIndex = 0 To StampaRiepilogativa.Items.Count - 1
            If StampaRiepilogativa.Items.Item(nIndex).ToString = sValue Then
                Return nIndex
            End If
        Next
        Return 0
    End Function
    ''' <summary>
    ''' Deletes the row of the first selected cell.
    ''' </summary>
    Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles btnElimina.Click

        Dim KeyNum As String = ""
        Dim nRowIndex As Integer = 0
        Dim sTemp As String = String.Empty

        If dgStampanti.SelectedCells.Count = 0 Then
            Exit Sub
        End If

        nRowIndex = dgStampanti.SelectedCells.Item(0).RowIndex

        KeyNum = dgStampanti.Item("id_sys", nRowIndex).Value

        ' Rows with a positive id are deleted from the database first; if recordDelete returns
        ' False the grid row is kept. Rows never saved are only removed from the grid. Neither
        ' case changes m_modified.
        If Val(KeyNum) > 0 Then
            If Not recordDelete(connDB, "stampanti", "id_sys", KeyNum) Then
                Exit Sub
            End If
            dgStampanti.Rows.RemoveAt(nRowIndex)
        Else ' record nuovo
            dgStampanti.Rows.RemoveAt(nRowIndex)
        End If

    End Sub

    ''' <summary>
    ''' With no selection, row 0 is used. ESC/POS, compared without regard to case, comes first;
    ''' otherwise a printer name prints through the driver, and only a row with neither uses its COM
    ''' port. Errors such as a Nothing cell value are skipped by Resume Next.
    ''' </summary>
    Private Sub btnStampa_Click(sender As Object, e As EventArgs) Handles btnStampa.Click

        On Error Resume Next

        Dim nRowIndex As Integer = 0

        If dgStampanti.SelectedCells.Count > 0 Then
            nRowIndex = dgStampanti.SelectedCells(0).RowIndex
        End If

        If dgStampanti.Item("Stampante", nRowIndex).Value.ToString.ToUpper = "ESC/POS" Then
            StampaEscPos(dgStampanti.Item("Ip", nRowIndex).Value, dgStampanti.Item("Reparto", nRowIndex).Value.ToString.ToUpper)
        Else
            If dgStampanti.Item("Stampante", nRowIndex).Value <> String.Empty Then
                StampaConDriver()
            Else
                If dgStampanti.Item("PortaCom", nRowIndex).Value <> String.Empty Then
                    StampaConPortaCom(dgStampanti.Item("PortaCom", nRowIndex).Value)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Finds the selected row itself, sends six banner lines to that printer with clsPrint80mm and
    ''' prints one copy. Errors skipped by Resume Next are reported once, at the end, from Err.
    ''' </summary>
    Private Sub StampaConDriver()

        Dim Print As New clsPrint80mm

        Dim nIndex As Integer = 0

        On Error Resume Next

        Me.Cursor = Cursors.WaitCursor

        If dgStampanti.SelectedCells.Count > 0 Then
            nIndex = dgStampanti.SelectedCells(0).RowIndex
        End If

        dgStampanti.Rows(nIndex).Selected = True

        Print.m_printer_name = dgStampanti.Item("Stampante", nIndex).Value

        Print.PrintRow("*************************************************", 1, 10, True, 10, False, "")
        Print.PrintRow("SOFTWARE RALVERIX VER. " & Application.ProductVersion, 1, 10, True, 10, False, "")
        Print.PrintRow("COPYRIGHT STUDIO DEMO", 1, 10, True, 10, False, "")
        Print.PrintRow("REPARTO " & dgStampanti.Item("Reparto", nIndex).Value.ToString.ToUpper, 1, 10, True, 10, False, "")
        Print.PrintRow("STAMPA PAGINA DI PROVA", 1, 10, True, 10, False, "")
        Print.PrintRow("*************************************************", 1, 10, True, 10, False, "")

        Print.Print(1)

        If Err.Number Then
            MsgBox(Err.Description, MsgBoxStyle.Critical)
        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Prints only when the status request to sIp succeeds; otherwise nothing is printed and no
    ''' message is shown. The department printed is read from the selected row.
    ''' </summary>
    Private Sub StampaEscPos(ByVal sIp As String, sReparto As String)

        Dim nIndex As Integer = 0

        Me.Cursor = Cursors.WaitCursor

        If dgStampanti.SelectedCells.Count > 0 Then
            nIndex = dgStampanti.SelectedCells(0).RowIndex
        End If

        dgStampanti.Rows(nIndex).Selected = True

        Dim Print As New clsPrint80mm

        Print.m_esc_pos_ip = sIp
        Print.m_esc_pos_port = Print.m_esc_pos_port

        If Print.escposSendGetStatus() Then

            Print.PrintRow("************************************************", 1, 10, False, 1, False, "")
            ' The lines differ in their bold flag, feed flag and the named font argument, so one
            ' page exercises several printer fonts.
            Print.PrintRow("SOFTWARE RALVERIX VER. " & Application.ProductVersion, 1, 10, True, 1, False, "font_b")
            Print.PrintRow("COPYRIGHT STUDIO DEMO", 1, 10, True, 1, False, "font_c")
            Print.PrintRow("REPARTO " & dgStampanti.Item("Reparto", nIndex).Value.ToString.ToUpper, 1, 10, True, 1, False, "font_d")
            Print.PrintRow("STAMPA PAGINA DI PROVA", 1, 10, True, 1, True, "font_e")
            Print.PrintRow("************************************************", 1, 10, False, 1, False, "")

            Print.PrintEscPos(1)

        End If

        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' The port name is "COM" plus the cell text, so "3" opens COM3. An open error is shown and
    ''' cleared, and the writes that follow still run.
    ''' </summary>
    Private Sub StampaConPortaCom(ByVal nPort As String)

        On Error Resume Next

        SerialPortPrint.PortName = "COM" & nPort
        SerialPortPrint.Open()

        If Err.Number Then
            MsgBox(Err.Description, MsgBoxStyle.Critical)
            Err.Clear()
        End If

        SerialPortPrint.Write(Chr(27) & "@") 'inizializza
        SerialPortPrint.Write(Chr(27) & "a" & Chr(1)) 'Centra
        SerialPortPrint.Write(Chr(27) & "!" & Chr(0)) 'Carattere normale

        ' The three-line banner is written six times between two rows of asterisks.
        SerialPortPrint.Write("*******************************" & vbCrLf)

        SerialPortPrint.Write("Software RalveRix Ver. 2.0" & vbCrLf)
        SerialPortPrint.Write("Copyright Studio Demo" & vbCrLf)
        SerialPortPrint.Write("STAMPA DI PROVA" & vbCrLf)

        SerialPortPrint.Write("Software RalveRix Ver. 2.0" & vbCrLf)
        SerialPortPrint.Write("Copyright Studio Demo" & vbCrLf)
        SerialPortPrint.Write("STAMPA DI PROVA" & vbCrLf)

        SerialPortPrint.Write("Software RalveRix Ver. 2.0" & vbCrLf)
        SerialPortPrint.Write("Copyright Studio Demo" & vbCrLf)
        SerialPortPrint.Write("STAMPA DI PROVA" & vbCrLf)

        SerialPortPrint.Write("Software RalveRix Ver. 2.0" & vbCrLf)
        SerialPortPrint.Write("Copyright Studio Demo" & vbCrLf)
        SerialPortPrint.Write("STAMPA DI PROVA" & vbCrLf)

        SerialPortPrint.Write("Software RalveRix Ver. 2.0" & vbCrLf)
        SerialPortPrint.Write("Copyright Studio Demo" & vbCrLf)
        SerialPortPrint.Write("STAMPA DI PROVA" & vbCrLf)

        SerialPortPrint.Write("Software RalveRix Ver. 2.0" & vbCrLf)
        SerialPortPrint.Write("Copyright Studio Demo" & vbCrLf)
        SerialPortPrint.Write("STAMPA DI PROVA" & vbCrLf)

        SerialPortPrint.Write("*******************************" & vbCrLf)

        SerialPortPrint.Write(Chr(29) & "VB" & Chr(0))   'comando taglio carta
        SerialPortPrint.Write(Chr(27) & "p" & Chr(0) & "<" & "x") 'apre il cassetto

        SerialPortPrint.Close()

    End Sub
    ''' <summary>
    ''' Draws the test page with the font size of the selected row, or 10 when the size is below 1.
    ''' The five lines are drawn 20 units apart, from y = 10 to y = 90.
    ''' </summary>
    Private Sub pDocument_PrintPage(sender As Object, e As PrintPageEventArgs)

        On Error Resume Next

        Dim nRow As Integer = dgStampanti.SelectedCells.Item(0).RowIndex
        Dim nFontSize As Integer = dgStampanti.Item("FontSize", nRow).Value

        If nFontSize < 1 Then
            nFontSize = 10
        End If

        Dim Fnt As New System.Drawing.Font("Times New Roman", nFontSize, FontStyle.Bold, GraphicsUnit.Point)

        e.Graphics.DrawString("*******************************", Fnt, System.Drawing.Brushes.Black, 10, 10)

        e.Graphics.DrawString("Software RalveRix Ver. 2.0", Fnt, System.Drawing.Brushes.Black, 10, 30)
        e.Graphics.DrawString("Copyright Studio Demo", Fnt, System.Drawing.Brushes.Black, 10, 50)
        e.Graphics.DrawString("STAMPA DI PROVA", Fnt, System.Drawing.Brushes.Black, 10, 70)

        e.Graphics.DrawString("*******************************", Fnt, System.Drawing.Brushes.Black, 10, 90)

    End Sub

    ''' <summary>
    ''' Cancelling silently stops the grid from showing its own error dialog, for example when a
    ''' stored printer is no longer in the combo list.
    ''' </summary>
    Private Sub dgStampanti_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgStampanti.DataError
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Opens the Windows print queue of the selected row's printer through printui.dll. The name is
    ''' quoted so printer names with spaces work.
    ''' </summary>
    Private Sub btnSpoolStampa_Click(sender As Object, e As EventArgs) Handles btnSpoolStampa.Click

        On Error Resume Next

        If dgStampanti.SelectedCells.Count = 0 Then
            Exit Sub
        End If

        Dim nIndex As Integer = dgStampanti.SelectedCells(0).RowIndex

        If dgStampanti.Item("Stampante", nIndex).Value <> String.Empty Then
            Dim objShell = CreateObject("wscript.shell")
            objShell.run("rundll32.exe printui.dll,PrintUIEntry /o /n """ & dgStampanti.Item("Stampante", nIndex).Value & """")
        End If

    End Sub

    ''' <summary>
    ''' Writes a batch script that stops and restarts the print spooler. Answering OK adds a step
    ''' that deletes queued spool files between stop and start. The script ends with pause so its
    ''' window stays open.
    ''' </summary>
    Private Sub btnRiavviaSpooler_Click(sender As Object, e As EventArgs) Handles btnRiavviaSpooler.Click

        Dim sCode As String = String.Empty
        Dim bClear As Boolean = False

        On Error Resume Next

        If MsgBoxExt("Riavvio in corso dello spooler di stampa di windows..." & vbCrLf & vbCrLf & "Vuoi cancellare anche i documenti bloccati dalla stampa?", False, False, False, Nothing, False, False) = Windows.Forms.DialogResult.OK Then
            bClear = True
        End If

        sCode = sCode & "cls" & vbCrLf & vbCrLf
        sCode = sCode & "net stop spooler" & vbCrLf & vbCrLf

        If bClear Then
            sCode = sCode & "del /q %windir%\system32\spool\printers\*.*" & vbCrLf & vbCrLf
        End If

        sCode = sCode & "net start spooler" & vbCrLf & vbCrLf
        sCode = sCode & "pause"

        ' The False argument overwrites any earlier script. The folder is then opened so the user
        ' can run the file as administrator, as the message says.
        My.Computer.FileSystem.WriteAllText(m_Local_Dir_Backup & "riavvia_spooler_stampa.cmd", sCode, False)

        Process.Start(m_Local_Dir_Backup)

        MsgBoxExt("Adesso click destro sul file 'riavvia_spooler_stampa'" & vbCrLf & vbCrLf & "E poi esegui come amministartore.", False, False, False, Nothing, False, False)

    End Sub
    Private Sub btnTastiera_Click(sender As Object, e As EventArgs) Handles btnTastiera.Click
        ApriTastieraWindows(Me, True, False)
    End Sub

    Private Sub dgStampanti_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgStampanti.CellValueChanged
        ' Only edits made while the grid has focus count as changes, which excludes the rows added
        ' by Compila.
        If dgStampanti.Focused Then
            m_modified = True
        End If
    End Sub

    ''' <summary>
    ''' An empty address is accepted while editing, but the save check still applies to ESC/POS
    ''' rows. An invalid one cancels validation and keeps the focus in the cell.
    ''' </summary>
    Private Sub dgStampanti_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgStampanti.CellValidating
        If e.ColumnIndex = dgStampanti.Columns("Ip").Index Then
            If e.FormattedValue.ToString = String.Empty Then
                Exit Sub
            End If
            If Not getIpIsValid(e.FormattedValue.ToString) Then
                MsgBoxExt("Attenzione, indirizzo ip non valido!", False, False, False, Nothing, False, False)
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub tTimer_Tick(sender As Object, e As EventArgs) Handles tTimer.Tick
        ' The timer is disabled first, so CheckStampanti runs once per enabling and cannot start
        ' again while the status requests are running.
        tTimer.Enabled = False
        CheckStampanti()
    End Sub

    ''' <summary>
    ''' After an OK confirmation, sets Stampa to 2 on every row of Tavoli_Ordini_Articoli; the
    ''' success message appears only when ExecuteQuery returns True.
    ''' </summary>
    Private Sub btnAzzeraCoda_Click(sender As Object, e As EventArgs) Handles btnAzzeraCoda.Click
        Dim sMsg As String = "Vuoi azzerare la coda di stampa delle comande in corso?"
        If MsgBoxExt(sMsg, False, False, False, Nothing, False, False) = Windows.Forms.DialogResult.OK Then
            If ExecuteQuery("UPDATE Tavoli_Ordini_Articoli SET Stampa=2", True, Nothing) Then
                sMsg = "Coda di stampa azzerata con successo!"
                MsgBoxExt(sMsg, False, False, False, Nothing, False, False)
            End If
        End If
    End Sub
End Class
