''' <summary>
''' A clickable category tile showing a name and a picture. The host sets ID, Categoria and Image,
''' then listens for SelectIndexChange. Clicks on the tile or any child control raise that event. A
''' left-button drag instead sets bolOnScroll and is forwarded as the tile's own mouse events, so a
''' parent can scroll without selecting. Seleziona switches between initial and highlighted colors,
''' except for the ALLERGENI tile.
''' </summary>
Public Class ucCategorieV2
    Private m_id As Long = 0
    Private m_categoria As String = String.Empty

    Private m_color_back As Color = Color.FromArgb(192, 0, 0)
    Private m_color_fore As Color = Color.White

    Private m_image As String = String.Empty
    ''' <summary>
    ''' Set during a left-button drag so the click ending it raises no selection; cleared by a
    ''' buttonless move or by leaving the controls.
    ''' </summary>
    Private bolOnScroll As Boolean = False

    Public Event SelectIndexChange As EventHandler

    Private Sub ucCategorie_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblCategoria.BorderRadius = 10
    End Sub

    Public Property ID As Long
        Get
            Return m_id
        End Get
        Set(value As Long)
            m_id = value
        End Set
    End Property

    Public Property Categoria As String
        Get
            Return m_categoria
        End Get
        Set(value As String)
            m_categoria = value
            lblCategoria.Text = value
            ' Exact, case-sensitive match, while Seleziona compares in upper case.
            If m_categoria = "ALLERGENI" Then
                picImage.BackgroundImage = My.Resources.icon_allergeni
            End If
        End Set
    End Property

    Public Property Image As String
        Get
            Return m_image
        End Get
        Set(value As String)
            m_image = value
            If m_image <> String.Empty Then
                Dim oldImage As Drawing.Image = picImage.BackgroundImage
                ' Copied into a new Bitmap so the file is not held open; the old image is disposed
                ' only after its replacement is assigned. An empty path leaves the picture
                ' unchanged.
                Using img As Drawing.Image = Drawing.Image.FromFile(m_image)
                    picImage.BackgroundImage = New Bitmap(img)
                End Using
                If oldImage IsNot Nothing Then oldImage.Dispose()
            End If
        End Set
    End Property

    Private Sub picImage_Click(sender As Object, e As EventArgs) Handles Me.Click, lblCategoria.Click, pnlControl.Click, picImage.Click
        If Not bolOnScroll Then
            RaiseEvent SelectIndexChange(Me, e)
        End If
    End Sub

    Public Sub Seleziona(Optional bolInit As Boolean = False)
        If m_categoria.ToUpper() = "ALLERGENI" Then Exit Sub
        If bolInit Then
            pnlControl.FillColor = Color.White
            lblCategoria.ForeColor = Color.FromArgb(156, 21, 20)
        Else
            pnlControl.FillColor = m_config_app_backcolor
            lblCategoria.ForeColor = m_config_app_forecolor
        End If
    End Sub

    ''' <summary>
    ''' Re-raised as this control's MouseDown so a parent sees presses on child controls as its own.
    ''' </summary>
    Private Sub picImage_MouseDown(sender As Object, e As MouseEventArgs) Handles pnlControl.MouseDown, picImage.MouseDown, lblCategoria.MouseDown
        OnMouseDown(e)
    End Sub

    Private Sub picImage_MouseMove(sender As Object, e As MouseEventArgs) Handles pnlControl.MouseMove, picImage.MouseMove, lblCategoria.MouseMove
        If e.Button = MouseButtons.Left Then
            bolOnScroll = True
            OnMouseMove(e)
        Else
            bolOnScroll = False
        End If
    End Sub

    Private Sub picImage_MouseLeave(sender As Object, e As EventArgs) Handles pnlControl.MouseLeave, picImage.MouseLeave, lblCategoria.MouseLeave
        bolOnScroll = False
    End Sub
End Class
