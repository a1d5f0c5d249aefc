''' <summary>
''' On-screen text keyboard, used in two ways.
''' Modal (ShowDialog): the keys write into the form's own masked display, and on OK the typed text
''' is left in m_TextResult. Every modal caller asks for a password, so the display shows "*".
''' Modeless (Show(owner), from ApriTastieraWindows): the keys write into the control that has the
''' focus on the owner form, so the owner's text boxes can be filled by touch. m_Maiusc chooses
''' upper-case letters before the form is shown.
''' </summary>
Public Class frmTastiera

#Region "DECLARATIONS"
    Public m_TextResult As String = String.Empty
    Public m_Maiusc As Boolean = False
#End Region

#Region "ROUTINE GESTIONE FORM"
    Private Sub frmTastiera_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        m_TextResult = String.Empty
        pnlTitolo.BackColor = m_config_app_backcolor
        lblTitolo.ForeColor = m_config_app_forecolor
        btnClose.ForeColor = m_config_app_forecolor

        If Me.Modal Then
            ' Modal use is a password prompt: the text stays in the form and is masked.
            lblTitolo.Text = "PASSWORD"
            txtDisplay.Clear()
            txtDisplay.PasswordChar = "*"
        Else
            ' Modeless use writes into the owner's control, so the display, OK and CANC are not
            ' needed and the keys move up in their place.
            lblTitolo.Text = "TASTIERA"
            txtDisplay.Visible = False
            btnOk.Visible = False
            btnCancel.Visible = False
            btnSpazio.Left = btnCancel.Left
            btnSpazio.Width = btnOk.Right - btnCancel.Left
            Dim nDelta As Integer = pnlTasti.Top - txtDisplay.Top
            pnlTasti.Top = txtDisplay.Top
            Me.ClientSize = New Size(Me.ClientSize.Width, Me.ClientSize.Height - nDelta)
            ' The keyboard goes with its owner (Mono does not close owned forms by itself).
            If Me.Owner IsNot Nothing Then AddHandler Me.Owner.FormClosed, AddressOf Owner_FormClosed
        End If

        setMaiuscole()

        ' Modal: centred on the screen. Modeless: at the bottom of the screen, so the owner's
        ' fields stay visible above it.
        Dim rScreen As Rectangle = Screen.FromControl(If(Me.Owner IsNot Nothing, CType(Me.Owner, Control), Me)).WorkingArea
        If Me.Modal Then
            Me.Location = New Point(rScreen.Left + (rScreen.Width - Me.Width) \ 2, rScreen.Top + (rScreen.Height - Me.Height) \ 2)
        Else
            Me.Location = New Point(rScreen.Left + (rScreen.Width - Me.Width) \ 2, rScreen.Bottom - Me.Height)
        End If

    End Sub

    Private Sub Owner_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        RemoveHandler CType(sender, Form).FormClosed, AddressOf Owner_FormClosed
        Me.Close()
    End Sub

    Private Sub frmTastiera_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If Me.Owner IsNot Nothing Then RemoveHandler Me.Owner.FormClosed, AddressOf Owner_FormClosed
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so a physical keyboard works too: Enter confirms, Escape closes,
    ''' Backspace deletes, and any printable character is written like its key.
    ''' </summary>
    Private Sub frmTastiera_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = Chr(13) Then
            If Me.Modal Then Call btnOk_Click(Nothing, Nothing)
        ElseIf e.KeyChar = Chr(27) Then
            Call btnClose_Click(Nothing, Nothing)
        ElseIf e.KeyChar = Chr(8) Then
            Call btnBackspace_Click(Nothing, Nothing)
        ElseIf Not Char.IsControl(e.KeyChar) Then
            Scrivi(e.KeyChar.ToString)
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The control the keys write into: the form's own display when modal, otherwise the
    ''' focused control of the owner (looking inside user controls and other containers).
    ''' </summary>
    Private Function getControlloDestinazione() As Control
        If Me.Modal Then Return txtDisplay
        If Me.Owner Is Nothing Then Return Nothing

        Dim ctr As Control = Me.Owner.ActiveControl
        Do While TypeOf ctr Is ContainerControl
            If CType(ctr, ContainerControl).ActiveControl Is Nothing Then Exit Do
            ctr = CType(ctr, ContainerControl).ActiveControl
        Loop
        Return ctr
    End Function

    ''' <summary>
    ''' Writes the text at the caret of the target, replacing any selected text. Only text boxes
    ''' (including a grid cell being edited) and editable combos take text; other controls are
    ''' left alone. The form's own display only grows at its end.
    ''' </summary>
    Private Sub Scrivi(ByVal sTesto As String)
        Dim ctr As Control = getControlloDestinazione()

        If ctr Is txtDisplay Then
            If txtDisplay.TextLength + sTesto.Length <= txtDisplay.MaxLength Then txtDisplay.Text &= sTesto
        ElseIf TypeOf ctr Is TextBoxBase Then
            Dim txt As TextBoxBase = CType(ctr, TextBoxBase)
            If txt.ReadOnly Then Exit Sub
            ' MaxLength is not applied to text set by code, so it is checked here.
            If txt.MaxLength > 0 And txt.TextLength - txt.SelectionLength + sTesto.Length > txt.MaxLength Then Exit Sub
            txt.SelectedText = sTesto
        ElseIf TypeOf ctr Is ComboBox Then
            Dim cmb As ComboBox = CType(ctr, ComboBox)
            If cmb.DropDownStyle = ComboBoxStyle.DropDownList Then Exit Sub
            cmb.SelectedText = sTesto
        End If
    End Sub

    ''' <summary>
    ''' Letters follow m_Maiusc; digits and signs keep their text.
    ''' </summary>
    Private Sub setMaiuscole()
        For Each ctr As Control In pnlTasti.Controls
            If ctr.Text.Length = 1 AndAlso Char.IsLetter(ctr.Text, 0) Then
                If m_Maiusc Then
                    ctr.Text = ctr.Text.ToUpper
                Else
                    ctr.Text = ctr.Text.ToLower
                End If
            End If
        Next
        If m_Maiusc Then
            btnMaiusc.BackColor = m_config_app_backcolor
            btnMaiusc.ForeColor = m_config_app_forecolor
        Else
            btnMaiusc.BackColor = Color.WhiteSmoke
            btnMaiusc.ForeColor = Color.FromArgb(64, 64, 64)
        End If
    End Sub

    ''' <summary>
    ''' Each character key writes its own Text, so a key's label must stay its character.
    ''' </summary>
    Private Sub btnTasto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn01.Click, btn02.Click, btn03.Click, btn04.Click, btn05.Click, btn06.Click, btn07.Click, btn08.Click, btn09.Click, btn0.Click, btnApice.Click, btnQ.Click, btnW.Click, btnE.Click, btnR.Click, btnT.Click, btnY.Click, btnU.Click, btnI.Click, btnO.Click, btnP.Click, btnEgrave.Click, btnPiu.Click, btnA.Click, btnS.Click, btnD.Click, btnF.Click, btnG.Click, btnH.Click, btnJ.Click, btnK.Click, btnL.Click, btnOgrave.Click, btnAgrave.Click, btnUgrave.Click, btnZ.Click, btnX.Click, btnC.Click, btnV.Click, btnB.Click, btnN.Click, btnM.Click, btnVirgola.Click, btnPunto.Click, btnMeno.Click, btnChiocciola.Click
        Scrivi(CType(sender, Button).Text)
    End Sub

    Private Sub btnSpazio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpazio.Click
        Scrivi(" ")
    End Sub

    Private Sub btnMaiusc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaiusc.Click
        m_Maiusc = Not m_Maiusc
        setMaiuscole()
    End Sub

    ''' <summary>
    ''' Deletes the selected text, or the character before the caret (the last one of the form's
    ''' own display).
    ''' </summary>
    Private Sub btnBackspace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackspace.Click
        Dim ctr As Control = getControlloDestinazione()

        If ctr Is txtDisplay Then
            If txtDisplay.TextLength > 0 Then txtDisplay.Text = txtDisplay.Text.Substring(0, txtDisplay.TextLength - 1)
        ElseIf TypeOf ctr Is TextBoxBase Then
            Dim txt As TextBoxBase = CType(ctr, TextBoxBase)
            If txt.ReadOnly Then Exit Sub
            If txt.SelectionLength = 0 Then
                If txt.SelectionStart = 0 Then Exit Sub
                txt.Select(txt.SelectionStart - 1, 1)
            End If
            txt.SelectedText = String.Empty
        ElseIf TypeOf ctr Is ComboBox Then
            Dim cmb As ComboBox = CType(ctr, ComboBox)
            If cmb.DropDownStyle = ComboBoxStyle.DropDownList Then Exit Sub
            If cmb.SelectionLength = 0 Then
                If cmb.SelectionStart = 0 Then Exit Sub
                cmb.Select(cmb.SelectionStart - 1, 1)
            End If
            cmb.SelectedText = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' CANC clears the whole entry (modal only).
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        txtDisplay.Clear()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        m_TextResult = txtDisplay.Text
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Modal: Cancel, m_TextResult stays empty. Modeless: the keyboard just closes.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If Me.Modal Then
            DialogResult = DialogResult.Cancel
        Else
            Me.Close()
        End If
    End Sub

#End Region

End Class
