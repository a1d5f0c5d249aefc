' Stand-in for the network path between the kiosk and the fixed https hosts it calls: an HTTP proxy on 127.0.0.1
' (the kiosk runs with http_proxy/https_proxy pointing here). It answers CONNECT host:443 and ends the TLS itself
' with a certificate for that host, signed by a CA of its own (made at first start in the data folder, ca.pem is
' what cert-sync --user imports for Mono). It also takes plain http requests with absolute URIs, and direct
' requests to 127.0.0.1 (the control endpoints). No request ever leaves the machine.
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Text.Json

Public Class Richiesta
    Public Metodo As String
    Public Host As String
    Public Percorso As String
    Public Query As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public Intestazioni As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public Corpo As Byte() = Array.Empty(Of Byte)()

    Public Function Testo() As String
        Return Encoding.UTF8.GetString(Corpo)
    End Function

    Public Function Intestazione(nome As String) As String
        Dim v As String = Nothing
        If Intestazioni.TryGetValue(nome, v) Then Return v
        Return ""
    End Function

    ' Body of an application/x-www-form-urlencoded request (Viva token, Stripe).
    Public Function Form() As Dictionary(Of String, String)
        Return ParseCoppie(Testo())
    End Function

    Public Shared Function ParseCoppie(s As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)(StringComparer.Ordinal)
        For Each coppia In s.Split("&"c, StringSplitOptions.RemoveEmptyEntries)
            Dim i = coppia.IndexOf("="c)
            Dim k = If(i < 0, coppia, coppia.Substring(0, i))
            Dim v = If(i < 0, "", coppia.Substring(i + 1))
            d(WebUtility.UrlDecode(k)) = WebUtility.UrlDecode(v)
        Next
        Return d
    End Function

    ' JSON body, or Nothing when it is not a JSON object.
    Public Function Json() As JsonElement?
        Try
            Dim el = JsonDocument.Parse(Corpo).RootElement
            If el.ValueKind = JsonValueKind.Object Then Return el
        Catch ex As JsonException
        End Try
        Return Nothing
    End Function
End Class

Public Class Risposta
    Public Stato As Integer = 200
    Public TipoContenuto As String = "application/json; charset=utf-8"
    Public Corpo As Byte() = Array.Empty(Of Byte)()

    Public Shared Function Json(stato As Integer, obj As Object) As Risposta
        Return New Risposta With {.Stato = stato, .Corpo = Encoding.UTF8.GetBytes(JsonSerializer.Serialize(obj))}
    End Function

    Public Shared Function Testo(stato As Integer, s As String, Optional tipo As String = "text/plain; charset=utf-8") As Risposta
        Return New Risposta With {.Stato = stato, .TipoContenuto = tipo, .Corpo = Encoding.UTF8.GetBytes(s)}
    End Function

    Public Shared Function Vuota(stato As Integer) As Risposta
        Return New Risposta With {.Stato = stato, .TipoContenuto = ""}
    End Function

    Public Shared Function Motivo(stato As Integer) As String
        ' Any code not listed here gets the phrase "Error", so the 500 that Ciclo builds from an
        ' exception goes out as "500 Error" rather than the standard "Internal Server Error".
        Select Case stato
            Case 200 : Return "OK"
            Case 202 : Return "Accepted"
            Case 400 : Return "Bad Request"
            Case 401 : Return "Unauthorized"
            Case 402 : Return "Payment Required"
            Case 404 : Return "Not Found"
            Case 405 : Return "Method Not Allowed"
            Case 409 : Return "Conflict"
            Case 502 : Return "Bad Gateway"
            Case Else : Return "Error"
        End Select
    End Function
End Class

Public Class Proxy
    Private ReadOnly m_instrada As Func(Of Richiesta, Risposta)
    Private ReadOnly m_hostNoti As Func(Of String, Boolean)
    Private ReadOnly m_ca As X509Certificate2
    Private ReadOnly m_certificati As New Dictionary(Of String, SslStreamCertificateContext)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(cartellaDati As String, instrada As Func(Of Richiesta, Risposta), hostNoti As Func(Of String, Boolean))
        m_instrada = instrada
        m_hostNoti = hostNoti
        m_ca = CaricaOCreaCA(cartellaDati)
    End Sub

