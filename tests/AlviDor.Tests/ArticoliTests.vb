Imports AlviDor

''' <summary>frmArticoli from the back office, and the dialogs it opens, on articles each test puts in.</summary>
Public Class ArticoliTests

    ''' <summary>A category with a sub-category named after tag; returns {category, sub-category}.</summary>
    Private Shared Function Categoria(tag As String) As Integer()
        ' Every test starts with Categoria, so the folders, the connection and the cart tables are
        ' set up here; Inizializza returns at once on later calls because it sets m_Pronto.
        Ambiente.Inizializza()
        ' The top category has id_rif 0, and the sub-category inserted below points to it through
        ' id_rif.
        Ambiente.Sql("INSERT INTO Categorie (id_rif, Descrizione, Posizione, Visibile, Monitor_Comande, id_rep, Gestione_Magazzino) VALUES (0, 'CAT " & tag & "', 1, 1, 0, 0, 1)")
        ' The new row's id is read back as the highest id_sys, which holds only while id_sys grows
        ' with each insert and nothing else inserts in between.
        Dim cat = CInt(Valore("SELECT max(id_sys) FROM Categorie"))
        Ambiente.Sql("INSERT INTO Categorie (id_rif, Descrizione, Posizione, Visibile, Monitor_Comande, id_rep, Gestione_Magazzino) VALUES (" & cat & ", 'SCA " & tag & "', 1, 1, 0, 0, 1)")
        ' The category id is at index 0 and the sub-category id at index 1, the order Articolo
        ' reads them in for id_cat and id_sys.
        Return {cat, CInt(Valore("SELECT max(id_sys) FROM Categorie"))}
    End Function

    ''' <summary>An article of the sub-category; returns its id.</summary>
    Private Shared Function Articolo(nome As String, c As Integer(), prezzoA As Decimal, listino As Decimal, Optional menu As Integer = 0, Optional barcode As String = "") As Integer
        ' InvariantCulture keeps a period in the SQL on every machine: 1.2D becomes "1.2", where a
        ' comma culture would give "1,2" and split the VALUES list into an extra column.
        Dim p = prezzoA.ToString(Globalization.CultureInfo.InvariantCulture), l = listino.ToString(Globalization.CultureInfo.InvariantCulture)
        ' All five Listino columns get the same listino value, menu goes to MenuGiorno, and
        ' StampanteReparto starts at 0, so tests that want a printer set it afterwards with an
        ' UPDATE.
        Ambiente.Sql("INSERT INTO Articoli (articolo, descrizione, Um, id_cat, id_sca, categoria, visibile, visibile_cliente, Sincronizza, prezzoA, Listino1, Listino2, Listino3, Listino4, Listino5, " &
                     "iva, ivaA, reparto_fiscale, StampanteReparto, StampanteReparto2, StampanteReparto3, MenuGiorno, MenuGiornoPrezzoFisso, richiedi_quantita, Disponibilita, DisponibilitaGiornaliera, " &
                     "GestioneMagazzino, posizione, PreferitiTipo, barcode, ProgressivoEdicola, allergeni, QntScortaMinima, TakeAway, ControllaPrezzoZero) VALUES ('" & nome & "', '', 'PZ', " & c(0) & ", " & c(1) & ", 'CAT', 1, 1, 1, " &
                     p & ", " & l & ", " & l & ", " & l & ", " & l & ", " & l & ", 10, 10, 1, 0, 0, 0, " & menu & ", 0, 0, 0, 0, 1, 1, 0, '" & barcode & "', '', '', 0, 0, 0)")
        ' The returned id is the article's id_sys, which the tests then use as id_rif, id_art or
        ' id in later SQL.
        Return CInt(Valore("SELECT max(id_sys) FROM Articoli"))
    End Function

    ''' <summary>A bill-of-materials row of the article rif: quantita of the component art at prezzo.</summary>
    Private Shared Sub Componente(rif As Integer, art As Integer, quantita As Decimal, prezzo As Decimal)
        ' Str writes the decimal separator as a period whatever the current culture, so fractional
        ' quantities and prices are valid SQL numbers; cassa is always 1 and prezzo_meno always 0.
        Ambiente.Sql("INSERT INTO Articoli_Legami_Scarico (id_rif, id_art, quantita, prezzo, prezzo_meno, cassa) VALUES (" & rif & ", " & art & ", " & Str(quantita) & ", " & Str(prezzo) & ", 0, 1)")
    End Sub

    ''' <summary>frmArticoli opened from the back office, after its timer has filled the combos.</summary>
    Private Shared Sub ConArticoli(azione As Action(Of frmArticoli))
        ' The frmArticoli handler is registered before btnArticoli is clicked, so it is already
        ' waiting when that click opens the form.
        ConDashboard(Sub(d)
                         Quando(Of frmArticoli)(Sub(f)
                                                    ' The tests set cmbCategoria and the printer combos
                                                    ' by SelectedValue, which needs the combos already
                                                    ' filled, so the action runs only after tTimer has
                                                    ' turned itself off, waiting at most 5000.
                                                    UI.AttendiChe(Function() Not f.tTimer.Enabled, 5000)
                                                    azione(f)
                                                End Sub, 60)
                         Clicca(d.btnArticoli)
                     End Sub)
    End Sub

    ''' <summary>Picks the rows whose text contains testo in the touch lookup the next click opens.</summary>
    Private Shared Sub Scegli(testo As String, Optional tutte As Boolean = False)
        ' This handler is registered before the caller's click opens the lookup, which is why Apri
        ' and the tests call Scegli first and click afterwards.
        Quando(Of frmRicercaDatiTouch)(Sub(r)
                                           r.txtFiltro.Text = testo
                                           ' A filter that matches nothing fails here, instead of
                                           ' letting the lookup confirm an empty choice.
                                           Assert.NotEqual(0, r.dgDati.Rows.Count)
                                           If tutte Then
                                               ' With tutte, each row gets a click on column 1, the
                                               ' way a user ticks several rows in a multiple-choice
                                               ' lookup.
                                               For i = 0 To r.dgDati.Rows.Count - 1
                                                   Chiama(r.dgDati, "OnCellClick", New DataGridViewCellEventArgs(1, i))
                                               Next
                                           Else
                                               ' Without tutte, only the first matching row becomes
                                               ' current, so every article name carries a tag such
                                               ' as AR1 to make that match unique.
                                               r.dgDati.CurrentCell = r.dgDati.Rows(0).Cells(1)
                                           End If
                                           r.btnConferma.PerformClick()
                                       End Sub)
    End Sub

    Private Shared Sub Apri(f As frmArticoli, nome As String)
        ' The lookup is prepared before btnStampaMenu is clicked, since in this form that click is
        ' what opens it; the assertion below checks that the chosen article was loaded.
        Scegli(nome)
        f.btnStampaMenu.PerformClick()
        Controlla()
        ' Both sides are upper-cased, so a difference in case between the typed name and the
        ' loaded text does not fail the check.
        Assert.Equal(nome.ToUpper, f.txtArticolo.Text.ToUpper)
    End Sub

    ''' <summary>A mouse click on a grid cell ("" as column: the row header).</summary>
    Private Shared Sub Clic(dg As DataGridView, colonna As String, riga As Integer)
        ' Column index -1 addresses the row header; GetCellDisplayRectangle returns an empty
        ' rectangle for a row that is not displayed, so the row must be visible for the click to
        ' land on it.
        Dim r = dg.GetCellDisplayRectangle(If(colonna = "", -1, dg.Columns(colonna).Index), riga, False)
        ' The point sits 3 pixels inside the cell's top-left corner, clear of the border, in the
        ' grid's own client coordinates.
        Dim m As New MouseEventArgs(MouseButtons.Left, 1, r.X + 3, r.Y + 3, 0)
        ' Mouse down followed by mouse up at the same point is what the grid needs to treat the
        ' pair as a click on that cell.
        Chiama(dg, "OnMouseDown", m)
        Chiama(dg, "OnMouseUp", m)
    End Sub

    ''' <summary>A user's edit of a grid cell: a click on it and the text typed in; a click elsewhere leaves it.</summary>
    Private Shared Sub Scrivi(dg As DataGridView, colonna As String, riga As Integer, testo As String)
        ' The click makes this the current cell, so the BeginEdit below edits this cell and not
        ' the one that was current before.
        Clic(dg, colonna, riga)
        ' If the cell cannot be edited, EditingControl stays Nothing and the next line throws.
        dg.BeginEdit(True)
        ' The text stays in the editing control and is not yet committed; the tests commit it with
        ' a Clic on another cell, as at 715, 749 and 809.
        dg.EditingControl.Text = testo
    End Sub

    ''' <summary>The row selected with a click on its header, then the Delete key.</summary>
    Private Shared Sub Canc(dg As DataGridView, riga As Integer)
        ' The click on the row header makes that row the selection that the Delete key then acts
        ' on.
        Clic(dg, "", riga)
        Chiama(dg, "OnKeyDown", New KeyEventArgs(Keys.Delete))
    End Sub

    Private Shared Function Cella(dg As DataGridView, colonna As String) As List(Of String)
        ' The entry row is left out, so each index in the list is also a row index of the grid; a
        ' cell with no value gives Nothing, which VB's = and <> compare as equal to "".
        Return dg.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(colonna).Value?.ToString)).ToList()
    End Function

    <Fact>
    Public Sub CercaEApreUnArticoloConLaSuaCategoriaEStampante()
        Dim c = Categoria("AR1")
        ' The printer row is inserted first so that its id can be assigned to the article with the
        ' UPDATE below.
        Ambiente.Sql("INSERT INTO Stampanti (numero, reparto, stampante, ip) VALUES (1, 'CUCINA AR1', 'ESC/POS', '127.0.0.1')")
        Dim stampante = CInt(Valore("SELECT max(id_sys) FROM Stampanti"))
        Dim id = Articolo("MARGHERITA AR1", c, 1.2D, 7.5D)
        Ambiente.Sql("UPDATE Articoli SET StampanteReparto=" & stampante & " WHERE id_sys=" & id)
        ConArticoli(Sub(f)
                        Apri(f, "MARGHERITA AR1")
                        Assert.Equal(id.ToString, f.txtID.Text)
                        ' FormatNumber follows the current culture, so the expected text is
                        ' formatted the same way as the form's, for example 7,50 under a comma
                        ' culture.
                        Assert.Equal(FormatNumber(7.5, 2), f.txtListino1.Text)
                        Assert.Equal("CAT AR1", f.cmbCategoria.Text)
                        Assert.Equal(stampante, CInt(f.cmbStampanteReparto1.SelectedValue))
                        ' StampanteReparto2 is still the 0 that Articolo wrote, so the second
                        ' printer combo is expected to sit on the value 0.
                        Assert.Equal(0, CInt(f.cmbStampanteReparto2.SelectedValue))
                    End Sub)
    End Sub

    <Fact>
    Public Sub SalvaUnNuovoArticoloConLaDistintaBasePoiLoModifica()
        Dim c = Categoria("AR2")
        ' The component is bought at 2.5 and has listino 0; its purchase price becomes the price
        ' of the bill-of-materials row.
        Dim comp = Articolo("MOZZARELLA AR2", c, 2.5D, 0)
        Ambiente.Sql("INSERT INTO Stampanti (numero, reparto, stampante, ip) VALUES (1, 'BAR AR2', 'ESC/POS', '127.0.0.1')")
        Dim stampante = CInt(Valore("SELECT max(id_sys) FROM Stampanti"))
        ConArticoli(Sub(f)
                        f.txtArticolo.Text = "CAPRESE AR2"
                        f.cmbCategoria.SelectedValue = c(0).ToString
                        f.cmbSottocategoria.SelectedValue = c(1).ToString
                        f.txtListino1.Text = "9,00"
                        ' a second printer only, in a sub-category without one
                        f.cmbStampanteReparto2.SelectedValue = stampante
                        ' a component from the lookup, on the entry row of the bill of materials
                        f.tabArticolo.SelectedTab = f.tabDistintaBase
                        ' The lookup is prepared before the cell click below opens it from the
                        ' grid.
                        Scegli("MOZZARELLA AR2")
                        ' RowCount - 1 is the entry row at the bottom, and a click on its column 0
                        ' opens the article lookup.
                        Chiama(f.dgDistintaBase, "OnCellClick", New DataGridViewCellEventArgs(0, f.dgDistintaBase.RowCount - 1))
                        Controlla()
                        ' The Where drops blank description cells, including those holding
                        ' Nothing, leaving only the rows chosen in the lookup.
                        Assert.Equal({"MOZZARELLA AR2"}, Cella(f.dgDistintaBase, "Descrizione").Where(Function(x) x <> "").ToArray())
                        ' One component row with quantity 1 at price 2.5 gives a purchase price of
                        ' 1 × 2.5 = 2.5, shown with five decimals.
                        Assert.Equal(FormatNumber(2.5, 5), f.txtPrezzoA.Text)
                        f.btnSalvaEsci.PerformClick()
                        ' The form stays open after btnSalvaEsci, and txtID is then expected to
                        ' hold the id of the row just inserted.
                        Dim id = CInt(Valore("SELECT id_sys FROM Articoli WHERE articolo='CAPRESE AR2'"))
                        Assert.Equal(id.ToString, f.txtID.Text)
                        Dim a = getDataTable("SELECT id_cat, id_sca, categoria, Listino1, Listino2, prezzoA, GuidArticolo, StampanteReparto2 FROM Articoli WHERE id_sys=" & id).Rows(0)
                        Assert.Equal(c(1), CInt(a("id_sca")))
                        Assert.Equal(stampante, CInt(a("StampanteReparto2")))
                        ' The categoria text is built as the category description, a dash, then
                        ' the sub-category description.
                        Assert.Equal("CAT AR2 - SCA AR2", a("categoria").ToString)
                        ' Only Listino1 was typed, yet Listino2 is expected to be 9 after the
                        ' save.
                        Assert.Equal(9D, CDec(a("Listino2")))
                        Assert.Equal(2.5D, CDec(a("prezzoA")))
                        Assert.NotEqual("", a("GuidArticolo").ToString)
                        Dim l = getDataTable("SELECT id_art, quantita, prezzo FROM Articoli_Legami_Scarico WHERE id_rif=" & id).Rows
                        Assert.Equal(1, l.Count)
                        Assert.Equal(comp, CInt(l(0)("id_art")))
                        Assert.Equal(1D, CDec(l(0)("quantita")))
                        ' the change is an update of the same row
                        f.txtListino1.Text = "9,50"
                        f.btnSalvaEsci.PerformClick()
                        Assert.Equal(9.5D, CDec(Valore("SELECT Listino1 FROM Articoli WHERE id_sys=" & id)))
                        Assert.Equal(1, CInt(Valore("SELECT count(*) FROM Articoli WHERE articolo='CAPRESE AR2'")))
                        Assert.Equal(1, CInt(Valore("SELECT count(*) FROM Articoli_Legami_Scarico WHERE id_rif=" & id)))
                    End Sub)
    End Sub

    <Fact>
    Public Sub EliminaRifiutataFinchéCiSonoRigheDiMenu()
        Dim c = Categoria("AR3")
        ' The last argument of 1 sets MenuGiorno, which makes this article a daily menu.
        Dim menu = Articolo("MENU AR3", c, 0, 12, 1)
        Dim piatto = Articolo("PIATTO AR3", c, 0, 6)
        ' The dish becomes a row of the menu (id_rif is the menu, id_art the dish), and that row
        ' is what blocks deleting the menu.
        Ambiente.Sql("INSERT INTO Articoli_Menu_Giorno (id_rif, id_art, Gruppo, Posizione, PrezzoMenu, Turno, TurnoStampa, Facoltativo, Nota) VALUES (" & menu & ", " & piatto & ", 'PRIMI', 1, 0, 1, 1, 0, 0)")
        ConArticoli(Sub(f)
                        Apri(f, "MENU AR3")
                        f.btnDelete.PerformClick()
                        Assert.Contains("ARTICOLI ASSOCIATI", UI.UltimoMessaggio.ToUpper)
                        Assert.NotNull(Valore("SELECT id_sys FROM Articoli WHERE id_sys=" & menu))
                        ' The dish is itself part of a menu, yet its deletion goes through, so the
                        ' check looks only at rows where the article is the menu (id_rif).
                        Apri(f, "PIATTO AR3")
                        f.btnDelete.PerformClick()
                        Assert.Null(Valore("SELECT id_sys FROM Articoli WHERE id_sys=" & piatto))
                        ' After a deletion the form is cleared, so txtID is empty.
                        Assert.Equal("", f.txtID.Text)
                    End Sub)
    End Sub

    <Fact>
    Public Sub DuplicaSalvaUnaCopiaConLaSuaDistintaBase()
        Dim c = Categoria("AR4")
        Dim comp = Articolo("BASE AR4", c, 1, 0)
        ' The original is given barcode 8001 so that the empty txtBarcode after Duplica shows that
        ' the copy does not carry it over.
        Dim orig = Articolo("FOCACCIA AR4", c, 1, 4, 0, "8001")
        Componente(orig, comp, 2, 1)
        ConArticoli(Sub(f)
                        Apri(f, "FOCACCIA AR4")
                        f.btnDuplica.PerformClick()
                        ' An empty txtID means the next save inserts a new article instead of
                        ' updating the original.
                        Assert.Equal("", f.txtID.Text)
                        Assert.Equal("", f.txtBarcode.Text)
                        f.txtArticolo.Text = "FOCACCIA AR4 COPIA"
                        f.btnSalvaEsci.PerformClick()
                        Dim copia = CInt(Valore("SELECT id_sys FROM Articoli WHERE articolo='FOCACCIA AR4 COPIA'"))
                        Assert.NotEqual(orig, copia)
                        ' The copy has its own bill-of-materials row with the quantity 2 written
                        ' by Componente.
                        Assert.Equal(2D, CDec(Valore("SELECT quantita FROM Articoli_Legami_Scarico WHERE id_rif=" & copia)))
                        ' The original still has exactly its one row, so the duplicate copied the
                        ' rows rather than moving them.
                        Assert.Equal(1, CInt(Valore("SELECT count(*) FROM Articoli_Legami_Scarico WHERE id_rif=" & orig)))
                    End Sub)
    End Sub

    <Fact>
    Public Sub DistintaBaseRicalcolaCostiEPrezziDiAcquisto()
        Dim c = Categoria("AR5")
        Dim c1 = Articolo("FARINA AR5", c, 0.5D, 0), c2 = Articolo("OLIO AR5", c, 2, 0)
        Dim pane = Articolo("PANE AR5", c, 0, 3)
        Componente(pane, c1, 2, 0.5D)
        Componente(pane, c2, 1, 2)
        ConArticoli(Sub(f)
                        Apri(f, "PANE AR5")
                        ' the food cost of the rows: 2 x 0.50 + 1 x 2.00
                        Assert.Equal(FormatCurrency(3, 5), f.txtFoodCost.Text)
                        ' PANE's listino is 3 and its food cost is also 3, and the expected
                        ' percentage is 100.
                        Assert.Equal(FormatNumber(100, 2) & "%", f.txtFoodCostPer.Text)
                        ' the oil costs more now: the row takes the new purchase price
                        Ambiente.Sql("UPDATE Articoli SET prezzoA=3 WHERE id_sys=" & c2)
                        f.tabArticolo.SelectedTab = f.tabDistintaBase
                        f.btnRicalcolaPrezzi.PerformClick()
                        ' The oil row is found by its id_art, because Cella keeps the grid order
                        ' and so its index is the grid row.
                        Assert.Equal(3D, CDec(f.dgDistintaBase("Prezzo", Cella(f.dgDistintaBase, "id_art").IndexOf(c2.ToString)).Value))
                        ' After the recalculation the cost is 2 × 0.50 + 1 × 3.00 = 4.
                        Assert.Equal(FormatCurrency(4, 5), f.txtFoodCost.Text)
                        f.tabArticolo.SelectedTab = f.tabAnagrafica
                        f.btnRicalcolaPrezzoA.PerformClick()
                        Assert.Equal(FormatNumber(4, 2), f.txtPrezzoA.Text)
                    End Sub)
    End Sub

    <Fact>
    Public Sub MenuDelGiornoRigheScelteESpostate()
        Dim c = Categoria("AR6")
        Dim menu = Articolo("MENU AR6", c, 0, 15, 1)
        Dim a1 = Articolo("PRIMO AR6", c, 0, 7), a2 = Articolo("SECONDO AR6", c, 0, 9)
        ConArticoli(Sub(f)
                        Apri(f, "MENU AR6")
                        f.tabArticolo.SelectedTab = f.tabMenuDelGiorno
                        ' two articles at once from the lookup (multiple choice on the entry row)
                        Scegli("AR6", True)
                        Chiama(f.dgMenuGiorno, "OnCellClick", New DataGridViewCellEventArgs(0, f.dgMenuGiorno.RowCount - 1))
                        Controlla()
                        Dim nomi = Cella(f.dgMenuGiorno, "MenuArticolo").Where(Function(x) x <> "").ToList()
                        ' the menu itself, picked with the others, is left out
                        Assert.Equal({"PRIMO AR6", "SECONDO AR6"}, nomi.ToArray())
                        ' a click on the header of the edit column opens nothing
                        Chiama(f, "dgMenuGiorno_CellClick", f.dgMenuGiorno, New DataGridViewCellEventArgs(f.dgMenuGiorno.Columns("MenuImgEdit").Index, -1))
                        Dim primo = nomi.IndexOf("PRIMO AR6")
                        ' The current cell decides which row btnMenuRowDown moves.
                        f.dgMenuGiorno.CurrentCell = f.dgMenuGiorno("MenuArticolo", primo)
                        f.btnMenuRowDown.PerformClick()
                        Assert.Equal("PRIMO AR6", f.dgMenuGiorno("MenuArticolo", primo + 1).Value)
                        f.btnSalvaEsci.PerformClick()
                        ' The save writes Posizione in grid order, so reading by Posizione gives
                        ' SECONDO first and then PRIMO.
                        Dim righe = getDataTable("SELECT id_sys, id_art, Posizione FROM Articoli_Menu_Giorno WHERE id_rif=" & menu & " ORDER BY Posizione").Rows
                        Assert.Equal({a2, a1}, righe.Cast(Of DataRow).Select(Function(r) CInt(r("id_art"))).ToArray())
                        ' Row 1 is now PRIMO; moving it up puts it back at row 0, in the grid
                        ' only, since nothing is saved afterwards.
                        f.dgMenuGiorno.CurrentCell = f.dgMenuGiorno("MenuArticolo", 1)
                        f.btnMenuRowUp.PerformClick()
                        Assert.Equal("PRIMO AR6", f.dgMenuGiorno("MenuArticolo", 0).Value)
                    End Sub)
    End Sub

    <Fact>
    Public Sub TastoCancEliminaRigheDiDistintaVariantiEMenu()
        Dim c = Categoria("AR13")
        Dim c1 = Articolo("PANE AR13", c, 1.25D, 0), c2 = Articolo("SALSA AR13", c, 0.4D, 0)
        Dim menu = Articolo("MENU AR13", c, 0, 10, 1)
        ' The menu's bill of materials costs 2 × 1.25 + 3 × 0.40 = 3.70 before any deletion.
        Componente(menu, c1, 2, 1.25D)
        Componente(menu, c2, 3, 0.4D)
        ' The menu row and the variant give the grids on the other tabs one row each for the
        ' deletions further down.
        Ambiente.Sql("INSERT INTO Articoli_Menu_Giorno (id_rif, id_art, Gruppo, Posizione, PrezzoMenu, Turno, TurnoStampa, Facoltativo, Nota) VALUES (" & menu & ", " & c1 & ", 'PRIMI', 1, 0, 1, 1, 0, 0)",
                     "INSERT INTO Categorie_Varianti (id_art, id_cat, tipo, descrizione, prezzo, prezzo_meno) VALUES (" & menu & ", 0, '+', 'EXTRA AR13', 1, 0)")
        ConArticoli(Sub(f)
                        Apri(f, "MENU AR13")
                        f.tabArticolo.SelectedTab = f.tabDistintaBase
                        ' answered No, the row stays
                        UI.Risposta = DialogResult.Cancel
                        Canc(f.dgDistintaBase, 0)
                        UI.Risposta = DialogResult.OK
                        Assert.Equal(2, Cella(f.dgDistintaBase, "id_art").Where(Function(x) x <> "").Count())
                        ' The message count is taken before the delete that is answered OK, so the
                        ' check at 685 sees only messages that come after it.
                        Dim n = UI.Messaggi.Count
                        ' The row is found by id_art rather than by position, so it is the bread
                        ' row that goes, whatever order the grid shows.
                        Canc(f.dgDistintaBase, Cella(f.dgDistintaBase, "id_art").IndexOf(c1.ToString))
                        ' the cost of the row left: 3 x 0.40
                        UI.AttendiChe(Function() f.txtFoodCost.Text = FormatCurrency(1.2, 5), 2000)
                        Assert.Equal(FormatCurrency(1.2, 5), f.txtFoodCost.Text)
                        Assert.Single(UI.Messaggi.Skip(n), Function(m) m.ToUpper.Contains("ELIMINARE LA RIGA"))
                        ' The variant's deletion is checked at 695 in Categorie_Varianti, not in
                        ' the grid.
                        Canc(f.dgVarianti, 0)
                        f.tabArticolo.SelectedTab = f.tabMenuDelGiorno
                        ' with the daily menu off the row stays
                        f.cmbMenuGiorno.SelectedIndex = 0
                        Canc(f.dgMenuGiorno, 0)
                        Assert.Equal(c1.ToString, f.dgMenuGiorno("MenuId_art", 0).Value.ToString)
                        f.cmbMenuGiorno.SelectedIndex = 1
                        ' With the daily menu on, the same Delete removes the row, and this leaves
                        ' the article free to be deleted at 697.
                        Canc(f.dgMenuGiorno, 0)
                        ' The bill-of-materials deletion is already in the table, where only the
                        ' sauce row (c2) is left for this menu.
                        Assert.Equal(c2, CInt(Valore("SELECT id_art FROM Articoli_Legami_Scarico WHERE id_rif=" & menu)))
                        Assert.Equal(0, CInt(Valore("SELECT count(*) FROM Categorie_Varianti WHERE id_art=" & menu)))
                        ' with no menu rows left the article can be deleted
                        f.btnDelete.PerformClick()
                        Assert.Null(Valore("SELECT id_sys FROM Articoli WHERE id_sys=" & menu))
                    End Sub)
    End Sub

    <Fact>
    Public Sub CostoDellaDistintaDopoLaQuantitaDigitata()
        Dim c = Categoria("AR14")
        Dim c1 = Articolo("PANE AR14", c, 1.25D, 0), c2 = Articolo("SALSA AR14", c, 0.4D, 0)
        Dim id = Articolo("PANINO AR14", c, 0, 10)
        Componente(id, c1, 1, 1.25D)
        Componente(id, c2, 1, 0.4D)
        ConArticoli(Sub(f)
                        Apri(f, "PANINO AR14")
                        f.tabArticolo.SelectedTab = f.tabDistintaBase
                        Dim righe = Cella(f.dgDistintaBase, "id_art")
                        ' Each quantity is found by id_art; the second Scrivi moves off the first
                        ' cell, which commits the first edit.
                        Scrivi(f.dgDistintaBase, "Quantita", righe.IndexOf(c1.ToString), "2")
                        Scrivi(f.dgDistintaBase, "Quantita", righe.IndexOf(c2.ToString), "3")
                        ' A click on another cell commits the quantity still being edited in the
                        ' sauce row.
                        Clic(f.dgDistintaBase, "Descrizione", 0)
                        ' 2 x 1.25 + 3 x 0.40
                        Assert.Equal(FormatCurrency(3.7, 5), f.txtFoodCost.Text)
                        ' The purchase price follows the food cost of 2 × 1.25 + 3 × 0.40 = 3.70,
                        ' with five decimals.
                        Assert.Equal(FormatNumber(3.7, 5), f.txtPrezzoA.Text)
                    End Sub)
    End Sub

    <Fact>
    Public Sub VariantiDellArticoloDaFrmVarianti()
        Dim c = Categoria("AR7")
        Dim id = Articolo("PANINO AR7", c, 0, 5)
        ConArticoli(Sub(f)
                        Apri(f, "PANINO AR7")
                        f.tabArticolo.SelectedTab = f.tabDistintaBase
                        ' the dialog opens again after each saved variant, until it is closed
                        Quando(Of frmVarianti)(Sub(v)
                                                   Assert.Equal("VARIANTI PANINO AR7", v.lblTitolo.Text)
                                                   ' Index 1 of cmbTipo is the one whose saved tipo the
                                                   ' test expects to be "+" at 742.
                                                   v.cmbTipo.SelectedIndex = 1
                                                   v.txtDescrizione.Text = "Doppio formaggio"
                                                   v.txtPrezzoVpiu.Text = "1,00"
                                                   ' The handler for the dialog's next opening is
                                                   ' registered before Conferma, so it closes that
                                                   ' reopened dialog and ends the loop.
                                                   Quando(Of frmVarianti)(Sub(v2) v2.btnChiudi.PerformClick())
                                                   v.btnConferma.PerformClick()
                                               End Sub)
                        f.btnAddVariante.PerformClick()
                        Controlla()
                        Dim r = getDataTable("SELECT id_cat, tipo, prezzo FROM Categorie_Varianti WHERE id_art=" & id).Rows
                        Assert.Equal(1, r.Count)
                        Assert.Equal("+", r(0)("tipo").ToString)
                        ' id_cat 0 means the variant belongs to the article itself and not to a
                        ' category.
                        Assert.Equal(0, CInt(r(0)("id_cat")))
                        Assert.Equal({"DOPPIO FORMAGGIO"}, Cella(f.dgVarianti, "Variante").ToArray())
                        ' in the grid: the saved variant's price changed, a variant typed in the new row with no type
                        Scrivi(f.dgVarianti, "PrezzoVariante", 0, "2,50")
                        ' Row 1 is the entry row, since only one variant is saved; the text typed
                        ' there creates a second variant that has no type.
                        Scrivi(f.dgVarianti, "Variante", 1, "Doppia mozzarella")
                        Scrivi(f.dgVarianti, "PrezzoVariante", 1, "1,50")
                        Clic(f.dgVarianti, "Variante", 0)
                        ' Reopening the article reloads the grids from the tables, showing that
                        ' the edits made in the grid were saved.
                        Apri(f, "PANINO AR7")
                        f.tabArticolo.SelectedTab = f.tabDistintaBase
                        ' The query orders by description, so DOPPIA comes before DOPPIO; prices
                        ' go through FormatNumber, and so they follow the current culture.
                        Assert.Equal({"DOPPIA MOZZARELLA|1,50", "DOPPIO FORMAGGIO|2,50"},
                                     getDataTable("SELECT descrizione, prezzo FROM Categorie_Varianti WHERE id_art=" & id & " ORDER BY descrizione").Rows.Cast(Of DataRow).Select(Function(x) x(0) & "|" & FormatNumber(x(1), 2)).ToArray())
                        ' The grid keeps DOPPIO FORMAGGIO first, unlike the alphabetical order of
                        ' the query above.
                        Assert.Equal({"DOPPIO FORMAGGIO", "DOPPIA MOZZARELLA"}, Cella(f.dgVarianti, "Variante").ToArray())
                        ' The "+" chosen at index 1 of cmbTipo shows as item 2 of the grid's
                        ' TipoVariante column, and the variant typed with no type shows as item 0.
                        Assert.Equal({f.TipoVariante.Items(2), f.TipoVariante.Items(0)}, Cella(f.dgVarianti, "TipoVariante").ToArray())
                    End Sub)
    End Sub

    <Fact>
    Public Sub MovimentiDiMagazzinoPrezzoCambiatoDallaTastieraEMovimentoEliminato()
        Dim c = Categoria("AR8")
        Dim id = Articolo("ACQUA AR8", c, 0.2D, 1)
        ' A load of +10 and a sale of -4, so the totals tab should show 10 in and 4 out.
        Ambiente.Sql("INSERT INTO Magazzino_Articoli (Tipo, data, tab_rif, id_art, prezzoA, prezzoV, quantita, Note) VALUES ('C', '01/02/2001', 'CARICO', " & id & ", 0.2, 0, 10, 'c')",
                     "INSERT INTO Magazzino_Articoli (Tipo, data, tab_rif, id_art, prezzoA, prezzoV, quantita, Note) VALUES ('S', '02/02/2001', 'SCONTRINO', " & id & ", 0, 1, -4, 's')")
        ' The highest id is the sale movement (-4), the one the test edits and then deletes.
        Dim mov = CInt(Valore("SELECT max(id_sys) FROM Magazzino_Articoli"))
        ConArticoli(Sub(f)
                        Apri(f, "ACQUA AR8")
                        f.tabArticolo.SelectedTab = f.tabMovimentiArticolo
                        Assert.Equal(FormatNumber(10, 2), f.txtQuantitaEntrate.Text)
                        Assert.Equal(FormatNumber(4, 2), f.txtQuantitaUscite.Text)
                        Dim riga = Cella(f.dgMagazzino, "id_mov").IndexOf(mov.ToString)
                        ' The keys 1, point, 5 type 1.5, the sale price expected at 780.
                        Quando(Of frmTastieraNumerica)(Sub(t)
                                                           t.btn01.PerformClick()
                                                           t.btnPunto.PerformClick()
                                                           t.btn05.PerformClick()
                                                           t.btnOk.PerformClick()
                                                       End Sub)
                        ' A double-click on the PrezzoV cell of that movement is what opens the
                        ' numeric keypad.
                        Chiama(f.dgMagazzino, "OnCellDoubleClick", New DataGridViewCellEventArgs(f.dgMagazzino.Columns("PrezzoV").Index, riga))
                        Controlla()
                        Assert.Equal(1.5D, CDec(Valore("SELECT prezzoV FROM Magazzino_Articoli WHERE id_sys=" & mov)))
                        Assert.Equal(FormatCurrency(1.5, 2), f.dgMagazzino("PrezzoV", riga).Value)
                        ' a double-click with the mouse on the row's header deletes the movement, after one confirmation
                        Dim n = UI.Messaggi.Count
                        Dim r = f.dgMagazzino.GetCellDisplayRectangle(-1, riga, False)
                        Dim p = f.dgMagazzino.PointToScreen(New Drawing.Point(r.X + 5, r.Y + 5))
                        ' PointToScreen turns the grid point into screen coordinates for xdotool,
                        ' which moves the real pointer there and clicks the left button twice, 80
                        ' ms apart, as a double-click.
                        Xdotool("mousemove " & p.X & " " & p.Y & " click --repeat 2 --delay 80 1")
                        UI.AttendiChe(Function() Not Cella(f.dgMagazzino, "id_mov").Contains(mov.ToString), 5000)
                        UI.Attendi(300)
                        Assert.DoesNotContain(mov.ToString, Cella(f.dgMagazzino, "id_mov"))
                        Assert.Null(Valore("SELECT id_sys FROM Magazzino_Articoli WHERE id_sys=" & mov))
                        ' Articolo wrote Disponibilita 0; 10 equals the sum of the movements still
                        ' there (the +10 load), whereas adding the deleted -4 back onto the stored
                        ' 0 would give 4.
                        Assert.Equal(10D, CDec(Valore("SELECT Disponibilita FROM Articoli WHERE id_sys=" & id)))
                        Assert.Single(UI.Messaggi.Skip(n), Function(m) m.ToUpper.Contains("ELIMINARE IL MOVIMENTO"))
                    End Sub)
    End Sub

    <Fact>
    Public Sub BarcodeDigitatiEliminatiEBarcodeGenerato()
        Dim c = Categoria("AR9")
        Dim id = Articolo("BIRRA AR9", c, 1, 3)
        ConArticoli(Sub(f)
                        Apri(f, "BIRRA AR9")
                        f.tabArticolo.SelectedTab = f.tabFornitori
                        ' Each click adds an empty barcode row, and the grid shows it as "-".
                        f.btnCreaBarcode.PerformClick()
                        f.btnCreaBarcode.PerformClick()
                        Assert.Equal({"-", "-"}, Cella(f.dgBarcode, "bar_barcode").ToArray())
                        ' typed in and left, kept after the article is opened again; then one deleted with the Delete key
                        Scrivi(f.dgBarcode, "bar_barcode", 0, "8001234567890")
                        Scrivi(f.dgBarcode, "bar_barcode", 1, "8001234567891")
                        ' The click on row 0 commits the text still being edited in row 1.
                        Clic(f.dgBarcode, "bar_barcode", 0)
                        Apri(f, "BIRRA AR9")
                        f.tabArticolo.SelectedTab = f.tabFornitori
                        Assert.Equal({"8001234567890", "8001234567891"}, Cella(f.dgBarcode, "bar_barcode").ToArray())
                        ' Deleting row 0 removes the first barcode, so 816 expects only the second
                        ' to remain.
                        Canc(f.dgBarcode, 0)
                        Apri(f, "BIRRA AR9")
                        f.tabArticolo.SelectedTab = f.tabFornitori
                        Assert.Equal({"8001234567891"}, Cella(f.dgBarcode, "bar_barcode").ToArray())
                        Assert.Equal(1, CInt(Valore("SELECT count(*) FROM Articoli_Barcode WHERE id_art=" & id)))
                        f.tabArticolo.SelectedTab = f.tabAnagrafica
                        f.btnGeneraBarcode.PerformClick()
                        ' The generated barcode is the last two digits of the year followed by the
                        ' id padded to six digits: id 57 gives 000057 after the two year digits.
                        Dim atteso = Today.Year.ToString.Substring(2) & id.ToString("000000")
                        Assert.Equal(atteso, f.txtBarcode.Text)
                        Assert.Equal(atteso, Valore("SELECT Barcode FROM Articoli WHERE id_sys=" & id).ToString)
                        ' The form leaves a bitmap named after the barcode in the Temp folder; the
                        ' backslashes are replaced so the path also works where the separator is
                        ' "/".
                        Using bmp As New System.Drawing.Bitmap((m_Local_Dir_Temp & atteso & ".bmp").Replace("\", "/"))
                            ' Only CODE_39 is allowed, so a successful read also shows that the
                            ' image is a Code 39 barcode.
                            Dim letto = New ZXing.BarcodeReader With {.Options = New ZXing.Common.DecodingOptions With {.PossibleFormats = {ZXing.BarcodeFormat.CODE_39}}}.Decode(bmp)
                            Assert.Equal(atteso, letto.Text)
                        End Using
                    End Sub)
    End Sub

    <Fact>
    Public Sub CodiciFornitoreAggiuntiElencatiModificatiEdEliminati()
        Dim c = Categoria("AR15")
        Dim id = Articolo("SUCCO AR15", c, 1, 3)
        Ambiente.Sql("INSERT INTO Fornitori (RagioneSociale) VALUES ('BEVANDE AR15')")
        ' The code F15 with quantity 12 is linked to the supplier just inserted, the one with the
        ' highest id_sys.
        Ambiente.Sql("INSERT INTO Fornitori_Codici (id_art, id_for, barcode, quantita) SELECT " & id & ", max(id_sys), 'F15', 12 FROM Fornitori")
        ' Rows are read in id_sys order as "barcode|quantity"; CDbl drops trailing decimals, so a
        ' stored 12.00 gives "12".
        Dim codici = Function() getDataTable("SELECT barcode, quantita FROM Fornitori_Codici WHERE id_art=" & id & " ORDER BY id_sys").Rows.Cast(Of DataRow).Select(Function(r) r(0) & "|" & CDbl(r(1))).ToArray()
        ConArticoli(Sub(f)
                        Apri(f, "SUCCO AR15")
                        f.tabArticolo.SelectedTab = f.tabFornitori
                        Assert.Equal({"BEVANDE AR15"}, Cella(f.dgFornitori, "for_anagrafica").ToArray())
                        ' The EANLIST prefix followed by 111,222 gives two codes, each with
                        ' quantity 6, as 845 expects.
                        f.txtCodiceFornitore.Text = "EANLIST:111,222"
                        f.txtFornitore.Text = "GROSSISTA"
                        f.txtQuantitaF.Text = "6"
                        f.btnAggiungiFornitore.PerformClick()
                        Assert.Equal({"F15|12", "111|6", "222|6"}, codici())
                        Assert.Equal({"F15", "111", "222"}, Cella(f.dgFornitori, "for_barcode").ToArray())
                        Apri(f, "SUCCO AR15")
                        f.tabArticolo.SelectedTab = f.tabFornitori
                        ' CDbl(q).ToString brings the quantities to the same form as the expected
                        ' strings, whatever decimals the grid shows.
                        Assert.Equal({"12", "6", "6"}, Cella(f.dgFornitori, "QuantitaF").Select(Function(q) CDbl(q).ToString).ToArray())
                        ' a quantity typed in the grid, then a code deleted with the Delete key
                        Scrivi(f.dgFornitori, "QuantitaF", 1, "24")
                        Clic(f.dgFornitori, "for_barcode", 0)
                        ' Row 2 is code 222; before that, the click on row 0 commits the 24 typed
                        ' in row 1.
                        Canc(f.dgFornitori, 2)
                        Assert.Equal({"F15|12", "111|24"}, codici())
                        Assert.Equal({"F15", "111"}, Cella(f.dgFornitori, "for_barcode").ToArray())
                    End Sub)
    End Sub

    <Fact>
    Public Sub AllergeniScelteNellaFinestraAllergeni()
        Dim c = Categoria("AR10")
        Articolo("TORTA AR10", c, 0, 4)
        ConArticoli(Sub(f)
                        Apri(f, "TORTA AR10")
                        Quando(Of frmArticoliAllergeni)(Sub(a)
                                                            ' Allergens 1 and 9 are ticked, which 882 expects as
                                                            ' two lines of text.
                                                            a.chekAllergene1.Checked = True
                                                            a.chekAllergene9.Checked = True
                                                            a.btnOk.PerformClick()
                                                        End Sub)
                        f.btnAllergeni.PerformClick()
                        Controlla()
                        ' The reopened dialog must show the saved choice, and Annulla must leave
                        ' txtAllergeni unchanged, as 879 checks.
                        Quando(Of frmArticoliAllergeni)(Sub(a)
                                                            Assert.True(a.chekAllergene1.Checked And a.chekAllergene9.Checked And Not a.chekAllergene2.Checked)
                                                            a.btnAnnulla.PerformClick()
                                                        End Sub)
                        Dim testo = f.txtAllergeni.Text
                        f.btnAllergeni.PerformClick()
                        Controlla()
                        Assert.Equal(testo, f.txtAllergeni.Text)
                        f.btnSalvaEsci.PerformClick()
                        Assert.Equal(testo, Valore("SELECT allergeni FROM Articoli WHERE articolo='TORTA AR10'").ToString)
                        ' The allergen text holds one line per allergen, separated by vbCrLf, so
                        ' two choices give two lines.
                        Assert.Equal(2, testo.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Length)
                    End Sub)
    End Sub

    ''' <summary>Chooses the file in the next open-file dialog (Mono's own FileDialog form).</summary>
    Private Shared Sub ScegliFile(percorso As String)
        ' campo reads a non-public instance field declared on FileDialog, by name; a field that
        ' does not exist gives Nothing, and the casts below then fail.
        Dim campo = Function(o As Object, nome As String) GetType(FileDialog).GetField(nome, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(o)
        Quando(Of Form)(Sub(dlg)
                            Dim t = dlg.GetType()
                            Dim fd As Object = Nothing
                            ' Private fields of a base class do not show up through a derived
                            ' type, hence DeclaredOnly and a walk from the dialog's own type up
                            ' through its base types until some field holds a FileDialog.
                            While fd Is Nothing AndAlso t IsNot Nothing
                                fd = t.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.DeclaredOnly).
                                     Select(Function(x) x.GetValue(dlg)).FirstOrDefault(Function(v) TypeOf v Is FileDialog)
                                t = t.BaseType
                            End While
                            ' If no field holds a FileDialog, the test fails with the type of the
                            ' form that did open.
                            If fd Is Nothing Then Throw New Exception("nessun FileDialog in " & dlg.GetType().FullName)
                            ' The path is typed into the file-name box and the dialog's open
                            ' button is clicked, just as a user would choose the file.
                            DirectCast(campo(fd, "fileNameComboBox"), ComboBox).Text = percorso
                            DirectCast(campo(fd, "openSaveButton"), Button).PerformClick()
                        End Sub)
    End Sub

    <Fact>
    Public Sub FotoCaricataDaFileSalvataEPoiTolta()
        Dim c = Categoria("AR12")
        Dim id = Articolo("GELATO AR12", c, 0, 3)
        Dim png = m_Local_Dir_Temp & "foto_ar12.png"
        ' An 8 × 6 image with one red pixel, saved as PNG; these exact bytes are compared with the
        ' stored photo at 921.
        Using b As New System.Drawing.Bitmap(8, 6), ms As New IO.MemoryStream
            b.SetPixel(1, 1, System.Drawing.Color.Red)
            b.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
            IO.File.WriteAllBytes(png, ms.ToArray())
        End Using
        ConArticoli(Sub(f)
                        Apri(f, "GELATO AR12")
                        ' The dialog handler is registered before btnCaricaLogo opens the file
                        ' dialog, and the path is given with "/" separators.
                        ScegliFile(png.Replace("\", "/"))
                        f.btnCaricaLogo.PerformClick()
                        Controlla()
                        Assert.NotNull(f.picFotoArticolo.BackgroundImage)
                        f.btnSalvaEsci.PerformClick()
                        Dim blob = CType(Valore("SELECT img_foto FROM Articoli_Foto WHERE id_art=" & id), Byte())
                        ' The stored photo must equal the file's bytes, so the image is saved as
                        ' it was read and not re-encoded.
                        Assert.Equal(IO.File.ReadAllBytes(png), blob)
                        ' The save also writes the photo into the Image folder, named after the
                        ' article id with a .png extension.
                        Assert.True(IO.File.Exists(m_Local_Dir_Image & id & ".png"))
                        ' a double touch on the photo takes it away
                        Chiama(f.picFotoArticolo, "OnDoubleClick", EventArgs.Empty)
                        Assert.Null(Valore("SELECT id_sys FROM Articoli_Foto WHERE id_art=" & id))
                        Assert.Null(f.picFotoArticolo.BackgroundImage)
                    End Sub)
    End Sub

    <Fact>
    Public Sub ModificaRapidaDallaRigaDiMenu()
        Dim c = Categoria("AR11")
        Dim menu = Articolo("MENU AR11", c, 0, 15, 1)
        Dim piatto = Articolo("DOLCE AR11", c, 0, 4)
        Ambiente.Sql("INSERT INTO Articoli_Menu_Giorno (id_rif, id_art, Gruppo, Posizione, PrezzoMenu, Turno, TurnoStampa, Facoltativo, Nota) VALUES (" & menu & ", " & piatto & ", 'DOLCI', 1, 0, 1, 1, 0, 0)")
        ConArticoli(Sub(f)
                        Apri(f, "MENU AR11")
                        f.tabArticolo.SelectedTab = f.tabMenuDelGiorno
                        Quando(Of frmArticoliEdit)(Sub(e)
                                                       Assert.Equal("DOLCE AR11", e.txtArticolo.Text)
                                                       e.txtArticolo.Text = "TIRAMISU AR11"
                                                       e.txtListino1.Text = "5,00"
                                                       e.btnSalva.PerformClick()
                                                   End Sub)
                        ' A click on the MenuImgEdit column of row 0 opens frmArticoliEdit for
                        ' that row's dish, which the handler above then edits and saves.
                        Chiama(f.dgMenuGiorno, "OnCellClick", New DataGridViewCellEventArgs(f.dgMenuGiorno.Columns("MenuImgEdit").Index, 0))
                        Controlla()
                        ' The quick edit writes straight to the dish's own Articoli row, not only
                        ' to the menu row.
                        Dim a = getDataTable("SELECT articolo, Listino1, Listino2 FROM Articoli WHERE id_sys=" & piatto).Rows(0)
                        Assert.Equal("TIRAMISU AR11", a("articolo").ToString)
                        Assert.Equal(5D, CDec(a("Listino1")))
                        ' The menu grid row shows the new name after the edit dialog closes.
                        Assert.Equal("TIRAMISU AR11", f.dgMenuGiorno("MenuArticolo", 0).Value)
                    End Sub)
    End Sub
End Class
