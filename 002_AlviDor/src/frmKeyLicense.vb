' Shows this computer's serial code and accepts a license key typed in or entered with the
' on-screen keyboard. A key matching getSerialKey is saved to settings and the dialog returns OK.
' A mismatch shows a message box and leaves the dialog open.
Imports System.Windows.Forms
Imports AlviDor.frmMsgBox

Public Class frmKeyLicense

    Private Sub frmLicense_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetLanguage()
        txtCodicePC.Text = getSerialComputer()

    End Sub

    Private Sub btnRegistra_Click(sender As Object, e As EventArgs) Handles btnRegistra.Click
        Dim msg_descrizione As String = String.Empty

        If txtKEY.Text <> getSerialKey() Then

            msg_descrizione = "Attenzione, numero di serie non valido, riprovare ad inserire il codice o contattare il Fornitore."
            frmMsgBox.lblText.Text = msg_descrizione
            frmMsgBox.ShowDialog()

            Exit Sub
        End If

        ' Save writes the accepted key to the user settings file.
        My.Settings.KeyLicense = txtKEY.Text
        My.Settings.Save()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub SetLanguage()

    End Sub

    Private Sub btnChiudi_Click(sender As Object, e As EventArgs) Handles btnChiudi.Click
        Me.Close()
    End Sub

    Private Sub btnKey_Click(sender As Object, e As EventArgs) Handles btnKey.Click

        ' Focus returns to the key box so that keyboard input reaches it.
        ApriTastieraWindows(Me)
        txtKEY.Focus()

    End Sub


    ''' <summary>
    ''' The Visible check stops a second Show call when the keyboard is already open. bolUpper sets
    ''' the keyboard's m_Maiusc before it is shown.
    ''' </summary>
    Sub ApriTastieraWindows(ByRef oFormOwner As Form, Optional bolUpper As Boolean = True)
        If Not frmTastiera.Visible Then
            frmTastiera.m_Maiusc = bolUpper
            frmTastiera.Show(oFormOwner)
        End If
    End Sub

End Class
