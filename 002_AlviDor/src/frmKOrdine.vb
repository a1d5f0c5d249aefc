' Builds a touch ordering screen: a strip of category tiles and a grid of product tiles, both
' filled from shared DataTables, with chosen items recorded in the shared m_TableOrder table. Load
' applies layout and colours from configuration globals, then calls CompilaCategorie before
' CompilaArticoli, because the first call picks m_Categoria and the second reads it. Tapping a
' category sets m_Categoria and rebuilds the grid. Tapping a product can open proposal or option
' dialogs, then adds or merges an order row and refreshes the totals. Scroll bars are hidden, so
' both panels scroll by dragging on their tiles or by the arrow pictures, and checkout is handed
' to frmKCheckout.
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Public Class frmKOrdine
    ''' <summary>
    ''' The Boolean wParam suits messages that take an on/off flag, such as WM_SETREDRAW declared
    ''' below, where False suspends painting of the window and True resumes it.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessage")>
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Boolean, ByVal lParam As Integer) As Integer
    End Function

    ''' <summary>
    ''' The rectangles go by reference to the native call, and SetLastError lets
    ''' Marshal.GetLastWin32Error report the cause when the call returns zero.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="ScrollWindowEx", SetLastError:=True)>
    Private Shared Function ScrollWindowEx(ByVal hWnd As IntPtr, ByVal dx As Integer, ByVal dy As Integer,
                                           ByRef prcScroll As Rectangle, ByRef prcClip As Rectangle, ByVal hrgnUpdate As IntPtr,
                                           ByRef prcUpdate As Rectangle, ByVal flags As UInteger) As Integer
    End Function

    Public Declare Auto Function SetCursorPos Lib "User32.dll" (ByVal X As Integer, ByVal Y As Integer) As Long

    ''' <summary>
    ''' GetCursorPos writes the cursor's screen position into the Point passed by reference.
    ''' </summary>
    Public Declare Auto Function GetCursorPos Lib "User32.dll" (ByRef lpPoint As Point) As Long

    ''' <summary>
    ''' Pairs with MOUSEEVENTF_LEFTUP below to send a synthetic left-button release through the
    ''' system input queue.
    ''' </summary>
    Public Declare Sub mouse_event Lib "user32" (ByVal dwFlags As Long, ByVal dx As Long, ByVal dy As Long, ByVal cButtons As Long, ByVal dwExtraInfo As Long)

    ''' <summary>
    ''' Bit flags for the flags argument of ScrollWindowEx. They can be combined with Or, for
    ''' example &amp;H1 Or &amp;H2 Or &amp;H4 = &amp;H7 scrolls child windows, invalidates the
    ''' uncovered area and erases it.
    ''' </summary>
    Private Const SW_INVALIDATE As UInt32 = &H2
    Private Const SW_ERASE As UInt32 = &H4
    Private Const SW_SCROLLCHILDREN As UInt32 = &H1

    Private Const WM_SETREDRAW = &HB

    ''' <summary>
    ''' Id of the category whose products the grid shows. It is 0 until the first category build,
    ''' which then stores the first row's id_sys. It is -2 when the home tile exists, which makes
    ''' CompilaArticoli build the home page instead. The allergen tile's -1 is never stored here,
    ''' because its tap is handled before the assignment.
    ''' </summary>
    Private m_Categoria As Integer = 0
    ''' <summary>
    ''' Only tTimer_Tick sets this to True, so product taps are ignored until that timer has fired
    ''' at least once.
    ''' </summary>
    Dim m_Load_Dati As Boolean = False

    Public Event SelectIndexChange As EventHandler

    ''' <summary>
    ''' Drag-scroll state for flpCategorie: the press point in form client coordinates, and the
    ''' panel's AutoScrollPosition at press time, which WinForms reports as negative offsets.
    ''' </summary>
    Public Cat_MouseDepressed As Boolean = False
    Private Cat_MouseDownPoint As Point
    Private Cat_CurrAutoSMouseDown As Point
    ''' <summary>
    ''' The same drag-scroll state, kept separately for flpArticoli so the two panels never share a
    ''' start point.
    ''' </summary>
    Public Art_MouseDepressed As Boolean = False
    Private Art_MouseDownPoint As Point
    Private Art_CurrAutoSMouseDown As Point

    Public Const MOUSEEVENTF_LEFTUP As Integer = &H4
    Private isScrolling As Boolean = False
    Private startScrollPos As Point
    Private startTouchPos As Point


    ''' <summary>
    ''' The styles are set after InitializeComponent so they apply to the finished form. UserPaint,
    ''' AllPaintingInWmPaint and double buffering make the form draw off-screen in one pass, which
    ''' limits flicker while many tiles are added. ResizeRedraw repaints the whole form on every
    ''' resize.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
    End Sub


    ''' <summary>
    ''' Escape closes the form at once, without the confirmation that btnHome_Click asks for when
    ''' the order is not empty. F10 opens the allergen dialog through its default instance and
    ''' disposes it afterwards, so the next opening creates a fresh form.
    ''' </summary>
    Private Sub frmOrdine_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.Escape) Then
            Me.Close()
        End If

        If e.KeyCode = Keys.F10 Then
            frmKAllergeni.ShowDialog()
            frmKAllergeni.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Layout is adjusted first, then colours, then content. The Refresh calls paint the form
    ''' before and after the tile build, which runs on the UI thread.
    ''' </summary>
    Private Sub frmOrdine_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Moves both panels down by the accessibility margin. pnlLeft also loses the same height
        ' so its bottom edge stays where it was.
        If m_accessibilita Then
            flpArticoli.Top = flpArticoli.Top + m_accessibilita_margin
            pnlLeft.Top = pnlLeft.Top + m_accessibilita_margin
            pnlLeft.Height = pnlLeft.Height - m_accessibilita_margin
        End If

        ' Without the banner, each panel moves to the top with the same gap above and below. For
        ' example, Me.Height 1080 and pnlBottom 120 give flpArticoli 1080 - 120 - 20 = 940 and
        ' pnlLeft 1080 - 120 - 40 = 920. These values override any Top set by the accessibility
        ' branch.
        If Not m_config_banner_top Then
            picBanner.Visible = False
            flpArticoli.Top = 10
            flpArticoli.Height = Me.Height - pnlBottom.Height - (2 * flpArticoli.Top)

            pnlLeft.Top = 20
            pnlLeft.Height = Me.Height - pnlBottom.Height - (2 * pnlLeft.Top)
        End If

        ' Only the arrow images are removed. The picture boxes keep their Click handlers and still
        ' scroll the category strip.
        If Not (m_config_category_icon_scroll) Then
            picCategoryUp.BackgroundImage = Nothing
            picCategoryDown.BackgroundImage = Nothing
        End If

        SetControlDoubleBuffered(Me)
        SetControlDoubleBuffered(Me.flpCategorie)
        SetControlDoubleBuffered(Me.flpArticoli)

        ' A missing or unreadable banner file is ignored, and the banner keeps whatever image it
        ' already had. Image.FromFile keeps the file open for as long as the image lives.
        Try
            Me.picBanner.BackgroundImage = Image.FromFile(m_Local_Dir_Config & "app_banner.png")
        Catch ex As Exception
        End Try

        Me.ForeColor = m_config_app_control_forecolor
        Me.pnlBottom.FillColor = m_config_app_backcolor
        Me.pnlRight.FillColor = m_config_app_backcolor

        Me.lblTotali.ForeColor = m_config_app_forecolor
        Me.lblCount.ForeColor = m_config_app_forecolor
        Me.lblHome.ForeColor = m_config_app_forecolor
        Me.picBanner.BackColor = m_config_app_control_backcolor

        ' AutoScroll stays on so AutoScrollPosition can be set, while the bars are hidden.
        ' Scrolling therefore happens only through the drag handlers and the arrow pictures.
        Me.flpCategorie.AutoScroll = True
        Me.flpCategorie.VerticalScroll.Visible = False
        Me.flpCategorie.HorizontalScroll.Visible = False

        Me.flpArticoli.AutoScroll = True
        Me.flpArticoli.WrapContents = True
        Me.flpArticoli.VerticalScroll.Visible = False
        Me.flpArticoli.HorizontalScroll.Visible = False

        ' Both labels stay blank until getTotali first runs after an item is added.
        Me.lblTotali.Text = String.Empty
        Me.lblCount.Text = String.Empty

        Me.Refresh()
        Me.CompilaCategorie()
        Me.CompilaArticoli()
        Me.Refresh()

        Dim sBufferSpeack As String = getTextLanguage("speack_welcome_ordine", Nothing)
        SpeackText(sBufferSpeack)
    End Sub


    ''' <summary>
    ''' Builds one tile per category row. A home tile comes first when enabled, and an allergen tile
    ''' comes last when enabled. The strip is hidden while tiles are added so it is not laid out and
    ''' repainted after every Add. When icon-left layout is configured, the work goes to
    ''' CompilaCategorieV2 instead.
    ''' </summary>
    Private Sub CompilaCategorie()
        If Not m_config_category_icon_left Then
            SetControlDoubleBuffered(Me.flpCategorie)
            flpCategorie.Visible = False
            flpCategorie.Controls.Clear()

            Me.checkButtonHome()

            For Each rTable As DataRow In m_TableCategory.Rows

                Dim objProdotto As New ucCategorie
                objProdotto.Width = Convert.ToInt32(m_config_category_width)
                objProdotto.Height = Convert.ToInt32(m_config_category_height)
                objProdotto.Margin = New Padding(8)
                objProdotto.ID = rTable("id_sys")

                ' Picks the caption column for the current language. When the translated column is
                ' empty, the caption falls back to the base descrizione column, which IT also
                ' uses. For example, EN with an empty descrizione_en shows descrizione in upper
                ' case.
                If m_language = "IT" Then
                    objProdotto.Categoria = rTable("descrizione").ToString.ToUpper
                End If
                If m_language = "EN" Then
                    objProdotto.Categoria = rTable("descrizione_en").ToString.ToUpper
                End If
                If m_language = "DE" Then
                    objProdotto.Categoria = rTable("descrizione_de").ToString.ToUpper
                End If
                If m_language = "FR" Then
                    objProdotto.Categoria = rTable("descrizione_fr").ToString.ToUpper
                End If
                If m_language = "ES" Then
                    objProdotto.Categoria = rTable("descrizione_es").ToString.ToUpper
                End If

                If objProdotto.Categoria = String.Empty Then
                    objProdotto.Categoria = rTable("descrizione").ToString.ToUpper
                End If

                ' The image name always comes from the base descrizione, whatever the language. A
                ' row with descrizione "Pizze" looks for m_Local_Dir_Image & "Pizze.png", so that
                ' directory value must already end with a separator.
                Dim sImageCategoria As String = m_Local_Dir_Image & rTable("descrizione").ToString & ".png"
                If IO.File.Exists(sImageCategoria) Then objProdotto.Image = sImageCategoria

                ' The tiles cover the strip and receive the mouse events, so MouseDown and
                ' MouseMove go to the drag-scroll handlers. SelectIndexChange handles the tap
                ' itself.
                AddHandler objProdotto.SelectIndexChange, AddressOf EventCategoriaSelectIndexChange
                AddHandler objProdotto.MouseDown, AddressOf Categorie_MouseDown
                AddHandler objProdotto.MouseMove, AddressOf Categorie_MouseMove

                SetControlDoubleBuffered(objProdotto)
                flpCategorie.Controls.Add(objProdotto)

                ' Only the first row reaches this while m_Categoria is still 0. If its id_sys is
                ' not numeric, Val returns 0 and the next row is tried. When checkButtonHome has
                ' already set -2, no category row is auto-selected.
                If m_Categoria = 0 Then
                    m_Categoria = Val(rTable("id_sys").ToString)
                    objProdotto.Seleziona(False)
                End If

            Next

            ' Added after the loop so the allergen tile always sits below every category.
            Me.checkButtonAllergeni()

            flpCategorie.Visible = True
        Else
            Me.CompilaCategorieV2()
        End If

    End Sub

    ''' <summary>
    ''' Repeats CompilaCategorie step for step but builds ucCategorieV2 tiles. Any change to tile
    ''' setup, captions or first-row selection has to be made in both methods to keep the two
    ''' layouts alike.
    ''' </summary>
    Private Sub CompilaCategorieV2()
        SetControlDoubleBuffered(Me.flpCategorie)
        flpCategorie.Visible = False
        flpCategorie.Controls.Clear()

        Me.checkButtonHome()

        For Each rTable As DataRow In m_TableCategory.Rows

            Dim objProdotto As New ucCategorieV2
            objProdotto.Width = Convert.ToInt32(m_config_category_width)
            objProdotto.Height = Convert.ToInt32(m_config_category_height)
            objProdotto.Margin = New Padding(8)
            objProdotto.ID = rTable("id_sys")

            If m_language = "IT" Then
                objProdotto.Categoria = rTable("descrizione").ToString.ToUpper
            End If
            If m_language = "EN" Then
                objProdotto.Categoria = rTable("descrizione_en").ToString.ToUpper
            End If
            If m_language = "DE" Then
                objProdotto.Categoria = rTable("descrizione_de").ToString.ToUpper
            End If
            If m_language = "FR" Then
                objProdotto.Categoria = rTable("descrizione_fr").ToString.ToUpper
            End If
            If m_language = "ES" Then
                objProdotto.Categoria = rTable("descrizione_es").ToString.ToUpper
            End If

            If objProdotto.Categoria = String.Empty Then
                objProdotto.Categoria = rTable("descrizione").ToString.ToUpper
            End If

            Dim sImageCategoria As String = m_Local_Dir_Image & rTable("descrizione").ToString & ".png"
            If IO.File.Exists(sImageCategoria) Then objProdotto.Image = sImageCategoria

            AddHandler objProdotto.SelectIndexChange, AddressOf EventCategoriaSelectIndexChange
            AddHandler objProdotto.MouseDown, AddressOf Categorie_MouseDown
            AddHandler objProdotto.MouseMove, AddressOf Categorie_MouseMove

            SetControlDoubleBuffered(objProdotto)
            flpCategorie.Controls.Add(objProdotto)

            If m_Categoria = 0 Then
                m_Categoria = Val(rTable("id_sys").ToString)
                objProdotto.Seleziona(False)
            End If

        Next

        Me.checkButtonAllergeni()

        flpCategorie.Visible = True
    End Sub

    ''' <summary>
    ''' Adds the home tile with the sentinel ID -2 and sets m_Categoria to -2, so the form opens on
    ''' CompilaHomePage. Its caption is fixed text and is not taken from the language columns.
    ''' </summary>
    Private Sub checkButtonHome()
        If Not m_config_view_icon_home Then Exit Sub

        Dim objProdotto As New ucCategorieV2
        objProdotto.Width = Convert.ToInt32(m_config_category_width)
        objProdotto.Height = Convert.ToInt32(m_config_category_height)
        objProdotto.ID = -2
        objProdotto.Margin = New Padding(10)
        objProdotto.Categoria = "MENU PRINCIPALE"
        objProdotto.Margin = New Padding(8)

        Dim sImageCategoria As String = m_Local_Dir_Image & "homepage.png"
        If IO.File.Exists(sImageCategoria) Then objProdotto.Image = sImageCategoria

        AddHandler objProdotto.SelectIndexChange, AddressOf EventCategoriaSelectIndexChange
        AddHandler objProdotto.MouseDown, AddressOf Categorie_MouseDown
        AddHandler objProdotto.MouseMove, AddressOf Categorie_MouseMove

        m_Categoria = -2
        objProdotto.Seleziona(False)
        SetControlDoubleBuffered(objProdotto)
        flpCategorie.Controls.Add(objProdotto)

    End Sub

    ''' <summary>
    ''' Adds the allergen tile with ID -1 and a fixed height of 75. EventCategoriaSelectIndexChange
    ''' recognises this tile by its caption "ALLERGENI", not by its ID, so renaming the caption
    ''' would send the tap down the normal category path.
    ''' </summary>
    Private Sub checkButtonAllergeni()
        If Not m_config_allergeni Then Exit Sub

        Dim objProdotto As New ucCategorieV2
        objProdotto.Width = Convert.ToInt32(m_config_category_width)
        objProdotto.Height = 75
        objProdotto.ID = -1
        objProdotto.Margin = New Padding(10)
        objProdotto.Categoria = "ALLERGENI"

        AddHandler objProdotto.SelectIndexChange, AddressOf EventCategoriaSelectIndexChange
        AddHandler objProdotto.MouseDown, AddressOf Categorie_MouseDown
        AddHandler objProdotto.MouseMove, AddressOf Categorie_MouseMove

        objProdotto.Margin = New Padding(8)
        ' The rounded teal fill and white text are applied after construction to set this tile
        ' apart from the category tiles.
        objProdotto.pnlControl.BorderRadius = 15
        objProdotto.pnlControl.FillColor = Color.FromArgb(0, 192, 192)
        objProdotto.lblCategoria.ForeColor = Color.White

        SetControlDoubleBuffered(objProdotto)
        flpCategorie.Controls.Add(objProdotto)

    End Sub


    ''' <summary>
    ''' Fills the grid with the home layout: the headings, category shortcuts and banner from
    ''' CompilaHomeCategorie, then at most nine products. If the product table has no columns yet,
    ''' the method returns with the grid cleared and not yet made visible again.
    ''' </summary>
    Private Sub CompilaHomePage()
        Dim iCountLoad As Integer = 0

        SetControlDoubleBuffered(Me.flpArticoli)
        flpArticoli.Visible = False
        flpArticoli.Controls.Clear()

        If m_TableProduct.Columns.Count = 0 Then Exit Sub

        pIndicator.Visible = True

        Me.CompilaHomeCategorie()

        ' Picks products whose Cantina text contains HOME anywhere. The same column is checked
        ' again below for badge keywords.
        Dim rListProduct() As DataRow = m_TableProduct.Select("Cantina LIKE '%HOME%'")
        For Each rTable As DataRow In rListProduct

            iCountLoad = iCountLoad + 1

            Dim objProdotto As New ucProdotti
            ' Width comes from configuration and height is fixed at 188. On forms wider than 1400
            ' the width becomes 288.
            objProdotto.Width = Convert.ToInt32(m_config_product_width)
            objProdotto.Height = 188
            If Me.Width > 1400 Then objProdotto.Width = 288
            objProdotto.ID = rTable("id_sys").ToString
            objProdotto.ID_Cat = rTable("id_sca").ToString
            objProdotto.ID_Rif = rTable("id_cat").ToString

            ' TipoArticolo is set only when richiedi_quantita has text. Otherwise the tile keeps
            ' its own default.
            If rTable("richiedi_quantita").ToString <> String.Empty Then
                objProdotto.TipoArticolo = rTable("richiedi_quantita").ToString
            End If

            If m_language = "IT" Then
                objProdotto.Articolo = rTable("articolo").ToString.ToUpper
            End If
            If m_language = "EN" Then
                objProdotto.Articolo = rTable("articolo_en").ToString.ToUpper
            End If
            If m_language = "DE" Then
                objProdotto.Articolo = rTable("articolo_de").ToString.ToUpper
            End If
            If m_language = "FR" Then
                objProdotto.Articolo = rTable("articolo_fr").ToString.ToUpper
            End If
            If m_language = "ES" Then
                objProdotto.Articolo = rTable("articolo_es").ToString.ToUpper
            End If
            If objProdotto.Articolo = String.Empty Then objProdotto.Articolo = rTable("articolo").ToString.ToUpper

            If m_language = "IT" Then
                objProdotto.Descrizione = rTable("descrizione").ToString.ToUpper
            End If
            If m_language = "EN" Then
                objProdotto.Descrizione = rTable("descrizione_en").ToString.ToUpper
            End If
            If m_language = "DE" Then
                objProdotto.Descrizione = rTable("descrizione_de").ToString.ToUpper
            End If
            If m_language = "FR" Then
                objProdotto.Descrizione = rTable("descrizione_fr").ToString.ToUpper
            End If
            If m_language = "ES" Then
                objProdotto.Descrizione = rTable("descrizione_es").ToString.ToUpper
            End If
            If objProdotto.Descrizione = String.Empty Then objProdotto.Descrizione = rTable("descrizione").ToString.ToUpper

            objProdotto.Prezzo = rTable("listino1").ToString

            objProdotto.Image = getImageArticolo(rTable("id_sys").ToString)
            objProdotto.MenuGiorno = rTable("MenuGiorno").ToString

            ' Shows how many of this product are already in the order as top-level rows, so counts
            ' survive a grid rebuild.
            Dim iBuffer As Integer = getQuantitaOrdinate(rTable("id_sys").ToString)
            If iBuffer > 0 Then
                objProdotto.Quantita = iBuffer
            End If

            AddHandler objProdotto.SelectIndexChange, AddressOf EventArticoloSelectIndexChange
            AddHandler objProdotto.MouseDown, AddressOf flpArticoli_MouseDown
            AddHandler objProdotto.MouseMove, AddressOf flpArticoli_MouseMove

            ' Keyword badges come from Cantina: NEWS and SPECIAL both show pNews, and VEGETARIANO
            ' and VEGAN both show pVegetariano.
            If rTable("Cantina").ToString.ToUpper.Contains("NEWS") Then objProdotto.pNews.Visible = True
            If rTable("Cantina").ToString.ToUpper.Contains("SPECIAL") Then objProdotto.pNews.Visible = True
            If rTable("Cantina").ToString.ToUpper.Contains("PICCANTE") Then objProdotto.pPiccante.Visible = True
            If rTable("Cantina").ToString.ToUpper.Contains("VEGETARIANO") Then objProdotto.pVegetariano.Visible = True
            If rTable("Cantina").ToString.ToUpper.Contains("VEGAN") Then objProdotto.pVegetariano.Visible = True

            ' When pNews is hidden, a visible spicy or vegetarian badge moves into pNews's left
            ' position, so no gap is left at the start.
            If Not objProdotto.pNews.Visible And objProdotto.pPiccante.Visible Then objProdotto.pPiccante.Left = objProdotto.pNews.Left
            If Not objProdotto.pNews.Visible And objProdotto.pVegetariano.Visible Then objProdotto.pVegetariano.Left = objProdotto.pNews.Left

            SetControlDoubleBuffered(objProdotto)
            flpArticoli.Controls.Add(objProdotto)

            ' A richiedi_quantita value of 4 disables the tile. CDbl raises an
            ' InvalidCastException if the column holds non-numeric text.
            If rTable("richiedi_quantita").ToString <> String.Empty Then
                If CDbl(rTable("richiedi_quantita").ToString) = 4 Then
                    objProdotto.Disabled = True
                End If
            End If
            ' The counter goes up before the tile is built, so the ninth product is the last one
            ' added.
            If iCountLoad = 9 Then Exit For

        Next

        pIndicator.Visible = False
        flpArticoli.Visible = True

    End Sub
    ''' <summary>
    ''' Rebuilds the product grid for m_Categoria, or hands off to CompilaHomePage when it is -2. It
    ''' runs from Load, after a category tap, after a cancelled checkout and from a filter chip.
    ''' When the best-seller option is on, that panel is added before the category products.
    ''' </summary>
    Private Sub CompilaArticoli(Optional sTag As String = "")
        Dim iCountLoad As Integer = 0

        If m_Categoria = -2 Then
            Me.CompilaHomePage()
            Exit Sub
        End If

        SetControlDoubleBuffered(Me.flpArticoli)
        flpArticoli.Visible = False
        flpArticoli.Controls.Clear()

        If m_TableProduct.Columns.Count = 0 Then Exit Sub

        pIndicator.Visible = True
        If m_config_piu_venduti Then Me.CompilaProdottiPiuVenduti()

        ' m_Categoria is an Integer, so the filter is numeric. For example, 12 gives "id_sca=12".
        Dim rListProduct() As DataRow = m_TableProduct.Select("id_sca=" & m_Categoria)

        For Each rTable As DataRow In rListProduct

            iCountLoad = iCountLoad + 1

            Dim objProdotto As New ucProdotti
            objProdotto.Width = Convert.ToInt32(m_config_product_width)
            objProdotto.Height = Convert.ToInt32(m_config_product_height)
            objProdotto.ID = rTable("id_sys").ToString
            objProdotto.ID_Cat = rTable("id_sca").ToString
            objProdotto.ID_Rif = rTable("id_cat").ToString

            If rTable("richiedi_quantita").ToString <> String.Empty Then
                objProdotto.TipoArticolo = rTable("richiedi_quantita").ToString
            End If

            If m_language = "IT" Then
                objProdotto.Articolo = rTable("articolo").ToString.ToUpper
            End If
            If m_language = "EN" Then
                objProdotto.Articolo = rTable("articolo_en").ToString.ToUpper
            End If
            If m_language = "DE" Then
                objProdotto.Articolo = rTable("articolo_de").ToString.ToUpper
            End If
            If m_language = "FR" Then
                objProdotto.Articolo = rTable("articolo_fr").ToString.ToUpper
            End If
            If m_language = "ES" Then
                objProdotto.Articolo = rTable("articolo_es").ToString.ToUpper
            End If

            If objProdotto.Articolo = String.Empty Then objProdotto.Articolo = rTable("articolo").ToString.ToUpper

            '' Descrizione
            If m_language = "IT" Then
                objProdotto.Descrizione = rTable("descrizione").ToString.ToUpper
            End If
            If m_language = "EN" Then
                objProdotto.Descrizione = rTable("descrizione_en").ToString.ToUpper
            End If
            If m_language = "DE" Then
                objProdotto.Descrizione = rTable("descrizione_de").ToString.ToUpper
            End If
            If m_language = "FR" Then
                objProdotto.Descrizione = rTable("descrizione_fr").ToString.ToUpper
            End If
            If m_language = "ES" Then
                objProdotto.Descrizione = rTable("descrizione_es").ToString.ToUpper
            End If

            If objProdotto.Descrizione = String.Empty Then objProdotto.Descrizione = rTable("descrizione").ToString.ToUpper

            objProdotto.Prezzo = rTable("listino1").ToString
            objProdotto.Image = getImageArticolo(rTable("id_sys").ToString)
            objProdotto.MenuGiorno = rTable("MenuGiorno").ToString

            Dim iBuffer As Integer = getQuantitaOrdinate(rTable("id_sys").ToString)
            If iBuffer > 0 Then
                objProdotto.Quantita = iBuffer
            End If

            AddHandler objProdotto.SelectIndexChange, AddressOf EventArticoloSelectIndexChange
            AddHandler objProdotto.MouseDown, AddressOf flpArticoli_MouseDown
            AddHandler objProdotto.MouseMove, AddressOf flpArticoli_MouseMove

            ''**CUTOMIZZAZIONE
            If rTable("richiedi_quantita").ToString = "13" Then
                objProdotto.Banner = True
                objProdotto.AutoScaleMode = AutoScaleMode.None
                objProdotto.Width = flpArticoli.Width - 22
                objProdotto.Height = 298

            End If

            ' Same badge rules and badge shift as in CompilaHomePage.
            If rTable("Cantina").ToString.ToUpper.Contains("NEWS") Then objProdotto.pNews.Visible = True
            If rTable("Cantina").ToString.ToUpper.Contains("SPECIAL") Then objProdotto.pNews.Visible = True
            If rTable("Cantina").ToString.ToUpper.Contains("PICCANTE") Then objProdotto.pPiccante.Visible = True
            If rTable("Cantina").ToString.ToUpper.Contains("VEGETARIANO") Then objProdotto.pVegetariano.Visible = True
            If rTable("Cantina").ToString.ToUpper.Contains("VEGAN") Then objProdotto.pVegetariano.Visible = True

            If Not objProdotto.pNews.Visible And objProdotto.pPiccante.Visible Then objProdotto.pPiccante.Left = objProdotto.pNews.Left
            If Not objProdotto.pNews.Visible And objProdotto.pVegetariano.Visible Then objProdotto.pVegetariano.Left = objProdotto.pNews.Left

            SetControlDoubleBuffered(objProdotto)
            flpArticoli.Controls.Add(objProdotto)

            ' Disabling comes after the Add, as on the home page, and uses the same CDbl rule.
            If rTable("richiedi_quantita").ToString <> String.Empty Then
                If CDbl(rTable("richiedi_quantita").ToString) = 4 Then
                    objProdotto.Disabled = True
                End If
            End If

        Next

        pIndicator.Visible = False
        flpArticoli.Visible = True
    End Sub

    ''' <summary>
    ''' Builds a rounded panel holding four fixed chips: Tutto, Pollo, Carne and Altro. The chip
    ''' whose text matches sTag, ignoring case, gets the application colours. Tutto is also
    ''' highlighted when sTag is empty. Each chip's Click goes to EventAFiltroChange, which rebuilds
    ''' the grid with that chip's text, and the panel is appended to flpArticoli.
    ''' </summary>
    Private Sub CompilaProdottiFiltri(Optional sTag As String = "")
        Dim iCountLoad As Integer = 0

        Dim iPazioPositionX As Integer = 4
        Dim iPazioPositionY As Integer = 189

        Dim oPanel As New Guna.UI2.WinForms.Guna2Panel
        oPanel.Height = 70
        oPanel.Width = flpArticoli.Width - 40
        oPanel.FillColor = pnlLeft.FillColor
        oPanel.ForeColor = pnlLeft.ForeColor
        oPanel.BorderThickness = 0
        oPanel.BorderRadius = 30
        oPanel.Padding = New Padding(4)
        oPanel.Margin = New Padding(4)

        Dim oFlowPanelSotto As New FlowLayoutPanel
        oFlowPanelSotto.Dock = DockStyle.Fill
        oFlowPanelSotto.BackColor = Color.Transparent
        oFlowPanelSotto.AutoScroll = False
        oPanel.Controls.Add(oFlowPanelSotto)

        Dim objProdotto As New Guna.UI2.WinForms.Guna2Chip
        objProdotto.Text = "Tutto"
        objProdotto.FillColor = Color.White
        objProdotto.ForeColor = Color.Black
        objProdotto.IsClosable = False
        objProdotto.Margin = New Padding(12)
        objProdotto.Width = 180
        objProdotto.BorderColor = Color.Black
        objProdotto.Font = New Font("Segoe UI", 12, FontStyle.Bold)
        ' Or evaluates both sides, which is harmless here because sTag is never Nothing.
        If sTag = String.Empty Or sTag.ToUpper = objProdotto.Text.ToUpper Then
            objProdotto.FillColor = m_config_app_backcolor
            objProdotto.ForeColor = m_config_app_forecolor
        End If

        AddHandler objProdotto.Click, AddressOf EventAFiltroChange
        oFlowPanelSotto.Controls.Add(objProdotto)

        objProdotto = New Guna.UI2.WinForms.Guna2Chip
        objProdotto.Text = "Pollo"
        objProdotto.FillColor = Color.White
        objProdotto.ForeColor = Color.Black
        objProdotto.IsClosable = False
        objProdotto.Margin = New Padding(12)
        objProdotto.Width = 180
        objProdotto.BorderColor = Color.Black
        objProdotto.Font = New Font("Segoe UI", 12, FontStyle.Bold)
        If sTag.ToUpper = objProdotto.Text.ToUpper Then
            objProdotto.FillColor = m_config_app_backcolor
            objProdotto.ForeColor = m_config_app_forecolor
        End If

        AddHandler objProdotto.Click, AddressOf EventAFiltroChange
        oFlowPanelSotto.Controls.Add(objProdotto)

        objProdotto = New Guna.UI2.WinForms.Guna2Chip
        objProdotto.Text = "Carne"
        objProdotto.FillColor = Color.White
        objProdotto.ForeColor = Color.Black
        objProdotto.IsClosable = False
        objProdotto.Margin = New Padding(12)
        objProdotto.Width = 180
        objProdotto.BorderColor = Color.Black
        objProdotto.Font = New Font("Segoe UI", 12, FontStyle.Bold)
        If sTag.ToUpper = objProdotto.Text.ToUpper Then
            objProdotto.FillColor = m_config_app_backcolor
            objProdotto.ForeColor = m_config_app_forecolor
        End If

        AddHandler objProdotto.Click, AddressOf EventAFiltroChange
        oFlowPanelSotto.Controls.Add(objProdotto)

        objProdotto = New Guna.UI2.WinForms.Guna2Chip
        objProdotto.Text = "Altro"
        objProdotto.FillColor = Color.White
        objProdotto.ForeColor = Color.Black
        objProdotto.IsClosable = False
        objProdotto.Margin = New Padding(12)
        objProdotto.Width = 180
        objProdotto.BorderColor = Color.Black
        objProdotto.Font = New Font("Segoe UI", 12, FontStyle.Bold)
        If sTag.ToUpper = objProdotto.Text.ToUpper Then
            objProdotto.FillColor = m_config_app_backcolor
            objProdotto.ForeColor = m_config_app_forecolor
        End If

        AddHandler objProdotto.Click, AddressOf EventAFiltroChange
        oFlowPanelSotto.Controls.Add(objProdotto)

        flpArticoli.Controls.Add(oPanel)

    End Sub


    ''' <summary>
    ''' Adds the home page header, up to four category shortcut tiles two per row, a full-width
    ''' banner, and a second header, all into flpArticoli. The tiles reuse
    ''' EventCategoriaSelectIndexChange, so tapping one behaves like tapping that category in the
    ''' left strip.
    ''' </summary>
    Private Sub CompilaHomeCategorie()
        Dim iCountLoad As Integer = 0

        Dim iPazioPositionX As Integer = 4


        '' SIZE ORIZZONTALE
        Dim iItemXWidth As Integer = flpArticoli.Width / 2 - 14

        '' SIZE VERTICALE 
        Dim iItemYWidth As Integer = 175

        ' Each label is given almost the full grid width, so the flow layout puts every heading on
        ' its own row.
        Dim objlabel As Label

        objlabel = New Label
        objlabel.Text = "Scopri il nostro menù"
        objlabel.Font = New Font("Tahoma", 30, FontStyle.Bold)
        objlabel.ForeColor = Color.FromArgb(20, 20, 20)
        objlabel.Dock = DockStyle.Top
        objlabel.Width = flpArticoli.Width - 20
        objlabel.Height = 52
        objlabel.TextAlign = ContentAlignment.MiddleLeft
        objlabel.Padding = New Padding(5, 0, 5, 0)
        flpArticoli.Controls.Add(objlabel)

        objlabel = New Label
        objlabel.Text = " Hamburger italiani, carne Argentina alla griglia, specialità tex mex e molto altro"
        objlabel.Font = New Font("Tahoma", 15, FontStyle.Regular)
        objlabel.ForeColor = Color.FromArgb(20, 20, 20)
        objlabel.Dock = DockStyle.Top
        objlabel.Width = flpArticoli.Width - 20
        objlabel.Height = 30
        objlabel.TextAlign = ContentAlignment.MiddleLeft
        objlabel.Padding = New Padding(5, 0, 5, 5)
        flpArticoli.Controls.Add(objlabel)

        ' Prefers categories whose Centro_Costo contains HOME. If none match, it uses every
        ' category with id_sys > 0.
        Dim rListProduct() As DataRow = m_TableCategory.Select("Centro_Costo LIKE '%HOME%'")
        If rListProduct.Length < 1 Then rListProduct = m_TableCategory.Select("id_sys>0")

        For Each rTable As DataRow In rListProduct
            iCountLoad = iCountLoad + 1

            ' The width is half the grid minus 14, so two tiles fit per row. The "/" gives a
            ' Double, and the Integer assignment rounds half to even: width 1000 gives 486, and
            ' width 1001 gives 486.5, stored as 486.
            Dim objProdotto As New ucCategorieV2
            objProdotto.Width = iItemXWidth
            objProdotto.Height = iItemYWidth
            objProdotto.Padding = New Padding(10)
            ' The picture is 120 wide and the caption starts at 130 and fills the rest. On a
            ' 486-wide tile the caption is 356 wide.
            objProdotto.lblCategoria.BorderRadius = 24

            objProdotto.picImage.Width = 120

            objProdotto.lblCategoria.Left = 130
            objProdotto.lblCategoria.Width = iItemXWidth - objProdotto.lblCategoria.Left

            objProdotto.lblCategoria.Font = New Font("Cooper Black", 15, FontStyle.Regular)

            objProdotto.ID = rTable("id_sys").ToString

            If m_language = "IT" Then
                objProdotto.Categoria = rTable("descrizione").ToString.ToUpper
            End If
            If m_language = "EN" Then
                objProdotto.Categoria = rTable("descrizione_en").ToString.ToUpper
            End If
            If m_language = "DE" Then
                objProdotto.Categoria = rTable("descrizione_de").ToString.ToUpper
            End If
            If m_language = "FR" Then
                objProdotto.Categoria = rTable("descrizione_fr").ToString.ToUpper
            End If
            If m_language = "ES" Then
                objProdotto.Categoria = rTable("descrizione_es").ToString.ToUpper
            End If
            If objProdotto.Categoria = String.Empty Then objProdotto.Categoria = rTable("descrizione").ToString.ToUpper

            Dim sImageCategoria As String = m_Local_Dir_Image & rTable("descrizione").ToString & ".png"
            If IO.File.Exists(sImageCategoria) Then objProdotto.Image = sImageCategoria

            ' Only the tap handler is attached. A drag that starts on these tiles does not scroll
            ' the grid.
            AddHandler objProdotto.SelectIndexChange, AddressOf EventCategoriaSelectIndexChange

            SetControlDoubleBuffered(objProdotto)
            flpArticoli.Controls.Add(objProdotto)

            ' iPazioPositionX is 4 here and serves as the limit, so at most four shortcuts are
            ' shown.
            If iCountLoad = iPazioPositionX Then Exit For
        Next

        ' The banner tile has ID 0 and no handlers. Its image is set only when app_banner_home.png
        ' exists.
        Dim oBannerA As New ucProdotti
        oBannerA.ID = 0
        oBannerA.Banner = True
        If IO.File.Exists(m_Local_Dir_Config & "app_banner_home.png") Then oBannerA.Image = m_Local_Dir_Config & "app_banner_home.png"
        oBannerA.AutoScaleMode = AutoScaleMode.None
        oBannerA.Width = flpArticoli.Width - 22
        oBannerA.Height = 248
        flpArticoli.Controls.Add(oBannerA)

        objlabel = New Label
        objlabel.Text = "Novità"
        objlabel.Font = New Font("Tahoma", 30, FontStyle.Bold)
        objlabel.ForeColor = Color.FromArgb(20, 20, 20)
        objlabel.Dock = DockStyle.Top
        objlabel.Width = flpArticoli.Width - 20
        objlabel.Height = 52
        objlabel.TextAlign = ContentAlignment.MiddleLeft
        objlabel.Padding = New Padding(5, 0, 5, 0)
        flpArticoli.Controls.Add(objlabel)

        objlabel = New Label
        objlabel.Text = " Scopri tutte le ultime novità del mondo Trattoria Esempio"
        objlabel.Font = New Font("Tahoma", 15, FontStyle.Regular)
        objlabel.ForeColor = Color.FromArgb(20, 20, 20)
        objlabel.Dock = DockStyle.Top
        objlabel.Width = flpArticoli.Width - 20
        objlabel.Height = 30
        objlabel.TextAlign = ContentAlignment.MiddleLeft
        objlabel.Padding = New Padding(5, 0, 5, 5)
        flpArticoli.Controls.Add(objlabel)
    End Sub


    ''' <summary>
    ''' Adds a rounded best-seller panel built from m_TablePiuVenduti rows: a title, then up to four
    ''' 189-wide tiles, or eight 277-wide tiles on forms wider than 1200. The panel is 40 taller
    ''' than a product tile and its tiles are 12 shorter. With a product height of 250, the panel is
    ''' 290 and the tiles are 238. These tiles show no quantity or keyword badges.
    ''' </summary>
    Private Sub CompilaProdottiPiuVenduti()
        Dim iCountLoad As Integer = 0

        Dim iPazioPositionX As Integer = 4


        '' SIZE ORIZZONTALE
        Dim iItemXWidth As Integer = 189

        Dim oPanel As New Guna.UI2.WinForms.Guna2Panel
        oPanel.Height = m_config_product_height + 40
        oPanel.Width = flpArticoli.Width - 40
        oPanel.FillColor = pnlLeft.FillColor
        oPanel.ForeColor = pnlLeft.ForeColor
        oPanel.BorderThickness = 0
        oPanel.BorderRadius = 30
        oPanel.Padding = New Padding(8)
        oPanel.Margin = New Padding(11)

        Dim oFlowPanel As New FlowLayoutPanel
        oFlowPanel.Dock = DockStyle.Fill
        oFlowPanel.BackColor = Color.Transparent
        oFlowPanel.AutoScroll = False
        oPanel.Controls.Add(oFlowPanel)

        Dim oLabelTitle As New Label
        oLabelTitle.Text = "PRODOTTI PIU' VENDUTI"
        oLabelTitle.Font = New Font("Segoe UI", 14, FontStyle.Bold)
        oLabelTitle.Dock = DockStyle.Top
        oLabelTitle.Width = oFlowPanel.Width
        oLabelTitle.Height = 32
        oLabelTitle.TextAlign = ContentAlignment.BottomCenter
        oFlowPanel.Controls.Add(oLabelTitle)

        If Me.Width > 1200 Then
            iItemXWidth = 277
            iPazioPositionX = 8
        End If

        For Each rTable As DataRow In m_TablePiuVenduti.Rows
            iCountLoad = iCountLoad + 1

            Dim objProdotto As New ucProdotti
            objProdotto.Width = iItemXWidth
            objProdotto.Height = m_config_product_height - 12


            objProdotto.ID = rTable("id_sys").ToString
            objProdotto.ID_Cat = rTable("id_sca").ToString
            objProdotto.ID_Rif = rTable("id_cat").ToString
            If m_language = "IT" Then
                objProdotto.Articolo = rTable("articolo").ToString.ToUpper
            End If
            If m_language = "EN" Then
                objProdotto.Articolo = rTable("articolo_en").ToString.ToUpper
            End If
            If m_language = "DE" Then
                objProdotto.Articolo = rTable("articolo_de").ToString.ToUpper
            End If
            If m_language = "FR" Then
                objProdotto.Articolo = rTable("articolo_fr").ToString.ToUpper
            End If
            If m_language = "ES" Then
                objProdotto.Articolo = rTable("articolo_es").ToString.ToUpper
            End If
            If objProdotto.Articolo = String.Empty Then objProdotto.Articolo = rTable("articolo").ToString.ToUpper

            '' Descrizione
            If m_language = "IT" Then
                objProdotto.Descrizione = rTable("descrizione").ToString.ToUpper
            End If
            If m_language = "EN" Then
                objProdotto.Descrizione = rTable("descrizione_en").ToString.ToUpper
            End If
            If m_language = "DE" Then
                objProdotto.Descrizione = rTable("descrizione_de").ToString.ToUpper
            End If
            If m_language = "FR" Then
                objProdotto.Descrizione = rTable("descrizione_fr").ToString.ToUpper
            End If
            If m_language = "ES" Then
                objProdotto.Descrizione = rTable("descrizione_es").ToString.ToUpper
            End If

            If objProdotto.Descrizione = String.Empty Then objProdotto.Descrizione = rTable("descrizione").ToString.ToUpper

            objProdotto.Prezzo = rTable("listino1").ToString
            objProdotto.Image = getImageArticolo(rTable("id_sys").ToString)
            objProdotto.MenuGiorno = rTable("MenuGiorno").ToString

            AddHandler objProdotto.SelectIndexChange, AddressOf EventArticoloSelectIndexChange
            AddHandler objProdotto.MouseDown, AddressOf flpArticoli_MouseDown
            AddHandler objProdotto.MouseMove, AddressOf flpArticoli_MouseMove

            SetControlDoubleBuffered(objProdotto)
            ' A smaller font is set on the name label to suit the narrower tiles.
            objProdotto.lblArticolo.Font = New Font("Segoe UI Semibold", 9, FontStyle.Regular)

            oFlowPanel.Controls.Add(objProdotto)

            If iCountLoad = iPazioPositionX Then
                Exit For
            End If

        Next

        ' CompilaArticoli calls this right after clearing the grid, so the panel always comes
        ' before the category products.
        flpArticoli.Controls.Add(oPanel)
    End Sub

    ''' <summary>
    ''' Sums Quantita over order rows for this article whose id_rif is 0, which skips component rows
    ''' added under a menu. Rows of 2 and 3 give 5. With no match the result is 0, and text that Val
    ''' cannot read counts as 0.
    ''' </summary>
    Private Function getQuantitaOrdinate(ByVal id_art As String) As Integer
        Dim Quantita As Integer = 0

        Dim rOrders() As DataRow = m_TableOrder.Select("id_rif=0 AND id_art='" & id_art & "'")
        For Each rTable As DataRow In rOrders
            Quantita = Quantita + Val(rTable("Quantita").ToString)
        Next

        Return Quantita
    End Function

    ''' <summary>
    ''' sender is typed Object and used late-bound, so ucCategorie and ucCategorieV2 tiles both work
    ''' here. Every control in flpCategorie must also expose ID and Seleziona.
    ''' </summary>
    Private Sub EventCategoriaSelectIndexChange(ByVal sender As Object, ByVal e As EventArgs)

        ' The allergen tile only opens the allergen dialog. m_Categoria and the grid stay as they
        ' were.
        If sender.Categoria.ToUpper = "ALLERGENI" Then
            frmKAllergeni.ShowDialog()
            frmKAllergeni.Dispose()
            Exit Sub
        End If

        ' The indicator is shown and painted before the rebuild, because the rebuild blocks the UI
        ' thread until it finishes.
        pIndicator.Visible = True
        pIndicator.Refresh()

        m_Categoria = sender.ID

        ' Marks the tile whose ID matches the new category with Seleziona() and calls
        ' Seleziona(True) on all others. A tap from a home shortcut therefore still highlights the
        ' matching tile in the left strip.
        For Each obj In flpCategorie.Controls
            If obj.ID = m_Categoria Then
                obj.Seleziona()
            Else
                obj.Seleziona(True)
            End If
        Next

        sender.Seleziona()
        Call CompilaArticoli()

        pIndicator.Visible = False
    End Sub


    ''' <summary>
    ''' Adds the tapped product to the order. Any proposal or option dialog runs first, then the
    ''' item is merged into a matching plain row or added as new rows, and finally the tile badge,
    ''' the totals and the confirmation message are updated. Cancelling any dialog, or a quantity
    ''' below 1, leaves the order unchanged.
    ''' </summary>
    Private Sub EventArticoloSelectIndexChange(ByVal sender As ucProdotti, ByVal e As EventArgs)
        Dim m_Quantita As Integer = 1
        Dim m_ingredienti_ids As String = String.Empty
        Dim m_ingredienti_descrizioni As String = String.Empty
        Dim m_ingredienti_importo As Decimal = Decimal.Zero
        Dim m_varianti_ids As String = String.Empty
        Dim m_varianti_descrizioni As String = String.Empty
        Dim m_varianti_prezzo As String = String.Empty
        Dim m_varianti_importo As Decimal = Decimal.Zero
        Dim m_menu As Integer = 0
        Dim m_GuidMenu As String = String.Empty
        Dim m_first_id_select As Integer = 0
        Dim m_first_articolo_select As String = String.Empty

        ' Taps are ignored until tTimer has ticked once.
        If Not m_Load_Dati Then Exit Sub

        If m_config_view_menu Then

            ' Only products with a priced proposal in m_TableMenuProposte open the choice dialog.
            ' If a different product is returned, the tapped product's ID and name are kept for
            ' frmKMenu, and from here on every value comes from the returned tile.
            Dim rListProduct() As DataRow = m_TableMenuProposte.Select("PrezzoMenu>0 AND id_art=" & sender.ID)
            If rListProduct.Length > 0 Then
                frmKMenuSceltaProposta.m_id_art = sender.ID
                Dim oResult As Windows.Forms.DialogResult = frmKMenuSceltaProposta.ShowDialog()
                If oResult <> DialogResult.OK Then
                    frmKMenuSceltaProposta.Dispose()
                    Exit Sub
                Else
                    If sender.ID <> frmKMenuSceltaProposta.m_result.ID Then
                        m_first_id_select = sender.ID
                        m_first_articolo_select = sender.Articolo
                        sender = frmKMenuSceltaProposta.m_result
                    End If
                End If
                frmKMenuSceltaProposta.Dispose()
            End If
        End If

        ' The path follows MenuGiorno. Value 0 opens frmKProduct for a single item. Value 6 opens
        ' frmKMenuCondimenti and then resets m_menu to 0, so the result is stored as one non-menu
        ' row. Any other value opens frmKMenu as a menu group.
        If m_config_product_varianti Then
            m_menu = sender.MenuGiorno
            If m_menu = 0 Then
                frmKProduct.m_id_art = sender.ID
                frmKProduct.m_id_sca = sender.ID_Cat
                frmKProduct.m_id_rif = sender.ID_Rif
                frmKProduct.m_Articolo = sender.Articolo
                frmKProduct.m_Descrizione = sender.Descrizione
                frmKProduct.m_TipoArticolo = sender.TipoArticolo
                ' For TipoArticolo 1, the price is zeroed before the dialog opens. The dialog's
                ' m_Prezzo is then written back to the tile's Prezzo.
                If sender.TipoArticolo = 1 Then sender.Prezzo = 0
                frmKProduct.m_Prezzo = sender.Prezzo
                frmKProduct.m_FileImage = sender.Image

                If (frmKProduct.ShowDialog(Me) = DialogResult.OK) Then
                    m_Quantita = frmKProduct.m_ResultQuantita
                    sender.Prezzo = frmKProduct.m_Prezzo
                    m_ingredienti_ids = frmKProduct.m_ResultIngredientids
                    m_ingredienti_descrizioni = frmKProduct.m_ResultIngredientiDescrizioni
                    m_ingredienti_importo = frmKProduct.m_ResultIngredientiImporto
                    m_varianti_ids = frmKProduct.m_ResultVariantiIds
                    m_varianti_descrizioni = frmKProduct.m_ResultVariantiDescrizioni
                    m_varianti_importo = frmKProduct.m_ResultVariantiImporto
                Else
                    m_Quantita = 0
                End If
                frmKProduct.Dispose()
                If m_Quantita < 1 Then Exit Sub

            ElseIf m_menu = 6 Then

                frmKMenuCondimenti.m_IdArticolo = sender.ID
                frmKMenuCondimenti.m_FileImage = sender.Image
                If (frmKMenuCondimenti.ShowDialog() = DialogResult.OK) Then
                    m_menu = 0
                    m_Quantita = frmKMenuCondimenti.m_ResultQuantita

                    m_ingredienti_ids = frmKMenuCondimenti.m_ResultIngredientids
                    m_ingredienti_descrizioni = frmKMenuCondimenti.m_ResultIngredientiDescrizioni
                    m_ingredienti_importo = frmKMenuCondimenti.m_ResultIngredientiImporto
                    m_varianti_ids = frmKMenuCondimenti.m_ResultVariantiIds
                    m_varianti_descrizioni = frmKMenuCondimenti.m_ResultVariantiDescrizioni
                    m_varianti_prezzo = frmKMenuCondimenti.m_ResultVariantiPrezzo
                    m_varianti_importo = frmKMenuCondimenti.m_ResultVariantiImporto
                    m_GuidMenu = frmKMenuCondimenti.m_GuidMenu

                Else
                    m_Quantita = 0
                End If
                frmKMenuCondimenti.Dispose()
                If m_Quantita < 1 Then Exit Sub

            Else
                frmKMenu.m_Id_Art = sender.ID
                frmKMenu.m_Articolo = sender.Articolo
                frmKMenu.m_Descrizione = sender.Descrizione
                frmKMenu.m_Prezzo = sender.Prezzo
                frmKMenu.m_FileImage = sender.Image
                frmKMenu.m_first_id_select = m_first_id_select
                frmKMenu.m_first_articolo_select = m_first_articolo_select
                If (frmKMenu.ShowDialog(Me) = DialogResult.OK) Then
                    m_Quantita = frmKMenu.m_ResultQuantita
                    m_varianti_ids = frmKMenu.m_ResultVariantiIds
                    m_varianti_descrizioni = frmKMenu.m_ResultVariantiDescrizioni
                    m_varianti_importo = frmKMenu.m_ResultVariantiImporto
                    m_GuidMenu = frmKMenu.m_GuidMenu

                Else
                    m_Quantita = 0
                End If
                frmKMenu.Dispose()
                If m_Quantita < 1 Then Exit Sub
            End If

        End If

        ' Looks for a plain row of the same article, one that is not part of a menu and has no
        ' ingredients or variants.
        Dim rOrder() As DataRow = m_TableOrder.Select("menu_giorno=False AND ingredienti_ids='' AND varianti_ids='' AND id_art=" & sender.ID)

        '' aggiunto controllo ingredienti
        If rOrder.Length = 0 Or m_varianti_descrizioni <> String.Empty Or m_varianti_ids <> String.Empty Or m_ingredienti_ids <> String.Empty Or m_menu > 0 Or sender.TipoArticolo = 1 Then

            ' A new row is created when no plain row exists, or when the item carries variants or
            ' ingredients, is a menu, or has TipoArticolo 1. Only a repeat plain item is merged.
            If m_menu > 0 Then
                '' GRUPPO
                If m_GuidMenu = String.Empty Then
                    m_GuidMenu = System.Guid.NewGuid.ToString()
                End If
                ' Values are added by position and must follow m_TableOrder's column order. The
                ' unit price is the product price plus the variant amount. For example, 8.50 plus
                ' 1.50 at quantity 2 gives 10.00 and 20.00. The head row and every component row
                ' share one GUID.
                m_TableOrder.Rows.Add(sender.ID, sender.Articolo, sender.Prezzo + m_varianti_importo, m_Quantita, m_Quantita * (sender.Prezzo + m_varianti_importo), m_varianti_ids, m_varianti_descrizioni, m_varianti_importo, True, m_ingredienti_ids, m_ingredienti_descrizioni, m_ingredienti_importo, 0, m_GuidMenu)

                For Each rTableMenu As DataRow In m_TableArticoliGruppo.Rows
                    m_TableOrder.Rows.Add(rTableMenu("id_art"), rTableMenu("prodotto"), rTableMenu("prezzo"), rTableMenu("quantita"), rTableMenu("importo"), rTableMenu("varianti_ids"), rTableMenu("varianti_descrizioni"), rTableMenu("varianti_importo"), True, rTableMenu("ingredienti_ids"), rTableMenu("ingredienti_descrizioni"), rTableMenu("ingredienti_importo"), rTableMenu("id_rif"), m_GuidMenu)
                Next
                ' The group table is emptied so the next menu starts with no components left over.
                m_TableArticoliGruppo.Rows.Clear()

            Else
                ' A single item gets id_rif 0 and the menu flag False. Its eighth value is
                ' m_varianti_prezzo, which only the frmKMenuCondimenti path fills.
                m_TableOrder.Rows.Add(sender.ID, sender.Articolo, sender.Prezzo + m_varianti_importo, m_Quantita, m_Quantita * (sender.Prezzo + m_varianti_importo), m_varianti_ids, m_varianti_descrizioni, m_varianti_prezzo, False, m_ingredienti_ids, m_ingredienti_descrizioni, m_ingredienti_importo, 0, m_GuidMenu)
            End If

        Else
            ' Merging adds the quantity and recomputes Importo from the stored Prezzo. For
            ' example, 2 at 5.00 plus 1 gives 3 and 15.00.
            rOrder(0)("Quantita") = Val(rOrder(0)("Quantita")) + m_Quantita

            rOrder(0)("Importo") = rOrder(0)("Quantita") * rOrder(0)("Prezzo")
        End If
        ' The tile's badge grows by the same quantity that was added to the order.
        sender.Quantita = sender.Quantita + m_Quantita
        Call getTotali()

        Dim sBufferSpeack As String = getTextLanguage("order_aggiunto_successo", Nothing)
        ViewMessage(sender.Articolo.ToUpper & vbNewLine & vbNewLine & sBufferSpeack, sender.Image)

    End Sub

    ''' <summary>
    ''' Totals count only rows with id_rif 0, so menu components add neither quantity nor price. The
    ''' amount is Quantita times Prezzo for each row, not the stored Importo. Rows of 2 at 4.00 and
    ''' 1 at 3.50 give "+3" and 11.50, formatted in the current culture.
    ''' </summary>
    Private Sub getTotali()
        Dim Quantita As Long = 0
        Dim Importo As Decimal = 0

        For Each row As DataRow In m_TableOrder.Rows
            If Val(row("id_rif")) = 0 Then
                Quantita = Quantita + row("Quantita")
                Importo = Importo + (row("Quantita") * row("Prezzo"))
            End If
        Next

        ' An empty order leaves lblCount blank, and tTimerCheckout uses that to stop blinking.
        If Quantita = 0 Then
            Me.lblCount.Text = String.Empty
        Else
            lblCount.Text = "+" & Quantita
        End If

        Me.lblTotali.Text = getTextLanguage("order_paga", "lblTotali.Text") & " € " & FormatNumber(Importo, 2)
    End Sub

    ''' <summary>
    ''' Shows the message panel and starts tTimer, whose tick hides it again. The old picture is
    ''' disposed only after the new one has been assigned, so the box never shows a disposed image.
    ''' If a file cannot be loaded, the previous picture stays.
    ''' </summary>
    Private Sub ViewMessage(sMessage As String, Optional sImage As String = "")
        Me.pnlMessagge.Visible = True
        Me.lblMessaggio.Text = sMessage
        If sImage <> String.Empty Then
            Try
                Dim oOldImage As Image = Me.picProdotto.Image
                Me.picProdotto.Image = Image.FromFile(sImage)
                If oOldImage IsNot Nothing Then oOldImage.Dispose()
                Me.picProdotto.BorderRadius = 50
            Catch ex As Exception
            End Try
        End If
        tTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' With items in the order, MsgBoxExt must return OK before the form closes. An empty order
    ''' closes at once.
    ''' </summary>
    Private Sub btnHome_Click(sender As Object, e As EventArgs) Handles btnHome.Click, lblHome.Click
        Me.Focus()

        If m_TableOrder.Rows.Count > 0 Then

            Dim sMsg As String = getTextLanguage("order_annulla", Nothing)
            If MsgBoxExt(sMsg, False, False, False, Nothing, False, False) = DialogResult.OK Then Me.Close()
        Else
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' The OK button, both total labels and the right panel all open checkout, and an empty order
    ''' only shows a message. When checkout returns OK, setting DialogResult closes this form when
    ''' it was shown modally. Otherwise totals and the grid are rebuilt, so badges match
    ''' m_TableOrder as it now stands.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click, lblTotali.Click, lblCount.Click, pnlRight.Click

        If m_TableOrder.Rows.Count = 0 Then
            Dim sMsg As String = getTextLanguage("order_nessun_prodotto", Nothing)
            MsgBoxExt(sMsg, True, True, False, Nothing, False, False)
            Exit Sub
        End If

        Dim DR As Windows.Forms.DialogResult = frmKCheckout.ShowDialog()
        frmKCheckout.Dispose()

        If DR = Windows.Forms.DialogResult.OK Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.getTotali()
            Me.CompilaArticoli()
        End If
    End Sub

    ''' <summary>
    ''' One-shot: the timer disables itself, re-enables both panels, hides the message, and allows
    ''' product taps from then on.
    ''' </summary>
    Private Sub tTimer_Tick(sender As Object, e As EventArgs) Handles tTimer.Tick
        tTimer.Enabled = False
        flpCategorie.Enabled = True
        flpArticoli.Enabled = True
        pnlMessagge.Visible = False
        m_Load_Dati = True
    End Sub

    ''' <summary>
    ''' AutoScrollPosition reads as negative but is set with positive values, hence Math.Abs. From
    ''' -600 with a category height of 150, the new position is 600 - 300 = 300, which scrolls up by
    ''' two tiles.
    ''' </summary>
    Private Sub picCategoryUp_Click(sender As Object, e As EventArgs) Handles picCategoryUp.Click
        flpCategorie.AutoScrollPosition = New System.Drawing.Point(0, (Math.Abs(flpCategorie.AutoScrollPosition.Y) - (2 * m_config_category_height)))
    End Sub

    ''' <summary>
    ''' Same conversion as the up arrow: from -600 with height 150, the new position is 900.
    ''' </summary>
    Private Sub picCategoryDown_Click(sender As Object, e As EventArgs) Handles picCategoryDown.Click
        flpCategorie.AutoScrollPosition = New System.Drawing.Point(0, (Math.Abs(flpCategorie.AutoScrollPosition.Y) + (2 * m_config_category_height)))
    End Sub

    ''' <summary>
    ''' The press point comes from Cursor.Position in form client coordinates, not from e.Location.
    ''' e.Location is relative to the tile, which moves while the strip scrolls.
    ''' </summary>
    Private Sub Categorie_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Cat_MouseDownPoint = Me.PointToClient(System.Windows.Forms.Cursor.Position)
        Cat_CurrAutoSMouseDown = flpCategorie.AutoScrollPosition
        Cat_MouseDepressed = True
    End Sub

    ''' <summary>
    ''' The scroll offset is the start offset plus how far the cursor has moved back from the press
    ''' point. If the press was at y 500 with position -300 and the cursor is now at y 420, the
    ''' strip scrolls to 300 + 80 = 380, so the content follows the finger.
    ''' </summary>
    Private Sub Categorie_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            If Cat_MouseDepressed Then
                Dim tMP As System.Drawing.Point = Me.PointToClient(System.Windows.Forms.Cursor.Position)
                If Cat_MouseDownPoint <> tMP Then
                    Dim MoveCursorBy As System.Drawing.Point = Cat_MouseDownPoint - tMP
                    Dim AutoScrollTo As System.Drawing.Point
                    AutoScrollTo.X = Math.Abs(Cat_CurrAutoSMouseDown.X) + MoveCursorBy.X
                    AutoScrollTo.Y = Math.Abs(Cat_CurrAutoSMouseDown.Y) + MoveCursorBy.Y
                    flpCategorie.AutoScrollPosition = AutoScrollTo
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Same press capture as Categorie_MouseDown, using the product grid's own fields.
    ''' </summary>
    Private Sub flpArticoli_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Art_MouseDownPoint = Me.PointToClient(System.Windows.Forms.Cursor.Position)
        Art_CurrAutoSMouseDown = flpArticoli.AutoScrollPosition
        Art_MouseDepressed = True
    End Sub

    ''' <summary>
    ''' Same arithmetic as Categorie_MouseMove, applied to flpArticoli.
    ''' </summary>
    Private Sub flpArticoli_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            If Art_MouseDepressed Then
                Dim tMP As System.Drawing.Point = Me.PointToClient(System.Windows.Forms.Cursor.Position)
                If Art_MouseDownPoint <> tMP Then
                    Dim MoveCursorBy As System.Drawing.Point = Art_MouseDownPoint - tMP
                    Dim AutoScrollTo As System.Drawing.Point
                    AutoScrollTo.X = Math.Abs(Art_CurrAutoSMouseDown.X) + MoveCursorBy.X
                    AutoScrollTo.Y = Math.Abs(Art_CurrAutoSMouseDown.Y) + MoveCursorBy.Y
                    flpArticoli.AutoScrollPosition = AutoScrollTo
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' While lblCount holds at least "+1", each tick swaps pnlRight between the bottom colour and
    ''' orange, so the checkout area blinks. With an empty count it returns to the bottom colour.
    ''' </summary>
    Private Sub tTimerCheckout_Tick(sender As Object, e As EventArgs) Handles tTimerCheckout.Tick
        If lblCount.Text.Length < 2 Then
            pnlRight.FillColor = pnlBottom.FillColor
        Else
            If pnlRight.FillColor = pnlBottom.FillColor Then
                pnlRight.FillColor = Color.Orange
            Else
                pnlRight.FillColor = pnlBottom.FillColor
            End If

        End If


    End Sub

    ''' <summary>
    ''' Rebuilds the product grid and passes the chip's text as sTag.
    ''' </summary>
    Private Sub EventAFiltroChange(ByVal sender As Guna.UI2.WinForms.Guna2Chip, ByVal e As EventArgs)
        Me.CompilaArticoli(sender.Text)


    End Sub

End Class
