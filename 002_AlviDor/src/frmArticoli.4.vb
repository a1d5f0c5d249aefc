' Loads one article from the database into the article editing controls, then rebuilds its
' bill-of-materials grid and can build a stock-movement history with totals. CompilaArticolo reads
' the articoli row whose id_sys matches txtID, closes its reader, and only then calls
' CompilaGridMenuGiorno, CompilaDistintaBase and CaricaImmagine. CompilaDistintaBase and
' CompilaMagazzino each clear their grid and refill it from a DataTable returned by getDataTable,
' keyed by the same txtID value. Text and row colours flag negative stock, stock under the
' minimum, purchase rows, and component prices that differ from the linked article's current
' purchase price.
Imports System.Data.SqlClient

Partial Public Class frmArticoli
    Inherits System.Windows.Forms.Form

    Private Sub CompilaArticolo()
        Dim comm As New SqlClient.SqlCommand()
        Dim drGen As SqlClient.SqlDataReader
        Dim IdArt As Long = 0

        ' From here any failing statement is skipped and execution continues with the next line,
        ' so a bad column value or an out-of-range SelectedIndex leaves that one control unchanged
        ' without stopping the load.
        On Error Resume Next

        ' Switches the form to the first tab before the fields are filled.
        tabArticolo.SelectedIndex = 0
        comm.Connection = connDB
        ' Val turns the ID text into a number before it goes into the query, so "12abc" becomes 12
        ' and empty text becomes 0.
        comm.CommandText = "SELECT * FROM articoli WHERE id_sys='" & Val(txtID.Text) & "'"
        drGen = comm.ExecuteReader

        If drGen.Read() Then

            ' AzzeraForm is called only when a row was found, and before any field is set.
            AzzeraForm()

            gbDatiArticolo.Text = "Dati Articolo (" & drGen.Item("id_sys") & ")"
            txtID.Text = drGen.Item("id_sys")
            txtBarcode.Text = drGen.Item("barcode")
            txtProgressivoEdicola.Text = drGen.Item("ProgressivoEdicola")
            txtArticolo.Text = drGen.Item("articolo")
            txtPosizione.Text = drGen.Item("posizione")
            cmbPreferiti.SelectedIndex = drGen.Item("PreferitiTipo")
            ' ToString turns a DBNull into an empty string, so both a null and an empty Preferiti
            ' value give an empty position box.
            If drGen.Item("Preferiti").ToString <> String.Empty Then
                txtPreferitiPosizione.Text = drGen.Item("preferiti")
            Else
                txtPreferitiPosizione.Text = String.Empty
            End If
            txtDescrizioneArticoloFull.Text = drGen.Item("descrizione")
            txtAllergeni.Text = drGen.Item("allergeni")
            cmbUM.Text = drGen.Item("um")
            cmbTipoArticolo.SelectedIndex = drGen.Item("richiedi_quantita")
            txtQntScortaMin.Text = drGen.Item("QntScortaMinima")
            ' The visibile flag maps true to index 1 and false to index 0 of the till-visibility
            ' combo.
            If drGen.Item("visibile") Then
                cmbVisibileCassa.SelectedIndex = 1
            Else
                cmbVisibileCassa.SelectedIndex = 0
            End If
            ' A stored -1, or any value that leaves the combo without a selection, falls back to
            ' index 1.
            cmbSincroMenuKiosk.SelectedIndex = Val(drGen.Item("visibile_cliente"))
            If cmbSincroMenuKiosk.SelectedIndex = -1 Then
                cmbSincroMenuKiosk.SelectedIndex = 1
            End If
            ' Sincronizza can hold a number or boolean text; Val("True") is 0, so the check below
            ' is what moves the text "TRUE" to index 1.
            cmbSincroDeliveryTakeAway.SelectedIndex = Val(drGen.Item("Sincronizza").ToString)
            If cmbSincroDeliveryTakeAway.SelectedIndex = -1 Then
                cmbSincroDeliveryTakeAway.SelectedIndex = 1
            End If
            If drGen.Item("Sincronizza").ToString.ToUpper = "TRUE" Then
                cmbSincroDeliveryTakeAway.SelectedIndex = 1
            End If

            'VERIFICA IMPORTANTE. SI DEVE EFFETTUARE PRIMA LA VERIFICA SUL NUMERO PER FORZARE PER BENE LE COMBO
            cmbRepartoFiscale.SelectedIndex = 1
            cmbRepartoFiscale.SelectedIndex = drGen.Item("reparto_fiscale")

            cmbCategoria.SelectedValue = drGen.Item("id_cat").ToString
            cmbSottocategoria.SelectedValue = drGen.Item("id_sca").ToString
            cmbGestioneMagazzino.SelectedIndex = drGen.Item("GestioneMagazzino")
            ' A null TakeAway selects index 0; otherwise the stored number is used directly as the
            ' index.
            If IsDBNull(drGen.Item("TakeAway")) Then
                cmbYouCanEat.SelectedIndex = 0
            Else
                cmbYouCanEat.SelectedIndex = drGen.Item("TakeAway")
            End If
            cmbIvaV.Text = drGen.Item("iva")
            ' cmbIvaA first takes the sale VAT and is then overwritten by ivaA, so the sale VAT
            ' remains only if the ivaA assignment fails.
            cmbIvaA.Text = drGen.Item("iva")
            cmbIvaA.Text = drGen.Item("ivaA")

            ' The purchase price is shown with five decimals, and the same value fills the
            ' food-cost box.
            txtPrezzoA.Text = FormatNumber(drGen.Item("prezzoA"), 5)
            txtFoodCost.Text = FormatNumber(drGen.Item("prezzoA"), 5)
            ' The grid is checked as it stands at this point, before CompilaDistintaBase rebuilds
            ' it further down.
            If drGen.Item("prezzoA") = 0 And dgDistintaBase.Rows.Count > 0 Then
                CalcolaCostoProduzione(False)
            End If

            txtListino1.Text = FormatNumber(drGen.Item("listino1"), 2)
            txtListino2.Text = FormatNumber(drGen.Item("listino2"), 2)
            txtListino3.Text = FormatNumber(drGen.Item("listino3"), 2)
            txtListino4.Text = FormatNumber(drGen.Item("listino4"), 2)
            txtListino5.Text = FormatNumber(drGen.Item("listino5"), 2)


            txtDisponibilità.Text = FormatNumber(drGen.Item("disponibilita"), 2)
            txtDisponibilitàGiornaliera.Text = drGen.Item("disponibilitaGiornaliera")

            ' Non-numeric daily availability, such as an empty string, is shown as 0.
            If Not IsNumeric(txtDisponibilitàGiornaliera.Text) Then
                txtDisponibilitàGiornaliera.Text = 0
            End If

            txtNote.Text = drGen.Item("note").ToString
            txtCantina.Text = drGen.Item("Cantina").ToString
            txtRegione.Text = drGen.Item("Regione").ToString
            txtAnnata.Text = drGen.Item("Annata").ToString
            ' A vintage of 0 is shown as an empty box.
            If txtAnnata.Text = "0" Then
                txtAnnata.Clear()
            End If

            ' Val then CInt turn a null or non-numeric printer ID into 0 before it is matched
            ' against the combo values.
            cmbStampanteReparto1.SelectedValue = CInt(Val(drGen.Item("StampanteReparto").ToString))
            cmbStampanteReparto2.SelectedValue = CInt(Val(drGen.Item("StampanteReparto2").ToString))
            cmbStampanteReparto3.SelectedValue = CInt(Val(drGen.Item("StampanteReparto3").ToString))
            cmbMenuGiorno.SelectedIndex = drGen.Item("MenuGiorno").ToString
            cmbMenuPrezzoFisso.SelectedIndex = drGen.Item("MenuGiornoPrezzoFisso").ToString
            txtTempoProduzione.Text = drGen.Item("TempoProduzione").ToString
            If drGen.Item("ControllaPrezzoZero").ToString = True Then
                cmbControllaPrezzo.SelectedIndex = 1
            Else
                cmbControllaPrezzo.SelectedIndex = 0
            End If
        End If

        ' The supplier ID is kept in the Tag of the supplier box rather than shown as its text.
        txtFornitore.Tag = drGen.Item("id_for").ToString
        txtCodiceFornitore.Text = drGen.Item("CodiceFornitore").ToString
        cmbTipoScadenzaEdicola.SelectedIndex = Val(drGen.Item("TipoScadenza").ToString)
        txtYouCanEatCountPranzo.Text = Val(drGen.Item("YouCanEatCountPranzo").ToString)
        txtYouCanEatCountCena.Text = Val(drGen.Item("YouCanEatCount").ToString)

        ' Weight is shown with three decimals.
        txtPeso.Text = FormatNumber(drGen.Item("Peso").ToString, 3)

        ' The reader is closed before the helper calls below run their own queries.
        drGen.Close()
        comm.Dispose()

        CompilaGridMenuGiorno()
        CompilaDistintaBase()

        CaricaImmagine("")


        ' Negative availability is shown in dark red, zero or positive in green.
        If Val(txtDisponibilità.Text) < 0 Then
            txtDisponibilità.ForeColor = Color.FromArgb(192, 0, 0)
        Else
            txtDisponibilità.ForeColor = Color.Green
        End If

        ' With a minimum stock of 10 and availability of 4 the minimum is shown in dark red; with
        ' equal values it stays green.
        If Val(txtQntScortaMin.Text) > Val(txtDisponibilità.Text) Then
            txtQntScortaMin.ForeColor = Color.FromArgb(192, 0, 0)
        Else
            txtQntScortaMin.ForeColor = Color.Green
        End If

        txtArticolo.Focus()
        ' Places the caret at the end of the article name.
        txtArticolo.Select(txtArticolo.TextLength, 1)

    End Sub

    ''' <summary>
    ''' Rebuilds the bill-of-materials grid from the Articoli_Legami_Scarico rows whose Id_rif is
    ''' the current article, joined to each component article for its name, unit and purchase price.
    ''' </summary>
    Private Sub CompilaDistintaBase()
        Dim query As String
        Dim dt As DataTable
        Dim Prezzo As Decimal
        Dim PrezzoM As Decimal
        Dim PrezzoA As Decimal
        Dim InCassa As Boolean
        Dim Quantita As Decimal
        Dim ModificaPrezzo As Boolean
        Dim PrezzoVariato As Boolean = False

        dgDistintaBase.Rows.Clear()

        query = "SELECT Articoli_Legami_Scarico.id_sys, Articoli_Legami_Scarico.id_art, Articoli.barcode, " &
                " Articoli.Articolo, Articoli_Legami_Scarico.quantita, Articoli.Um, " &
                " Articoli.PrezzoA, Articoli_Legami_Scarico.Prezzo, Articoli_Legami_Scarico.Prezzo_Meno, " &
                " Articoli_Legami_Scarico.Cassa " &
                "FROM Articoli_Legami_Scarico, Articoli " &
                "WHERE Articoli_Legami_Scarico.id_art=Articoli.id_sys " &
                "And Articoli_Legami_Scarico.Id_rif='" & Val(txtID.Text) & "'"
        dt = getDataTable(query, "Table", Nothing, True)

        For Each dr As DataRow In dt.Rows
            PrezzoM = dr.Item("Prezzo_Meno")
            Prezzo = dr.Item("Prezzo")
            PrezzoA = dr.Item("PrezzoA")
            InCassa = dr.Item("Cassa")
            ModificaPrezzo = False

            ' When the component's current purchase price is non-zero and differs from the price
            ' stored on the link, the grid shows the current price in blue: stored 1.20 with
            ' PrezzoA 1.50 shows 1.50 in blue, while PrezzoA 0 keeps 1.20.
            If PrezzoA <> 0 Then
                If PrezzoA <> Prezzo Then
                    Prezzo = PrezzoA
                    ModificaPrezzo = True
                    PrezzoVariato = True
                End If
            End If

            ' The first cell is left empty; the remaining values follow the grid's column order.
            Dim Row = dgDistintaBase.Rows.Add(Nothing, dr.Item("id_sys"), dr.Item("id_art"), dr.Item("Articolo").ToString.ToUpper, dr.Item("Um").ToString.ToUpper, PrezzoM, Prezzo, InCassa, dr.Item("quantita"))
            If ModificaPrezzo Then
                dgDistintaBase.Rows(Row).Cells("Prezzo").Style.ForeColor = Color.Blue
            End If
        Next
        dt.Dispose()

        ' The production cost is recalculated only when the grid has more than one row.
        If dgDistintaBase.Rows.Count > 1 Then
            CalcolaCostoProduzione(True)
        End If

        dgDistintaBase.ClearSelection()
    End Sub

    ''' <summary>
    ''' Rebuilds the stock-movement grid for the current article, newest first, and fills the in/out
    ''' quantity, average price and last price boxes.
    ''' </summary>
    Private Sub CompilaMagazzino()
        Dim dt As New DataTable
        Dim newRowPos As Integer = 0
        Dim QntAcq As Decimal = 0
        Dim QntVen As Decimal = 0
        Dim TotaleImporto As Decimal = 0
        ' -1 marks "not yet seen"; because rows come newest first, the first incoming row gives
        ' the last purchase price and the first outgoing row the last sale price.
        Dim Acquistato As Decimal = -1
        Dim Venduto As Decimal = -1
        Dim ImportoV As Decimal = 0
        Dim PrezzoVendita As Decimal = 0
        Dim Query As String

        dgMagazzino.Rows.Clear()

        Query = "SELECT Magazzino_Articoli.* FROM Magazzino_Articoli " &
                "WHERE Magazzino_Articoli.Id_art='" & Val(txtID.Text) & "' " &
                "ORDER BY Magazzino_Articoli.Data DESC, Magazzino_Articoli.id_sys DESC"

        dt = getDataTable(Query, "Table", Nothing, True)

        For Each dr As DataRow In dt.Rows
            ' Only type S rows get a sale amount, equal to the absolute quantity times the sale
            ' price: -3 at 2.50 gives 7.50.
            If dr.Item("tipo") = "S" Then
                PrezzoVendita = Math.Abs(dr.Item("quantita")) * dr.Item("prezzoV")
            Else
                PrezzoVendita = 0
            End If

            ' Type C rows show the recipient in the note column; only the in-memory row is
            ' changed.
            If dr.Item("tipo") = "C" Then
                dr.Item("note") = dr.Item("destinatario")
            End If
            newRowPos = dgMagazzino.Rows.Add(dr.Item("id_sys"), dr.Item("tipo"), dr.Item("tab_rif"), dr.Item("note").ToString.ToUpper, FormatDateTime(dr.Item("data"), DateFormat.GeneralDate),
                                             FormatCurrency(dr.Item("prezzoA"), 5), FormatCurrency(dr.Item("prezzoV"), 2),
                                             FormatCurrency(PrezzoVendita, 2), cmbUM.Text, dr.Item("quantita"))
            ' A positive quantity counts as incoming stock, while zero or negative counts as
            ' outgoing.
            If dr.Item("quantita") > 0 Then
                QntAcq += dr.Item("quantita")
                TotaleImporto += dr.Item("prezzoA") * dr.Item("quantita")
                If Acquistato = -1 Then
                    Acquistato = dr.Item("prezzoA")
                End If

                dgMagazzino.Rows(newRowPos).DefaultCellStyle.BackColor = Color.Gainsboro
            Else
                QntVen += Math.Abs(dr.Item("quantita"))
                ImportoV += dr.Item("prezzoV") * Math.Abs(dr.Item("quantita"))
                If Venduto = -1 Then
                    Venduto = dr.Item("prezzoV")
                End If
            End If
        Next

        ' An article with no incoming or no outgoing rows shows 0 as the last price.
        If Acquistato < 0 Then Acquistato = 0
        If Venduto < 0 Then Venduto = 0

        txtQuantitaEntrate.Text = FormatNumber(QntAcq, 2)
        txtQuantitaUscite.Text = FormatNumber(QntVen, 2)

        ' Averages are weighted by quantity: 10 at 1.00 and 5 at 1.60 give 16.00 / 15 = 1.07; with
        ' no quantity the box keeps its previous text.
        If QntAcq <> 0 Then
            txtPrezzoMedioAcquisto.Text = FormatCurrency(TotaleImporto / QntAcq, 2)
        End If
        If QntVen <> 0 Then
            txtPrezzoMediaVendita.Text = FormatCurrency(ImportoV / QntVen, 2)
        End If

        txtUltimoPrezzoAcquisto.Text = FormatCurrency(Acquistato, 2)
        txtUltimoPrezzoVendita.Text = FormatCurrency(Venduto, 2)

        'Totali
        newRowPos = dgMagazzino.Rows.Add()
        ' An empty separator row is added first, then the totals row, whose stock quantity is
        ' incoming minus outgoing, e.g. 15 - 4 = 11.
        newRowPos = dgMagazzino.Rows.Add()
        dgMagazzino.Rows(newRowPos).Cells("Movimento").Value = "TOTALI"
        dgMagazzino.Rows(newRowPos).Cells("QuantitaMagazzino").Value = QntAcq - QntVen
        dgMagazzino.Rows(newRowPos).Cells("ImportoV").Value = FormatCurrency(ImportoV, 2)

        dgMagazzino.Rows(newRowPos).DefaultCellStyle.BackColor = Color.LightYellow
        dgMagazzino.ClearSelection()

        dt.Dispose()
    End Sub

End Class