#Region "certificati"
    ' The CA lives in <data>/ca.pfx (with its key) and <data>/ca.pem (what Mono is told to trust).
    Private Shared Function CaricaOCreaCA(cartella As String) As X509Certificate2
        Dim pfx = Path.Combine(cartella, "ca.pfx")
        Dim pem = Path.Combine(cartella, "ca.pem")
        If Not File.Exists(pfx) Then
            Using rsa As RSA = RSA.Create(2048)
                Dim req As New CertificateRequest("CN=AlviDor WebServices stand-in CA, O=AlviDor stubs", rsa, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)
                req.CertificateExtensions.Add(New X509BasicConstraintsExtension(True, True, 0, True))
                req.CertificateExtensions.Add(New X509KeyUsageExtension(X509KeyUsageFlags.KeyCertSign Or X509KeyUsageFlags.CrlSign, True))
                req.CertificateExtensions.Add(New X509SubjectKeyIdentifierExtension(req.PublicKey, False))
                Using ca = req.CreateSelfSigned(DateTimeOffset.UtcNow.AddDays(-1), DateTimeOffset.UtcNow.AddYears(10))
                    File.WriteAllBytes(pfx, ca.Export(X509ContentType.Pfx))
                End Using
            End Using
        End If
        Dim cert = X509CertificateLoader.LoadPkcs12FromFile(pfx, Nothing, X509KeyStorageFlags.Exportable)
        If Not File.Exists(pem) Then File.WriteAllText(pem, cert.ExportCertificatePem() & vbLf)
        Return cert
    End Function

    ' One leaf per host: RSA 2048, SHA-256, SAN dNSName = host, serverAuth, signed by the CA.
    Private Function CertificatoPer(host As String) As SslStreamCertificateContext
        SyncLock m_certificati
            Dim ctx As SslStreamCertificateContext = Nothing
            If m_certificati.TryGetValue(host, ctx) Then Return ctx
            Using rsa As RSA = RSA.Create(2048)
                Dim req As New CertificateRequest("CN=" & host, rsa, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)
                Dim san As New SubjectAlternativeNameBuilder()
                san.AddDnsName(host)
                req.CertificateExtensions.Add(san.Build())
                req.CertificateExtensions.Add(New X509BasicConstraintsExtension(False, False, 0, False))
                req.CertificateExtensions.Add(New X509KeyUsageExtension(X509KeyUsageFlags.DigitalSignature Or X509KeyUsageFlags.KeyEncipherment, True))
                req.CertificateExtensions.Add(New X509EnhancedKeyUsageExtension(New OidCollection From {New Oid("1.3.6.1.5.5.7.3.1")}, False))
                req.CertificateExtensions.Add(New X509SubjectKeyIdentifierExtension(req.PublicKey, False))
                req.CertificateExtensions.Add(X509AuthorityKeyIdentifierExtension.CreateFromCertificate(m_ca, True, False))
                Dim seriale(15) As Byte
                RandomNumberGenerator.Fill(seriale)
                seriale(0) = seriale(0) And &H7F
                Dim inizio = DateTimeOffset.UtcNow.AddDays(-1)
                If inizio < m_ca.NotBefore Then inizio = m_ca.NotBefore
                Dim fine = DateTimeOffset.UtcNow.AddYears(2)
                If fine > m_ca.NotAfter Then fine = m_ca.NotAfter
                Using pubblico = req.Create(m_ca, inizio, fine, seriale), conChiave = pubblico.CopyWithPrivateKey(rsa)
                    Dim foglia = X509CertificateLoader.LoadPkcs12(conChiave.Export(X509ContentType.Pfx), Nothing)
                    ctx = SslStreamCertificateContext.Create(foglia, New X509Certificate2Collection(m_ca), True)
                End Using
            End Using
            m_certificati(host) = ctx
            Return ctx
        End SyncLock
    End Function
