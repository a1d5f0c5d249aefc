' Stand-in for an RCH fiscal printer on the network (reg_driver = RCH, class clsRegRCH, "ws" mode): an HTTP server
' answering POST /service.cgi. The body is <Service><cmd>…</cmd>…</Service>; the commands run in order and the
' batch stops at the first one refused. The reply is
' <Service><Request><errorCode/><printerError/><paperEnd/><coverOpen/><lastCmd/><busy/><lastZ/><lastDocF/></Request></Service>.
' Commands: =K clear; =C1..=C5 key REG/X/Z/PRG/SRV (refused with 20 while a document is open); =C10 X read (key 2)
' or daily close Z (key 3); =C86 drawer; =C170, =C411, =C422, =C807 (accepted, logged); =C451/=C452/=C455 journal
' read, =C501/=C503/=C508 reports (key 3); =D1/=D2 display; =R<rep>/$<cents>/(<text>)*<qty> sale; =S subtotal;
' =V/$<cents>/(<text>) discount; =T<type>[/$<cents>][/&<tickets>] payment (no amount = what is due); =c closes the
' paid receipt; =o opens or closes a non-fiscal document; ="/(<text>) free line ($8 barcode, $11 QR, ?L/?C
' lottery); =k/&ddMMyy/[<z>/]<n> annulment; >T<n>/…/(<name>) payment names and >>/?H/$<n>/(<text>) header
' lines (key 4); >>/?d/$ddMMyy/*HHmmss clock (key 4).
' errorCode: 0 ok; 20 wrong sequence while a document is open (the driver then closes the receipt); 17 command
' not allowed in this state or key (no document open, wrong key, document not found); 3 syntax or value error
' (unknown command, amount not in cents digits, department, payment type, discount). 17 and 3 are this
' stand-in's own choice; the driver treats every code but 20, 93 and 99 alike.
Imports System.Globalization
Imports System.Xml

