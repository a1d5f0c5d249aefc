' Lets the customer choose eating in or taking away, storing the choice as an order-type code in
' the shared m_TipoOrdine and closing the modal form with OK, while Escape or the back button
' close it with Cancel. On load it applies the configured language, colours, accessibility offset
' and background image, then speaks a prompt. Eating in first runs the table dialog when tables
' are enabled.
Imports System.ComponentModel.Design
Imports System.Data.SqlTypes
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Public Class frmKHomeScelta
    Public bolChange As Boolean = False

    Public Sub New()

        MyBase.New()
        InitializeComponent()
        ' Double-buffered user painting lets the full-window background redraw on resize without
        ' flicker.
        MyBase.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        MyBase.SetStyle(ControlStyles.ResizeRedraw, True)
        MyBase.SetStyle(ControlStyles.UserPaint, True)
        MyBase.SetStyle(ControlStyles.DoubleBuffer, True)
        MyBase.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Private Sub frmHomeScelta_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub frmSpash_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setLanguage()

        If m_accessibilita = True Then
            ' In accessibility mode both choice buttons move down by the shared margin plus 250
            ' pixels.
            btnMangiaQui.Top = btnMangiaQui.Top + m_accessibilita_margin + 250
            btnPortaVia.Top = btnPortaVia.Top + m_accessibilita_margin + 250
        End If
        Me.BackColor = m_config_app_backcolor
        Me.ForeColor = m_config_app_forecolor
        btnMangiaQui.FillColor = m_config_app_backcolor
        btnMangiaQui.ForeColor = m_config_app_forecolor
        btnPortaVia.FillColor = m_config_app_backcolor
        btnPortaVia.ForeColor = m_config_app_forecolor
        btnBack.ForeColor = m_config_app_forecolor

        ' Any failure, such as a missing file, is ignored and the form keeps its current
        ' background.
        Try
            Dim oldImage As Image = Me.BackgroundImage
            ' Copying into a new Bitmap and disposing the loaded image keeps the PNG file from
            ' staying locked; the old background is disposed only after the replacement is set.
            Using img As Image = Bitmap.FromFile(m_Local_Dir_Config & "app_home_empty.png")
                Me.BackgroundImage = New Bitmap(img)
            End Using
            If oldImage IsNot Nothing Then oldImage.Dispose()
            ' Only forms wider than 1200 pixels stretch the image.
            If Me.Width > 1200 Then Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Catch ex As Exception
        End Try

        Dim sText As String = mdlLanguage.getTextLanguage("speack_tipo_ordine")
        mdlMain.SpeackText(sText)

        Me.Refresh()
    End Sub

    Private Sub setLanguage()
        mdlLanguage.getTextLanguage("home_scelta_mangia_qui", btnMangiaQui.Text)
        mdlLanguage.getTextLanguage("home_scelta_porta_via", btnPortaVia.Text)
        mdlLanguage.getTextLanguage("torna_indietro", btnBack.Text)
    End Sub

    ''' <summary>
    ''' Sets the order type (default "K"), shows the order form modally, disposes it, then closes
    ''' this form.
    ''' </summary>
    Private Sub ShowOrdine(Optional ByVal sTipoOrdine As Object = "K")
        m_TipoOrdine = sTipoOrdine
        frmKOrdine.ShowDialog()
        frmKOrdine.Dispose()
        Me.Close()
    End Sub

    Private Sub btnPortaVia_Click(sender As Object, e As EventArgs) Handles btnPortaVia.Click
        If bolChange = False Then
            m_TipoOrdine = "V"
            ' Setting DialogResult on a modal form closes it and returns OK to the caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            m_TipoOrdine = "V"
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnMangiaQui_Click(sender As Object, e As EventArgs) Handles btnMangiaQui.Click
        Dim dialog As Windows.Forms.DialogResult

        dialog = Nothing
        If m_config_view_tavoli = True Then
            dialog = frmKTavoli.ShowDialog()
            frmKTavoli.Dispose()
            ' If table selection is not confirmed, this form stays open for another choice.
            If dialog <> Windows.Forms.DialogResult.OK Then Return
        End If

        If bolChange = False Then
            m_TipoOrdine = "Q"
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            m_TipoOrdine = "Q"
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub frmKHomeScelta_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Releases the bitmap copy made on load.
        If Me.BackgroundImage IsNot Nothing Then Me.BackgroundImage.Dispose()
    End Sub

End Class
