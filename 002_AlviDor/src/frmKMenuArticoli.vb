' Shows one group of a menu item as a grid of product tiles, lets the user pick the required
' number of options, and writes the picks into the shared m_TableArticoliGruppo. Load builds the
' tiles from the database and marks those already stored for this group; tTimer later restores
' their stored quantities. Each tile change recounts the selection, locks or unlocks the other
' tiles and tries to confirm. Confirming first rewrites this group's rows with
' getTotaleProdottiMenu, then fills the m_Result fields with getTotale, then closes the form with
' OK. Dragging a tile with the left button scrolls the panel.
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports Guna.UI2.WinForms
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.CompilerServices

Public Class frmKMenuArticoli

    ''' <summary>
    ''' Menu item whose groups are being filled; used as Id_rif in the query and as id_rif in every
    ''' lookup and stored row.
    ''' </summary>
    Public m_Id_Art As Long = 0
    Public m_key_gruppo As String = String.Empty
    Public m_DescrizioneGruppo As String = String.Empty
    Public m_Prezzo As Decimal = 0
    Public m_GuidMenu As String = String.Empty

    ''' <summary>
    ''' The public m_Result fields are the dialog's output, read after it closes with OK; getTotale
    ''' overwrites the three variant fields on every confirm.
    ''' </summary>
    Public m_ResultQuantita As Integer = 1
    Public m_ResultVariantiIds As String = String.Empty
    Public m_ResultVariantiDescrizioni As String = String.Empty
    Public m_ResultVariantiImporto As Decimal = 0
    Public m_ResultIngredientiIds As String = String.Empty
    Public m_ResultIngredientiDescrizioni As String = String.Empty
    Public m_ResultIngredientiImporto As Decimal = 0
    ' The tile whose variants and ingredients the m_Result fields hold.
    Private m_ResultIdArt As Long = 0
    ''' <summary>
    ''' Quantity that must be chosen in this group: 0 makes the group optional and skips every count
    ''' check, and more than 1 lets each tile carry a quantity instead of a simple on/off.
    ''' </summary>
    Public m_ScelteMax As Integer = 1
    ''' <summary>
    ''' Row index where getTotaleProdottiMenu inserts this group's rows, also saved in their
    ''' "posizione" column.
    ''' </summary>
    Public m_PosizioneGroup As Integer = 0

    ''' <summary>
    ''' Number of tiles built by getArticoliGruppo.
    ''' </summary>
    Private m_Group_Count As Integer = 0
    ''' <summary>
    ''' Sum of the quantities of the selected tiles, compared with m_ScelteMax before confirming.
    ''' </summary>
    Private m_Selection_Count As Integer = 0
    '********************* Funzioni per Menu Drag & Drop ***********************

    Public myMouseDepressed As Boolean = False
    Private myMouseDownPoint As Point
    Private myCurrAutoSMouseDown As Point

    Declare Auto Function SetCursorPos Lib "User32.dll" (ByVal X As Integer, ByVal Y As Integer) As Long
    Declare Auto Function GetCursorPos Lib "User32.dll" (ByRef lpPoint As Point) As Long
    Public Declare Sub mouse_event Lib "user32" ( _
        ByVal dwFlags As Long, _
        ByVal dx As Long, _
        ByVal dy As Long, _
        ByVal cButtons As Long, _
        ByVal dwExtraInfo As Long)

    Public Const MOUSEEVENTF_LEFTUP = &H4 'Rilascio tasto sinistro


    ''' <summary>
    ''' Double buffering and full repaints reduce flicker while tiles are redrawn and the panel is
    ''' scrolled.
    ''' </summary>
    Sub New()
        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()
        ' Aggiungi le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Private Sub frmProduct_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Places the form along the bottom edge of frmKMenu at the same width, with its height capped
    ''' at 1650 when frmKMenu is taller than 2000, then builds the tiles.
    ''' </summary>
    Private Sub frmProduct_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim m_TextLanguage As String
        Call setLanguage()
        If frmKMenu.Height > 2000 Then Me.Height = 1650
        Me.Top = frmKMenu.Top + frmKMenu.Height - Me.Height
        Me.Left = 0
        Me.Width = frmKMenu.Width
        lblMenuGruppo.ForeColor = m_config_app_control_forecolor
        ' The title shows the required count, for example "Primi (2 Opzioni)", or the localized
        ' "optional" text when the group needs no choice.
        If m_ScelteMax > 0 Then
            lblMenuGruppo.Text = m_DescrizioneGruppo & " (" & m_ScelteMax & " Opzioni)"
        Else
            m_TextLanguage = getTextLanguage("menu_facoltativo", m_TextLanguage)
            lblMenuGruppo.Text = m_DescrizioneGruppo & " (" & m_TextLanguage & ")"
        End If
        lblPrezzo.Text = "€ " & FormatNumber(m_Prezzo, 2)
        Call getArticoliGruppo()
    End Sub

    Private Sub setLanguage()
        Call getTextLanguage("menu_scelta_gruppo", lblMenuGruppo.Text)
        Call getTextLanguage("menu_esegui_scelta", lblMenuScelta.Text)
        Call getTextLanguage("menu_conferma_scelta", btnConferma.Text)
    End Sub

    ''' <summary>
    ''' Loads the products of group m_key_gruppo for menu item m_Id_Art, ordered by their menu
    ''' position, and adds one ucProdotti tile per row to flPanel.
    ''' </summary>
    Private Sub getArticoliGruppo()
        Dim i As Integer = 0
        Dim m_CmdText As String
        m_CmdText = "SELECT Articoli_Menu_Giorno.id_sys, Articoli_Menu_Giorno.id_art,  " & _
                          " Articoli_Menu_Giorno.Gruppo, Articoli_Menu_Giorno.PrezzoMenu, Articoli_Menu_Giorno.Turno, Articoli_Menu_Giorno.TurnoStampa, Articoli_Menu_Giorno.Facoltativo, Articoli_Menu_Giorno.Nota, " & _
                          " Categorie.Descrizione AS Sottocategoria, Articoli.id_sca, Articoli.Articolo, Articoli.Descrizione, " & _
                          " Articoli.richiedi_quantita, Articoli.Listino1 AS Prezzo  " & _
                          " FROM Articoli_Menu_Giorno, Articoli, Categorie" & _
                          " WHERE Articoli_Menu_Giorno.id_art=Articoli.id_sys And Articoli.id_sca=Categorie.id_sys" & _
                          " And Articoli_Menu_Giorno.Id_rif='" & m_Id_Art & "' AND Articoli_Menu_Giorno.Gruppo='" & Replace(m_key_gruppo, "'", "''") & "'"
        ' Single quotes in the group key are doubled so the key stays one SQL string literal; the
        ' same doubling is used in every Select filter below.
        m_CmdText = m_CmdText + " ORDER BY Articoli_Menu_Giorno.Posizione, Articoli_Menu_Giorno.Gruppo, Articoli.Articolo"
        Dim m_DataTable As DataTable = getDataTable(m_CmdText, "Table", Nothing, True)
        ' Each row becomes one tile; a tile already present in m_TableArticoliGruppo for this
        ' group starts selected and adds its stored quantity to m_Selection_Count.
        For Each m_DataRow As DataRow In m_DataTable.Rows
            Dim m_DataReturn() As DataRow = m_TableArticoliGruppo.Select("gruppo='" & Replace(m_key_gruppo, "'", "''") & "' AND id_rif='" & m_Id_Art & "' AND id_art='" & m_DataRow("id_art").ToString & "'")
            Dim m_ucProduct As New ucProdotti
            m_ucProduct.Width = 184
            m_ucProduct.Height = 145
            m_ucProduct.Padding = New Padding(5)
            m_ucProduct.ID = m_DataRow("id_art").ToString
            m_ucProduct.ID_Cat = m_DataRow("id_sca").ToString
            m_ucProduct.Articolo = m_DataRow("Articolo").ToString.ToUpper
            m_ucProduct.Descrizione = m_DataRow("Descrizione").ToString.ToUpper
            m_ucProduct.NascondiPrezzo = True
            m_ucProduct.Prezzo = FormatNumber(m_DataRow("PrezzoMenu").ToString, -1)
            m_ucProduct.Image = getImageArticolo(m_DataRow("id_art").ToString)
            m_ucProduct.Edit = True
            ' Products whose richiedi_quantita is 4 are shown but cannot be chosen.
            If m_DataRow("richiedi_quantita").ToString = 4 Then
                'Da non scegliere
                m_ucProduct.Disabled = True
            End If
            If m_DataReturn.Length > 0 Then
                m_ucProduct.Selected = True
                ' The stored quantity of a pre-selected product counts toward the selection, so
                ' reopening the form keeps the count the user already reached.
                m_Selection_Count += CInt(m_DataReturn(0)("quantita"))
            Else
                m_ucProduct.Selected = False
            End If
            ' Only groups with more than one choice let a tile take a quantity.
            If m_ScelteMax > 1 Then m_ucProduct.QuantitaSelect = True
            AddHandler m_ucProduct.SelectIndexChange, AddressOf EventArticoloSelectIndexChange
            AddHandler m_ucProduct.SelectIndexEdit, AddressOf EventArticoloSelectIndexEdit
            AddHandler m_ucProduct.MouseDown, AddressOf Articoli_MouseDown
            AddHandler m_ucProduct.MouseMove, AddressOf Articoli_MouseMove
            flPanel.Controls.Add(m_ucProduct)
            i += 1
        Next
        m_Group_Count = i
        If m_DataTable.Rows.Count > 0 Then lblMenuGruppo.Visible = True
    End Sub

    ''' <summary>
    ''' Copies the stored quantity of each tile already present in m_TableArticoliGruppo back onto
    ''' that tile and marks it selected; tiles with no stored row are left as they are.
    ''' </summary>
    Private Sub CompilaSelezioneArticoli()
        Dim i As Integer = 0
        For xt As Integer = 0 To flPanel.Controls.Count - 1
            Dim m_ucProduct As ucProdotti = flPanel.Controls(xt)
            Dim m_DataReturn() As DataRow = m_TableArticoliGruppo.Select("gruppo='" & Replace(m_key_gruppo, "'", "''") & "' AND id_rif='" & m_Id_Art & "' AND id_art='" & m_ucProduct.ID & "'")
            If m_DataReturn.Length > 0 Then
                m_ucProduct.Edit = True
                m_ucProduct.Selected = True
                m_ucProduct.Quantita = m_DataReturn(0)("quantita") 'Quantità gruppo
                m_ucProduct.Refresh()
                m_ucProduct.Focus()
            End If
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' Runs after a tile changes: applies the selection rule, recounts m_Selection_Count and either
    ''' rejects an excess or tries to confirm.
    ''' </summary>
    Private Sub EventArticoloSelectIndexChange(sender As ucProdotti, e As EventArgs)
        ' With several choices the tile's quantity decides its selection; with a single choice the
        ' tapped tile toggles between quantity 1 and 0 and every other tile is cleared, so at most
        ' one stays selected.
        If m_ScelteMax > 1 Then
            If sender.Quantita = 0 Then
                sender.Selected = False
            Else
                sender.Selected = True
            End If
        Else
            sender.Selected = Not sender.Selected
            If sender.Selected = False Then
                sender.Quantita = 0
            Else
                sender.Quantita = 1
            End If
            If flPanel.Controls.Count > 1 Then
                For i02 As Integer = 0 To flPanel.Controls.Count - 1
                    Dim ucP As ucProdotti = flPanel.Controls(i02)
                    If ucP.ID <> sender.ID Then
                        ucP.Selected = False
                        ucP.Quantita = 0
                    End If
                Next
            End If
        End If
        m_Selection_Count = 0
        If m_ScelteMax > 0 Then
            If flPanel.Controls.Count > 1 Then
                For i As Integer = 0 To flPanel.Controls.Count - 1
                    Dim m_ucProduct As ucProdotti = flPanel.Controls(i)
                    m_Selection_Count += m_ucProduct.Quantita
                Next
            Else
                m_Selection_Count = sender.Quantita
            End If
            ' Once the count reaches the maximum, unselected tiles are greyed and disabled so
            ' nothing more can be added; below the maximum they are enabled again.
            If m_Selection_Count = m_ScelteMax Then
                For i As Integer = 0 To flPanel.Controls.Count - 1
                    Dim m_ucProduct As ucProdotti = flPanel.Controls(i)
                    If m_ucProduct.Selected = False Then
                        m_ucProduct.lblArticolo.ForeColor = Color.Gainsboro
                        m_ucProduct.Enabled = False
                    End If
                Next
            End If
            If m_Selection_Count < m_ScelteMax Then
                For i As Integer = 0 To flPanel.Controls.Count - 1
                    Dim m_ucProduct As ucProdotti = flPanel.Controls(i)
                    If m_ucProduct.Selected = False Then
                        m_ucProduct.lblArticolo.ForeColor = Color.Black
                        m_ucProduct.Enabled = True
                    End If
                Next
            End If
            ' An excess is undone on the tile just changed, e.g. with m_ScelteMax 2, A at 1 and B
            ' raised to 2 give 3, so B drops back to 1 and the count to 2.
            If m_Selection_Count > m_ScelteMax Then
                sender.Quantita = sender.Quantita - 1
                m_Selection_Count -= 1
                If sender.Quantita = 0 Then
                    sender.Selected = False
                End If
                Call MsgBoxExt("Opsss, massimo " & m_ScelteMax & " scelte!", True, True, False, Nothing, False, False)
            Else
                ' Every change that does not exceed the limit tries to confirm, so the form closes
                ' by itself once the count equals m_ScelteMax; below it btnConferma_Click shows
                ' its reminder instead.
                Call btnConferma_Click(Nothing, Nothing)
            End If
        End If
        lblPrezzo.Focus()
    End Sub

    ''' <summary>
    ''' Opens frmKProduct in menu mode for the edited tile so variants and ingredients can be
    ''' chosen.
    ''' </summary>
    Private Sub EventArticoloSelectIndexEdit(sender As ucProdotti, e As EventArgs)
        Dim frm As New frmKProduct
        frm.m_id_art = sender.ID
        frm.m_id_sca = sender.ID_Cat
        frm.m_Articolo = sender.Articolo
        frm.m_Descrizione = sender.Descrizione
        frm.m_Prezzo = sender.Prezzo
        frm.m_FileImage = sender.Image
        frm.m_menu = True
        Dim m_DataReturn() As DataRow = m_TableArticoliGruppo.Select("gruppo='" & Replace(m_key_gruppo, "'", "''") & "' AND id_rif='" & m_Id_Art & "' AND id_art='" & sender.ID & "'")
        ' When the product already has a stored row, the product form receives the shared table
        ' and that row's "posizione", so it can work on that entry.
        If m_DataReturn.Length > 0 Then
            frm.m_TableOrder_Edit = m_TableArticoliGruppo
            frm.m_IndexOrder_Edit = Val(m_DataReturn(0)("posizione"))
        End If
        If frm.ShowDialog(Me) = DialogResult.OK Then
            'Ritorno Scelte
            Dim m_ResultProduct As Integer = frm.m_ResultQuantita
            m_ResultIngredientiIds = frm.m_ResultIngredientids
            m_ResultIngredientiDescrizioni = frm.m_ResultIngredientiDescrizioni
            m_ResultIngredientiImporto = frm.m_ResultIngredientiImporto
            m_ResultVariantiIds = frm.m_ResultVariantiIds
            m_ResultVariantiDescrizioni = frm.m_ResultVariantiDescrizioni
            m_ResultVariantiImporto = frm.m_ResultVariantiImporto
            ' Remembers which tile the variant and ingredient results belong to, so
            ' getTotaleProdottiMenu gives them only to that tile.
            m_ResultIdArt = sender.ID
            Call btnConferma_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Starts a drag-scroll: the cursor point in form coordinates and the panel's scroll offset are
    ''' saved as the reference for Articoli_MouseMove.
    ''' </summary>
    Private Sub Articoli_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        myMouseDownPoint = PointToClient(Cursor.Position)
        myCurrAutoSMouseDown = flPanel.AutoScrollPosition
        myMouseDepressed = True
    End Sub

    Private Sub Articoli_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If myMouseDepressed Then
                Dim mypos As Point = PointToClient(Cursor.Position)
                If myMouseDownPoint <> mypos Then
                    Dim myDelta As Point = myMouseDownPoint - mypos
                    Dim myNewScrollPos As Point
                    ' AutoScrollPosition reads back negative offsets but is set with positive
                    ' ones, hence Math.Abs; e.g. pressed at Y 300 with offset -200 and moved to Y
                    ' 250 gives a delta of 50 and a new Y of 250, scrolling the content up.
                    myNewScrollPos.X = Math.Abs(myCurrAutoSMouseDown.X) + myDelta.X
                    myNewScrollPos.Y = Math.Abs(myCurrAutoSMouseDown.Y) + myDelta.Y
                    flPanel.AutoScrollPosition = myNewScrollPos
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces this group's rows in m_TableArticoliGruppo with one row per selected tile.
    ''' </summary>
    Private Sub getTotaleProdottiMenu()
        Dim m_index As Long = -1
        Dim m_RowPosition As Integer = 0
        ' Runs backwards so the indexes of rows not yet visited stay valid while rows are deleted,
        ' and m_index ends at the lowest deleted index.
        For xt As Integer = m_TableArticoliGruppo.Rows.Count - 1 To 0 Step -1
            ' Only column 0, upper-cased, is compared with m_key_gruppo as it stands.
            If m_TableArticoliGruppo.Rows(xt)(0).ToString.ToUpper = m_key_gruppo Then
                m_TableArticoliGruppo.Rows(xt).Delete()
                m_index = xt
            End If
        Next
        For xt As Integer = 0 To flPanel.Controls.Count - 1
            Dim m_ucProduct As ucProdotti = flPanel.Controls(xt)
            If m_ucProduct.Selected = True Then
                ' Variants and ingredients chosen in frmKProduct go to the tile that was edited only.
                Dim bolEdit As Boolean = m_ucProduct.ID = m_ResultIdArt
                Dim sVariantiIds As String = If(bolEdit, m_ResultVariantiIds, String.Empty)
                Dim sVariantiDescrizioni As String = If(bolEdit, m_ResultVariantiDescrizioni, String.Empty)
                Dim nVariantiImporto As Decimal = If(bolEdit, m_ResultVariantiImporto, 0D)
                Dim sIngredientiIds As String = If(bolEdit, m_ResultIngredientiIds, String.Empty)
                Dim sIngredientiDescrizioni As String = If(bolEdit, m_ResultIngredientiDescrizioni, String.Empty)
                Dim nIngredientiImporto As Decimal = If(bolEdit, m_ResultIngredientiImporto, 0D)
                ' m_index only tells whether the group had rows before: a first entry is appended,
                ' a replacement goes to m_PosizioneGroup, so two tiles A then B both inserted at 3
                ' end as B at 3 and A at 4.
                If m_index = -1 Then
                    ' Values follow the column order also named in the other branch: gruppo,
                    ' id_rif, id_art, prodotto, prezzo, quantita, importo, variants, menu_giorno,
                    ' ingredients, posizione, guid_menu.
                    m_TableArticoliGruppo.Rows.Add(m_key_gruppo, m_Id_Art, m_ucProduct.ID, m_ucProduct.Articolo, m_ucProduct.Prezzo + nVariantiImporto, m_ucProduct.Quantita, m_ucProduct.Prezzo + nVariantiImporto, sVariantiIds, sVariantiDescrizioni, nVariantiImporto, True, sIngredientiIds, sIngredientiDescrizioni, nIngredientiImporto, m_PosizioneGroup, m_GuidMenu)
                Else
                    Dim m_NewRow As DataRow = m_TableArticoliGruppo.NewRow
                    m_NewRow("gruppo") = m_key_gruppo
                    m_NewRow("id_rif") = m_Id_Art
                    m_NewRow("id_art") = m_ucProduct.ID
                    m_NewRow("prodotto") = m_ucProduct.Articolo
                    ' "importo" equals the unit price, e.g. 2.50 plus 0.50 of variants gives 3.00
                    ' for both, whatever the quantity.
                    m_NewRow("prezzo") = m_ucProduct.Prezzo + nVariantiImporto
                    m_NewRow("quantita") = m_ucProduct.Quantita
                    m_NewRow("importo") = m_ucProduct.Prezzo + nVariantiImporto
                    m_NewRow("varianti_ids") = sVariantiIds
                    m_NewRow("varianti_descrizioni") = sVariantiDescrizioni
                    m_NewRow("varianti_importo") = nVariantiImporto
                    m_NewRow("menu_giorno") = True
                    m_NewRow("ingredienti_ids") = sIngredientiIds
                    m_NewRow("ingredienti_descrizioni") = sIngredientiDescrizioni
                    m_NewRow("ingredienti_importo") = nIngredientiImporto
                    m_NewRow("posizione") = m_PosizioneGroup
                    m_NewRow("guid_menu") = m_GuidMenu
                    m_TableArticoliGruppo.Rows.InsertAt(m_NewRow, m_PosizioneGroup)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds up "prezzo" over every row of m_TableArticoliGruppo, whatever its group, and lists
    ''' their ids and names; rows priced 3.00 and 2.00 with ids 12 and 15 give 5.00 and "12; 15; ".
    ''' </summary>
    Private Sub getTotale()
        Dim m_total As Decimal = 0
        Dim m_varianti_ids, m_varianti_descrizioni As String
        Dim m_varianti_importo As Decimal = 0
        Dim m_ingredienti_ids, m_ingredienti_descrizioni As String

        m_varianti_ids = String.Empty
        m_varianti_descrizioni = String.Empty
        m_varianti_importo = 0
        m_ingredienti_ids = String.Empty
        m_ingredienti_descrizioni = String.Empty


        For Each m_row As DataRow In m_TableArticoliGruppo.Rows
            m_total += CDec(m_row("prezzo"))
            m_varianti_ids &= m_row("id_art").ToString & "; "
            m_varianti_descrizioni &= m_row("prodotto").ToString & "; "
        Next
        ' The variant result fields are reused for the whole-table totals, which is why
        ' getTotaleProdottiMenu must read them before this runs.
        m_ResultVariantiIds = m_varianti_ids
        m_ResultVariantiDescrizioni = m_varianti_descrizioni
        m_ResultVariantiImporto = m_total
    End Sub

    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Confirms only when the count equals m_ScelteMax; otherwise a localized reminder is shown and
    ''' the form stays open.
    ''' </summary>
    Private Sub btnConferma_Click(sender As Object, e As EventArgs) Handles btnConferma.Click
        Dim m_TextLanguage As String
        If m_ScelteMax > 0 Then
            If m_ScelteMax <> m_Selection_Count Then
                m_TextLanguage = getTextLanguage("menu_esegui_scelte", m_TextLanguage)
                Call MsgBoxExt(m_TextLanguage, True, True, False, Nothing, False, False)
                Exit Sub
            End If
        End If
        ' The group rows must be rewritten before getTotale, which both reads the updated table
        ' and overwrites the variant fields the rewrite consumes.
        Call getTotaleProdottiMenu()
        Call getTotale()
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' The timer is switched off first so the stored selection is applied just once per enabling.
    ''' </summary>
    Private Sub tTimer_Tick(sender As Object, e As EventArgs) Handles tTimer.Tick
        tTimer.Enabled = False
        Call CompilaSelezioneArticoli()
    End Sub
End Class
