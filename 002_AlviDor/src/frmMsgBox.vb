' A message dialog set up through public fields before it is shown: Load reads them once to set
' the caption, text, buttons, accent color, auto-close timer and position. The answer returns
' through DialogResult, set by the buttons or the Escape key, or left to the form closing itself
' when the timer fires.
Imports AlviDor.mdlMain

Public Class frmMsgBox
    Public m_Title As String
    Public m_Message As String
    Public m_SoloConferma As Boolean = False
    Public m_NoButton As Boolean = False
    Public m_SiNo As Boolean = False
    Public m_TimerClose As Boolean = False
    Public m_Color As Color = New Color
    Public m_align_bottom As Boolean = False

    Private Sub frmMsgBox_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If m_NoButton Then Exit Sub

        If e.KeyCode = Keys.Escape Then
            ' Escape gives OK for confirm-only dialogs and Cancel otherwise, which callers can
            ' tell apart from the No that btnAnnulla gives.
            If m_SoloConferma Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
        End If
    End Sub

    Private Sub frmMsgBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call setLanguage()

        'color
        lblTitle.BackColor = m_config_app_backcolor
        lblTitle.ForeColor = m_config_app_forecolor

        'title
        If m_Title <> String.Empty Then lblTitle.Text = m_Title.ToUpper

        'message
        If m_Message <> String.Empty Then lblText.Text = m_Message.ToUpper

        'button
        If m_SoloConferma Then
            btnAnnulla.Visible = False
        Else
            btnAnnulla.Visible = True
        End If

        If m_NoButton Then
            btnConferma.Visible = False
            btnAnnulla.Visible = False
        End If

        If m_SiNo Then
            getTextLanguage("message_si", btnConferma.Text)
            getTextLanguage("message_no", btnAnnulla.Text)
        End If

        tTimer.Interval = 2500
        tTimer.Enabled = m_TimerClose

        ' A default New Color equals Nothing, so the accent applies only if the caller assigned a
        ' color.
        If m_Color <> Nothing Then
            pnlTitolo.BackColor = m_Color
            btnConferma.BackColor = m_Color
        End If

        ' A confirm-only dialog with a timer shows no buttons and closes itself after 2500 ms.
        If m_SoloConferma And m_TimerClose Then
            btnConferma.Visible = False
            btnAnnulla.Visible = False
        End If

        If m_align_bottom Then
            Me.StartPosition = FormStartPosition.Manual
            ' Sets Top to the working-area height minus the form height minus 30; e.g. 1040 and
            ' 200 give Top 810.
            Me.Top = My.Computer.Screen.WorkingArea.Size.Height - Me.Height - 30
        End If

        btnConferma.Focus()
    End Sub

    Private Sub setLanguage()
        getTextLanguage("message_conferma", btnConferma.Text)
        getTextLanguage("message_annulla", btnAnnulla.Text)
    End Sub

    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs) Handles btnAnnulla.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub btnConferma_Click(sender As Object, e As EventArgs) Handles btnConferma.Click
        m_SoloConferma = False
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub tTimer_Tick(sender As Object, e As EventArgs) Handles tTimer.Tick
        Me.Close()
    End Sub

End Class
