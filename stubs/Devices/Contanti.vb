' The notes-and-coins side of a cash machine, shared by the CashMatic, VNE and Ditron stand-ins: the payment in
' progress (amount due), the money the customer puts in, the change paid out of the hopper and the change it
' could not pay. The machine takes money only when told, through its control endpoint (a test or a person):
'   POST /controllo/inserisci?importo=20.00   the customer puts in 20.00 (refused when no payment waits for money)
'   POST /controllo/fondo?importo=2.00        the hopper holds 2.00 of change from now on (default 100.00)
'   GET  /controllo/stato                     the state, as text
Imports System.Globalization
Imports System.Net

Public Class Contanti
    Public Dovuto As Decimal
    Public Inserito As Decimal
    Public Erogato As Decimal
    Public NonErogato As Decimal
    Public Fondo As Decimal = 100D
    ''' <summary>libero, attesa (waiting for money), pagato, annullato.</summary>
    Public Stato As String = "libero"

    Public Sub Inizia(importo As Decimal)
        Dovuto = importo : Inserito = 0 : Erogato = 0 : NonErogato = 0
        Stato = "attesa"
        Console.WriteLine("pagamento di " & Euro(importo) & ": in attesa di contanti")
    End Sub

    ''' <summary>Money put in; once the amount due is covered, the change is paid out of the hopper as far as it goes.</summary>
    Public Function Inserisci(importo As Decimal) As Boolean
        If Stato <> "attesa" Then Return False
        Inserito += importo
        Console.WriteLine("inseriti " & Euro(importo) & ", totale " & Euro(Inserito))
        If Inserito >= Dovuto Then
            Dim resto = Inserito - Dovuto
            Erogato = Math.Min(resto, Fondo)
            Fondo -= Erogato
            NonErogato = resto - Erogato
            Stato = "pagato"
            Console.WriteLine("pagato: resto " & Euro(resto) & ", erogato " & Euro(Erogato) & If(NonErogato > 0, ", NON erogato " & Euro(NonErogato), ""))
        End If
        Return True
    End Function

    ''' <summary>Cancels a payment still waiting for money: what was put in is given back.</summary>
    Public Function Annulla() As Boolean
        If Stato <> "attesa" Then Return False
        Console.WriteLine("annullato: restituiti " & Euro(Inserito))
        Stato = "annullato"
        Return True
    End Function

    Public Function Descrizione() As String
        Return String.Format(CultureInfo.InvariantCulture, "stato {0} dovuto {1:0.00} inserito {2:0.00} erogato {3:0.00} non_erogato {4:0.00} fondo {5:0.00}",
                             Stato, Dovuto, Inserito, Erogato, NonErogato, Fondo)
    End Function

    ''' <summary>Handles /controllo/...; returns False when the path is not a control path.</summary>
    Public Function Controllo(ctx As HttpListenerContext, Optional dopo As Action = Nothing) As Boolean
        Dim percorso = ctx.Request.Url.AbsolutePath.TrimEnd("/"c)
        If Not percorso.StartsWith("/controllo/") Then Return False
        Dim importo As Decimal
        Dim valido = Decimal.TryParse(ctx.Request.QueryString("importo"), NumberStyles.Number, CultureInfo.InvariantCulture, importo) AndAlso importo >= 0
        SyncLock Me
            Select Case percorso
                Case "/controllo/stato"
                    Rispondi(ctx, 200, Descrizione())
                Case "/controllo/inserisci"
                    If Not valido OrElse importo = 0 Then
                        Rispondi(ctx, 400, "importo mancante o non valido (es. importo=20.00)")
                    ElseIf Not Inserisci(importo) Then
                        Rispondi(ctx, 409, "nessun pagamento in attesa di contanti; " & Descrizione())
                    Else
                        dopo?.Invoke()
                        Rispondi(ctx, 200, Descrizione())
                    End If
                Case "/controllo/fondo"
                    If Not valido Then
                        Rispondi(ctx, 400, "importo mancante o non valido (es. importo=2.00)")
                    Else
                        Fondo = importo
                        Console.WriteLine("fondo resto " & Euro(Fondo))
                        Rispondi(ctx, 200, Descrizione())
                    End If
                Case Else
                    Return False
            End Select
        End SyncLock
        Return True
    End Function

    Public Shared Function Euro(v As Decimal) As String
        Return v.ToString("0.00", CultureInfo.InvariantCulture)
    End Function
End Class
