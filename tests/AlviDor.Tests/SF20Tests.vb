''' <summary>The fiscal-printer library SF20_NET (001_SF20NET) through its own public calls, against the SF20
''' stand-in .ci/run starts (stubs/FiscalPrinters micrelec: UDP 127.0.0.2:9101, serial pty linked at ./COM7).</summary>
Public Class SF20Tests

    Private Shared Function Collega(Optional seriale As Boolean = False) As SF20_NET.SF20_NET
        Dim s As New SF20_NET.SF20_NET()
        If seriale Then
            s.Dest = SF20_NET.SF20_NET.PortTypeEnum.SerialPort
            s.COMPortNum = 7
        Else
            s.Dest = SF20_NET.SF20_NET.PortTypeEnum.TCPIP
            s.TCPAddress = "127.0.0.2"
        End If
        ' The reply wait is set before InitCommunication, which already talks to the printer to
        ' fill the _Info properties the tests read afterwards.
        s.TimeoutReply = 3000
        Dim r As String = ""
        ' InitCommunication returns its message in r, so a failed connection shows the printer's
        ' reason as the assert text.
        Assert.True(s.InitCommunication(r), r)
        ' The printer is shared with other tests: a receipt left open by one of them is cancelled.
        s.PrintSingleCMD("+/", r)
        Return s
    End Function

    <Fact>
    Public Sub InitCommunicationLeggeDatiStampanteEAliquote()
        Dim s = Collega()
        Try
            Assert.Equal("Hydra", s.Model_Info)
            Assert.Equal("99MSF000001", s.Serial_Number_Info)
            Assert.Equal("1.00", s.FW_Version_Info)
            Assert.Equal({"22", "10", "4", "5", "0"}, {s.AliquotaIVA1_Info, s.AliquotaIVA2_Info, s.AliquotaIVA3_Info, s.AliquotaIVA4_Info, s.AliquotaIVA5_Info})
            ' Right after InitCommunication the department rates still read 0. Only RefreshIVA
            ' fills them, as the next two asserts show.
            Assert.Equal("0", s.IVA_Reparto1_Info)
            Assert.True(s.RefreshIVA())
            Assert.Equal({"10", "22", "4", "22"}, {s.IVA_Reparto1_Info, s.IVA_Reparto2_Info, s.IVA_Reparto3_Info, s.IVA_Reparto20_Info})
        Finally
            s.CloseCommunication()
        End Try
    End Sub

    <Fact>
    Public Sub InitCommunicationSenzaStampanteFallisce()
        Dim s As New SF20_NET.SF20_NET With {.Dest = SF20_NET.SF20_NET.PortTypeEnum.TCPIP, .TCPAddress = "127.0.0.9", .TimeoutReply = 500}
        Dim r As String = ""
        Try
            Assert.False(s.InitCommunication(r))
            Assert.StartsWith("Inizializzazione TCPIP fallita!", r)
            Assert.Equal("", s.Model_Info)
        Finally
            s.CloseCommunication()
        End Try
        ' a printer that answers NAK to everything: the request gives up after MaxRetryENQ tries
        Using stampante As New Net.Sockets.UdpClient(New Net.IPEndPoint(Net.IPAddress.Parse("127.0.0.9"), 9101))
            ' The fake printer answers every datagram with byte 21. When End Using closes the
            ' socket, Receive throws, and the empty Catch ends the loop quietly.
            Threading.Tasks.Task.Run(Sub()
                                         Try
                                             Do
                                                 Dim da As New Net.IPEndPoint(Net.IPAddress.Any, 0)
                                                 stampante.Receive(da)
                                                 stampante.Send({21}, 1, da)
                                             Loop
                                         Catch ex As Exception
                                         End Try
                                     End Sub)
            ' InitCommunication runs on its own task, so a retry loop that never ends fails the
            ' 20-second wait instead of hanging the test run.
            Dim init = Threading.Tasks.Task.Run(Function() s.InitCommunication(""))
            Assert.True(init.Wait(20000))
            Assert.False(init.Result)
            ' The session is closed while the fake printer's socket is still open.
            s.CloseCommunication()
        End Using
    End Sub

    <Fact>
    Public Sub PrintSingleCMDRestituisceIlCorpoDellaRisposta()
        Dim s = Collega()
        Try
            Dim r As String = ""
            ' In this item line the first number is the quantity and the second is the price, so 2
            ' × 3.50 gives 7.00.
            Assert.True(s.PrintSingleCMD("3/S/PIADINA SF20//2/3.50/1//", r), r)
            Assert.True(s.PrintSingleCMD("5/1/10.00////", r), r)
            ' r holds the body of the last reply, the payment's: total 7.00, then the 10.00 paid.
            Assert.Equal("00/00/02/7.00/10.00/", r)
        Finally
            s.CloseCommunication()
        End Try
    End Sub

    <Fact>
    Public Sub PrintAllCMDSiFermaAlComandoMalformato()
        Dim s = Collega()
        Try
            Dim righe = "3/S/PIADINA SF20//1/3.50/1//" & vbCrLf & "7/1/21/RIGA VENTUNO/" & vbCrLf & "5/1/10.00////" & vbCrLf
            Assert.False(s.PrintAllCMD(righe, True))
            Assert.Equal("Riga 2 - Comando: 7/1/21/RIGA VENTUNO/ - Risposta: controllare i campo comando", s.CheckFormat_Error_Info)
            ' Nothing went to the printer: no receipt is open.
            Dim r As String = ""
            ' A status request comes first, so ReadPstatus reports the printer's current state.
            Assert.True(s.PrintSingleCMD("?/", r), r)
            Assert.Equal("False", s.ReadPstatus(SF20_NET.SF20_NET.PSAttributeEnum.PS_Fiscal_TROpen))
        Finally
            s.CloseCommunication()
        End Try
    End Sub

    <Fact>
    Public Sub RispostaNon00PrendeLaPostActionDellaTabella()
        Dim s = Collega()
        Try
            Dim r As String = ""
            ' A payment with no receipt open: the printer answers 41 (65), post action 2, command not done.
            Assert.False(s.PrintSingleCMD("5/1/10.00////", r))
            Assert.Equal("Comando non eseguito. Verificare ErrorDescription", r)
            Assert.Equal("65", s.ReadPstatus(SF20_NET.SF20_NET.PSAttributeEnum.PS_Reply_ErrorNumber))
            Assert.Equal("2", s.ReadPstatus(SF20_NET.SF20_NET.PSAttributeEnum.PS_Reply_ErrorPostAction))
            Assert.Equal("There is not an open receipt.", s.ReadPstatus(SF20_NET.SF20_NET.PSAttributeEnum.PS_Reply_ErrorDescription))
        Finally
            s.CloseCommunication()
        End Try
    End Sub

    <Fact>
    Public Sub ScontrinoSuSeriale()
        Dim s = Collega(seriale:=True)
        Try
            Assert.Equal("99MSF000001", s.Serial_Number_Info)
            ' These commands are only queued; PrintFullTicket sends them in order. The total is 1
            ' × 3.50 + 1 × 1.20 = 4.70. The last field of each item (1 or 2) does not change the
            ' sum.
            s.LoadSingleTicketCommand("3/S/PIADINA SF20//1/3.50/1//")
            s.LoadSingleTicketCommand("3/S/CAFFÈ//1/1.20/2//")
            s.LoadSingleTicketCommand("5/1/10.00////")
            Assert.True(s.PrintFullTicket())
            ' The last reply is the payment's, with the total and the amount paid.
            Assert.Equal("00/00/02/4.70/10.00/", s.ReadPstatus(SF20_NET.SF20_NET.PSAttributeEnum.PS_FullReply))
        Finally
            s.CloseCommunication()
        End Try
    End Sub

End Class
