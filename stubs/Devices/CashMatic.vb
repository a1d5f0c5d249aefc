' Stand-in for the CashMatic cash machine with its driver, as the kiosk talks to it through files in C:\Cashmatic\
' (mdlCashMatic, frmKPayCashMatic). Under Mono with MONO_IOMAP=all the kiosk's "C:\Cashmatic\x.txt" is the file
' <app cwd>/C:/Cashmatic/x.txt (the stand-in creates that folder, --folder); Mono does not map File.Delete, so the
' kiosk's own deletes remove nothing and the stand-in clears its files itself.
'   in : subtotale.txt  amount due in cents, "000001250": a new payment (old answer files are removed)
'        annulla.txt    cancels the payment waiting for money (what was put in is given back)
'   out: pagato.txt     cents put in so far
'        saldato.txt    cents settled (the amount due), once the money put in covers it
'        erogato.txt    cents of change paid out, written last; less than the change due when the hopper is short,
'                       which the kiosk shows as "non erogato"
' The money put in and the hopper's change come from the control port (Contanti.vb): --control 127.0.0.1:<port>.
Imports System.IO
Imports System.Threading

Public Class CashMatic
    Private ReadOnly m_cartella As String
    Private ReadOnly m_cassa As New Contanti

    Public Sub New(cartella As String)
        m_cartella = cartella
        Directory.CreateDirectory(cartella)
        For Each f In {"subtotale.txt", "annulla.txt", "pagato.txt", "saldato.txt", "erogato.txt"}
            Cancella(f)
        Next
    End Sub

    Public Sub Avvia(controllo As String)
        ServiHttp(controllo, Sub(ctx)
                                 If Not m_cassa.Controllo(ctx, AddressOf ScriviRisposte) Then Rispondi(ctx, 404, "sconosciuto")
                             End Sub)
        Dim t As New Thread(AddressOf Sorveglia) With {.IsBackground = True}
        t.Start()
        Console.WriteLine("CashMatic: cartella " & m_cartella & ", controllo su http://" & controllo & "/controllo/, in attesa")
    End Sub

    ' Looks for the kiosk's files every 50 ms (the kiosk reads the answers 500 ms after writing subtotale.txt).
    Private Sub Sorveglia()
        While True
            Thread.Sleep(50)
            Try
                Dim sub_ = Path.Combine(m_cartella, "subtotale.txt")
                If File.Exists(sub_) Then
                    Dim testo = File.ReadAllText(sub_).Trim()
                    Dim centesimi As Long
                    ' The kiosk creates the file and then writes it: an empty read is taken again next time.
                    If testo <> "" AndAlso Long.TryParse(testo, centesimi) Then
                        File.Delete(sub_)
                        SyncLock m_cassa
                            For Each f In {"pagato.txt", "saldato.txt", "erogato.txt"}
                                Cancella(f)
                            Next
                            If centesimi <= 0 Then
                                Console.WriteLine("subtotale.txt rifiutato: importo " & testo)
                            Else
                                m_cassa.Inizia(centesimi / 100D)
                            End If
                        End SyncLock
                    ElseIf testo <> "" Then
                        Console.WriteLine("subtotale.txt rifiutato: """ & testo & """ non è un importo in centesimi")
                        File.Delete(sub_)
                    End If
                End If
                Dim ann = Path.Combine(m_cartella, "annulla.txt")
                If File.Exists(ann) Then
                    File.Delete(ann)
                    SyncLock m_cassa
                        If Not m_cassa.Annulla() Then Console.WriteLine("annulla.txt: nessun pagamento in attesa")
                        For Each f In {"pagato.txt", "saldato.txt", "erogato.txt"}
                            Cancella(f)
                        Next
                    End SyncLock
                End If
            Catch ex As IOException
                ' the kiosk still has the file open: next time
            End Try
        End While
    End Sub

    ' After money is put in (called under the lock): the amount put in, and once paid the settled amount and the change.
    Private Sub ScriviRisposte()
        Scrivi("pagato.txt", m_cassa.Inserito)
        If m_cassa.Stato = "pagato" Then
            Scrivi("saldato.txt", m_cassa.Dovuto)
            Scrivi("erogato.txt", m_cassa.Erogato)
        End If
    End Sub

    ' Written to a temporary name and renamed, so the kiosk never reads half a file.
    Private Sub Scrivi(nome As String, importo As Decimal)
        Dim tmp = Path.Combine(m_cartella, "." & nome & ".tmp")
        File.WriteAllText(tmp, CLng(importo * 100).ToString("000000000"))
        File.Move(tmp, Path.Combine(m_cartella, nome), True)
    End Sub

    Private Sub Cancella(nome As String)
        File.Delete(Path.Combine(m_cartella, nome))
    End Sub
End Class
