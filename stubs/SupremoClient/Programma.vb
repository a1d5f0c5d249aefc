' Stand-in for the Supremo remote-support client (supremo_client.exe) that mdlMain.callRemoteAssistenza downloads
' and starts: a window titled "Supremo" showing the ID and the one-time password the customer reads to the
' operator. The ID comes from the machine name, the password is new at each start; no connection is made.
Imports System.Drawing
Imports System.Windows.Forms

Module Programma
    Sub Main()
        Dim id = (CLng(Environment.MachineName.GetHashCode()) And &H7FFFFFFF) Mod 1000000000
        Dim password = New Random().Next(0, 10000).ToString("0000")
        Dim f As New Form With {.Text = "Supremo", .ClientSize = New Size(320, 110), .StartPosition = FormStartPosition.CenterScreen}
        f.Controls.Add(New Label With {.Text = "Il tuo ID: " & id.ToString("000 000 000") & vbCrLf & "Password: " & password,
                                       .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
                                       .Font = New Font(FontFamily.GenericSansSerif, 14)})
        Application.Run(f)
    End Sub
End Module
