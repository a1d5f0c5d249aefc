''' <summary>
''' Shows a titled message dialog that the caller sets up through its public fields before showing
''' it; the Load handler applies them to the labels, button, colours and auto-close timer, and then
''' Escape, the OK button or the timer closes it.
''' </summary>
Public Class frmInfoArticolo
    Public m_Title As String
    Public m_Message As String
    Public m_SoloConferma As Boolean = False
    Public m_NoButton As Boolean = False
    Public m_SiNo As Boolean = False
    Public m_TimerClose As Boolean = False
    Public m_Color As Color = Nothing

    Private Sub frmMsgBox_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' When the button is hidden, Escape is ignored.
        If m_NoButton Then Exit Sub
        If e.KeyCode = Keys.Escape Then
            ' In confirm-only mode, Escape counts as acceptance and returns OK.
            If m_SoloConferma Then
                Me.DialogResult = DialogResult.OK
            Else
                Me.DialogResult = DialogResult.Cancel
            End If
        End If
    End Sub


    Private Sub frmMsgBox_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        lblTitle.BackColor = m_config_app_backcolor
        lblTitle.ForeColor = m_config_app_forecolor

        If m_Title <> String.Empty Then
            lblTitle.Text = m_Title.ToUpper
        End If
        If m_Message <> String.Empty Then
            lblText.Text = m_Message
        End If

        If m_NoButton = True Then
            btnOK.Visible = False
        End If

        If m_SiNo = True Then
            btnOK.Text = "&SI"
        End If
        ' The timer closes the form after 2.5 seconds, and only runs when m_TimerClose is set.
        tTimer.Interval = 2500
        tTimer.Enabled = m_TimerClose

        If m_Color <> Nothing Then
            pnlTitolo.BackColor = m_Color
            btnOK.BackColor = m_Color
        End If

        ' A confirmation that closes on its own needs no button, so the button is hidden.
        If m_SoloConferma = True And m_TimerClose = True Then
            btnOK.Visible = False
        End If

        btnOK.Focus()
    End Sub

    Private Sub btnAnnulla_Click(sender As System.Object, e As System.EventArgs)
        Me.DialogResult = DialogResult.No
    End Sub

    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        m_SoloConferma = False
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub tTimer_Tick(sender As System.Object, e As System.EventArgs) Handles tTimer.Tick
        Me.Close()
    End Sub

End Class
