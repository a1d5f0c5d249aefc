' Saves an item record from this form into the articoli table through clsSqlDB, then writes its
' menu-of-day and bill-of-materials grid rows, then its image. It also resets the form for a new
' entry, deletes the current record and validates the purchase and list price fields. The item row
' is always written first, because the grid savers take the item's key from txtID and store it as
' id_rif on each child row. m_righe_salvate is shared state: Salva sets it to True, either grid
' saver may set it to False, and Salva reads it to decide whether to report success.
Imports System.ComponentModel
Imports System.Data.SqlClient

Partial Public Class frmArticoli
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cleared by SalvaMenuGiorno or SalvaDistintaBase when a row fails, or by Salva when an error
    ''' is raised. When it is False, Salva stops before clearing m_modified or showing the success
    ''' message.
    ''' </summary>
    Private m_righe_salvate As Boolean = True

    ''' <summary>
    ''' bolNew only matters after a successful save when the form is not closing: True resets the
    ''' form for the next entry, and False keeps the saved item on screen.
    ''' </summary>
    Private Sub Salva(Optional bolNew As Boolean = True)

        Dim strMsg As String = String.Empty

        ' With Resume Next, a runtime error in any statement here is skipped and the next
        ' statement runs. Errors raised inside the grid savers surface through Err after they are
        ' called.
        On Error Resume Next

        ' Blank price boxes are filled with a formatted zero before validation, so the later
        ' IsNumeric checks see a number rather than an empty string.
        If txtPrezzoA.Text = String.Empty Then
            txtPrezzoA.Text = FormatNumber(0, 2)
        End If

        If txtListino1.Text = String.Empty Then
            txtListino1.Text = FormatNumber(0, 2)
        End If

        If txtListino2.Text = String.Empty Then
            txtListino2.Text = FormatNumber(0, 2)
        End If

        If txtListino3.Text = String.Empty Then
            txtListino3.Text = FormatNumber(0, 2)
        End If

        If txtListino4.Text = String.Empty Then
            txtListino4.Text = FormatNumber(0, 2)
        End If

        If txtListino5.Text = String.Empty Then
            txtListino5.Text = FormatNumber(0, 2)
        End If

        ' Failed field checks show the collected error text and stop before anything is written to
        ' the database.
        If Not clsControllaCampi.controllaDati() Then
            MsgBoxExt(clsControllaCampi.getError, False, False, False, , False, False)
            Exit Sub
        End If

        ' Index 0 of the category list is treated as the all-categories entry. With it selected,
        ' only subcategory index 0 is accepted, and a real category needs a subcategory index of
        ' at least 1.
        If cmbCategoria.SelectedIndex = 0 And cmbSottocategoria.SelectedIndex > 0 Then
            strMsg = "Attenzione, selezionare la sottocategoria - TUTTE - !"
            MsgBoxExt(strMsg, False, False, False, , False, False)
            Exit Sub
        End If

        If cmbCategoria.SelectedIndex > 0 And cmbSottocategoria.SelectedIndex < 1 Then
            strMsg = "Attenzione, selezionare una sottocategoria valida!"
            MsgBoxExt(strMsg, False, False, False, , False, False)
            Exit Sub
        End If


        ' Controlla stampanti di reparto
        If Not checkStampantiReparto() Then
            MsgBoxExt("Attenzione, le stampanti di reparto sono configurate con la stessa stampante!", False, False, False, , False, False)
            Exit Sub
        End If


        ' A blank position is stored as 999.
        If txtPosizione.Text = String.Empty Then
            txtPosizione.Text = 999
        End If

        Dim nArt As New clsSqlDB
        nArt.sqlConnection = connDB
        nArt.sqlTable = "articoli"

        nArt.sqlSetField("barcode", txtBarcode.Text, clsSqlDB.sqlTipoDati.Testo)
        nArt.sqlSetField("ProgressivoEdicola", txtProgressivoEdicola.Text, clsSqlDB.sqlTipoDati.Testo)
        nArt.sqlSetField("posizione", txtPosizione.Text, clsSqlDB.sqlTipoDati.Numerico)

        nArt.sqlSetField("PreferitiTipo", cmbPreferiti.SelectedIndex, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("Preferiti", txtPreferitiPosizione.Text, clsSqlDB.sqlTipoDati.Numerico)

        nArt.sqlSetField("articolo", txtArticolo.Text, clsSqlDB.sqlTipoDati.Testo)
        nArt.sqlSetField("descrizione", txtDescrizioneArticoloFull.Text, clsSqlDB.sqlTipoDati.Testo)
        nArt.sqlSetField("allergeni", txtAllergeni.Text, clsSqlDB.sqlTipoDati.Testo)
        nArt.sqlSetField("Um", cmbUM.Text, clsSqlDB.sqlTipoDati.Testo)

        ' salva categoria e sottocategoria su collonna out categoria
        nArt.sqlSetField("id_cat", cmbCategoria.SelectedValue, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("id_sca", cmbSottocategoria.SelectedValue, clsSqlDB.sqlTipoDati.Numerico)
        ' The categoria text column stores the category name alone when the subcategory value is
        ' 0. Otherwise it stores both names joined by " - ", for example "Bevande - Birre".
        If cmbSottocategoria.SelectedValue = 0 Then
            nArt.sqlSetField("categoria", cmbCategoria.Text, clsSqlDB.sqlTipoDati.Testo)
        Else
            nArt.sqlSetField("categoria", cmbCategoria.Text & " - " & cmbSottocategoria.Text, clsSqlDB.sqlTipoDati.Testo)
        End If


        nArt.sqlSetField("GestioneMagazzino", cmbGestioneMagazzino.SelectedIndex, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("TakeAway", cmbYouCanEat.SelectedIndex, clsSqlDB.sqlTipoDati.Numerico)

        nArt.sqlSetField("iva", cmbIvaV.Text, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("ivaA", cmbIvaA.Text, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("prezzoA", txtPrezzoA.Text, clsSqlDB.sqlTipoDati.Numerico)

        nArt.sqlSetField("Listino1", txtListino1.Text, clsSqlDB.sqlTipoDati.Numerico)

        If Not IsNumeric(txtListino2.Text) Then
            txtListino2.Text = txtListino1.Text
        Else
            If CDec(txtListino2.Text) = 0 Then txtListino2.Text = txtListino1.Text
        End If

        If Not IsNumeric(txtListino3.Text) Then
            txtListino3.Text = txtListino1.Text
        Else
            If CDec(txtListino3.Text) = 0 Then txtListino3.Text = txtListino1.Text
        End If

        ' Lists 4 and 5 copy list 1 only when their text is non-numeric. A numeric zero is saved
        ' as zero.
        If Not IsNumeric(txtListino4.Text) Then
            txtListino4.Text = txtListino1.Text
        Else
        End If

        If Not IsNumeric(txtListino5.Text) Then
            txtListino5.Text = txtListino1.Text
        Else
        End If


        nArt.sqlSetField("Listino2", txtListino2.Text, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("Listino3", txtListino3.Text, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("Listino4", txtListino4.Text, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("Listino5", txtListino5.Text, clsSqlDB.sqlTipoDati.Numerico)

        ' Cash-register index 0 stores the numeric 0. Every other index stores the boolean True.
        Select Case cmbVisibileCassa.SelectedIndex
            Case 0
                nArt.sqlSetField("visibile", cmbVisibileCassa.SelectedIndex, clsSqlDB.sqlTipoDati.Numerico)
            Case Else
                nArt.sqlSetField("visibile", True, clsSqlDB.sqlTipoDati.Booleano)
        End Select

        nArt.sqlSetField("visibile_cliente", cmbSincroMenuKiosk.SelectedIndex, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("Sincronizza", cmbSincroDeliveryTakeAway.SelectedIndex, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("richiedi_quantita", cmbTipoArticolo.SelectedIndex, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("QntScortaMinima", txtQntScortaMin.Text, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("DisponibilitaGiornaliera", txtDisponibilitàGiornaliera.Text, clsSqlDB.sqlTipoDati.Numerico)

        nArt.sqlSetField("reparto_fiscale", cmbRepartoFiscale.SelectedIndex, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("Note", txtNote.Text, clsSqlDB.sqlTipoDati.Testo)
        nArt.sqlSetField("StampanteReparto", cmbStampanteReparto1.SelectedValue, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("StampanteReparto2", cmbStampanteReparto2.SelectedValue, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("StampanteReparto3", cmbStampanteReparto3.SelectedValue, clsSqlDB.sqlTipoDati.Numerico)

        nArt.sqlSetField("MenuGiorno", cmbMenuGiorno.SelectedIndex, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("MenuGiornoPrezzoFisso", cmbMenuPrezzoFisso.SelectedIndex, clsSqlDB.sqlTipoDati.Numerico)

        ' Today carries the date with no time of day.
        nArt.sqlSetField("DataModifica", Today, clsSqlDB.sqlTipoDati.DataOra)

        nArt.sqlSetField("Cantina", txtCantina.Text, clsSqlDB.sqlTipoDati.Testo)
        nArt.sqlSetField("Regione", txtRegione.Text, clsSqlDB.sqlTipoDati.Testo)
        nArt.sqlSetField("Annata", txtAnnata.Text, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("TempoProduzione", txtTempoProduzione.Text, clsSqlDB.sqlTipoDati.Numerico)
        ' Tag.ToString requires the supplier box's Tag to be non-Nothing. AzzeraForm resets it to
        ' an empty string rather than clearing it.
        nArt.sqlSetField("id_for", txtFornitore.Tag.ToString, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("CodiceFornitore", txtCodiceFornitore.Text, clsSqlDB.sqlTipoDati.Testo)


        ' Index 0 stores False for the zero-price check, and any other index stores True.
        If cmbControllaPrezzo.SelectedIndex = 0 Then
            nArt.sqlSetField("ControllaPrezzoZero", False, clsSqlDB.sqlTipoDati.Booleano)
        Else
            nArt.sqlSetField("ControllaPrezzoZero", True, clsSqlDB.sqlTipoDati.Booleano)
        End If

        nArt.sqlSetField("TipoScadenza", cmbTipoScadenzaEdicola.SelectedIndex, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("YouCanEatCountPranzo", txtYouCanEatCountPranzo.Text, clsSqlDB.sqlTipoDati.Numerico)
        nArt.sqlSetField("YouCanEatCount", txtYouCanEatCountCena.Text, clsSqlDB.sqlTipoDati.Numerico)

        nArt.sqlSetField("Peso", txtPeso.Text, clsSqlDB.sqlTipoDati.Numerico)

        ' VB compares Nothing to a string as an empty string, so an empty ID box means a new item.
        ' That path gives the item a fresh GUID and inserts it, and any other ID updates the row
        ' whose id_sys matches.
        If txtID.Text = Nothing Then
            nArt.sqlSetField("GuidArticolo", System.Guid.NewGuid.ToString, clsSqlDB.sqlTipoDati.Testo)
            nArt.sqlInsert()
        Else

            nArt.sqlSetWhere("id_sys", txtID.Text, clsSqlDB.sqlTipoDati.Numerico)
            nArt.sqlUpdate()
        End If

        If nArt.sqlErrorNumber <> 0 Then
            MsgBox(nArt.sqlErrorDescription, MsgBoxStyle.Critical)
        Else

            ' Writing the key back into txtID means that a later save of the same item updates the
            ' row instead of inserting a duplicate. It also gives the grid savers the id_rif value
            ' they need.
            txtID.Text = nArt.sqlID
            ' SALVO L'ID DEL NUOVO ARTICOLO IN MEMORIA
            m_save_last_id = nArt.sqlID
            nArt = Nothing


            ' These run only when the item row itself saved without error. A row value that fails to
            ' convert stops that grid's save, and is reported here as a failed save.
            m_righe_salvate = True
            Err.Clear()
            SalvaMenuGiorno()
            SalvaDistintaBase()
            If Err.Number <> 0 Then
                MsgBox(Err.Description, MsgBoxStyle.Critical)
                m_righe_salvate = False
            End If
            ' The image is saved even when a grid save failed, because the failure check comes
            ' after this call.
            SalvaImmagine()

            If Not m_righe_salvate Then Exit Sub

            m_modified = False
            MsgBoxExt("Salvataggio effettuato con successo.", False, False, False, , False, False)

            ' In closing mode, setting DialogResult ends the modal dialog with OK.
            If m_save_closing Then
                DialogResult = DialogResult.OK
            Else
                If bolNew Then
                    AzzeraForm()
                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' Saves every menu-of-day grid row except the last one, inserting rows that have no id_sys and
    ''' updating the rest. If a row fails, the loop stops and m_righe_salvate is cleared, and rows
    ''' saved before it stay in the database.
    ''' </summary>
    Private Sub SalvaMenuGiorno()

        Dim nMenu As New clsSqlDB
        Dim row As Integer
        Dim id As Integer = 0

        ' EndEdit commits the cell currently being edited, so its value is read instead of the old
        ' one.
        dgMenuGiorno.EndEdit()

        ' The loop counter runs from 1 and every cell read uses row - 1, which covers grid rows 0
        ' to RowCount - 2. For example, with RowCount 4, rows 0, 1 and 2 are saved.
        For row = 1 To dgMenuGiorno.RowCount - 1

            nMenu = New clsSqlDB
            ' Val turns an empty or non-numeric cell into 0, which sends that row down the insert
            ' path.
            id = Val(dgMenuGiorno("MenuId_sys", row - 1).Value)

            nMenu.sqlConnection = connDB
            nMenu.sqlTable = "Articoli_Menu_Giorno"

            nMenu.sqlSetField("id_rif", txtID.Text, clsSqlDB.sqlTipoDati.Testo)
            nMenu.sqlSetField("id_art", dgMenuGiorno("MenuId_art", row - 1).Value, clsSqlDB.sqlTipoDati.Numerico)
            nMenu.sqlSetField("Gruppo", dgMenuGiorno("MenuGruppo", row - 1).Value, clsSqlDB.sqlTipoDati.Testo)

            ' Position is the loop counter plus one, so grid row 0 is stored with position 2, row
            ' 1 with 3, and so on.
            nMenu.sqlSetField("Posizione", row + 1, clsSqlDB.sqlTipoDati.Numerico)

            nMenu.sqlSetField("PrezzoMenu", dgMenuGiorno("MenuPrezzo", row - 1).Value, clsSqlDB.sqlTipoDati.Numerico)
            nMenu.sqlSetField("Turno", dgMenuGiorno("MenuTurno", row - 1).Value, clsSqlDB.sqlTipoDati.Numerico)
            nMenu.sqlSetField("TurnoStampa", dgMenuGiorno("MenuTurnoStampa", row - 1).Value, clsSqlDB.sqlTipoDati.Numerico)
            nMenu.sqlSetField("Facoltativo", dgMenuGiorno("MenuFacoltativo", row - 1).Value, clsSqlDB.sqlTipoDati.Booleano)

            nMenu.sqlSetField("Nota", dgMenuGiorno("MenuNota", row - 1).Value.ToString, clsSqlDB.sqlTipoDati.Booleano)

            If id = 0 Then

                nMenu.sqlInsert()

            Else

                nMenu.sqlSetWhere("id_sys", id, clsSqlDB.sqlTipoDati.Numerico)
                nMenu.sqlUpdate()

            End If

            ' The stored key is written back into the grid, so a repeated save updates these rows
            ' rather than inserting them again.
            dgMenuGiorno("MenuId_sys", row - 1).Value = nMenu.sqlID

            If nMenu.sqlErrorNumber <> 0 Then

                MsgBox(nMenu.sqlErrorDescription, MsgBoxStyle.Critical)
                m_righe_salvate = False
                Exit For

            End If

        Next


    End Sub

    ''' <summary>
    ''' Saves the bill-of-materials grid with the same row range, insert-or-update rule, key
    ''' write-back and stop-on-first-error behaviour as SalvaMenuGiorno, linking each row to the
    ''' item through id_rif.
    ''' </summary>
    Private Sub SalvaDistintaBase()

        Dim row As Integer
        Dim nDb As New clsSqlDB
        Dim sqlC As New SqlCommand
        Dim id As Integer = 0

        dgDistintaBase.EndEdit()

        For row = 1 To dgDistintaBase.RowCount - 1
            nDb = New clsSqlDB
            ' Val turns an empty or non-numeric id_sys cell into 0, which means insert.
            id = Val(dgDistintaBase(dgDistintaBase.Columns("id_sys").Index, row - 1).Value)

            nDb.sqlConnection = connDB
            nDb.sqlTable = "Articoli_Legami_Scarico"
            nDb.sqlSetField("id_rif", txtID.Text, clsSqlDB.sqlTipoDati.Testo)
            nDb.sqlSetField("id_art", dgDistintaBase(dgDistintaBase.Columns("id_art").Index, row - 1).Value, clsSqlDB.sqlTipoDati.Numerico)

            Dim Quantita As Decimal = 0.00
            Dim prezzo As Decimal = 0.00
            Dim prezzoMeno As Decimal = 0.00
            Dim quantitaCassa As Integer = 1

            ' Assigning the cell to a Decimal converts it implicitly. A cell that cannot convert
            ' raises an error, which ends this routine.
            Quantita = dgDistintaBase(dgDistintaBase.Columns("Quantita").Index, row - 1).Value
            ' Quantities are always stored as positive values, so -2 becomes 2.
            If Quantita < 0 Then
                Quantita = Quantita * -1
            End If

            nDb.sqlSetField("quantita", Quantita, clsSqlDB.sqlTipoDati.Numerico)

            prezzoMeno = dgDistintaBase(dgDistintaBase.Columns("PrezzoMeno").Index, row - 1).Value
            prezzo = dgDistintaBase(dgDistintaBase.Columns("Prezzo").Index, row - 1).Value
            quantitaCassa = dgDistintaBase(dgDistintaBase.Columns("Cassa").Index, row - 1).Value

            nDb.sqlSetField("prezzo_meno", prezzoMeno, clsSqlDB.sqlTipoDati.Numerico)
            nDb.sqlSetField("prezzo", prezzo, clsSqlDB.sqlTipoDati.Numerico)

            nDb.sqlSetField("cassa", quantitaCassa, clsSqlDB.sqlTipoDati.Numerico)

            If id = 0 Then
                nDb.sqlInsert()
            Else
                nDb.sqlSetWhere("id_sys", id, clsSqlDB.sqlTipoDati.Numerico)
                nDb.sqlUpdate()
            End If

            dgDistintaBase(dgDistintaBase.Columns("id_sys").Index, row - 1).Value = nDb.sqlID
            If nDb.sqlErrorNumber <> 0 Then
                MsgBox(nDb.sqlErrorDescription, MsgBoxStyle.Critical)
                m_righe_salvate = False
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sums the Prezzo column of the bill-of-materials grid over the same rows the savers write,
    ''' and compares the total with list price 1. If they match, lists 2 and 3 are set to that price
    ''' and the function returns True. For example, 4,00 + 6,00 against a list price of 10,00
    ''' returns True.
    ''' </summary>
    Private Function ControllaDatiMenuGiorno() As Boolean

        Dim n As Integer = 0
        Dim totaleMenu As Decimal = 0
        Dim nPrezzoMenu As Decimal = 0


        '##############################
        ' CONTRALLO PREZZI MENU GIORNO
        '##############################
        nPrezzoMenu = CDec(txtListino1.Text)



        ' The upper bound RowCount - 2 leaves out the grid's last row.
        For n = 0 To dgDistintaBase.RowCount - 2
            totaleMenu += dgDistintaBase("Prezzo", n).Value
        Next

        If totaleMenu = nPrezzoMenu Then
            txtListino2.Text = nPrezzoMenu
            txtListino3.Text = nPrezzoMenu
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns the form to a blank new-item state. Clearing txtID makes the next Salva insert a new
    ''' row. Grids, prices, supplier, photo and statistics are cleared, and the combos return to
    ''' their default indexes.
    ''' </summary>
    Private Sub AzzeraForm()

        txtID.Clear()
        txtBarcode.Clear()
        txtProgressivoEdicola.Clear()

        txtPosizione.Clear()

        dgMenuGiorno.Rows.Clear()
        dgDistintaBase.Rows.Clear()

        dgMagazzino.Rows.Clear()
        dgVarianti.Rows.Clear()


        '###############
        ' dati articolo
        '###############
        txtArticolo.Clear()
        txtDescrizioneArticoloFull.Clear()
        txtAllergeni.Clear()

        cmbPreferiti.SelectedIndex = 0
        cmbRepartoFiscale.SelectedIndex = 1
        ' Both VAT boxes default to 10.
        cmbIvaV.Text = 10
        cmbIvaA.Text = 10
        txtPrezzoA.Clear()

        txtFoodCost.Clear()
        txtFoodCostMargine.Clear()
        txtFoodCostPer.Clear()

        txtListino1.Clear()
        txtListino2.Clear()
        txtListino3.Clear()
        txtListino4.Clear()
        txtListino5.Clear()

        txtDisponibilità.Clear()
        txtDisponibilità.Text = 0

        cmbVisibileCassa.SelectedIndex = 1
        cmbSincroMenuKiosk.SelectedIndex = 1
        cmbTipoArticolo.SelectedIndex = 0
        cmbTipoScadenzaEdicola.SelectedIndex = 0
        txtQntScortaMin.Clear()
        txtNote.Clear()


        '#################
        ' VINO
        '#################
        txtCantina.Clear()
        txtRegione.Clear()
        txtAnnata.Clear()
        txtPreferitiPosizione.Clear()

        ' A value of 0 selects no department printer in each of the three printer combos.
        cmbStampanteReparto1.SelectedValue = 0
        cmbStampanteReparto2.SelectedValue = 0
        cmbStampanteReparto3.SelectedValue = 0

        cmbMenuGiorno.SelectedIndex = 0
        cmbMenuPrezzoFisso.SelectedIndex = 1

        cmbGestioneMagazzino.SelectedIndex = 1
        cmbYouCanEat.SelectedIndex = 0

        clsControllaCampi.clearError()

        ' FOTO
        id_foto = 0
        ' Resetting id_foto and the picture's Tag means the previous item's photo is not carried
        ' over to the next save.
        picFotoArticolo.Tag = ""
        picFotoArticolo.BackgroundImage = Nothing

        ' footer info articolo
        gbDatiArticolo.Text = "Dati Articolo"
        txtTempoProduzione.Clear()
        txtUltimoPrezzoAcquisto.Text = FormatCurrency(0)
        txtPrezzoMedioAcquisto.Text = FormatCurrency(0)
        txtQuantitaEntrate.Text = FormatNumber(0, 2)
        txtUltimoPrezzoVendita.Text = FormatCurrency(0)
        txtPrezzoMediaVendita.Text = FormatCurrency(0)
        txtQuantitaUscite.Text = FormatNumber(0, 2)

        txtPrezzoA.Enabled = True
        txtListino1.Enabled = True
        txtListino2.Enabled = True
        txtListino3.Enabled = True
        txtListino4.Enabled = True

        txtListino4.Enabled = True
        dgMenuGiorno.Columns("MenuPrezzo").ReadOnly = True


        cmbSincroDeliveryTakeAway.SelectedIndex = 1
        cmbControllaPrezzo.SelectedIndex = 0
        txtFornitore.Clear()
        txtCodiceFornitore.Clear()

        ' Setting the Tag to an empty string rather than leaving it as Nothing keeps Tag.ToString
        ' in Salva working.
        txtFornitore.Tag = String.Empty

        'DISPONIBILITA
        txtDisponibilità.ForeColor = Color.Green
        txtQntScortaMin.ForeColor = Color.Green

        txtYouCanEatCountPranzo.Text = 0
        txtYouCanEatCountCena.Text = 0

        txtPeso.Text = "0,00"

        tabArticolo.SelectedIndex = 0

        txtArticolo.Focus()

    End Sub

    ''' <summary>
    ''' Deletion is refused while the menu-of-day grid has more than one row, meaning other items
    ''' are attached to this menu. The form is reset only when recordDelete reports success.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        Dim strMsg As String = String.Empty

        If dgMenuGiorno.RowCount > 1 Then
            strMsg = "Attenzione, non è possibile eliminare il menu del giorno! /n/n " &
                     "Causa: ci sono articoli associati al menù."
            MsgBoxExt(strMsg, False, False, False, , False, False)
            Exit Sub
        End If

        If recordDelete(connDB, "articoli", "id_sys", txtID.Text) Then
            AzzeraForm()
        End If

    End Sub

    Private Sub txtPrezzoA_Validating(sender As Object, e As CancelEventArgs) Handles txtPrezzoA.Validating
        ' ValidateControl's result goes straight into e.Cancel, so a True result keeps focus on
        ' the box. The purchase price accepts up to five decimals, and the list prices use
        ' nListinoDecimal.
        e.Cancel = ValidateControl(mdlMain.ValidateTipoDati.Valuta, txtPrezzoA, 5)
    End Sub

    Private Sub txtListino1_Validating(sender As Object, e As CancelEventArgs) Handles txtListino1.Validating

        ' After list 1 passes validation, lists 2 to 5 are first forced to "0,00" if they are
        ' non-numeric, and then any that are zero copy list 1. For example, with list 1 at 8,50
        ' and list 3 blank, list 3 ends as 8,50.
        e.Cancel = ValidateControl(mdlMain.ValidateTipoDati.Valuta, txtListino1, nListinoDecimal)

        If e.Cancel = False Then

            If Not IsNumeric(txtListino2.Text) Then txtListino2.Text = "0,00"
            If Not IsNumeric(txtListino3.Text) Then txtListino3.Text = "0,00"
            If Not IsNumeric(txtListino4.Text) Then txtListino4.Text = "0,00"
            If Not IsNumeric(txtListino5.Text) Then txtListino5.Text = "0,00"

            If CDec(txtListino2.Text) = 0 Then txtListino2.Text = txtListino1.Text
            If CDec(txtListino3.Text) = 0 Then txtListino3.Text = txtListino1.Text
            If CDec(txtListino4.Text) = 0 Then txtListino4.Text = txtListino1.Text
            If CDec(txtListino5.Text) = 0 Then txtListino5.Text = txtListino1.Text

        End If

    End Sub

    Private Sub txtListino2_Validating(sender As Object, e As CancelEventArgs) Handles txtListino2.Validating
        e.Cancel = ValidateControl(mdlMain.ValidateTipoDati.Valuta, txtListino2, nListinoDecimal)
    End Sub

    Private Sub txtListino3_Validating(sender As Object, e As CancelEventArgs) Handles txtListino3.Validating
        e.Cancel = ValidateControl(mdlMain.ValidateTipoDati.Valuta, txtListino3, nListinoDecimal)
    End Sub


End Class
