Imports System.IO.Ports


''' <summary>
''' Builds one receipt as a list of ESC/POS command strings, starting with the printer reset, and
''' sends the whole list once per copy. Each copy therefore starts with its own reset and clears any
''' bold or alignment left over from the copy before.
''' </summary>
Public Class clsPrintEscPos
    ' Indirizzo Stampante in IP V4
    Public m_ip_adress As String = m_config_printer_ip
    Public m_port As String = m_config_printer_port
    Public m_com_port As String = m_config_printer_serial

    ' Lista comandi da trasmettere con funzione List
    Private m_command As List(Of String) = New List(Of String)

    ' Dimensione Max riga
    Private m_row_chr_lenght As Integer = 48

    ' Caratteri di controllo ESC/POS
    Private Const ESC = Chr(&H1B)
    Private Const FS = Chr(&H1C)
    Private Const GS = Chr(&H1D)

    ' Comandi stanadard ESC/POS
    Private Const INITPRINTER = ESC + "@"
    Private Const ALIGNLEFT = ESC + "a" + Chr(0)
    Private Const ALIGNCENTER = ESC + "a" + Chr(1)
    Private Const ALIGNRIGHT = ESC + "a" + Chr(2)
    Private Const FEEDPAPER = GS + "VB" + Chr(0)
    Private Const PAPEROUT = GS + "c" + Chr(3) + Chr(0)
    Private Const DRAWERKICK_0 = ESC + "p" + Chr(0) + "t1"
    Private Const DRAWERKICK_1 = ESC + "p" + Chr(1) + "t1"
    Private Const BOLDON = ESC + "G" + Chr(1)
    Private Const BOLDOFF = ESC + "G" + Chr(0)
    Private Const DOUPLEON = ESC + "!" + Chr(17)
    Private Const DOUPLEOFF = ESC + "!" + Chr(0)

    'Costruttore
    Sub New()
        ' Inizializza Stampante (nota nelle specifiche è reinizializzata dopo un ritardo settato con la tecnologia CutOff
        m_command.Add(INITPRINTER)

        'Se la dimensione riga definita nelle configurazione è superiore a ZERO viene sovrascritto il valore (bisogna controllare che il parametro sia corretto cioè commisurato alla dimensione del carattere in Stampa)
        If m_config_printer_row_lenght > 0 Then m_row_chr_lenght = m_config_printer_row_lenght
    End Sub

    ' Stampa comande
    Function Print(Optional nCopie As Integer = 1) As Boolean
        Dim bRet As Boolean = True
        ' The paper commands go at the end of the list, so every copy sent below ends with them.
        m_command.Add(PAPEROUT)
        m_command.Add(FEEDPAPER)

        ' Stampa N. copie richieste
        For c As Integer = 1 To nCopie
            ' Trasmette Comandi su stampante
            bRet = escposSendIP(m_command)
            ' Lascio 1/4 di Secondo tra le stampe multiple
            Threading.Thread.Sleep(250)
        Next

        ' Only the last copy's result is returned, because each copy overwrites bRet. With nCopie
        ' of 0 or less nothing is sent and the result is True.
        Return bRet
    End Function

    ' Stampe comande su Porta Seriale
    Function PrintCom(Optional nCopie As Integer = 1) As Boolean
        Dim nLineNbyte As Integer = 48
        Dim bRet As Boolean = True
        m_command.Add(PAPEROUT)
        m_command.Add(FEEDPAPER)


        ' Stampa N. copie richieste
        For c As Integer = 1 To nCopie
            ' Trasmette Comandi su stampante
            bRet = escposSendCOM(m_command)
            ' Lascio 1/4 di Secondo tra le stampe multiple
            Threading.Thread.Sleep(250)
        Next

        Return bRet
    End Function

    ' Trasmissione dati su porta IP
    Private Function escposSendIP(ByRef cmd As List(Of String)) As Boolean
        Dim bRet As Boolean = True
        Dim nRip As Integer = 0

        Dim skt As New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.Tcp)
        Try
            skt.SendTimeout = 2500
            skt.ReceiveTimeout = 2500
            ' A port value that is not a number fails in CInt here. It is caught like a connection
            ' error: a dialog is shown and False is returned.
            skt.Connect(m_ip_adress, CInt(m_port))
        Catch ex As Exception
            ' MsgBox blocks the calling thread until the user closes it. Errors raised by Send
            ' after connecting are not caught here.
            MsgBox("Error: " + ex.Message, MsgBoxStyle.Critical)
            skt.Close()
            Return False
        End Try

        Try
            'Tramette dati
            For a As Integer = 0 To cmd.Count - 1
                ' Adds a 25 ms pause before each command, so a receipt of N commands takes at least N
                ' × 25 ms to send.
                Threading.Thread.Sleep(25)
                ' Each command is encoded separately with code page IBM865, which the serial path also
                ' uses.
                Dim data As Byte() = Text.Encoding.GetEncoding("IBM865").GetBytes(cmd(a).ToString)
                skt.Send(data)
            Next

            'disconnetto socket
            skt.Disconnect(False)
        Finally
            skt.Close()
        End Try

        Return bRet
    End Function

    ' Trasmissione dati su porta seriale
    Public Function escposSendCOM(ByRef cmd As List(Of String), Optional ByVal nSleep As Integer = -1) As Boolean
        ' Se porta COM non configurata esce subito
        If m_com_port = String.Empty Then
            ' With no serial port configured, nothing is sent.
            Return False
        End If
        Dim port As New SerialPort(m_com_port) ' ESC/POS Serial Port
        Dim bRet As Boolean = True
        Dim nRip As Integer = 0
        Dim iFor As Integer = 0
        Dim nWait As Integer = 100
        Dim nOfset As Integer = 0

        'Se ho un Valore Attendo
        If nSleep > -1 Then nWait = nSleep

        ' These settings must match the printer's serial setup, because no handshake is used to
        ' pace the data.
        port.BaudRate = 9600
        port.Handshake = Handshake.None
        port.RtsEnable = False
        ' No DiscardNull: it only filters bytes read (none are), and Mono's SerialPort throws NotImplementedException on it.
        ' Set di caratteri
        port.Encoding = Text.Encoding.GetEncoding("IBM865")
        ' From here on, errors from Open, Write or Close are skipped and the function then
        ' returns False.
        On Error Resume Next
        port.Open()

        'Tramette dati
        For a As Integer = 0 To cmd.Count - 1
            nOfset = nOfset + 1
            ' Strings of 100 characters or more are written in two parts. For example, 130
            ' characters go out as 100 and then 30.
            If cmd(a).Length < 100 Then
                port.Write(cmd(a).ToString)
            Else
                port.Write(cmd(a).ToString.Substring(0, 100))
                port.Write(cmd(a).ToString.Substring(100, cmd(a).Length - 100))
            End If

        Next


        'chiudo porta com
        port.Close()
        If Err.Number <> 0 Then bRet = False

        Return bRet
    End Function

    ' Stampa riga di testo
    Sub PrintRow(oText As String, Optional oAlignment As Integer = 0, Optional oFontSize As Integer = 1, Optional oFontBold As Boolean = False, Optional oStepX As Integer = 0)
        Dim sTmp As String = String.Empty

        ' Cerifica Allineamento Carattere
        Select Case oAlignment
            Case 0
                m_command.Add(ALIGNLEFT)
                sTmp = oText
            Case 1
                m_command.Add(ALIGNCENTER)
                sTmp = oText
            Case 2
                m_command.Add(ALIGNRIGHT)
                sTmp = oText
            ' Unknown alignment values fall back to left.
            Case Else
                m_command.Add(ALIGNLEFT)
                sTmp = oText
        End Select

        If oFontBold Then m_command.Add(BOLDON)

        m_command.Add(sTmp + vbLf)

        If oFontBold Then m_command.Add(BOLDOFF)

    End Sub

    ' Stampa riga di testo (giustificata Sx Dx - lunghezza da parametrizzare in config.xml)
    Sub PrintRowPos(oTextLeft As String, oTextRight As String, Optional oFontSize As Integer = 1, Optional oFontBold As Boolean = False, Optional oStepX As Integer = 0)
        Dim sTmp As String = String.Empty

        If oFontBold Then m_command.Add(BOLDON)

        ' No alignment is sent here, so this row keeps the alignment set by the last PrintRow.
        m_command.Add(oTextLeft)

        ' Verifica valore Dimensione riga ottimale
        Dim nAttualLenght As Integer = m_row_chr_lenght - oTextLeft.Length - oTextRight.Length

        ' Pads between the texts. For example, a row of 48 with "TOTALE" (6) and "12,50 E" (7)
        ' gets 35 spaces. If the texts fill or exceed the row, one space is used and the line can
        ' run past the row length.
        If nAttualLenght > 0 Then
            m_command.Add(Space(nAttualLenght) + oTextRight + vbLf)
        Else
            m_command.Add(" " + oTextRight + vbLf)
        End If

        If oFontBold Then m_command.Add(BOLDOFF)

    End Sub

    ' Stampa Colonna min/max 4 colonne
    Sub PrintColumn(sCol1 As String, sCol2 As String, sCol3 As String, sCol4 As String, Optional oAlignment As Integer = 0, Optional oFontSize As Integer = 9, Optional oFontBold As Boolean = True, Optional oStepX As Integer = 0)
        Dim sTmp As String = sCol1 + "|" + sCol2 + "|" + sCol3 + "|" + sCol4
    End Sub

    ' Stampa Riga Vendita formattata
    Sub PrintRowVendita(ByVal nQnt As Decimal,
                        ByVal sDescrizione As String,
                        ByVal nPrezzo As Decimal,
                        Optional oStepEnter As Integer = 0,
                        Optional oFontBold As Boolean = False,
                        Optional oUpperCase As Boolean = True,
                        Optional oMaxLenght As Integer = 48)

        Dim sTmp As String = String.Empty
        Dim sPrezzo As String = String.Empty

        'Verifica se stampare tutto maiuscolo
        If oUpperCase Then sDescrizione = sDescrizione.ToUpper

        ' Verifica se passare alla riga successiva
        If oStepEnter = 1 Then m_command.Add(vbLf)

        ' Formatta virgole
        sDescrizione = Replace(sDescrizione, ", ", vbCrLf + "    ")

        ' Verifica se Servono Mangiare Sul Posto (Nota attiva senza Quantità e senza Prezzo)
        If nQnt > 0 Then
            ' For example, a quantity of 2 at 3.50 gives "2 X PANINO " and a price of 7.00
            ' multiplied out. FormatNumber uses the current culture's separators.
            sTmp = CStr(nQnt) + " X " + sDescrizione + " "
            sPrezzo = FormatNumber(CDec(nQnt * nPrezzo), 2) + " E"
        Else
            ' With no quantity, a non-zero price is printed as it is. A zero price prints an
            ' indented note with no price.
            If nPrezzo <> 0 Then
                sTmp = sDescrizione
                sPrezzo = FormatNumber(CDec(nPrezzo), 2) + " E"
            Else
                sTmp = "    " + sDescrizione + " "
                sPrezzo = String.Empty
            End If
        End If

        ' Per evitare errore moltiplicazione quantità x prezzo
        If nQnt = 0 Then nQnt = 1

        'Verifica dimensione Riga totale
        Dim nRimanente As Integer = oMaxLenght - (sTmp.Length - sTmp.LastIndexOf(ControlChars.Lf) - 1) - sPrezzo.Length

        'Controlla di non avere meno di 1 carattere
        If nRimanente < 1 Then nRimanente = 1

        sTmp = sTmp + Space(nRimanente) + sPrezzo

        ' Verifica se grassetto
        If oFontBold Then m_command.Add(BOLDON)

        ' Stampa riga
        m_command.Add(sTmp + vbLf)
        If oFontBold Then m_command.Add(BOLDOFF)

    End Sub


    ' Stampa Codice A Barre
    Sub PrintBarcode(sCodice As String)
        Dim sTmp As String = String.Empty

        ' Istruzioni codice A barre ITF con riduzione solo per alcuni tipi di stampe 
        sTmp = GS + "hP" '   Imposta altezza codice a barre
        sTmp = sTmp + GS + "w" + Chr(1)  ' Imposta larghezza/leggibilità del barcode
        sTmp = sTmp + GS + "f" + Chr(0)  ' Selezione tipo carattere HRI (stampato sotto al barcode)
        sTmp = sTmp + GS + "H" + Chr(2)  ' selezione posizione carattere HRI 2=Stampato sotto il barcode
        sTmp = sTmp + GS + "k" + Chr(&H45) + Chr(20)  ' Il secondo char dichiara lunghezza consentita celle
        sTmp = sTmp + sCodice + Chr(0) + vbCrLf
        sTmp = sTmp + GS + "d" + Chr(3) + vbCrLf
        sTmp = sTmp + GS + "@"

        m_command.Add(sTmp)
    End Sub

    ''' <summary>
    ''' The caller owns the returned Font and must dispose it.
    ''' </summary>
    Private Function getFontPrint(ByVal fontName As String, ByVal fontSize As Integer, ByVal isBold As Boolean, Optional ByVal isItalic As Boolean = False, Optional ByVal isStrikeout As Boolean = False) As Font
        Dim fntStyle As FontStyle = FontStyle.Regular

        If isBold Then
            fntStyle = fntStyle Or FontStyle.Bold
        End If

        If isItalic Then
            fntStyle = fntStyle Or FontStyle.Italic
        End If

        If isStrikeout Then
            fntStyle = fntStyle Or FontStyle.Strikeout
        End If

        Dim fontFooterMedium As New Font(fontName, fontSize, fntStyle)

        Return fontFooterMedium
    End Function

End Class
