' Stand-in for the myPOS .NET SDK (myPOS.dll, class myPOSTerminal) that drives a myPOS card terminal over a COM
' port; used by mdlMain (instance at start-up) and frmKPayMyPos. No terminal is attached: the stand-in keeps the
' terminal state (offline until Initialize, ready, busy during a purchase), checks the parameters, and answers a
' purchase on a background thread like the SDK. Every purchase is DECLINED unless a test (or a person) has set
' myPOSTerminal.StandInApprova = True (a person trying the kiosk: start it with MYPOS_STANDIN_APPROVA=1).
Imports System.Text.RegularExpressions
Imports System.Threading

Namespace myPOS

    Public Enum RequestResult
        Success = 0
        TerminalOffline
        Occupied
        InvalidParams
        NotInitialized
        Failed
    End Enum

    Public Enum Method
        NONE = 0
        SMART_INIT
        SALE
        REFUND
        GET_STATUS
    End Enum

    Public Enum TransactionStatus
        SUCCESS = 0
        CANCEL
        DECLINED
        FAILED
        INVALID_PARAMS
    End Enum

    Public Enum Language
        English = 0
        Italian
        French
        German
        Spanish
    End Enum

    Public Enum ReceiptMode
        Automatic = 0
        AfterConfirmation
        NoReceipt
        MerchantOnly
        CustomerAndMerchandDuplicate
    End Enum

    Public Enum Currencies
        EUR = 978
        GBP = 826
        USD = 840
        CHF = 756
    End Enum

    ''' <summary>Outcome of one operation of the terminal, passed by ProcessingFinished.</summary>
    Public Class ProcessingResult
        Public Property Method As Method
        Public Property Status As TransactionStatus
        Public Property Amount As Double
        Public Property Currency As Currencies
        Public Property Reference As String
        Public Property DateTime As DateTime
    End Class

    Public Delegate Sub ProcessingFinishedHandler(r As ProcessingResult)
    Public Delegate Sub CardDetectedHandler(realCard As Boolean)
    Public Delegate Sub ApprovalReceiptHandler(r As ProcessingResult)

    Public Class myPOSTerminal

        ''' <summary>When True the (absent) card holder's bank approves purchases. Default declined, unless the process was started with MYPOS_STANDIN_APPROVA=1.</summary>
        Public Shared Property StandInApprova As Boolean = Environment.GetEnvironmentVariable("MYPOS_STANDIN_APPROVA") = "1"

        ''' <summary>Milliseconds the simulated card holder takes before the terminal answers a purchase.</summary>
        Public Shared Property StandInRitardoMs As Integer = 1500

        Public Event ProcessingFinished As ProcessingFinishedHandler
        Public Event onCardDetected As CardDetectedHandler
        Public Event onApprovalGetReceiptData As ApprovalReceiptHandler

        Private ReadOnly m_Lock As New Object
        Private m_Porta As String = Nothing
        Private m_Occupato As Boolean = False
        Private m_Lingua As Language = Language.English
        Private m_TimeoutCom As Integer = 1000
        Private m_ModoScontrino As ReceiptMode = ReceiptMode.Automatic

        Public Property isFixedPinpad As Boolean = False

        Public Sub New()
            ' Like the SDK: nothing is opened until Initialize.
        End Sub

        Public ReadOnly Property COMPort As String
            Get
                Return m_Porta
            End Get
        End Property

        Public ReadOnly Property CurrentLanguage As Language
            Get
                Return m_Lingua
            End Get
        End Property

        Public ReadOnly Property ReceiptModeCorrente As ReceiptMode
            Get
                Return m_ModoScontrino
            End Get
        End Property

        Public Sub SetLanguage(lang As Language)
            If Not [Enum].IsDefined(GetType(Language), lang) Then Throw New ArgumentOutOfRangeException(NameOf(lang))
            m_Lingua = lang
        End Sub

        Public Sub SetCOMTimeout(timeout As Integer)
            If timeout <= 0 Then Throw New ArgumentOutOfRangeException(NameOf(timeout))
            m_TimeoutCom = timeout
        End Sub

        Public Sub SetReceiptMode(mode As ReceiptMode)
            If Not [Enum].IsDefined(GetType(ReceiptMode), mode) Then Throw New ArgumentOutOfRangeException(NameOf(mode))
            m_ModoScontrino = mode
        End Sub

        Public Function GetStatus() As RequestResult
            SyncLock m_Lock
                If m_Porta Is Nothing Then Return RequestResult.TerminalOffline
                If m_Occupato Then Return RequestResult.Occupied
                Return RequestResult.Success
            End SyncLock
        End Function

        ''' <summary>Opens the terminal on a serial port: a Windows name (COM1, COM5 ...) or an existing device file.</summary>
        Public Function Initialize(comPort As String) As RequestResult
            If String.IsNullOrWhiteSpace(comPort) Then Return RequestResult.InvalidParams
            Dim sPorta = comPort.Trim()
            If Not Regex.IsMatch(sPorta, "^COM[1-9][0-9]{0,2}$", RegexOptions.IgnoreCase) AndAlso
               Not (sPorta.StartsWith("/dev/") AndAlso IO.File.Exists(sPorta)) Then
                Return RequestResult.InvalidParams
            End If
            SyncLock m_Lock
                If m_Occupato Then Return RequestResult.Occupied
                m_Porta = sPorta.ToUpperInvariant()
            End SyncLock
            Return RequestResult.Success
        End Function

        Public Function Purchase(amount As Double, cur As Currencies, reference As String) As RequestResult
            If Double.IsNaN(amount) OrElse amount <= 0 OrElse amount > 999999.99 Then Return RequestResult.InvalidParams
            If Not [Enum].IsDefined(GetType(Currencies), cur) Then Return RequestResult.InvalidParams
            If reference IsNot Nothing AndAlso reference.Length > 50 Then Return RequestResult.InvalidParams
            SyncLock m_Lock
                If m_Porta Is Nothing Then Return RequestResult.TerminalOffline
                If m_Occupato Then Return RequestResult.Occupied
                m_Occupato = True
            End SyncLock

            Dim r As New ProcessingResult With {
                .Method = Method.SALE,
                .Amount = Math.Round(amount, 2),
                .Currency = cur,
                .Reference = reference,
                .DateTime = DateTime.Now
            }
            Dim t As New Thread(Sub() EseguiAcquisto(r)) With {.IsBackground = True, .Name = "myPOS stand-in"}
            t.Start()
            Return RequestResult.Success
        End Function

        Private Sub EseguiAcquisto(r As ProcessingResult)
            Thread.Sleep(Math.Max(0, StandInRitardoMs))
            RaiseEvent onCardDetected(True)
            If StandInApprova Then
                r.Status = TransactionStatus.SUCCESS
                RaiseEvent onApprovalGetReceiptData(r)
            Else
                r.Status = TransactionStatus.DECLINED
            End If
            SyncLock m_Lock
                m_Occupato = False
            End SyncLock
            RaiseEvent ProcessingFinished(r)
        End Sub
    End Class

End Namespace
