' Shared by the stand-in programs FiscalPrinters and Devices (Devices.vbproj links this file): the command line
' "<kind> --name value ..." and the check that an address to listen on is a loopback one.
Imports System.Net

Module Argomenti

    ''' <summary>The "--name value" pairs after the first argument; Nothing when there is no first argument or what
    ''' follows it is not such pairs.</summary>
    Public Function LeggiOpzioni(args As String()) As Dictionary(Of String, String)
        If args.Length < 1 Then Return Nothing
        Dim opzioni As New Dictionary(Of String, String)
        For i = 1 To args.Length - 1 Step 2
            If i + 1 >= args.Length OrElse Not args(i).StartsWith("--") Then Return Nothing
            opzioni(args(i).Substring(2)) = args(i + 1)
        Next
        Return opzioni
    End Function

    ''' <summary>The value given for --nome, Nothing when it was not given.</summary>
    Public Function Opzione(opzioni As Dictionary(Of String, String), nome As String) As String
        Dim valore As String = Nothing
        opzioni.TryGetValue(nome, valore)
        Return valore
    End Function

    ''' <summary>Ends the program (exit code 2) unless indirizzo is 127.x.x.x:port; nomi names the options in the message.</summary>
    Public Sub ControllaLoopback(indirizzo As String, nomi As String)
        Dim i = indirizzo.LastIndexOf(":"c)
        Dim ip As IPAddress = Nothing
        If i < 0 OrElse Not IPAddress.TryParse(indirizzo.Substring(0, i), ip) OrElse ip.GetAddressBytes()(0) <> 127 Then
            Console.Error.WriteLine(nomi & " must be a loopback address 127.x.x.x:port")
            Environment.Exit(2)
        End If
    End Sub

End Module
