''' <summary>
''' A modal dialog that asks whether the order is eaten in or taken away, records the choice in the
''' shared m_TipoOrdine and closes with OK. Escape and the back button close it with Cancel instead,
''' leaving m_TipoOrdine unchanged. On load it applies the shared app colours, the localized button
''' texts and an optional background image. When table view is enabled, eating in first requires
''' frmKTavoli to return OK.
''' </summary>
Public Class frmHomeScelta
    Public bolChange As Boolean = False

    Public Sub New()

        ' Cette chiamata est requise par le concepteur.
        InitializeComponent()
        ' Double buffering plus user painting keeps the background image from flickering on resize
        ' and redraw.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer Or ControlStyles.OptimizedDoubleBuffer, True)
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    End Sub

    Private Sub frmHomeScelta_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub frmSpash_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call setLanguage()

        Me.BackColor = m_config_app_backcolor
        Me.ForeColor = m_config_app_forecolor

        btnMangiaQui.FillColor = m_config_app_backcolor
        btnMangiaQui.ForeColor = m_config_app_forecolor

        btnPortaVia.FillColor = m_config_app_backcolor
        btnPortaVia.ForeColor = m_config_app_forecolor

        Try
            ' A missing or unreadable image is ignored, so the form falls back to the configured
            ' back colour.
            Me.BackgroundImage = Bitmap.FromFile(m_Local_Dir_Config & "app_home_empty.png")
        Catch ex As Exception

        End Try

        Me.Refresh()
    End Sub

    Private Sub setLanguage()
        getTextLanguage("home_scelta_mangia_qui", btnMangiaQui.Text)
        getTextLanguage("home_scelta_porta_via", btnPortaVia.Text)
        getTextLanguage("torna_indietro", btnBack.Text)
    End Sub

    ''' <summary>
    ''' Shows frmKOrdine modally with the given order type, disposes that default instance so it is
    ''' rebuilt on next use, then closes this form.
    ''' </summary>
    Private Sub ShowOrdine(Optional sTipoOrdine = "K")

        m_TipoOrdine = sTipoOrdine

        frmKOrdine.ShowDialog()
        frmKOrdine.Dispose()

        Me.Close()

    End Sub

    Private Sub btnPortaVia_Click(sender As Object, e As EventArgs) Handles btnPortaVia.Click
        If Not bolChange Then
            ' The takeaway choice is stored as "V".
            m_TipoOrdine = "V"
            DialogResult = DialogResult.OK
        Else
            m_TipoOrdine = "V"
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnMangiaQui_Click(sender As Object, e As EventArgs) Handles btnMangiaQui.Click
        Dim nResult As System.Windows.Forms.DialogResult

        ' If table selection is cancelled, this dialog stays open and m_TipoOrdine keeps its
        ' previous value.
        If m_config_view_tavoli Then
            nResult = frmKTavoli.ShowDialog
            frmKTavoli.Dispose()
            If nResult <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
        End If


        If Not bolChange Then
            m_TipoOrdine = "Q"
            DialogResult = DialogResult.OK
        Else
            m_TipoOrdine = "Q"
            DialogResult = DialogResult.OK
        End If

    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
