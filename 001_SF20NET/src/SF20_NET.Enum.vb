' Holds the option enumerations of the SF20_NET class and one shared status record, Pstatus. Its
' reply, device and fiscal parts have one field for each PSAttributeEnum code, so each code names
' exactly one field.
Option Explicit On
Imports System
Imports Microsoft.VisualBasic
Imports System.IO.Ports
Imports System.Net.Sockets
Partial Public Class SF20_NET


#Region "ENUMERAZIONI"

    ''' <summary>
    ''' Codes are grouped by range: 1-4 for the raw exchange, 10-12 for reply errors, 20-29 for
    ''' device flags and 30-39 for fiscal flags.
    ''' </summary>
    Enum PSAttributeEnum
        Ps_Ack = 1
        PS_CmdSent = 2
        PS_LastReply = 3
        PS_FullReply = 4
        PS_Reply_ErrorDescription = 10
        PS_Reply_ErrorNumber = 11
        PS_Reply_ErrorPostAction = 12
        'DEVICE
        PS_Device_Cutter = 20
        PS_Device_Busy = 21
        PS_Device_Fatal = 22
        PS_Device_Fconn = 23
        PS_Device_Pconn = 24
        PS_Device_PPEnd = 25
        PS_Device_StatusCode = 26
        PS_Device_TMout = 27
        PS_Device_BatWarn = 28
        PS_Device_FFull = 29
        'FISCAL
        PS_Fiscal_EJopen = 30
        PS_Fiscal_CIN = 31
        PS_Fiscal_COut = 32
        PS_Fiscal_DayOpen = 33
        PS_Fiscal_Euro = 34
        PS_Fiscal_FFull = 35
        PS_Fiscal_FiscalCode = 36
        PS_Fiscal_PayM = 37
        PS_Fiscal_TROpen = 38
        PS_Fiscal_DRopen = 39
    End Enum

    Enum TimeoutActionType
        RepeatCommand = 0
        GoNextCommand = 1
    End Enum
    Enum CancelOnPaperEndType
        CancelOnPaperEnd_Off = 0
        CancelOnPaperEnd_On = 1
    End Enum
    ''' <summary>
    ''' Zero is the off state, so a field of this type that is never set reads as RawDebug_Off.
    ''' </summary>
    Enum RawDebugActiveType
        RawDebug_Off = 0
        RawDebugVerbose = 1
        RawDebugCompact = 2
    End Enum
    Enum DebugTypeEnum
        DebugVerbose = 0
        DebugCompact = 1
    End Enum
    ''' <summary>
    ''' A field of this type that is never set reads as VoidPort, since its value is zero.
    ''' </summary>
    Enum PortTypeEnum
        VoidPort = 0
        SerialPort = 1
        TCPIP = 2
    End Enum
    ''' <summary>
    ''' Each value is the bit rate itself, for example bps19200 = 19200, so no lookup is needed to
    ''' get the number.
    ''' </summary>
    Enum COMSpeedEnum As Long
        bps9600 = 9600
        bps19200 = 19200
        bps38400 = 38400
        bps57600 = 57600
        bps115200 = 115200

    End Enum


#End Region


End Class

Module ModuleSF20net
    ''' <summary>
    ''' A structure is copied on assignment, so changes must be written through Pstatus itself to be
    ''' seen by other code.
    ''' </summary>
    Public Pstatus As PrinterStatus

    ''' <summary>
    ''' String fields start as Nothing and Boolean flags as False until they are set.
    ''' </summary>
    Public Structure PrinterStatus
        Public LastReply As String
        Public FullString As String
        Public CmdSent As String
        Public ACK As String

        Public reply As ReplyStatusType
        Public Device As DeviceStatusType
        Public Fiscal As FiscalStatusType
    End Structure
    Public Structure DeviceStatusType
        Public StatusCode As String
        Public Fconn As Boolean
        Public Pconn As Boolean
        Public TMout As Boolean
        Public PPEnd As Boolean
        Public Fatal As Boolean
        Public Busy As Boolean
        Public FFull As Boolean
        Public BatWarn As Boolean
        Public Cutter As Boolean
    End Structure
    Public Structure FiscalStatusType
        Public FiscalCode As String
        Public Euro As Boolean
        Public DayOpen As Boolean
        Public TROpen As Boolean
        Public PayM As Boolean
        Public CIN As Boolean
        Public COut As Boolean
        Public FFull As Boolean
        Public EJopen As Boolean
        Public DRopen As Boolean
    End Structure
    Public Structure ReplyStatusType
        Public ErrorNumber As String
        Public ErrorDescription As String
        Public ErrorPostAction As String

    End Structure


End Module