Public Class Rch

    Private Const E_SINTASSI As Integer = 3
    Private Const E_STATO As Integer = 17
    Private Const E_SEQUENZA As Integer = 20

    Private ReadOnly m_cassa As Cassa
    Private m_chiave As Integer = 1
    Private m_visore1 As String = ""

    Private Class Comando
        Public Testa As String
        Public Numero As String = ""
        Public Campi As New Dictionary(Of Char, String)
    End Class

    Public Sub New(cassa As Cassa)
        m_cassa = cassa
    End Sub

    Public Sub Avvia(indirizzo As String)
        ServiHttp(m_cassa, "RCH", indirizzo, "/service.cgi", AddressOf Servi)
    End Sub

    Public Function Servi(corpo As String) As String
        Dim errore = 0
        Dim ultimo = 0
        SyncLock m_cassa
            Dim comandi As XmlNodeList = Nothing
            Try
                Dim doc As New XmlDocument()
                doc.LoadXml(corpo)
                comandi = doc.GetElementsByTagName("cmd")
            Catch ex As XmlException
                m_cassa.Log("corpo non XML: " & ex.Message)
                errore = E_SINTASSI
            End Try
            If comandi IsNot Nothing Then
                For i = 0 To comandi.Count - 1
                    Dim testo = comandi(i).InnerText
                    Dim c = Analizza(testo)
                    Dim codice = If(c Is Nothing, E_SINTASSI, Esegui(c))
                    ultimo = i + 1
                    m_cassa.Log(testo & If(codice = 0, "", "  -> errore " & codice))
                    If codice <> 0 Then
                        errore = codice
                        Exit For
                    End If
                Next
            End If
            ' printerError, paperEnd, coverOpen and busy are always 0 in this stub, so the driver
            ' never sees a printer fault, a paper-out, an open cover or a busy state. A real
            ' printer reports these conditions in the same fields when they occur.
            Return "<?xml version=""1.0"" encoding=""utf-8""?>" &
                   "<Service><Request><errorCode>" & errore & "</errorCode><printerError>0</printerError>" &
                   "<paperEnd>0</paperEnd><coverOpen>0</coverOpen><lastCmd>" & ultimo & "</lastCmd><busy>0</busy>" &
                   "<lastZ>" & m_cassa.NumeroZ & "</lastZ><lastDocF>" & m_cassa.NumeroDoc & "</lastDocF></Request></Service>"
        End SyncLock
    End Function

    ' Head (two characters), the digits right after it, then fields "/<symbol><value>". A text field "(…)" runs to
    ' the last ")" of the command; a quantity may follow it as ")*2". Nothing when the syntax is wrong.
    Private Shared Function Analizza(s As String) As Comando
        If s.Length < 2 Then Return Nothing
        Dim c As New Comando With {.Testa = s.Substring(0, 2)}
        Dim i = 2
        While i < s.Length AndAlso Char.IsDigit(s(i))
            c.Numero &= s(i)
            i += 1
        End While
        While i < s.Length
            If s(i) = "/"c Then
                i += 1
                If i >= s.Length Then Return Nothing
            End If
            Dim simbolo = s(i)
            If simbolo = "("c Then
                Dim fine = s.LastIndexOf(")"c)
                If fine < i Then Return Nothing
                c.Campi(simbolo) = s.Substring(i + 1, fine - i - 1)
                i = fine + 1
            ElseIf "$&[]^?*".IndexOf(simbolo) >= 0 Then
                Dim fine = s.IndexOf("/"c, i + 1)
                If fine < 0 Then fine = s.Length
                c.Campi(simbolo) = s.Substring(i + 1, fine - i - 1)
                i = fine
            Else
                Return Nothing
            End If
        End While
        Return c
    End Function

    Private Function Esegui(c As Comando) As Integer
        Dim testo = Campo(c, "("c)
        Select Case c.Testa
            Case "=K"
                Return 0
            Case "=C"
                Return Funzione(c)
            Case "=D"
                If c.Numero = "1" Then
                    m_visore1 = testo
                ElseIf c.Numero = "2" Then
                    m_cassa.Visore(m_visore1, testo)
                Else
                    Return E_SINTASSI
                End If
                Return 0
            Case "=R"
                If m_chiave <> 1 Then Return E_STATO
                Dim prezzo = Centesimi(Campo(c, "$"c))
                Dim quantita = If(c.Campi.ContainsKey("*"c), Intero(Campo(c, "*"c)), 1)
                If prezzo < 0 OrElse quantita < 1 Then Return E_SINTASSI
                Return Codice(m_cassa.Vendita(testo, quantita, prezzo, If(c.Numero = "", 1, CInt(c.Numero))))
            Case "=S"
                If m_chiave <> 1 Then Return E_STATO
                Return Codice(m_cassa.SubTotale())
            Case "=V"
                If m_chiave <> 1 Then Return E_STATO
                Dim importo = Centesimi(Campo(c, "$"c))
                If importo < 0 Then Return E_SINTASSI
                Return Codice(m_cassa.Sconto(testo, importo))
            Case "=T"
                If m_chiave <> 1 Then Return E_STATO
                Dim importo As Decimal = 0
                If c.Campi.ContainsKey("$"c) Then importo = Centesimi(Campo(c, "$"c))
                If c.Campi.ContainsKey("&"c) AndAlso Intero(Campo(c, "&"c)) < 0 Then Return E_SINTASSI
                If importo < 0 Then Return E_SINTASSI
                Return Codice(m_cassa.Pagamento(If(c.Numero = "", 1, CInt(c.Numero)), importo))
            Case "=c"
                If m_chiave <> 1 Then Return E_STATO
                Return Codice(m_cassa.ChiudiScontrino())
            Case "=o"
                If m_chiave <> 1 Then Return E_STATO
                If m_cassa.StatoDoc = Cassa.Stato.Libero Then Return Codice(m_cassa.ApriNonFiscale())
                Return Codice(m_cassa.ChiudiNonFiscale())
            Case "="""
                If m_chiave <> 1 Then Return E_STATO
                Dim tipo = Campo(c, "$"c)
                Dim lotteria = Campo(c, "?"c)
                If lotteria = "L" OrElse lotteria = "C" Then
                    If m_cassa.StatoDoc <> Cassa.Stato.Scontrino AndAlso m_cassa.StatoDoc <> Cassa.Stato.Pagamento Then Return E_STATO
                    Return Codice(m_cassa.Riga("CODICE LOTTERIA: " & testo))
                ElseIf tipo = "8" Then
                    Return Codice(m_cassa.Riga("[BARCODE " & testo & "]"))
                ElseIf tipo = "11" Then
                    Return Codice(m_cassa.Riga("[QRCODE " & testo & "]"))
                ElseIf tipo <> "" OrElse lotteria <> "" Then
                    Return E_SINTASSI
                End If
                Return Codice(m_cassa.Riga(testo))
            Case "=k"
                If m_chiave <> 1 Then Return E_STATO
                Dim data = Data6(Campo(c, "&"c))
                Dim numeroZ = Intero(Campo(c, "["c))
                Dim numero = Intero(Campo(c, "]"c))
                If Not data.HasValue OrElse numeroZ < 1 OrElse numero < 1 Then Return E_SINTASSI
                Return Codice(m_cassa.AnnullaDocumento(data, numeroZ, numero))
            Case ">T"
                If m_chiave <> 4 Then Return E_STATO
                Dim tipo = If(c.Numero = "", 0, CInt(c.Numero))
                If tipo < 1 OrElse tipo > 20 OrElse testo = "" Then Return E_SINTASSI
                m_cassa.NomiPagamento(tipo) = testo
                Return 0
            Case ">>"
                If m_chiave <> 4 Then Return E_STATO
                Select Case Campo(c, "?"c)
                    Case "H"
                        Dim n = Intero(Campo(c, "$"c))
                        If n < 1 OrElse n > 6 Then Return E_SINTASSI
                        While m_cassa.Intestazione.Count < n : m_cassa.Intestazione.Add("") : End While
                        m_cassa.Intestazione(n - 1) = testo
                        Return 0
                    Case "d"
                        Dim quando As Date
                        If Not Date.TryParseExact(Campo(c, "$"c) & Campo(c, "*"c), "ddMMyyHHmmss", CultureInfo.InvariantCulture,
                                                  DateTimeStyles.None, quando) Then Return E_SINTASSI
                        Return Codice(m_cassa.ImpostaData(quando))
                End Select
                Return E_SINTASSI
        End Select
        Return E_SINTASSI
    End Function

    ' =C<n>: a key position (1..5) or a function.
    Private Function Funzione(c As Comando) As Integer
        If c.Numero = "" Then Return E_SINTASSI
        Dim n = CInt(c.Numero)
        If n >= 1 AndAlso n <= 5 Then
            If m_cassa.StatoDoc <> Cassa.Stato.Libero Then Return E_SEQUENZA
            m_chiave = n
            Return 0
        End If
        Select Case n
            Case 10
                If m_chiave = 2 Then Return Codice(m_cassa.LetturaX())
                If m_chiave = 3 Then Return Codice(m_cassa.ChiusuraZ())
                Return E_STATO
            Case 86
                m_cassa.Cassetto()
                Return 0
            Case 170
                m_cassa.Log("test connessione Agenzia Entrate: OK")
                Return 0
            Case 411, 422, 451, 452, 455, 501, 503, 508
                If m_chiave <> 3 Then Return E_STATO
                Select Case n
                    Case 411
                        m_cassa.Log("giornale elettronico: spazio libero sufficiente")
                        Return 0
                    Case 422
                        m_cassa.Log("nessun dato pendente da inviare")
                        Return 0
                    Case 451, 455
                        Dim dal = Data6(Campo(c, "&"c))
                        Dim al = Data6(Campo(c, "["c))
                        If Not dal.HasValue OrElse Not al.HasValue Then Return E_SINTASSI
                        Return Codice(m_cassa.LetturaGiornale(dal.Value, al.Value))
                    Case 452
                        Dim giorno = Data6(Campo(c, "&"c))
                        Dim dal = Intero(Campo(c, "["c))
                        Dim al = Intero(Campo(c, "]"c))
                        If Not giorno.HasValue OrElse dal < 1 OrElse al < dal Then Return E_SINTASSI
                        Return Codice(m_cassa.LetturaGiornale(giorno.Value, giorno.Value, dal, al))
                    Case 501 : Return Codice(m_cassa.Report("REPORT REPARTI", "REP"))
                    Case 503 : Return Codice(m_cassa.Report("REPORT FINANZIARIO", "FIN"))
                    Case Else : Return Codice(m_cassa.Report("REPORT IVA", "IVA"))
                End Select
            Case 807
                If m_chiave <> 5 Then Return E_STATO
                m_cassa.Log("evento fuori servizio registrato")
                Return 0
        End Select
        Return E_SINTASSI
    End Function

    Private Shared Function Codice(e As Cassa.Esito) As Integer
        Select Case e
            Case Cassa.Esito.Ok : Return 0
            Case Cassa.Esito.DocumentoAperto, Cassa.Esito.InPagamento, Cassa.Esito.NonPagato, Cassa.Esito.NonFiscaleAperto
                Return E_SEQUENZA
            Case Cassa.Esito.NessunDocumento, Cassa.Esito.NessunaVendita, Cassa.Esito.DocumentoNonTrovato
                Return E_STATO
        End Select
        Return E_SINTASSI
    End Function

    Private Shared Function Campo(c As Comando, simbolo As Char) As String
        Dim v As String = Nothing
        If c.Campi.TryGetValue(simbolo, v) Then Return v
        Return ""
    End Function

    ' Amounts travel as cents, digits only: "0350" is 3,50. Anything else gives -1.
    Private Shared Function Centesimi(s As String) As Decimal
        If s = "" OrElse Not s.All(AddressOf Char.IsDigit) Then Return -1
        Return Decimal.Parse(s, CultureInfo.InvariantCulture) / 100D
    End Function

    Private Shared Function Data6(s As String) As Date?
        Dim d As Date
        If Date.TryParseExact(s, "ddMMyy", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
        Return Nothing
    End Function

End Class
