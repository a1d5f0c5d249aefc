' Runs the ordering screen for a set menu. It loads the menu's groups from the database and shows
' one ucScelteMenu tile per group in flPanel. The customer fills each group through
' frmKMenuArticoli, or customises a single item through frmKProduct. Every choice is a row in the
' shared m_TableArticoliGruppo table, keyed by upper-case group and menu id; after each change
' CompilaScelteMenu re-runs the group query and repaints the tiles from that table, matching the
' nth distinct group to the nth panel control. getTotale then folds those rows into the
' m_ResultVarianti* fields, and confirm returns OK only when the count of required groups equals
' the count of required groups holding a choice.
Imports System.Drawing
Imports System.Windows.Forms
''' <summary>
''' Load reads m_Id_Art, m_Articolo, m_Descrizione, m_Prezzo, m_FileImage and m_GuidMenu, and for
''' editing also m_TableOrder_Edit with m_IndexOrder_Edit, so these must be set before the form is
''' shown; results come back through the m_ResultVarianti* fields and the rows left in
''' m_TableArticoliGruppo.
''' </summary>
Public Class frmKMenu

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Aggiungi qualsiasi inizializzazione dopo la chiamata a InitializeComponent().

        '<--- these lines prevent most flickering

        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)

        '<--manual double buffer is set true
    End Sub

    ''' <summary>
    ''' Menu article id: it filters Articoli_Menu_Giorno by Id_rif and every m_TableArticoliGruppo
    ''' lookup by id_rif.
    ''' </summary>
    Public m_Id_Art As Long = 0
    Public m_Articolo As String = String.Empty
    Public m_Descrizione As String = String.Empty
    ''' <summary>
    ''' Menu price shown in lblPrezzo; when an existing order is edited, getAggiornaPrezzoMenu
    ''' lowers it by the summed price of the rebuilt choices.
    ''' </summary>
    Public m_Prezzo As Decimal = 0

    Public m_FileImage As String = String.Empty
    ''' <summary>
    ''' Used with the menu id to pick this menu's rows in m_TableOrder_Edit, and copied into the
    ''' guid_menu of each row this form adds.
    ''' </summary>
    Public m_GuidMenu As String = String.Empty
    ''' <summary>
    ''' When above zero, Load pre-selects this product for the first group through frmKProduct;
    ''' m_first_articolo_select names it and m_first_prezzo_select is the price stored if that
    ''' dialog is cancelled.
    ''' </summary>
    Public m_first_id_select As Integer = 0
    Public m_first_articolo_select As String = String.Empty
    Public m_first_prezzo_select As Decimal = 0
    ''' <summary>
    ''' Upper-case key of the first group the query returns, set once by CompilaMenu and used for
    ''' the pre-selected row.
    ''' </summary>
    Private m_first_gruppo As String = String.Empty

    ''' <summary>
    ''' Set to 0 when the form is cancelled.
    ''' </summary>
    Public m_ResultQuantita As Integer = 1
    ''' <summary>
    ''' Filled by getTotale from m_TableArticoliGruppo: chosen ids and names, each followed by '; ',
    ''' and the summed price of all chosen items.
    ''' </summary>
    Public m_ResultVariantiIds As String = String.Empty
    Public m_ResultVariantiDescrizioni As String = String.Empty
    Public m_ResultVariantiPrezzo As String = String.Empty
    Public m_ResultVariantiImporto As Decimal = 0

    ''' <summary>
    ''' Result of the last group query; isArticoloGruppo searches it, so it must be loaded before
    ''' CompilaScelteMenuOrdine calls that function.
    ''' </summary>
    Public oTableGruppi As New DataTable

    Public m_TableOrder_Edit As New DataTable
    ''' <summary>
    ''' -1 means a new menu. Any other value is an order line being edited, which makes Load rebuild
    ''' choices from m_TableOrder_Edit and stops SelezionaArticolo from moving on by itself.
    ''' </summary>
    Public m_IndexOrder_Edit As Long = -1

    ''' <summary>
    ''' Number of tiles CompilaMenu created; SelezionaArticolo uses it as the bound when moving to
    ''' the next tile.
    ''' </summary>
    Private m_Group_Count As Integer = 0

    ''' <summary>
    ''' Required (non-facoltativo) groups counted by the last refresh.
    ''' </summary>
    Private m_Selection_Group_Count As Integer = 0
    ''' <summary>
    ''' Required groups that held at least one row at the last refresh; confirm is allowed only when
    ''' this equals m_Selection_Group_Count.
    ''' </summary>
    Private m_Selection_Count As Integer = 0

    ''' <summary>
    ''' Drag-to-scroll state, set on mouse down over a tile and read by Articoli_MouseMove.
    ''' </summary>
    Public myMouseDepressed As Boolean = False
    Private myMouseDownPoint As Point
    Private myCurrAutoSMouseDown As Point

    ''' <summary>
    ''' Escape clears the shared choice table before closing, so the caller finds no leftover rows.
    ''' </summary>
    Private Sub frmMenu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            m_TableArticoliGruppo.Rows.Clear()
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Order matters: CompilaMenu must create the tiles before any refresh, because
    ''' CompilaScelteMenu and CompilaScelteMenuOrdine index flPanel.Controls by group number.
    ''' </summary>
    Private Sub frmMenu_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' In accessibility mode the form is placed below the configured top margin and sized to
        ' fill the rest of frmKOrdine.
        If m_accessibilita Then
            Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            Me.Top = m_accessibilita_margin
            Me.Height = frmKOrdine.Height - Me.Top
            Me.Width = frmKOrdine.Width
        End If

        setLanguage()

        Me.BackColor = m_config_app_control_backcolor
        Me.ForeColor = m_config_app_control_forecolor

        lblArticolo.ForeColor = m_config_app_control_forecolor
        lblDescrizione.ForeColor = m_config_app_control_forecolor
        btnAnnulla.ForeColor = m_config_app_control_forecolor

        lblArticolo.Text = m_Articolo.ToUpper
        lblDescrizione.Text = m_Descrizione.ToLower
        lblPrezzo.Text = "€ " & FormatNumber(m_Prezzo, 2)

        ' Image.FromFile holds the file until disposed, so the picture is copied into a new Bitmap
        ' and the original is released by Using; any load error just leaves the picture empty.
        If m_FileImage <> String.Empty Then
            Try
                Using myImage As Image = Image.FromFile(m_FileImage)
                    picImage.BackgroundImage = New Bitmap(myImage)
                End Using
            Catch ex As Exception

            End Try
        End If

        CompilaMenu()

        ' Editing path: CompilaScelteMenuOrdine refills m_TableArticoliGruppo from the saved
        ' order, and getAggiornaPrezzoMenu then subtracts those items' prices from m_Prezzo.
        If m_IndexOrder_Edit > -1 Then
            CompilaScelteMenuOrdine()
            getTotale()

            CompilaScelteMenu()
            getAggiornaPrezzoMenu()
        Else

            ' Refresh paints the new tiles at once, before a modal dialog can open over the form.
            Me.Refresh()

            If flPanel.Controls.Count > 0 Then
                ' With a pre-selected product the first group skips the chooser: frmKProduct
                ' customises it and the outcome becomes the first group's row.
                If m_first_id_select > 0 Then

                    ' If the product is not in m_TableProduct nothing opens and every tile stays
                    ' empty.
                    Dim rows() As DataRow = m_TableProduct.Select("id_sys='" & m_first_id_select & "'")
                    If rows.Length > 0 Then

                        frmKProduct.m_id_art = rows(0).Item("id_sys").ToString
                        frmKProduct.m_id_sca = rows(0).Item("id_sca").ToString
                        frmKProduct.m_id_rif = rows(0).Item("id_cat").ToString
                        frmKProduct.m_Articolo = rows(0).Item("articolo").ToString.ToUpper
                        frmKProduct.m_Descrizione = rows(0).Item("descrizione").ToString.ToUpper
                        frmKProduct.m_TipoArticolo = rows(0).Item("richiedi_quantita").ToString
                        frmKProduct.m_ModificaMenu = True

                        If rows(0).Item("richiedi_quantita") = 1 Then sender.Prezzo = 0
                        ' The product form starts from price 0; whatever m_Prezzo it holds after
                        ' OK is stored as both prezzo and importo of the row.
                        frmKProduct.m_Prezzo = 0

                        frmKProduct.m_FileImage = getImageArticolo(rows(0).Item("id_sys").ToString)

                        If frmKProduct.ShowDialog(Me) = DialogResult.OK Then

                            Dim m_ResultIngredientids As String = frmKProduct.m_ResultIngredientids
                            Dim m_ResultIngredientiDescrizioni As String = frmKProduct.m_ResultIngredientiDescrizioni
                            Dim m_ResultIngredientiImporto As Decimal = frmKProduct.m_ResultIngredientiImporto

                            Dim m_ResultVariantiIds As String = frmKProduct.m_ResultVariantiIds
                            Dim m_ResultVariantiDescrizioni As String = frmKProduct.m_ResultVariantiDescrizioni
                            Dim m_ResultVariantiImporto As Decimal = frmKProduct.m_ResultVariantiImporto

                            ' Quantity 1 and posizione 0 tie this row to the first tile.
                            m_TableArticoliGruppo.Rows.Add(m_first_gruppo, m_Id_Art, m_first_id_select, m_first_articolo_select, frmKProduct.m_Prezzo, 1, frmKProduct.m_Prezzo, m_ResultVariantiIds, m_ResultVariantiDescrizioni, m_ResultVariantiImporto, True, m_ResultIngredientids, m_ResultIngredientiDescrizioni, m_ResultIngredientiImporto, 0, m_GuidMenu)

                            frmKProduct.Dispose()
                            CompilaScelteMenu()
                            ' The first group is already filled, so the customer goes straight to
                            ' the second tile, when the panel has one.
                            If flPanel.Controls.Count > 1 Then SelezionaArticolo(flPanel.Controls.Item(1))
                        Else
                            frmKProduct.Dispose()
                            ' On cancel the product is still added, without variants or
                            ' ingredients, at m_first_prezzo_select.
                            m_TableArticoliGruppo.Rows.Add(m_first_gruppo, m_Id_Art, m_first_id_select, m_first_articolo_select, m_first_prezzo_select, 1, m_first_prezzo_select, String.Empty, String.Empty, String.Empty, True, String.Empty, String.Empty, String.Empty, 0, m_GuidMenu)
                            CompilaScelteMenu()
                            If flPanel.Controls.Count > 1 Then SelezionaArticolo(flPanel.Controls.Item(1))
                        End If

                    End If
                Else
                    ' Without a pre-selection the chooser opens on the first tile straight away.
                    SelezionaArticolo(flPanel.Controls.Item(0))
                End If

            End If
        End If

    End Sub
    Private Sub setLanguage()

        getTextLanguage("product_aggiungi_carrello", btnConferma.Text)
        getTextLanguage("torna_indietro", btnAnnulla.Text)

    End Sub
    ''' <summary>
    ''' Creates one tile per distinct upper-cased Gruppo, in query order, so tile index, Posizione
    ''' and group order match; the later refresh methods depend on that match.
    ''' </summary>
    Private Sub CompilaMenu()

        Dim myGroup As New Collection
        Dim iGroup As Integer = 0

        Dim iSelect As Integer = 0

        m_Selection_Group_Count = 0
        'Recupera gruppi e articoli associati al menu giorno
        Dim mySQL As String = "SELECT Articoli_Menu_Giorno.id_sys, Articoli_Menu_Giorno.id_art, " &
            "  Articoli_Menu_Giorno.Gruppo, Articoli_Menu_Giorno.PrezzoMenu, Articoli_Menu_Giorno.Turno, Articoli_Menu_Giorno.TurnoStampa, Articoli_Menu_Giorno.Facoltativo, Articoli_Menu_Giorno.Nota, " &
            " Categorie.Descrizione AS Sottocategoria, Articoli.Articolo, Articoli.Listino1 AS Prezzo, Articoli_Menu_Giorno.SceltaMin  " &
            " FROM Articoli_Menu_Giorno, Articoli, Categorie WHERE Articoli_Menu_Giorno.id_art=Articoli.id_sys AND Articoli.id_sca=Categorie.id_sys AND Articoli_Menu_Giorno.Id_rif='" & m_Id_Art & "'"
        mySQL += " ORDER BY Articoli_Menu_Giorno.Posizione, Articoli_Menu_Giorno.Gruppo, Articoli.Articolo"

        oTableGruppi = getDataTable(mySQL, "Table", Nothing, True)

        For Each oRow As DataRow In oTableGruppi.Rows

            Dim m_key_gruppo As String = oRow("Gruppo").ToString.ToUpper
            ' The first row of the first group fixes m_first_gruppo once for the form's life.
            If m_first_gruppo = String.Empty Then m_first_gruppo = m_key_gruppo

            ' The query returns one row per article, so a group repeats; only its first row shapes
            ' the tile, including Facoltativo and SceltaMin.
            If Not myGroup.Contains(m_key_gruppo) Then

                myGroup.Add(m_key_gruppo, m_key_gruppo)

                Dim oScelteMenu As New ucScelteMenu
                oScelteMenu.Width = 192
                oScelteMenu.Height = 180
                oScelteMenu.Margin = New Padding(12)
                oScelteMenu.ID = 0
                ' Caption example: the third group, key PRIMI, reads "3) SCEGLI PRIMI".
                oScelteMenu.Articolo = iGroup + 1 & ") SCEGLI " & m_key_gruppo
                oScelteMenu.KEY_Gruppo = m_key_gruppo.Trim.ToUpper
                oScelteMenu.Posizione = iGroup

                ' Optional groups get ScelteMax 0 and are not counted as required. For a required
                ' group SceltaMin "3" gives 3, while an empty value or 0 gives 1.
                If CInt(oRow("Facoltativo")) = 1 Then
                    oScelteMenu.ScelteMax = 0
                Else
                    oScelteMenu.ScelteMax = Val(oRow("SceltaMin").ToString)
                    If oScelteMenu.ScelteMax < 1 Then oScelteMenu.ScelteMax = 1
                    m_Selection_Group_Count += 1
                End If

                AddHandler oScelteMenu.SelectIndexChange, AddressOf EventArticoloSelectIndexChange
                AddHandler oScelteMenu.SelectIndexInfo, AddressOf EventArticoloSelectInfo
                AddHandler oScelteMenu.MouseDown, AddressOf Articoli_MouseDown
                AddHandler oScelteMenu.MouseMove, AddressOf Articoli_MouseMove
                AddHandler oScelteMenu.ItemEdit, AddressOf EventItemEdit

                flPanel.Controls.Add(oScelteMenu)

                iGroup += 1

            End If

        Next

        m_Group_Count = iGroup

        ' Paints any choices already present in m_TableArticoliGruppo onto the new tiles.
        CompilaScelteMenu()

    End Sub
    ''' <summary>
    ''' Repaints each tile from m_TableArticoliGruppo and recounts required groups and chosen
    ''' required groups. It re-runs the group query and takes the nth distinct group as
    ''' flPanel.Controls(n), so the data must still give the same groups in the same order as when
    ''' CompilaMenu built the tiles.
    ''' </summary>
    Private Sub CompilaScelteMenu()

        Dim myGroup As New Collection
        Dim iGroup As Integer = 0
        Dim iSelect As Integer = 0

        m_Selection_Count = 0
        m_Selection_Group_Count = 0

        'Recupera gruppi e articoli associati al menu giorno
        Dim mySQL As String = "SELECT Articoli_Menu_Giorno.id_sys, Articoli_Menu_Giorno.id_art, " &
            "  Articoli_Menu_Giorno.Gruppo, Articoli_Menu_Giorno.PrezzoMenu, Articoli_Menu_Giorno.Turno, Articoli_Menu_Giorno.TurnoStampa, Articoli_Menu_Giorno.Facoltativo, Articoli_Menu_Giorno.Nota, " &
            " Categorie.Descrizione AS Sottocategoria, Articoli.Articolo, Articoli.Listino1 AS Prezzo  " &
            " FROM Articoli_Menu_Giorno, Articoli, Categorie WHERE Articoli_Menu_Giorno.id_art=Articoli.id_sys AND Articoli.id_sca=Categorie.id_sys AND Articoli_Menu_Giorno.Id_rif='" & m_Id_Art & "'"
        mySQL += " ORDER BY Articoli_Menu_Giorno.Posizione, Articoli_Menu_Giorno.Gruppo, Articoli.Articolo"

        oTableGruppi = getDataTable(mySQL, "Table", Nothing, True)
        For Each oRow As DataRow In oTableGruppi.Rows

            Dim m_key_gruppo As String = oRow("Gruppo").ToString.ToUpper

            If Not myGroup.Contains(m_key_gruppo) Then


                myGroup.Add(m_key_gruppo, m_key_gruppo)

                Dim oScelteMenu As ucScelteMenu = flPanel.Controls.Item(iGroup)

                If CInt(oRow("Facoltativo")) = 0 Then m_Selection_Group_Count += 1

                ' Quotes in the group name are doubled for the DataTable filter expression.
                Dim rows() As DataRow = m_TableArticoliGruppo.Select("gruppo='" & m_key_gruppo.Replace("'", "''") & "' AND id_rif=" & m_Id_Art)
                If rows.Length > 0 Then

                    If CInt(oRow("Facoltativo")) = 0 Then m_Selection_Count += 1

                    ' Several items: the tile lists them one per line, sums the non-zero prices
                    ' and hides the picture, stretching the description down to the price label.
                    ' Example: rows 1 X A at 0 and 2 X B at 1.50 show "1 X A" and "2 X B" on two
                    ' lines, with price 1.50.
                    If rows.Length > 1 Then
                        oScelteMenu.SceltaArticolo = String.Empty
                        oScelteMenu.Prezzo = 0

                        oScelteMenu.picImage.Visible = False

                        oScelteMenu.lblDescrizione.Top = oScelteMenu.lblTitolo.Top + oScelteMenu.lblTitolo.Height
                        oScelteMenu.lblDescrizione.Height = oScelteMenu.Height - oScelteMenu.lblDescrizione.Top - oScelteMenu.lblPrezzo.Height

                    End If
                    For iRigaBase As Integer = 0 To rows.Length - 1
                        If rows.Length > 1 Then

                            oScelteMenu.SceltaArticolo &= rows(iRigaBase).Item("quantita").ToString & " X " & rows(iRigaBase).Item("prodotto").ToString & ControlChars.NewLine
                            If CDec(rows(iRigaBase).Item("prezzo").ToString) <> 0 Then
                                oScelteMenu.Prezzo += CDec(rows(iRigaBase).Item("prezzo").ToString)
                            End If

                        Else
                            oScelteMenu.SceltaArticolo = rows(iRigaBase).Item("quantita").ToString & " X " & rows(iRigaBase).Item("prodotto").ToString

                            If CDec(rows(iRigaBase).Item("prezzo").ToString) <> 0 Then
                                oScelteMenu.Prezzo = FormatCurrency(rows(iRigaBase).Item("prezzo").ToString, 2)
                            Else
                                oScelteMenu.Prezzo = 0
                            End If
                            ' myGroup.Count is 1 only while the first distinct group is handled,
                            ' so the edit button can appear only on the first tile.
                            If myGroup.Count = 1 Then
                                oScelteMenu.btnModifica.Visible = True
                            End If

                            oScelteMenu.Image = getImageArticolo(rows(iRigaBase).Item("id_art").ToString)
                        End If

                        ' Any saved variant or ingredient text flags the tile so its info button
                        ' can open EventArticoloSelectInfo.
                        If rows(iRigaBase).Item("varianti_descrizioni").ToString <> "" Or
                            rows(iRigaBase).Item("ingredienti_descrizioni").ToString <> "" Then oScelteMenu.InfoScelta = True

                        ' A positive varianti_importo is added to the tile price: 3.00 plus 0.50
                        ' shows 3.50.
                        If rows(iRigaBase).Item("varianti_importo").ToString <> "" Then
                            If CDec(rows(iRigaBase).Item("varianti_importo").ToString) > 0 Then
                                oScelteMenu.Prezzo = FormatCurrency(CDec(oScelteMenu.Prezzo) + CDec(rows(iRigaBase).Item("varianti_importo").ToString), 2)
                            End If
                        End If

                        oScelteMenu.Selected = True

                    Next

                Else

                    ' A group with no rows is reset to empty and unselected.
                    oScelteMenu.SceltaArticolo = String.Empty
                    oScelteMenu.Prezzo = 0
                    oScelteMenu.Image = String.Empty

                    oScelteMenu.Selected = False

                End If

                iGroup += 1

            End If

        Next

        ' When each required group holds a choice, for example 3 of 3, the confirm button's fill
        ' colour changes; with no required groups it is left as it is.
        If m_Selection_Group_Count > 0 Then
            If m_Selection_Group_Count = m_Selection_Count Then
                btnConferma.FillColor = Color.FromArgb(0, 192, 192)
            End If
        End If

    End Sub
    Private Sub CompilaScelteMenuOrdineKO()

        Dim myRowBase As DataRow = m_TableOrder_Edit.Rows.Item(m_IndexOrder_Edit)

        Dim myGroup As New Collection
        Dim iGroup As Integer = 0
        Dim iSelect As Integer = 0
        Dim iSelectVar As Integer = 0

        Dim iselectQ As Integer = 0
        m_Selection_Count = 0
        m_Selection_Group_Count = 0

        'Recupera gruppi e articoli associati al menu giorno
        Dim mySQL As String = "SELECT Articoli_Menu_Giorno.id_sys, Articoli_Menu_Giorno.id_art, " &
            "  Articoli_Menu_Giorno.Gruppo, Articoli_Menu_Giorno.PrezzoMenu, Articoli_Menu_Giorno.Turno, Articoli_Menu_Giorno.TurnoStampa, Articoli_Menu_Giorno.Facoltativo, Articoli_Menu_Giorno.Nota, " &
            " Categorie.Descrizione AS Sottocategoria, Articoli.Articolo, Articoli.Listino1 AS Prezzo, Articoli_Menu_Giorno.SceltaMin " &
            " FROM Articoli_Menu_Giorno, Articoli, Categorie WHERE Articoli_Menu_Giorno.id_art=Articoli.id_sys AND Articoli.id_sca=Categorie.id_sys AND Articoli_Menu_Giorno.Id_rif='" & m_Id_Art & "'"
        mySQL += " ORDER BY Articoli_Menu_Giorno.Posizione, Articoli_Menu_Giorno.Gruppo, Articoli.Articolo"

        oTableGruppi = getDataTable(mySQL, "Table", Nothing, True)

        For Each oRow As DataRow In oTableGruppi.Rows

            Dim m_key_gruppo As String = oRow("Gruppo").ToString.ToUpper

            If Not myGroup.Contains(m_key_gruppo) Then


                myGroup.Add(m_key_gruppo, m_key_gruppo)
                iselectQ = 0
            End If

            oRow("SceltaMin") = 1

            If CInt(oRow("SceltaMin")) <> iselectQ Then
                Dim oScelteMenu As ucScelteMenu = flPanel.Controls.Item(iGroup)
                If CInt(oRow("Facoltativo")) = 0 Then
                    m_Selection_Group_Count += 1
                End If

                If Not IsNothing(myRowBase) Then
                    If InStr(myRowBase.Item("varianti_ids").ToString, ";") > 0 Then

                        Dim myVarianti_ids() As String = Split(myRowBase.Item("varianti_ids").ToString, ";")
                        Dim myVarianti_descrizioi() As String = Split(myRowBase.Item("varianti_descrizioni").ToString, ";")

                        If myVarianti_descrizioi(iSelectVar).ToString.Trim <> "" Then
                            ''recupero campo data e descrizioni
                            ''per ogni campo
                            Dim myRowArt() As DataRow

                            myRowArt = m_TableOrder_Edit.Select("id_art='" & Val(myVarianti_ids(iSelectVar).ToString.Trim) & "' AND guid_menu='" & m_GuidMenu & "'")
                            If myRowArt.Length > 0 Then
                                Dim mPrezzo As Decimal = CDec(myRowArt(0).Item("importo").ToString)

                                m_TableArticoliGruppo.Rows.Add(m_key_gruppo, m_Id_Art, Val(myVarianti_ids(iSelectVar).ToString.Trim),
                                                   myVarianti_descrizioi(iSelectVar).ToString.Trim, myRowArt(0).Item("prezzo").ToString,
                                                   myRowArt(0).Item("quantita").ToString, myRowArt(0).Item("importo").ToString,
                                                   myRowArt(0).Item("varianti_ids").ToString, myRowArt(0).Item("varianti_descrizioni").ToString, myRowArt(0).Item("varianti_importo").ToString, myRowArt(0).Item("menu_giorno").ToString,
                                                   myRowArt(0).Item("ingredienti_ids").ToString, myRowArt(0).Item("ingredienti_descrizioni").ToString, myRowArt(0).Item("ingredienti_importo").ToString, iGroup, myRowArt(0).Item("guid_menu").ToString)

                                If CInt(oRow("Facoltativo")) = 0 Then m_Selection_Count += 1

                                oScelteMenu.SceltaArticolo = Val(myRowArt(0).Item("quantita").ToString) & " X " & myVarianti_descrizioi(iSelectVar).ToString.Trim
                                oScelteMenu.Prezzo = mPrezzo

                                oScelteMenu.Image = getImageArticolo(Val(myVarianti_ids(iSelectVar).ToString.Trim))

                                oScelteMenu.Selected = True

                                If myRowArt(0).Item("varianti_descrizioni").ToString <> "" Or
                                    myRowArt(0).Item("ingredienti_descrizioni").ToString <> "" Then oScelteMenu.InfoScelta = True

                                iselectQ += myRowArt(0).Item("quantita").ToString

                            End If
                        Else
                            oScelteMenu.SceltaArticolo = String.Empty
                            oScelteMenu.Prezzo = 0
                            oScelteMenu.Image = String.Empty

                            oScelteMenu.Selected = False
                        End If

                        iSelectVar += 1
                    End If
                Else

                    oScelteMenu.SceltaArticolo = String.Empty
                    oScelteMenu.Prezzo = 0
                    oScelteMenu.Image = String.Empty

                    oScelteMenu.Selected = False

                End If

                If CInt(oRow("SceltaMin")) = iselectQ Then
                    iGroup += 1
                End If

            End If

        Next

        If m_Selection_Group_Count > 0 Then
            If m_Selection_Group_Count = m_Selection_Count Then
                btnConferma.FillColor = Color.FromArgb(0, 192, 192)
            End If
        End If

        getTotale()
    End Sub
    ''' <summary>
    ''' Rebuilds m_TableArticoliGruppo from the order being edited. The order row for this menu,
    ''' with id_art equal to the menu id and the same guid, carries the chosen ids and names; each
    ''' id is looked up again in m_TableOrder_Edit to copy its own price, quantity, variants and
    ''' ingredients, and gets posizione equal to its group index.
    ''' </summary>
    Private Sub CompilaScelteMenuOrdine()
        'Legge i dati da m_TableOrderEdit
        Dim myRowsBase() As DataRow = m_TableOrder_Edit.Select(" id_art='" & m_Id_Art & "' AND guid_menu='" & m_GuidMenu & "'")

        Dim myGroup As New Collection
        Dim iGroup As Integer = 0
        Dim iSelect As Integer = 0

        m_Selection_Count = 0
        m_Selection_Group_Count = 0

        'Recupera gruppi e articoli associati al menu giorno
        Dim mySQL As String = "SELECT Articoli_Menu_Giorno.id_sys, Articoli_Menu_Giorno.id_art, " &
            "  Articoli_Menu_Giorno.Gruppo, Articoli_Menu_Giorno.PrezzoMenu, Articoli_Menu_Giorno.Turno, Articoli_Menu_Giorno.TurnoStampa, Articoli_Menu_Giorno.Facoltativo, Articoli_Menu_Giorno.Nota, " &
            " Categorie.Descrizione AS Sottocategoria, Articoli.Articolo, Articoli.Listino1 AS Prezzo, Articoli_Menu_Giorno.SceltaMin " &
            " FROM Articoli_Menu_Giorno, Articoli, Categorie WHERE Articoli_Menu_Giorno.id_art=Articoli.id_sys AND Articoli.id_sca=Categorie.id_sys AND Articoli_Menu_Giorno.Id_rif='" & m_Id_Art & "'"
        mySQL += " ORDER BY Articoli_Menu_Giorno.Posizione, Articoli_Menu_Giorno.Gruppo, Articoli.Articolo"

        oTableGruppi = getDataTable(mySQL, "Table", Nothing, True)

        For Each oRow As DataRow In oTableGruppi.Rows

            Dim m_key_gruppo As String = oRow("Gruppo").ToString.ToUpper

            If Not myGroup.Contains(m_key_gruppo) Then


                myGroup.Add(m_key_gruppo, m_key_gruppo)


                Dim oScelteMenu As ucScelteMenu = flPanel.Controls.Item(iGroup)

                If CInt(oRow("Facoltativo")) = 0 Then m_Selection_Group_Count += 1

                If Not IsNothing(myRowsBase) Then
                    ' Without any ';' the saved list is taken as empty and the tiles keep what
                    ' CompilaScelteMenu last painted.
                    If InStr(myRowsBase(0).Item("varianti_ids").ToString, ";") > 0 Then

                        Dim myVarianti_ids() As String = Split(myRowsBase(0).Item("varianti_ids").ToString, ";")
                        Dim myVarianti_descrizioni() As String = Split(myRowsBase(0).Item("varianti_descrizioni").ToString, ";")

                        ' The saved varianti_ids and varianti_descrizioni lists hold only the
                        ' chosen items, in the posizione order in which getTotale built them.
                        ' Entries are taken in turn while they belong to this group, so a group
                        ' may take several, and a group with none is shown as not chosen.
                        Dim bScelto As Boolean = False
                        ' Example: saved ids "12; 15; " split into "12", " 15" and " ". If 12 and
                        ' 15 both belong to the first group, both are taken there; the trailing
                        ' blank then fails isArticoloGruppo for each later group, so those groups
                        ' show no choice.
                        Do While iSelect < myVarianti_ids.Length AndAlso isArticoloGruppo(m_key_gruppo, myVarianti_ids(iSelect))
                            ''recupero campo data e descrizioni
                            ''per ogni campo
                            Dim myRowArt() As DataRow
                            myRowArt = m_TableOrder_Edit.Select("id_art='" & Val(myVarianti_ids(iSelect).ToString.Trim) & "' AND guid_menu='" & m_GuidMenu & "'")
                            If myRowArt.Length > 0 Then
                                Dim mPrezzo As Decimal = CDec(myRowArt(0).Item("importo").ToString)

                                m_TableArticoliGruppo.Rows.Add(m_key_gruppo, m_Id_Art, Val(myVarianti_ids(iSelect).ToString.Trim),
                                                   myVarianti_descrizioni(iSelect).ToString.Trim, myRowArt(0).Item("prezzo").ToString,
                                                   myRowArt(0).Item("quantita").ToString, myRowArt(0).Item("importo").ToString,
                                                    myRowArt(0).Item("varianti_ids").ToString, myRowArt(0).Item("varianti_descrizioni").ToString, myRowArt(0).Item("varianti_importo").ToString, myRowArt(0).Item("menu_giorno").ToString,
                                                    myRowArt(0).Item("ingredienti_ids").ToString, myRowArt(0).Item("ingredienti_descrizioni").ToString, myRowArt(0).Item("ingredienti_importo").ToString, iGroup, myRowArt(0).Item("guid_menu").ToString)

                                ' bScelto makes a required group count once however many items it
                                ' takes; the tile shows the last item found.
                                If CInt(oRow("Facoltativo")) = 0 And Not bScelto Then m_Selection_Count += 1
                                bScelto = True

                                oScelteMenu.SceltaArticolo = Val(myRowArt(0).Item("quantita").ToString) & " X " & myVarianti_descrizioni(iSelect).ToString.Trim
                                oScelteMenu.Prezzo = mPrezzo

                                oScelteMenu.Image = getImageArticolo(Val(myVarianti_ids(iSelect).ToString.Trim))

                                oScelteMenu.Selected = True

                                If myRowArt(0).Item("varianti_descrizioni").ToString <> "" Or
                                    myRowArt(0).Item("ingredienti_descrizioni").ToString <> "" Then oScelteMenu.InfoScelta = True

                            End If
                            ' The index moves on even when no order row matches the id, so an
                            ' unmatched id is skipped.
                            iSelect += 1
                        Loop
                        If Not bScelto Then
                            oScelteMenu.SceltaArticolo = String.Empty
                            oScelteMenu.Prezzo = 0
                            oScelteMenu.Image = String.Empty

                            oScelteMenu.Selected = False

                        End If
                    End If
                Else

                    oScelteMenu.SceltaArticolo = String.Empty
                    oScelteMenu.Prezzo = 0
                    oScelteMenu.Image = String.Empty

                    oScelteMenu.Selected = False
                End If

                iGroup += 1

            End If

        Next

        If m_Selection_Group_Count > 0 Then
            If m_Selection_Group_Count = m_Selection_Count Then
                btnConferma.FillColor = Color.FromArgb(0, 192, 192)
            End If
        End If

        getTotale()

    End Sub
    ''' <summary>
    ''' A tile click opens the chooser or, for a filled first tile, the product editor.
    ''' </summary>
    Private Sub EventArticoloSelectIndexChange(ByVal sender As ucScelteMenu, ByVal e As EventArgs)
        SelezionaArticolo(sender)
    End Sub

    ''' <summary>
    ''' Shows only the group's first row: ingredient names prefixed "SENZA" and variant names
    ''' prefixed "+", one per line, skipping blanks from the ';' split. Example: quantity 1, product
    ''' A, ingredients "x;" gives "1X A" then "   SENZA x".
    ''' </summary>
    Private Sub EventArticoloSelectInfo(ByVal sender As ucScelteMenu, ByVal e As EventArgs)

        Dim myInfo As New frmInfoArticolo

        Dim oRows() As DataRow = m_TableArticoliGruppo.Select("gruppo='" & sender.KEY_Gruppo.Replace("'", "''") & "' AND id_rif='" & m_Id_Art & "'")
        If oRows.Length > 0 Then

            Dim myDescIngredienti As String() = Split(oRows(0).Item("ingredienti_descrizioni").ToString, ";")
            Dim myDescVarianti As String() = Split(oRows(0).Item("varianti_descrizioni").ToString, ";")

            Dim msg As String = String.Empty
            msg = oRows(0).Item("quantita").ToString & "X " & oRows(0).Item("prodotto").ToString & ControlChars.NewLine
            If myDescIngredienti.Length > 0 Then

                For i As Integer = 0 To myDescIngredienti.Length - 1
                    If myDescIngredienti(i).ToString.Trim <> "" Then
                        msg &= "   SENZA " & myDescIngredienti(i).ToString.Trim & ControlChars.NewLine
                    End If
                Next

            End If
            If myDescVarianti.Length > 0 Then

                For i As Integer = 0 To myDescVarianti.Length - 1
                    If myDescVarianti(i).ToString.Trim <> "" Then
                        msg &= "   + " & myDescVarianti(i).ToString.Trim & ControlChars.NewLine
                    End If
                Next

            End If

            myInfo.m_Title = "Dettaglio Articolo"
            myInfo.m_Message = msg
            myInfo.ShowDialog()
            myInfo.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Opens the chooser for one tile; on OK it repaints tiles, refreshes totals and, for a new
    ''' menu, moves to the next tile if that tile is still empty. The call recurses, so a run of
    ''' empty tiles opens one chooser after another until a filled tile, the last tile or a cancel
    ''' ends it.
    ''' </summary>
    Private Sub SelezionaArticolo(ByRef sender As ucScelteMenu)

        ' The close button is hidden while a dialog is open and shown again afterwards.
        btnClose.Visible = False

        ' Once it holds a choice, the first group opens the product customisation directly instead
        ' of the chooser, except for menu 168.
        If sender.Posizione = 0 And m_Id_Art <> 168 And sender.SceltaArticolo <> String.Empty Then
            EventItemEdit(sender, Nothing)
        Else


            Dim myArticolosceltaAdd As New frmKMenuArticoli
            myArticolosceltaAdd.m_Id_Art = m_Id_Art
            myArticolosceltaAdd.m_key_gruppo = sender.KEY_Gruppo
            myArticolosceltaAdd.m_DescrizioneGruppo = sender.Articolo
            myArticolosceltaAdd.m_Prezzo = m_Prezzo
            myArticolosceltaAdd.m_ScelteMax = sender.ScelteMax
            myArticolosceltaAdd.m_PosizioneGroup = sender.Posizione
            myArticolosceltaAdd.m_GuidMenu = m_GuidMenu

            If myArticolosceltaAdd.ShowDialog(Me) = DialogResult.OK Then

                CompilaScelteMenu()

                ' These three fields are replaced by getTotale just below, which recomputes them
                ' from m_TableArticoliGruppo.
                m_ResultVariantiIds = myArticolosceltaAdd.m_ResultVariantiIds
                m_ResultVariantiDescrizioni = myArticolosceltaAdd.m_ResultVariantiDescrizioni
                m_ResultVariantiImporto = myArticolosceltaAdd.m_ResultVariantiImporto

                getTotale()
                If m_IndexOrder_Edit = -1 Then
                    Dim iPos As Integer = sender.Posizione + 1
                    If iPos < m_Group_Count Then
                        Dim mySceltaMenu As ucScelteMenu = flPanel.Controls.Item(iPos)
                        If mySceltaMenu.SceltaArticolo = String.Empty Then SelezionaArticolo(mySceltaMenu)
                    End If
                End If


            End If

            ' The chooser is disposed whether or not OK was pressed.
            myArticolosceltaAdd.Dispose()
            btnClose.Visible = True
        End If


    End Sub

    Private Sub SelezionaArticoloById(ByRef sender As ucScelteMenu)

        btnClose.Visible = False

        CompilaScelteMenu()


        getTotale()
        If m_IndexOrder_Edit = -1 Then
            Dim iPos As Integer = sender.Posizione + 1
            If iPos < m_Group_Count Then
                Dim mySceltaMenu As ucScelteMenu = flPanel.Controls.Item(iPos)
                If mySceltaMenu.SceltaArticolo = String.Empty Then SelezionaArticolo(mySceltaMenu)
            End If
        End If

        btnClose.Visible = True

    End Sub

    ''' <summary>
    ''' Stores the cursor in form coordinates and the panel's scroll offset, which WinForms reports
    ''' as negative values.
    ''' </summary>
    Private Sub Articoli_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        myMouseDownPoint = Me.PointToClient(Cursor.Position)
        myCurrAutoSMouseDown = flPanel.AutoScrollPosition
        myMouseDepressed = True
    End Sub
    ''' <summary>
    ''' Example: pressed at (100, 300) with offset (0, -200), moved to (100, 250): the difference is
    ''' (0, 50), so the panel scrolls to (0, 250); Math.Abs turns the negative offset into the
    ''' positive value the setter expects.
    ''' </summary>
    Private Sub Articoli_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If (e.Button = System.Windows.Forms.MouseButtons.Left) Then
            If myMouseDepressed Then
                Dim myPoint As Point = Me.PointToClient(Cursor.Position)
                If myMouseDownPoint <> myPoint Then

                    Dim myDiff As Point = myMouseDownPoint - myPoint
                    Dim myNewScroll As New Point()
                    myNewScroll.X = Math.Abs(myCurrAutoSMouseDown.X) + myDiff.X
                    myNewScroll.Y = Math.Abs(myCurrAutoSMouseDown.Y) + myDiff.Y
                    flPanel.AutoScrollPosition = myNewScroll
                End If
            End If
        End If

    End Sub
    Public Const MOUSEEVENTF_LEFTUP As Integer = &H4

    Public Declare Auto Function SetCursorPos Lib "User32.dll" (ByVal X As Integer, ByVal Y As Integer) As Long
    Public Declare Auto Function GetCursorPos Lib "User32.dll" (ByRef lpPoint As Point) As Long
    Public Declare Sub mouse_event Lib "user32" (ByVal dwFlags As Long, ByVal dx As Long, ByVal dy As Long, ByVal cButtons As Long, ByVal dwExtraInfo As Long)

    Private Sub btnPiu_Click(sender As Object, e As EventArgs)
        m_ResultQuantita += 1

    End Sub

    Private Sub btnMeno_Click(sender As Object, e As EventArgs)
        If m_ResultQuantita > 1 Then m_ResultQuantita -= 1

    End Sub
    ''' <summary>
    ''' Setting DialogResult on the modal form closes it; the shared choice table is emptied first
    ''' so no partial menu is returned.
    ''' </summary>
    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs) Handles btnAnnulla.Click, btnClose.Click
        m_ResultQuantita = 0
        m_TableArticoliGruppo.Rows.Clear()
        Me.DialogResult = DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Blocks OK until the count of required groups equals the count of chosen required groups,
    ''' showing a localised message instead.
    ''' </summary>
    Private Sub btnConferma_Click(sender As Object, e As EventArgs) Handles btnConferma.Click
        If m_Selection_Group_Count <> m_Selection_Count Then
            Dim msg As String
            msg = getTextLanguage("menu_esegui_scelte", msg)
            MsgBoxExt(msg, True, True, False, Nothing, False, False)
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK

    End Sub

    ''' <summary>
    ''' Reads the rows through a copy sorted by posizione, so ids and names follow tile order; each
    ''' entry ends with "; ", the format CompilaScelteMenuOrdine splits. Example: rows (id 12, 2.00,
    ''' variants 0.50) and (id 15, 0, no variants) give ids "12; 15; " and total 2.50.
    ''' </summary>
    Private Sub getTotale()
        Dim myTotale As Decimal = 0
        Dim myVariantiIds As String = String.Empty
        Dim myVariantiDescrizioni As String = String.Empty

        Dim myTableTemp As DataTable = OrdinaTabella(m_TableArticoliGruppo, "posizione")
        For Each oRow As DataRow In myTableTemp.Rows
            If oRow("varianti_importo").ToString <> "" Then
                myTotale += (CDec(oRow("prezzo")) + CDec(oRow("varianti_importo")))
            Else
                myTotale += (CDec(oRow("prezzo")))
            End If
            myVariantiIds &= oRow("id_art").ToString & "; "
            myVariantiDescrizioni &= oRow("prodotto").ToString & "; "
        Next
        m_ResultVariantiIds = myVariantiIds
        m_ResultVariantiDescrizioni = myVariantiDescrizioni
        m_ResultVariantiImporto = myTotale

        ' The label keeps showing the menu price m_Prezzo, not the computed sum.
        lblPrezzo.Text = "€ " & FormatNumber(m_Prezzo, 2)

    End Sub

    ''' <summary>
    ''' Sums the chosen items like getTotale and subtracts the sum from the menu price: m_Prezzo
    ''' 10.00 with items worth 2.50 becomes 7.50; a zero sum leaves it unchanged.
    ''' </summary>
    Private Sub getAggiornaPrezzoMenu()
        Dim myTotale As Decimal = 0

        Dim myTableTemp As DataTable = OrdinaTabella(m_TableArticoliGruppo, "posizione")
        For Each oRow As DataRow In myTableTemp.Rows
            If oRow("varianti_importo").ToString <> "" Then
                myTotale += (CDec(oRow("prezzo")) + CDec(oRow("varianti_importo")))
            Else
                myTotale += (CDec(oRow("prezzo")))
            End If
        Next

        If myTotale > 0 Then
            m_Prezzo -= myTotale
            myTotale = 0
        End If

        lblPrezzo.Text = "€ " & FormatNumber(m_Prezzo, 2)

    End Sub

    ''' <summary>
    ''' Sets the sort on the source table's DefaultView, where it stays after the call, and returns
    ''' a new sorted table so callers read rows without touching the source.
    ''' </summary>
    Private Function OrdinaTabella(tabella As DataTable, Campo As String) As DataTable
        With tabella.DefaultView
            .Sort = Campo
            Return .ToTable
        End With
    End Function

    ''' <summary>
    ''' Compares ids with Val, so " 15" matches 15, and compares group names with the already
    ''' upper-cased key; a blank id returns False.
    ''' </summary>
    Private Function isArticoloGruppo(ByVal m_key_gruppo As String, ByVal id_art As String) As Boolean
        If id_art.Trim = "" Then Return False
        For Each oRowGruppo As DataRow In oTableGruppi.Rows
            If oRowGruppo("Gruppo").ToString.ToUpper = m_key_gruppo AndAlso Val(oRowGruppo("id_art").ToString) = Val(id_art.Trim) Then Return True
        Next
        Return False
    End Function

    Private Function getPrezzoArticoloGruppo(ByVal m_key_gruppo As String, ByVal id_art As String) As Decimal
        Dim iGroup As Integer = 0
        Dim mPrezzo As Decimal = 0
        'Recupera gruppi e articoli associati al menu giorno
        Dim mySQL As String = "SELECT Articoli_Menu_Giorno.id_sys, Articoli_Menu_Giorno.id_art, " &
            "  Articoli_Menu_Giorno.Gruppo, Articoli_Menu_Giorno.PrezzoMenu, Articoli_Menu_Giorno.Turno, Articoli_Menu_Giorno.TurnoStampa, Articoli_Menu_Giorno.Facoltativo, Articoli_Menu_Giorno.Nota, " &
            " Categorie.Descrizione AS Sottocategoria, Articoli.Articolo, Articoli.Listino1 AS Prezzo  " &
            " FROM Articoli_Menu_Giorno, Articoli, Categorie WHERE Articoli_Menu_Giorno.id_art=Articoli.id_sys AND Articoli.id_sca=Categorie.id_sys AND Articoli_Menu_Giorno.Id_rif='" & m_Id_Art & "' AND Articoli_Menu_Giorno.Gruppo='" & m_key_gruppo.Replace("'", "''") & "' AND Articoli_Menu_Giorno.id_art='" & id_art.Replace("'", "''") & "'"
        mySQL += " ORDER BY Articoli_Menu_Giorno.Posizione, Articoli_Menu_Giorno.Gruppo, Articoli.Articolo"

        Dim oTableGruppiPrezzo As DataTable = getDataTable(mySQL, "Table", Nothing, True)
        For Each oRowPrezzo As DataRow In oTableGruppiPrezzo.Rows
            mPrezzo = FormatNumber(oRowPrezzo("PrezzoMenu"), 2)
        Next
        Return mPrezzo

    End Function

    ''' <summary>
    ''' Opens frmKProduct for the item chosen in a tile's group. On OK it replaces all of that
    ''' group's rows with one customised row at the tile's posizione, then repaints and retotals. If
    ''' the group has no row the product lookup is made with id 0.
    ''' </summary>
    Private Sub EventItemEdit(ByVal sender As ucScelteMenu, ByVal e As EventArgs)

        Dim id_article As Long = 0

        Dim myRowBase() As DataRow = m_TableArticoliGruppo.Select("gruppo='" & sender.KEY_Gruppo.Replace("'", "''") & "' AND id_rif='" & m_Id_Art & "'")
        If myRowBase.Length > 0 Then

            id_article = myRowBase(0).Item("id_art")


        End If

        'Trova il prodotto relativo alla riga selezionata
        Dim myRow() As DataRow = m_TableProduct.Select("id_sys='" & id_article & "'")
        If myRow.Length > 0 Then

            frmKProduct.m_id_art = myRow(0).Item("id_sys").ToString
            frmKProduct.m_id_sca = myRow(0).Item("id_sca").ToString
            frmKProduct.m_id_rif = myRow(0).Item("id_cat").ToString
            frmKProduct.m_Articolo = myRow(0).Item("articolo").ToString.ToUpper
            frmKProduct.m_Descrizione = myRow(0).Item("descrizione").ToString.ToUpper
            frmKProduct.m_TipoArticolo = myRow(0).Item("richiedi_quantita").ToString
            frmKProduct.m_ModificaMenu = True

            ' richiedi_quantita 1 zeroes the tile price first. Only menu 168 hands the tile price,
            ' say 4.50, to the product form; all others start from 0.
            If myRow(0).Item("richiedi_quantita") = 1 Then sender.Prezzo = 0
            If m_Id_Art = 168 Then
                frmKProduct.m_Prezzo = sender.Prezzo
            Else
                frmKProduct.m_Prezzo = 0
            End If

            frmKProduct.m_FileImage = getImageArticolo(myRow(0).Item("id_sys").ToString)

            If frmKProduct.ShowDialog(Me) = DialogResult.OK Then
                'recupera ingredienti
                Dim m_ResultIngredientids As String = frmKProduct.m_ResultIngredientids
                Dim m_ResultIngredientiDescrizioni As String = frmKProduct.m_ResultIngredientiDescrizioni
                Dim m_ResultIngredientiImporto As Decimal = frmKProduct.m_ResultIngredientiImporto

                'recupra varianti
                Dim m_ResultVariantiIds As String = frmKProduct.m_ResultVariantiIds
                Dim m_ResultVariantiDescrizioni As String = frmKProduct.m_ResultVariantiDescrizioni
                Dim m_ResultVariantiImporto As Decimal = frmKProduct.m_ResultVariantiImporto

                'prima di inserire la riga devo cancarla perchè potrebbe essere già scelta
                'ed errorre dubplicati
                Dim myPosition As Integer = 0

                ' Walks backwards because deleting a row added since the last AcceptChanges
                ' removes it from the collection, which would shift later indices in a forward
                ' loop.
                For iRow As Integer = m_TableArticoliGruppo.Rows.Count - 1 To 0 Step -1

                    If m_TableArticoliGruppo.Rows.Item(iRow).Item(0).ToString.ToUpper = sender.KEY_Gruppo Then
                        m_TableArticoliGruppo.Rows.Item(iRow).Delete()
                        myPosition = iRow
                    End If
                Next

                Dim myRowNew As DataRow = m_TableArticoliGruppo.NewRow
                myRowNew.Item("gruppo") = sender.KEY_Gruppo
                myRowNew.Item("id_rif") = m_Id_Art
                myRowNew.Item("id_art") = id_article
                myRowNew.Item("prodotto") = frmKProduct.m_Articolo
                myRowNew.Item("prezzo") = frmKProduct.m_Prezzo
                ' Quantity is fixed at 1 and importo equals the price the product form returned.
                myRowNew.Item("quantita") = 1
                myRowNew.Item("importo") = frmKProduct.m_Prezzo
                myRowNew.Item("varianti_ids") = m_ResultVariantiIds
                myRowNew.Item("varianti_descrizioni") = m_ResultVariantiDescrizioni
                myRowNew.Item("varianti_importo") = m_ResultVariantiImporto
                myRowNew.Item("menu_giorno") = True

                myRowNew.Item("ingredienti_ids") = m_ResultIngredientids
                myRowNew.Item("ingredienti_descrizioni") = m_ResultIngredientiDescrizioni
                myRowNew.Item("ingredienti_importo") = m_ResultIngredientiImporto
                myRowNew.Item("posizione") = sender.Posizione
                myRowNew.Item("guid_menu") = m_GuidMenu

                ' InsertAt uses the tile position as a row index; getTotale sorts by posizione
                ' anyway, so totals do not depend on where the row lands.
                m_TableArticoliGruppo.Rows.InsertAt(myRowNew, sender.Posizione)

                frmKProduct.Dispose()

                CompilaScelteMenu()
                getTotale()
            Else
                frmKProduct.Dispose()
                getTotale()
            End If

        End If

    End Sub

End Class
