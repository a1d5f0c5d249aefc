' Keeps the settings, cached printer information and connection state for a printer reached either
' through a serial port or through a UDP socket. Dest chooses the transport: InitCommunication
' opens it through InitRS232 or InitUDP and then sends request 1 through InviaRichiestaRS232 or
' InviaRichiestaUDP, RefreshIVA later sends request 2 over the same path, and CloseCommunication
' releases the port or socket. The flags COMattiva and ServizioUDPattivo record which transport
' opened, and RefreshIVA refuses to send unless the matching flag is set, so InitCommunication
' must succeed first. Read-only properties expose private fields that the constructor seeds with
' empty strings, "0" or False.
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms


Partial Public Class SF20_NET


    Dim RemoteIpEndPoint As New System.Net.IPEndPoint(IPAddress.Any, 0)
    ''' <summary>
    ''' Selects the transport for InitCommunication, RefreshIVA and CloseCommunication: SerialPort
    ''' takes the serial branch and every other value takes the UDP branch. The constructor turns
    ''' VoidPort into SerialPort.
    ''' </summary>
    Public Dest As PortTypeEnum
#Region "Proprietà - Variabili Pubbliche"
    '.:: Campi Dati ::.
    Private Model As String
    Private Serial_Number As String
    Private FW_Version As String
    ''' <summary>
    ''' Starts as an empty string in the constructor.
    ''' </summary>
    Private CheckFormat_Error As String


    Public ReadOnly Property Model_Info() As String
        Get
            Return Model
        End Get
    End Property

    Public ReadOnly Property Serial_Number_Info() As String
        Get
            Return Serial_Number
        End Get
    End Property

    ''' <summary>
    ''' This property has no As clause, so its type is Object and the string reaches callers boxed.
    ''' The same holds for every later _Info property declared without a type.
    ''' </summary>
    Public ReadOnly Property FW_Version_Info()
        Get
            Return FW_Version
        End Get
    End Property

    Public ReadOnly Property CheckFormat_Error_Info()
        Get
            Return CheckFormat_Error
        End Get
    End Property

    ''' <summary>
    ''' In VB every name in a Dim list with a trailing As clause gets that type, so all five
    ''' AliquotaIVA and all twenty IVA_Reparto fields are String. The constructor sets each one to
    ''' "0".
    ''' </summary>
    Private AliquotaIVA1, AliquotaIVA2, AliquotaIVA3, AliquotaIVA4, AliquotaIVA5 As String
    Private IVA_Reparto1, IVA_Reparto2, IVA_Reparto3, IVA_Reparto4, IVA_Reparto5 As String
    Private IVA_Reparto6, IVA_Reparto7, IVA_Reparto8, IVA_Reparto9, IVA_Reparto10 As String
    Private IVA_Reparto11, IVA_Reparto12, IVA_Reparto13, IVA_Reparto14, IVA_Reparto15 As String
    Private IVA_Reparto16, IVA_Reparto17, IVA_Reparto18, IVA_Reparto19, IVA_Reparto20 As String

    Public ReadOnly Property AliquotaIVA1_Info()
        Get
            Return AliquotaIVA1
        End Get
    End Property

    Public ReadOnly Property AliquotaIVA2_Info()
        Get
            Return AliquotaIVA2
        End Get
    End Property

    Public ReadOnly Property AliquotaIVA3_Info()
        Get
            Return AliquotaIVA3
        End Get
    End Property

    Public ReadOnly Property AliquotaIVA4_Info()
        Get
            Return AliquotaIVA4
        End Get
    End Property

    Public ReadOnly Property AliquotaIVA5_Info()
        Get
            Return AliquotaIVA5
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto1_Info()
        Get
            Return IVA_Reparto1
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto2_Info()
        Get
            Return IVA_Reparto2
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto3_Info()
        Get
            Return IVA_Reparto3
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto4_Info()
        Get
            Return IVA_Reparto4
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto5_Info()
        Get
            Return IVA_Reparto5
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto6_Info()
        Get
            Return IVA_Reparto6
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto7_Info()
        Get
            Return IVA_Reparto7
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto8_Info()
        Get
            Return IVA_Reparto8
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto9_Info()
        Get
            Return IVA_Reparto9
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto10_Info()
        Get
            Return IVA_Reparto10
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto11_Info()
        Get
            Return IVA_Reparto11
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto12_Info()
        Get
            Return IVA_Reparto12
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto13_Info()
        Get
            Return IVA_Reparto13
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto14_Info()
        Get
            Return IVA_Reparto14
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto15_Info()
        Get
            Return IVA_Reparto15
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto16_Info()
        Get
            Return IVA_Reparto16
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto17_Info()
        Get
            Return IVA_Reparto17
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto18_Info()
        Get
            Return IVA_Reparto18
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto19_Info()
        Get
            Return IVA_Reparto19
        End Get
    End Property

    Public ReadOnly Property IVA_Reparto20_Info()
        Get
            Return IVA_Reparto20
        End Get
    End Property

    ''' <summary>
    ''' Exposes the Boolean status flags declared further down. The constructor does not assign
    ''' them, so each reads False until something sets it.
    ''' </summary>
    Public ReadOnly Property Stato_NonOK_Info()
        Get
            Return StatoNonOK
        End Get
    End Property

    Public ReadOnly Property Fine_Carta_Info()
        Get
            Return FineCarta
        End Get
    End Property

    Public ReadOnly Property Sportello_Aperto_Info()
        Get
            Return SportelloAperto
        End Get
    End Property

    Public ReadOnly Property Display_Disconnesso_Info()
        Get
            Return DisplayDisconnesso
        End Get
    End Property

    '.:: Proprietà ::.
    Public COMPortNum As Integer
    ''' <summary>
    ''' Its zero value is replaced by bps115200 in the constructor. InitCommunication passes its
    ''' enum name, for example "bps115200", to InitRS232, which removes the "bps" prefix before
    ''' using the rest as the baud rate.
    ''' </summary>
    Public COMSpeed As COMSpeedEnum
    Public TCPAddress As String
    ''' <summary>
    ''' Defaults to 9101. It is narrowed from Long to Integer when passed to InitUDP, which binds
    ''' the local UdpClient to this port.
    ''' </summary>
    Public TCPPort As Long
    ''' <summary>
    ''' MaxRetryENQ and MaxRetryCMD get defaults of 5 and 10 in the constructor. InitCommunication
    ''' restores those defaults if a caller has set either one to zero.
    ''' </summary>
    Public MaxRetryENQ As Integer
    Public MaxRetryCMD As Integer
    Public RawDebugActive As RawDebugActiveType
    Public RawDebugFile As String
    ''' <summary>
    ''' Set to 12000 when zero. The constructor always sets TimeoutAction to RepeatCommand, whatever
    ''' value was there before.
    ''' </summary>
    Public TimeoutReply As Long
    Public TimeoutAction As TimeoutActionType


    ''' <summary>
    ''' The constructor resets it to CancelOnPaperEnd_Off.
    ''' </summary>
    Public CancelOnPaperEnd As CancelOnPaperEndType

    Private StatoNonOK As Boolean
    Private FineCarta As Boolean
    Private SportelloAperto As Boolean
    Private DisplayDisconnesso As Boolean
    ' The commands of the ticket. A plain list: a ListBox cannot be created under Mono without an X display.
    Private Class ListaComandi
        Public ReadOnly Items As New ArrayList
    End Class
    ''' <summary>
    ''' Created once in the constructor and emptied by every InitCommunication call, whether the
    ''' connection succeeds or fails.
    ''' </summary>
    Private Ticket As ListaComandi

    ''' <summary>
    ''' Hexadecimal-looking code strings that are assigned the same values in the constructor and
    ''' again at the end of each InitCommunication call.
    ''' </summary>
    Private cPaperEnd, cSpoOpen, cDispNok As String

    'CLASSE
    Public Sub New()
        ' A new instance has zero in each of these fields when the body runs, so each default
        ' applies. For example, TimeoutReply becomes 12000 and COMPortNum becomes 1, which
        ' InitRS232 turns into the port name "COM1".
        If TimeoutReply = 0 Then
            TimeoutReply = 12000
        End If
        TimeoutAction = TimeoutActionType.RepeatCommand

        If MaxRetryCMD = 0 Then
            MaxRetryCMD = 10
        End If

        If MaxRetryENQ = 0 Then
            MaxRetryENQ = 5
        End If

        If Dest = PortTypeEnum.VoidPort Then
            Dest = PortTypeEnum.SerialPort
        End If

        Model = ""
        FW_Version = ""
        Serial_Number = ""

        AliquotaIVA1 = "0"
        AliquotaIVA2 = "0"
        AliquotaIVA3 = "0"
        AliquotaIVA4 = "0"
        AliquotaIVA5 = "0"

        IVA_Reparto1 = "0"
        IVA_Reparto2 = "0"
        IVA_Reparto3 = "0"
        IVA_Reparto4 = "0"
        IVA_Reparto5 = "0"
        IVA_Reparto6 = "0"
        IVA_Reparto7 = "0"
        IVA_Reparto8 = "0"
        IVA_Reparto9 = "0"
        IVA_Reparto10 = "0"
        IVA_Reparto11 = "0"
        IVA_Reparto12 = "0"
        IVA_Reparto13 = "0"
        IVA_Reparto14 = "0"
        IVA_Reparto15 = "0"
        IVA_Reparto16 = "0"
        IVA_Reparto17 = "0"
        IVA_Reparto18 = "0"
        IVA_Reparto19 = "0"
        IVA_Reparto20 = "0"

        cPaperEnd = "2C"
        cSpoOpen = "33"
        cDispNok = "61"
        If COMPortNum = 0 Then
            COMPortNum = 1
        End If
        If COMSpeed = 0 Then
            COMSpeed = COMSpeedEnum.bps115200
        End If
        If TCPPort = 0 Then
            TCPPort = 9101
        End If
        If TCPAddress = "" Then
            TCPAddress = "0.0.0.0"
        End If

        RawDebugActive = RawDebugActiveType.RawDebug_Off
        ' Default path for the raw debug output. Raw debugging itself starts switched off.
        RawDebugFile = "C:\PrinterDebug.txt"

        Ticket = New ListaComandi()

        ' Both transport flags start False, so RefreshIVA logs an error and returns False until
        ' InitCommunication has opened a transport.
        COMattiva = False
        ServizioUDPattivo = False


        CancelOnPaperEnd = CancelOnPaperEndType.CancelOnPaperEnd_Off
        CheckFormat_Error = ""

    End Sub


    '.:: Funzioni Public ::.
    Public Function RefreshIVA() As Boolean

        Dim iRes As Boolean = False
        Dim result As Boolean

        If Dest = PortTypeEnum.SerialPort Then

            If Not COMattiva Then
                result = False
                ScriviLog(1, "Errore in RefreshIVA: porta RS232 / VCOM non attiva", 0, 2)
            Else
                iRes = InviaRichiestaRS232(2)

                If iRes = True Then
                    ScriviLog(1, "RefreshIVA OK", 0, 2)
                    result = True
                Else
                    ScriviLog(1, "Errore in RefreshIVA: aliquote IVA e IVA Reparti non aggiornati", 0, 2)
                    result = False
                End If
            End If
        ElseIf Not ServizioUDPattivo Then
            result = False
            ScriviLog(1, "Errore in RefreshIVA: comunicazione UDP non attiva", 0, 2)
        Else
            iRes = InviaRichiestaUDP(2)

            If iRes = True Then
                ScriviLog(1, "RefreshIVA OK", 0, 2)
                result = True
            Else
                ScriviLog(1, "Errore in RefreshIVA: aliquote IVA e IVA Reparti non aggiornati", 0, 2)
                result = False
            End If
        End If

        Return result
    End Function


    ''' <summary>
    ''' Builds a human-readable outcome in reply, for example "Inizializzazione Seriale fallita! "
    ''' followed by ReplyExt, and returns whether both the open and request 1 succeeded.
    ''' </summary>
    Public Function InitCommunication(ByRef reply As String) As Boolean

        Dim iRes As Boolean
        Dim result As Boolean
        reply = ""

        If Dest = PortTypeEnum.SerialPort Then

            reply = "Inizializzazione Seriale"

            iRes = InitRS232(COMPortNum, COMSpeed.ToString().Trim())

            If Not iRes Then
                reply = reply & " fallita!"
                COMattiva = False
                result = False
            Else
                ' ReplyExt is cleared before the request, so any text it holds when appended to
                ' reply below comes from this attempt.
                ReplyExt = ""
                iRes = InviaRichiestaRS232(1)

                If iRes = True Then
                    reply = reply & " OK. Acquisite Info della stampante"
                    result = True
                Else
                    ' When request 1 fails, the serial port is closed and COMattiva is cleared.
                    ' The next InitCommunication then builds a fresh SerialPort instead of reusing
                    ' this one. Errors while closing are ignored.
                    Try
                        If MSCOMM1.IsOpen = True Then
                            MSCOMM1.Close()
                        End If

                    Catch ex As Exception

                    End Try
                    reply = reply & " fallita! " & ReplyExt
                    COMattiva = False
                    result = False
                End If
            End If
        Else
            reply = "Inizializzazione TCPIP"

            iRes = InitUDP(TCPPort, TCPAddress)

            If Not iRes Then
                reply = reply & " fallita!"
                ServizioUDPattivo = False
                result = False
            Else
                ReplyExt = ""
                iRes = InviaRichiestaUDP(1)

                If iRes = True Then
                    reply = reply & " OK. Acquisite Info della stampante"
                    result = True

                Else

                    ' Clearing the flag before closing the client lets the next InitUDP bind a new
                    ' UdpClient instead of taking the already-active branch.
                    If ServizioUDPattivo = True Then
                        ServizioUDPattivo = False
                        Thread.Sleep(10) 'aspetto 10 milisecondi: raramente necessario se e' stato forzato un timeout di rete, ma ha una piccola possibilita di esserlo
                    End If
                    Try
                        RXUdpClient.Close()
                    Catch ex As Exception

                    End Try

                    reply = reply & " fallita! " & ReplyExt
                    result = False

                End If
            End If

        End If

        ' Runs after either branch, whatever the result, so the retry defaults, the status codes
        ' and the cleared Ticket are in place before any later command.
        If MaxRetryCMD = 0 Then
            MaxRetryCMD = 10
        End If

        If MaxRetryENQ = 0 Then
            MaxRetryENQ = 5
        End If

        cPaperEnd = "2C"
        cSpoOpen = "33"
        cDispNok = "61"
        Ticket.Items.Clear()

        Return result
    End Function


    ''' <summary>
    ''' Opens MSCOMM1 as COM&lt;nCOM&gt; with 8 data bits, no parity, one stop bit and no handshake.
    ''' It sets COMattiva to True only when the port reports open afterward.
    ''' </summary>
    Private Function InitRS232(ByVal nCOM As Integer, ByVal cSpeed As String) As Boolean

        Dim nBytes As Integer
        ' verb1 and verb0 start at 1 and drop to 0 when an already-open port has to be closed
        ' first. They are passed as the last two ScriviLog arguments for the opening attempt.
        Dim verb1 As Integer = 1
        Dim verb0 As Integer = 1

        nBytes = 1
        ' Strips the enum-name prefix, so "bps115200" becomes "115200".
        If cSpeed.Substring(0, 3).ToUpper = "BPS" Then
            cSpeed = cSpeed.Substring(3)
        End If
        Try 'NOTA: se la porta e' gia' aperta devo provare a chiuderla, prima di provare a riaprirla, senno' questo if impedisce la riapertura, quindi la verbosita' prevista POSITIVA non deve chiudere la porta seriale senno altera il successivo tentativo di apertura
            ' A SerialPort is created only when COMattiva is False. When COMattiva is True, the
            ' existing object is reused, closed if still open, and then reconfigured.
            If COMattiva = False Then
                MSCOMM1 = New System.IO.Ports.SerialPort
            End If
            If MSCOMM1.IsOpen = True Then
                ScriviLog(1, "Connessione RS232: Porta seriale già aperta, la chiudo", 1, 1)
                MSCOMM1.Close()
                verb1 = 0
                verb0 = 0
            End If
            With MSCOMM1
                .PortName = "COM" & nCOM.ToString().Trim()
                ' A non-numeric speed makes Convert.ToInt64 throw. The Catch below handles it and
                ' returns False.
                .BaudRate = Convert.ToInt64(cSpeed)
                .Parity = System.IO.Ports.Parity.None 'nessuna parita'
                .DataBits = 8 '8 bit di dati
                .StopBits = System.IO.Ports.StopBits.One 'un bit di stop
                .Handshake = System.IO.Ports.Handshake.None 'nessun protocollo di handshake
                .ReadTimeout = 500 ' 0.5 secondo (correntemente inutilizzato)
                .WriteTimeout = 500 ' 0.5 secondo (correntemente inutilizzato)

                ' ReceivedBytesThreshold is left at its default of 1 (nBytes): Mono's setter throws NotImplementedException.
                ScriviLog(1, "Connessione RS232: tentativo di apertura della Porta seriale", verb1, verb0)
                .Open()
            End With

            ' Open can return without throwing, so IsOpen is checked again before the connection
            ' is reported as active.
            If MSCOMM1.IsOpen = True Then
                ScriviLog(1, "Connessione RS232: APERTA Porta seriale", 0, 0)
                COMattiva = True
                Return True
            Else
                ScriviLog(1, "Connessione RS232: Porta seriale ancora CHIUSA - errore in apertura", 0, 2)
                Return False
            End If
        Catch ex As Exception
            ScriviLog(1, "Connessione RS232: Porta seriale ancora CHIUSA - errore in apertura", 0, 2)
            COMattiva = False
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Binds a UdpClient to local port nPort and clears RXbufferUDP. A bind failure, such as the
    ''' port already being in use, is caught and returns False.
    ''' </summary>
    Private Function InitUDP(ByVal nPort As Integer, ByVal cIP As String) As Boolean

        Dim iRes As Boolean
        ScriviLog(1, "Connessione UDP: tentativo di connessione via UDP", 2, 1)
        ' When UDP is already active, no new client is created. The call only logs and returns
        ' True, so the existing socket and buffer stay as they are.
        If Not ServizioUDPattivo Then
            Try
                RXUdpClient = New UdpClient(nPort)
                ServizioUDPattivo = True
                RXbufferUDP = ""
                iRes = True
                ScriviLog(1, "Connessione UDP: riuscito tentativo di connessione UDP", 0, 2)

            Catch ex As Exception
                ScriviLog(1, "Connessione UDP: errore in tentativo di connessione UDP", 0, 2)
                iRes = False
            End Try
        Else
            ScriviLog(1, "Connessione UDP: InitCommunication su connessione UDP già attiva", 0, 2)
            iRes = True
        End If

        Return iRes
    End Function


    ''' <summary>
    ''' Releases whichever transport Dest names. COMattiva is cleared before closing, so the next
    ''' InitRS232 creates a new SerialPort object after this one is disposed.
    ''' </summary>
    Public Function CloseCommunication() As Boolean

        Dim result As Boolean

        Dim iRes As Boolean = False
        If Dest = PortTypeEnum.SerialPort Then

            Try
                COMattiva = False
                ' If the serial port was never initialised, MSCOMM1 is Nothing and this access
                ' throws. The Catch logs the failure and the method returns False.
                If MSCOMM1.IsOpen = True Then
                    MSCOMM1.Close() 'Viene chiusa la porta
                End If
                MSCOMM1.Dispose()  'Viene distrutto l'oggetto
                ScriviLog(1, "Connessione RS232: chiusura Porta RS232 / VCOM eseguita con successo", 4, 3)
                iRes = True
            Catch ex As Exception
                ScriviLog(1, "Connessione RS232: chiusura Porta RS232 / VCOM non riuscita", 4, 3)
            End Try

        Else
            Try
                If ServizioUDPattivo = True Then
                    ServizioUDPattivo = False
                    Thread.Sleep(10) 'aspetto 10 milisecondi: raramente necessario se e' stato forzato un timeout di rete, ma ha una piccola possibilita di esserlo
                End If
                ' Errors while closing the UDP client are swallowed here, so the UDP branch
                ' reports success even when the close itself fails.
                Try
                    RXUdpClient.Close()
                Catch ex As Exception

                End Try

                ScriviLog(1, "Connessione UDP: chiusura connessione UDP eseguita con successo", 3, 3)
                iRes = True

            Catch ex As Exception
                ScriviLog(1, "Connessione UDP: chiusura connessione UDP non riuscita", 3, 3)
            End Try

        End If

        result = iRes
        Return result

    End Function

#End Region

#Region "Gestione della Comunicazione in Background"


    ''' <summary>
    ''' Besides gating RefreshIVA, this flag decides whether InitUDP binds a new socket or reports
    ''' the existing one as active.
    ''' </summary>
    Private ServizioUDPattivo As Boolean 'variabile di stato che determino quando confermare attiva una connessione UDP
    ' NB indica solo che riuscita InitCommunication() no che non ci siano stati successivi errori

    'Gestisce la comunicazione tramite Socket UDP
    Private RXUdpClient As System.Net.Sockets.UdpClient

    Private RXbufferUDP As String
    Private RispostaUDP As String
    Private RispostaComandoUDP As String

    Private WaitRispostaUDP As Boolean
    Private WaitRispostaComandoUDP As Boolean


    ' Classe Background RS232
    Private MSCOMM1 As System.IO.Ports.SerialPort
    Dim RXbufferRS232 As String
    Private RS232Enq As Boolean
    Private RS232Azione As Integer
    ''' <summary>
    ''' Also decides whether InitRS232 creates a new SerialPort object or reuses the current one.
    ''' </summary>
    Private COMattiva As Boolean 'variabile di stato che determino quando confermare attiva una connessione RS232
    Private RispostaRS232 As String
    Private RispostaComandoRS232 As String
    Private RispostaRS232vedi As String
    Private WaitRispostaRS232 As Boolean
    Private WaitRispostaComandoRS232 As Boolean
    Private AspettoACKNAK As Boolean

#End Region

#Region "Dichiarazione Variabili Pubbliche di uso Locale"

    Private MsgCodice As String
    Private MsgDescrizione As String
    Private PostAction As Integer
    Private PostActionError As String


    'used to wait the reply from SF20...
    Dim CKbyte As String
    Dim ComandoSF20 As String
    Dim ComandoSF20vedi As String

    'per gestire timeout aperture chiusure scontrino
    Dim lTimeout As Boolean

    ''' <summary>
    ''' Cleared before request 1 in InitCommunication and appended to reply when that request fails.
    ''' </summary>
    Private ReplyExt As String
    Private ScontrinoAnnullato As Boolean

    Private RispostaSingleCMD As String 'QUESTA SERVE ALL'APP VB4 PER ISOLARE UNA SOLA REPLY CMD

#End Region

End Class
