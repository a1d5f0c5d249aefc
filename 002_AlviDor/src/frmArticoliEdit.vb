' Loads one row of the articoli table by mIdArticolo into the form, lets the user edit it, and
' writes it back through clsSqlDB as an UPDATE on id_sys. Load registers the article name and
' price list 1 with the validator, fills the printer combo and then reads the row, so the stored
' printer id can be selected. Saving runs the validator first, copies price list 1 into lists 2–5
' that are blank or zero, and sets DialogResult OK only if the update reports no error; the close
' and cancel buttons set Cancel.
Imports AlviDor.clsSqlDB

Public Class frmArticoliEdit

    ''' <summary>
    ''' Holds the controls registered in Load; controllaDati checks them on save and getError gives
    ''' the text shown to the user.
    ''' </summary>
    Dim clsControllaCampi As New clsValidateDati()
    Public mIdArticolo As Long = 0
    Public mPrezziEdit As Boolean = False           'se li vogliono solo vedere
    ''' <summary>
    ''' When True, Load shows generic Listino1–5 labels and preselects the list 1 text, so typing
    ''' replaces it.
    ''' </summary>
    Public mPrezziLabelOriginal As Boolean = False  'se la dizione dei listini 1 - 5 e normale

#Region "form events"
    'per formattare il form ed eventuali oggetti inseriti
    Private Sub frm_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Static keeps its value between activations, so the form is formatted only the first time
        ' it is activated.
        Static blnfrmActivated As Boolean = False

        If Not blnfrmActivated Then

            'formatta il form corrente
            uiFormatForm(Me, True)

            blnfrmActivated = True
        End If

    End Sub
    Private Sub frmArticoliEdit_Load(sender As Object, e As EventArgs) Handles Me.Load

        clsControllaCampi.addControl(txtArticolo, "Articolo", clsValidateDati.tipoControlli.testo)
        clsControllaCampi.addControl(txtListino1, "Listino1", clsValidateDati.tipoControlli.numerico)

        ' Must run before CompilaArticolo: the printer id read there is applied through
        ' SelectedValue, which needs the combo's rows to exist.
        CompilaComboStampanti()
        CompilaArticolo()

        If mPrezziLabelOriginal Then
            lblListinoPranzo.Text = "Listino1"
            lblListinoCena.Text = "Listino2"
            lblListinoAsporto.Text = "Listino3"
            lblListinoDelivery.Text = "Listino4"
            lblListinoBilancia.Text = "Listino5"

            txtListino1.Select(0, txtListino1.Text.Length)
        End If

    End Sub
#End Region

