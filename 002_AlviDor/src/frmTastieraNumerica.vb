''' <summary>
''' Modal numeric keypad dialog. Before showing it, the caller sets the public m_ fields to choose a
''' mode (quantity, covers, password, weight unit, card top-up with a multiplier) and a starting
''' value, then reads m_Value (and m_FUNCTION) back once the dialog closes with OK. Load applies the
''' mode to the labels and buttons. On-screen buttons and the physical keyboard both build the text
''' in txtDisplay, because the keyboard handlers call the click handlers directly with Nothing
''' arguments, so both paths follow the same rules. btnOk_Click checks that text and converts it
''' into m_Value before setting DialogResult. bolFirtTouch makes the first digit or decimal point
''' replace whatever Load put in the display.
''' </summary>
Public Class frmTastieraNumerica

#Region "DECLARATIONS"
    ''' <summary>
    ''' Win32 call used in btnOk_Click: a negative return means the high bit is set, so the key is
    ''' currently held down.
    ''' </summary>
    Private Declare Function GetAsyncKeyState Lib "user32" (ByVal vKey As Keys) As Short

    Public m_Title As String = String.Empty
    ''' <summary>
    ''' Input and output. A positive value set by the caller is shown at load; on OK it is
    ''' overwritten with the confirmed result.
    ''' </summary>
    Public m_Value As Decimal = 0
    ''' <summary>
    ''' Multiplier applied to the result only when m_RicaricaCard is True and m_PER is greater than
    ''' 1.
    ''' </summary>
    Public m_PER As Decimal = 0
    ''' <summary>
    ''' Set only by btnPercentuale_Click, to "%".
    ''' </summary>
    Public m_FUNCTION As String = ""
    Public m_RichiestaQuantita As Boolean = False
    Public m_RichiestaCoperti As Boolean = False
    Public m_RichiestaPassword As Boolean = False
    ''' <summary>
    ''' Defaults to True; False hides btnPer and moves btnPercentuale into its place.
    ''' </summary>
    Public m_RichiestaPer As Boolean = True
    ''' <summary>
    ''' Empty means this is not a weight entry. "KG", in any letter case, makes btnOk_Click treat
    ''' inputs of 20 or more as grams and keep three decimals.
    ''' </summary>
    Public m_PesoUM As String = String.Empty
    Public m_RicaricaCard As Boolean = False
    ''' <summary>
    ''' True until the first digit or point is pressed, so that first key replaces the preloaded
    ''' display instead of appending to it.
    ''' </summary>
    Dim bolFirtTouch As Boolean = True

#End Region

