' Collects a card payment through a native payment-terminal driver over Ethernet and shows the
' outcome on this form. On load it displays the amount and either starts a demo timer or starts a
' background thread that runs IngenicoPay. IngenicoPay fills fixed-size byte-array structures,
' calls the driver's init, payment and free entry points, and stores the outcome in the shared
' fields m_PayResult and m_ErrorPos. It then posts EndPay to the UI thread, which shows the result
' and, on success, opens frmKPayPrint before setting DialogResult to OK; failure or a confirmed
' cancel sets Cancel.
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.ComponentModel

Public Class frmKPayIngenicoPos

    ''' <summary>
    ''' Text shown in upper case by EndPay on failure: the terminal's KO description, or a fixed
    ''' text when the driver call throws; written on the driver thread and read on the UI thread.
    ''' </summary>
    Private m_ErrorPos As String = String.Empty
    ''' <summary>
    ''' Outcome that EndPay branches on; set by IngenicoPay on the driver thread, or forced to True
    ''' by the demo paths.
    ''' </summary>
    Private m_PayResult As Boolean = False
    ''' <summary>
    ''' Amount to charge, set by the caller before the form loads; it is used for the label, the
    ''' driver amount string and the print form.
    ''' </summary>
    Public m_ValoreDaPagare As Decimal = 0
    ''' <summary>
    ''' Created together with the form and started only from Load in non-demo mode, so IngenicoPay
    ''' runs at most once per form instance; Closing aborts it and drops the reference.
    ''' </summary>
    Dim thrIngenico As New System.Threading.Thread(Sub() IngenicoPay())
    ''' <summary>
    ''' Passed as the first argument of _controlfp, the new control-word value, around the driver
    ''' call.
    ''' </summary>
    Private _MCW_EW As UInteger = 524319UI
    ''' <summary>
    ''' Passed as the second argument of _controlfp, the mask, so only the control-word bits it
    ''' selects take their value from the first argument.
    ''' </summary>
    Private _EM_INVALID As UInteger = 16UI

    ''' <summary>
    ''' C runtime _controlfp: it writes the bits of the first argument that the mask in the second
    ''' selects into the floating-point control word and returns the resulting word.
    ''' </summary>
    <DllImport("msvcrt.dll", EntryPoint:="_controlfp", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function _controlfp(ByVal a As UInteger, ByVal b As UInteger) As UInteger
    End Function

    Private Sub frmPayIngenicoPos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Demo shortcut: in demo mode Alt+F12 stops the demo timer and completes the payment at
        ' once, showing the demo success text.
        If (m_config_app_demo = True And e.Alt = True And e.KeyCode = Keys.F12) Then
            tTimerDemo.Enabled = False
            m_PayResult = True
            EndPay(True)
        End If
        ' Escape goes through the same confirmation as the back button but needs only one press.
        If (e.KeyCode = Keys.Escape) Then
            ChiudiForm()
        End If
    End Sub
    Private Sub tTimerDemo_Tick(sender As Object, e As EventArgs) Handles tTimerDemo.Tick
        ' The timer is disabled first so that EndPay, which sleeps and opens a modal print form,
        ' cannot be entered again by a later tick.
        tTimerDemo.Enabled = False
        m_PayResult = True
        EndPay(True)
    End Sub

    Private Sub frmPayIngenicoPos_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Aborting stops the driver thread when the form closes while it is still waiting on the
        ' terminal.
        thrIngenico.Abort()
        thrIngenico = Nothing
    End Sub
    Private Sub frmPayIngenicoPos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setLanguage()

        pIndicator.ProgressColor = m_config_app_backcolor

        ' Aligns the form to the checkout form so that its bottom edge sits 85 pixels above the
        ' checkout form's bottom edge.
        Me.Top = frmKCheckout.Top + frmKCheckout.Height - Me.Height - 85

        ' A digits argument of -1 makes FormatNumber use the regional default number of decimals.
        lblImportoDaPagare.Text = "€ " + FormatNumber(m_ValoreDaPagare, -1)
        lblDisplayPos.Text = lblImportoDaPagare.Text

        tTimerAnimazione.Enabled = True
        If (m_config_app_demo = True) Then
            tTimerDemo.Enabled = True
        Else
            ' Only the real-payment path starts the driver thread; demo mode finishes through
            ' tTimerDemo or Alt+F12.
            thrIngenico.Start()
        End If
    End Sub
    Private Sub setLanguage()
        getTextLanguage("ingenico_controlla_display", lblDisplay.Text)
        getTextLanguage("ingenico_effettua_pagamento", lblLog.Text)
        getTextLanguage("ingenico_annulla", btnBack.Text)
    End Sub
    Private Sub tTimerAnimazione_Tick(sender As Object, e As EventArgs) Handles tTimerAnimazione.Tick
        ' Each tick swaps the log text between teal and black, so it blinks while the payment is
        ' pending.
        If lblLog.ForeColor = Color.Teal Then
            lblLog.ForeColor = Color.Black
            lblLog.Refresh()
        Else
            lblLog.ForeColor = Color.Teal
            lblLog.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Counts back-button presses between confirmations.
    ''' </summary>
    Dim aj As Integer
    Private Sub btnHome_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        ' Two presses are ignored and the third opens the confirmation: presses 1 and 2 return,
        ' press 3 resets the count to 0 and calls ChiudiForm.
        aj = aj + 1
        If aj < 3 Then
            Return
        End If
        aj = 0
        ChiudiForm()
    End Sub
    Private Sub ChiudiForm()
        Dim strMsg As String

        strMsg = getTextLanguage("ingenico_annullare", strMsg)
        If (MsgBoxExt(strMsg, False, False, False, Nothing, False, False) = Windows.Forms.DialogResult.OK) Then
            ' If EndPay has already set OK, a late cancel confirmation leaves the successful
            ' result untouched.
            If Me.DialogResult = Windows.Forms.DialogResult.OK Then Exit Sub
            ' Setting DialogResult on a modally shown form closes it, and the Closing handler then
            ' aborts the driver thread.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Dim strMsg As String

        strMsg = getTextLanguage("ingenico_annullare_rosso", strMsg)
        ' Only shows a message; it neither closes the form nor changes DialogResult.
        MsgBoxExt(strMsg, True, True, False, Nothing, False, False)
    End Sub

#Region "INTEGRAZIONE DRIVER POS E CODICE INGENICO"
    ''' <summary>
    ''' Response record the driver fills in IAE17AX_Payment. Sequential layout with Pack 1 puts each
    ''' array byte after byte with no padding, and each ByValArray size matches what initStructure
    ''' allocates. IngenicoPay reads TransactionResult and KODescription, and EndPay hands the whole
    ''' record to frmKPayPrint.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Public Structure TPOSData
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=9)> Public TerminalId() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=12)> Public AcquirerId() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=4)> Public TransactionType() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=3)> Public TransactionResult() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=25)> Public KODescription() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> Public CardType() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=7)> Public STAN() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=17)> Public POSBalance() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=17)> Public BankBalance() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=20)> Public PAN() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=7)> Public AuthorizationCode() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=7)> Public OperationNumber() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=7)> Public AmountAuth() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=7)> Public PreauthorizationCode() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=4)> Public ActionCode() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=8)> Public DataTrs() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=9)> Public AmountEcho() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=4097)> Public Ticket() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=4)> Public EsitoLetturaTrk2() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=41)> Public Trk2() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=4)> Public EsitoLetturaTrk1() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=255)> Public Trk1() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> Public StatoPos() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=65)> Public InfoRelease() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=256)> Public DatiAggiuntiviDaGT() As Byte
    End Structure

    ''' <summary>
    ''' ReDim x(n) creates n+1 elements, so each bound here is the field's SizeConst minus one
    ''' (TerminalId(8) gives 9 bytes, Ticket(4096) gives 4097). A ByValArray whose length differs
    ''' from its SizeConst makes marshalling fail, so both lists must change together. New arrays
    ''' are zero-filled, which gives every field zero bytes after any text written into it.
    ''' </summary>
    Public Sub initStructure()
        ReDim tposDataField.TerminalId(8)
        ReDim tposDataField.AcquirerId(11)
        ReDim tposDataField.TransactionType(3)
        ReDim tposDataField.TransactionResult(2)
        ReDim tposDataField.KODescription(24)
        ReDim tposDataField.CardType(1)
        ReDim tposDataField.STAN(6)
        ReDim tposDataField.POSBalance(16)
        ReDim tposDataField.BankBalance(16)
        ReDim tposDataField.PAN(19)
        ReDim tposDataField.AuthorizationCode(6)
        ReDim tposDataField.OperationNumber(6)
        ReDim tposDataField.AmountAuth(6)
        ReDim tposDataField.PreauthorizationCode(6)
        ReDim tposDataField.ActionCode(3)
        ReDim tposDataField.DataTrs(7)
        ReDim tposDataField.AmountEcho(8)
        ReDim tposDataField.Ticket(4096)
        ReDim tposDataField.EsitoLetturaTrk2(3)
        ReDim tposDataField.Trk2(40)
        ReDim tposDataField.EsitoLetturaTrk1(3)
        ReDim tposDataField.Trk1(254)
        ReDim tposDataField.StatoPos(1)
        ReDim tposDataField.InfoRelease(64)
        ReDim tposDataField.DatiAggiuntiviDaGT(255)

        ReDim ecrData.Amount(8)
        ReDim ecrData.ECRId(8)
        ReDim ecrData.PaymentType(1)
        ReDim ecrData.TerminalId(8)
        ReDim ecrData.Contract(128)
        ReDim ecrData.PreauthorizationCode(9)
        ReDim ecrData.STAN(6)
        ReDim ecrData.Ticket2Ecr(1)
        ReDim ecrData.DatiAgg(1)
        ReDim ecrData.TypeReprint(1)
        ReDim ecrData.TipoStornoR(1)
        ReDim ecrData.PANABI(5)
        ReDim ecrData.IdAcquirer(11)
        ReDim ecrData.DataStornoR(10)
        ReDim ecrData.AuthorizationCode(6)
        ReDim ecrData.DllType(1)
        ReDim ecrData.DatiAggiuntiviIsoRisposta(2)
        ReDim ecrData.DatiAggiuntiviTagRisposta(8)
        ReDim ecrData.DatiAggiuntiviNumeroTag(4)
        ReDim ecrData.DatiAggiuntiviTag1(100)
        ReDim ecrData.DatiAggiuntiviTag2(100)
        ReDim ecrData.DatiAggiuntiviTag3(100)
        ReDim ecrData.DatiAggiuntiviTag4(100)
        ReDim ecrData.ExtendedPaymentType(1)

        ' The serial parameters are allocated even though this form initialises the driver only
        ' for Ethernet.
        ReDim tcom.COMPort(5)
        ReDim tcom.BaudRate(0)
        ReDim tcom.DataBits(0)
        ReDim tcom.Parity(0)
        ReDim tcom.StopBits(0)

        ReDim teth.IPAddress(15)
        ReDim teth.Port(5)
    End Sub

    ''' <summary>
    ''' Copies the UTF-8 bytes of value to the start of field and leaves the rest of the field as it
    ''' was, which is zeros right after initStructure. CopyTo throws if the encoded text is longer
    ''' than the field, for example more than 16 bytes for IPAddress.
    ''' </summary>
    Public Sub EncodeStringValueInField(value As String, ByRef field As Byte())
        Dim buffer As Byte() = Encoding.UTF8.GetBytes(value)
        buffer.CopyTo(field, 0)
    End Sub

    ''' <summary>
    ''' Turns an amount into 8 digits in cents without separators. Example: 1234.5 formats as
    ''' "1,234.50" or "1.234,50" depending on culture, both separators are removed to give "123450",
    ''' and the result is "00123450".
    ''' </summary>
    Public Function IngenicoFormatImporto(ByVal nImporto As Decimal) As String
        Dim strFormat As String

        strFormat = FormatNumber(nImporto, 2)
        strFormat = strFormat.Replace(",", "")
        strFormat = strFormat.Replace(".", "")
        ' CInt parses the separator-free digit string; the 8-digit result fills 8 of the 9 bytes
        ' of ecrData.Amount.
        Return Format(CInt(strFormat), "00000000")
    End Function


    ''' <summary>
    ''' Driver structures shared by initStructure, IngenicoPay and EndPay; they are re-allocated on
    ''' each IngenicoPay call.
    ''' </summary>
    Dim tposDataField As New TPOSData
    Dim ecrData As New TECRData
    Dim teth As New TETHParameters
    Dim tcom As New TCOMParameters

    ''' <summary>
    ''' Runs on thrIngenico, not on the UI thread, so it touches no controls directly and hands its
    ''' result over through fields and BeginInvoke.
    ''' </summary>
    Public Function IngenicoPay() As Boolean
        Dim bolResult As Boolean = False

        Dim retCode As Integer
        Dim strResult As String

        ' Must run before any encoding, because EncodeStringValueInField copies into arrays that
        ' only exist after the ReDims.
        initStructure()

        Dim strImporto As String = IngenicoFormatImporto(m_ValoreDaPagare)

        EncodeStringValueInField(m_config_pay_ip, teth.IPAddress)
        EncodeStringValueInField(m_config_pay_port, teth.Port)

        EncodeStringValueInField(strImporto, ecrData.Amount)
        ' Only Amount and PaymentType are filled in for the request; every other request field is
        ' sent as zero bytes.
        EncodeStringValueInField("0", ecrData.PaymentType)

        Try
            ' The control word is set before the driver calls, and the same call runs again after
            ' them on the non-throwing path.
            _controlfp(_MCW_EW, _EM_INVALID)

            ' Order matters: the Ethernet parameters are set first, then the payment call blocks
            ' until the terminal answers, and Free follows it.
            IAE17AX_InitEth(teth)
            retCode = IAE17AX_Payment(ecrData, tposDataField)
            IAE17AX_Free()

            strResult = Encoding.UTF8.GetString(tposDataField.TransactionResult)
            m_ErrorPos = Encoding.UTF8.GetString(tposDataField.KODescription).Trim()

            ' Success is any occurrence of "00" in the 3-byte result, so "00" followed by a zero
            ' byte counts as approved.
            If (strResult.Contains("00")) Then
                bolResult = True
            Else
                bolResult = False
            End If

            _controlfp(_MCW_EW, _EM_INVALID)

        Catch ex As Exception
            m_ErrorPos = ex.Message
            ' The fixed text replaces the exception message, so EndPay shows the same text for
            ' every driver exception.
            m_ErrorPos = "ERRORE DRIVER POS"
            MsgBox("Exception:" + ex.Message, MsgBoxStyle.Critical)
            bolResult = False
        End Try
        m_PayResult = bolResult

        ' EndPay updates controls and sets DialogResult, so it is posted from the driver thread to the
        ' UI thread (always: under Mono InvokeRequired may answer False here, and EndPay on this thread
        ' would end in Closing aborting this very thread, leaving the form open).
        BeginInvoke(New Action(Sub() EndPay()))
        Return bolResult
    End Function

    ''' <summary>
    ''' Runs on the UI thread, posted from IngenicoPay or called from the demo handlers with bolDemo
    ''' True. The Sleep calls freeze the form so the colored result stays readable, 2.5 s on failure
    ''' and 1 s on success.
    ''' </summary>
    Public Sub EndPay(Optional ByVal bolDemo As Boolean = False)
        If (m_PayResult = False) Then
            lblLog.Text = m_ErrorPos.ToUpper
            lblLog.FillColor = Color.FromArgb(192, 0, 0)
            lblLog.ForeColor = Color.White
            lblLog.Refresh()
            Thread.Sleep(CInt("2500"))
            ' Failure always ends with Cancel, so the caller sees no difference between a declined
            ' card and a driver exception.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            Dim strMsg As String

            strMsg = getTextLanguage("ingenico_transazione_ok", strMsg)

            If (bolDemo = False) Then
                lblLog.Text = "°°° TRANSAZIONE AUTORIZZATA °°°"
            Else
                lblLog.Text = "°°° VERSIONE DEMO PAGAMENTO OK °°°"
            End If

            lblLog.FillColor = Color.FromArgb(0, 192, 192)
            lblLog.ForeColor = Color.White
            lblLog.Refresh()
            Thread.Sleep(CInt("1000"))

            ' FormatNumber followed by CDec rounds the amount to 2 decimals before handing it to
            ' the print form.
            frmKPayPrint.m_ValoreDaPagare = CDec(FormatNumber(m_ValoreDaPagare, 2))
            frmKPayPrint.m_CodicePagamento = 2
            frmKPayPrint.m_CodicePagamentoRT = 2
            getPagamentoByXML("carta_credito")

            frmKPayPrint.m_PosPrint = True
            ' The structure is assigned by value, but its array fields still point to the same
            ' byte arrays filled by the driver.
            frmKPayPrint.m_PosData = tposDataField

            Try
                ' Any exception from the print dialog is swallowed, so the form still returns OK
                ' once the payment was approved.
                frmKPayPrint.ShowDialog()
            Catch ex As Exception
            End Try
            frmKPayPrint.Dispose()

            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Version query; the caller supplies a 6-byte buffer for the driver to write into.
    ''' </summary>
    <DllImport("IAE17.dll", EntryPoint:="IAE17AX_GetVersion", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)>
    Public Shared Sub IAE17AX_GetVersion(<MarshalAs(UnmanagedType.LPArray, SizeConst:=6)> ByVal sText As Byte())
    End Sub
    <DllImport("IAE17.dll", EntryPoint:="IAE17AX_Free", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)>
    Public Shared Sub IAE17AX_Free()
    End Sub
    <DllImport("IAE17.dll", EntryPoint:="IAE17AX_SetTimeout", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)>
    Public Shared Sub IAE17AX_SetTimeout(ByVal timeout As Integer)
    End Sub
    ''' <summary>
    ''' Both structures are passed ByRef, so the driver can write its response into posData2 and the
    ''' marshaller copies it back into tposDataField.
    ''' </summary>
    <DllImport("IAE17.dll", EntryPoint:="IAE17AX_Payment", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)>
    Public Shared Function IAE17AX_Payment(ByRef ecrDatal As TECRData, ByRef posData2 As TPOSData) As Integer
    End Function
    <DllImport("IAE17.dll", EntryPoint:="IAE17AX_Status", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)>
    Public Shared Function IAE17AX_Status(ByRef ecrDatal As TECRData, ByRef posData2 As TPOSData) As Integer
    End Function
    <DllImport("IAE17.dll", EntryPoint:="IAE17AX_InitRS232", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)>
    Public Shared Sub IAE17AX_InitRS232(ByRef comParameters As TCOMParameters)
    End Sub
    <DllImport("IAE17.dll", EntryPoint:="IAE17AX_Closure", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)>
    Public Shared Function IAE17AX_Closure(ByRef ecrDatal As TECRData, ByRef posData2 As TPOSData) As Integer
    End Function
    <DllImport("IAE17.dll", EntryPoint:="IAE17AX_InitEth", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)>
    Public Shared Sub IAE17AX_InitEth(ByRef tethParameters As TETHParameters)
    End Sub
    Private Const Test As String = "Empty bytes"
    Private Const xsl As String = "<xsl:stylesheet version=""1.0"" xmlns:xsl=""http://www.w3.org/1999/XSL/Transform"" xmlns:pos=""tcpos"">
                                                    <xsl:strip-space elements=""*""/>
                                                    <xsl:output method=""html"" version=""4.0"" indent=""no""/>
                                                    <xsl:template name=""Transaction"">
                                                    </xsl:template>
                                                    </xsl:stylesheet>"


    ''' <summary>
    ''' Serial-port parameters: 10 bytes in all with Pack 1.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> Public Structure TCOMParameters
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=6)> Public COMPort() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=1)> Public BaudRate() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=1)> Public DataBits() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=1)> Public Parity() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=1)> Public StopBits() As Byte
    End Structure

    ''' <summary>
    ''' Request record for the driver calls; the ReDim bounds in initStructure must stay one below
    ''' each SizeConst here.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> Public Structure TECRData
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=9)> Public Amount() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=9)> Public ECRId() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> Public PaymentType() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=9)> Public TerminalId() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=129)> Public Contract() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)> Public PreauthorizationCode() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=7)> Public STAN() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> Public Ticket2Ecr() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> Public DatiAgg() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> Public TypeReprint() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> Public TipoStornoR() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=6)> Public PANABI() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=12)> Public IdAcquirer() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=11)> Public DataStornoR() As Byte

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=7)> Public AuthorizationCode() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> Public DllType() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=3)> Public DatiAggiuntiviIsoRisposta() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=9)> Public DatiAggiuntiviTagRisposta() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=5)> Public DatiAggiuntiviNumeroTag() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=101)> Public DatiAggiuntiviTag1() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=101)> Public DatiAggiuntiviTag2() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=101)> Public DatiAggiuntiviTag3() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=101)> Public DatiAggiuntiviTag4() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> Public ExtendedPaymentType() As Byte
    End Structure

    ''' <summary>
    ''' Ethernet parameters, 22 bytes in all: the address text in 16 bytes and the port text in 6,
    ''' both filled from configuration strings in IngenicoPay.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> Public Structure TETHParameters
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=16)> Public IPAddress() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=6)> Public Port() As Byte
    End Structure

#End Region


End Class