#Region "form"
    Private Sub CompilaComboStampanti()
        Dim dtTab As New DataTable

        'popola la combo - lista categorie
        dtTab = getDataTable("SELECT id_sys, reparto FROM Stampanti ORDER BY Reparto", "Table")
        'aggiunge la voce per scegliere tra tutte le categorie
        dtTab.Rows.Add(0, "Come da categoria")
        ' The row with id 0 is added after the sorted printers, so it shows last; selecting value
        ' 0 chooses it by default.
        cmbStampanteReparto.DataSource = dtTab
        cmbStampanteReparto.DisplayMember = "reparto"
        cmbStampanteReparto.ValueMember = "id_sys"
        'seleziona la prima
        cmbStampanteReparto.SelectedValue = 0

    End Sub
    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs) Handles btnChiudi.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub btnKo_Click(sender As Object, e As EventArgs) Handles btnKo.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub btnSalva_Click(sender As Object, e As EventArgs) Handles btnSalva.Click
        UpdateArticolo()
    End Sub
    Private Sub CompilaArticolo()

        Dim objComm As New SqlClient.SqlCommand
        ' Any step that raises an error, such as assigning a null column to Text, is skipped and
        ' the next field is still filled.
        On Error Resume Next
        objComm.Connection = connDB
        objComm.CommandText = "SELECT * FROM articoli WHERE id_sys='" & mIdArticolo & "'"
        Dim sqlRead As SqlClient.SqlDataReader = objComm.ExecuteReader()
        If sqlRead.Read Then
            lblNomeArticolo.Text = "Nome Articolo (" & mIdArticolo & ")"
            txtArticolo.Text = sqlRead("articolo")
            txtDescrizioneArticoloFull.Text = sqlRead("descrizione")
            txtPosizione.Text = sqlRead("posizione")
            txtListino1.Text = FormatNumber(sqlRead("listino1"), 2)
            txtListino2.Text = FormatNumber(sqlRead("listino2"), 2)
            txtListino3.Text = FormatNumber(sqlRead("listino3"), 2)
            txtListino4.Text = FormatNumber(sqlRead("listino4"), 2)
            txtListino5.Text = FormatNumber(sqlRead("listino5"), 2)
            ' The stored number is used directly as the list index, so the order of the combo
            ' items defines the meaning of each code; 88 falls back to index 1 when nothing is
            ' selected.
            cmbVisibileCliente.SelectedIndex = Val(sqlRead("visibile_cliente"))
            If cmbVisibileCliente.SelectedIndex = -1 Then cmbVisibileCliente.SelectedIndex = 1  'default
            ' Val of an empty or null value gives 0, which selects the "Come da categoria" row.
            cmbStampanteReparto.SelectedValue = CInt(Val(sqlRead("StampanteReparto").ToString))
            txtNote.Text = sqlRead("Note")
        End If
        sqlRead.Close()
        objComm.Dispose()

    End Sub
    Private Sub UpdateArticolo()

        Dim sqlDB As New clsSqlDB
        Dim ssql As String = String.Empty

        'new versione 2.2.3.4 inseriti controlli di sicurezza sull'inserimento vuoto dei dati
        On Error Resume Next
        'controllo campi
        If Not clsControllaCampi.controllaDati() Then
            ' On failure the form stays open with no DialogResult, so the user can fix the listed
            ' fields.
            ssql = "Attenzione controllare i seguenti campi: "
            frmMsgBox.lblText.Text = ssql & vbNewLine & vbNewLine & clsControllaCampi.getError
            frmMsgBox.ShowDialog()
            Exit Sub
        End If

        sqlDB.sqlConnection = connDB
        sqlDB.sqlTable = "articoli"
        sqlDB.sqlSetField("articolo", txtArticolo.Text, clsSqlDB.sqlTipoDati.Testo)
        sqlDB.sqlSetField("Posizione", txtPosizione.Text, clsSqlDB.sqlTipoDati.Numerico)
        sqlDB.sqlSetField("descrizione", txtDescrizioneArticoloFull.Text, clsSqlDB.sqlTipoDati.Testo)
        ' Stores 0 when "Come da categoria" is chosen, the same value Load maps back to that row.
        sqlDB.sqlSetField("StampanteReparto", cmbStampanteReparto.SelectedValue, clsSqlDB.sqlTipoDati.Numerico)
        sqlDB.sqlSetField("visibile_cliente", cmbVisibileCliente.SelectedIndex, clsSqlDB.sqlTipoDati.Numerico)
        ' Lists 2–5 are filled in the text boxes themselves before being passed at 156–159: with
        ' list 1 "12,50", an empty list 2 and a list 3 of "0" both become "12,50", while a list 4
        ' of "9" stays 9.
        sqlDB.sqlSetField("Listino1", txtListino1.Text, clsSqlDB.sqlTipoDati.Numerico)

        'controlli fatti solo per non memorizzare degli zeri
        ' new 2.2.7.5 - memorizza i vari listini (solo quelli inseriti) e ricopia il listino 1 nei restanti listini
        ' questo rende l'imput dei listini più veloce ma permette ogni tipo di variazione successiva sia manuale che massiva
        If Not IsNumeric(txtListino2.Text) Then
            txtListino2.Text = txtListino1.Text
        Else
            ' Reached only for numeric text, so CDec does not fail here; zero counts as not
            ' entered.
            If CDec(txtListino2.Text) = 0 Then
                txtListino2.Text = txtListino1.Text
            End If
        End If

        If Not IsNumeric(txtListino3.Text) Then
            txtListino3.Text = txtListino1.Text
        Else
            If CDec(txtListino3.Text) = 0 Then
                txtListino3.Text = txtListino1.Text
            End If
        End If

        If Not IsNumeric(txtListino4.Text) Then
            txtListino4.Text = txtListino1.Text
        Else
            If CDec(txtListino4.Text) = 0 Then
                txtListino4.Text = txtListino1.Text
            End If
        End If

        If Not IsNumeric(txtListino5.Text) Then
            txtListino5.Text = txtListino1.Text
        Else
            If CDec(txtListino5.Text) = 0 Then
                txtListino5.Text = txtListino1.Text
            End If
        End If


        sqlDB.sqlSetField("Listino2", txtListino2.Text, clsSqlDB.sqlTipoDati.Numerico)
        sqlDB.sqlSetField("Listino3", txtListino3.Text, clsSqlDB.sqlTipoDati.Numerico)
        sqlDB.sqlSetField("Listino4", txtListino4.Text, clsSqlDB.sqlTipoDati.Numerico)
        sqlDB.sqlSetField("Listino5", txtListino5.Text, clsSqlDB.sqlTipoDati.Numerico)

        sqlDB.sqlSetField("Note", txtNote.Text, clsSqlDB.sqlTipoDati.Testo)
        ' Today() carries only the date, with the time at midnight.
        sqlDB.sqlSetField("DataModifica", Today(), clsSqlDB.sqlTipoDati.DataOra)
        sqlDB.sqlSetWhere("id_sys", mIdArticolo, clsSqlDB.sqlTipoDati.Numerico)
        sqlDB.sqlUpdate()
        ' On error the form stays open, but lists 2–5 already show the copied values.
        If sqlDB.sqlErrorNumber <> 0 Then
            MsgBox(sqlDB.sqlErrorDescription, MsgBoxStyle.Critical)
            Exit Sub
        Else
            sqlDB = Nothing
            ' Setting DialogResult closes the modal form and tells the caller the row was saved.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub
    ''' <summary>
    ''' ValidateControl's result becomes Cancel, so an invalid value keeps focus in the box; only a
    ''' valid list 1 is copied into blank or zero lists 2–5, the same rule applied again on save.
    ''' </summary>
    Private Sub txtListino1_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtListino1.Validating
        'update 2.1.2.4
        e.Cancel = ValidateControl(ValidateTipoDati.Valuta, sender, 2)
        If Not e.Cancel Then  'se il listino 1 e' ok allora lo setto sugli altri campi se non compilati - new 2.2.7.5
            If Not IsNumeric(txtListino2.Text) OrElse CDec(txtListino2.Text) = 0 Then txtListino2.Text = txtListino1.Text
            If Not IsNumeric(txtListino3.Text) OrElse CDec(txtListino3.Text) = 0 Then txtListino3.Text = txtListino1.Text
            If Not IsNumeric(txtListino4.Text) OrElse CDec(txtListino4.Text) = 0 Then txtListino4.Text = txtListino1.Text
            If Not IsNumeric(txtListino5.Text) OrElse CDec(txtListino5.Text) = 0 Then txtListino5.Text = txtListino1.Text
        End If
    End Sub
    ''' <summary>
    ''' One handler validates lists 2–5 as currency with two decimals.
    ''' </summary>
    Private Sub txtListino2_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtListino2.Validating, txtListino4.Validating, txtListino5.Validating, txtListino3.Validating
        'update 2.1.2.4
        e.Cancel = ValidateControl(ValidateTipoDati.Valuta, sender, 2)
    End Sub
    Private Sub btnTastiera_Click(sender As Object, e As EventArgs) Handles btnTastiera.Click
        ApriTastieraWindows(Me, True)
    End Sub

#End Region


End Class
