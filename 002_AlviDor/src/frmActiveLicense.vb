''' <summary>
''' Lets the user activate the license. A typed key matching a value built from today's day number
''' stores a new expiry date, marks the license active, resets the count and saves settings; a
''' mismatch shows a message and ends the program. Closing the form ends the program unless the
''' license is already active.
''' </summary>
Public Class frmActiveLicense
    Private Sub frmActiveLicense_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setLanguage()
        Me.lblData.Text = My.Settings.swActiveData
    End Sub
    Private Sub setLanguage()

    End Sub
    Private Sub btnAttiva_Click(sender As Object, e As EventArgs) Handles btnAttiva.Click
        Dim messaggio As String = String.Empty
        Dim SwDate As Date = Today
        ' The expiry is one year plus fifteen days from today.
        SwDate = Today.AddYears(1)
        SwDate = SwDate.AddDays(15)
        'LA KEY E IL GIORNO NUM X 3
        If txtKEY.Text = "net000" & Today.Day * 3 Then
            My.Settings.swActiveData = SwDate
            My.Settings.swActiveLicense = True
            My.Settings.swActiveCount = 0
            My.Settings.Save()
            ' Settings are saved before closing, so the FormClosed handler already sees an active
            ' license and does not end the program.
            Me.Close()
            MsgBoxExt("Licenza attivata con successo prossimo rinnovo il " & SwDate & ".", False, False, False, Nothing, False, False)
        Else
            messaggio = "Impossibile, attivare la Licenza software. " & vbCrLf & vbCrLf & "Il programma verrà terminato!"
            frmMsgBox.lblText.Text = messaggio
            frmMsgBox.ShowDialog()
            End
        End If
    End Sub

    Private Sub frmActiveLicense_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If Not My.Settings.swActiveLicense Then End
    End Sub

    Private Sub btnChiudi_Click(sender As Object, e As EventArgs) Handles btnChiudi.Click
        End
    End Sub
End Class
