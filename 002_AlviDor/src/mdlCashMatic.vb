' Drives a cash machine and an Ingenico card terminal by exchanging files in a shared folder
' rather than by direct calls. For cash, each command first deletes the driver's result files,
' then writes a small request file: subtotale.txt, annulla.txt, checklevels.txt or an
' extension-less cmd file. The caller then polls the saldato, pagato and erogato readers, which
' turn a cent count into a Decimal. For the card terminal, a payment or cancel request is written
' as in.xml, and cashmaticIngenicoGetStato polls out.xml, maps its TransactionResult to a
' one-letter state, archives the reply and may print a receipt. The amount stored by
' cashmaticIngenicoSendTotale is what that receipt prints, so the send must come before the poll
' that prints.
Imports System.Xml
Imports System.Threading

Module mdlCashMatic
    ''' <summary>
    ''' Only checked for existence; the driver executable is never started from here.
    ''' </summary>
    Private m_DriverCashMatic As String = m_Local_Dir_RegCassa & "Cashmatic\CashmaticNetworkDriver.exe"
    Private m_DriverInginicoPos As String = m_Local_Dir_RegCassa & "Ingenico\CashmaticElectronicPaymentService.exe"
    ''' <summary>
    ''' Folder watched by both drivers; request files are written here and result files are read
    ''' back from it.
    ''' </summary>
    Private m_FolderCashMatic As String = "C:\Cashmatic\"
    Private m_Annulla As Boolean = False
    ''' <summary>
    ''' Set by cashmaticIngenicoSendTotale and read only by PrintIngenicoDocument, so a receipt
    ''' shows the amount of the most recent send.
    ''' </summary>
    Private m_ImportoIngenico As Decimal = 0
    '- 
    Private Function runDriverCashMatic() As Boolean
        If Not System.IO.File.Exists(m_DriverCashMatic) Then
            ClearTextFile()
            '-
            Return True
        Else
            Try
                ClearTextFile()
            Catch ex As Exception
            End Try

        End If
        '-
        Return True
    End Function
    Private Function ClearTextFile() As Boolean
        ' A missing file or a locked file is skipped, so the remaining deletes still run.
        On Error Resume Next
        '-
        System.IO.File.Delete(m_FolderCashMatic & "\subtotale.txt")
        System.IO.File.Delete(m_FolderCashMatic & "\erogato.txt")
        System.IO.File.Delete(m_FolderCashMatic & "\erogazione.txt")
        System.IO.File.Delete(m_FolderCashMatic & "\nonerogato.txt")
        System.IO.File.Delete(m_FolderCashMatic & "\pagato.txt")
        System.IO.File.Delete(m_FolderCashMatic & "\saldato.txt")

        '-
        Return True
    End Function
    ''' <summary>
    ''' Called by every cash command, so result files are cleared again just before each request
    ''' file is written. File.Create replaces an existing file of the same name.
    ''' </summary>
    Private Function CreteTextFile(ByVal sFileName As String, ByVal sFileContent As String) As Boolean
        Dim FSO As Boolean = True
        '-
        If Not runDriverCashMatic() Then Return False
        '-	Creo il txt	
        Try
            ' GetBytes does not emit the UTF-8 preamble, so the file holds only the content bytes;
            ' an empty content gives a zero-length file, which is all annulla.txt and
            ' checklevels.txt need.
            Dim fs As System.IO.FileStream = System.IO.File.Create(sFileName)
            '- 
            Dim info As Byte() = New System.Text.UTF8Encoding(True).GetBytes(sFileContent)
            '- 
            fs.Write(info, 0, info.Length)
            '-
            fs.Close()
        Catch ex As Exception
            ' Any failure to create or write the file reports False to the caller.
            FSO = False
        End Try
        '-
        Return FSO
    End Function
    ''' <summary>
    ''' Only clears the driver's result files; the result is the initial False, and the table
    ''' argument is not touched.
    ''' </summary>
    Public Function cashmaticInitPagamento(ByVal sValue As Decimal, ByRef m_dtPagamenti As DataTable) As Boolean
        Dim FSO As Boolean = False
        '-	Avvio il driver
        If Not runDriverCashMatic() Then Return False
        Return FSO

    End Function
    ''' <summary>
    ''' Sends the amount due as a nine-digit cent count in subtotale.txt; the two 500 ms pauses
    ''' surround the write.
    ''' </summary>
    Public Function cashmaticSendTotale(ByVal nValore As Decimal) As Boolean
        Dim FSO As Boolean = True
        '-	Avvio il driver
        If Not runDriverCashMatic() Then Return False
        '- Valore (FFFF.FF)
        Dim scSubTotale As String = FormatNumber(nValore, 2)
        ' Both separators are stripped so the text works whatever the culture's decimal and
        ' grouping marks are. For example, 1234.5 formats as "1,234.50" or "1.234,50", and either
        ' becomes "123450".
        scSubTotale = scSubTotale.Replace(",", "")
        scSubTotale = scSubTotale.Replace(".", "")
        ' Pads to nine digits. For example, 315 becomes "31500", which becomes "000031500".
        scSubTotale = Format(CInt(scSubTotale), "000000000")
        Thread.Sleep(500)
        FSO = CreteTextFile(m_FolderCashMatic & "subtotale.txt", scSubTotale)
        Thread.Sleep(500)
        Return FSO
    End Function
    Public Function cashmaticGetSaldato() As Decimal
        ' -1 means the file was absent or unreadable, so callers can tell "no answer yet" from a
        ' real amount.
        Dim nTotPagato As Decimal = -1
        '-	Il driver ha trovato la banconota:
        '-	scrive il file f_saldato.txt: contiene la stringa 000031500 che indica il valore in campo decimale importo del saldato: 31500 corrisponde a 315,00
        Try
            Dim myStream As System.IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(m_FolderCashMatic & "saldato.txt")
            Dim scTotPagato As String = myStream.ReadLine
            ' The file holds cents. For example, "000031500" gives 31500 / 100 = 315.00.
            nTotPagato = CDec(scTotPagato) / 100
            myStream.Close()
        Catch ex As Exception
        End Try
        Return nTotPagato
    End Function
    Public Function cashmaticGetPagato() As Decimal
        ' Unlike the saldato and erogato readers, a missing or bad file yields 0 here, not -1.
        Dim nTotPagato As Decimal = 0
        '-	Il driver ha trovato la banconota:
        '-	scrive il file f_saldato.txt: contiene la stringa 000031500 che indica il valore in campo decimale importo del saldato: 31500 corrisponde a 315,00
        Try
            Dim myStream As System.IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(m_FolderCashMatic & "pagato.txt")
            Dim scTotPagato As String = myStream.ReadLine
            nTotPagato = CDec(scTotPagato) / 100
            myStream.Close()
        Catch ex As Exception
        End Try
        Return nTotPagato
    End Function
    Public Function cashmaticGetErogato() As Decimal
        ' -1 means no dispensed-amount file yet. For example, "00000600" reads as 600 / 100 =
        ' 6.00.
        Dim nTotErogato As Decimal = -1
        '-	Dispensed (when "f_erogato.txt" appears in the folder): contains the string 00000600 indicating the dispensed amount: 6,00

        Try
            Dim myStream As System.IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(m_FolderCashMatic & "erogato.txt")
            Dim scTotErogato As String = myStream.ReadLine
            nTotErogato = CDec(scTotErogato) / 100
            myStream.Close()
        Catch ex As Exception
        End Try
        Return nTotErogato
    End Function
    Public Function cashmaticAnnulla() As Boolean
        Dim FSO As Boolean = True
        '-	Avvio il driver
        If Not runDriverCashMatic() Then Return False
        ' An empty annulla.txt is the cancel request. ClearTextFile does not delete this file, so
        ' it stays in the folder after the write.
        FSO = CreteTextFile(m_FolderCashMatic & "annulla.txt", "")
        Return FSO
    End Function
    ''' <summary>
    ''' Deletes any old levels.xml, asks for a fresh one with checklevels.txt, and reads it back
    ''' after 100 ms. If the driver has not written it by then, the read fails silently and an empty
    ''' DataSet is returned.
    ''' </summary>
    Public Function cashmaticCheckLevels() As DataSet
        Dim ds As New DataSet
        Dim FSO As Boolean = True
        '-	Avvio il driver
        If Not runDriverCashMatic() Then Return Nothing
        Try
            System.IO.File.Delete(m_FolderCashMatic & "levels.xml")
        Catch ex As Exception
        End Try
        '- Creo il file txt:	
        FSO = CreteTextFile(m_FolderCashMatic & "checklevels.txt", "")
        Thread.Sleep(100)
        Try
            ds.ReadXml(m_FolderCashMatic & "levels.xml")
        Catch ex As Exception
        End Try
        Return ds
    End Function
    Public Function cashmaticSvuotaParzialeMonete() As Boolean
        Dim FSO As Boolean = True
        '-	Avvio il driver
        If Not runDriverCashMatic() Then Return False
        '-	Creo il file cmd Coins_partial_withdrawal (Attenzione, è un file senza estensione che contiene il testo indicato)
        FSO = CreteTextFile(m_FolderCashMatic & "cmd", "coins_partial_withdrawal")
        Return FSO
    End Function
    Public Function cashmaticSvuotaTotaleMonete() As Boolean
        Dim FSO As Boolean = True
        '-	Avvio il driver
        If Not runDriverCashMatic() Then Return False
        '-	Creo il file cmd coins_total_withdrawal
        FSO = CreteTextFile(m_FolderCashMatic & "cmd", "coins_total_withdrawal")
        Return FSO
    End Function
    Public Function cashmaticTrasferimentoParzialeBanconote() As Boolean
        Dim FSO As Boolean = True
        '-	Avvio il driver
        If Not runDriverCashMatic() Then Return False
        '-	Creo il file cmd notes_partial_transfer
        FSO = CreteTextFile(m_FolderCashMatic & "cmd", "notes_partial_transfer")
        Return FSO
    End Function
    Public Function cashmaticTrasferimentoTotaleBanconote() As Boolean
        Dim FSO As Boolean = True
        '-	Avvio il driver
        If Not runDriverCashMatic() Then Return False
        '-	Creo il file cmd notes_total_transfer
        FSO = CreteTextFile(m_FolderCashMatic & "cmd", "notes_total_transfer")
        Return FSO
    End Function
    Public Function cashmaticSvuotamentoTotaleBanconote() As Boolean
        Dim FSO As Boolean = True
        '-	Avvio il driver
        If Not runDriverCashMatic() Then Return False
        '-	Creo il file cmd note_total_withdrawal
        FSO = CreteTextFile(m_FolderCashMatic & "cmd", "note_total_withdrawal")
        Return FSO
    End Function
    Public Function cashmaticInitRicarica() As Boolean
        Dim FSO As Boolean = True
        '-	Avvio il driver
        If Not runDriverCashMatic() Then Return False
        '-	Creo il file cmd start_refill
        FSO = CreteTextFile(m_FolderCashMatic & "cmd", "start_refill")
        Return FSO
    End Function
    Public Function cashmaticStopRicarica() As Boolean
        Dim FSO As Boolean = True
        '-	Avvio il driver
        If Not runDriverCashMatic() Then Return False
        '-	Creo il file cmd stop_refill
        FSO = CreteTextFile(m_FolderCashMatic & "cmd", "stop_refill")
        Return FSO
    End Function
    ''' <summary>
    ''' Deletes out.xml first so that cashmaticIngenicoGetStato cannot pick up the previous
    ''' transaction's reply. It returns True if the service process is already running, or if it was
    ''' not but its executable exists and starts. It returns False when the executable is missing or
    ''' fails to start.
    ''' </summary>
    Private Function runDriverIngenicoPos() As Boolean
        Dim FSO As Boolean = True
        '-	Avvio il driver
        Try
            System.IO.File.Delete(m_FolderCashMatic & "\out.xml")
        Catch ex As Exception
        End Try
        Dim oList() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName("CashmaticElectronicPaymentService")
        ' The message box blocks until it is dismissed, before any attempt to start the service.
        If oList.Length = 0 Then
            FSO = False
            '-	Errore. Programma non avviato
            MsgBox("Errore driver ingenico pos non attivato!" & vbCrLf & vbCrLf & m_DriverInginicoPos, MsgBoxStyle.Critical)
            '-	Avvio il programma se esiste
            If System.IO.File.Exists(m_DriverInginicoPos) Then
                Try
                    System.Diagnostics.Process.Start(m_DriverInginicoPos)
                    FSO = True
                Catch ex As Exception
                    FSO = False
                End Try
            End If
        End If
        '-
        Return FSO
    End Function
    ''' <summary>
    ''' Builds a payment request for the card terminal and writes it as in.xml. The terminal id, IP
    ''' and port come from configuration, with a 240 s timeout.
    ''' </summary>
    Public Function cashmaticIngenicoSendTotale(ByVal id_operazione As String, ByVal importo_operazione As Decimal) As Boolean
        Dim FSO As Boolean = True
        '-	Avvio il driver
        If Not runDriverIngenicoPos() Then Return False
        Dim sc As String = String.Empty

        'IMPORTO_OPERAZIONE (FFFFFFFF.FF)
        m_ImportoIngenico = importo_operazione
        Dim scImporto As String = FormatNumber(importo_operazione, 2)
        scImporto = scImporto.Replace(",", "")
        scImporto = scImporto.Replace(".", "")
        ' Eight-digit cent count. For example, 12.5 becomes "12.50", then "1250", then "00001250".
        scImporto = Format(CInt(scImporto), "00000000")

        '- ***************************************************************************
        '-	Costruisco l'XML del pagamento
        '- ***************************************************************************

        sc += "<?xml version=""1.0""?>" & vbNewLine
        sc += "<cashmatic>" & vbNewLine
        '- Parametri terminale
        sc += "   <terminal>" & vbNewLine
        sc += "       <id>" & m_config_pay_id & "</id>" & vbNewLine
        sc += "       <lang>0</lang>" & vbNewLine
        sc += "       <ip>" & m_config_pay_ip & "</ip>" & vbNewLine
        sc += "       <port>" & m_config_pay_port & "</port>" & vbNewLine
        sc += "       <timeout>240</timeout>" & vbNewLine
        sc += "   </terminal>" & vbNewLine
        '- Parametri comanda 
        sc += "   <operation type = ""payment"">" & vbNewLine
        ' id_operazione and the configuration values are concatenated as they are, without XML
        ' escaping.
        sc += "       <id>" & id_operazione & "</id>" & vbNewLine
        sc += "       <amount>" & scImporto & "</amount>" & vbNewLine
        sc += "   </operation>" & vbNewLine
        sc += "</cashmatic>"

        Thread.Sleep(500)
        FSO = CreteTextFile(m_FolderCashMatic & "in.xml", sc)
        Thread.Sleep(500)
        Return FSO
    End Function
    ''' <summary>
    ''' Does not call runDriverIngenicoPos, so out.xml is not deleted and the service is not checked
    ''' or started. It overwrites in.xml with a cancel_payment operation and a 5 s timeout.
    ''' </summary>
    Public Function cashmaticIngenicoAnnulla(ByVal id_operazione As String) As Boolean
        Dim FSO As Boolean = True
        Dim sc As String = String.Empty
        '- ***************************************************************************
        '-	Costruisco l'XML del pagamento
        '- ***************************************************************************
        sc += "<?xml version=""1.0""?>" & vbNewLine
        sc += "<cashmatic>" & vbNewLine
        '- Parametri terminale
        sc += "   <terminal>" & vbNewLine
        sc += "       <id>" & m_config_pay_id & "</id>" & vbNewLine
        sc += "       <lang>0</lang>" & vbNewLine
        sc += "       <ip>" & m_config_pay_ip & "</ip>" & vbNewLine
        sc += "       <port>" & m_config_pay_port & "</port>" & vbNewLine
        sc += "       <timeout>5</timeout>" & vbNewLine
        sc += "   </terminal>" & vbNewLine
        '- Annullo pagamento 
        sc += "   <operation type = ""cancel_payment"" />" & vbNewLine
        sc += "</cashmatic>"
        Thread.Sleep(500)
        FSO = CreteTextFile(m_FolderCashMatic & "in.xml", sc)
        Thread.Sleep(500)
        Return FSO
    End Function
    ''' <summary>
    ''' Polling call. It returns "I" while there is no reply, or the reply has no operation or
    ''' TransactionResult: in that case SelectSingleNode gives Nothing and the exception is
    ''' swallowed. It returns "P" for "00", "A" for "01", and "E" for any other code. sResultXML is
    ''' not assigned.
    ''' </summary>
    Public Function cashmaticIngenicoGetStato(ByRef sResultXML As String) As String
        Dim xmlf As New XmlDocument
        Dim xmlNode As XmlNodeList = Nothing
        Dim scState As String = String.Empty
        Dim sc_Stato As String = "I" 'Default in lavorazione
        '-	Prova a vedere se ci sono novità
        Try
            If System.IO.File.Exists(m_FolderCashMatic & "out.xml") Then
                '-	Leggo l'XML e mi comporto di conseguenza
                Thread.Sleep(250)
                xmlf.Load(m_FolderCashMatic & "out.xml")
                xmlNode = xmlf.DocumentElement.SelectNodes("operation")
                If xmlNode.Count > 0 Then
                    scState = xmlNode.Item(0).SelectSingleNode("TransactionResult").InnerText
                End If
            End If
        Catch ex As Exception
        End Try
        ' Leaving here skips both the archive copy and the receipt, so they happen only once a
        ' result code has been read.
        If scState = String.Empty Then
            Return sc_Stato
        End If
        Select Case scState
            Case "00" ' pagamento con successo
                sc_Stato = "P"
            Case "01" ' pagamento annullato
                sc_Stato = "A"
            Case Else ' pagamento negato
                sc_Stato = "E"
        End Select
        '- Salvo il file
        Dim dAdesso As Date = Now
        ' The archive name goes down to the minute, so two replies within the same minute
        ' overwrite one archive file. out.xml is not deleted here, so each further call repeats
        ' the state, the archive and the print until the next payment send removes it.
        xmlf.Save(m_Local_Dir_Temp & "ingenico_" & dAdesso.Year & "_" & dAdesso.Month & "_" & dAdesso.Day & "_" & dAdesso.Hour & "_" & dAdesso.Minute & ".xml")
        '-
        If m_config_pay_print_document Then PrintIngenicoDocument(xmlNode)
        '-
        Return sc_Stato
    End Function
    ''' <summary>
    ''' With On Error Resume Next, a missing tag makes both the lookup and the Trim fail, and the
    ''' function returns Nothing. That concatenates as an empty string in the receipt lines.
    ''' </summary>
    Private Function getXMLValue(ByRef xmlNode As XmlNodeList, ByVal sKey As String) As String
        On Error Resume Next
        Dim sRet As String = xmlNode.Item(0).SelectSingleNode(sKey).InnerText
        Return sRet.Trim
    End Function
    ''' <summary>
    ''' Prints the card receipt from the first operation node. It returns False without printing
    ''' when neither a serial port nor a printer IP is configured. A configured serial port takes
    ''' precedence over the IP.
    ''' </summary>
    Private Function PrintIngenicoDocument(ByRef xmlNode As XmlNodeList) As Boolean
        Dim FSO As Boolean = True
        Dim nPrinterType As String = String.Empty
        '-
        If m_config_printer_serial = String.Empty And m_config_printer_ip = String.Empty Then Return False
        '-
        If m_config_printer_serial = String.Empty Then nPrinterType = "ETH" Else nPrinterType = "COM"
        '-
        Dim m_Print As New clsPrintEscPos
        '-
        m_Print.PrintRow(getXMLValue(xmlNode, "AcquirerName"), 1, 1, True, 0) 'ACQUIRENT_BANK
        m_Print.PrintRow("ACQUISTO", 1, 1, True, 0) 'ACQUISTO
        m_Print.PrintRow("", 0, 1, False, 0) '--------------------------------------
        m_Print.PrintRowPos("Eserc.", getXMLValue(xmlNode, "MerchantIdentifier"), 1, False, 0) 'MERCHANT_ID
        m_Print.PrintRowPos("A.I.I.C.", getXMLValue(xmlNode, "AcquirerID"), 1, False, 0) 'ACQUIRENT_ID
        ' The printed date and time are the local clock at print time, not a value from the
        ' terminal's reply.
        m_Print.PrintRowPos("Data", Today & " Ora " & TimeOfDay, 1, False, 0) 'DATE_TIME
        m_Print.PrintRowPos("TML " & getXMLValue(xmlNode, "TerminalIdentifier"), "STAN " & getXMLValue(xmlNode, "STAN"), 1, False, 0) 'TRAN_NUM  NUMERO_TRANSAZIONE
        m_Print.PrintRowPos("Mod. ", getXMLValue(xmlNode, "TerminalIdentifier"), 1, False, 0) 'MODEL
        m_Print.PrintRowPos("AUT. N", getXMLValue(xmlNode, "ApprovalCode"), 1, False, 0) ' NUMERO AUTORIZZAZIONE 'APROVAL_CODE 
        m_Print.PrintRowPos("AUTH.RESP.CODE", getXMLValue(xmlNode, "ARC"), 1, False, 0) 'RESP. CODE 
        m_Print.PrintRowPos("PAN", getXMLValue(xmlNode, "PAN"), 1, False, 0) '**** **** **** ****
        ' The expiry is always printed masked; no expiry tag is read.
        m_Print.PrintRowPos("SCAD", "****", 1, False, 0)
        m_Print.PrintRowPos("A.ID", getXMLValue(xmlNode, "AID"), 1, False, 0)
        m_Print.PrintRowPos("APPL", getXMLValue(xmlNode, "APPLLABEL"), 1, False, 0)
        m_Print.PrintRowPos("ATC " & getXMLValue(xmlNode, "ATC") & " TCC " & getXMLValue(xmlNode, "TCC"), "TT" & getXMLValue(xmlNode, "TTT"), 1, False, 0)
        m_Print.PrintRowPos("TrCC " & getXMLValue(xmlNode, "TrCC"), "UN " & getXMLValue(xmlNode, "UN"), 1, False, 0)
        m_Print.PrintRowPos("TVR", getXMLValue(xmlNode, "TVR"), 1, False, 0)
        m_Print.PrintRowPos("T.C.", getXMLValue(xmlNode, "AC"), 1, False, 0)
        m_Print.PrintRowPos("IAD", getXMLValue(xmlNode, "IAD"), 1, False, 0)
        m_Print.PrintRowPos("CVM", getXMLValue(xmlNode, "CVMR"), 1, False, 0)
        m_Print.PrintRow("", 0, 1, False, 0) '--------------------------------------
        ' Amount from the last cashmaticIngenicoSendTotale, not from the reply XML.
        m_Print.PrintRowPos("IMPORTO EUR", FormatNumber(m_ImportoIngenico, 2), 1, True, 0)
        m_Print.PrintRow("", 0, 1, False, 0)
        ' Same code mapping as cashmaticIngenicoGetStato: "00" is authorised, "01" is cancelled,
        ' and anything else, including a missing tag, prints as denied.
        Select Case getXMLValue(xmlNode, "TransactionResult")
            Case "00" ' pagamento con successo
                m_Print.PrintRow("TRANSAZIONE AUTORIZZATA", 1, 1, True, 0)
            Case "01" ' pagamento annullato
                m_Print.PrintRow("==============================", 1, 1, True, 0)
                m_Print.PrintRow("TRANSAZIONE ANNULLATA", 1, 1, True, 0)
                m_Print.PrintRow("==============================", 1, 1, True, 0)
            Case Else ' pagamento negato
                m_Print.PrintRow("==============================", 1, 1, True, 0)
                m_Print.PrintRow("TRANSAZIONE NEGATA", 1, 1, True, 0)
                m_Print.PrintRow("==============================", 1, 1, True, 0)
        End Select
        '-
        m_Print.PrintRow("", 0, 1, False, 0)
        m_Print.PrintRow("ARRIVEDERCI E GRAZIE", 1, 1, False, 0)
        m_Print.PrintRow("", 0, 1, False, 0)
        '-
        If nPrinterType.ToUpper() = "ETH" Then m_Print.Print(1) 'Stampant di tipo ETH
        If nPrinterType.ToUpper() = "COM" Then m_Print.PrintCom(1) 'Stampant di tipo COM
        Return FSO
    End Function
End Module
