' Example program for the SF20NET library (class SF20_NET): connects to an SF20 (Micrelec) fiscal printer,
' shows its model, serial number, firmware and VAT rates, then prints a receipt from a file of SF20 commands,
' one command a line (PrintFileCMD with CheckFormat's syntax check).
' Usage:
'   SF20Example <ip[:port]> [commands file]        UDP (Dest = TCPIP), port 9101 when omitted
'   SF20Example COM<n>[:speed] [commands file]      serial port COMn (Dest = SerialPort), 115200 bps when omitted
' Exit code: 0 done, 1 the printer did not answer or the receipt was refused, 2 wrong command line or no file.

Module SF20Example

    Function Main(args As String()) As Integer
        If args.Length < 1 OrElse args.Length > 2 Then
            Console.Error.WriteLine("uso: SF20Example <ip[:porta] | COMn[:velocita]> [file comandi]")
            Return 2
        End If
        If args.Length = 2 AndAlso Not IO.File.Exists(args(1)) Then
            Console.Error.WriteLine("file comandi non trovato: " & args(1))
            Return 2
        End If

        Dim stampante As New SF20_NET.SF20_NET()
        Dim parti = args(0).Split(":"c)
        Try
            If parti(0).ToUpper.StartsWith("COM") Then
                stampante.Dest = SF20_NET.SF20_NET.PortTypeEnum.SerialPort
                stampante.COMPortNum = CInt(parti(0).Substring(3))
                If parti.Length > 1 Then stampante.COMSpeed = CLng(parti(1))
            Else
                stampante.Dest = SF20_NET.SF20_NET.PortTypeEnum.TCPIP
                stampante.TCPAddress = parti(0)
                If parti.Length > 1 Then stampante.TCPPort = CLng(parti(1))
            End If
        Catch ex As InvalidCastException
            Console.Error.WriteLine("stampante non valida: " & args(0))
            Return 2
        End Try
        stampante.TimeoutReply = 3000

        Dim risposta As String = ""
        Dim ok = stampante.InitCommunication(risposta)
        Console.WriteLine(risposta)
        If Not ok Then Return 1

        Console.WriteLine("Modello:         " & stampante.Model_Info)
        Console.WriteLine("Numero di serie: " & stampante.Serial_Number_Info)
        Console.WriteLine("Firmware:        " & stampante.FW_Version_Info)
        If stampante.RefreshIVA() Then
            Console.WriteLine("Aliquote IVA:    " & String.Join(" ", {stampante.AliquotaIVA1_Info, stampante.AliquotaIVA2_Info,
                              stampante.AliquotaIVA3_Info, stampante.AliquotaIVA4_Info, stampante.AliquotaIVA5_Info}))
            Dim reparti As New List(Of String)
            For i = 1 To 20
                reparti.Add(i & "=" & CallByName(stampante, "IVA_Reparto" & i & "_Info", CallType.Get))
            Next
            Console.WriteLine("IVA reparti:     " & String.Join(" ", reparti))
        Else
            Console.WriteLine("RefreshIVA non riuscita")
        End If

        Dim esito = 0
        If args.Length = 2 Then
            If stampante.PrintFileCMD(args(1), False, True) Then
                Console.WriteLine("Scontrino stampato")
            ElseIf stampante.CheckFormat_Error_Info <> "" AndAlso stampante.CheckFormat_Error_Info <> "Check Format OK" Then
                Console.WriteLine("Comando rifiutato: " & stampante.CheckFormat_Error_Info)
                esito = 1
            Else
                Console.WriteLine("Stampa non riuscita: " & stampante.ReadPstatus(SF20_NET.SF20_NET.PSAttributeEnum.PS_Reply_ErrorDescription))
                esito = 1
            End If
        End If
        stampante.CloseCommunication()
        Return esito
    End Function

End Module