#End Region

    Public Sub Avvia(porta As Integer)
        Dim ascolto As New TcpListener(IPAddress.Loopback, porta)
        ascolto.Start()
        Dim t As New Threading.Thread(Sub()
                                          Do
                                              Dim client = ascolto.AcceptTcpClient()
                                              Dim tc As New Threading.Thread(Sub() Servi(client)) With {.IsBackground = True}
                                              tc.Start()
                                          Loop
                                      End Sub) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub Servi(client As TcpClient)
        Try
            Using client
                client.ReceiveTimeout = 120000
                Dim s As Stream = client.GetStream()
                Dim prima = LeggiRichiesta(s, Nothing)
                If prima Is Nothing Then Return
                If prima.Metodo = "CONNECT" Then
                    ' CONNECT host:443 → TLS as that host. Hosts without a stand-in are refused, never contacted.
                    Dim hp = prima.Percorso.Split(":"c)
                    Dim host = hp(0).ToLowerInvariant()
                    ' Only port 443 is tunnelled. A CONNECT to any other port gets 502 and the
                    ' connection closes, where a real proxy would open a TCP connection to that
                    ' address and port.
                    If hp.Length <> 2 OrElse hp(1) <> "443" OrElse Not m_hostNoti(host) Then
                        Log("CONNECT " & prima.Percorso & " refused")
                        Scrivi(s, Risposta.Testo(502, "no stand-in for " & prima.Percorso), False)
                        Return
                    End If
                    Dim h = Encoding.ASCII.GetBytes("HTTP/1.1 200 Connection established" & vbCrLf & vbCrLf)
                    s.Write(h, 0, h.Length)
                    Dim ssl As New SslStream(s, False)
                    ssl.AuthenticateAsServer(New SslServerAuthenticationOptions With {.ServerCertificateContext = CertificatoPer(host)})
                    Ciclo(ssl, host, Nothing)
                Else
                    Ciclo(s, Nothing, prima)
                End If
            End Using
        Catch ex As Exception
            ' the client went away, refused our certificate or sent something that is not HTTP
            If Not TypeOf ex Is IOException AndAlso Not TypeOf ex Is ObjectDisposedException Then Log("connection: " & ex.Message)
        End Try
    End Sub

    ' Serves requests on one connection (keep-alive) until the client closes it.
    Private Sub Ciclo(s As Stream, hostTls As String, prima As Richiesta)
        Dim r = If(prima, LeggiRichiesta(s, hostTls))
        Do While r IsNot Nothing
            Dim risposta As Risposta
            Try
                risposta = m_instrada(r)
            Catch ex As Exception
                Log("error: " & ex.ToString())
                risposta = Risposta.Testo(500, ex.Message)
            End Try
            Log(r.Metodo & " " & If(hostTls Is Nothing, "http://", "https://") & r.Host & r.Percorso & " -> " & risposta.Stato)
            Dim chiudi = r.Intestazione("Connection").Equals("close", StringComparison.OrdinalIgnoreCase)
            Scrivi(s, risposta, Not chiudi)
            If chiudi Then Return
            r = LeggiRichiesta(s, hostTls)
        Loop
    End Sub

    ' Reads one request (head and body). hostTls is the CONNECT host inside a tunnel.
    Private Shared Function LeggiRichiesta(s As Stream, hostTls As String) As Richiesta
        Dim testa As New MemoryStream()
        Do
            Dim b = s.ReadByte()
            If b < 0 Then Return Nothing
            testa.WriteByte(CByte(b))
            ' A head longer than 64 KiB also ends the connection without sending back any status
            ' line.
            If testa.Length > 65536 Then Return Nothing
            Dim a = testa.GetBuffer()
            Dim n = CInt(testa.Length)
            If n >= 4 AndAlso a(n - 4) = 13 AndAlso a(n - 3) = 10 AndAlso a(n - 2) = 13 AndAlso a(n - 1) = 10 Then Exit Do
        Loop
        Dim righe = Encoding.Latin1.GetString(testa.ToArray()).Split(vbCrLf)
        Dim prima = righe(0).Split(" "c)
        ' A request line without a method, target and version ends the connection with no reply at
        ' all, where an HTTP server usually answers 400 Bad Request.
        If prima.Length < 3 Then Return Nothing
        Dim r As New Richiesta With {.Metodo = prima(0).ToUpperInvariant()}
        For i = 1 To righe.Length - 1
            Dim k = righe(i).IndexOf(":"c)
            ' When a header arrives twice, only its last value is kept, whereas HTTP lets a
            ' recipient join repeated fields into one comma-separated value.
            If k > 0 Then r.Intestazioni(righe(i).Substring(0, k).Trim()) = righe(i).Substring(k + 1).Trim()
        Next
        Dim obiettivo = prima(1)
        If r.Metodo = "CONNECT" Then
            r.Percorso = obiettivo
            Return r
        End If
        If obiettivo.StartsWith("http://", StringComparison.OrdinalIgnoreCase) Then
            Dim u As New Uri(obiettivo)
            r.Host = u.Host
            obiettivo = u.PathAndQuery
        ElseIf hostTls IsNot Nothing Then
            r.Host = hostTls
        Else
            r.Host = r.Intestazione("Host").Split(":"c)(0)
        End If
        r.Host = r.Host.ToLowerInvariant()
        Dim q = obiettivo.IndexOf("?"c)
        r.Percorso = Uri.UnescapeDataString(If(q < 0, obiettivo, obiettivo.Substring(0, q)))
        If q >= 0 Then
            For Each kv In Richiesta.ParseCoppie(obiettivo.Substring(q + 1))
                r.Query(kv.Key) = kv.Value
            Next
        End If
        ' WebClient.UploadData sends Expect: 100-continue and waits for it before the body.
        If r.Intestazione("Expect").Equals("100-continue", StringComparison.OrdinalIgnoreCase) Then
            Dim c = Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
            s.Write(c, 0, c.Length)
        End If
        If r.Intestazione("Transfer-Encoding").Equals("chunked", StringComparison.OrdinalIgnoreCase) Then
            Dim corpo As New MemoryStream()
            Do
                ' Anything after the ';' in a chunk-size line is ignored, and trailer fields after
                ' the last chunk are read and dropped rather than added to Intestazioni.
                Dim dim0 = Convert.ToInt32(LeggiRiga(s).Split(";"c)(0).Trim(), 16)
                If dim0 = 0 Then Exit Do
                corpo.Write(LeggiEsatti(s, dim0))
                LeggiRiga(s)
            Loop
            Do While LeggiRiga(s) <> "" : Loop
            r.Corpo = corpo.ToArray()
        ElseIf r.Intestazione("Content-Length") <> "" Then
            r.Corpo = LeggiEsatti(s, Integer.Parse(r.Intestazione("Content-Length")))
        End If
        Return r
    End Function

    Private Shared Function LeggiRiga(s As Stream) As String
        Dim sb As New StringBuilder()
        Do
            Dim b = s.ReadByte()
            If b < 0 Then Throw New IOException("connection closed")
            If b = 10 Then Return sb.ToString().TrimEnd(ChrW(13))
            sb.Append(ChrW(b))
        Loop
    End Function

    Private Shared Function LeggiEsatti(s As Stream, n As Integer) As Byte()
        Dim buf(n - 1) As Byte
        s.ReadExactly(buf, 0, n)
        Return buf
    End Function

    Private Shared Sub Scrivi(s As Stream, r As Risposta, keepAlive As Boolean)
        Dim sb As New StringBuilder()
        sb.Append("HTTP/1.1 ").Append(r.Stato).Append(" "c).Append(Risposta.Motivo(r.Stato)).Append(vbCrLf)
        sb.Append("Date: ").Append(DateTime.UtcNow.ToString("r")).Append(vbCrLf)
        If r.TipoContenuto <> "" Then sb.Append("Content-Type: ").Append(r.TipoContenuto).Append(vbCrLf)
        sb.Append("Content-Length: ").Append(r.Corpo.Length).Append(vbCrLf)
        sb.Append("Connection: ").Append(If(keepAlive, "keep-alive", "close")).Append(vbCrLf).Append(vbCrLf)
        Dim h = Encoding.ASCII.GetBytes(sb.ToString())
        s.Write(h, 0, h.Length)
        s.Write(r.Corpo, 0, r.Corpo.Length)
        s.Flush()
    End Sub

    Public Shared Sub Log(s As String)
        Console.WriteLine(DateTime.Now.ToString("HH:mm:ss.fff") & " " & s)
    End Sub
End Class
