' Stand-in for Microsoft SQL Server's network side: one client connection speaking TDS 7.4 as
' Mono's System.Data.SqlClient uses it (PRELOGIN without TLS, LOGIN7 with SQL authentication,
' SQL batches, RPC sp_executesql with parameters, ATTENTION, the pooling reset flag).
Imports System.IO
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text

''' <summary>
''' Serves one TDS client connection over a TcpClient: Esegui reads whole messages (LeggiMessaggio
''' joins packets until the end-of-message bit), dispatches PRELOGIN, LOGIN7, SQL batch, RPC and
''' ATTENTION, and sends each reply through Invia in packets of the negotiated size. Batches and
''' sp_executesql calls are split into statements by TSql, run against a Database, and turned into
''' TDS tokens by Scrittore, while Parametri decodes RPC parameter values. A batch or RPC arriving
''' before a successful login ends the session, and so does a failed login. A failing statement
''' yields an ERROR token and a DONE with the error bit, and the session goes on.
''' </summary>
Public Class Sessione
    ' tipi di pacchetto
    Const SQLBATCH As Byte = &H1, RPC As Byte = &H3, RISPOSTA As Byte = &H4, ATTENTION As Byte = &H6
    Const LOGIN7 As Byte = &H10, PRELOGIN As Byte = &H12
    ' stato DONE
    Const DONE_MORE = &H1, DONE_ERROR = &H2, DONE_COUNT = &H10, DONE_ATTN = &H20
    Public Shared ReadOnly Collazione As Byte() = {&H9, &H4, &HD0, &H0, &H34}   ' SQL_Latin1_General_CP1_CI_AS

    ReadOnly client As TcpClient
    ReadOnly rete As NetworkStream
    ReadOnly db As Database
    ReadOnly cfg As Configurazione
    Dim dimPacchetto As Integer = 4096
    Dim idPacchetto As Byte = 1
    Dim autenticato As Boolean
    ' stato della sessione (azzerato dal flag di reset del pool)
    Dim concatNullOff As Boolean
    Dim ultimoId As Long

    Public Sub New(c As TcpClient, d As Database, conf As Configurazione)
        client = c
        rete = c.GetStream()
        db = d
        cfg = conf
    End Sub

    Public Sub Esegui()
        Try
            Do
                Dim tipo As Byte, stato As Byte
                Dim msg = LeggiMessaggio(tipo, stato)
                If msg Is Nothing Then Exit Do
                ' On the pool reset flag only the CONCAT_NULL_YIELDS_NULL setting and the last
                ' inserted id are cleared, whereas SQL Server resets the whole session state, such
                ' as all SET options, temporary tables and open transactions.
                If (stato And &H18) <> 0 Then concatNullOff = False : ultimoId = 0
                Select Case tipo
                    Case PRELOGIN : RispondiPrelogin()
                    Case LOGIN7 : If Not Login(msg) Then Exit Do
                    Case SQLBATCH, RPC
                        If Not autenticato Then Exit Do
                        Dim w As New Scrittore
                        Try
                            If tipo = SQLBATCH Then
                                Dim inizio = BitConverter.ToInt32(msg, 0)
                                Batch(w, Encoding.Unicode.GetString(msg, inizio, msg.Length - inizio), Nothing)
                            Else
                                ChiamataRpc(w, msg)
                            End If
                        Catch ex As Exception When TypeOf ex Is ErroreSql OrElse Not TypeOf ex Is IOException
                            w.Errore(If(TypeOf ex Is ErroreSql, CType(ex, ErroreSql).Numero, 50000), ex.Message)
                            w.Done(If(tipo = RPC, &HFE, &HFD), DONE_ERROR, 0, 0)
                        End Try
                        Invia(w.Dati())
                    Case ATTENTION
                        Dim w As New Scrittore
                        ' The attention reply cancels nothing, because each request has already
                        ' run to completion before the next message is read, whereas SQL Server
                        ' stops the running batch.
                        w.Done(&HFD, DONE_ATTN, 0, 0)
                        Invia(w.Dati())
                    Case Else
                        Dim w As New Scrittore
                        w.Errore(50000, "The SQL Server stand-in does not handle TDS packet type 0x" & tipo.ToString("X2") & ".")
                        w.Done(&HFD, DONE_ERROR, 0, 0)
                        Invia(w.Dati())
                End Select
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine("session: " & ex.ToString())
        End Try
        client.Close()
    End Sub

#Region "Pacchetti"

    Function LeggiEsatti(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim letti = 0
        While letti < n
            Dim r = rete.Read(b, letti, n - letti)
            If r = 0 Then Return Nothing
            letti += r
        End While
        Return b
    End Function

    ''' <summary>Reads packets up to the one with the EOM bit; Nothing when the client has gone.</summary>
    Function LeggiMessaggio(ByRef tipo As Byte, ByRef stato As Byte) As Byte()
        Dim ms As New MemoryStream
        Dim primo = True
        Do
            Dim h = LeggiEsatti(8)
            If h Is Nothing Then Return Nothing
            Dim lung = h(2) * 256 + h(3)
            If lung < 8 Then Throw New IOException("bad TDS packet length")
            Dim corpo = LeggiEsatti(lung - 8)
            If corpo Is Nothing Then Return Nothing
            If primo Then tipo = h(0) : stato = h(1) : primo = False
            ms.Write(corpo, 0, corpo.Length)
            If (h(1) And 1) <> 0 Then Return ms.ToArray()
        Loop
    End Function

    ''' <summary>Sends one tabular-result message split into packets of the negotiated size.</summary>
    Sub Invia(dati As Byte())
        Dim pos = 0
        Dim max = dimPacchetto - 8
        Do
            Dim n = Math.Min(max, dati.Length - pos)
            Dim ultimo = pos + n >= dati.Length
            Dim p(n + 7) As Byte
            p(0) = RISPOSTA
            p(1) = If(ultimo, CByte(1), CByte(0))
            p(2) = CByte((n + 8) >> 8) : p(3) = CByte((n + 8) And &HFF)
            ' The SPID in every packet header is fixed at 51, whereas SQL Server puts the
            ' session's own id there.
            p(4) = 0 : p(5) = 51
            p(6) = idPacchetto : idPacchetto = CByte((idPacchetto + 1) Mod 256)
            Buffer.BlockCopy(dati, pos, p, 8, n)
            rete.Write(p, 0, p.Length)
            pos += n
            If ultimo Then Exit Do
        Loop
    End Sub

#End Region

#Region "Login"

    ''' <summary>
    ''' Encryption is always reported as not supported, so no TLS handshake follows, whereas SQL
    ''' Server can negotiate TLS at this step.
    ''' </summary>
    Sub RispondiPrelogin()
        ' VERSION 13.0.4000, ENCRYPTION = NOT_SUP (niente TLS), INSTOPT ok, THREADID, MARS off
        Dim valori As Byte()() = {New Byte() {13, 0, &HF, &HA0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim ms As New MemoryStream
        Dim off = valori.Length * 5 + 1
        For i = 0 To valori.Length - 1
            ms.WriteByte(CByte(i))
            ms.WriteByte(CByte(off >> 8)) : ms.WriteByte(CByte(off And &HFF))
            ms.WriteByte(0) : ms.WriteByte(CByte(valori(i).Length))
            off += valori(i).Length
        Next
        ms.WriteByte(&HFF)
        For Each v In valori
            ms.Write(v, 0, v.Length)
        Next
        Invia(ms.ToArray())
    End Sub

    Shared Function Campo(msg As Byte(), posizione As Integer) As String
        Dim off = BitConverter.ToUInt16(msg, posizione)
        Dim lung = BitConverter.ToUInt16(msg, posizione + 2)
        Return Encoding.Unicode.GetString(msg, off, lung * 2)
    End Function

    Function Login(msg As Byte()) As Boolean
        Dim richiesto = BitConverter.ToInt32(msg, 8)
        Dim utente = Campo(msg, 40)
        Dim offPw = BitConverter.ToUInt16(msg, 44), lungPw = BitConverter.ToUInt16(msg, 46)
        Dim pw(lungPw * 2 - 1) As Byte
        For i = 0 To pw.Length - 1
            Dim b = msg(offPw + i) Xor &HA5
            pw(i) = CByte(((b << 4) Or (b >> 4)) And &HFF)
        Next
        Dim password = Encoding.Unicode.GetString(pw)
        Dim catalogo = Campo(msg, 68)
        If catalogo = "" Then catalogo = cfg.Catalogo

        Dim w As New Scrittore
        ' When no user is configured, any user name and password are accepted, whereas SQL Server
        ' checks every SQL login.
        If (cfg.Utente <> "" AndAlso (utente <> cfg.Utente OrElse password <> cfg.Password)) Then
            w.Errore(18456, "Login failed for user '" & utente & "'.", 14)
            w.Done(&HFD, DONE_ERROR, 0, 0)
            Invia(w.Dati())
            Return False
        End If
        If Not catalogo.Equals(cfg.Catalogo, StringComparison.OrdinalIgnoreCase) Then
            w.Errore(4060, "Cannot open database """ & catalogo & """ requested by the login. The login failed.", 11)
            w.Done(&HFD, DONE_ERROR, 0, 0)
            Invia(w.Dati())
            Return False
        End If
        If richiesto >= 512 AndAlso richiesto <= 32767 Then dimPacchetto = richiesto
        w.EnvChange(1, cfg.Catalogo, "master")
        w.EnvChangeCollazione(Collazione)
        w.EnvChange(2, "Italiano", "us_english")
        ' The login acknowledgement always names TDS 7.4 and fixed server version bytes, whatever
        ' version the client asked for.
        w.LoginAck()
        w.EnvChange(4, dimPacchetto.ToString(), "4096")
        w.Done(&HFD, 0, 0, 0)
        Invia(w.Dati())
        autenticato = True
        Return True
    End Function

#End Region

#Region "Comandi"

    ''' <summary>Runs the statements of a batch (or of sp_executesql when parametri is set).</summary>
    Sub Batch(w As Scrittore, sql As String, parametri As Dictionary(Of String, Object))
        Dim inProc = parametri IsNot Nothing
        If parametri Is Nothing Then parametri = New Dictionary(Of String, Object)
        Dim istruzioni = TSql.Dividi(TSql.Tokenizza(sql))
        Dim token = If(inProc, &HFF, &HFD)
        For n = 0 To istruzioni.Count - 1
            Dim altro = If(n < istruzioni.Count - 1 OrElse inProc, DONE_MORE, 0)
            Dim tr = TSql.Traduci(istruzioni(n), concatNullOff, ultimoId, db.Sch)
            If tr.Opzione IsNot Nothing Then
                ' Any SET option other than CONCAT_NULL_YIELDS_NULL fails with error 50000,
                ' whereas SQL Server accepts the standard SET options such as ANSI_NULLS or
                ' NOCOUNT.
                If tr.Opzione <> "CONCAT_NULL_YIELDS_NULL" Then
                    Throw New ErroreSql(50000, "SET " & tr.Opzione & " is not handled by the SQL Server stand-in.")
                End If
                concatNullOff = Not tr.Attiva
                w.Done(token, altro, 0, 0)
                Continue For
            End If
            Dim es As Esito
            Try
                es = db.Esegui(tr, parametri)
            Catch ex As Microsoft.Data.Sqlite.SqliteException
                Throw DaSqlite(ex)
            End Try
            If tr.Insert Then ultimoId = es.UltimoId
            If es.Nomi IsNot Nothing Then
                Dim parz As New Scrittore      ' un errore a metà riga non deve lasciare token troncati
                parz.Risultato(es)
                w.Aggiungi(parz.Dati())
                w.Done(token, altro Or DONE_COUNT, &HC1, es.Righe.Count)
            ElseIf tr.Ddl Then
                w.Done(token, altro, 0, 0)
            Else
                w.Done(token, altro Or DONE_COUNT, If(tr.Insert, &HC3, &HC5), es.Conteggio)
            End If
        Next
        If istruzioni.Count = 0 AndAlso Not inProc Then w.Done(&HFD, 0, 0, 0)
    End Sub

    ''' <summary>SQLite's message, with the number SQL Server uses for that kind of error.</summary>
    Shared Function DaSqlite(ex As Microsoft.Data.Sqlite.SqliteException) As ErroreSql
        Dim m = ex.Message
        Dim r = System.Text.RegularExpressions.Regex.Match(m, "^SQLite Error \d+: '(.*)'\.?$", System.Text.RegularExpressions.RegexOptions.Singleline)
        If r.Success Then m = r.Groups(1).Value
        Dim numero = 50000
        If m.StartsWith("no such table") Then numero = 208
        If m.StartsWith("no such column") Then numero = 207
        If m.Contains("syntax error") OrElse m.StartsWith("incomplete input") Then numero = 102
        If m.StartsWith("UNIQUE constraint") Then numero = 2627
        If m.StartsWith("NOT NULL constraint") Then numero = 515
        If m.StartsWith("duplicate column name") Then numero = 2705
        If m.StartsWith("Conversion failed when converting date") Then numero = 241
        If m.StartsWith("Conversion failed when converting the") Then numero = 245
        If m.StartsWith("Error converting data type") Then numero = 8114
        If m.StartsWith("Arithmetic overflow") Then numero = 8115
        Return New ErroreSql(numero, m)
    End Function

    ''' <summary>RPC: only sp_executesql (@stmt, @params, then the named parameters).</summary>
    Sub ChiamataRpc(w As Scrittore, msg As Byte())
        Dim r As New BinaryReader(New MemoryStream(msg))
        r.BaseStream.Position = BitConverter.ToInt32(msg, 0)
        Dim lungNome = r.ReadUInt16()
        Dim proc As String
        If lungNome = &HFFFF Then
            Dim id = r.ReadUInt16()
            proc = If(id = 10, "sp_executesql", "procedure id " & id)
        Else
            proc = Encoding.Unicode.GetString(r.ReadBytes(lungNome * 2))
        End If
        r.ReadUInt16()  ' option flags
        Dim valori As New List(Of KeyValuePair(Of String, Object))
        While r.BaseStream.Position < msg.Length
            Dim lung = r.ReadByte()
            ' A second RPC in the same request stops the parameter reading and is never run,
            ' whereas SQL Server runs each RPC in turn.
            If lung = &HFF OrElse lung = &H80 Then Exit While   ' altra RPC nello stesso batch: non usata
            Dim nome = Encoding.Unicode.GetString(r.ReadBytes(lung * 2))
            r.ReadByte()    ' status flags
            valori.Add(New KeyValuePair(Of String, Object)(nome, Parametri.Leggi(r)))
        End While
        ' Only sp_executesql runs here, and any other procedure name fails with error 2812,
        ' whereas SQL Server would run the system procedures.
        If Not proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Throw New ErroreSql(2812, "Could not find stored procedure '" & proc & "'.")
        End If
        If valori.Count = 0 OrElse Not TypeOf valori(0).Value Is String Then
            Throw New ErroreSql(214, "Procedure expects parameter '@statement' of type 'ntext/nchar/nvarchar'.")
        End If
        Dim par As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For i = 2 To valori.Count - 1
            par(If(valori(i).Key.StartsWith("@"), valori(i).Key, "@" & valori(i).Key)) = valori(i).Value
        Next
        Try
            Batch(w, CStr(valori(0).Value), par)
        Catch ex As Exception When TypeOf ex Is ErroreSql OrElse Not TypeOf ex Is IOException
            w.Errore(If(TypeOf ex Is ErroreSql, CType(ex, ErroreSql).Numero, 50000), ex.Message)
            w.Done(&HFF, DONE_ERROR, 0, 0)
        End Try
        w.ReturnStatus(0)
        w.Done(&HFE, 0, 0, 0)
    End Sub

#End Region

End Class

''' <summary>Builds the tokens of one server reply.</summary>
Public Class Scrittore
    ReadOnly ms As New MemoryStream
    ReadOnly w As New BinaryWriter(ms, Encoding.Unicode)

    Public Function Dati() As Byte()
        w.Flush()
        Return ms.ToArray()
    End Function

    Public Sub Aggiungi(b As Byte())
        w.Write(b)
    End Sub

    Sub BVarchar(s As String)
        w.Write(CByte(s.Length))
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Sub UsVarchar(s As String)
        w.Write(CUShort(s.Length))
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub Done(token As Integer, stato As Integer, comando As Integer, righe As Long)
        w.Write(CByte(token))
        w.Write(CUShort(stato))
        w.Write(CUShort(comando))
        w.Write(CULng(righe))
    End Sub

    Public Sub ReturnStatus(v As Integer)
        w.Write(CByte(&H79))
        w.Write(v)
    End Sub

    Public Sub Errore(numero As Integer, testo As String, Optional classe As Byte = 16)
        If testo.Length > 2000 Then testo = testo.Substring(0, 2000)
        Dim server = "SQLSTANDIN"
        w.Write(CByte(&HAA))
        w.Write(CUShort(4 + 1 + 1 + 2 + testo.Length * 2 + 1 + server.Length * 2 + 1 + 4))
        w.Write(numero)
        w.Write(CByte(1))
        w.Write(classe)
        UsVarchar(testo)
        BVarchar(server)
        BVarchar("")
        w.Write(1)
    End Sub

    Public Sub EnvChange(tipo As Byte, nuovo As String, vecchio As String)
        w.Write(CByte(&HE3))
        w.Write(CUShort(1 + 1 + nuovo.Length * 2 + 1 + vecchio.Length * 2))
        w.Write(tipo)
        BVarchar(nuovo)
        BVarchar(vecchio)
    End Sub

    Public Sub EnvChangeCollazione(c As Byte())
        w.Write(CByte(&HE3))
        w.Write(CUShort(1 + 1 + c.Length + 1))
        w.Write(CByte(7))
        w.Write(CByte(c.Length))
        w.Write(c)
        w.Write(CByte(0))
    End Sub

    Public Sub LoginAck()
        Dim prog = "Microsoft SQL Server"
        w.Write(CByte(&HAD))
        w.Write(CUShort(1 + 4 + 1 + prog.Length * 2 + 4))
        w.Write(CByte(1))
        w.Write(New Byte() {&H74, 0, 0, 4})
        BVarchar(prog)
        w.Write(New Byte() {13, 0, &HF, &HA0})
    End Sub

    ''' <summary>Size in bytes of a DECIMALN value of the given precision (sign byte included).</summary>
    Shared Function LungDecimale(prec As Integer) As Integer
        If prec <= 9 Then Return 5
        If prec <= 19 Then Return 9
        If prec <= 28 Then Return 13
        Return 17
    End Function

    ''' <summary>nvarchar(n) for n up to 4000, else -1 (max, sent as PLP).</summary>
    Shared Function LungTesto(decl As String) As Integer
        Dim a = Tipi.Argomenti(decl)
        If a.Length = 0 OrElse a(0) <= 0 OrElse a(0) > 4000 Then Return -1
        Dim n = decl.ToLowerInvariant()
        If n.StartsWith("ntext") OrElse n.StartsWith("text") Then Return -1
        Return a(0)
    End Function

    Shared Function LungIntero(decl As String) As Integer
        Dim n = decl.ToLowerInvariant()
        If n.StartsWith("bigint") Then Return 8
        If n.StartsWith("smallint") Then Return 2
        If n.StartsWith("tinyint") Then Return 1
        Return 4
    End Function

    Public Sub Risultato(es As Esito)
        ' COLMETADATA
        w.Write(CByte(&H81))
        w.Write(CUShort(es.Nomi.Count))
        For i = 0 To es.Nomi.Count - 1
            Dim decl = es.Tipi(i)
            w.Write(0UI)
            ' Every column is described as nullable with user type 0, whereas SQL Server reports
            ' each column's actual nullability.
            w.Write(CUShort(1))  ' nullable
            Select Case Tipi.Categoria(decl)
                Case "int" : w.Write(CByte(&H26)) : w.Write(CByte(LungIntero(decl)))
                Case "bit" : w.Write(CByte(&H68)) : w.Write(CByte(1))
                Case "dec"
                    Dim a = Tipi.Argomenti(decl)
                    Dim p = If(a.Length > 0, a(0), 18), s = If(a.Length > 1, a(1), 0)
                    w.Write(CByte(&H6A)) : w.Write(CByte(LungDecimale(p))) : w.Write(CByte(p)) : w.Write(CByte(s))
                Case "money" : w.Write(CByte(&H6E)) : w.Write(CByte(8))
                Case "float" : w.Write(CByte(&H6D)) : w.Write(CByte(If(decl.ToLowerInvariant().StartsWith("real"), 4, 8)))
                Case "data" : w.Write(CByte(&H6F)) : w.Write(CByte(8))
                Case "bin" : w.Write(CByte(&HA5)) : w.Write(CUShort(&HFFFF))
                Case Else
                    Dim n = LungTesto(decl)
                    w.Write(CByte(&HE7)) : w.Write(CUShort(If(n < 0, &HFFFF, n * 2))) : w.Write(Sessione.Collazione)
            End Select
            BVarchar(es.Nomi(i))
        Next
        ' ROW
        For Each riga In es.Righe
            w.Write(CByte(&HD1))
            For i = 0 To riga.Length - 1
                Valore(es.Tipi(i), riga(i))
            Next
        Next
    End Sub

    Sub Valore(decl As String, v As Object)
        Dim cat = Tipi.Categoria(decl)
        If cat = "bin" OrElse (cat = "testo" OrElse cat = "altro") AndAlso LungTesto(decl) < 0 Then
            If v Is Nothing Then w.Write(ULong.MaxValue) : Return
            Dim b = If(cat = "bin", CType(v, Byte()), Encoding.Unicode.GetBytes(CStr(v)))
            w.Write(CULng(b.Length))
            If b.Length > 0 Then w.Write(CUInt(b.Length)) : w.Write(b)
            w.Write(0UI)
            Return
        End If
        If cat = "testo" OrElse cat = "altro" Then
            If v Is Nothing Then w.Write(CUShort(&HFFFF)) : Return
            Dim b = Encoding.Unicode.GetBytes(CStr(v))
            If b.Length > 8000 Then Throw New ErroreSql(8152, "String or binary data would be truncated.")
            w.Write(CUShort(b.Length)) : w.Write(b)
            Return
        End If
        If v Is Nothing Then w.Write(CByte(0)) : Return
        Select Case cat
            Case "int"
                Dim n = CLng(v)
                Select Case LungIntero(decl)
                    Case 8 : w.Write(CByte(8)) : w.Write(n)
                    Case 2 : Controlla(n, Short.MinValue, Short.MaxValue, "smallint") : w.Write(CByte(2)) : w.Write(CShort(n))
                    Case 1 : Controlla(n, 0, 255, "tinyint") : w.Write(CByte(1)) : w.Write(CByte(n))
                    Case Else : Controlla(n, Integer.MinValue, Integer.MaxValue, "int") : w.Write(CByte(4)) : w.Write(CInt(n))
                End Select
            Case "bit" : w.Write(CByte(1)) : w.Write(If(CBool(v), CByte(1), CByte(0)))
            Case "dec"
                Dim a = Tipi.Argomenti(decl)
                Dim p = If(a.Length > 0, a(0), 18), s = If(a.Length > 1, a(1), 0)
                Dim d = CDec(v)
                Dim intero = BigInteger.Abs(New BigInteger(Math.Round(d, s, MidpointRounding.AwayFromZero) * CDec(Math.Pow(10, s))))
                Dim mag = intero.ToByteArray()
                Dim lung = LungDecimale(p)
                If mag.Length > lung - 1 AndAlso mag(mag.Length - 1) = 0 Then mag = mag.Take(mag.Length - 1).ToArray()
                If mag.Length > lung - 1 OrElse intero >= BigInteger.Pow(10, p) Then
                    Throw New ErroreSql(8115, "Arithmetic overflow error converting numeric to data type numeric.")
                End If
                Dim buf(lung - 2) As Byte
                Array.Copy(mag, buf, mag.Length)
                w.Write(CByte(lung)) : w.Write(If(d < 0, CByte(0), CByte(1))) : w.Write(buf)
            Case "money"
                Dim n = CLng(Math.Round(CDec(v) * 10000D))
                w.Write(CByte(8)) : w.Write(CInt(n >> 32)) : w.Write(CUInt(n And &HFFFFFFFFL))
            Case "float"
                If decl.ToLowerInvariant().StartsWith("real") Then
                    w.Write(CByte(4)) : w.Write(CSng(v))
                Else
                    w.Write(CByte(8)) : w.Write(CDbl(v))
                End If
            Case "data"
                Dim d = CDate(v)
                Dim giorni = CInt((d.Date - Tipi.Base1900).TotalDays)
                Dim tick = CLng(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
                If tick >= 25920000 Then giorni += 1 : tick = 0
                w.Write(CByte(8)) : w.Write(giorni) : w.Write(CUInt(tick))
        End Select
    End Sub

    Shared Sub Controlla(n As Long, min As Long, max As Long, tipo As String)
        If n < min OrElse n > max Then Throw New ErroreSql(8115, "Arithmetic overflow error converting expression to data type " & tipo & ".")
    End Sub
End Class

''' <summary>Reads an RPC parameter: TYPE_INFO followed by the value.</summary>
Public Module Parametri
    Public Function Leggi(r As BinaryReader) As Object
        Dim tipo = r.ReadByte()
        Select Case tipo
            Case &H30 : Return CLng(r.ReadByte())                 ' INT1
            Case &H34 : Return CLng(r.ReadInt16())                ' INT2
            Case &H38 : Return CLng(r.ReadInt32())                ' INT4
            Case &H7F : Return r.ReadInt64()                      ' INT8
            Case &H32 : Return r.ReadByte() <> 0                  ' BIT
            Case &H3E : Return r.ReadDouble()                     ' FLT8
            Case &H3B : Return CDbl(r.ReadSingle())               ' FLT4
            Case &H3D : Return DataOra(r.ReadInt32(), r.ReadUInt32())   ' DATETIME
            Case &H3A : Return Tipi.Base1900.AddDays(r.ReadUInt16()).AddMinutes(r.ReadUInt16())
            Case &H3C : Return Money(r.ReadInt32(), r.ReadUInt32())
            Case &H7A : Return CDec(r.ReadInt32()) / 10000D
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24               ' INTN BITN FLTN MONEYN DATETIMN GUID
                r.ReadByte()
                Dim lung = r.ReadByte()
                If lung = 0 Then Return Nothing
                Select Case tipo
                    Case &H26
                        Select Case lung
                            Case 1 : Return CLng(r.ReadByte())
                            Case 2 : Return CLng(r.ReadInt16())
                            Case 4 : Return CLng(r.ReadInt32())
                            Case Else : Return r.ReadInt64()
                        End Select
                    Case &H68 : Return r.ReadByte() <> 0
                    Case &H6D : Return If(lung = 4, CDbl(r.ReadSingle()), r.ReadDouble())
                    Case &H6E : Return If(lung = 4, CDec(r.ReadInt32()) / 10000D, Money(r.ReadInt32(), r.ReadUInt32()))
                    Case &H6F
                        If lung = 4 Then Return Tipi.Base1900.AddDays(r.ReadUInt16()).AddMinutes(r.ReadUInt16())
                        Return DataOra(r.ReadInt32(), r.ReadUInt32())
                    Case Else : Return New Guid(r.ReadBytes(16)).ToString().ToUpperInvariant()
                End Select
            Case &H6A, &H6C                                       ' DECIMALN NUMERICN
                r.ReadByte() : r.ReadByte()
                Dim scala = r.ReadByte()
                Dim lung = r.ReadByte()
                If lung = 0 Then Return Nothing
                Dim positivo = r.ReadByte() = 1
                Dim mag(15) As Byte
                Array.Copy(r.ReadBytes(lung - 1), mag, lung - 1)
                ' Decimal parameters are limited to the 96-bit range of .NET Decimal, so values
                ' that SQL Server's 38-digit numeric accepts can raise overflow error 8115 here.
                If BitConverter.ToInt32(mag, 12) <> 0 Then Throw New ErroreSql(8115, "Arithmetic overflow error converting numeric to data type numeric.")
                Return New Decimal(BitConverter.ToInt32(mag, 0), BitConverter.ToInt32(mag, 4), BitConverter.ToInt32(mag, 8), Not positivo, scala)
            Case &HE7, &HEF, &HA7, &HAF                           ' NVARCHAR NCHAR VARCHAR CHAR
                Dim max = r.ReadUInt16()
                r.ReadBytes(5)
                Dim b = If(max = &HFFFF, Plp(r), Breve(r))
                If b Is Nothing Then Return Nothing
                Return If(tipo = &HE7 OrElse tipo = &HEF, Encoding.Unicode.GetString(b), Encoding.GetEncoding(1252).GetString(b))
            Case &HA5, &HAD                                       ' VARBINARY BINARY
                Dim max = r.ReadUInt16()
                Return If(max = &HFFFF, Plp(r), Breve(r))
            Case &H63, &H23, &H22                                 ' NTEXT TEXT IMAGE
                r.ReadInt32()
                If tipo <> &H22 Then r.ReadBytes(5)
                Dim lung = r.ReadInt32()
                If lung < 0 Then Return Nothing
                Dim b = r.ReadBytes(lung)
                If tipo = &H22 Then Return b
                Return If(tipo = &H63, Encoding.Unicode.GetString(b), Encoding.GetEncoding(1252).GetString(b))
            Case &H28                                             ' DATEN
                If r.ReadByte() = 0 Then Return Nothing
                Return New DateTime(1, 1, 1).AddDays(Tre(r))
            Case &H29, &H2A                                       ' TIMEN DATETIME2N
                Dim scala = r.ReadByte()
                Dim lung = r.ReadByte()
                If lung = 0 Then Return Nothing
                Dim nt = If(scala <= 2, 3, If(scala <= 4, 4, 5))
                Dim tb(7) As Byte
                Array.Copy(r.ReadBytes(nt), tb, nt)
                Dim ora = TimeSpan.FromTicks(CLng(BitConverter.ToInt64(tb, 0) * Math.Pow(10, 7 - scala)))
                If tipo = &H29 Then Return Tipi.Base1900.Add(ora)
                Return New DateTime(1, 1, 1).AddDays(Tre(r)).Add(ora)
            Case Else
                Throw New ErroreSql(8009, "The SQL Server stand-in does not handle parameters of TDS type 0x" & tipo.ToString("X2") & ".")
        End Select
    End Function

    Function Tre(r As BinaryReader) As Integer
        Dim b = r.ReadBytes(3)
        Return b(0) Or (b(1) << 8) Or (b(2) << 16)
    End Function

    Function DataOra(giorni As Integer, tick As UInteger) As DateTime
        Return Tipi.Base1900.AddDays(giorni).AddMilliseconds(Math.Round(tick / 0.3))
    End Function

    Function Money(alto As Integer, basso As UInteger) As Decimal
        Return CDec((CLng(alto) << 32) Or basso) / 10000D
    End Function

    Function Breve(r As BinaryReader) As Byte()
        Dim lung = r.ReadUInt16()
        If lung = &HFFFF Then Return Nothing
        Return r.ReadBytes(lung)
    End Function

    Function Plp(r As BinaryReader) As Byte()
        Dim totale = r.ReadUInt64()
        If totale = ULong.MaxValue Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim pezzo = r.ReadUInt32()
            If pezzo = 0 Then Exit Do
            Dim b = r.ReadBytes(CInt(pezzo))
            ms.Write(b, 0, b.Length)
        Loop
        Return ms.ToArray()
    End Function
End Module
