' Lets the operator build a menu item's condiments: it reads the article and its group rules,
' shows variant groups and their variants in two grids, and turns each pick into a removable card
' in flPanelVarianti, while toggle tiles in flPanelIngredienti mark base ingredients as removed.
' Load runs CompilaCondizioni before CompilaGruppi, because the groups come from the rules table
' m_Condizioni when it has rows and from the variant catalogue otherwise. Each add or remove of a
' card updates the free-pick counters, recomputes the totals and rebuilds the variant grid, so
' free pricing and the Max lock follow the new counts. The caller reads the m_Result fields and,
' after confirmation, m_ArticoliSelezionati, which has one row per card.
Imports guna.UI2.WinForms

Public Class frmKMenuCondimenti

    Public m_IdOrdArticolo As Long = 0
    Public m_IdArticolo As Long = 0
    ''' <summary>
    ''' -1 means a new selection; any other value makes Load rebuild the cards and the removed
    ''' ingredients from the m_Result strings below.
    ''' </summary>
    Public m_RowEdit As Integer = -1
    Public m_FileImage As String = String.Empty
    Public m_ResultQuantita As Integer = 1
    ''' <summary>
    ''' The variant result strings hold one entry per card, each followed by "; ", in panel order,
    ''' so the id, description and price at the same position belong together; CompilaSelezione
    ''' splits them back by that position.
    ''' </summary>
    Public m_ResultVariantiIds As String = String.Empty
    Public m_ResultVariantiDescrizioni As String = String.Empty
    Public m_ResultVariantiPrezzo As String = String.Empty
    ''' <summary>
    ''' Sum of all card prices; free cards add 0.
    ''' </summary>
    Public m_ResultVariantiImporto As Decimal = 0
    ''' <summary>
    ''' Ids of removed ingredients, each followed by "; "; CompilaIngredienti matches against this
    ''' text with delimiters on both sides of the id.
    ''' </summary>
    Public m_ResultIngredientids As String = String.Empty
    Public m_ResultIngredientiDescrizioni As String = String.Empty
    ''' <summary>
    ''' Positive sum of the removed ingredients' prices, subtracted from the total.
    ''' </summary>
    Public m_ResultIngredientiImporto As Decimal = 0

    Public m_GuidMenu As String = String.Empty

    'Table di appoggio per la comanda
    'Verra presna in carico dopo la chiusura del form
    'Per trasferimento comanda
    Public m_ArticoliSelezionati As New DataTable

    ''' <summary>
    ''' One row per group rule: BASE is the group name, MIN and MAX come from the article text,
    ''' COUNT holds free picks and COUNT_TOT all picks in that group; the columns are created
    ''' without a type, so values are stored as text.
    ''' </summary>
    Public m_Condizioni As New DataTable

    ''' <summary>
    ''' Listino1 of the article, the base of every total shown.
    ''' </summary>
    Public m_MenuPrezzoIniziale As Decimal = 0
    Public m_MenuPrezzoFinale As Decimal = 0

    Public m_Turno As Integer = 0
    Public m_Posto As Integer = 0

    Private m_MenuPrezzoFisso As Boolean = True
    Private m_MenuPercentuale As Boolean = False

    ''' <summary>
    ''' Group last shown in dgVarianti, so a card removal can rebuild that same grid.
    ''' </summary>
    Private m_GruppoCurrent As String = String.Empty

    Public nTurnoMenuDay As Integer = 1

    Private bolCustom As Boolean = True
    ''' <summary>
    ''' When True, paid variants show Prezzo_Con instead of Prezzo; CompilaGruppi sets it for
    ''' subcategories containing MAX or CALZONI.
    ''' </summary>
    Private nCustomPrezziMax As Boolean = False

    ''' <summary>
    ''' Free-pick limits used only when m_Condizioni is empty: SALSE groups are checked against the
    ''' first, all other groups against the second; CompilaGruppi replaces the defaults of 3 with
    ''' the article's values.
    ''' </summary>
    Private nCustomSalseLimit As Integer = 3
    Private nCustomCondimentiLimit As Integer = 3

    ''' <summary>
    ''' Number of free cards currently chosen per kind, raised when a free card is added and lowered
    ''' when a card priced "0" is removed.
    ''' </summary>
    Private nCustomSalseCount As Integer = 0
    Private nCustomCondimentiCount As Integer = 0

    ''' <summary>
    ''' Size given to each card placed in flPanelVarianti.
    ''' </summary>
    Private m_card_width As Integer = 315
    Private m_card_height As Integer = 75


    Private Sub frmMenuGiornoCondimenti_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Setting DialogResult on a modal form closes it.
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub frm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' The static flag keeps this grid setup to the first activation, so coming back to the
        ' form does not redo it.
        Static resized As Boolean = False
        If resized = False Then
            dgGruppi.ColumnHeadersHeight = 50
            dgGruppi.RowTemplate.Height = 50
            dgVarianti.ColumnHeadersHeight = 50
            dgVarianti.RowTemplate.Height = 50
            dgGruppi.ReadOnly = True
            dgVarianti.ReadOnly = True
            resized = True
        End If
    End Sub

    Private Sub frmArticoliMenuGiorno_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        setLanguage()

        If m_IdOrdArticolo = 0 And nTurnoMenuDay > 1 Then
            btnElimina.Visible = True
        End If

        lblCount.Text = String.Empty
        ' Rules must exist before CompilaGruppi, which lists its groups from them when there are
        ' any.
        CompilaCondizioni()

        CompilaGruppi()
        CompilaIngredienti()

        ' The first group is preselected so its variants appear without a click.
        If dgGruppi.Rows.Count > 0 Then
            dgGruppi.Rows(0).Selected = True
            CompilaVarianti(dgGruppi("Gruppo", 0).Value)
        End If

        m_MenuPrezzoFinale = 0

        If m_IdOrdArticolo = 0 Then
            btnElimina.Visible = False
        End If

        ' When editing, cards are rebuilt only after both grids exist, since CompilaSelezione
        ' calls CompilaVarianti for each restored card.
        If m_RowEdit = -1 Then
        Else
            Me.Refresh()
            CompilaSelezione()
        End If

    End Sub

    Private Sub setLanguage()

    End Sub

    Private Sub CompilaCondizioni()

        Dim sText As String = String.Empty
        Dim sAllergeni As String = String.Empty

        m_Condizioni = New DataTable
        m_Condizioni.Columns.Add("BASE")
        m_Condizioni.Columns.Add("MIN")
        m_Condizioni.Columns.Add("MAX")
        m_Condizioni.Columns.Add("COUNT")
        m_Condizioni.Columns.Add("COUNT_TOT")

        ' The rules come from the Allergeni column of the article's row in m_TableProduct; with no
        ' row the text stays empty and no rule is added.
        Dim SelRow() As DataRow = m_TableProduct.Select("id_sys=" & m_IdArticolo)
        If SelRow.Length > 0 Then
            sAllergeni = SelRow(0)("Allergeni").ToString
        End If

        Dim AllergeniRow() As String = sAllergeni.Split(vbCrLf)

        Dim i As Integer = 0
        Dim c As Integer = 0

        For i = 0 To AllergeniRow.Length - 1
            Dim AllergeniArray() As String = AllergeniRow(i).ToString.Split(",")
            ' Only lines with exactly three comma fields become rules; for example "SALSE,1,2"
            ' gives BASE SALSE, MIN 1, MAX 2 and adds "SALSE x1 | " to the label, while a blank
            ' line or "SALSE,1" is ignored.
            If AllergeniArray.Length = 3 Then
                ' Removing vbLf strips any line-feed left at the start of the name by the line
                ' split; both counters start at 0.
                m_Condizioni.Rows.Add(New Object() {AllergeniArray(0).ToString.Replace(vbLf, String.Empty), AllergeniArray(1).ToString, AllergeniArray(2).ToString, 0, 0})
                sText += AllergeniArray(0).ToString.Replace(vbLf, String.Empty) & " x" & AllergeniArray(1).ToString & " | "
            End If
        Next

        lblCount.Text = sText

    End Sub

    Private Sub CompilaIngredienti()

        ' Each ingredient row linked to the article through id_rif becomes one toggle tile.
        Dim SelRow() As DataRow = m_TableIngredienti.Select("id_rif=" & m_IdArticolo)
        Dim Cnt As Integer = 0

        SetControlDoubleBuffered(flPanelIngredienti)

        For i = 0 To SelRow.Length - 1

            Dim ucProdotto As New ucProdotti
            ucProdotto.Width = 188
            ucProdotto.Height = 50
            ucProdotto.pnlControl.BorderRadius = 8

            ucProdotto.Padding = New Padding(2)
            ucProdotto.ID = SelRow(i)("id_sys").ToString
            ucProdotto.Articolo = SelRow(i)("Articolo").ToString.ToUpper
            ' Prezzo_Meno is stored as a positive amount, so -0.50 becomes 0.50, because
            ' getTotaleIngredienti subtracts it.
            ucProdotto.Prezzo = Math.Abs(CDec(SelRow(i)("Prezzo_Meno").ToString))

            ucProdotto.lblArticolo.Top = 0
            ucProdotto.lblArticolo.Height = ucProdotto.Height
            ucProdotto.picImage.Visible = False
            ucProdotto.lblPrezzo.Visible = False

            ucProdotto.Edit = False
            ' Selected True means the ingredient stays in the dish; only unselected tiles are
            ' counted as removed.
            ucProdotto.Selected = True

            ucProdotto.BackColor = Color.White
            ucProdotto.ForeColor = Color.Black

            AddHandler ucProdotto.SelectIndexChange, AddressOf EventIngredientiSelectIndexChange
            Me.flPanelIngredienti.Controls.Add(ucProdotto)

            If m_RowEdit = -1 Then
            Else
                ' Padding both sides with "; " avoids partial matches: from "12; 7; " the text ";
                ' 12; 7; " contains "; 7;" but not "; 17;".
                If ("; " & m_ResultIngredientids).Contains("; " & SelRow(i)("id_sys").ToString & ";") Then
                    ucProdotto.Selected = False
                    ucProdotto.ForeColor = Color.FromArgb(192, 0, 0)
                    ucProdotto.lblArticolo.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, FontStyle.Strikeout)
                    ucProdotto.lblArticolo.ForeColor = Color.FromArgb(192, 0, 0)
                End If
            End If

            Cnt += 1
        Next

        ' With no ingredients the panel is hidden, and the variant panel and both grids move up
        ' into its place and grow by 215 pixels.
        If Cnt > 0 Then
            lblIngredienti.Visible = True
        Else
            lblIngredienti.Visible = False
            flPanelIngredienti.Visible = False
            lblMenuScelta.Top = lblIngredienti.Top
            flPanelVarianti.Top = flPanelIngredienti.Top
            flPanelVarianti.Height += 215
            dgVarianti.Top = flPanelVarianti.Top
            dgVarianti.Height = flPanelVarianti.Height
            dgGruppi.Top = flPanelVarianti.Top
            dgGruppi.Height = flPanelVarianti.Height
        End If

    End Sub

    Private Sub EventIngredientiSelectIndexChange(sender As ucProdotti, e As EventArgs)
        ' Each click flips the tile; unselected means removed, shown struck out in red, and the
        ' totals are recomputed at once.
        sender.Selected = Not sender.Selected
        If sender.Selected = False Then
            sender.lblArticolo.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, FontStyle.Strikeout)
            sender.lblArticolo.ForeColor = Color.FromArgb(192, 0, 0)
        Else
            sender.lblArticolo.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, FontStyle.Bold)
            sender.lblArticolo.ForeColor = Color.Black
        End If
        getTotaleIngredienti()
    End Sub

    Private Sub CompilaSelezione()

        Dim i As Integer = 0

        SetControlDoubleBuffered(flPanelVarianti)

        ' The strings are split on ";", so each entry after the first keeps a leading space and
        ' the trailing separator leaves a final blank entry; Trim cleans the price and the
        ' IsNumeric check below skips the blank id.
        Dim arrID() As String = Split(m_ResultVariantiIds, ";")
        Dim arrDescrizione() As String = Split(m_ResultVariantiDescrizioni, ";")
        Dim arrPrezzi() As String = Split(m_ResultVariantiPrezzo, ";")

        For i = 0 To arrID.Length - 1

            Dim id As String = arrID(i)
            Dim sVariante As String = arrDescrizione(i)
            Dim sPrezzo As String = arrPrezzi(i).Trim

            ' Val reads a blank or non-numeric id as 0, so the Select always runs; a card is built
            ' only when the id is numeric and found in m_TableVariant.
            Dim dr() As DataRow = m_TableVariant.Select("id_sys=" & Val(id))
            If IsNumeric(id) And dr.Length > 0 Then

                Dim sGruppo As String = dr(0)("Gruppo").ToString

                Dim ucArticolo As New ucCassaArticoli

                ucArticolo.Margin = New Padding(8)
                ucArticolo.Visible = True
                ucArticolo.Width = m_card_width
                ucArticolo.Height = m_card_height

                ucArticolo.BackColor = Color.WhiteSmoke
                ucArticolo.articolo_selection = 1
                ucArticolo.articolo_read_only = False

                ucArticolo.articolo_id = id
                ucArticolo.articolo_name = sVariante
                ucArticolo.articolo_gruppo = sGruppo

                ' A stored price of 0 is the free marker; such cards get price 0 and the free
                ' label.
                If sPrezzo = "0" Then
                    sPrezzo = "GRATIS"
                End If
                If sPrezzo.ToUpper = "GRATIS" Then
                    ucArticolo.articolo_lable_gratis = True
                    ucArticolo.articolo_price = 0
                Else
                    ucArticolo.articolo_price = sPrezzo
                End If
                AddHandler ucArticolo.articolo_remove, New EventHandler(AddressOf EventArticoloRemove)
                SetControlDoubleBuffered(ucArticolo)

                Me.flPanelVarianti.Controls.Add(ucArticolo)

                ' Replays the same counter updates as a click in dgVarianti, so free counts and
                ' rule counts match the rebuilt cards; one free SALSE card raises
                ' nCustomSalseCount and the SALSE rule's COUNT and COUNT_TOT by 1 each.
                If bolCustom Then
                    If sGruppo.ToUpper.Contains("SALSE") Then
                        If sPrezzo.ToUpper = "GRATIS" Then
                            nCustomSalseCount += 1
                        End If
                    Else
                        If sPrezzo.ToUpper = "GRATIS" Then
                            nCustomCondimentiCount += 1
                        End If
                    End If

                    Dim SelRow() As DataRow = m_Condizioni.Select("Base='" & sGruppo.ToUpper.Replace("'", "''") & "'")
                    If SelRow.Length > 0 Then

                        If Not IsNumeric(SelRow(0)("Count")) Then
                            SelRow(0)("Count") = 0
                        End If
                        If sPrezzo.ToUpper = "GRATIS" Then
                            SelRow(0)("Count") += 1
                        End If
                        SelRow(0)("Count_Tot") += 1
                    End If
                    getTotaleVarianti()
                    If m_Condizioni.Rows.Count = 0 And (nCustomSalseCount > 0 Or nCustomCondimentiCount > 0) Then
                        lblCount.Text = "Gratis - Salse: " & nCustomSalseCount & " - Condimenti: " & nCustomCondimentiCount
                    End If
                    ' The grid is rebuilt for each restored card's group, so it ends up showing
                    ' the last restored group.
                    CompilaVarianti(sGruppo)
                End If
            End If

        Next

    End Sub

    Private Sub CompilaGruppi()

        Dim dt As New DataTable
        Dim sCantina As String = String.Empty

        SetControlDoubleBuffered(dgGruppi)

        dgGruppi.Rows.Clear()

        ' Header, base price, price mode and free limits all come from this one Articoli row; with
        ' no row they keep their defaults.
        dt = getDataTable("SELECT *  FROM Articoli WHERE Articoli.id_sys='" & m_IdArticolo & "'", "Table", Nothing, True)
        If dt.Rows.Count > 0 Then
            lblArticolo.Text = dt.Rows(0)("Articolo").ToString.ToUpper
            lblDescrizione.Text = dt.Rows(0)("Descrizione").ToString
            m_MenuPrezzoIniziale = CDec(dt.Rows(0)("Listino1"))
            lblPrezzo.Text = FormatCurrency(m_MenuPrezzoIniziale, 2)
            If bolCustom Then
                ' A subcategory name containing MAX or CALZONI switches paid variants to
                ' Prezzo_Con.
                Dim sSottoCategoria As String = getSottoCategoriaArticoli(CInt(dt.Rows(0)("id_sys"))).ToUpper
                If sSottoCategoria.Contains("MAX") Then
                    nCustomPrezziMax = True
                End If
                If sSottoCategoria.Contains("CALZONI") Then
                    nCustomPrezziMax = True
                End If
            End If

            ' YouCanEatCountPranzo sets the SALSE limit and YouCanEatCount the limit for other
            ' groups, each only when numeric.
            If IsNumeric(dt.Rows(0)("YouCanEatCountPranzo")) Then
                nCustomSalseLimit = dt.Rows(0)("YouCanEatCountPranzo")
            End If
            If IsNumeric(dt.Rows(0)("YouCanEatCount")) Then
                nCustomCondimentiLimit = dt.Rows(0)("YouCanEatCount")
            End If

            If m_FileImage <> String.Empty Then
                Try
                    ' The image is copied into a new Bitmap inside Using so the file is let go
                    ' once read; a load error leaves the picture as it was.
                    Using myImage As Image = System.Drawing.Image.FromFile(m_FileImage)
                        picImage.BackgroundImage = New Bitmap(myImage)
                    End Using
                Catch ex As Exception
                End Try
            End If

            ' Cantina, upper-cased, acts as a filter list for the catalogue groups below.
            sCantina = dt.Rows(0)("Cantina").ToString.ToUpper
        End If

        ' With rules, each named rule group is listed; otherwise the active groups of category 0
        ' other than "Nessuno".
        If m_Condizioni.Rows.Count > 0 Then
            For Each r As DataRow In m_Condizioni.Rows
                If r("Base").ToString <> String.Empty Then
                    dgGruppi.Rows.Add(r("Base").ToString.ToUpper, r("Base").ToString.ToUpper)
                End If
            Next
        Else

            dt = getDataTable("SELECT Categorie_Varianti.Gruppo " &
                        " FROM Categorie_Varianti " &
                        " WHERE (Stato='1' OR Stato IS NULL) " &
                        " AND (id_cat=0) " &
                        " AND (gruppo<>'Nessuno') " &
                        " GROUP BY Categorie_Varianti.Gruppo", "Table", Nothing, True)
            For Each r As DataRow In dt.Rows
                If r("Gruppo").ToString <> String.Empty Then
                    If sCantina = String.Empty Then
                        dgGruppi.Rows.Add(r("Gruppo").ToString.ToUpper, r("Gruppo").ToString.ToUpper)
                    Else
                        ' A substring match: with Cantina "SALSE, CONDIMENTI" a group "SALSE" is
                        ' listed and "BIBITE" is not.
                        If sCantina.Contains(r("Gruppo").ToString.ToUpper) Then
                            dgGruppi.Rows.Add(r("Gruppo").ToString.ToUpper, r("Gruppo").ToString.ToUpper)
                        End If
                    End If
                End If
            Next
        End If
        dgGruppi.ClearSelection()

        dt.Dispose()

    End Sub

    Private Sub CompilaVarianti(ByVal sGruppo As String)

        Dim dt As New DataTable
        Dim sPrezzo As String = String.Empty

        Dim sDisableMax As Boolean = False
        Dim sDisableMin As Boolean = False

        SetControlDoubleBuffered(dgVarianti)

        m_GruppoCurrent = sGruppo

        dgVarianti.Rows.Clear()
        ' The grid is enabled first; only the Max check below can disable it again.
        dgVarianti.Enabled = True

        Dim sr() As DataRow = m_Condizioni.Select("Base='" & sGruppo.ToString.Replace("'", "''") & "'")
        If sr.Length > 0 Then
            ' Min not yet met means variants are offered free; with MIN 1 and COUNT 0 they show
            ' "Gratis", and after one free pick COUNT is 1 and prices return.
            If (Val(sr(0)("Min").ToString) > 0 And Val(sr(0)("Count").ToString) < Val(sr(0)("Min").ToString)) Then
                sDisableMin = True
            End If
            ' Max reached by free picks or by all picks locks the grid; with MAX 2 and COUNT_TOT 2
            ' it is locked even if only one pick was free.
            If (Val(sr(0)("Max").ToString) > 0 And Val(sr(0)("Count").ToString) >= Val(sr(0)("Max").ToString)) Then
                sDisableMax = True
            End If
            If (Val(sr(0)("Max").ToString) > 0 And Val(sr(0)("Count_tot").ToString) >= Val(sr(0)("Max").ToString)) Then
                sDisableMax = True
            End If
        End If

        dt = getDataTable("SELECT * FROM Categorie_Varianti WHERE (Stato=1 OR Stato IS NULL) AND Categorie_Varianti.Gruppo='" & sGruppo.Replace("'", "''") & "'", "Table", Nothing, True)
        For Each r As DataRow In dt.Rows
            ' The price text starts from Prezzo: 0 gives "Gratis", above 0 a "+" and a currency
            ' amount, taken from Prezzo_Con in MAX mode.
            If r("Prezzo").ToString = 0 Then
                sPrezzo = "Gratis"
            End If
            If r("Prezzo").ToString > 0 Then
                If nCustomPrezziMax Then
                    sPrezzo = "+" & FormatCurrency(r("Prezzo_Con").ToString, 2)
                Else
                    sPrezzo = "+" & FormatCurrency(r("Prezzo").ToString, 2)
                End If
            End If
            If r("menu_gratis") Is Nothing Then
                r("menu_gratis") = 0
            End If
            If bolCustom Then
                ' Without rules, rows flagged menu_gratis = 1 are free while that kind's counter
                ' is below its limit; with a SALSE limit of 3, two free picks still leave them
                ' free, three show the price.
                If m_Condizioni.Rows.Count = 0 Then
                    If Val(r("menu_gratis").ToString) = 1 Then
                        If sGruppo.ToUpper.Contains("SALSE") And nCustomSalseLimit > 0 And nCustomSalseCount < nCustomSalseLimit Then
                            sPrezzo = "Gratis"
                        End If
                        If Not sGruppo.ToUpper.Contains("SALSE") And nCustomCondimentiLimit > 0 And nCustomCondimentiCount < nCustomCondimentiLimit Then
                            sPrezzo = "Gratis"
                        End If
                    End If
                Else
                    ' With rules, a positive Prezzo_Meno replaces the free label set by the Min
                    ' check.
                    If sDisableMin Then
                        sPrezzo = "Gratis"
                    End If
                    If r("Prezzo_Meno").ToString > 0 Then
                        sPrezzo = "+" & FormatCurrency(r("Prezzo_Meno").ToString, 2)
                    End If
                End If
            End If
            ' Cells hold id, group, description and the price text that dgVarianti_CellClick later
            ' reads back.
            Dim rr As Integer = dgVarianti.Rows.Add(New Object() {r("id_sys").ToString, r("Gruppo").ToString, r("Descrizione").ToString, sPrezzo})
            ' Disabling the grid blocks clicks on all its rows; the silver colour marks them as
            ' locked.
            If sDisableMax Then
                dgVarianti.Enabled = False
                dgVarianti.Rows(rr).DefaultCellStyle.ForeColor = Color.Silver
            End If
        Next

        dgVarianti.ClearSelection()

    End Sub

    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs)
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub getTotaleIngredienti()
        Dim Importo As Decimal = 0
        Dim ProdottiIds As String = String.Empty
        Dim ProdottiDescrizioni As String = String.Empty
        Dim i As Integer = 0

        ' Only unselected tiles count as removed; their prices are summed and their ids and names
        ' joined with "; " after each.
        For i = 0 To flPanelIngredienti.Controls.Count - 1
            Dim Ctr As ucProdotti = flPanelIngredienti.Controls(i)
            If Ctr.Selected = False Then
                Importo += Ctr.Prezzo
                ProdottiIds += Ctr.ID & "; "
                ProdottiDescrizioni += Ctr.Articolo & "; "
            End If
        Next

        m_ResultIngredientids = ProdottiIds
        m_ResultIngredientiDescrizioni = ProdottiDescrizioni
        m_ResultIngredientiImporto = Importo

        ' Label shows quantity × (base + variants − removed), e.g. 1 × (8.00 + 1.50 − 0.50) = €
        ' 9.00.
        lblPrezzo.Text = "€ " & FormatNumber((m_ResultQuantita * ((m_MenuPrezzoIniziale + m_ResultVariantiImporto) - m_ResultIngredientiImporto)), 2)

    End Sub
    Private Sub getTotaleVarianti()

        Dim Importo As Decimal = 0
        Dim VariantiIds As String = String.Empty
        Dim VariantiDesc As String = String.Empty
        Dim VariantiPrezzo As String = String.Empty
        Dim i As Integer = 0

        ' Every card counts, free ones adding 0; ids, names and prices are joined with "; " after
        ' each in panel order, the format CompilaSelezione reads back.
        For i = 0 To flPanelVarianti.Controls.Count - 1
            Dim Ctr As ucCassaArticoli = flPanelVarianti.Controls(i)
            VariantiIds += Ctr.articolo_id & "; "
            VariantiDesc += Ctr.articolo_name & "; "
            VariantiPrezzo += Ctr.articolo_price & "; "
            Importo += Ctr.articolo_price
        Next

        m_ResultVariantiIds = VariantiIds
        m_ResultVariantiDescrizioni = VariantiDesc
        m_ResultVariantiPrezzo = VariantiPrezzo
        m_ResultVariantiImporto = Importo

        ' Same formula as getTotaleIngredienti, so whichever runs last leaves the label matching
        ' both sums.
        lblPrezzo.Text = "€ " & FormatNumber((m_ResultQuantita * ((m_MenuPrezzoIniziale + m_ResultVariantiImporto) - m_ResultIngredientiImporto)), 2)

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnConferma.Click

        Dim i As Integer = 0
        Dim sDescrizione As String = String.Empty
        Dim sVariantID As Integer = 0
        Dim Importo As Decimal = 0
        Dim ImportoArticoli As Decimal = 0

        ' The table is recreated here, so each confirmation starts from an empty result.
        m_ArticoliSelezionati = New DataTable
        m_ArticoliSelezionati.Columns.Add("id_row_index")
        m_ArticoliSelezionati.Columns.Add("id_db_sys")
        m_ArticoliSelezionati.Columns.Add("id_art")
        m_ArticoliSelezionati.Columns.Add("Descrizione")
        m_ArticoliSelezionati.Columns.Add("Prezzo")
        m_ArticoliSelezionati.Columns.Add("Maggiorazione")
        m_ArticoliSelezionati.Columns.Add("Turno")
        m_ArticoliSelezionati.Columns.Add("Posto")
        m_ArticoliSelezionati.Columns.Add("NoteMonitor")
        m_ArticoliSelezionati.Columns.Add("Peso")
        m_ArticoliSelezionati.Columns.Add("Quantita")
        m_ArticoliSelezionati.Clear()

        ' Quantity is fixed at 1 on confirmation.
        m_ResultQuantita = 1
        If m_ResultQuantita <= 0 Then
            m_ResultQuantita = 1
        End If

        m_GuidMenu = "MENUCONDIMENTI"

        ' Each card becomes one row linked to the order row id, with id_art -1, the name prefixed
        ' by "+ ", Prezzo 0, the card price as Maggiorazione, turn "1T", seat "1" and quantity 1.
        For i = 0 To Me.flPanelVarianti.Controls.Count - 1
            Dim Ctr As ucCassaArticoli = flPanelVarianti.Controls(i)
            m_ArticoliSelezionati.Rows.Add(New Object() {0, m_IdOrdArticolo, -1, "+ " & Ctr.articolo_name, 0, Ctr.articolo_price, "1T", "1", "", "", 1})
            ImportoArticoli += Ctr.articolo_price
        Next

        m_MenuPrezzoFinale = m_MenuPrezzoIniziale


        ' Final label is base price plus variants minus removed ingredients, without the quantity
        ' factor.
        lblPrezzo.Text = FormatCurrency(m_MenuPrezzoFinale + m_ResultVariantiImporto - Math.Abs(m_ResultIngredientiImporto), 2)

        If m_ArticoliSelezionati.Rows.Count < 0 Then
            frmMsgBox.lblText.Text = "Attenzione, controllare la selezione dei prodotti!"
            frmMsgBox.ShowDialog()
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub CalcolaTotale()
        Dim i As Integer = 0
        Dim Totale As Decimal = 0
        For i = 0 To dgGruppi.RowCount - 1
            If dgGruppi("MeneSelezione", i).Value Then
                Totale += CDec(dgGruppi("MenuPrezzo", i).Value)
            End If
        Next
        lblPrezzo.Text = FormatCurrency(Totale, 2)
    End Sub

    Private Sub dgGruppi_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgGruppi.CellClick
        ' Header clicks arrive with RowIndex -1 and are ignored.
        If e.RowIndex < 0 Then Exit Sub
        CompilaVarianti(dgGruppi("Gruppo", e.RowIndex).Value)
    End Sub

    Private Sub dgVarianti_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgVarianti.CellClick

        If e.RowIndex < 0 Then Exit Sub

        ' Each click adds a new card, so the same variant can be picked more than once.
        Dim ucArticolo As New ucCassaArticoli

        ucArticolo.Margin = New Padding(8)
        ucArticolo.Visible = True
        ucArticolo.Width = m_card_width
        ucArticolo.Height = m_card_height

        ucArticolo.BackColor = Color.WhiteSmoke
        ucArticolo.articolo_selection = 1
        ucArticolo.articolo_read_only = False

        ucArticolo.articolo_id = dgVarianti("VarinateID", e.RowIndex).Value
        ucArticolo.articolo_name = dgVarianti("Variante", e.RowIndex).Value
        ucArticolo.articolo_gruppo = dgVarianti("VarGruppo", e.RowIndex).Value

        ' A Prezzo cell that reads as numeric becomes the card price; any other text, such as
        ' "Gratis", gives a free card with price 0.
        If IsNumeric(dgVarianti("Prezzo", e.RowIndex).Value) Then
            ucArticolo.articolo_price = dgVarianti("Prezzo", e.RowIndex).Value
        Else
            ucArticolo.articolo_lable_gratis = True
            ucArticolo.articolo_price = 0
        End If
        AddHandler ucArticolo.articolo_remove, New EventHandler(AddressOf EventArticoloRemove)

        Me.flPanelVarianti.Controls.Add(ucArticolo)

        ' Counters change before the totals and the grid rebuild, so the rebuilt grid sees the new
        ' COUNT and COUNT_TOT.
        If bolCustom Then
            If dgVarianti("VarGruppo", e.RowIndex).Value.ToString.ToUpper.Contains("SALSE") Then
                If dgVarianti("Prezzo", e.RowIndex).Value.ToString.ToUpper = "GRATIS" Then
                    nCustomSalseCount += 1
                End If
            Else
                If dgVarianti("Prezzo", e.RowIndex).Value.ToString.ToUpper = "GRATIS" Then
                    nCustomCondimentiCount += 1
                End If
            End If

            ' Blank counters are set to 0 before the increment; a free pick raises COUNT and every
            ' pick raises COUNT_TOT.
            Dim SelRow() As DataRow = m_Condizioni.Select("Base='" & dgVarianti("VarGruppo", e.RowIndex).Value.ToString.Replace("'", "''") & "'")
            If SelRow.Length > 0 Then
                If Not IsNumeric(SelRow(0)("Count")) Then
                    SelRow(0)("Count") = 0
                End If
                If Not IsNumeric(SelRow(0)("Count_Tot")) Then
                    SelRow(0)("Count_Tot") = 0
                End If
                If dgVarianti("Prezzo", e.RowIndex).Value.ToString.ToUpper = "GRATIS" Then
                    SelRow(0)("Count") += 1
                End If
                SelRow(0)("Count_Tot") += 1
            End If
            getTotaleVarianti()

            If m_Condizioni.Rows.Count = 0 And (nCustomSalseCount > 0 Or nCustomCondimentiCount > 0) Then
                lblCount.Text = "Gratis - Salse: " & nCustomSalseCount & " - Condimenti: " & nCustomCondimentiCount
            End If

            CompilaVarianti(dgVarianti("VarGruppo", e.RowIndex).Value)
        End If

    End Sub

    Private Sub EventArticoloRemove(sender As ucCassaArticoli, e As EventArgs)
        ' Undoes the counter changes of an add, treating a card as free when its price reads "0";
        ' removing a free SALSE card lowers nCustomSalseCount and the rule's COUNT and COUNT_TOT
        ' by 1.
        If bolCustom Then
            Dim SelRow() As DataRow = Me.m_Condizioni.Select("Base='" & sender.articolo_gruppo.Replace("'", "''") & "'")
            If SelRow.Length > 0 Then
                If sender.articolo_price = "0" Then
                    SelRow(0)("Count") -= 1
                End If
                SelRow(0)("Count_Tot") -= 1
            End If

            If sender.articolo_gruppo.ToUpper.Contains("SALSE") Then
                If sender.articolo_price = "0" Then
                    nCustomSalseCount -= 1
                End If
            Else
                If sender.articolo_price = "0" Then
                    nCustomCondimentiCount -= 1
                End If
            End If
            getTotaleVarianti()

            If m_Condizioni.Rows.Count = 0 Then
                lblCount.Text = "Salse: " & nCustomSalseCount & " - Condimenti: " & nCustomCondimentiCount
            End If

            ' Rebuilds the last shown group, which may differ from the removed card's group.
            If m_GruppoCurrent <> String.Empty Then
                CompilaVarianti(m_GruppoCurrent)
            End If
        End If

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Quantity 0 and the cleared m_TableArticoliGruppo are left for the caller before the
        ' dialog closes with Cancel.
        m_ResultQuantita = 0
        m_TableArticoliGruppo.Rows.Clear()
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
