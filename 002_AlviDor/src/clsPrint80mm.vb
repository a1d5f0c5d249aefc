' Collects receipt lines for an 80 mm printer in an in-memory DataTable and then outputs them
' either through a Windows print job or as ESC/POS command strings sent over the network. The
' Print... and PrintIntestazione... methods only append rows, each holding text plus alignment,
' font size, bold flag, vertical step, inverted-colour flag and font name. Four-column sale lines
' are packed into the text with "|" separators, and QR codes and barcodes are marked with a
' "qr-code:" or "barcode:" prefix. Print drives a PrintDocument whose PrintPage handler,
' pStampaReport, draws every row on one page per copy, while PrintEscPos walks the same rows and
' turns them into printer commands. escposSendGetStatus is a separate TCP check of the printer's
' connection and paper state. Rows must be added before either output method is called, since both
' read the shared table as it stands.
Imports System.Drawing.Printing
Imports System.Net.Sockets
Imports System.Text


Public Class clsPrint80mm

    'Construttore
    Public Sub New()

        'Aggiunge le colonne
        oTablePrint.Columns.Add("Text")
        oTablePrint.Columns.Add("Alignment")
        oTablePrint.Columns.Add("FontSize")
        oTablePrint.Columns.Add("FontBold")
        oTablePrint.Columns.Add("StepX")
        oTablePrint.Columns.Add("InvertColor")
        oTablePrint.Columns.Add("FontName")

    End Sub

    ''' <summary>
    ''' Shared row buffer filled by the Print... and PrintIntestazione... methods and read by both
    ''' pStampaReport and PrintEscPos.
    ''' </summary>
    Dim oTablePrint As New DataTable
    ''' <summary>
    ''' Windows printer name used by Print and shown in its error message and in the status
    ''' messages.
    ''' </summary>
    Public m_printer_name As String = String.Empty

    Public m_printer_logo As Boolean = False
    ''' <summary>
    ''' When False, both renderers leave out the unit-price column of sale lines, and PrintEscPos
    ''' gives the description 26 characters instead of 24.
    ''' </summary>
    Public m_print_column_price As Boolean = True

    ''' <summary>
    ''' Printer address for network output: PrintEscPos passes it to escposSendIP and
    ''' escposSendGetStatus connects to it.
    ''' </summary>
    Public m_esc_pos_ip As String = String.Empty
    ''' <summary>
    ''' TCP port used by escposSendGetStatus; the string initializer is converted to Integer on
    ''' assignment.
    ''' </summary>
    Public m_esc_pos_port As Integer = "9100"
    Public m_esc_row_number As Integer = "48"


    ''' <summary>
    ''' Sends the buffered rows to the Windows printer named in m_printer_name, one print job per
    ''' copy, and returns False once any copy fails.
    ''' </summary>
    Function Print(Optional nCopie As Integer = 1) As Boolean

        Dim bolRetVal As Boolean = True

        Dim oPrint As New PrintDocument
        Dim nEseguiti As Integer = 0

        'Check
        If nCopie < 1 Then nCopie = 1


        Using oPrint
            With oPrint
                ' StandardPrintController prints without the progress dialog that the default
                ' controller shows.
                .PrintController = New System.Drawing.Printing.StandardPrintController

                .PrinterSettings.PrinterName = m_printer_name

                ' Each Print call below raises PrintPage, so pStampaReport redraws the whole table
                ' for every copy.
                AddHandler .PrintPage, AddressOf pStampaReport

                Try

                    ' An exception on any copy leaves the loop, so the remaining copies are not
                    ' attempted.
                    For nEseguiti = 1 To nCopie

                        oPrint.Print()
                    Next

                Catch ex As Exception

                    MsgBox(ex.Message & vbCrLf & vbCrLf & "Printer: " & m_printer_name, MsgBoxStyle.Critical)
                    bolRetVal = False
                End Try
            End With
        End Using

        'Ritorna
        Return bolRetVal

    End Function

    ''' <summary>
    ''' Maps a font name from the FontName column to the character-size command with an argument
    ''' from 0 to 4, appends it to cmd and also returns it. Matching ignores case; any other name,
    ''' including an empty one, falls back to the font_a argument, so a command is appended for
    ''' every row.
    ''' </summary>
    Function getFontEscPos(ByRef cmd As List(Of String), sFont As String) As String

        Dim sRetVal As String = String.Empty


        Select Case sFont.ToLower

            Case "font_a" : sRetVal = EP_CHRSIZE & Chr(0)
            Case "font_b" : sRetVal = EP_CHRSIZE & Chr(1)
            Case "font_c" : sRetVal = EP_CHRSIZE & Chr(2)
            Case "font_d" : sRetVal = EP_CHRSIZE & Chr(3)
            Case "font_e" : sRetVal = EP_CHRSIZE & Chr(4)
            Case Else
                sRetVal = EP_CHRSIZE & Chr(0)

        End Select

        If sRetVal <> String.Empty Then
            cmd.Add(sRetVal)
        End If

        Return sRetVal

    End Function

    ''' <summary>
    ''' Converts the buffered rows into ESC/POS command strings and sends them to m_esc_pos_ip
    ''' through escposSendIP, returning that call's result. Each row is wrapped in its own
    ''' alignment, font, bold and invert commands; alignment, bold and invert are switched back off
    ''' after the row, so the next row starts left-aligned with bold and invert off.
    ''' </summary>
    Function PrintEscPos(Optional nCopie As Integer = 1) As Boolean

        Dim cmd As New List(Of String)
        Dim cmdMargini As New List(Of String)

        Dim bolRetVal As Boolean = True

        Dim nPos As Integer = 0
        ' Column widths in characters for description and unit price; with the 4-character
        ' quantity, 4-character gap and 8-character amount a sale line is 4+24+8+4+8 = 48
        ' characters.
        Dim nCol1_char As Integer = 24
        Dim nCol3_char As Integer = 8

        'Nuovo job:
        '- Comando INIT
        '- Imposta font

        'init printer
        cmd.Add(EP_INITPRINTER)

        'beep
        cmd.Add(EP_BEEP)
        cmd.Add(EP_BEEP_MUNBYN)

        'Loop
        For Each item As DataRow In oTablePrint.Rows

            Dim oText As String = item("Text").ToString
            Dim nOx As Integer = Val(item("StepX").ToString)

            'set alignment
            If item("Alignment").ToString = 1 Then cmd.Add(EP_ALIGNCENTER)
            ' Alignment 1 selects centre and 2 selects right; 0 and 3 add no command and print
            ' left-aligned, because the previous row's reset or the init leaves the printer at
            ' left.
            If item("Alignment").ToString = 2 Then cmd.Add(EP_ALIGNRIGHT)

            'set font
            getFontEscPos(cmd, item("FontName").ToString)

            'setta bold
            If item("FontBold").ToString Then cmd.Add(EP_BOLDON)

            'setta invert
            If item("InvertColor").ToString = String.Empty Then item("InvertColor") = False
            ' Rows added with only five values have an empty InvertColor, so the line above stores
            ' False before the text is converted to Boolean here.
            If item("InvertColor").ToString Then cmd.Add(EP_INVERTCOLORON)


            'Le colonne sono |
            If InStr(item("Text").ToString, "|") = 0 Then

                ' Plain rows are sent as their text followed by a line feed; rows containing
                ' "qr-code" produce no output in this path.
                If InStr(item("Text").ToString, "qr-code") = 0 Then
                    cmd.Add(oText & vbLf)

                Else

                End If

            Else

                ' Sale lines from PrintColumn or PrintRowVendita split into quantity, description,
                ' unit price and amount; a row with fewer than four fields adds nothing.
                Dim aCol As String() = Split(item("Text").ToString, "|")


                If aCol.Length >= 4 Then

                    'sized per colonne
                    Dim sQnt As String = aCol(0).ToString
                    Dim sDes As String = aCol(1).ToString
                    Dim sPrz As String = aCol(2).ToString
                    Dim sImp As String = aCol(3).ToString

                    ' With the price turned off, the description gets 26 characters and the price
                    ' none, giving 4+26+0+4+8 = 42 characters per line; the widths are declared
                    ' before the loop, so the change holds for the remaining rows of the job.
                    If Not m_print_column_price Then
                        sPrz = String.Empty
                        nCol1_char = 26
                        nCol3_char = 0
                    End If

                    ' Each field is cut or padded by setSpacing: quantity and description are
                    ' padded on the right, price and amount are right-aligned, so
                    ' "2|ESPRESSO|1,20|2,40" becomes "2" plus three spaces, "ESPRESSO" padded to
                    ' 24, "1,20" right-aligned in 8, four spaces and "2,40" right-aligned in 8.
                    cmd.Add(setSpacing(sQnt, 4) & setSpacing(sDes, nCol1_char) & setSpacing(sPrz, nCol3_char, True) & setSpacing("", 4) & setSpacing(sImp, 8, True) & vbLf)

                End If

            End If


            'resetta bold
            If item("FontBold").ToString Then cmd.Add(EP_BOLDOFF)

            'resetta margins
            If item("Alignment").ToString > 0 Then cmd.Add(EP_ALIGNLEFT)

            'resetta invert
            If item("InvertColor").ToString Then cmd.Add(EP_INVERTCOLOROFF)


        Next

        'feed papper and cut paper
        cmd.Add(EP_PAPEROUT)
        ' The two paper-handling commands close the job after the last row.
        cmd.Add(EP_FEEDPAPER)

        'Send
        bolRetVal = escposSendIP(m_esc_pos_ip, cmd)

        ' Only a count of exactly 2 sends the same command list a second time, after a one-second
        ' pause; the value returned is that of the last send.
        If nCopie = 2 Then
            Threading.Thread.Sleep(1000)
            bolRetVal = escposSendIP(m_esc_pos_ip, cmd)
        End If

        Return bolRetVal

    End Function

    ''' <summary>
    ''' Appends the business header read from the first row of Attività: name, optional holder line,
    ''' address, postcode with city and province, phone and VAT number. The name comes from
    ''' IntestazioneStampa, falling back to Ragione when that is empty, and bolPreconto always uses
    ''' Ragione. bolMiniPrint drops the holder and VAT lines.
    ''' </summary>
    Sub PrintIntestazioneAzienda(Optional oAlignment As Integer = 1, Optional oFontSize As Integer = 9, Optional oFontBold As Boolean = False, Optional oStepX As Integer = 0, Optional bolMiniPrint As Boolean = False, Optional bolForceIntestazione As Boolean = False, Optional bolPreconto As Boolean = False)

        Dim oRs As DataTable = getDataTable("SELECT TOP 1 * FROM Attività", "Table", Nothing, True)
        For Each rec As DataRow In oRs.Rows

            'Stampa la ragione in caps
            Dim sRagione As String = rec("IntestazioneStampa").ToString.ToUpper

            If sRagione = String.Empty Then sRagione = rec("Ragione").ToString.ToUpper
            If bolPreconto Then sRagione = rec("Ragione").ToString.ToUpper

            ' A "*" in the chosen name marks a pre-bill header: unless bolForceIntestazione is
            ' set, only the bold "STAMPA PRECONTO" line is added and no other header line follows.
            If sRagione.ToString.Contains("*") And bolForceIntestazione = False Then
                oTablePrint.Rows.Add("STAMPA PRECONTO", oAlignment, oFontSize + 2, True, oStepX)
                Exit For
            End If


            ' When the header is forced, the "*" markers are removed before printing; the name
            ' line is always bold and two points larger than oFontSize.
            sRagione = Replace(sRagione, "*", String.Empty)
            oTablePrint.Rows.Add(sRagione, oAlignment, oFontSize + 2, True, oStepX)

            If bolMiniPrint = False Then
                oTablePrint.Rows.Add(rec("intestatario").ToString.ToUpper, oAlignment, oFontSize, oFontBold, oStepX)
            End If

            oTablePrint.Rows.Add(rec("indirizzo").ToString.ToUpper, oAlignment, oFontSize, oFontBold, oStepX)
            oTablePrint.Rows.Add(rec("cap").ToString.ToUpper & " " & rec("citta").ToString.ToUpper & " (" & rec("provincia").ToString.ToUpper & ")", oAlignment, oFontSize, oFontBold, oStepX)

            ' The phone line is skipped when Telefono is empty.
            If rec("Telefono").ToString <> String.Empty Then
                oTablePrint.Rows.Add("TEL. " & rec("Telefono").ToString.ToUpper, oAlignment, oFontSize, oFontBold, oStepX)
            End If

            'P.Iva
            If rec("PartitaIva").ToString <> String.Empty And bolMiniPrint = False Then

                Dim bolPidInit As Boolean = False

                ' A value of exactly 11 characters after trimming gets the "P.IVA " prefix; any
                ' other length is printed as stored.
                If Trim(rec("PartitaIva").ToString).Length = 11 Then
                    oTablePrint.Rows.Add("P.IVA " & rec("PartitaIva").ToString.ToUpper, oAlignment, oFontSize, oFontBold, oStepX)
                Else
                    oTablePrint.Rows.Add(rec("PartitaIva").ToString.ToUpper, oAlignment, oFontSize, oFontBold, oStepX)

                End If


            End If


        Next

        'Dispose
        oTablePrint.Dispose()

    End Sub

    ''' <summary>
    ''' Appends the customer block for the Clienti row whose id_sys equals nIdCliente: "Cognome
    ''' Nome" in bold, address, postcode with city and province, then VAT number, tax code and SDI
    ''' code, each only when present. No row is added when the id matches nothing.
    ''' </summary>
    Sub PrintIntestazioneCliente(nIdCliente As Long, Optional oAlignment As Integer = 1, Optional oFontSize As Integer = 9, Optional oFontBold As Boolean = False, Optional oStepX As Integer = 0)

        ' nIdCliente is a Long, so the text concatenated into the query is a number.
        Dim oRs As DataTable = getDataTable("SELECT * FROM Clienti WHERE id_sys=" & nIdCliente, "Table", Nothing, True)

        For Each rec As DataRow In oRs.Rows

            'Stampa la ragione in caps
            oTablePrint.Rows.Add(rec("Cognome").ToString & " " & rec("Nome").ToString, oAlignment, oFontSize, True, oStepX)
            oTablePrint.Rows.Add(rec("indirizzo").ToString.ToUpper, oAlignment, oFontSize, oFontBold, oStepX)
            oTablePrint.Rows.Add(rec("cap").ToString.ToUpper & " " & rec("citta").ToString.ToUpper & " (" & rec("provincia").ToString.ToUpper & ")", oAlignment, oFontSize, oFontBold, oStepX)


            If rec("PartitaIva").ToString <> String.Empty Then

                ' Same 11-character rule for the "P.IVA " prefix as in the business header.
                If Trim(rec("PartitaIva").ToString).Length = 11 Then
                    oTablePrint.Rows.Add("P.IVA " & rec("PartitaIva").ToString.ToUpper, oAlignment, oFontSize, oFontBold, oStepX)
                Else
                    oTablePrint.Rows.Add(rec("PartitaIva").ToString.ToUpper, oAlignment, oFontSize, oFontBold, oStepX)
                End If

            End If

            If rec("CodFiscale").ToString <> String.Empty Then
                oTablePrint.Rows.Add("C.FISCALE " & rec("CodFiscale").ToString.ToUpper, oAlignment, oFontSize, oFontBold, oStepX)
            End If


            If rec("CodiceUfficio").ToString <> String.Empty Then
                oTablePrint.Rows.Add("CODICE SDI " & rec("CodiceUfficio").ToString.ToUpper, oAlignment, oFontSize, oFontBold, oStepX)
            End If

        Next

        'Dispose
        oTablePrint.Dispose()

    End Sub

    ''' <summary>
    ''' Appends, for every row of Attività, the upper-cased business name (IntestazioneStampa, or
    ''' else Ragione) and the holder name as stored, all with the same alignment, size and bold
    ''' settings.
    ''' </summary>
    Sub PrintIntestazioneAziendaPrivacy(Optional oAlignment As Integer = 0, Optional oFontSize As Integer = 10, Optional oFontBold As Boolean = False, Optional oStepX As Integer = 0)

        Dim oRs As DataTable = getDataTable("SELECT * FROM Attività", "Table", Nothing, True)

        For Each rec As DataRow In oRs.Rows

            'Stampa la ragione in caps
            Dim sRagione As String = rec("IntestazioneStampa").ToString.ToUpper
            If sRagione = String.Empty Then sRagione = rec("Ragione").ToString.ToUpper

            oTablePrint.Rows.Add(sRagione, oAlignment, oFontSize, oFontBold, oStepX)
            oTablePrint.Rows.Add(rec("intestatario").ToString, oAlignment, oFontSize, oFontBold, oStepX)

        Next


        'Dispose
        oTablePrint.Dispose()

    End Sub

    ''' <summary>
    ''' Appends one free-text row; the text is trimmed and the font name lower-cased for
    ''' getFontEscPos. This is the only adding method that fills InvertColor and FontName.
    ''' </summary>
    Sub PrintRow(oText As String, Optional oAlignment As Integer = 0, Optional oFontSize As Integer = 10, Optional oFontBold As Boolean = False, Optional oStepX As Integer = 0, Optional bolInvertColor As Boolean = False, Optional sFontName As String = "")

        oTablePrint.Rows.Add(oText.Trim, oAlignment, oFontSize, oFontBold, oStepX, bolInvertColor, sFontName.ToLower)

    End Sub

    ''' <summary>
    ''' Packs four column values into one "|"-separated row, the format both renderers split back
    ''' into quantity, description, price and amount; bold defaults to True here.
    ''' </summary>
    Sub PrintColumn(sCol1 As String,
                    sCol2 As String,
                    sCol3 As String,
                    sCol4 As String,
                    Optional oAlignment As Integer = 0,
                    Optional oFontSize As Integer = 9,
                    Optional oFontBold As Boolean = True,
                    Optional oStepX As Integer = 0)

        Dim sText As String = sCol1 & "|" & sCol2 & "|" & sCol3 & "|" & sCol4
        oTablePrint.Rows.Add(sText, oAlignment, oFontSize, oFontBold, oStepX)

    End Sub

    ''' <summary>
    ''' Adds a sale line in the same "|" format as PrintColumn, built from numeric quantity, price
    ''' and amount.
    ''' </summary>
    Sub PrintRowVendita(nQnt As Decimal,
                        sDescrizione As String,
                        nPrezzo As Decimal,
                        nImporto As Decimal,
                        Optional oAlignment As Integer = 0,
                        Optional oFontSize As Integer = 9,
                        Optional oFontBold As Boolean = False,
                        Optional oUpperCase As Boolean = True,
                        Optional oMaxLenght As Integer = 24,
                        Optional oStepX As Integer = 0)

        ' A Nothing description adds no row at all.
        If sDescrizione Is Nothing Then Exit Sub
        If oUpperCase Then sDescrizione = sDescrizione.ToUpper
        sDescrizione = Replace(sDescrizione, "®", "")

        ' The description is cut to oMaxLenght characters, 24 by default, the same width
        ' PrintEscPos gives the description column; for example "CAPPUCCINO DECAFFEINATO GRANDE"
        ' (30 characters) keeps its first 24.
        If sDescrizione.Length > oMaxLenght Then sDescrizione = Mid(sDescrizione, 1, oMaxLenght)
        ' The three numbers become text through string concatenation, so the renderers work on
        ' that text, testing it with IsNumeric and formatting it with FormatNumber.
        Dim sText As String = nQnt & "|" & sDescrizione & "|" & nPrezzo & "|" & nImporto

        oTablePrint.Rows.Add(sText, oAlignment, oFontSize, oFontBold, oStepX)

    End Sub

    Sub PrintQRCode(oQrCode As String)

        ' The "qr-code:" prefix is what pStampaReport looks for to draw a QR image, which it
        ' places at a fixed position whatever the alignment.
        oTablePrint.Rows.Add("qr-code:" & oQrCode, 0, 10, False, 0)

    End Sub

    Sub PrintBarcode(oBarcode As String)

        ' pStampaReport strips the "barcode:" prefix and encodes the rest as a Code 39 barcode.
        oTablePrint.Rows.Add("barcode:" & oBarcode, 0, 10, False, 0)

    End Sub

    ''' <summary>
    ''' Builds a GDI+ font from the name, size and style flags, raising any size below 6 to 6.
    ''' </summary>
    Private Function getFontPrint(fontName As String, fontSize As Integer, isBold As Boolean, Optional isItalic As Boolean = False, Optional isStrikeout As Boolean = False) As Font

        Dim oStyle As FontStyle = FontStyle.Regular
        If isBold Then oStyle = oStyle Or FontStyle.Bold
        If isItalic Then oStyle = oStyle Or FontStyle.Italic
        If isStrikeout Then oStyle = oStyle Or FontStyle.Strikeout

        If fontSize < 6 Then fontSize = 6

        Dim oFont As Font = New Font(fontName, CSng(fontSize), oStyle)
        Return oFont

    End Function

    ''' <summary>
    ''' PrintPage handler that draws every buffered row from top to bottom on one page, keeping the
    ''' running vertical position in m_posY. Each row uses Tahoma at its FontSize minus one; text
    ''' rows are placed by their alignment, "|" rows are laid out in fixed columns, and prefixed
    ''' rows become barcode or QR images. After each row the position moves down 15 units plus any
    ''' positive StepX.
    ''' </summary>
    Private Sub pStampaReport(sender As Object, e As PrintPageEventArgs)

        Const FONT_SIZE As Integer = 7

        Dim m_posY As Long = 0
        Dim m_PosX As Single = 0
        Dim m_paperMargin As Single = 0
        Dim strFormat As New StringFormat()

        Dim nMargin_left As Long = 0
        Dim nMargin_top As Long = 0
        Dim nMargin_bottom As Long = 0

        Dim IDFiscale As String = "0"


        Dim paperWidth As Integer = e.PageSettings.PaperSize.Width

        'Paper margin
        Dim nMargin_right As Long = 0

        ' nMargin_right equals paperWidth - 283, so the centre and right X positions below come
        ' out as 141.5 and 283 for any paper width; with a width of 315, nMargin_right is 32, (315
        ' - 32) / 2 = 141.5 and 315 - 32 = 283.
        nMargin_right = paperWidth + 32 - 315


        'Logo
        If m_printer_logo = True Then

            Dim sLogo As String = ""

            If sLogo <> String.Empty Then
                Dim fileLogo As Image = Image.FromFile(sLogo)
                Dim rectLogo As New Rectangle(0, 0, 290, 145)
                e.Graphics.DrawImage(fileLogo, rectLogo)
                m_posY = m_posY + 160
            End If

        End If


        For Each item As DataRow In oTablePrint.Rows

            ' The font is one point smaller than the stored FontSize, so a row added with size 9
            ' prints at 8 and the header name at 11 - 1 = 10.
            Dim oFont As Font = getFontPrint("Tahoma", item("FontSize").ToString - 1, item("FontBold").ToString, False, False)
            ' A negative StepX moves the row up before drawing, so -5 draws it 5 units higher;
            ' positive values are applied after the row instead.
            If Val(item("StepX").ToString) < 0 Then m_posY = m_posY + item("StepX").ToString

            'Alignment
            Select Case item("Alignment").ToString
                ' Alignment 3 matches no case here and keeps the X position and StringFormat
                ' alignment from the previous row; it changes the layout only in the column
                ' branch.
                Case 0
                    strFormat.Alignment = StringAlignment.Near
                    m_PosX = 0

                Case 1
                    strFormat.Alignment = StringAlignment.Center
                    m_PosX = (paperWidth - nMargin_right) / 2

                Case 2
                    strFormat.Alignment = StringAlignment.Far
                    m_PosX = paperWidth - nMargin_right

            End Select

            'Le colonne sono |
            If InStr(item("Text").ToString, "|") > 0 Then

                ' Column rows carry four fields, as built by PrintColumn and PrintRowVendita.
                Dim aCol As String() = Split(item("Text").ToString, "|")

                Dim nmargin As Long = 0

                ' A quantity of exactly "0" leaves the quantity cell blank; any other quantity is
                ' right-aligned so its text ends at X 20.
                If aCol(0).ToString = "0" Then

                Else

                    strFormat.Alignment = StringAlignment.Far
                    nmargin = 20


                    ' A numeric unit price equal to 0 blanks the quantity, price and amount cells,
                    ' leaving only the description, unless the description contains "COPERT".
                    If IsNumeric(aCol(2).ToString) = True And aCol(1).ToString.ToUpper.Contains("COPERT") = False Then
                        If aCol(2).ToString = 0 Then
                            aCol(0) = String.Empty
                            aCol(2) = String.Empty
                            aCol(3) = String.Empty
                        End If
                    End If
                    ' Layout 3 centres each cell on its own X instead: 55, 110, 165 and 220 for
                    ' quantity, description, price and amount.
                    If item("Alignment").ToString = 3 Then
                        nmargin = 55
                        strFormat.Alignment = StringAlignment.Center
                    End If

                    e.Graphics.DrawString(aCol(0).ToString, oFont, Brushes.Black, nmargin, m_posY, strFormat)

                End If


                If IsNumeric(aCol(2).ToString) = True Then
                    ' Price or amount text of exactly "0,00" is left blank; the comparison is on
                    ' the text, with a comma as decimal separator.
                    If aCol(2).ToString = "0,00" Then aCol(2) = String.Empty
                    If aCol(3).ToString = "0,00" Then aCol(3) = String.Empty
                End If

                strFormat.Alignment = StringAlignment.Near

                ' The description starts at X 24, left-aligned.
                nmargin = 24


                If item("Alignment").ToString = 3 Then
                    nmargin = 110
                    strFormat.Alignment = StringAlignment.Center
                End If


                e.Graphics.DrawString(aCol(1).ToString, oFont, Brushes.Black, nmargin, m_posY, strFormat)


                If m_print_column_price Then

                    strFormat.Alignment = StringAlignment.Far

                    ' The unit price ends at X 232 and the amount at X 285; numeric cells are
                    ' shown with two decimals through FormatNumber, others as written.
                    nmargin = 232

                    If item("Alignment").ToString = 3 Then
                        nmargin = 165
                        strFormat.Alignment = StringAlignment.Center
                    End If

                    If IsNumeric(aCol(2).ToString) Then
                        e.Graphics.DrawString(FormatNumber(aCol(2).ToString, 2), oFont, Brushes.Black, nmargin, m_posY, strFormat)
                    Else
                        e.Graphics.DrawString(aCol(2).ToString, oFont, Brushes.Black, nmargin, m_posY, strFormat)
                    End If

                End If

                strFormat.Alignment = StringAlignment.Far

                ' The amount is drawn whether or not the price column is on.
                nmargin = 285

                If item("Alignment").ToString = 3 Then
                    nmargin = 220
                    strFormat.Alignment = StringAlignment.Center
                End If


                If IsNumeric(aCol(3).ToString) Then
                    e.Graphics.DrawString(FormatNumber(aCol(3).ToString, 2), oFont, Brushes.Black, nmargin, m_posY, strFormat)
                Else
                    e.Graphics.DrawString(aCol(3).ToString, oFont, Brushes.Black, nmargin, m_posY, strFormat)
                End If


            Else

                'Devo ciclarmi tutte le stampe esatte
                If InStr(item("Text").ToString, "qr-code") = 0 And InStr(item("Text").ToString, "barcode") = 0 Then

                    ' Text shorter than 25 characters is drawn in one call at the aligned X;
                    ' longer text goes through PrintDrawString, which wraps it to the page width
                    ' and moves m_posY down by the wrapped height.
                    If item("Text").ToString.Length < 25 Then

                        e.Graphics.DrawString(item("Text").ToString, oFont, Brushes.Black, m_PosX, m_posY, strFormat)
                    Else

                        Dim text As String = item("Text").ToString
                        Dim pos_x As Long = 0
                        ' pos_x is passed as the extra step, so PrintDrawString adds nothing
                        ' beyond the measured height before the usual 15-unit advance below.
                        PrintDrawString(text, e, oFont, m_posY, pos_x, CInt(item("Alignment").ToString), 0, 0)

                    End If


                Else

                    ' Any text containing "barcode" takes this path; the prefix is stripped and
                    ' the rest is encoded as Code 39 with ZXing and drawn in a 200 by 60 box at X
                    ' 35.
                    If InStr(item("Text").ToString, "barcode") > 0 Then

                        Dim sBarcode As String = Replace(item("Text").ToString, "barcode:", String.Empty)
                        Dim writer As New ZXing.BarcodeWriter()
                        writer.Format = ZXing.BarcodeFormat.CODE_39
                        Dim barcode As Bitmap = writer.Write(sBarcode)

                        Dim rectImg As New Rectangle(35, m_posY, 200, 60)
                        e.Graphics.DrawImage(barcode, rectImg)
                        ' This 160-unit advance is added to the 15-unit line step at the end of
                        ' the loop, 175 in total.
                        m_posY = m_posY + 160

                    End If

                    If InStr(item("Text").ToString, "qr-code") > 0 Then

                        Dim qrcode As String = Replace(item("Text").ToString, "qr-code:", String.Empty)
                        Dim writer As New ZXing.BarcodeWriter()
                        writer.Format = ZXing.BarcodeFormat.QR_CODE
                        Dim barcode As Bitmap = writer.Write(qrcode)

                        ' The QR code is drawn 180 by 180 at X 50, 10 units below the current
                        ' position, and also advances 160 + 15.
                        Dim rectImg As New Rectangle(50, m_posY + 10, 180, 180)
                        e.Graphics.DrawImage(barcode, rectImg)
                        m_posY = m_posY + 160

                    End If


                End If

            End If

            'Controllo il passo riga
            If Val(item("StepX").ToString) > 0 Then
                ' A positive StepX widens the gap to the next row: StepX 10 gives 15 + 10 = 25.
                m_posY += 15 + item("StepX").ToString
            Else
                m_posY += 15
            End If

        Next


    End Sub

    ''' <summary>
    ''' Connects to m_esc_pos_ip on m_esc_pos_port, sends init, a GS "a" command and the ESC "v"
    ''' status request, then reads the reply. Each failure shows a message naming m_printer_name and
    ''' returns False; True means the connection and the read both succeeded and the first reply
    ''' byte was not 12.
    ''' </summary>
    Function escposSendGetStatus() As Boolean

        Dim client As New TcpClient()
        Dim ns As NetworkStream
        Dim byteSend() As Byte
        Dim bolRetVal As Boolean = True

        Try

            Dim result As IAsyncResult = client.BeginConnect(m_esc_pos_ip, m_esc_pos_port, Nothing, Nothing)

            ' The connection attempt is given 2000 milliseconds; the string is converted to the
            ' Integer timeout.
            If Not result.AsyncWaitHandle.WaitOne("2000") Then
                MsgBoxExt(m_printer_name & " stampante in errore!" & vbCrLf & "La stampante è spenta o non raggiungibile.", True, False, False, Nothing, False, False)
                client.Close()
                Return False
            End If


            ns = client.GetStream()

            'Executing Cycle
            byteSend = ASCIIEncoding.GetEncoding("IBM865").GetBytes(EP_INITPRINTER)
            ns.Write(byteSend, 0, byteSend.Length)

            byteSend = ASCIIEncoding.GetEncoding("IBM865").GetBytes(EP_GS & "a255")
            ns.Write(byteSend, 0, byteSend.Length)

            byteSend = ASCIIEncoding.GetEncoding("IBM865").GetBytes(EP_STATUSPAPER)
            ns.Write(byteSend, 0, byteSend.Length)



        Catch ex2 As Exception

            MsgBoxExt(m_printer_name & " stampante in errore!" & vbCrLf & "La stampante è spenta o non raggiungibile.", True, False, False, Nothing, False, False)
            client.Close()
            Return False
        End Try

        Try
            ' The reply is read into a four-byte buffer with a 2-second receive timeout, and only
            ' the first byte is checked.
            client.ReceiveTimeout = 2000
            Dim read() As Byte = New Byte(3) {}
            ns.Read(read, 0, read.Length)

            If read(0).ToString = 12 Then
                MsgBoxExt(m_printer_name & " stampante in errore!" & vbCrLf & "Manca carta o stampante aperta.", True, False, False, Nothing, False, False)
                bolRetVal = False
            End If

        Catch EX As Exception
            MsgBoxExt(m_printer_name & " stampante in errore!" & vbCrLf & "Manca carta o stampante aperta o errore di connessione.", True, False, False, Nothing, False, False)
            bolRetVal = False

        End Try

        ' On this path the client is closed here; the failure paths above close it before they
        ' return.
        client.Close()

        Return bolRetVal

    End Function

    'esc-pos
    Private Function setSpacing(sText As String, nLen As Integer, Optional bolAlignRight As Boolean = False) As String

        ' Fits sText into exactly nLen characters for the ESC/POS columns: longer text is cut,
        ' shorter text is padded with spaces on the right, or on the left when bolAlignRight is
        ' set. For example "12,50" with nLen 8 right-aligned gets three leading spaces, "ESPRESSO"
        ' with nLen 4 becomes "ESPR", and any text with nLen 0 gives an empty string.
        If sText.Length >= nLen Then
            sText = Mid(sText, 1, nLen)

        Else

            If Not bolAlignRight Then
                sText = sText & Space((nLen - sText.Length))
            Else
                sText = Space((nLen - sText.Length)) & sText
            End If

        End If

        Return sText

    End Function

    'PrintDrawString
    Private Sub PrintDrawString(ByRef oText As String,
                        ByRef e As PrintPageEventArgs,
                        ByRef oFont As Font,
                        ByRef m_pos_y As Long,
                        ByRef m_step As Long,
                        Optional nAlignment As Integer = 0,
                        Optional nMarginY As Integer = 0,
                        Optional nMarginX As Integer = 0)

        ' Draws oText wrapped to the page width, starting at X nMarginX and Y m_pos_y + nMarginY,
        ' and leaves m_pos_y below the drawn text plus m_step. Alignment 0, 1 and 2 map to left,
        ' centre and right; any other value keeps the default StringFormat alignment.
        Dim strFormat As New StringFormat

        Select Case nAlignment
            Case 0
                strFormat.LineAlignment = StringAlignment.Near
                strFormat.Alignment = StringAlignment.Near

            Case 1
                strFormat.LineAlignment = StringAlignment.Near
                strFormat.Alignment = StringAlignment.Center

            Case 2
                strFormat.LineAlignment = StringAlignment.Near
                strFormat.Alignment = StringAlignment.Far
        End Select


        'Calcola la dimensione della stringa
        m_pos_y = m_pos_y + nMarginY

        ' The height is measured with the same width and format used for drawing, so it reflects
        ' the number of wrapped lines.
        Dim size As SizeF = e.Graphics.MeasureString(oText, oFont, e.PageBounds.Width, strFormat)
        Dim rectText As New Rectangle(0 + nMarginX, m_pos_y, e.PageBounds.Width, 300)

        e.Graphics.DrawString(oText, oFont, Brushes.Black, rectText, strFormat)
        ' For example, a measured height of 26.4 with m_step 0 moves m_pos_y from 100 to 126, as
        ' CLng rounds 126.4.
        m_pos_y = CLng(m_pos_y + (size.Height + m_step))


    End Sub

    ''' <summary>
    ''' ASCII ESC, FS and GS control characters that prefix the command strings below.
    ''' </summary>
    Public Const EP_ESC As Char = ChrW(&H1B)
    Public Const EP_FS As Char = ChrW(&H1C)
    Public Const EP_GS As Char = ChrW(&H1D)

    ''' <summary>
    ''' Command strings used by PrintEscPos and escposSendGetStatus; arguments follow as single
    ''' characters built with Chr.
    ''' </summary>
    Public Const EP_INITPRINTER As String = EP_ESC & "@"
    Public Const EP_STATUSPAPER As String = EP_ESC & "v"

    Public Const EP_ALIGNLEFT As String = EP_ESC & "a" + Chr(0)
    Public Const EP_ALIGNCENTER As String = EP_ESC & "a" + Chr(1)
    Public Const EP_ALIGNRIGHT As String = EP_ESC & "a" + Chr(2)

    Public Const EP_FEEDPAPER = EP_GS + "VB" & Chr(0)
    Public Const EP_PAPEROUT = EP_GS + "c" & Chr(3) & Chr(0)

    Public Const EP_BEEP As Char = Chr(7)
    Public Const EP_BEEP_MUNBYN As String = EP_ESC + "B" + Chr(4) + Chr(2)

    Public Const EP_BEEP_EPSON As String = EP_ESC + "(A" + Chr(4) + Chr(0) + "a" + Chr(48) + Chr(55) + Chr(2) + Chr(50) + "<"

    Public Const EP_DRAWERKICK_0 As String = EP_ESC + "p" + Chr(0) + "t1"
    Public Const EP_DRAWERKICK_1 As String = EP_ESC + "p" + Chr(1) + "t1"

    Public Const EP_BOLDON As String = EP_ESC + "G" + Chr(1)
    Public Const EP_BOLDOFF As String = EP_ESC + "G" + Chr(0)

    Public Const EP_DOUPLEON As String = EP_ESC + "!" + ChrW(&H11)
    Public Const EP_DOUPLEOFF As String = EP_ESC + "!" + Chr(0)

    ''''''''''''''''''''''''''''''''''''''''''''''''''
    'Font 
    Public Const EP_FONT As String = EP_ESC + "M" '+ (0..48) ; assign character font for 2/3 inch (50mm) printer(see option and it's commands)
    Public Const EP_FONT_A As String = EP_ESC + "P" '; 50mm printer
    Public Const EP_FONT_C As String = EP_ESC + "T" '; 50mm printer
    Public Const EP_FONT_D As String = EP_ESC + "U" '; 50mm printer

    ''' <summary>
    ''' Character-size prefix; getFontEscPos appends one argument character from 0 to 4.
    ''' </summary>
    Public Const EP_CHRSIZE As String = EP_GS + "!"

    Public Const EP_INVERTCOLORON As String = EP_GS + "B" + Chr(&H31)
    Public Const EP_INVERTCOLOROFF As String = EP_GS + "B" + Chr(&H30)

End Class
