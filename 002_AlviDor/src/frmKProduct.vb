' Shows one article as a modal order dialog with its picture, its price, ingredients that can be
' removed, and options that can be selected, and lets the user set a quantity. On load, tiles are
' built from the shared tables: ingredients into flPanelIngredienti, then the article's own
' choices followed by the category variants into flPanelVarianti, in that order. When
' m_IndexOrder_Edit points at a row of m_TableOrder_Edit, the stored ids and descriptions are
' applied back onto those tiles by position. Every toggle or quantity change recomputes the
' m_Result* fields and the price label. The caller reads those fields after DialogResult OK or
' Cancel.
Imports System.Text.RegularExpressions

Public Class frmKProduct
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' m_id_art selects ingredients (by id_rif) and the article's own choices (by id_art). m_id_sca
    ''' and m_id_rif select category variants by id_cat, and m_id_rif = 0 means only m_id_sca is
    ''' used.
    ''' </summary>
    Public m_id_art As Long = 0
    Public m_id_sca As Long = 0
    Public m_id_rif As Long = 0
    Public m_Articolo As String = String.Empty
    Public m_Descrizione As String = String.Empty
    ''' <summary>
    ''' 1 asks for a price on the numeric keypad at load, and 2 asks for a quantity there; any other
    ''' value asks for nothing.
    ''' </summary>
    Public m_TipoArticolo As Integer = 0
    ''' <summary>
    ''' Base unit price; the variant total is added to it before the sum is multiplied by
    ''' m_ResultQuantita.
    ''' </summary>
    Public m_Prezzo As Decimal = 0
    Public m_FileImage As String = String.Empty
    Public m_menu As Boolean = False
    ''' <summary>
    ''' When True, clicking a variant first clears every variant, and confirming requires at least
    ''' one selected variant.
    ''' </summary>
    Private m_SceltaUnica As Boolean = False
    ''' <summary>
    ''' Bitmap copy owned by this form, shown as picImage background and disposed in FormClosed.
    ''' </summary>
    Private m_LoadedImage As Image = Nothing

    ''' <summary>
    ''' Starts at 1, is kept at 1 or more by the minus button, and is set to 0 by the cancel
    ''' buttons.
    ''' </summary>
    Public m_ResultQuantita As Integer = 1
    ''' <summary>
    ''' Variant results rebuilt by getTotaleVarianti; ids and descriptions are each terminated by ";
    ''' ", and descriptions carry an "Nx " prefix when a tile quantity is above 1.
    ''' </summary>
    Public m_ResultVariantiIds As String = String.Empty
    Public m_ResultVariantiDescrizioni As String = String.Empty
    Public m_ResultVariantiImporto As Decimal = 0
    ''' <summary>
    ''' Ingredient results list the tiles the user deselected, meaning ingredients removed from the
    ''' article.
    ''' </summary>
    Public m_ResultIngredientids As String = String.Empty
    Public m_ResultIngredientiDescrizioni As String = String.Empty
    Public m_ResultIngredientiImporto As Decimal = 0


    ''' <summary>
    ''' Edit mode: the row at m_IndexOrder_Edit supplies ingredienti_ids, varianti_ids and
    ''' varianti_descrizioni, and -1 means a new order line.
    ''' </summary>
    Public m_TableOrder_Edit As New DataTable
    Public m_IndexOrder_Edit As Long = -1
    ''' <summary>
    ''' When True, confirming skips the zero-price check.
    ''' </summary>
    Public m_ModificaMenu As Boolean = False


    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Double buffering limits flicker while many tiles are added and repainted.
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
    End Sub
    ''' <summary>
    ''' Escape closes the dialog but, unlike the cancel buttons, leaves m_ResultQuantita unchanged.
    ''' </summary>
    Private Sub frmProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.Escape) Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The picture box is detached before disposal so it never paints an image that has already
    ''' been disposed.
    ''' </summary>
    Private Sub frmProduct_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If m_LoadedImage IsNot Nothing Then
            If picImage.BackgroundImage Is m_LoadedImage Then
                picImage.BackgroundImage = Nothing
            End If
            m_LoadedImage.Dispose()
            m_LoadedImage = Nothing
        End If
    End Sub
    Private Sub frmProduct_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' In accessibility mode the dialog sits at a fixed top margin and matches the order form's
        ' width and remaining height.
        If (m_accessibilita = True) Then
            Me.StartPosition = FormStartPosition.Manual
            Me.WindowState = FormWindowState.Normal
            Me.Top = m_accessibilita_margin
            Me.Height = frmKOrdine.Height - Me.Top
            Me.Width = frmKOrdine.Width
        End If
        SetControlDoubleBuffered(Me)
        SetControlDoubleBuffered(flPanelIngredienti)
        SetControlDoubleBuffered(flPanelVarianti)

        setLanguage()

        Me.BackColor = Color.WhiteSmoke
        Me.ForeColor = m_config_app_control_forecolor

        lblArticolo.ForeColor = m_config_app_control_forecolor
        lblDescrizione.ForeColor = m_config_app_control_forecolor
        lblVarianti.ForeColor = m_config_app_control_forecolor
        btnAnnulla.ForeColor = m_config_app_control_forecolor

        lblArticolo.Text = m_Articolo.ToUpper
        lblDescrizione.Text = m_Descrizione.ToLower
        lblQuantita.Text = m_ResultQuantita
        lblPrezzo.Text = "€ " & FormatNumber(m_Prezzo, 2)
        If m_FileImage <> String.Empty Then
            Try
                ' Any load failure keeps the designer's default picture. The file is copied into a
                ' bitmap so it is closed at once; the copy is released when the form closes.
                Using myFileImage As Image = Image.FromFile(m_FileImage)
                    m_LoadedImage = New Bitmap(myFileImage)
                End Using
                picImage.BackgroundImage = m_LoadedImage
            Catch ex As Exception

            End Try

        End If
        Me.Refresh()
        ' Order matters: choice tiles must precede category variant tiles in flPanelVarianti,
        ' because the Compila* methods below address tiles by index on that assumption.
        getIngredienti()
        getScelte()
        getVarianti()
        ' Restoration runs only after all tiles exist, and each Compila* method ends by
        ' recomputing its totals.
        If m_IndexOrder_Edit <> -1 Then
            CompilaScelteIngredienti()
            CompilaScelteProdotti()
            CompilaScelteVarianti()
        End If
        ' Menu items keep their quantity fixed, so the plus and minus buttons are disabled.
        If (m_menu = True) Then
            btnPiu.Enabled = False
            btnMeno.Enabled = False
        End If

        ' On OK the keypad value replaces the base price; on cancel the catalogue price stays.
        If m_TipoArticolo = 1 Then
            frmTastieraNumerica.m_Title = "RICHIESTA PREZZO"
            If frmTastieraNumerica.ShowDialog = Windows.Forms.DialogResult.OK Then
                m_Prezzo = frmTastieraNumerica.m_Value
                lblPrezzo.Text = FormatCurrency(m_Prezzo, 2)
            End If
            frmTastieraNumerica.Dispose()
        End If

        ' On OK the keypad value becomes the quantity and totals are recomputed; the keypad form
        ' is disposed after either answer.
        If m_TipoArticolo = 2 Then
            frmTastieraNumerica.m_RichiestaQuantita = True
            frmTastieraNumerica.m_Title = "RICHIESTA QUANTITA'"
            If frmTastieraNumerica.ShowDialog = Windows.Forms.DialogResult.OK Then
                m_ResultQuantita = frmTastieraNumerica.m_Value
                lblQuantita.Text = m_ResultQuantita
                getTotaleVarianti()
            End If
            frmTastieraNumerica.Dispose()
        End If


    End Sub
    Private Sub setLanguage()
        getTextLanguage("procuct_ingredienti", lblIngredienti.Text)
        getTextLanguage("procuct_varianti", lblVarianti.Text)
        getTextLanguage("product_aggiungi_carrello", btnAggiungiCarello.Text)
        getTextLanguage("procuct_annulla", btnAnnulla.Text)

    End Sub
    ''' <summary>
    ''' Builds one text-only tile per ingredient row whose id_rif equals the article id. Each tile
    ''' starts Selected, meaning included, so deselecting a tile marks that ingredient as removed.
    ''' The label and panel are hidden when there are no rows.
    ''' </summary>
    Private Sub getIngredienti()

        Dim row_ingredienti = m_TableIngredienti.Select("id_rif=" & m_id_art)

        Dim myIngredientiCount As Integer = 0

        For i = 0 To row_ingredienti.Length - 1
            Dim ucProdottiIngredienti As New ucProdotti
            ucProdottiIngredienti.Width = 188
            ucProdottiIngredienti.Height = 50
            ucProdottiIngredienti.pnlControl.BorderRadius = 8
            ucProdottiIngredienti.Padding = New Padding(2)
            ucProdottiIngredienti.ID = row_ingredienti(i)("id_sys").ToString
            ucProdottiIngredienti.Articolo = row_ingredienti(i)("Articolo").ToString.ToUpper
            ucProdottiIngredienti.lblArticolo.Top = 0
            ucProdottiIngredienti.lblArticolo.Height = ucProdottiIngredienti.Height
            ucProdottiIngredienti.picImage.Visible = False
            ucProdottiIngredienti.lblPrezzo.Visible = False
            ucProdottiIngredienti.Edit = False
            ucProdottiIngredienti.Selected = True
            ucProdottiIngredienti.lblArticolo.Font = New System.Drawing.Font("Segoe UI", 12, FontStyle.Bold)
            AddHandler ucProdottiIngredienti.SelectIndexChange, AddressOf EventIngredientiSelectIndexChange

            ucProdottiIngredienti.BackColor = Color.WhiteSmoke
            ucProdottiIngredienti.ForeColor = Color.Black
            flPanelIngredienti.Controls.Add(ucProdottiIngredienti)

            myIngredientiCount = myIngredientiCount + 1


        Next
        If myIngredientiCount > 0 Then
            lblIngredienti.Visible = True
            flPanelIngredienti.Visible = True
        Else
            lblIngredienti.Visible = False
            flPanelIngredienti.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Adds the article's own choice tiles (rows with id_art equal to the article) to
    ''' flPanelVarianti. Tile size depends on how many rows there are: with 2 rows the tiles are
    ''' 380x260, the tiles handle their own quantity, and the dialog's quantity controls are hidden;
    ''' with 3 rows they are 276x200; otherwise they are 184x136.
    ''' </summary>
    Private Sub getScelte()
        Dim myVaraintiCount As Integer = 0
        Dim rows As DataRow() = Nothing
        rows = m_TableVariant.Select("id_art=" & m_id_art)
        For i = 0 To rows.Length - 1
            Dim ucProdottiVarianti As New ucProdotti
            Select Case rows.Length
                Case 2
                    ucProdottiVarianti.Width = 380
                    ucProdottiVarianti.Height = 260
                    ucProdottiVarianti.QuantitaSelect = True
                    btnMeno.Visible = False
                    btnPiu.Visible = False
                    lblQuantita.Visible = False

                Case 3
                    ucProdottiVarianti.Width = 276
                    ucProdottiVarianti.Height = 200
                Case Else
                    ucProdottiVarianti.Width = 184
                    ucProdottiVarianti.Height = 136
            End Select
            ucProdottiVarianti.Padding = New Padding(2)
            ucProdottiVarianti.ID = rows(i)("id_sys").ToString
            ucProdottiVarianti.Articolo = rows(i)("Descrizione").ToString.ToUpper()
            ucProdottiVarianti.Prezzo = FormatNumber(rows(i)("Prezzo").ToString)

            ' A tile without an image hides its picture box and gets a fixed height of 145.
            Dim myImageName As String = getImageVariante(CLng(rows(i)("id_sys").ToString), False)
            ucProdottiVarianti.Image = myImageName
            If myImageName = String.Empty Then
                ucProdottiVarianti.picImage.Visible = False
                ucProdottiVarianti.Height = 145
            End If

            AddHandler ucProdottiVarianti.SelectIndexChange, AddressOf EventArticoloSelectIndexChange
            AddHandler ucProdottiVarianti.MouseDown, AddressOf Articoli_MouseDown
            AddHandler ucProdottiVarianti.MouseMove, AddressOf Articoli_MouseMove

            ucProdottiVarianti.BackColor = Color.WhiteSmoke
            ucProdottiVarianti.ForeColor = Color.Black
            flPanelVarianti.Controls.Add(ucProdottiVarianti)
            myVaraintiCount = myVaraintiCount + 1
            ' A single repaint after the 16th tile shows progress while a long list is still being
            ' built.
            If (myVaraintiCount = 16) Then
                Me.Refresh()
            End If
        Next
        If rows.Length > 0 Then
            lblVarianti.Visible = True
            flPanelVarianti.Visible = True
        Else
            lblVarianti.Visible = False
            flPanelVarianti.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Appends the category variants after the choice tiles, using the same size rules except that
    ''' quantity controls are not touched. The filter uses m_id_sca alone when m_id_rif is 0, and
    ''' otherwise matches either category.
    ''' </summary>
    Private Sub getVarianti()
        Dim myVaraintiCount As Integer = 0
        Dim rows As DataRow() = Nothing
        If (Me.m_id_rif = 0) Then
            rows = m_TableVariant.Select("id_cat=" & m_id_sca)
        Else
            rows = m_TableVariant.Select("id_cat=" & m_id_sca & " OR " & "id_cat=" & m_id_rif)
        End If

        For i = 0 To rows.Length - 1
            Dim ucProdottiVarianti As New ucProdotti
            Select Case rows.Length
                Case 2
                    ucProdottiVarianti.Width = 380
                    ucProdottiVarianti.Height = 260
                Case 3
                    ucProdottiVarianti.Width = 276
                    ucProdottiVarianti.Height = 200
                Case Else
                    ucProdottiVarianti.Width = 184
                    ucProdottiVarianti.Height = 136
            End Select
            ucProdottiVarianti.Padding = New Padding(2)
            ucProdottiVarianti.ID = rows(i)("id_sys").ToString
            ucProdottiVarianti.Articolo = rows(i)("Descrizione").ToString.ToUpper()
            ucProdottiVarianti.Prezzo = FormatNumber(rows(i)("Prezzo").ToString)

            Dim myImageName As String = getImageVariante(CLng(rows(i)("id_sys").ToString), False)
            ucProdottiVarianti.Image = myImageName
            If myImageName = String.Empty Then
                ucProdottiVarianti.picImage.Visible = False
                ucProdottiVarianti.Height = 145
            End If

            AddHandler ucProdottiVarianti.SelectIndexChange, AddressOf EventArticoloSelectIndexChange
            AddHandler ucProdottiVarianti.MouseDown, AddressOf Articoli_MouseDown
            AddHandler ucProdottiVarianti.MouseMove, AddressOf Articoli_MouseMove

            ucProdottiVarianti.BackColor = Color.WhiteSmoke
            ucProdottiVarianti.ForeColor = Color.Black
            flPanelVarianti.Controls.Add(ucProdottiVarianti)
            myVaraintiCount = myVaraintiCount + 1
            If (myVaraintiCount = 16) Then
                Me.Refresh()
            End If
        Next
        If rows.Length > 0 Then
            lblVarianti.Visible = True
            flPanelVarianti.Visible = True
        Else
            ' With no category rows, the panel stays visible if getScelte already filled it.
            If flPanelVarianti.Controls.Count > 0 Then
                lblVarianti.Visible = True
                flPanelVarianti.Visible = True
            Else
                lblVarianti.Visible = False
                flPanelVarianti.Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Toggles an ingredient. A deselected tile is drawn struck through in dark red to show the
    ''' ingredient is removed, and the ingredient totals are then rebuilt.
    ''' </summary>
    Private Sub EventIngredientiSelectIndexChange(sender As ucProdotti, e As EventArgs)
        sender.Selected = Not sender.Selected
        If sender.Selected = False Then
            sender.lblArticolo.Font = New System.Drawing.Font("Segoe UI ", 12, FontStyle.Bold Or FontStyle.Strikeout)
            sender.lblArticolo.ForeColor = Color.FromArgb(192, 0, 0)
        Else
            sender.lblArticolo.Font = New System.Drawing.Font("Segoe UI", 12, FontStyle.Bold)
            sender.lblArticolo.ForeColor = Color.Black
        End If
        getTotaleIngredienti()
    End Sub
    ''' <summary>
    ''' Toggles a variant and recomputes totals. In single-choice mode AzzeraSelezione first sets
    ''' the sender False, so the inversion always leaves the clicked tile selected; clicking a tile
    ''' that is already selected does not clear it.
    ''' </summary>
    Private Sub EventArticoloSelectIndexChange(sender As ucProdotti, e As EventArgs)
        Dim myIsSelect As Boolean = sender.Selected

        If (m_SceltaUnica) Then
            AzzeraSelezione()
        End If
        With sender
            .Quantita = .Quantita
            .Selected = Not sender.Selected
        End With

        lblPrezzo.Focus()
        getTotaleVarianti()
    End Sub
    Private Sub AzzeraSelezione()
        For X As Integer = 0 To flPanelVarianti.Controls.Count - 1
            Dim prod As ucProdotti = CType(flPanelVarianti.Controls(X), ucProdotti)
            prod.Selected = False
        Next
    End Sub
    ''' <summary>
    ''' Drag-to-scroll state: the cursor position and panel scroll offset captured when a variant
    ''' tile is pressed.
    ''' </summary>
    Public myMouseDepressed As Boolean = False
    Dim myMouseDownPoint As Point
    Dim myCurrAutoSMouseDown As Point
    Private Sub Articoli_MouseDown(sender As Object, e As MouseEventArgs)
        myMouseDownPoint = Me.PointToClient(Cursor.Position)
        myCurrAutoSMouseDown = flPanelVarianti.AutoScrollPosition
        myMouseDepressed = True
    End Sub
    ''' <summary>
    ''' Scrolls flPanelVarianti by dragging. AutoScrollPosition reads back negative offsets but is
    ''' set with positive ones, which is why Abs is used. Example: scrolled 100 px down, the getter
    ''' gives Y = -100; dragging from Y 200 to Y 170 gives a delta of 30, so the new Y is 100 + 30 =
    ''' 130 and the content moves up.
    ''' </summary>
    Private Sub Articoli_MouseMove(sender As Object, e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            If Me.myMouseDepressed Then
                Dim myCurrentPos As Point = Me.PointToClient(Cursor.Position)

                If Me.myMouseDownPoint <> myCurrentPos Then
                    Dim myDeltaDrag As Point = Me.myMouseDownPoint - CType(myCurrentPos, Size)
                    Dim myNewAutoSCRpos As New Point
                    myNewAutoSCRpos.X = System.Math.Abs(Me.myCurrAutoSMouseDown.X) + myDeltaDrag.X
                    myNewAutoSCRpos.Y = System.Math.Abs(Me.myCurrAutoSMouseDown.Y) + myDeltaDrag.Y
                    flPanelVarianti.AutoScrollPosition = myNewAutoSCRpos
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Win32 cursor functions from user32, together with the left-button-up flag value used by
    ''' mouse_event.
    ''' </summary>
    Public Declare Auto Function SetCursorPos Lib "User32.dll" _
          Alias "SetCursorPos" (
          ByVal X As Integer,
          ByVal Y As Integer
          ) As Long
    Public Declare Auto Function GetCursorPos Lib "User32.dll" _
      Alias "GetCursorPos" (
          ByRef lpPoint As Point
      ) As Long
    Public Const MOUSEEVENTF_LEFTUP As Integer = &H4 ' Left button up 
    Public Declare Sub mouse_event Lib "user32" (ByVal dwFlags As Long, ByVal dx As Long, ByVal dy As Long, ByVal cButtons As Long, ByVal dwExtraInfo As Long)

    ''' <summary>
    ''' No upper bound; each change reprices the label through getTotaleVarianti.
    ''' </summary>
    Private Sub btnPiu_Click(sender As Object, e As EventArgs) Handles btnPiu.Click
        m_ResultQuantita += 1
        lblQuantita.Text = m_ResultQuantita
        getTotaleVarianti()
    End Sub

    ''' <summary>
    ''' Quantity never drops below 1 through this button.
    ''' </summary>
    Private Sub btnMeno_Click(sender As Object, e As EventArgs) Handles btnMeno.Click
        If m_ResultQuantita > 1 Then
            m_ResultQuantita -= 1
            lblQuantita.Text = m_ResultQuantita
            getTotaleVarianti()
        End If
    End Sub
    ''' <summary>
    ''' Collects the deselected (removed) ingredient tiles into ids, descriptions and amount. The
    ''' tile Prezzo is summed even though ingredient tiles hide their price.
    ''' </summary>
    Private Sub getTotaleIngredienti()
        Dim myImportoTotale As Decimal = 0
        Dim myDescrizioni As String = String.Empty
        Dim myIds As String = String.Empty

        Dim i As Integer = 0

        For i = 0 To flPanelIngredienti.Controls.Count - 1
            Dim ucProdottiIngredienti As ucProdotti = CType(flPanelIngredienti.Controls(i), ucProdotti)
            If ucProdottiIngredienti.Selected = False Then
                myImportoTotale = myImportoTotale + ucProdottiIngredienti.Prezzo
                myIds = myIds & ucProdottiIngredienti.ID & "; "
                myDescrizioni = myDescrizioni & ucProdottiIngredienti.Articolo & "; "
            End If
        Next
        m_ResultIngredientids = myIds
        m_ResultIngredientiDescrizioni = myDescrizioni
        m_ResultIngredientiImporto = myImportoTotale

    End Sub
    ''' <summary>
    ''' Sums each selected variant as Prezzo times tile quantity and records "Nx " descriptions when
    ''' the quantity is above 1, which is the format CompilaScelteProdotti parses back. The label
    ''' shows quantity × (base + variants): base 8.00, one variant at 1.50 with quantity 2 gives
    ''' 3.00, and a dialog quantity of 2 gives 2 × 11.00 = 22.00.
    ''' </summary>
    Private Sub getTotaleVarianti()
        Dim myImportoTotale As Decimal = 0
        Dim myDescrizioni As String = String.Empty
        Dim myIds As String = String.Empty


        Dim i As Integer = 0


        For i = 0 To flPanelVarianti.Controls.Count - 1
            Dim ucProdottiVarianti As ucProdotti = CType(flPanelVarianti.Controls(i), ucProdotti)
            If ucProdottiVarianti.Selected = True Then
                Dim myQuantita As Integer = ucProdottiVarianti.Quantita
                If myQuantita > 1 Then
                    myImportoTotale = myImportoTotale + (ucProdottiVarianti.Prezzo * myQuantita)
                    myIds = myIds & ucProdottiVarianti.ID & "; "
                    myDescrizioni = myDescrizioni & myQuantita & "x " & ucProdottiVarianti.Articolo & "; "
                Else
                    myImportoTotale = myImportoTotale + ucProdottiVarianti.Prezzo
                    myIds = myIds & ucProdottiVarianti.ID & "; "
                    myDescrizioni = myDescrizioni & ucProdottiVarianti.Articolo & "; "
                End If
            End If
        Next
        m_ResultVariantiIds = myIds
        m_ResultVariantiDescrizioni = myDescrizioni
        m_ResultVariantiImporto = myImportoTotale


        lblPrezzo.Text = "€ " & FormatNumber(m_ResultQuantita * (m_Prezzo + myImportoTotale), 2)


    End Sub
    ''' <summary>
    ''' Restores removed ingredients from the stored id list. Splitting on ";" leaves entries like "
    ''' 12" and a trailing empty entry; Val ignores the blanks and turns the empty entry into 0.
    ''' Matching tiles are deselected and styled as removed, and nothing is done unless the stored
    ''' string contains at least one ";".
    ''' </summary>
    Private Sub CompilaScelteIngredienti()

        Dim row As DataRow = m_TableOrder_Edit.Rows(m_IndexOrder_Edit)
        Dim i As Integer = 0
        Dim myArrIds = Split(row("ingredienti_ids").ToString, ";")
        Dim myArrDesc = Split(row("ingredienti_descrizioni").ToString, ";")

        For x = 0 To flPanelIngredienti.Controls.Count - 1
            Dim ucProdottiIngredienti As ucProdotti = CType(flPanelIngredienti.Controls(i), ucProdotti)

            If InStr(row("ingredienti_ids").ToString, ";") > 0 Then
                For y As Integer = 0 To myArrIds.Length - 1
                    Dim id As Double = Val(myArrIds(y).ToString)
                    If id = ucProdottiIngredienti.ID Then
                        ucProdottiIngredienti.Selected = False
                        ucProdottiIngredienti.lblArticolo.Font = New System.Drawing.Font("Segoe UI", 12, FontStyle.Bold Or FontStyle.Strikeout)
                        ucProdottiIngredienti.lblArticolo.ForeColor = Color.FromArgb(192, 0, 0)
                    End If

                Next
            End If
            i = i + 1
        Next
        getTotaleIngredienti()
    End Sub
    ''' <summary>
    ''' Restores the article's own choices. The same id_art query as getScelte returns rows in the
    ''' same order, so row x matches tile x. When an id matches, the description at the same
    ''' position in the split list is checked for a leading count: "2x COLA" gives quantity 2, and
    ''' anything else gives quantity 1.
    ''' </summary>
    Private Sub CompilaScelteProdotti()


        Dim row As DataRow = m_TableOrder_Edit.Rows(m_IndexOrder_Edit)
        Dim rows As DataRow()
        Dim i As Integer = 0
        Dim myArrIds = Split(row("varianti_ids").ToString, ";")
        Dim myArrDesc = Split(row("varianti_descrizioni").ToString, ";")


        rows = m_TableVariant.Select("id_art=" & m_id_art)
        For x = 0 To rows.Length - 1
            Dim ucProdottiVarianti As ucProdotti = CType(flPanelVarianti.Controls(i), ucProdotti)
            If InStr(row("varianti_ids").ToString, ";") > 0 Then
                For y As Integer = 0 To myArrIds.Length - 1
                    Dim id As Double = Val(myArrIds(y).ToString)
                    Dim id_rows As Double = Val(rows(x)("id_sys").ToString)
                    If id = id_rows Then

                        Dim descrizione As String = myArrDesc(y)
                        ' Captures the digits before an "x" that ends a word, which is the prefix
                        ' written by getTotaleVarianti.
                        Dim pattern As String = "^(\d+)x\b"
                        Dim match As Match = Regex.Match(Trim(descrizione), pattern, RegexOptions.IgnoreCase)
                        If match.Success Then
                            Dim valNumerico As String = match.Groups(1).Value
                            ucProdottiVarianti.Quantita = valNumerico
                            ucProdottiVarianti.Selected = True
                        Else
                            ucProdottiVarianti.Quantita = 1
                            ucProdottiVarianti.Selected = True
                        End If

                    End If
                Next
            End If
            i = i + 1
        Next
        getTotaleVarianti()

    End Sub
    ''' <summary>
    ''' Restores category variants with the same query as getVarianti. Indexing starts after the
    ''' choice tiles (rowsPRD.Length) so each row lines up with the tile built for it. Only
    ''' selection is restored here; quantities are not.
    ''' </summary>
    Private Sub CompilaScelteVarianti()


        Dim row As DataRow = m_TableOrder_Edit.Rows(m_IndexOrder_Edit)
        Dim rows As DataRow()
        Dim rowsPRD As DataRow()
        Dim i As Integer = 2
        Dim myArrIds = Split(row("varianti_ids").ToString, ";")
        Dim myArrDesc = Split(row("varianti_descrizioni").ToString, ";")


        If (Me.m_id_rif = 0) Then
            rows = m_TableVariant.Select("id_cat=" & m_id_sca)
        Else
            rows = m_TableVariant.Select("id_cat=" & m_id_sca & " OR " & "id_cat=" & m_id_rif)
        End If
        rowsPRD = m_TableVariant.Select("id_art=" & Me.m_id_art)
        If (rowsPRD.Length = 0) Then
            i = 0
        Else
            i = rowsPRD.Length
        End If
        For x = 0 To rows.Length - 1
            Dim ucProdottiVarianti As ucProdotti = CType(flPanelVarianti.Controls(i), ucProdotti)
            If InStr(row("varianti_ids").ToString, ";") > 0 Then
                For y As Integer = 0 To myArrIds.Length - 1
                    Dim id As Double = Val(myArrIds(y).ToString)
                    Dim id_rows As Double = Val(rows(x)("id_sys").ToString)
                    If id = id_rows Then
                        ucProdottiVarianti.Selected = True
                    End If
                Next
            End If
            i = i + 1
        Next
        getTotaleVarianti()

    End Sub
    ''' <summary>
    ''' Both close and cancel report Cancel, with quantity 0 so the caller can tell that nothing was
    ''' added.
    ''' </summary>
    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs) Handles btnClose.Click, btnAnnulla.Click
        m_ResultQuantita = 0
        Me.DialogResult = DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Confirms the selection. In single-choice mode at least one variant must be selected. Outside
    ''' menu editing, a price label that parses as a number equal to 0 also blocks the confirmation
    ''' with the same localized message.
    ''' </summary>
    Private Sub btnConferma_Click(sender As Object, e As EventArgs) Handles btnAggiungiCarello.Click


        If m_SceltaUnica Then
            Dim myCount As Integer = 0
            For x As Integer = 0 To flPanelVarianti.Controls.Count - 1
                Dim prod As ucProdotti = CType(flPanelVarianti.Controls(x), ucProdotti)
                If prod.Selected = True Then
                    myCount = myCount + 1
                End If
            Next
            If myCount = 0 Then
                Dim myMessaggio As String = Nothing
                myMessaggio = getTextLanguage("product_esegui_selezione", myMessaggio)
                MsgBoxExt(myMessaggio, True, True)
                Exit Sub
            End If
        End If

        If m_ModificaMenu = False Then
            If IsNumeric(lblPrezzo.Text) Then
                If CDec(lblPrezzo.Text) = 0 Then
                    Dim myMessaggio As String = Nothing
                    myMessaggio = getTextLanguage("product_esegui_selezione", myMessaggio)
                    MsgBoxExt(myMessaggio, True, True)
                    Exit Sub
                End If
            End If
        End If

        ' Setting DialogResult closes the modal dialog; the caller then reads the m_Result*
        ' fields.
        Me.DialogResult = DialogResult.OK

    End Sub

End Class
