''' <summary>
''' Dialog that lets the user pick either one of the menu proposals linked to an article or the
''' article sold on its own. The caller sets m_id_art before the form loads. On load, Compila reads
''' m_TableProduct and m_TableMenuProposte and fills flPanel with one ucProdotti tile per proposal,
''' then a final tile for the single product. When any tile raises SelectIndexChange, its ID and the
''' tile itself go into m_id_art_select and m_result and the dialog returns OK. The cancel and close
''' buttons clear both fields and return Cancel.
''' </summary>
Public Class frmKMenuSceltaProposta

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Call Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    ''' <summary>
    ''' Article whose proposals are listed. It is read only in Compila, so it must be set before the
    ''' form loads.
    ''' </summary>
    Public m_id_art As Long = 0
    ''' <summary>
    ''' Holds the ID of the chosen tile after OK, and 0 after the cancel buttons.
    ''' </summary>
    Public m_id_art_select As Long = 0
    Public m_result As ucProdotti = Nothing

    ''' <summary>
    ''' Escape closes the form without resetting m_id_art_select or m_result, so they keep whatever
    ''' values they already had.
    ''' </summary>
    Private Sub frmKMenuSceltaProposta_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub frmKMenuSceltaProposta_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' In accessibility mode the form sits m_accessibilita_margin from the top and fills the
        ' rest of frmKOrdine. For example, an order form 800 high with a margin of 100 gives a
        ' height of 700.
        If m_accessibilita Then
            Me.StartPosition = FormStartPosition.Manual
            Me.WindowState = FormWindowState.Normal
            Me.Top = m_accessibilita_margin
            Me.Height = frmKOrdine.Height - Me.Top
            Me.Width = frmKOrdine.Width
        End If

        Call setLanguage()
        Call Compila()
    End Sub

    Private Sub setLanguage()
        Try

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Compila()
        Dim i As Integer = 0
        Dim c As Integer = 0

        ' Only the first matching product row is used, both for the header labels and for the
        ' single-product tile.
        Dim DRSINGLE As DataRow() = m_TableProduct.Select("id_sys=" & m_id_art)
        If DRSINGLE.Length > 0 Then
            Me.lblArticolo.Text = DRSINGLE(0).Item("Articolo").ToString
            Me.lblDescrizione.Text = DRSINGLE(0).Item("Descrizione").ToString.ToLower
        End If

        Dim DR As DataRow() = m_TableMenuProposte.Select("id_art=" & m_id_art)
        For i = 0 To DR.Length - 1
            Dim ctl As New ucProdotti
            ctl.Width = 220
            ctl.Height = 220
            ctl.Padding = New System.Windows.Forms.Padding(5)
            ctl.ID = DR(i).Item("id_sys").ToString
            ctl.ID_Cat = DR(i).Item("id_sca").ToString
            ctl.Articolo = DR(i).Item("Articolo").ToString.ToUpper
            ctl.Descrizione = DR(i).Item("Descrizione").ToString.ToUpper
            ctl.Prezzo = FormatNumber(DR(i).Item("PrezzoMenu").ToString)
            ctl.Image = getImageArticolo(DR(i).Item("id_sys").ToString)
            ctl.MenuGiorno = 1
            ' A row whose richiedi_quantita reads 4 is still shown, but its tile is disabled.
            If DR(i).Item("richiedi_quantita").ToString = 4 Then
                ctl.Disabled = True
            End If
            AddHandler ctl.SelectIndexChange, AddressOf EventArticoloSelectIndexChange
            Me.flPanel.Controls.Add(ctl)
            c += 1
        Next

        ' The single-product tile is added after the loop, so it always comes last in the flow
        ' panel. It is priced from listino1 instead of PrezzoMenu and gets MenuGiorno 0. If the
        ' article is not found, no tile is added here.
        If DRSINGLE.Length > 0 Then
            Dim ctl As New ucProdotti
            ctl.Width = 220
            ctl.Height = 220
            ctl.Padding = New System.Windows.Forms.Padding(5)
            ctl.ID = DRSINGLE(0).Item("id_sys").ToString
            ctl.ID_Cat = DRSINGLE(0).Item("id_sca").ToString
            ctl.Articolo = "PRODOTTO SINGOLO"
            ctl.Descrizione = DRSINGLE(0).Item("Descrizione").ToString.ToUpper
            ctl.Prezzo = FormatNumber(DRSINGLE(0).Item("listino1").ToString)
            ctl.Image = getImageArticolo(DRSINGLE(0).Item("id_sys").ToString)
            ctl.MenuGiorno = 0
            If DRSINGLE(0).Item("richiedi_quantita").ToString = 4 Then
                ctl.Disabled = True
            End If
            AddHandler ctl.SelectIndexChange, AddressOf EventArticoloSelectIndexChange
            Me.flPanel.Controls.Add(ctl)
            c += 1
        End If

    End Sub

    ''' <summary>
    ''' Every tile, proposal or single, shares this handler. Setting DialogResult ends the modal
    ''' dialog.
    ''' </summary>
    Private Sub EventArticoloSelectIndexChange(ByVal sender As ucProdotti, e As EventArgs)
        Me.m_id_art_select = sender.ID
        Me.m_result = sender
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Handles both btnClose and btnAnnulla.
    ''' </summary>
    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs) Handles btnClose.Click, btnAnnulla.Click
        Me.m_id_art_select = 0
        Me.m_result = Nothing
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