#Region "ROUTINE GESTIONE FORM"
    ''' <summary>
    ''' Maps physical keys onto the on-screen button handlers. Both the top-row and numpad digits
    ''' are handled, and comma, period and the numpad decimal key all go to btnPunto_Click.
    ''' Backspace resets the whole display through btnCancel_Click rather than deleting one
    ''' character.
    ''' </summary>
    Private Sub frmTastieraNumerica_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            DialogResult = DialogResult.Cancel
        End If

        If e.KeyCode = Keys.NumPad0 Or e.KeyCode = Keys.D0 Then
            Call btn0_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.NumPad1 Or e.KeyCode = Keys.D1 Then
            Call btn01_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.NumPad2 Or e.KeyCode = Keys.D2 Then
            Call btn02_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.NumPad3 Or e.KeyCode = Keys.D3 Then
            Call btn03_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.NumPad4 Or e.KeyCode = Keys.D4 Then
            Call btn04_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.NumPad5 Or e.KeyCode = Keys.D5 Then
            Call btn05_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.NumPad6 Or e.KeyCode = Keys.D6 Then
            Call btn06_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.NumPad7 Or e.KeyCode = Keys.D7 Then
            Call btn07_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.NumPad8 Or e.KeyCode = Keys.D8 Then
            Call btn08_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.NumPad9 Or e.KeyCode = Keys.D9 Then
            Call btn09_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.Oemcomma Or e.KeyCode = Keys.OemPeriod Or e.KeyCode = Keys.Decimal Then
            Call btnPunto_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.Cancel Or e.KeyCode = Keys.Back Then
            Call btnCancel_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub frmTastieraNumerica_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter confirms through the same path as the OK button.
        If e.KeyChar = Chr(13) Then
            Call btnOk_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub frmTastieraNumerica_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'CARICO LE TRADUZIONI..............................................................................
        SetLanguage()

        ' The zero text follows the current culture's decimal separator ("0,00" or "0.00"); the
        ' digit handlers recognise both forms.
        txtDisplay.Text = FormatNumber(0, 2)
        pnlTitolo.BackColor = m_config_app_backcolor
        lblTitolo.ForeColor = m_config_app_forecolor

        ' Zero or negative starting values are not shown; the display stays at zero.
        If m_Value > 0 Then
            txtDisplay.Text = FormatNumber(m_Value, 2)
        End If

        'PROPRIETA............................................................................................
        If m_RichiestaQuantita = True Then
            lblDescrizione.Text = "INSERIRE LA QUANTITA' PER IL PRODOTTO SELEZIONATO"
            btnPercentuale.Enabled = False
            btnPercentuale.Text = ""
            btnPer.Enabled = False
            btnPer.Text = ""
            btnPunto.Enabled = False
            txtDisplay.Text = 0
        End If
        If m_RichiestaCoperti = True Then
            lblTitolo.Text = "Numero Coperti"
            btnPercentuale.Enabled = False
            btnPercentuale.Text = ""
            btnPer.Enabled = False
            btnPer.Text = ""
            btnPunto.Enabled = False
            txtDisplay.Text = 0
        End If
        If m_RichiestaPassword = True Then
            lblTitolo.Text = "PASSWORD"
            txtDisplay.Text = String.Empty
            txtDisplay.PasswordChar = "*"
            txtDisplay.TextAlign = HorizontalAlignment.Center
            btnPercentuale.Enabled = False
            btnPercentuale.Text = ""
            btnPer.Enabled = False
            btnPer.Text = ""
            btnPunto.Enabled = False
        End If
        ' Weight entry disables percent and multiplier but keeps the decimal point enabled, so
        ' fractional kilograms can be typed.
        If m_PesoUM <> String.Empty Then
            lblTitolo.Text = "QUANTITA (" & m_PesoUM.ToUpper & ")"
            btnPercentuale.Enabled = False
            btnPercentuale.Text = ""
            btnPer.Enabled = False
            btnPer.Text = ""
        End If

        If m_RichiestaPer = False Then
            btnPer.Visible = False
            btnPercentuale.Location = btnPer.Location
        End If

        If m_Title <> String.Empty Then
            lblTitolo.Text = m_Title.ToUpper
        End If
    End Sub

    Private Sub SetLanguage()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The reset text matches each mode's starting display. bolFirtTouch is not reset, but the
        ' digit handlers still clear a zero display before appending.
        If m_RichiestaPassword = True Then
            txtDisplay.Clear()
        Else
            If m_RichiestaCoperti = True Then
                txtDisplay.Text = "0"
            Else
                txtDisplay.Text = FormatNumber(0, 2)
            End If
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim strMsg As String = String.Empty

        ' btnPunto_Click always inserts a comma. If the text does not parse in the current
        ' culture, commas become dots before the CDec/CDbl conversions below.
        If Not IsNumeric(txtDisplay.Text) Then
            txtDisplay.Text = Replace(txtDisplay.Text, ",", ".")
        End If
        If m_RichiestaPassword = True AndAlso txtDisplay.Text = String.Empty Then
            txtDisplay.Text = "0"
        End If

        ' Quantities below 1 are silently raised to 1, while an invalid number of covers below
        ' keeps the dialog open with a message.
        If m_RichiestaQuantita = True AndAlso CDec(txtDisplay.Text) < 1 Then
            txtDisplay.Text = 1
        End If
        If m_RichiestaCoperti = True AndAlso CDec(txtDisplay.Text) < 1 Then
            strMsg = "Attenzione, impostare un numero di coperti valido!"
            MsgBoxExt(strMsg, False, False, False, Nothing, False, False)

            Exit Sub
        End If
        ' Covers must be between 1 and 999. Exit Sub skips setting DialogResult, so the user can
        ' correct the value.
        If m_RichiestaCoperti = True AndAlso CDbl(txtDisplay.Text) > 999 Then
            strMsg = "Attenzione, impostare un numero di coperti valido!"
            MsgBoxExt(strMsg, False, False, False, Nothing, False, False)
            Exit Sub
        End If

        ' With a KG unit, 20 or more is read as grams: typing 250 gives 0.25 kg, while 19 stays 19
        ' kg.
        If m_PesoUM.ToUpper = "KG" AndAlso CDec(txtDisplay.Text) >= 20 Then
            txtDisplay.Text = CType(CType(txtDisplay.Text, Double) / 1000, Decimal)
        End If

        ' Holding Ctrl while confirming stores the negated value with two decimals. This branch is
        ' checked before the KG branch, so it also overrides the three-decimal weight format.
        If GetAsyncKeyState(Keys.ControlKey) < 0 Then
            m_Value = FormatNumber(-CType(CDbl(txtDisplay.Text), Double), 2)
        Else
            If m_PesoUM.ToUpper = "KG" Then
                m_Value = FormatNumber(txtDisplay.Text, 3)
            Else
                m_Value = FormatNumber(txtDisplay.Text, 2)
            End If
        End If

        ' Runs last, so it replaces any earlier result, including the Ctrl negation: a display of
        ' 10 with m_PER 2 gives 20 with two decimals. An m_PER of 1 or less leaves the value
        ' unscaled.
        If m_RicaricaCard = True And m_PER > 1 Then
            m_Value = FormatNumber(CDbl(txtDisplay.Text) * CType(m_PER, Double), 2)
        End If

        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Each digit handler follows the same steps. It clears the display on the first touch, also
    ''' clears it when it holds only a zero ("0,00", "0.00" or "0") so no leading zero remains, and
    ''' then appends the digit. Focus moves to btnOk so that Enter confirms.
    ''' </summary>
    Private Sub btn01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn01.Click
        If bolFirtTouch = True Then
            txtDisplay.Text = ""
            bolFirtTouch = False
        End If
        If txtDisplay.Text = "0,00" Or txtDisplay.Text = "0.00" Or txtDisplay.Text = "0" Then
            txtDisplay.Text = ""
        End If
        txtDisplay.Text = txtDisplay.Text & "1"
        btnOk.Focus()
    End Sub

    Private Sub btn02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn02.Click
        If bolFirtTouch = True Then
            txtDisplay.Text = ""
            bolFirtTouch = False
        End If
        If txtDisplay.Text = "0,00" Or txtDisplay.Text = "0.00" Or txtDisplay.Text = "0" Then
            txtDisplay.Text = ""
        End If
        txtDisplay.Text = txtDisplay.Text & "2"
        btnOk.Focus()
    End Sub

    Private Sub btn03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn03.Click
        If bolFirtTouch = True Then
            txtDisplay.Text = ""
            bolFirtTouch = False
        End If
        If txtDisplay.Text = "0,00" Or txtDisplay.Text = "0.00" Or txtDisplay.Text = "0" Then
            txtDisplay.Text = ""
        End If
        txtDisplay.Text = txtDisplay.Text & "3"
        btnOk.Focus()
    End Sub

    Private Sub btn04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn04.Click
        If bolFirtTouch = True Then
            txtDisplay.Text = ""
            bolFirtTouch = False
        End If
        If txtDisplay.Text = "0,00" Or txtDisplay.Text = "0.00" Or txtDisplay.Text = "0" Then
            txtDisplay.Text = ""
        End If
        txtDisplay.Text = txtDisplay.Text & "4"
        btnOk.Focus()
    End Sub

    Private Sub btn05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn05.Click
        If bolFirtTouch = True Then
            txtDisplay.Text = ""
            bolFirtTouch = False
        End If
        If txtDisplay.Text = "0,00" Or txtDisplay.Text = "0.00" Or txtDisplay.Text = "0" Then
            txtDisplay.Text = ""
        End If
        txtDisplay.Text = txtDisplay.Text & "5"
        btnOk.Focus()
    End Sub

    Private Sub btn06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn06.Click
        If bolFirtTouch = True Then
            txtDisplay.Text = ""
            bolFirtTouch = False
        End If
        If txtDisplay.Text = "0,00" Or txtDisplay.Text = "0.00" Or txtDisplay.Text = "0" Then
            txtDisplay.Text = ""
        End If
        txtDisplay.Text = txtDisplay.Text & "6"
        btnOk.Focus()
    End Sub

    Private Sub btn07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn07.Click
        If bolFirtTouch = True Then
            txtDisplay.Text = ""
            bolFirtTouch = False
        End If
        If txtDisplay.Text = "0,00" Or txtDisplay.Text = "0.00" Or txtDisplay.Text = "0" Then
            txtDisplay.Text = ""
        End If
        txtDisplay.Text = txtDisplay.Text & "7"
        btnOk.Focus()
    End Sub

    Private Sub btn08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn08.Click
        If bolFirtTouch = True Then
            txtDisplay.Text = ""
            bolFirtTouch = False
        End If
        If txtDisplay.Text = "0,00" Or txtDisplay.Text = "0.00" Or txtDisplay.Text = "0" Then
            txtDisplay.Text = ""
        End If
        txtDisplay.Text = txtDisplay.Text & "8"
        btnOk.Focus()
    End Sub

    Private Sub btn09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn09.Click
        If bolFirtTouch = True Then
            txtDisplay.Text = ""
            bolFirtTouch = False
        End If
        If txtDisplay.Text = "0,00" Or txtDisplay.Text = "0.00" Or txtDisplay.Text = "0" Then
            txtDisplay.Text = ""
        End If
        txtDisplay.Text = txtDisplay.Text & "9"
        btnOk.Focus()
    End Sub

    ''' <summary>
    ''' Unlike the other digits, zero is never appended to the formatted zero of the current
    ''' culture, and in covers mode a lone "0" stays as it is, so no leading zeros build up. For
    ''' example, "12" becomes "120".
    ''' </summary>
    Private Sub btn0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn0.Click

        If bolFirtTouch = True Then
            txtDisplay.Text = ""
            bolFirtTouch = False
        End If

        If m_RichiestaCoperti = True And txtDisplay.Text = "0" Then
            Exit Sub
        End If

        If txtDisplay.Text <> FormatNumber(0, 2) Then
            txtDisplay.Text = txtDisplay.Text & "0"
        End If
        btnOk.Focus()
    End Sub

    ''' <summary>
    ''' The point is always inserted as a comma. A zero display becomes "0,", so the next digit
    ''' follows the separator. Otherwise a comma is appended only if none is present yet: "12"
    ''' becomes "12,", and "12,5" stays unchanged.
    ''' </summary>
    Private Sub btnPunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPunto.Click
        Dim bolFirstPoint As Boolean
        Dim bolPoint As Boolean

        If bolFirtTouch = True Then
            txtDisplay.Text = "0,00"
            bolFirtTouch = False
        End If

        If txtDisplay.Text = "0,00" Or txtDisplay.Text = "0.00" Then
            bolFirstPoint = True
            txtDisplay.Text = "0,"
        Else
            bolPoint = True
            If InStr(txtDisplay.Text, ",") = 0 Then
                txtDisplay.Text = txtDisplay.Text & ","
            End If
        End If

        btnOk.Focus()
    End Sub

    Private Sub btPer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Closes with OK using the display value formatted to two decimals, and marks the result with
    ''' "%" in m_FUNCTION.
    ''' </summary>
    Private Sub btnPercentuale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_Value = FormatNumber(txtDisplay.Text, 2)
        m_FUNCTION = "%"

        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Cancelling leaves m_Value as the caller set it.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        DialogResult = DialogResult.Cancel
    End Sub

#End Region

End Class
