' Stand-in for the maker's update host https://updates.example/update/: AlviDor.xml for mdlMain.getVersionApplicationWeb,
' built from <data>/update/version.txt (the version offered; equal to the app's or absent = no update),
' description.txt and file.txt (the name of the new version's file in <data>/update/, for frmWebFileDownloader),
' and every file of <data>/update/ itself (supremo_client.exe for callRemoteAssistenza, the new version's file).
Imports System.IO
Imports System.Security

Public Class Aggiornamenti
    Private ReadOnly m_cartella As String

    Public Sub New(cartella As String)
        m_cartella = cartella
    End Sub

    Public Function Servi(r As Richiesta) As Risposta
        If r.Metodo <> "GET" Then Return Risposta.Testo(405, "GET only")
        If Not r.Percorso.StartsWith("/update/") Then Return Risposta.Testo(404, "not found")
        Dim nome = r.Percorso.Substring("/update/".Length)
        If nome = "AlviDor.xml" Then Return Indice()
        If nome = "" OrElse nome <> Path.GetFileName(nome) OrElse nome.EndsWith(".txt") Then Return Risposta.Testo(404, "not found")
        Dim file = Path.Combine(m_cartella, nome)
        If Not IO.File.Exists(file) Then Return Risposta.Testo(404, "not found")
        Return New Risposta With {.TipoContenuto = "application/octet-stream", .Corpo = IO.File.ReadAllBytes(file)}
    End Function

    Private Function Indice() As Risposta
        Dim fVersione = Path.Combine(m_cartella, "version.txt")
        If Not IO.File.Exists(fVersione) Then Return Risposta.Testo(404, "no version published")
        Dim versione = IO.File.ReadAllText(fVersione).Trim()
        Dim descrizione = Leggi("description.txt")
        Dim nomeFile = Leggi("file.txt")
        Dim xml = "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf & "<Update>" & vbCrLf &
                  "  <Version>" & SecurityElement.Escape(versione) & "</Version>" & vbCrLf &
                  "  <Description>" & SecurityElement.Escape(descrizione) & "</Description>" & vbCrLf
        If nomeFile <> "" AndAlso nomeFile = Path.GetFileName(nomeFile) AndAlso IO.File.Exists(Path.Combine(m_cartella, nomeFile)) Then
            xml &= "  <File>" & SecurityElement.Escape(nomeFile) & "</File>" & vbCrLf &
                   "  <Url>https://updates.example/update/" & Uri.EscapeDataString(nomeFile) & "</Url>" & vbCrLf
        End If
        xml &= "</Update>" & vbCrLf
        Return Risposta.Testo(200, xml, "text/xml; charset=utf-8")
    End Function

    Private Function Leggi(nome As String) As String
        Dim f = Path.Combine(m_cartella, nome)
        Return If(IO.File.Exists(f), IO.File.ReadAllText(f).Trim(), "")
    End Function
End Class
