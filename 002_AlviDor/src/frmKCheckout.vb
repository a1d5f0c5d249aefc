''' <summary>
''' Checkout screen of a kiosk order. It shows each top-level line of the shared m_TableOrder as a
''' ucCheckout card, keeps the quantity and total labels in step with that table, and hands the
''' discounted total to one of up to four payment buttons. On load it builds the cards from the cart
''' already in memory or, when m_id_ordine is set, first fills m_TableOrder from the saved order
''' rows in the database. Card events come back into EventItemChange, which changes quantities or
''' deletes lines, and into EventItemEdit, which reopens the product, menu or condiment dialog and
''' writes its results into the same row. Cards are numbered by Posizione over rows whose id_rif is
''' 0, so getRowIndexByPosizione must turn that number into a table row before any row is touched. A
''' successful payment closes the form with OK, while leaving through Escape or the back button
''' returns Yes if the cart changed and Cancel otherwise.
''' </summary>
Public Class frmKCheckout
    ''' <summary>
    ''' Zero means the cards come from the cart in memory. Any other value is read by
    ''' CompilaOrdineDB as the id_ord of the saved order and also starts the close timer, so the
    ''' caller must set it before the form loads.
    ''' </summary>
    Public m_id_ordine As Long = 0
    ''' <summary>
    ''' Number of payment buttons filled by getActivePayment; setPositionButton uses it to choose
    ''' the layout for one, two or three buttons.
    ''' </summary>
    Private nPayCount As Integer = 0
    ''' <summary>
    ''' Set once a quantity changes or a line is deleted; the back button and Escape then return Yes
    ''' instead of Cancel, so the caller knows the cart is different.
    ''' </summary>
    Private bolModificaQuantita As Boolean = False
    ''' <summary>
    ''' Holds the discount from the last total calculation as a negative amount, or zero.
    ''' btnPay_Click subtracts its absolute value, so the total charged matches the total shown only
    ''' if CompilaOrdine or RicalcolaTotali ran after the last change.
    ''' </summary>
    Private m_Sconto As Decimal = 0
    ''' <summary>
    ''' Discounted total from the last CompilaOrdine run.
    ''' </summary>
    Private m_TotaleCurrent As Decimal = 0
    Private Sub frmOrdine_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' When something changed, the result is set to Yes before closing. Otherwise Close on
            ' a modal form leaves the result as Cancel.
            If bolModificaQuantita Then DialogResult = Windows.Forms.DialogResult.Yes
            Close()
        End If
    End Sub

    Private Sub frmKCheckout_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' In accessibility mode the form is placed at a fixed top margin and takes its width and
        ' remaining height from frmKOrdine, so it lines up with the order screen below it.
        If m_accessibilita Then
            StartPosition = FormStartPosition.Manual
            WindowState = FormWindowState.Normal
            Top = m_accessibilita_margin
            Height = frmKOrdine.Height - Top
            Width = frmKOrdine.Width
        End If
        ' Texts are loaded before getActivePayment, which then overwrites the payment buttons'
        ' captions with the method labels of the methods that are enabled.
        setLanguage()
        getActivePayment()
        BackColor = m_config_app_control_backcolor
        ForeColor = m_config_app_control_forecolor
        picBanner.BackColor = m_config_app_backcolor
        pnlCommand.BackColor = m_config_app_control_backcolor
        btnBack.ForeColor = m_config_app_control_forecolor
        lblTotale.FillColor = m_config_app_backcolor
        lblTotale.ForeColor = m_config_app_forecolor
        lblTotaleQuantita.FillColor = m_config_app_backcolor
        lblTotaleQuantita.ForeColor = m_config_app_forecolor

        lblTotaleQuantita.Text = String.Empty
        lblTotale.Text = String.Empty
        btnPay1.FillColor = m_config_app_backcolor
        btnPay1.ForeColor = m_config_app_forecolor
        btnPay2.FillColor = m_config_app_backcolor
        btnPay2.ForeColor = m_config_app_forecolor
        btnPay3.FillColor = m_config_app_backcolor
        btnPay3.ForeColor = m_config_app_forecolor
        btnPay4.FillColor = m_config_app_backcolor
        btnPay4.ForeColor = m_config_app_forecolor


        ' The order type label is rebuilt from m_TipoOrdine: "V" is take-away, "Q" is eat-in. With
        ' table view on, the table key is appended after it.
        If m_TipoOrdine = "V" Then
            lblTipoOrdine.Text = "TIPO ORDINE - PORTO VIA"
            getTextLanguage("checkout_tipo_ordine_porta_via", lblTipoOrdine.Text)
        End If
        If m_TipoOrdine = "Q" Then
            lblTipoOrdine.Text = "TIPO ORDINE - MANGIO QUI"
            getTextLanguage("checkout_tipo_ordine_mangio_qui", lblTipoOrdine.Text)
        End If
        If m_config_view_tavoli Then
            If m_dischetto_key <> String.Empty Then
                lblTipoOrdine.Text &= " - " & m_dischetto_key
            End If
        End If

        ' A missing or unreadable banner file is ignored, and the banner keeps its background
        ' colour.
        Try
            picBanner.BackgroundImage = Image.FromFile(m_Local_Dir_Config & "app_banner.png")
        Catch ex As Exception

        End Try

        ' A saved order is loaded from the database before the cards are built. The close timer
        ' then ends this view on its own after its interval.
        If m_id_ordine = 0 Then
            CompilaOrdine()
        Else
            tTimerClose.Enabled = True
            CompilaOrdineDB()
        End If
    End Sub

    Private Sub setLanguage()
        getTextLanguage("checkout_tipo_ordine_kiosk", lblTipoOrdine.Text)
        getTextLanguage("checkout_contanti", btnPay1.Text)
        getTextLanguage("checkout_carte_credito", btnPay2.Text)
        getTextLanguage("checkout_fidelity_card", btnPay3.Text)
        getTextLanguage("checkout_paga_in_cassa", btnPay4.Text)
        getTextLanguage("torna_indietro", btnBack.Text)
    End Sub
    Private Sub getActivePayment()
        ' Each enabled method adds one entry: the key becomes the button Tag that btnPay_Click
        ' dispatches on, and the value becomes its caption. Several cash or card keys share the
        ' same caption.
        Dim arrayPagamenti As New Dictionary(Of String, String)
        If m_config_pay_cachmatic Then
            arrayPagamenti.Add("CASHMATIC", "CONTANTI")
        End If
        If m_config_pay_vne Then
            arrayPagamenti.Add("VNE", "CONTANTI")
        End If
        If m_config_pay_ditron Then
            arrayPagamenti.Add("DITRON", "CONTANTI")
        End If
        If m_config_pay_ingenico Then
            arrayPagamenti.Add("INGENICO", "CARTA DI CREDITO")
        End If
        If m_config_pay_mypos Then
            arrayPagamenti.Add("MYPOS", "CARTA DI CREDITO")
        End If
        If m_config_pay_vivawallet Then
            arrayPagamenti.Add("VIVAWALLET", "CARTA DI CREDITO")
        End If
        If m_config_pay_stripe Then
            arrayPagamenti.Add("STRIPE", "CARTA DI CREDITO")
        End If
        If m_config_pay_fidelity_card Then
            arrayPagamenti.Add("FIDELITYCARD", "FIDELITY CARD")
        End If
        If m_config_pay_order Then
            arrayPagamenti.Add("ORDER", "PAGA IN CASSA")
        End If
        If m_config_pay_ralverix Then
            arrayPagamenti.Add("RALVERIX", "SMARTPHONE")
        End If
        Dim index As Integer = 0
        Dim pcount As Integer = 0
        ' Entries fill btnPay1 to btnPay4 in the order they were added. Each chosen button is
        ' shown and gets its icon from its key.
        For Each k As KeyValuePair(Of String, String) In arrayPagamenti
            Dim btnPay As New Guna.UI2.WinForms.Guna2Button
            pcount += 1
            If pcount = 1 Then
                btnPay = btnPay1
            End If
            If pcount = 2 Then
                btnPay = btnPay2
            End If
            If pcount = 3 Then
                btnPay = btnPay3
            End If
            If pcount = 4 Then
                btnPay = btnPay4
            End If
            btnPay.Text = k.Value
            btnPay.AccessibleDescription = k.Value
            btnPay.Tag = k.Key
            btnPay.Visible = True
            If btnPay.Tag = "CASHMATIC" Then
                btnPay.Image = My.Resources.icon_contanti
            End If
            If btnPay.Tag = "VNE" Then
                btnPay.Image = My.Resources.icon_contanti
            End If
            If btnPay.Tag = "DITRON" Then
                btnPay.Image = My.Resources.icon_contanti
            End If
            If btnPay.Tag = "INGENICO" Then
                btnPay.Image = My.Resources.icon_carta_credito
            End If
            If btnPay.Tag = "MYPOS" Then
                btnPay.Image = My.Resources.icon_carta_credito
            End If
            If btnPay.Tag = "VIVAWALLET" Then
                btnPay.Image = My.Resources.icon_carta_credito
            End If
            If btnPay.Tag = "STRIPE" Then
                btnPay.Image = My.Resources.icon_carta_credito
            End If
            If btnPay.Tag = "FIDELITYCARD" Then
                btnPay.Image = My.Resources.icon_fidelity_card
            End If
            If btnPay.Tag = "ORDER" Then
                btnPay.Image = My.Resources.icon_in_cassa
            End If
            If btnPay.Tag = "RALVERIX" Then
                btnPay.Image = My.Resources.icon_qr_code_3
            End If
            ' A fifth enabled method shows a warning and returns before nPayCount is set or the
            ' buttons are positioned, so the designer layout stays in place.
            If pcount = 5 Then
                MsgBox("CHECK BUTTON", MsgBoxStyle.Question)
                Exit Sub
            End If
        Next
        ' Only reached with at most four methods, and the count is kept for setPositionButton.
        nPayCount = pcount
        setPositionButton()
    End Sub
    Private Sub EventItemEdit(sender As ucCheckout, e As EventArgs)
        ' Posizione is the card's number among the visible cards. A negative value means the card
        ' has no place and nothing is edited.
        Dim index As Integer = sender.Posizione
        If index < 0 Then Exit Sub

        'Edit Menù Condimenti
        If sender.Menu_Guid = "MENUCONDIMENTI" Then
            ' Condiment menus: the card number is turned into a row index. The row's current
            ' ingredient and variant choices are handed to frmKMenuCondimenti so the dialog opens
            ' with them already set.
            Dim m_arrayRowArticolo() As DataRow = m_TableProduct.Select("id_sys=" & sender.ID)

            index = getRowIndexByPosizione(index)
            frmKMenuCondimenti.m_RowEdit = index
            frmKMenuCondimenti.m_GuidMenu = sender.Menu_Guid
            frmKMenuCondimenti.m_IdArticolo = sender.ID
            frmKMenuCondimenti.m_FileImage = getImageArticolo(sender.ID)
            frmKMenuCondimenti.m_ResultIngredientids = m_TableOrder.AsEnumerable()(index)("ingredienti_ids")
            frmKMenuCondimenti.m_ResultIngredientiDescrizioni = m_TableOrder.AsEnumerable()(index)("ingredienti_descrizioni")
            frmKMenuCondimenti.m_ResultIngredientiImporto = m_TableOrder.AsEnumerable()(index)("ingredienti_importo")
            frmKMenuCondimenti.m_ResultVariantiIds = m_TableOrder.AsEnumerable()(index)("varianti_ids")
            frmKMenuCondimenti.m_ResultVariantiDescrizioni = m_TableOrder.AsEnumerable()(index)("varianti_descrizioni")
            frmKMenuCondimenti.m_ResultVariantiPrezzo = m_TableOrder.AsEnumerable()(index)("varianti_importo")

            If frmKMenuCondimenti.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The unit price is the dialog's starting price plus the variant amount minus the
                ' removed-ingredient amount. For example 8.00 + 1.50 − 0.50 gives 9.00, and with
                ' quantity 2 the amount is 18.00.
                m_TableOrder.AsEnumerable()(index)("prezzo") = ((frmKMenuCondimenti.m_MenuPrezzoIniziale + frmKMenuCondimenti.m_ResultVariantiImporto - frmKMenuCondimenti.m_ResultIngredientiImporto))
                m_TableOrder.AsEnumerable()(index)("importo") = (sender.Quantita * (frmKMenuCondimenti.m_MenuPrezzoIniziale + frmKMenuCondimenti.m_ResultVariantiImporto - frmKMenuCondimenti.m_ResultIngredientiImporto))
                m_TableOrder.AsEnumerable()(index)("ingredienti_ids") = frmKMenuCondimenti.m_ResultIngredientids
                m_TableOrder.AsEnumerable()(index)("ingredienti_descrizioni") = frmKMenuCondimenti.m_ResultIngredientiDescrizioni
                m_TableOrder.AsEnumerable()(index)("ingredienti_importo") = frmKMenuCondimenti.m_ResultIngredientiImporto
                m_TableOrder.AsEnumerable()(index)("varianti_ids") = frmKMenuCondimenti.m_ResultVariantiIds
                m_TableOrder.AsEnumerable()(index)("varianti_descrizioni") = frmKMenuCondimenti.m_ResultVariantiDescrizioni
                m_TableOrder.AsEnumerable()(index)("varianti_importo") = frmKMenuCondimenti.m_ResultVariantiPrezzo
                ' The cards are rebuilt from the table so the edited price and description appear
                ' at once.
                CompilaOrdine()
            End If
            frmKMenuCondimenti.Dispose()
            Exit Sub
        End If

        ' Menus: the row is found as the first table row with the same id_art and guid_menu, not
        ' by card position, and that index is passed to frmKMenu for editing.
        If sender.Menu Then
            Dim m_arrayRowArticolo() As DataRow = m_TableProduct.Select("id_sys=" & sender.ID)

            frmKMenu.m_GuidMenu = sender.Menu_Guid
            frmKMenu.m_Id_Art = sender.ID
            frmKMenu.m_Articolo = m_arrayRowArticolo(0)("articolo").ToString()
            frmKMenu.m_Descrizione = m_arrayRowArticolo(0)("descrizione").ToString()
            frmKMenu.m_Prezzo = sender.Prezzo
            frmKMenu.m_FileImage = getImageArticolo(sender.ID)
            frmKMenu.m_TableOrder_Edit = m_TableOrder
            For i As Integer = 0 To m_TableOrder.Rows.Count - 1
                Dim drTemp As DataRow = m_TableOrder.Rows(i)
                If drTemp("id_art").ToString() = sender.ID And drTemp("guid_menu").ToString() = sender.Menu_Guid Then
                    index = i
                    Exit For
                End If
            Next
            frmKMenu.m_IndexOrder_Edit = index
            If frmKMenu.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim lQta As Integer = 1
                Dim sVarianti_ids As String = String.Empty
                Dim sVarianti_descrizioni As String = String.Empty
                Dim nVariantePrezzo As Decimal = 0
                Dim sGuid_menu As String = String.Empty
                lQta = frmKMenu.m_ResultQuantita
                sVarianti_ids = frmKMenu.m_ResultVariantiIds
                sVarianti_descrizioni = frmKMenu.m_ResultVariantiDescrizioni
                nVariantePrezzo = frmKMenu.m_ResultVariantiImporto
                sGuid_menu = frmKMenu.m_GuidMenu

                ' The menu row gets the dialog price plus the variant amount. Its amount is that
                ' price times the quantity returned by the dialog.
                If m_arrayRowArticolo.Length > 0 Then
                    ' The variant amount, zero when none is chosen, is added to the dialog's price.
                    m_TableOrder.AsEnumerable()(index)("prezzo") = (frmKMenu.m_Prezzo + nVariantePrezzo)
                    m_TableOrder.AsEnumerable()(index)("importo") = (lQta * (frmKMenu.m_Prezzo + nVariantePrezzo))
                    m_TableOrder.AsEnumerable()(index)("varianti_ids") = sVarianti_ids
                    m_TableOrder.AsEnumerable()(index)("varianti_descrizioni") = sVarianti_descrizioni
                    m_TableOrder.AsEnumerable()(index)("varianti_importo") = nVariantePrezzo

                    'ELIMINARE
                    Dim m_fieldTempChange() As DataRow = m_TableOrder.Select("id_rif='" & sender.ID & "' AND guid_menu='" & sGuid_menu & "'")
                    ' The old component rows, marked by id_rif equal to the menu's id and the same
                    ' guid_menu, are removed before the new ones are added.
                    For Each row As DataRow In m_fieldTempChange
                        m_TableOrder.Rows.Remove(row)
                    Next

                    'ADD
                    For Each dr As DataRow In m_TableArticoliGruppo.Rows
                        ' The components chosen in the dialog, taken from m_TableArticoliGruppo,
                        ' are inserted one after another right after the menu row with price and
                        ' amount zero. Moving index forward keeps them in the dialog's order.
                        Dim drTempNewRow As DataRow = m_TableOrder.NewRow
                        drTempNewRow("id_art") = dr("id_art")
                        drTempNewRow("prodotto") = dr("prodotto")
                        drTempNewRow("prezzo") = 0
                        drTempNewRow("quantita") = dr("quantita")
                        drTempNewRow("importo") = 0
                        drTempNewRow("varianti_ids") = dr("varianti_ids")
                        drTempNewRow("varianti_descrizioni") = dr("varianti_descrizioni")
                        drTempNewRow("varianti_importo") = dr("varianti_importo")
                        drTempNewRow("menu_giorno") = dr("menu_giorno")
                        drTempNewRow("ingredienti_ids") = dr("ingredienti_ids")
                        drTempNewRow("ingredienti_descrizioni") = dr("ingredienti_descrizioni")
                        drTempNewRow("ingredienti_importo") = dr("ingredienti_importo")
                        drTempNewRow("id_rif") = dr("id_rif")
                        drTempNewRow("guid_menu") = dr("guid_menu")
                        m_TableOrder.Rows.InsertAt(drTempNewRow, index + 1)
                        index += 1
                    Next
                End If
                ' The shared group table is emptied so the next menu dialog starts without
                ' components.
                m_TableArticoliGruppo.Rows.Clear()
                CompilaOrdine()
            End If
            frmKMenu.Dispose()
        Else
            ' Single products: the category ids, texts, list price and current quantity are loaded
            ' into frmKProduct before it is shown.
            Dim m_arrayRowArticolo() As DataRow = m_TableProduct.Select("id_sys=" & sender.ID)

            frmKProduct.m_id_sca = Val(m_arrayRowArticolo(0)("id_sca").ToString())
            frmKProduct.m_id_rif = Val(m_arrayRowArticolo(0)("id_cat").ToString())
            frmKProduct.m_id_art = sender.ID
            frmKProduct.m_Articolo = m_arrayRowArticolo(0)("articolo").ToString()
            frmKProduct.m_ResultQuantita = sender.Quantita
            frmKProduct.m_Descrizione = m_arrayRowArticolo(0)("descrizione").ToString()
            frmKProduct.m_Prezzo = m_arrayRowArticolo(0)("listino1").ToString()
            frmKProduct.m_FileImage = getImageArticolo(sender.ID)
            frmKProduct.m_TableOrder_Edit = m_TableOrder
            ' The card's position is mapped to its row, so two lines of the same product are told apart.
            index = getRowIndexByPosizione(sender.Posizione)
            frmKProduct.m_IndexOrder_Edit = index
            If frmKProduct.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim nQuantita As Integer = 1
                Dim sVarianti_ids As String = String.Empty
                Dim sVarianti_descrizioni As String = String.Empty
                Dim nVariantePrezzo As Decimal = Decimal.Zero
                Dim sIngredienti_ids As String = String.Empty
                Dim sIngredienti_descrizioni As String = String.Empty
                Dim nIngredientiPrezzo As Decimal = Decimal.Zero
                nQuantita = frmKProduct.m_ResultQuantita
                sIngredienti_ids = frmKProduct.m_ResultIngredientids
                sIngredienti_descrizioni = frmKProduct.m_ResultIngredientiDescrizioni
                nIngredientiPrezzo = frmKProduct.m_ResultIngredientiImporto
                sVarianti_ids = frmKProduct.m_ResultVariantiIds
                sVarianti_descrizioni = frmKProduct.m_ResultVariantiDescrizioni
                nVariantePrezzo = frmKProduct.m_ResultVariantiImporto

                If m_arrayRowArticolo.Length > 0 Then
                    ' The new unit price is listino1 plus the variant amount. For example 5.00 +
                    ' 1.00 with quantity 3 gives a price of 6.00 and an amount of 18.00. The
                    ' ingredient amount is stored but not added to the price.
                    Dim nPrezzoUnitario As Decimal = CType(m_arrayRowArticolo(0)("listino1"), Decimal)
                    m_TableOrder.AsEnumerable()(index)("prezzo") = nPrezzoUnitario + nVariantePrezzo
                    m_TableOrder.AsEnumerable()(index)("importo") = nQuantita * (nPrezzoUnitario + nVariantePrezzo)
                    m_TableOrder.AsEnumerable()(index)("quantita") = nQuantita
                    m_TableOrder.AsEnumerable()(index)("varianti_ids") = sVarianti_ids
                    m_TableOrder.AsEnumerable()(index)("varianti_descrizioni") = sVarianti_descrizioni
                    m_TableOrder.AsEnumerable()(index)("varianti_importo") = nVariantePrezzo
                    m_TableOrder.AsEnumerable()(index)("ingredienti_ids") = sIngredienti_ids
                    m_TableOrder.AsEnumerable()(index)("ingredienti_descrizioni") = sIngredienti_descrizioni
                    m_TableOrder.AsEnumerable()(index)("ingredienti_importo") = nIngredientiPrezzo
                End If
                CompilaOrdine()
            End If
            frmKProduct.Dispose()
        End If
    End Sub
    Private Sub EventItemChange(sender As ucCheckout, e As EventArgs)

        ' A quantity of zero is taken as a delete request. The card is set back to 1 and the user
        ' is asked to confirm before any row is removed.
        If sender.Quantita = 0 Then
            sender.Quantita = 1
            sender.Prezzo = FormatCurrency(sender.Quantita * sender.Prezzo, 2)
            Dim msg As String
            msg = getTextLanguage("checkout_elimina_prodotto", msg)
            If MsgBoxExt(msg & vbCrLf & vbCrLf & sender.Articolo & vbCrLf & vbCrLf, False, False, False, Nothing, False, False) = Windows.Forms.DialogResult.OK Then
                ' Posizione counts visible cards, not table rows, so the real row index is found
                ' again by counting the rows that have a card.
                sender.Posizione = getRowIndexByPosizione(sender.Posizione)
                ' Component rows are expected to sit directly after their menu row. If the menu is
                ' at row 2 with three components, total starts at 5 and rows 5, 4 and 3 are
                ' removed before row 2. Going backwards keeps the lower indices valid.
                If sender.Menu Then
                    Dim m_FieldChange() As DataRow = m_TableOrder.Select("id_rif='" & sender.ID & "' AND guid_menu='" & sender.Menu_Guid & "'")
                    If m_FieldChange.Length > 0 Then
                        Dim total As Long = sender.Posizione + m_FieldChange.Length
                        For Each eachRow In m_FieldChange
                            m_TableOrder.Rows.RemoveAt(total)
                            total -= 1
                        Next
                        m_TableOrder.Rows.RemoveAt(sender.Posizione)
                        sender.Dispose()
                    End If
                Else
                    m_TableOrder.Rows.RemoveAt(sender.Posizione)
                    sender.Dispose()
                End If


                ' After a delete the cards are rebuilt. When no card is left the form closes with
                ' Yes, so the caller sees an empty cart.
                bolModificaQuantita = True
                CompilaOrdine()
                If flPanel.Controls.Count = 0 Then
                    DialogResult = Windows.Forms.DialogResult.Yes
                    Close()
                End If
            End If
        Else
            ' Any other quantity updates only the matching row's quantity and amount, using the
            ' card's own unit price. The cards are not rebuilt, so the card being changed stays in
            ' place.
            Dim nRiga As Integer = getRowIndexByPosizione(sender.Posizione)
            m_TableOrder.Rows(nRiga)("quantita") = sender.Quantita
            m_TableOrder.Rows(nRiga)("importo") = sender.Quantita * sender.Prezzo
            bolModificaQuantita = True
        End If
        ' Runs in both cases so the labels and m_Sconto follow the new quantities.
        RicalcolaTotali()
    End Sub

    ''' <summary>
    ''' Turns a card number into a table row index by counting only rows whose id_rif is 0. With
    ''' rows [menu, component, component, drink], position 1 returns 3. If the position is past the
    ''' last card, it is returned unchanged.
    ''' </summary>
    Private Function getRowIndexByPosizione(nPosizione As Integer) As Integer
        Dim n As Integer = 0
        For i As Integer = 0 To m_TableOrder.Rows.Count - 1
            If Val(m_TableOrder.Rows(i)("id_rif")) = 0 Then
                If n = nPosizione Then Return i
                n += 1
            End If
        Next
        Return nPosizione
    End Function

    ''' <summary>
    ''' Rebuilds every card from m_TableOrder and recomputes the totals. Layout is suspended around
    ''' the rebuild so the panel is redrawn once.
    ''' </summary>
    Private Sub CompilaOrdine()


        Dim nTotaleQuantita As Decimal = 0
        Dim nTotaleImporto As Decimal = 0
        Dim nFieldIndex As Integer = 0
        Dim sGuid_Menu As String = String.Empty
        Dim n_index As Integer = 0
        flPanel.SuspendLayout()
        ' Old cards are disposed before the collection is cleared, so their controls and handlers
        ' do not stay alive.
        tlpDisposeArticoliControl()
        flPanel.Controls.Clear()
        For Each dr As DataRow In m_TableOrder.Rows
            ' Only rows with id_rif 0 get a card. Menu components are counted through their menu
            ' row, so they add nothing to the totals.
            If Val(dr("id_rif")) = 0 Then
                Dim cl As New ucCheckout
                cl.Margin = New Padding(8)
                cl.Width = 238
                cl.Height = 275
                cl.BackColor = Color.WhiteSmoke

                cl.ID = dr("id_art").ToString()
                cl.Articolo = dr("prodotto").ToString().ToUpper
                cl.Quantita = dr("quantita").ToString
                cl.Prezzo = dr("prezzo").ToString
                ' When ingredients were removed, the description lists them under SENZA and the
                ' variants under CON. Otherwise it shows only the variant descriptions.
                If dr("ingredienti_descrizioni").ToString <> String.Empty Then
                    cl.Descrizione = "SENZA (" & dr("ingredienti_descrizioni").ToString & ")" & vbCrLf & "CON (" & dr("varianti_descrizioni").ToString & ")"
                Else
                    cl.Descrizione = dr("varianti_descrizioni").ToString
                End If
                cl.Image = getImageArticoloPng(dr("id_art").ToString())
                cl.Menu = CBool(dr("menu_giorno"))
                cl.Menu_Guid = dr("guid_menu")
                ' Posizione counts cards only. It is the number getRowIndexByPosizione maps back
                ' to a table row.
                cl.Posizione = n_index
                AddHandler cl.ItemChange, AddressOf EventItemChange
                AddHandler cl.ItemEdit, AddressOf EventItemEdit
                ' Cards forward their mouse events to the panel's drag handlers, so the list
                ' scrolls even when the drag starts on a card.
                AddHandler cl.MouseDown, AddressOf flPanel_MouseDown
                AddHandler cl.MouseMove, AddressOf flPanel_MouseMove
                flPanel.Controls.Add(cl)
                n_index += 1
                nTotaleQuantita += dr("quantita").ToString
                ' The line amount is computed here from quantity and price rather than read from
                ' the importo column.
                nTotaleImporto += (dr("quantita").ToString * CDbl(dr("prezzo").ToString))
            End If
        Next

        ' With a percentage discount configured, the discount is taken off the total and kept as a
        ' negative amount. For example 20.00 at 10% gives a shown total of 18.00 and m_Sconto of
        ' −2.00.
        If m_config_sconto_percentuale > 0 Then
            Dim DataError As Decimal
            DataError = -(nTotaleImporto * m_config_sconto_percentuale) / 100
            nTotaleImporto = nTotaleImporto - Math.Abs(DataError)
            m_Sconto = -Math.Abs(DataError)
        End If
        m_TotaleCurrent = nTotaleImporto
        lblTotale.Text = getTextLanguage("checkout_totale", lblTotale.Text) & " € " & FormatNumber(nTotaleImporto, 2)
        lblTotaleQuantita.Text = nTotaleQuantita
        flPanel.ResumeLayout()

    End Sub
    ''' <summary>
    ''' Loads into the cart the saved order whose Tavoli_Ordini id is m_id_ordine (the number of
    ''' the "alvidor_" QR printed on the 80 mm ticket and scanned on the home screen), then shows
    ''' it as CompilaOrdine does. SENZA/+ rows (id_art -1) go into the description of the row
    ''' before them; menu components, their SENZA/+ rows and the payment marker (#...) are left out.
    ''' </summary>
    Private Sub CompilaOrdineDB()
        Dim oData As New DataTable
        If Not OpenConnection() Then Exit Sub
        ' The saved lines are read in id_sys order, so a SENZA or + row always follows the product
        ' it belongs to.
        Dim sqlComm As New SqlClient.SqlDataAdapter("SELECT a.* FROM Tavoli_Ordini_Articoli a WHERE a.id_ord=@id ORDER BY a.id_sys", connDB)
        sqlComm.SelectCommand.Parameters.AddWithValue("@id", m_id_ordine)
        sqlComm.Fill(oData)
        ' The current cart is replaced by the saved order, not merged with it.
        m_TableOrder.Rows.Clear()
        For Each r As DataRow In oData.Rows
            If Val(r("id_art").ToString) = -1 And m_TableOrder.Rows.Count > 0 And Val(r("MenuGiorno").ToString) = 0 And Not r("articolo").ToString.StartsWith("#") Then
                Dim rPrec As DataRow = m_TableOrder.Rows(m_TableOrder.Rows.Count - 1)
                rPrec("varianti_descrizioni") = (rPrec("varianti_descrizioni").ToString & " " & r("articolo").ToString.Trim).Trim
            ElseIf Val(r("id_art").ToString) > 0 And Val(r("MenuGiorno").ToString) <= 1 Then
                ' Values follow the column order of m_TableOrder: id_art, product, price,
                ' quantity, amount, variants, menu flag, ingredients, id_rif, guid_menu. id_rif 0
                ' gives each kept line its own card, and MenuGiorno 1 sets the menu flag. Rows
                ' with MenuGiorno above 1 are skipped.
                m_TableOrder.Rows.Add(r("id_art"), r("articolo").ToString.Trim, r("prezzo"), r("quantita"), r("importo"), "", "", 0, Val(r("MenuGiorno").ToString) = 1, "", "", 0, 0, "")
            End If
        Next
        ' An order id with no usable lines shows a warning and leaves the panel empty.
        If m_TableOrder.Rows.Count = 0 Then
            MsgBoxExt("Attenzione, codice ordine non presente nel database!", True, True)
            Exit Sub
        End If
        CompilaOrdine()
    End Sub

    ''' <summary>
    ''' The back button only sets the result, which closes the modal form: Yes when the cart
    ''' changed, Cancel when it did not.
    ''' </summary>
    Private Sub btnHome_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        If bolModificaQuantita = False Then
            DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            DialogResult = Windows.Forms.DialogResult.Yes
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the quantity and total labels and m_Sconto from the table without rebuilding the
    ''' cards. It uses the same rules as CompilaOrdine. On Error Resume Next makes a failing
    ''' statement be skipped rather than stop the calculation.
    ''' </summary>
    Private Sub RicalcolaTotali()
        Dim lQtaTot As Decimal = 0
        Dim nTotaleImporto As Decimal = 0
        On Error Resume Next
        For Each dr As DataRow In m_TableOrder.Rows
            If Val(dr("id_rif")) = 0 Then
                lQtaTot += dr("quantita").ToString
                nTotaleImporto += (dr("quantita").ToString * CDbl(dr("prezzo").ToString))
            End If
        Next
        If m_config_sconto_percentuale > 0 Then
            Dim DataError As Decimal
            DataError = -(nTotaleImporto * m_config_sconto_percentuale) / 100
            nTotaleImporto = nTotaleImporto - Math.Abs(DataError)
            m_Sconto = -Math.Abs(DataError)
        End If
        Dim msg As String
        msg = getTextLanguage("checkout_totale", msg)
        lblTotale.Text = msg & " € " & FormatNumber(nTotaleImporto, 2)
        lblTotaleQuantita.Text = lQtaTot
    End Sub
    ''' <summary>
    ''' Each payment method follows the same pattern: the command panel is locked, the amount is
    ''' passed to the method's dialog, and the dialog is disposed. A result of OK sets this form's
    ''' result to OK so it closes; any other result unlocks the panel so another method can be
    ''' tried.
    ''' </summary>
    Private Function payCashmatic(nTotale As Decimal) As Boolean
        pnlCommand.Enabled = False
        frmKPayCashMatic.m_ValoreDaPagare = nTotale
        Dim res As DialogResult = frmKPayCashMatic.ShowDialog()
        frmKPayCashMatic.Dispose()
        If res = Windows.Forms.DialogResult.OK Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            pnlCommand.Enabled = True
        End If
        Return True
    End Function
    Private Function payVNE(nTotale As Decimal) As Boolean
        pnlCommand.Enabled = False
        frmKPayVNE.m_ValoreDaPagare = nTotale
        Dim res As DialogResult = frmKPayVNE.ShowDialog()
        frmKPayVNE.Dispose()
        If res = Windows.Forms.DialogResult.OK Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            pnlCommand.Enabled = True
        End If
        Return True
    End Function
    Private Function payDitron(nTotale As Decimal) As Boolean
        pnlCommand.Enabled = False
        frmKPayDitron.m_ValoreDaPagare = nTotale
        Dim res As DialogResult = frmKPayDitron.ShowDialog()
        frmKPayDitron.Dispose()
        If res = Windows.Forms.DialogResult.OK Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            pnlCommand.Enabled = True
        End If
        Return True
    End Function

    Private Function payStripe(nTotale As Decimal) As Boolean
        pnlCommand.Enabled = False
        frmKPayStripe.m_ValoreDaPagare = nTotale
        Dim res As DialogResult = frmKPayStripe.ShowDialog(Me)
        frmKPayStripe.Dispose()
        If res = Windows.Forms.DialogResult.OK Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            pnlCommand.Enabled = True
        End If
        Return True
    End Function
    Private Function payFidelityCard(nTotale As Decimal) As Boolean
        pnlCommand.Enabled = False
        frmKPayFidelityCard.m_ValoreDaPagare = nTotale
        Dim res As DialogResult = frmKPayFidelityCard.ShowDialog(Me)
        frmKPayFidelityCard.Dispose()
        If res = Windows.Forms.DialogResult.OK Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            pnlCommand.Enabled = True
        End If
        Return True
    End Function

    Private Function payIngenico(nTotale As Decimal) As Boolean
        Dim _frmKPayIngenicoPos As New frmKPayIngenicoPos
        pnlCommand.Enabled = False
        _frmKPayIngenicoPos.m_ValoreDaPagare = nTotale
        Dim res As DialogResult = _frmKPayIngenicoPos.ShowDialog()
        _frmKPayIngenicoPos.Dispose()
        If res = Windows.Forms.DialogResult.OK Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            pnlCommand.Enabled = True
        End If
        Return True
    End Function
    ''' <summary>
    ''' After a card payment is accepted, frmKPayPrint is shown with payment code 3 and the key for
    ''' getPagamentoByXML, and only then does this form close with OK.
    ''' </summary>
    Private Function payVivaWallet(nTotale As Decimal) As Boolean
        Dim _frmKPayVivaWallet As New frmKPayVivaWallet
        pnlCommand.Enabled = False
        _frmKPayVivaWallet.m_ValoreDaPagare = nTotale
        Dim res As DialogResult = _frmKPayVivaWallet.ShowDialog()
        _frmKPayVivaWallet.Dispose()
        If res = Windows.Forms.DialogResult.OK Then
            frmKPayPrint.m_ValoreDaPagare = FormatNumber(nTotale, 2)
            frmKPayPrint.m_CodicePagamento = 3
            frmKPayPrint.m_CodicePagamentoRT = 3
            getPagamentoByXML("vivawallet")
            frmKPayPrint.m_PosPrint = True
            frmKPayPrint.ShowDialog(Me)
            frmKPayPrint.Dispose()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            pnlCommand.Enabled = True
        End If
        Return True
    End Function

    Private Function payRalveRix(nTotale As Decimal) As Boolean
        Dim _frmKPayRalveRix As New frmKPayRalveRix
        pnlCommand.Enabled = False
        _frmKPayRalveRix.m_ValoreDaPagare = nTotale
        Dim res As DialogResult = _frmKPayRalveRix.ShowDialog()
        _frmKPayRalveRix.Dispose()
        If res = Windows.Forms.DialogResult.OK Then
            frmKPayPrint.m_ValoreDaPagare = FormatNumber(nTotale, 2)
            frmKPayPrint.m_CodicePagamento = 3
            frmKPayPrint.m_CodicePagamentoRT = 3
            getPagamentoByXML("ralverix")
            frmKPayPrint.m_PosPrint = True
            frmKPayPrint.ShowDialog(Me)
            frmKPayPrint.Dispose()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            pnlCommand.Enabled = True
        End If
        Return True
    End Function

    Private Function paymyPOS(nTotale As Decimal) As Boolean
        Dim _frmKPayMyPos As New frmKPayMyPos
        pnlCommand.Enabled = False
        _frmKPayMyPos.m_ValoreDaPagare = nTotale
        Dim resMyPos As DialogResult = _frmKPayMyPos.ShowDialog(Me)
        _frmKPayMyPos.Dispose()
        If resMyPos = Windows.Forms.DialogResult.OK Then
            frmKPayPrint.m_ValoreDaPagare = FormatNumber(nTotale, 2)
            frmKPayPrint.m_CodicePagamento = 3
            frmKPayPrint.m_CodicePagamentoRT = 3
            getPagamentoByXML("mypos")
            frmKPayPrint.m_PosPrint = True
            frmKPayPrint.ShowDialog(Me)
            frmKPayPrint.Dispose()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            pnlCommand.Enabled = True
        End If
        Return True
    End Function
    ''' <summary>
    ''' Pay at the counter first asks for confirmation with the back button hidden. It returns False
    ''' only when that confirmation is declined, and the panel and back button are restored.
    ''' </summary>
    Private Function payOrder(nTotale As Decimal) As Boolean
        Dim blForceAnalog = True
        pnlCommand.Visible = True
        btnBack.Visible = False

        pnlCommand.Enabled = False
        pnlCommand.Refresh()
        'pagamento in cassa
        Dim sMsg As String
        sMsg = getTextLanguage("checkout_conferma_ordine", sMsg)
        If MsgBoxExt(sMsg, False, False, False, Nothing, blForceAnalog, True) <> Windows.Forms.DialogResult.OK Then
            pnlCommand.Enabled = True
            btnBack.Visible = True
            Return False
        End If
        frmKPayPrint.m_ValoreDaPagare = nTotale
        ' The print form is told this is a counter payment. Only its OK result closes the
        ' checkout.
        frmKPayPrint.m_PagaInCassa = True
        Dim resOrder As DialogResult = frmKPayPrint.ShowDialog()
        frmKPayPrint.Dispose()
        If resOrder = Windows.Forms.DialogResult.OK Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            pnlCommand.Enabled = True
            btnBack.Visible = True
        End If
        Return True
    End Function
    ''' <summary>
    ''' The total is recomputed from the table rather than read from the label. It sums quantity
    ''' times price over top-level rows and then subtracts the stored discount.
    ''' </summary>
    Private Sub btnPay_Click(sender As Object, e As EventArgs) Handles btnPay4.Click, btnPay3.Click, btnPay2.Click, btnPay1.Click
        Dim nTotale As Decimal = 0
        pnlCommand.Visible = False
        pnlCommand.Refresh()
        For Each dr As DataRow In m_TableOrder.Rows
            If dr("id_art").ToString <> String.Empty Then
                If Val(dr("id_rif")) = 0 Then
                    nTotale += dr("quantita").ToString * CDbl(dr("prezzo").ToString)
                End If
            End If
        Next

        nTotale = nTotale - Math.Abs(m_Sconto)

        ' A total of zero or less starts no payment and just shows the panel again.
        If nTotale <= 0 Then
            pnlCommand.Visible = True
            Exit Sub
        End If
        ' The chosen key is stored in m_order_pay before the matching payment routine runs.
        m_order_pay = sender.tag.ToString.ToUpper
        If sender.tag.ToString.ToUpper = "CASHMATIC" Then
            payCashmatic(nTotale)
        End If
        If sender.tag.ToString.ToUpper = "VNE" Then
            payVNE(nTotale)
        End If
        If sender.tag.ToString.ToUpper = "DITRON" Then
            payDitron(nTotale)
        End If

        If sender.tag.ToString.ToUpper = "STRIPE" Then
            payStripe(nTotale)
        End If

        If sender.tag.ToString.ToUpper = "INGENICO" Then
            payIngenico(nTotale)
        End If
        If sender.tag.ToString.ToUpper = "MYPOS" Then
            paymyPOS(nTotale)
        End If
        If sender.tag.ToString.ToUpper = "FIDELITYCARD" Then
            payFidelityCard(nTotale)
        End If
        If sender.tag.ToString.ToUpper = "ORDER" Then
            payOrder(nTotale)
        End If

        If sender.tag.ToString.ToUpper = "VIVAWALLET" Then
            payVivaWallet(nTotale)
        End If

        If sender.tag.ToString.ToUpper = "RALVERIX" Then
            payRalveRix(nTotale)
        End If

        ' The panel is shown again after any payment routine returns, even when it has already set
        ' this form's result.
        pnlCommand.Visible = True
        pnlCommand.Refresh()
    End Sub
    Private Sub tTimerClose_Tick(sender As Object, e As EventArgs) Handles tTimerClose.Tick
        Close()
    End Sub

    ''' <summary>
    ''' Centres the filled buttons for one, two or three methods. With four, the designer positions
    ''' are kept. Each computed slot is used once and then set to 0, which marks it as taken for the
    ''' next visible button.
    ''' </summary>
    Private Sub setPositionButton()
        Dim nDifference As Decimal = 0
        Dim nLeft As Decimal = 0
        Dim nRight As Decimal = 0
        Dim nStartEnd As Decimal = 0
        On Error Resume Next
        If nPayCount = 4 Then
            Exit Sub
        End If
        If nPayCount = 1 Then
            ' One button is centred. For example, a form 1080 wide and a button 300 wide give Left
            ' = 390.
            nDifference = (Me.Width - btnPay1.Width) / 2
            If btnPay1.Visible Then
                btnPay1.Left = nDifference
            End If
            If btnPay2.Visible Then
                btnPay2.Left = nDifference
            End If
            If btnPay3.Visible Then
                btnPay3.Left = nDifference
            End If
            If btnPay4.Visible Then
                btnPay4.Left = nDifference
            End If
        End If
        If nPayCount = 2 Then
            ' Two buttons sit 20 pixels to each side of the centre line. With width 1080 and
            ' button 300, the left one goes at 220 and the right one at 560.
            nDifference = (Me.Width / 2) - btnPay1.Width - 20
            nStartEnd = (Me.Width / 2) + 20
            If btnPay1.Visible Then
                btnPay1.Left = nDifference
                nDifference = 0
            End If
            If btnPay2.Visible Then
                If nDifference > 0 Then
                    btnPay2.Left = nDifference
                    nDifference = 0
                Else
                    btnPay2.Left = nStartEnd
                    nStartEnd = 0
                End If
            End If
            If btnPay3.Visible Then
                If nDifference > 0 Then
                    btnPay3.Left = nDifference
                    nDifference = 0
                Else
                    btnPay3.Left = nStartEnd
                    nStartEnd = 0
                End If
            End If
            If btnPay4.Visible Then
                If nDifference > 0 Then
                    btnPay4.Left = nDifference
                    nDifference = 0
                Else
                    btnPay4.Left = nStartEnd
                    nStartEnd = 0
                End If
            End If
        End If
        If nPayCount = 3 Then
            ' Three buttons: the middle one is centred and the others sit one button width plus 20
            ' to each side. With width 1080 and button 300, that gives 70, 390 and 710.
            nStartEnd = (Me.Width / 2) - (btnPay1.Width / 2)
            nDifference = nStartEnd - btnPay1.Width - 20
            nRight = nStartEnd + btnPay1.Width + 20
            If btnPay1.Visible Then
                btnPay1.Left = nDifference
                nDifference = 0
            End If
            If btnPay2.Visible Then
                If nDifference > 0 Then
                    btnPay2.Left = nDifference
                    nDifference = 0
                Else
                    If nStartEnd > 0 Then
                        btnPay2.Left = nStartEnd
                        nStartEnd = 0
                    Else
                        If nRight > 0 Then
                            btnPay2.Left = nRight
                            nRight = 0
                        End If
                    End If
                End If
            End If
            If btnPay3.Visible Then
                If nDifference > 0 Then
                    btnPay3.Left = nDifference
                    nDifference = 0
                Else
                    If nStartEnd > 0 Then
                        btnPay3.Left = nStartEnd
                        nStartEnd = 0
                    Else
                        If nRight > 0 Then
                            btnPay3.Left = nRight
                            nRight = 0
                        End If
                    End If
                End If
            End If
            If btnPay4.Visible Then
                If nDifference > 0 Then
                    btnPay4.Left = nDifference
                    nDifference = 0
                Else
                    If nStartEnd > 0 Then
                        btnPay4.Left = nStartEnd
                        nStartEnd = 0
                    Else
                        If nRight > 0 Then
                            btnPay4.Left = nRight
                            nRight = 0
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub lblTipoOrdine_Click(sender As Object, e As EventArgs) Handles lblTipoOrdine.Click
        ' The order type cannot be changed in table view. Otherwise frmKHomeScelta updates
        ' m_TipoOrdine and the label is rebuilt from it, without the table suffix.
        If m_config_view_tavoli Then
            Exit Sub
        End If
        Dim frm As New frmKHomeScelta
        frm.bolChange = True
        frm.ShowDialog(Me)
        frm.Dispose()
        If m_TipoOrdine = "V" Then
            lblTipoOrdine.Text = "TIPO ORDINE - PORTO VIA"
            getTextLanguage("checkout_tipo_ordine_porta_via", lblTipoOrdine.Text)
        End If
        If m_TipoOrdine = "Q" Then
            lblTipoOrdine.Text = "TIPO ORDINE - MANGIO QUI"
            getTextLanguage("checkout_tipo_ordine_mangio_qui", lblTipoOrdine.Text)
        End If
    End Sub


#Region "scroll Panel with mouse"
    Public Declare Auto Function SetCursorPos Lib "User32.dll" (ByVal X As Integer, ByVal Y As Integer) As Long
    Public Declare Auto Function GetCursorPos Lib "User32.dll" (ByRef lpPoint As Point) As Long
    Declare Sub mouse_event Lib "user32" (ByVal dwFlags As Long, ByVal dx As Long, ByVal dy As Long, ByVal cButtons As Long, ByVal dwExtraInfo As Long)
    Public Const MOUSEEVENTF_LEFTUP = 4
    Public myMouseDepressed As Boolean = False
    Private myMouseDownPoint As Point
    Private myCurrAutoSMouseDown As Point
    ''' <summary>
    ''' The cursor position and the panel's scroll offset are saved when the drag starts. Converting
    ''' Cursor.Position to form coordinates gives the same origin whether the event came from the
    ''' panel or from a card.
    ''' </summary>
    Private Sub flPanel_MouseDown(sender As Object, e As MouseEventArgs) Handles flPanel.MouseDown
        myMouseDownPoint = PointToClient(Cursor.Position)
        myCurrAutoSMouseDown = flPanel.AutoScrollPosition
        myMouseDepressed = True
    End Sub

    Private Sub flPanel_MouseMove(sender As Object, e As MouseEventArgs) Handles flPanel.MouseMove
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            If myMouseDepressed = True Then
                Dim myCurrMPos As Point = PointToClient(Cursor.Position)
                If myMouseDownPoint <> myCurrMPos Then
                    ' The new scroll position is the offset at mouse down plus the distance moved.
                    ' AutoScrollPosition reads as negative values but is set with positive ones,
                    ' hence Math.Abs. For example, a start of −200 and a drag of 100 pixels up
                    ' scrolls to 300.
                    Dim myMovedDiff As Point = myMouseDownPoint - CType(myCurrMPos, Size)
                    Dim myNewP As Point
                    myNewP.X = Math.Abs(myCurrAutoSMouseDown.X) + myMovedDiff.X
                    myNewP.Y = Math.Abs(myCurrAutoSMouseDown.Y) + myMovedDiff.Y
                    flPanel.AutoScrollPosition = myNewP
                End If
            End If

        End If
    End Sub
#End Region

    ''' <summary>
    ''' Disposing a control removes it from its parent's collection, so one For Each pass can skip
    ''' some cards. The method calls itself until the panel has no controls left.
    ''' </summary>
    Private Sub tlpDisposeArticoliControl(Optional bolForceDispose As Boolean = True)
        For Each c As Control In flPanel.Controls
            c.Dispose()
        Next
        If bolForceDispose And flPanel.Controls.Count > 0 Then
            tlpDisposeArticoliControl()
        End If
    End Sub

    ''' <summary>
    ''' The favourites dialog opens only when product data is loaded and at least one product has
    ''' PreferitiTipo above 0. Its OK result rebuilds the cards so any added items appear.
    ''' </summary>
    Private Sub checkPreferiti()
        If m_TableProduct Is Nothing OrElse m_TableProduct.Columns.Count = 0 Then
            Exit Sub
        End If

        Dim myPreferiti() As DataRow = m_TableProduct.Select("PreferitiTipo>0")
        If myPreferiti.Length > 0 Then
            If frmKPreferiti.ShowDialog() = DialogResult.OK Then
                CompilaOrdine()
            End If
            frmKPreferiti.Dispose()
        End If

    End Sub


    Private Sub tTimerPreferiti_Tick(sender As Object, e As EventArgs) Handles tTimerPreferiti.Tick
        ' The timer is switched off before the check so the favourites dialog opens at most once
        ' each time the timer is enabled.
        Me.tTimerPreferiti.Enabled = False
        checkPreferiti()
    End Sub
End Class
