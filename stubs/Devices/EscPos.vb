' Stand-in for an 80 mm ESC/POS ticket printer (48 columns) as the kiosk drives it: on the network (TCP, port 9100:
' clsPrintEscPos.Print, mdlMain.escposSendIP, clsPrint80mm.escposSendGetStatus) and/or on a serial line (a pty
' linked at --pty-link, e.g. <app cwd>/COM9: clsPrintEscPos.PrintCom, frmStampanti's serial test print; the app
' needs LD_PRELOAD=libserialpty.so). It decodes what it gets leniently (ESC @ init, ESC a alignment, ESC E/G bold,
' ESC ! and GS ! character size, GS B reverse, ESC d feed, GS k barcode, GS V cut; parameters of other commands
' skipped; text in code page 865 as the kiosk sends it) and writes each ticket, at the cut or when the connection
' closes, as text in --out: NNNN.txt, the paper between two '|' and the style of each line after it.
' Status: ESC v and GS r 1 answer one byte, 0 = paper present, 0x0C = paper end (while the file "carta-esaurita"
' exists in --out); GS r 2 (drawer) answers 0.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class EscPos
    Private ReadOnly m_uscita As String
    Private m_numero As Integer

    Public Sub New(uscita As String)
        m_uscita = uscita
        Directory.CreateDirectory(uscita)
        For Each f In Directory.GetFiles(uscita, "*.txt")
            Dim n As Integer
            If Integer.TryParse(Path.GetFileNameWithoutExtension(f), n) Then m_numero = Math.Max(m_numero, n)
        Next
    End Sub

    Public Sub Avvia(ascolto As String)
        Dim i = ascolto.LastIndexOf(":"c)
        Dim l As New TcpListener(IPAddress.Parse(ascolto.Substring(0, i)), CInt(ascolto.Substring(i + 1)))
        l.Start()
        Dim t As New Thread(Sub()
                                While True
                                    Dim c = l.AcceptTcpClient()
                                    Dim tc As New Thread(Sub() Connessione(c)) With {.IsBackground = True}
                                    tc.Start()
                                End While
                            End Sub) With {.IsBackground = True}
        t.Start()
        Console.WriteLine("ESC/POS: in ascolto su " & ascolto & ", scontrini in " & m_uscita)
    End Sub

    Private Sub Connessione(c As TcpClient)
        Using c
            Dim s = c.GetStream()
            Call New Decodifica(Me, Function()
                                        Try
                                            Return s.ReadByte()
                                        Catch ex As IOException
                                            Return -1
                                        End Try
                                    End Function, Sub(b) s.Write({b}, 0, 1)).Esegui()
        End Using
    End Sub

    Public Sub AvviaSeriale(collegamento As String)
        Dim pty As New Pty(collegamento)
        Dim dati As Byte() = Array.Empty(Of Byte)()
        Dim pos = 0
        Dim leggi = Function() As Integer
                        While pos >= dati.Length
                            dati = pty.Leggi()
                            pos = 0
                            If dati.Length = 0 Then Thread.Sleep(100)
                        End While
                        pos += 1
                        Return dati(pos - 1)
                    End Function
        Dim t As New Thread(Sub() Call New Decodifica(Me, leggi, Sub(b) pty.Scrivi({b})).Esegui()) With {.IsBackground = True}
        t.Start()
        Console.WriteLine("ESC/POS: su seriale " & collegamento & " -> " & pty.Percorso & ", scontrini in " & m_uscita)
    End Sub

    Friend Function StatoCarta() As Byte
        Return If(File.Exists(Path.Combine(m_uscita, "carta-esaurita")), CByte(&HC), CByte(0))
    End Function

    Friend Sub Salva(righe As List(Of String), nota As String)
        SyncLock Me
            m_numero += 1
            Dim nome = Path.Combine(m_uscita, m_numero.ToString("0000") & ".txt")
            File.WriteAllLines(nome & ".tmp", righe, New UTF8Encoding(False))
            File.Move(nome & ".tmp", nome, True)
            Console.WriteLine("scontrino " & Path.GetFileName(nome) & ": " & righe.Count & " righe" & nota)
        End SyncLock
    End Sub

    ' The decoder of one connection (or of the serial line): reads byte by byte until the end of the data.
    Private Class Decodifica
        Private Const CARATTERI_RIGA As Integer = 48
        Private Shared ReadOnly Cp865 As Encoding = Encoding.GetEncoding(865)
        Private ReadOnly m_stampante As EscPos
        Private ReadOnly Leggi As Func(Of Integer)
        Private ReadOnly Rispondi As Action(Of Byte)
        Private ReadOnly m_righe As New List(Of String)
        Private ReadOnly m_testo As New StringBuilder
        Private m_colonne As Integer
        ' current print mode
        Private m_allinea As Integer, m_grassetto As Boolean, m_inverso As Boolean, m_largh As Integer = 1, m_alt As Integer = 1
        ' style of the line being built
        Private m_rigaAllinea As Integer, m_rigaGrassetto As Boolean, m_rigaInverso As Boolean, m_rigaLargh As Integer = 1, m_rigaAlt As Integer = 1

        Public Sub New(stampante As EscPos, leggi As Func(Of Integer), rispondi As Action(Of Byte))
            m_stampante = stampante
            Me.Leggi = leggi
            Me.Rispondi = rispondi
        End Sub

        Public Sub Esegui()
            Do
                Dim b = Leggi()
                If b < 0 Then Exit Do
                Select Case b
                    Case &HA : FineRiga()
                    Case &H1B : Esc()
                    Case &H1D : Gs()
                    Case &H1C : Fs()
                    Case Is < &H20
                        ' CR (LF ends the line), BEL, NUL and other control bytes print nothing
                    Case Else : Carattere(b)
                End Select
            Loop
            ' Text without a line feed is never printed; lines printed without a cut still make a ticket.
            If m_righe.Count > 0 Then Taglio(" (senza taglio)")
        End Sub

        Private Function Param() As Integer
            Dim b = Leggi()
            Return If(b < 0, 0, b)
        End Function

        Private Sub Salta(n As Integer)
            For i = 1 To n
                If Leggi() < 0 Then Return
            Next
        End Sub

        Private Sub Esc()
            Dim c = Leggi()
            Select Case ChrW(Math.Max(c, 0))
                Case "@"c
                    m_testo.Clear() : m_colonne = 0
                    m_allinea = 0 : m_grassetto = False : m_inverso = False : m_largh = 1 : m_alt = 1
                Case "a"c : m_allinea = Math.Min(Param() And 3, 2)
                Case "E"c, "G"c : m_grassetto = (Param() And 1) = 1
                Case "!"c
                    Dim n = Param()
                    m_grassetto = (n And 8) <> 0
                    m_alt = If((n And 16) <> 0, 2, 1)
                    m_largh = If((n And 32) <> 0, 2, 1)
                Case "d"c
                    Dim n = Param()
                    If n > 0 OrElse m_testo.Length > 0 Then FineRiga()
                    For i = 2 To n
                        FineRiga()
                    Next
                Case "J"c
                    Param()
                    If m_testo.Length > 0 Then FineRiga()
                Case "v"c : Rispondi(m_stampante.StatoCarta())
                Case "p"c
                    Salta(3)
                    Console.WriteLine("cassetto aperto")
                Case "B"c : Salta(2)
                Case "i"c, "m"c : Taglio("")
                Case "c"c : Salta(2)
                Case "$"c, "\"c : Salta(2)
                Case "-"c, "M"c, "t"c, "R"c, "3"c, "U"c, "V"c, "r"c, "{"c, " "c, "%"c, "="c : Salta(1)
                Case "*"c
                    Dim m = Param(), nl = Param(), nh = Param()
                    Salta((nl + nh * 256) * If(m >= 32, 3, 1))
                Case "("c
                    Param()
                    Dim pl = Param(), ph = Param()
                    Salta(pl + ph * 256)
                Case Else
                    ' ESC 2 and the commands the kiosk does not send: nothing to print
            End Select
        End Sub

        Private Sub Gs()
            Dim c = Leggi()
            Select Case ChrW(Math.Max(c, 0))
                Case "!"c
                    Dim n = Param()
                    m_largh = ((n >> 4) And 7) + 1
                    m_alt = (n And 7) + 1
                Case "B"c : m_inverso = (Param() And 1) = 1
                Case "V"c
                    Dim m = Param()
                    If m = 65 OrElse m = 66 OrElse m = 97 OrElse m = 98 OrElse m = 103 OrElse m = 104 Then Param()
                    If m_testo.Length > 0 Then FineRiga()
                    Taglio("")
                Case "k"c : CodiceABarre()
                Case "r"c
                    Dim n = Param()
                    Rispondi(If(n = 1 OrElse n = 49, m_stampante.StatoCarta(), CByte(0)))
                Case "h"c, "w"c, "f"c, "H"c, "a"c, "b"c, "E"c, "I"c : Salta(1)
                Case "L"c, "W"c, "P"c : Salta(2)
                Case "("c
                    Param()
                    Dim pl = Param(), ph = Param()
                    Salta(pl + ph * 256)
                Case "v"c
                    Salta(2)
                    Dim xl = Param(), xh = Param(), yl = Param(), yh = Param()
                    Salta((xl + xh * 256) * (yl + yh * 256))
                Case Else
                    ' GS c (print counter) and the non-standard bytes the kiosk sends after a barcode: nothing to print
            End Select
        End Sub

        Private Sub Fs()
            Dim c = Leggi()
            Select Case ChrW(Math.Max(c, 0))
                Case "p"c : Salta(2)
                Case "C"c, "!"c, "-"c, "W"c : Salta(1)
            End Select
        End Sub

        Private Sub CodiceABarre()
            Dim m = Param()
            Dim dati As New List(Of Byte)
            If m <= 6 Then
                Do
                    Dim b = Leggi()
                    If b <= 0 Then Exit Do
                    dati.Add(CByte(b))
                Loop
            Else
                Dim n = Param()
                For i = 1 To n
                    Dim b = Leggi()
                    If b < 0 Then Exit For
                    If b >= &H20 Then dati.Add(CByte(b))
                Next
            End If
            Dim tipi = {"UPC-A", "UPC-E", "EAN13", "EAN8", "CODE39", "ITF", "CODABAR", "CODE93", "CODE128"}
            Dim k = If(m >= 65, m - 65, m)
            Dim tipo = If(k >= 0 AndAlso k < tipi.Length, tipi(k), "tipo " & m)
            If m_testo.Length > 0 Then FineRiga()
            m_testo.Append("[" & tipo & "] " & Encoding.ASCII.GetString(dati.ToArray()))
            m_colonne = m_testo.Length
            m_rigaAllinea = m_allinea : m_rigaGrassetto = False : m_rigaInverso = False : m_rigaLargh = 1 : m_rigaAlt = 1
            FineRiga(" codice a barre")
        End Sub

        Private Sub Carattere(b As Integer)
            If m_colonne + m_largh > CARATTERI_RIGA Then FineRiga()
            If m_testo.Length = 0 Then
                m_rigaAllinea = m_allinea : m_rigaGrassetto = False : m_rigaInverso = False : m_rigaLargh = 1 : m_rigaAlt = 1
            End If
            m_testo.Append(Cp865.GetString({CByte(b)}))
            m_colonne += m_largh
            m_rigaGrassetto = m_rigaGrassetto OrElse m_grassetto
            m_rigaInverso = m_rigaInverso OrElse m_inverso
            m_rigaLargh = Math.Max(m_rigaLargh, m_largh)
            m_rigaAlt = Math.Max(m_rigaAlt, m_alt)
        End Sub

        ' Prints the line: the text placed by its alignment on the 48 columns, its style after the paper.
        Private Sub FineRiga(Optional nota As String = "")
            Dim testo = m_testo.ToString()
            Dim colonne = m_colonne
            If testo.Length = 0 Then m_rigaAllinea = m_allinea
            Dim libere = Math.Max(0, CARATTERI_RIGA - colonne)
            Dim margine = If(m_rigaAllinea = 1, libere \ 2, If(m_rigaAllinea = 2, libere, 0))
            Dim stile As New StringBuilder(nota)
            If testo.Trim().Length > 0 Then
                If m_rigaGrassetto Then stile.Append(" grassetto")
                If m_rigaAlt > 1 Then stile.Append(" altezza x" & m_rigaAlt)
                If m_rigaLargh > 1 Then stile.Append(" larghezza x" & m_rigaLargh)
                If m_rigaInverso Then stile.Append(" inverso")
            End If
            m_righe.Add(("|" & (Space(margine) & testo).PadRight(CARATTERI_RIGA) & "|" & stile.ToString()).TrimEnd())
            m_testo.Clear()
            m_colonne = 0
        End Sub

        Private Sub Taglio(nota As String)
            If m_righe.Count = 0 Then Return
            m_stampante.Salva(New List(Of String)(m_righe), nota)
            m_righe.Clear()
        End Sub
    End Class
End Class
