' Drives a fiscal printer over HTTP by building XML command documents and posting them to a fixed
' page on the printer's host. Some methods build and send a complete request at once (reports,
' drawer, display, date, reprint). Others only append elements to a shared root element: a receipt
' is opened by FiscalOpen or NoFiscalOpen, filled by the row, barcode, lottery and e-mail methods,
' and sent by FiscalClose or NoFiscalClose. SendWebServer is the single transport. It checks the
' printer's reply, keeps the raw text and any fiscal key in public fields, and clears the shared
' builder state afterwards.
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Net
Imports System.Net.Security
Imports System.Text
Imports System.Web

''' <summary>
''' Holds one pending request at a time in oXmlRoot, or raw text in sEcrCommand, so callers must
''' finish and send one receipt before starting the next.
''' </summary>
Public Class clsRegCustomPos

    Private m_versione_send As String = "ws"
    ''' <summary>
    ''' Serves only as a factory for elements; the created elements are never attached to this
    ''' document, and only oXmlRoot.OuterXml is sent.
    ''' </summary>
    Dim oXml As New Xml.XmlDocument
    ''' <summary>
    ''' Root of the request being built. Methods that append rows throw NullReferenceException when
    ''' it is Nothing; they catch it, show a message box and return False.
    ''' </summary>
    Dim oXmlRoot As Xml.XmlElement
    ''' <summary>
    ''' Last element created. Each builder method reassigns it before appending, so it carries no
    ''' meaning between calls.
    ''' </summary>
    Dim oXmlCommand As Xml.XmlElement

    ''' <summary>
    ''' Raw text accumulated by SendCommand, one line per call ending in CRLF. It is sent only when
    ''' no XML root is pending.
    ''' </summary>
    Public sEcrCommand As String


    ''' <summary>
    ''' Characters per printed line, used for centring and right alignment. With 44, a 10-character
    ''' text is centred with 17 leading spaces.
    ''' </summary>
    Public m_com_row_line As Integer = 44
    Public m_comunication_type As String = "ETH"
    ''' <summary>
    ''' Request timeout in milliseconds, passed to HttpWebRequest.Timeout.
    ''' </summary>
    Public m_comunication_timeout As Integer = 10000

    Public m_ip As String = "192.168.1.206"
    Public m_ip_port As String = "9100"

    ''' <summary>
    ''' When non-empty, SendWebServer adds Basic authentication built from this value and
    ''' m_custom_password.
    ''' </summary>
    Public m_custom_user As String = String.Empty
    Public m_custom_password As String = String.Empty


    ''' <summary>
    ''' Running total of fiscal sale rows. FiscalOpen resets it, FiscalPrintRowSell changes it, and
    ''' FiscalClose compares the payments against it.
    ''' </summary>
    Private m_total_row_fiscal As Decimal = 0

    ''' <summary>
    ''' Key taken from the last successful reply: either four semicolon-separated receipt fields or
    ''' the responseData text. It keeps its old value when the reply has neither.
    ''' </summary>
    Public m_result_fiscal_key As String = String.Empty
    ''' <summary>
    ''' Raw body of the last reply, or the WebException message when the request failed.
    ''' </summary>
    Public m_result_log As String = String.Empty



    ''' <summary>
    ''' Overwrites the field defaults with module-level settings for host, port and user, so the
    ''' field initialisers act only as fallbacks before construction finishes.
    ''' </summary>
    Public Sub New(Optional ByVal m_cassa_number As Integer = 1)

        m_comunication_type = "ETH"
        Me.m_ip = m_RegCassaCom
        Me.m_ip_port = m_RegBaundRate
        Me.m_custom_user = m_config_reg_user


    End Sub


    ''' <summary>
    ''' Returns False whenever bolSendECR is False, so False here does not mean a failure; it only
    ''' means the text was queued. An empty sCommand adds nothing but can still trigger the send.
    ''' </summary>
    Public Function SendCommand(ByVal sCommand As String, Optional ByVal bolSendECR As Boolean = False) As Boolean

        If sCommand <> String.Empty Then
            sEcrCommand += sCommand & vbCrLf
        End If

        If bolSendECR = False Then
            Return False
        End If

        Return SendWebServer()


    End Function



    ''' <summary>
    ''' Accepts a server certificate only when the platform reported no SSL policy errors.
    ''' </summary>
    Private Shared Function CertificateHandler(ByVal sender As Object, ByVal certificate As X509Certificate, ByVal chain As X509Chain, ByVal SSLerror As SslPolicyErrors) As Boolean
        Return SSLerror = SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' Posts the pending request and returns True only when no exception occurred and the reply's
    ''' response attribute was not "false". On failure it writes a log file and offers a retry. The
    ''' retry is a nested call that resends the same payload, because the builder state is cleared
    ''' only at the end of this method. The outer call still returns False.
    ''' </summary>
    Private Function SendWebServer() As Boolean

        Dim oreturnXml As New Xml.XmlDocument

        ' Only m_ip is used to build the address, so a host:port form would have to be stored in
        ' m_ip itself.
        Dim myUrl As String = "http://" & Me.m_ip & "/xml/printer.htm"

        Dim return_status As Boolean = True

        Cursor.Current = Cursors.WaitCursor

        Try

            ServicePointManager.ServerCertificateValidationCallback = New RemoteCertificateValidationCallback(AddressOf CertificateHandler)
            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(myUrl), HttpWebRequest)
            request.ContentType = "application/xml"

            request.Accept = "text/plain; charset=utf-8"
            request.Method = "POST"

            ' Sends the body together with the headers instead of waiting for an interim
            ' 100-Continue reply from the device.
            request.ServicePoint.Expect100Continue = False

            If Me.m_custom_user <> String.Empty Then

                ' Encodes "user:password" as ISO-8859-1 bytes and then as Base64, following the
                ' HTTP Basic scheme.
                Dim encoded As String = System.Convert.ToBase64String(System.Text.Encoding.GetEncoding("ISO-8859-1").GetBytes(Me.m_custom_user & ":" & Me.m_custom_password))
                request.Headers.Add("Authorization", "Basic " + encoded)

            End If


            Dim sendCommand As String = String.Empty

            ' An XML root takes priority over the raw text. Raw text is sent as is, without the
            ' XML declaration.
            If oXmlRoot Is Nothing Then
                sendCommand = sEcrCommand
            Else
                sendCommand = getCustomXmlFormat(oXmlRoot.OuterXml)
            End If

            ' ContentLength must be the UTF-8 byte count, not the string length, because accented
            ' characters take more than one byte.
            Dim charEncoder As UTF8Encoding = New UTF8Encoding
            Dim byteSource() As Byte = charEncoder.GetBytes(sendCommand)

            request.ContentType = "application/xml"
            request.ContentLength = byteSource.Length

            request.Timeout = Me.m_comunication_timeout

            ' The whole body is written before GetResponse, so the request's timeout applies to
            ' both the upload and the reply.
            Using newStream As System.IO.Stream = request.GetRequestStream()

                newStream.Write(byteSource, 0, byteSource.Length)
                newStream.Flush()
                newStream.Close()
            End Using

            ' Recupero la risposta XML
            Try
                ' On success the raw reply is kept in m_result_log, both for the checks below and
                ' for callers.
                Using response As WebResponse = request.GetResponse()
                    Using sr As New StreamReader(response.GetResponseStream())
                        m_result_log = sr.ReadToEnd()
                    End Using
                End Using
            Catch we As WebException

                ' On an HTTP error the message text replaces the log. LoadXml then fails on that
                ' text and control moves to the outer Catch, which logs the error and offers the
                ' retry.
                Dim resp As WebResponse = we.Response
                If resp IsNot Nothing Then resp.Close()

                Me.m_result_log = we.Message

            End Try

            ' load response as xml
            oreturnXml.LoadXml(m_result_log)

            ' Reads the first attribute of the first "response" element. A reply without that
            ' element throws, and the outer Catch handles it as a communication error.
            Dim sResponse As String = oreturnXml.GetElementsByTagName("response").Item(0).Attributes(0).Value

            ' return_status is still True at this point, so the first message box is always shown
            ' before the retry prompt.
            If sResponse = "false" Then
                If return_status = True Then
                    MsgBox("Attenzione, errore comando in corso! " & vbCrLf & vbCrLf & Me.m_result_log, MsgBoxStyle.Critical)
                End If
                ' Logs whichever payload was actually sent, the XML root or the raw text, together
                ' with the printer's reply.
                Me.CreateLogFile(If(oXmlRoot Is Nothing, sEcrCommand, oXmlRoot.OuterXml), Me.m_result_log)
                If MsgBox("Controllare lo stato della stampante!" & vbCrLf & vbCrLf & "(Fine carta, inceppamento carta, sportello aperto, comunicazione...)" & vbCrLf & vbCrLf & "Vuoi rilanciare il comando in corso?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbYes Then
                    SendWebServer()
                End If
                return_status = False
            Else
                ' Errors while reading the key are swallowed, so a reply that has
                ' fiscalReceiptDate but lacks one of the other three tags leaves
                ' m_result_fiscal_key unchanged.
                Try
                    ' recupero l'ultima chiave fiscale prodotta
                    If m_result_log.Contains("fiscalReceiptDate") Then
                        ' Joins date, time, Z-report number and receipt number with ";" into one
                        ' key string.
                        Me.m_result_fiscal_key = oreturnXml.GetElementsByTagName("fiscalReceiptDate").Item(0).InnerText & ";" & oreturnXml.GetElementsByTagName("fiscalReceiptTime").Item(0).InnerText & ";" & oreturnXml.GetElementsByTagName("zRepNumber").Item(0).InnerText & ";" & oreturnXml.GetElementsByTagName("fiscalReceiptNumber").Item(0).InnerText
                    Else
                        If m_result_log.Contains("responseData") Then
                            Me.m_result_fiscal_key = oreturnXml.GetElementsByTagName("responseData").Item(0).InnerText
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If

        Catch ex As Exception

            ' An empty m_result_log means the failure came before any reply, so only the retry
            ' prompt appears and no details are shown.
            If Me.m_result_log <> String.Empty Then
                MsgBox(ex.Message & vbCrLf & vbCrLf & Me.m_result_log, MsgBoxStyle.Critical)
            End If

            ' ex.Message is logged instead of the reply, because at this point the reply may be
            ' missing or unreadable.
            Me.CreateLogFile(If(oXmlRoot Is Nothing, sEcrCommand, oXmlRoot.OuterXml), ex.Message)

            ' Retries only when the custom dialog returns OK; the nested call runs with the same
            ' pending payload.
            If mdlMain.MsgBoxExt("Controllare lo stato e la comunicazione della stampante fiscale Epson!" & vbCrLf & vbCrLf & "Vuoi rilanciare il comando in corso?", False, False, False, Nothing, False, False) = DialogResult.OK Then
                SendWebServer()
            End If
            return_status = False
        End Try

        ' Clearing here makes every command one-shot. Raw text is cleared only when it was the
        ' payload, so queued text survives the sending of an XML command.
        oreturnXml = Nothing
        If oXmlRoot Is Nothing Then sEcrCommand = String.Empty
        oXmlRoot = Nothing
        oXmlCommand = Nothing

        Cursor.Current = Cursors.Default

        Return return_status

    End Function

    ''' <summary>
    ''' WebClient subclass that copies its Timeout property onto every request it creates; the value
    ''' must be set before any download call.
    ''' </summary>
    Public Class WebClientExtended
        Inherits WebClient
        Public Property Timeout As Integer
        Protected Overrides Function GetWebRequest(address As Uri) As WebRequest
            Dim request As WebRequest = MyBase.GetWebRequest(address)
            request.Timeout = Timeout
            Return request
        End Function
    End Class

    ''' <summary>
    ''' Prepends the UTF-8 XML declaration plus CRLF to the serialized root and appends a trailing
    ''' CRLF.
    ''' </summary>
    Private Function getCustomXmlFormat(ByVal sCommand As String) As String
        Dim sXmlCommand As String = String.Empty

        sXmlCommand = sXmlCommand & "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf

        sXmlCommand = sXmlCommand & sCommand & vbCrLf

        Return sXmlCommand
    End Function

    Public Function setDiplay(ByVal sRiga1 As String, ByVal sRiga2 As String, Optional bolUpper As Boolean = True) As Boolean

        Dim status As Boolean = True

        Dim sCodice As String = String.Empty

        If bolUpper = True Then
            sRiga1 = sRiga1.ToUpper
            sRiga2 = sRiga2.ToUpper
        End If

        If sRiga1.Length < 20 Then sRiga1 = sRiga1 & Space(19 - sRiga1.Length)

        Try

            ' Builds and sends in one call, which replaces anything that was pending in oXmlRoot.
            oXmlRoot = oXml.CreateElement("printerCommand")
            oXmlCommand = oXml.CreateElement("displayText")


            oXmlCommand.SetAttribute("data", sRiga1 & " " & sRiga2)
            oXmlRoot.AppendChild(oXmlCommand)

            SendWebServer()

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    ''' <summary>
    ''' Closes a receipt with a subtotal, a total with payment 0 and payment type 1, and a cut, all
    ''' in one request.
    ''' </summary>
    Public Function setClear() As Boolean
        Dim status As Boolean = True
        Dim sCodice As String = String.Empty

        Try

            oXmlRoot = oXml.CreateElement("printerFiscalReceipt")
            oXmlCommand = oXml.CreateElement("printRecSubtotal")
            oXmlCommand.InnerText = ""
            oXmlRoot.AppendChild(oXmlCommand)

            oXmlCommand = oXml.CreateElement("printRecTotal")
            oXmlCommand.InnerText = ""
            oXmlRoot.AppendChild(oXmlCommand)
            ' Appending a node that is already a child moves it to the end, so the root still
            ' holds a single printRecTotal.
            oXmlCommand.SetAttribute("payment", "0")
            oXmlCommand.SetAttribute("paymentType", "1")
            oXmlRoot.AppendChild(oXmlCommand)

            oXmlCommand = oXml.CreateElement("endFiscalReceiptCut")
            oXmlCommand.InnerText = ""
            oXmlRoot.AppendChild(oXmlCommand)

            SendWebServer()

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    Public Function setTipiPagamenti() As Boolean
        Dim status As Boolean = True

        Try

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    Public Function setIntestazione(ByVal sRiga1 As String, ByVal sRiga2 As String, ByVal sRiga3 As String, _
                                    ByVal sRiga4 As String, ByVal sRiga5 As String, ByVal sRiga6 As String) As Boolean
        Dim status As Boolean = True

        Try

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    ''' <summary>
    ''' A one-element command request, sent at once.
    ''' </summary>
    Public Function CashOpen() As Boolean
        Dim status As Boolean = True

        Try

            oXmlRoot = oXml.CreateElement("printerCommand")
            oXmlCommand = oXml.CreateElement("openDrawer")
            oXmlCommand.InnerText = ""
            oXmlRoot.AppendChild(oXmlCommand)

            SendWebServer()

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    ''' <summary>
    ''' Sends directIO command 8006 with twelve digits: the start and end dates, each as ddMMyy. The
    ''' number arguments are not included in the data in either branch.
    ''' </summary>
    Public Function ReadDGFE(ByVal sData1 As Date, ByVal sData2 As Date, Optional ByVal nDalNumero As Integer = 0, Optional ByVal nAlNumero As Integer = 0) As Boolean
        Dim status As Boolean = True

        Try

            If nDalNumero = 0 And nAlNumero = 0 Then

                oXmlRoot = oXml.CreateElement("printerFiscalReceipt")
                oXmlCommand = oXml.CreateElement("directIO")

                oXmlCommand.SetAttribute("command", "8006")
                oXmlCommand.SetAttribute("data", sData1.ToString("ddMMyy") & sData2.ToString("ddMMyy"))
                oXmlRoot.AppendChild(oXmlCommand)

            Else

                oXmlRoot = oXml.CreateElement("printerFiscalReceipt")
                oXmlCommand = oXml.CreateElement("directIO")

                oXmlCommand.SetAttribute("command", "8006")
                oXmlCommand.SetAttribute("data", sData1.ToString("ddMMyy") & sData2.ToString("ddMMyy"))

                oXmlRoot.AppendChild(oXmlCommand)

            End If


            SendWebServer()

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function


    ''' <summary>
    ''' Converts the text to the device's ten-digit ddMMyyHHmm form and sends it. An unparsable text
    ''' only shows a warning, and the method still returns True.
    ''' </summary>
    Public Function CashChangeData(ByVal sData As String) As Boolean
        Dim status As Boolean = True

        Try

            ' Each dot becomes a colon followed by two spaces, so a time written with dots can
            ' pass IsDate.
            sData = Replace(sData, ".", ":  ")

            If IsDate(sData) Then

                oXmlRoot = oXml.CreateElement("printerCommand")
                oXmlCommand = oXml.CreateElement("setDateTime")
                oXmlCommand.InnerText = ""
                oXmlCommand.SetAttribute("date", CDate(sData).ToString("ddMMyyHHmm"))
                oXmlRoot.AppendChild(oXmlCommand)

                SendWebServer()

            Else
                MsgBox("Attenzione, data non valida!", vbExclamation)
            End If

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    Public Function CashFiscalDelete(ByVal sImporto As String, Optional ByVal sOperatore As String = "") As Boolean
        Dim status As Boolean = True

        Try

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    ''' <summary>
    ''' Sends the same X-report request as ReportGiornalieri, with operator 1.
    ''' </summary>
    Public Function CashReadFiscalClose() As Boolean
        Dim status As Boolean = True

        Try

            oXmlRoot = oXml.CreateElement("printerFiscalReport")
            oXmlCommand = oXml.CreateElement("printXReport")

            oXmlCommand.SetAttribute("operator", "1")
            oXmlRoot.AppendChild(oXmlCommand)
            SendWebServer()

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    ''' <summary>
    ''' Sends a Z-report request with an empty description.
    ''' </summary>
    Public Function CashFiscalClose() As Boolean
        Dim status As Boolean = True

        Try

            oXmlRoot = oXml.CreateElement("printerFiscalReport")
            oXmlCommand = oXml.CreateElement("printZReport")

            oXmlCommand.SetAttribute("description", "")
            oXmlRoot.AppendChild(oXmlCommand)
            SendWebServer()

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    Public Function CashFiscalReg1() As Boolean
        Dim status As Boolean = True

        Try

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    ''' <summary>
    ''' Starts a new non-fiscal root without sending anything; the print-row methods append to it,
    ''' and NoFiscalClose sends it.
    ''' </summary>
    Public Function NoFiscalOpen() As Boolean

        Dim status As Boolean = True

        Try

            oXmlRoot = oXml.CreateElement("printerNotFiscal")
            oXmlCommand = oXml.CreateElement("beginNotFiscal")
            oXmlCommand.InnerText = ""
            oXmlRoot.AppendChild(oXmlCommand)

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    ''' <summary>
    ''' Appends the end element to the root opened by NoFiscalOpen and sends it. Without an open
    ''' root, the Catch shows a message and returns False.
    ''' </summary>
    Public Function NoFiscalClose() As Boolean

        Dim status As Boolean = True

        Try

            oXmlCommand = oXml.CreateElement("endNotFiscal")
            oXmlCommand.InnerText = ""
            oXmlRoot.AppendChild(oXmlCommand)

            SendWebServer()

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    ''' <summary>
    ''' Appends one printNormal line. Alignment 0 is left, 1 is centred and 2 is right, and any
    ''' other value appends nothing. Text longer than m_com_row_line makes Space throw, and that is
    ''' reported as a failure.
    ''' </summary>
    Public Function NoFiscalPrintRow(ByVal sText As String, _
                                     Optional ByVal nAlignment As Integer = 0, _
                                     Optional ByVal nFont As Integer = 1) As Boolean


        Dim status As Boolean = True

        Try

            If nAlignment = 0 Then

                oXmlCommand = oXml.CreateElement("printNormal")
                oXmlCommand.InnerText = ""
                oXmlCommand.SetAttribute("font", nFont.ToString)
                oXmlCommand.SetAttribute("data", sText)
                oXmlRoot.AppendChild(oXmlCommand)

            End If

            ' The division yields a Double that is rounded when converted to an Integer: with 44
            ' and a 9-character text, 35 / 2 = 17.5 becomes 18 spaces.
            If nAlignment = 1 Then
                oXmlCommand = oXml.CreateElement("printNormal")
                oXmlCommand.InnerText = ""
                oXmlCommand.SetAttribute("font", nFont.ToString)
                oXmlCommand.SetAttribute("data", Space((m_com_row_line - sText.Length) / 2) & sText)
                oXmlRoot.AppendChild(oXmlCommand)
            End If

            ' Pads to the full line width; a 10-character text gets 34 leading spaces with a width
            ' of 44.
            If nAlignment = 2 Then


                oXmlCommand = oXml.CreateElement("printNormal")
                oXmlCommand.InnerText = ""
                oXmlCommand.SetAttribute("font", nFont.ToString)
                oXmlCommand.SetAttribute("data", Space(m_com_row_line - sText.Length) & sText)
                oXmlRoot.AppendChild(oXmlCommand)

            End If

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    ''' <summary>
    ''' Prints a sale line on a non-fiscal document: optional "qty X ", the description cut to 36
    ''' characters, and the price right-aligned to the line width. It appends only and does not
    ''' change m_total_row_fiscal.
    ''' </summary>
    Public Function NoFiscalPrintRowSell(ByVal nQnt As Integer, ByVal sText As String, ByVal nPrice As Decimal, _
                                         Optional ByVal bolUpperCase As Boolean = True, _
                                        Optional ByVal nFont As Integer = 1) As Boolean
        Dim status As Boolean = True
        Dim sRow As String = String.Empty
        ' FormatNumber uses the current culture, so the decimal separator follows the machine
        ' settings.
        Dim sValue As String = FormatNumber(nPrice, 2)
        Dim sqnt As String = nQnt.ToString
        If bolUpperCase = True Then sText = sText.ToUpper
        sText = getDescrizioneArticolo(sText, 36, False)
        Try
            If nQnt = 0 Then
                sRow = sText & Space(m_com_row_line - sText.Length - sValue.Length) & sValue
            Else
                ' Example: quantity 2, "PIZZA", a 4-character price gives "2 X PIZZA" (9
                ' characters) followed by 31 spaces and the price, 44 characters in all.
                sRow = sqnt & " X " & sText & Space(m_com_row_line - (sqnt & " X " & sText).Length - sValue.Length) & sValue
            End If
            oXmlCommand = oXml.CreateElement("printNormal")

            oXmlCommand.SetAttribute("operator", "1")
            oXmlCommand.SetAttribute("font", nFont.ToString)
            oXmlCommand.SetAttribute("data", sRow)
            oXmlRoot.AppendChild(oXmlCommand)
        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    ''' <summary>
    ''' Appends a centred letterhead for each row of the table; a table with several rows repeats
    ''' the block. A non-fiscal root must already be open.
    ''' </summary>
    Public Sub NoFiscalPrintIntestazioneAzienda()
        Dim dt As DataTable = getDataTable("SELECT * FROM Attività", "Table", Nothing, True)
        For Each mRow As DataRow In dt.Rows
            Dim sRaga As String = mRow("IntestazioneStampa").ToString.ToUpper
            ' Falls back to the Ragione column when IntestazioneStampa is empty.
            If sRaga = String.Empty Then sRaga = mRow("Ragione").ToString.ToUpper
            NoFiscalPrintRow(sRaga, 1)
            NoFiscalPrintRow(mRow("intestatario").ToString.ToUpper, 1)
            NoFiscalPrintRow(mRow("indirizzo").ToString.ToUpper, 1)
            NoFiscalPrintRow(mRow("cap").ToString.ToUpper & " " & mRow("citta").ToString.ToUpper & " (" & mRow("provincia").ToString.ToUpper & ")", 1)
            ' Phone and VAT lines are printed only when the value is not empty.
            If mRow("Telefono").ToString <> String.Empty Then NoFiscalPrintRow("TEL. " & mRow("Telefono").ToString.ToUpper, 1)
            If mRow("PartitaIva").ToString <> String.Empty Then NoFiscalPrintRow("P.IVA " & mRow("PartitaIva").ToString.ToUpper, 1)
        Next
        dt.Dispose()
    End Sub

    ''' <summary>
    ''' Resets the row total and starts a new fiscal root. Nothing is sent until FiscalClose.
    ''' </summary>
    Public Function FiscalOpen() As Boolean

        Dim status As Boolean = True

        Try

            Me.m_total_row_fiscal = 0
            oXmlRoot = oXml.CreateElement("printerFiscalReceipt")
            oXmlCommand = oXml.CreateElement("beginFiscalReceipt")
            oXmlCommand.InnerText = ""
            oXmlRoot.AppendChild(oXmlCommand)

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function


    ''' <summary>
    ''' Removes commas, dots, spaces and the euro sign, so "€ 1.234,56" becomes "123456".
    ''' </summary>
    Private Function getValueNumber(ByVal sValue As String) As String
        Dim return_Number As String = String.Empty
        return_Number = sValue
        return_Number = Replace(return_Number, ",", "")
        return_Number = Replace(return_Number, ".", "")
        return_Number = Replace(return_Number, " ", "")
        return_Number = Replace(return_Number, "€", "")
        Return return_Number
    End Function

    ''' <summary>
    ''' Normalises a description: accented vowels become plain ones, quotes and ® are removed, the
    ''' text is trimmed and cut to nMaxLenght. When bolCompleteSpace is set, it is right-padded to
    ''' exactly nMaxLenght.
    ''' </summary>
    Private Function getDescrizioneArticolo(ByVal sArticoloDescrizione As String, Optional nMaxLenght As Integer = 36, Optional bolCompleteSpace As Boolean = False) As String
        Dim sArticoloText As String = String.Empty
        sArticoloDescrizione = Replace(sArticoloDescrizione, "à", "a")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "è", "e")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "ì", "i")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "ò", "o")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "ù", "u")
        'Sostituisce l'apice
        sArticoloDescrizione = Replace(sArticoloDescrizione, "'", "")
        sArticoloDescrizione = Replace(sArticoloDescrizione, Chr(34), "")
        sArticoloDescrizione = Replace(sArticoloDescrizione, "®", "")
        ' Removes "X " only where it starts a word, so "BOX MENU" stays as it is. Only the
        ' uppercase form is matched.
        sArticoloDescrizione = System.Text.RegularExpressions.Regex.Replace(sArticoloDescrizione, "\bX ", "")
        sArticoloDescrizione = Trim(sArticoloDescrizione)
        ' Mid is 1-based, so this keeps the first nMaxLenght characters.
        If sArticoloDescrizione.Length > nMaxLenght Then sArticoloDescrizione = Mid(sArticoloDescrizione, 1, nMaxLenght)
        If bolCompleteSpace Then
            If sArticoloDescrizione.Length < nMaxLenght Then sArticoloDescrizione = sArticoloDescrizione & Space(nMaxLenght - sArticoloDescrizione.Length)
        End If
        Return sArticoloDescrizione
    End Function

    ''' <summary>
    ''' Appends the payment totals and the final cut to the open fiscal root, then sends it.
    ''' Afterwards it compares the amount paid with m_total_row_fiscal and, when the payments fall
    ''' short, sends an extra closing request.
    ''' </summary>
    Public Function FiscalClose(ByRef dtPagamenti As DataTable, _
                                Optional ByVal nIDPagamento As Integer = 0, _
                                Optional ByVal nIncassato As Decimal = 0, _
                                Optional ByVal bolChiudiScontrinoFidelity As Boolean = True) As Boolean


        Dim nTypoPayment As Integer = 0
        Dim status As Boolean = True


        Dim nTotalPayment As Decimal = 0
        Dim nTotalCount As Integer = 0


        ' A Nothing or broken table leaves nTotalCount at 0, which selects the single-payment path
        ' below.
        Try ' in caso di DataTable non valido
            nTotalCount = dtPagamenti.Rows.Count
        Catch ex As Exception
        End Try

        Try

            If dtPagamenti Is Nothing Or nTotalCount = 0 Then


                ' pagamento di default
                nTypoPayment = nIDPagamento

                ' Converts the application's payment id into the printer's payment type through
                ' mdlMain.getPagamentoRT.
                nTypoPayment = mdlMain.getPagamentoRT(nTypoPayment)


                ' A payment of "0" leaves the amount to the printer; otherwise the amount is sent
                ' in cents, so 20.5 becomes 2050.
                If nIncassato = 0 Then

                    nTotalPayment = Me.m_total_row_fiscal

                    oXmlCommand = oXml.CreateElement("printRecTotal")
                    oXmlCommand.InnerText = ""
                    oXmlCommand.SetAttribute("description", mdlMain.getPagamento(nIDPagamento))
                    oXmlCommand.SetAttribute("payment", "0")
                    oXmlCommand.SetAttribute("paymentType", nTypoPayment)
                    oXmlRoot.AppendChild(oXmlCommand)

                    oXmlCommand = oXml.CreateElement("endFiscalReceiptCut")
                    oXmlCommand.InnerText = ""
                    oXmlRoot.AppendChild(oXmlCommand)


                    SendWebServer()
                Else

                    nTotalPayment = nIncassato

                    oXmlCommand = oXml.CreateElement("printRecTotal")
                    oXmlCommand.InnerText = ""
                    oXmlCommand.SetAttribute("description", mdlMain.getPagamento(nIDPagamento))
                    oXmlCommand.SetAttribute("payment", nIncassato * 100)
                    oXmlCommand.SetAttribute("paymentType", nTypoPayment)
                    oXmlRoot.AppendChild(oXmlCommand)

                    oXmlCommand = oXml.CreateElement("endFiscalReceiptCut")
                    oXmlCommand.InnerText = ""
                    oXmlRoot.AppendChild(oXmlCommand)

                    SendWebServer()

                End If

            Else

                ' One printRecTotal is added per payment row, using the row's Totale and Codice
                ' columns.
                For Each dr As DataRow In dtPagamenti.Rows

                    ' The string is converted implicitly to Decimal, so the current culture
                    ' decides how separators are read.
                    nTotalPayment += dr.Item("Totale").ToString ' totale pagamento
                    nTypoPayment = CInt(dr.Item("Codice").ToString)
                    nTypoPayment = mdlMain.getPagamentoRT(nTypoPayment)

                    Dim sImporto As String = getValueNumber(dr.Item("Totale").ToString)

                    ' Only the sign of this value is used: any non-zero digits make it greater
                    ' than 0.
                    Dim dblResto As Decimal = getValueNumber(dr.Item("resto").ToString)

                    ' For payment type 5 with change due, the amount is sent as 0 instead of the
                    ' row total.
                    If (nTypoPayment = 5 And dblResto > 0) Then
                        oXmlCommand = oXml.CreateElement("printRecTotal")
                        oXmlCommand.InnerText = ""
                        oXmlCommand.SetAttribute("description", mdlMain.getPagamento(dr.Item("Codice").ToString))
                        oXmlCommand.SetAttribute("payment", CInt(0))
                        oXmlCommand.SetAttribute("paymentType", nTypoPayment)
                        oXmlRoot.AppendChild(oXmlCommand)
                    Else

                        oXmlCommand = oXml.CreateElement("printRecTotal")
                        oXmlCommand.InnerText = ""
                        oXmlCommand.SetAttribute("description", mdlMain.getPagamento(dr.Item("Codice").ToString))
                        ' solo 80 tipi di pagamento fiscale censiti, da 1 a 80, oltre 80 sono confort e non soggetti ad erario
                        oXmlCommand.SetAttribute("payment", dr.Item("Totale").ToString * 100)
                        oXmlCommand.SetAttribute("paymentType", nTypoPayment)
                        oXmlRoot.AppendChild(oXmlCommand)
                    End If

                Next


                ' A single cut closes the receipt after all payment rows.
                oXmlCommand = oXml.CreateElement("endFiscalReceiptCut")
                oXmlCommand.InnerText = ""
                oXmlRoot.AppendChild(oXmlCommand)

                SendWebServer()

            End If

        Catch ex As Exception

            MsgBox("DataTable Pagmenti: " & ex.Message, vbCritical)
            status = False

        End Try

        ' Example: rows totalling 30 and payments of 25 show the warning and then send a total
        ' with payment type 1. The previous send has cleared oXmlRoot, so a fresh
        ' printerFiscalReceipt root is created here.
        If Me.m_total_row_fiscal > 0 And nTotalPayment < Me.m_total_row_fiscal Then
            MsgBox("Attenzione, errore calcolo righe/pagamenti!" & vbCrLf & vbCrLf & "Totale Pagamenti: " & nTotalPayment & " - Totale Righe: " & Me.m_total_row_fiscal, MsgBoxStyle.Critical)
            If oXmlRoot Is Nothing Then oXmlRoot = oXml.CreateElement("printerFiscalReceipt")
            oXmlCommand = oXml.CreateElement("printRecTotal")
            oXmlCommand.InnerText = ""
            oXmlCommand.SetAttribute("description", mdlMain.getPagamento(1))
            oXmlCommand.SetAttribute("paymentType", 1)
            oXmlRoot.AppendChild(oXmlCommand)
            oXmlCommand = oXml.CreateElement("endFiscalReceiptCut")
            oXmlCommand.InnerText = ""
            oXmlRoot.AppendChild(oXmlCommand)
            SendWebServer()
        End If
        Return status
    End Function

    ''' <summary>
    ''' Adds one fiscal sale, return or adjustment row to the open root and updates
    ''' m_total_row_fiscal. nPrice is a string, converted with the current culture.
    ''' </summary>
    Public Function FiscalPrintRowSell(ByVal nQnt As Integer, _
                                       ByVal sText As String, _
                                       ByVal nPrice As String, _
                                       Optional ByVal nSconto As Integer = 0, _
                                       Optional ByVal nReparto As Integer = 1, _
                                       Optional ByVal bolReso As Boolean = False,
                                       Optional bolUpperCase As Boolean = True) As Boolean

        Dim status As Boolean = True

        Dim nIVA As Integer = 1

        ' definisce lettera  A=1, B=2, C=3

        If bolUpperCase = True Then sText = sText.ToUpper
        ' Departments below 1 are forced to 1, so the nReparto > 0 test below always passes.
        If nReparto < 1 Then nReparto = 1

        Try

            sText = getDescrizioneArticolo(sText, 36, False)

            ' A positive nSconto replaces the price with the result of getScontoValue.
            If nSconto > 0 Then
                nPrice = getScontoValue(CDec(nPrice), nSconto)
            End If

            If nReparto > 0 Then
                If CDbl(nPrice) >= 0 Then

                    ' A return only lowers the running total; it adds no element to the request.
                    If Not bolReso Then
                        oXmlCommand = oXml.CreateElement("printRecItem")
                        oXmlCommand.InnerText = ""
                        oXmlCommand.SetAttribute("description", sText)
                        ' Prices are sent in cents: 4.5 becomes 450.
                        oXmlCommand.SetAttribute("unitPrice", CDbl(nPrice) * 100)
                        ' nel caso quantita' passare quantita * 1000
                        If nQnt > 1 Then
                            ' Quantity is sent in thousandths, so 3 becomes 3000. For a quantity
                            ' of 1 or less the attribute is left out.
                            oXmlCommand.SetAttribute("quantity", nQnt * 1000)
                            oXmlCommand.SetAttribute("idVat", "")
                        End If

                        oXmlCommand.SetAttribute("department", nReparto)
                        oXmlRoot.AppendChild(oXmlCommand)

                        ' Adds quantity × price, so 3 at 4.5 adds 13.5.
                        Me.m_total_row_fiscal += nQnt * nPrice

                    Else

                        Me.m_total_row_fiscal -= nQnt * nPrice

                    End If

                Else


                    ' A negative price becomes a subtotal adjustment of type 3 for its absolute
                    ' value: "-2" gives amount 200 and lowers the total by 2.
                    nPrice = Math.Abs(CDec(nPrice))

                    oXmlCommand = oXml.CreateElement("printRecSubtotalAdjustment")
                    oXmlCommand.InnerText = ""
                    oXmlCommand.SetAttribute("description", sText.ToUpper)
                    oXmlCommand.SetAttribute("adjustmentType", "3")
                    oXmlCommand.SetAttribute("amount", nPrice * 100)
                    oXmlCommand.SetAttribute("idVat", nIVA)
                    oXmlRoot.AppendChild(oXmlCommand)

                    Me.m_total_row_fiscal -= Math.Abs(CDec(nPrice))

                End If
            End If

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    ''' <summary>
    ''' Appends a message line inside a fiscal receipt. Alignment works as in NoFiscalPrintRow, and
    ''' any other value gives an empty message.
    ''' </summary>
    Public Function FiscalPrintRowNoFiscal(ByVal sText As String, Optional bolUpperCase As Boolean = True, Optional nAlignment As Integer = 0, Optional bolProgressivo As Boolean = False) As Boolean
        Dim status As Boolean = True

        Dim sRow As String = String.Empty

        If bolUpperCase = True Then sText = sText.ToUpper

        Try

            Select Case nAlignment

                Case 0 : sRow = sText
                Case 1 : sRow = Space((m_com_row_line - sText.Length) / 2) & sText
                Case 2 : sRow = Space(m_com_row_line - sText.Length) & sText

            End Select

            oXmlCommand = oXml.CreateElement("printRecMessage")
            oXmlCommand.SetAttribute("messageType", "1")
            ' The message is always upper-cased here, whatever bolUpperCase says.
            oXmlCommand.SetAttribute("message", sRow.ToUpper)
            oXmlCommand.SetAttribute("font", "1")
            oXmlRoot.AppendChild(oXmlCommand)

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    ''' <summary>
    ''' Appends a barcode of code type 3 to the open root, with hRIPosition 0. It sends nothing.
    ''' </summary>
    Public Function PrintRowBarcode(ByVal sText As String, Optional ByVal bolChiudiScontrinoFidelity As Boolean = True) As Boolean

        Dim status As Boolean = True

        Try

            oXmlCommand = oXml.CreateElement("printBarCode")
            oXmlCommand.SetAttribute("hRIPosition", "0")
            oXmlCommand.SetAttribute("codeType", "3")
            oXmlCommand.SetAttribute("code", sText)
            oXmlRoot.AppendChild(oXmlCommand)

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function


    ''' <summary>
    ''' Sends the X-report request; sTipo does not change the request.
    ''' </summary>
    Public Function ReportGiornalieri(sTipo As String) As Boolean
        Dim status As Boolean = True

        Dim sCodice As String = String.Empty

        Try

            oXmlRoot = oXml.CreateElement("printerFiscalReport")
            oXmlCommand = oXml.CreateElement("printXReport")

            oXmlCommand.SetAttribute("operator", "1")
            oXmlRoot.AppendChild(oXmlCommand)
            SendWebServer()

        Catch ex As Exception
            MsgBox(ex.Message, vbCritical)
            status = False
        End Try

        Return status

    End Function

    Public Function InviaDatiPendentiAGE() As Boolean

        Dim status As Boolean = True
        Dim sCodice As String = String.Empty

        Try

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function


    ''' <summary>
    ''' Starts an annulment of a past document. The Z number and receipt number are zero-padded to
    ''' four digits (12 becomes "0012") and the date is sent as ddMMyy.
    ''' </summary>
    Public Function AGEDocumentDelete(ByVal sData As Date, ByVal sNumeroChiusura As Long, ByVal sNumeroScontrino As Long, ByVal sMatricola As String) As Boolean

        Dim status As Boolean = True

        Dim sCodice As String = String.Empty

        Try

            oXmlRoot = oXml.CreateElement("printerFiscalReceipt")
            oXmlCommand = oXml.CreateElement("beginRtDocAnnulment")


            oXmlCommand.SetAttribute("docRefZ", Format(sNumeroChiusura, "0000"))
            oXmlCommand.SetAttribute("docRefNumber", Format(sNumeroScontrino, "0000"))
            oXmlCommand.SetAttribute("docDate", sData.ToString("ddMMyy"))
            oXmlRoot.AppendChild(oXmlCommand)
            SendWebServer()

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    ''' <summary>
    ''' Sends directIO 4020 with data "01". The outcome is reported only through the return value
    ''' and the result fields.
    ''' </summary>
    Public Function TestConnessioneAGE() As Boolean

        Dim status As Boolean = True

        Dim sCodice As String = String.Empty

        Try

            oXmlRoot = oXml.CreateElement("printerCommand")
            oXmlCommand = oXml.CreateElement("directIO")

            oXmlCommand.SetAttribute("command", "4020")
            oXmlCommand.SetAttribute("data", "01")
            oXmlRoot.AppendChild(oXmlCommand)
            SendWebServer()

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    Public Function DGFESpazioLibero() As Boolean

        Dim status As Boolean = True

        Try

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    ''' <summary>
    ''' Pings up to nTestCount times, 25 ms apart, and returns True at the first reply. With the
    ''' default of 3, three failures return False.
    ''' </summary>
    Private Function TestAdressIP(sIp As String, Optional ByVal nTestCount As Integer = 3) As Boolean

        Dim nFail As Integer = 0

        If sIp = String.Empty Then Return False

SendPing:


        nFail += 1

        If My.Computer.Network.Ping(sIp) Then

        Else

            ' The string "25" is converted implicitly to an Integer number of milliseconds.
            Threading.Thread.Sleep("25")

            If nFail = nTestCount Then
                Return False
            Else
                GoTo SendPing
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Writes the payload, a separator line and the error text to a new file. Any failure is
    ''' skipped silently.
    ''' </summary>
    Private Sub CreateLogFile(ByVal sCommand As String, ByVal sError As String)
        On Error Resume Next
        Dim dAdesso As Date = Now
        ' The name has one-second resolution, so two errors within the same second write to the
        ' same file and the second overwrites the first.
        Dim log1 As String = m_Local_Dir_RegCassa & "error_custom_" & dAdesso.Year & "_" & Format(dAdesso.Month, "00") & "_" & Format(dAdesso.Day, "00") & "_" & Format(dAdesso.Hour, "00") & "_" & Format(dAdesso.Minute, "00") & "_" & Format(dAdesso.Second, "00") & ".txt"
        Dim log2 As IO.StreamWriter
        log2 = IO.File.CreateText(log1)
        log2.Write(sCommand)
        log2.Write(vbCrLf)
        log2.Write("*********************************************************************************************************")
        log2.Write(vbCrLf)
        log2.Write(sError)

        log2.Flush()
        log2.Close()
    End Sub


    ''' <summary>
    ''' Appends the lottery code to the open root only when it has 8 or 16 characters; any other
    ''' length returns False and appends nothing.
    ''' </summary>
    Public Function FiscalPrintRowCodiceLotteria(ByVal sCodice As String) As Boolean

        Dim status As Boolean = True

        ' controllo validita codice lotteria

        If sCodice.Length <> 8 And sCodice.Length <> 16 Then
            Return False
        End If

        Try

            If sCodice.Length = 8 Then

                oXmlCommand = oXml.CreateElement("setLotteryCode")
                oXmlCommand.SetAttribute("code", sCodice)
                oXmlRoot.AppendChild(oXmlCommand)

            End If

            If sCodice.Length = 16 Then

                oXmlCommand = oXml.CreateElement("setLotteryCode")
                oXmlCommand.SetAttribute("code", sCodice)
                oXmlRoot.AppendChild(oXmlCommand)

            End If

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    ''' <summary>
    ''' Sends the reprint request for the last receipt at once.
    ''' </summary>
    Public Function FiscalPrintRistampaUltimoScontrino() As Boolean

        Dim status As Boolean = True

        Dim sCodice As String = String.Empty

        Try

            oXmlRoot = oXml.CreateElement("printerCommand")
            oXmlCommand = oXml.CreateElement("printDuplicateReceipt")


            oXmlCommand.SetAttribute("Operator", "")
            oXmlRoot.AppendChild(oXmlCommand)
            SendWebServer()

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function

    ''' <summary>
    ''' Appends a barcode of code type 6 to the open root. It sends nothing.
    ''' </summary>
    Public Function PrintRowQrCode(ByVal sText As String) As Boolean

        Dim status As Boolean = True

        Try

            oXmlCommand = oXml.CreateElement("printBarCode")
            oXmlCommand.SetAttribute("codeType", "6")
            oXmlCommand.SetAttribute("code", sText)
            oXmlRoot.AppendChild(oXmlCommand)

        Catch ex As Exception
            MsgBox(ex.Message, vbCritical)
            status = False
        End Try

        Return status

    End Function


    ''' <summary>
    ''' Sends directIO 3217 and rebuilds a serial string from the responseData key. It returns an
    ''' empty or partial string when the request fails.
    ''' </summary>
    Public Function FiscalPrintMatricolaRT() As String

        Dim sMatricola As String = String.Empty

        Try

            oXmlRoot = oXml.CreateElement("printerCommand")
            oXmlCommand = oXml.CreateElement("directIO")

            oXmlCommand.SetAttribute("command", "3217")
            oXmlCommand.SetAttribute("data", "01")
            oXmlRoot.AppendChild(oXmlCommand)
            ' Cleared first so that a failed send cannot leave an older key to be parsed below.
            m_result_fiscal_key = String.Empty
            SendWebServer()

            ' This depends on the responseData key set by the send just above. Mid is 1-based and
            ' returns a shorter or empty string when the key is too short, so a failed send yields
            ' a short or empty value rather than an error. Example: for the key "0123456789AB" the
            ' result is "AB" + "89" + "234567" = "AB89234567", with "M" or "I" inserted after "AB"
            ' when characters 9-10 are EX/EY or EB.
            sMatricola = Mid(m_result_fiscal_key, 11, 2)
            Dim sMatricolaEx As String = Mid(m_result_fiscal_key, 9, 2).ToString.ToUpper
            If sMatricolaEx = "EX" OrElse sMatricolaEx = "EY" Then
                sMatricola &= "M"
            ElseIf sMatricolaEx = "EB" Then
                sMatricola &= "I"
            End If

            sMatricola &= Mid(m_result_fiscal_key, 9, 2)
            sMatricola &= Mid(m_result_fiscal_key, 3, 6)

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)

        End Try

        Return sMatricola

    End Function

    ''' <summary>
    ''' Appends two directIO elements to the open root: 1133 chooses the delivery channel and 1132
    ''' carries the address with a trailing space. It sends nothing.
    ''' </summary>
    Public Function FiscalPrintSendEmail(ByVal sDigitalEmail As String, ByVal sDigitalMobile As String, Optional ByVal sDigitalType As Long = 0) As Boolean
        ' email
        Dim status As Boolean = True

        ' digital first lane
        Dim id As String = "01"
        Dim eid As String = "01"
        Dim money_code As String = "01"
        If sDigitalType = 1 Then money_code = "02"
        ' The mobile number is chosen when sDigitalType is 1, or when only the mobile number is
        ' given.
        If sDigitalEmail = String.Empty And sDigitalMobile <> String.Empty Then money_code = "02"

        Try

            ' "02" consente l’invio via mail; "13" consente l’invio tramite SMS.
            oXmlCommand = oXml.CreateElement("directIO")


            oXmlCommand.SetAttribute("command", "1133")
            ' E-mail only gives data "010102" followed by "0101" plus the e-mail address; mobile
            ' only gives "010113" followed by "0102" plus the mobile number.
            oXmlCommand.SetAttribute("data", id & eid & If(money_code = "02", "13", "02"))
            oXmlRoot.AppendChild(oXmlCommand)


            oXmlCommand = oXml.CreateElement("directIO")
            oXmlCommand.SetAttribute("command", "1132")

            If money_code = "01" Then
                oXmlCommand.SetAttribute("data", id & "01" & sDigitalEmail & " ")
            End If

            If money_code = "02" Then
                oXmlCommand.SetAttribute("data", id & "02" & sDigitalMobile & " ")
            End If

            oXmlRoot.AppendChild(oXmlCommand)

        Catch ex As Exception

            MsgBox(ex.Message, vbCritical)
            status = False

        End Try

        Return status

    End Function


End Class
