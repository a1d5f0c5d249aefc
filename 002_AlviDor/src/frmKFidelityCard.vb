' Shows the card number in a panel colored from the app configuration, and closes itself on the
' first timer tick.
Imports System.Windows.Forms

Public Class frmKFidelityCard

    Private Sub frmMsgBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        pnBottom.BackColor = m_config_app_backcolor
        lblCardNumber.ForeColor = m_config_app_forecolor
    End Sub

    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub tTimer_Tick(sender As Object, e As EventArgs) Handles tTimer.Tick
        Me.Close()
    End Sub
End Class
