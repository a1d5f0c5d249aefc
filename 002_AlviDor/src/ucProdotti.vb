''' <summary>
''' Shows one product as a clickable tile with a picture, a name, a price and a quantity badge, and
''' reports clicks to its container through two events. The container sets the properties, and
''' several setters read earlier flags: NascondiPrezzo and MenuGiorno must be set before Prezzo, and
''' Edit and QuantitaSelect before Selected, or the tile shows the wrong state. Mouse events from
''' the child controls are passed on to the tile itself, and a left-button drag sets bolOnScroll.
''' While that flag is set, clicks do not raise SelectIndexChange, so a drag over the tiles is not
''' taken as a selection. A non-empty NewsSpecial turns the edit button into a gold badge that does
''' nothing when clicked.
''' </summary>
Public Class ucProdotti

    Private m_id As Long = 0
    Private m_id_cat As Long = 0
    Private m_id_rif As Long = 0
    Private m_articolo As String = String.Empty
    Private m_descrizione As String = String.Empty
    Private m_prezzo As Decimal = 0
    Private m_quantita As Integer = 0
    Private m_image As String = String.Empty
    Private m_menu_giorno As Integer = 0
    Private m_selected As Boolean = False
    Private m_disabled As Boolean = False
    Private m_banner As Boolean = False
    Private m_edit As Boolean = False
    Private m_tipo_articolo As Integer = 0
    Private m_novita As String = String.Empty
    Private m_nascondi_prezzo As Boolean = False
    Private m_quantita_select As Boolean = False
    Private bolOnScroll As Boolean = False

    Public Event SelectIndexChange As EventHandler
    Public Event SelectIndexEdit As EventHandler

    Private Sub ucProdotti_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        mdlMain.SetControlDoubleBuffered(Me)

        Me.BackColor = Color.Transparent

        lblArticolo.ForeColor = mdlMain.m_config_app_control_forecolor
        lblQuantita.BorderRadius = 14
        lblPrezzo.BorderRadius = 4

        btnModifica.FillColor = mdlMain.m_config_app_backcolor
        btnModifica.ForeColor = Color.White

        If Not m_disabled Then
            lblPrezzo.FillColor = mdlMain.m_config_app_backcolor
            lblPrezzo.ForeColor = mdlMain.m_config_app_forecolor
        End If

        ' The badge text only appears if NewsSpecial is set before the tile loads, because this
        ' block runs once, in Load.
        If m_novita <> String.Empty Then
            btnModifica.Text = m_novita
            btnModifica.FillColor = Color.Gold
            btnModifica.ForeColor = Color.Black
            btnModifica.Font = New Font("Segoe UI", 11.0!, FontStyle.Bold)
            btnModifica.BorderRadius = 5
            btnModifica.Top = 12
            btnModifica.Width = 100
            btnModifica.Visible = True
        End If

    End Sub

    Public Property ID As Long
        Get
            Return m_id
        End Get
        Set(value As Long)
            m_id = value
        End Set
    End Property

    Public Property ID_Cat As Long
        Get
            Return m_id_cat
        End Get
        Set(value As Long)
            m_id_cat = value
        End Set
    End Property

    Public Property ID_Rif As Long
        Get
            Return m_id_rif
        End Get
        Set(value As Long)
            m_id_rif = value
        End Set
    End Property

    Public Property Articolo As String
        Get
            Return m_articolo
        End Get
        Set(value As String)
            m_articolo = value
            lblArticolo.Text = value
        End Set
    End Property

    Public Property Descrizione As String
        Get
            Return m_descrizione
        End Get
        Set(value As String)
            m_descrizione = value
        End Set
    End Property

    Public Property Prezzo As Decimal
        Get
            Return m_prezzo
        End Get
        Set(value As Decimal)
            m_prezzo = value
            lblPrezzo.Text = FormatCurrency(value, 2)
            ' A zero price is never shown as an amount. If NascondiPrezzo is set, the label is
            ' hidden. If MenuGiorno is -1, the label reads "scegli...". Otherwise it shows an
            ' arrow prompt. Both flags are read at this moment, so setting them after Prezzo has
            ' no effect.
            If value = 0 Then
                If m_nascondi_prezzo Then
                    lblPrezzo.Visible = False
                Else
                    If m_menu_giorno = -1 Then
                        lblPrezzo.Text = "scegli..."
                    Else
                        lblPrezzo.Text = "❯❯❯"
                    End If
                End If
            End If
        End Set
    End Property

    Public Property Quantita As Integer
        Get
            Return m_quantita
        End Get
        Set(value As Integer)
            m_quantita = value
            lblQuantita.Text = m_quantita
            ' Zero or a negative value hides the badge. For example, 3 shows "3" and 0 hides it.
            If m_quantita > 0 Then
                lblQuantita.Visible = True
            Else
                lblQuantita.Visible = False
            End If
        End Set
    End Property

    Public Property Image As String
        Get
            Return m_image
        End Get
        Set(value As String)
            m_image = value
            ' An empty path or a missing file leaves the current picture in place.
            If m_image <> String.Empty Then
                ' If the image fails to load, the previous picture stays. The file is copied into a
                ' bitmap, so it is not kept locked.
                On Error Resume Next
                If IO.File.Exists(m_image) Then
                    Dim oldImage As Drawing.Image = picImage.Image
                    Dim fileImage As Drawing.Image = Drawing.Image.FromFile(m_image)
                    picImage.Image = New Drawing.Bitmap(fileImage)
                    fileImage.Dispose()
                    ' The old bitmap is disposed only after the new one is shown, so the
                    ' PictureBox never points at a disposed image.
                    If oldImage IsNot Nothing AndAlso picImage.Image IsNot oldImage Then oldImage.Dispose()
                End If
            End If
        End Set
    End Property

    Public Property MenuGiorno As Integer
        Get
            Return m_menu_giorno
        End Get
        Set(value As Integer)
            m_menu_giorno = value
        End Set
    End Property

    Public Property Disabled As Boolean
        Get
            Return m_disabled
        End Get
        Set(value As Boolean)
            m_disabled = value
            ' Only True changes the look, with a gray price and struck-through text. The Load
            ' handler also checks this flag, so the default price colors do not overwrite the
            ' gray.
            If m_disabled Then
                lblPrezzo.FillColor = Color.Gainsboro
                lblPrezzo.ForeColor = Color.Black
                lblArticolo.Font = New Font("Roboto", 14, FontStyle.Strikeout)
                lblPrezzo.Font = New Font("Roboto", 13, FontStyle.Strikeout)
            End If
        End Set
    End Property

    Public Property Selected As Boolean
        Get
            Return m_selected
        End Get
        Set(value As Boolean)
            ' In quantity mode the passed value is ignored, and selection follows the quantity:
            ' the tile counts as selected only while the quantity is above zero.
            If m_quantita_select Then
                If m_quantita > 0 Then
                    m_selected = True
                Else
                    m_selected = False
                End If
            Else
                m_selected = value
                If m_selected Then
                    lblQuantita.Visible = True
                    lblQuantita.Text = m_quantita
                    ' If the tile is selected with a quantity of zero, the badge shows a check
                    ' mark instead of "0".
                    If m_quantita = 0 Then lblQuantita.Text = "✔"
                    If m_edit Then btnModifica.Visible = True
                Else
                    lblQuantita.Visible = False
                    ' On deselect the hidden badge is reset to "1".
                    lblQuantita.Text = "1"
                    If m_edit Then btnModifica.Visible = False
                End If
            End If
        End Set
    End Property

    Public Property TipoArticolo As Integer
        Get
            Return m_tipo_articolo
        End Get
        Set(value As Integer)
            m_tipo_articolo = value
        End Set
    End Property

    Public Property Edit As Boolean
        Get
            Return m_edit
        End Get
        Set(value As Boolean)
            m_edit = value
        End Set
    End Property

    Public Property Banner As Boolean
        Get
            Return m_banner
        End Get
        Set(value As Boolean)
            m_banner = value
            ' The picture fills the whole tile, and the name and price are hidden. A banner tile
            ' also ignores normal clicks in the click handler.
            If m_banner Then
                picImage.Image = picImage.Image
                picImage.SizeMode = PictureBoxSizeMode.StretchImage
                picImage.Dock = DockStyle.Fill
                picImage.BorderRadius = pnlControl.BorderRadius
                lblPrezzo.Visible = False
                lblArticolo.Visible = False
            End If
        End Set
    End Property

    Public Property NascondiPrezzo As Boolean
        Get
            Return m_nascondi_prezzo
        End Get
        Set(value As Boolean)
            m_nascondi_prezzo = value
        End Set
    End Property

    Public Property QuantitaSelect As Boolean
        Get
            Return m_quantita_select
        End Get
        Set(value As Boolean)
            m_quantita_select = value
            ' These add and remove buttons are what change the quantity that Selected follows in
            ' this mode.
            btnQntAdd.Visible = m_quantita_select
            btnQntDelete.Visible = m_quantita_select
        End Set
    End Property

    Public Property NewsSpecial As String
        Get
            Return m_novita
        End Get
        Set(value As String)
            m_novita = value
        End Set
    End Property

    Private Sub picImage_Click(sender As Object, e As EventArgs) Handles MyBase.Click, picImage.Click, lblArticolo.Click, pnlControl.Click, lblPrezzo.Click, lblQuantita.Click

        ' With Ctrl held, the tile opens the frmArticoli dialog for this product's ID and disposes
        ' the form when the dialog closes. No event is raised in this case.
        If My.Computer.Keyboard.CtrlKeyDown Then
            With frmArticoli
                .txtID.Text = m_id
                .ShowDialog()
                .Dispose()
            End With
        Else
            If m_banner Then Exit Sub
            If Not m_disabled Then
                ' The event is skipped while bolOnScroll is set, so releasing the mouse after a
                ' drag does not select the tile.
                If Not bolOnScroll Then RaiseEvent SelectIndexChange(Me, e)
            Else
                MsgBoxExt("Attenzione, prodotto non disponibile!", True, True, False, Nothing, False, False)
            End If
        End If

    End Sub

    Private Sub btnModifica_Click(sender As Object, e As EventArgs) Handles btnModifica.Click

        ' While the button acts as a news badge, clicks on it raise no edit event.
        If m_novita <> String.Empty Then
            Exit Sub
        End If

        RaiseEvent SelectIndexEdit(Me, e)

    End Sub

    Private Sub picImage_MouseDown(sender As Object, e As MouseEventArgs) Handles picImage.MouseDown, pnlControl.MouseDown, lblPrezzo.MouseDown, lblArticolo.MouseDown

        ' Passing the event to the tile's own OnMouseDown lets a handler of the tile's MouseDown
        ' see presses made on any of its child controls.
        Me.OnMouseDown(e)

    End Sub

    Private Sub picImage_MouseMove(sender As Object, e As MouseEventArgs) Handles picImage.MouseMove, pnlControl.MouseMove, lblPrezzo.MouseMove, lblArticolo.MouseMove

        ' A move with the left button held counts as a drag, and the move is passed on to the
        ' tile. The flag stays set after the button is released, until the mouse moves with no
        ' button held or leaves a child control.
        If e.Button = MouseButtons.Left Then
            bolOnScroll = True
            Me.OnMouseMove(e)
        Else
            bolOnScroll = False
        End If

    End Sub

    Private Sub picImage_MouseLeave(sender As Object, e As EventArgs) Handles picImage.MouseLeave, pnlControl.MouseLeave, lblPrezzo.MouseLeave, lblArticolo.MouseLeave

        bolOnScroll = False

    End Sub

    Private Sub btnQntAdd_Click(sender As Object, e As EventArgs) Handles btnQntAdd.Click

        ' There is no upper limit on the quantity. The event then lets the container read the new
        ' value.
        m_quantita += 1
        lblQuantita.Text = m_quantita
        If m_quantita > 0 Then lblQuantita.Visible = True
        If Not m_disabled Then
            If Not bolOnScroll Then RaiseEvent SelectIndexChange(Me, e)
        End If

    End Sub

    Private Sub btnQntDelete_Click(sender As Object, e As EventArgs) Handles btnQntDelete.Click

        ' The quantity stops at zero. The event is still raised when nothing was removed, so the
        ' container is notified on every press.
        If m_quantita > 0 Then
            m_quantita -= 1
            lblQuantita.Text = m_quantita
            If m_quantita = 0 Then lblQuantita.Visible = False
        End If
        If Not m_disabled Then
            If Not bolOnScroll Then RaiseEvent SelectIndexChange(Me, e)
        End If

    End Sub

End Class
