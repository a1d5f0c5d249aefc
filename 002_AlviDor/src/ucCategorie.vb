''' <summary>
''' A clickable category tile that shows a name in a rounded label and a picture, and raises
''' SelectIndexChange when any of its parts is clicked. Mouse presses and left-button drags on the
''' child controls are passed on as the tile's own mouse events. A drag sets a flag that suppresses
''' the click that follows it, so dragging does not also select. Seleziona switches between white
''' and application colours, and skips the "ALLERGENI" tile, which gets its own icon layout.
''' </summary>
Public Class ucCategorie

    Private m_id As Long = 0
    Private m_categoria As String = String.Empty
    Private m_color_back As Color = Color.FromArgb(192, 0, 0)
    Private m_color_fore As Color = Color.White
    Private m_image As String = String.Empty

    ''' <summary>
    ''' Set while the left button moves over the tile. It is cleared by a move with no left button
    ''' or by MouseLeave.
    ''' </summary>
    Private bolOnScroll As Boolean = False

    Public Event SelectIndexChange As EventHandler

    Private Sub ucCategorie_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblCategoria.BorderRadius = 10
    End Sub

    Public Property ID() As Long
        Get
            Return m_id
        End Get
        Set(ByVal value As Long)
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
            ' This check is case-sensitive, whereas Seleziona upper-cases first.
            If Me.m_categoria = "ALLERGENI" Then
                Me.picImage.Top = 8
                Me.picImage.Height = 32
                Me.picImage.BringToFront()
                Me.lblCategoria.Padding = New Padding(0, 18, 0, 0)
                Me.picImage.BackgroundImage = My.Resources.icon_allergeni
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
                ' The file is copied into a new Bitmap so the file handle is released when the
                ' Using block ends. The previous image is disposed only after the swap. An empty
                ' path leaves the picture unchanged.
                Dim oldImage As System.Drawing.Image = picImage.BackgroundImage
                Using fileImage As System.Drawing.Image = System.Drawing.Image.FromFile(m_image)
                    picImage.BackgroundImage = New System.Drawing.Bitmap(fileImage)
                End Using
                If oldImage IsNot Nothing Then oldImage.Dispose()
            End If
        End Set
    End Property

    Private Sub picImage_Click(sender As Object, e As EventArgs) Handles Me.Click, picImage.Click, picSelection.Click, pnlControl.Click, lblCategoria.Click
        If bolOnScroll = False Then
            RaiseEvent SelectIndexChange(Me, e)
        End If
    End Sub
    ''' <summary>
    ''' With bolInit the tile turns white with black text. Without it, the tile takes the configured
    ''' application colours.
    ''' </summary>
    Public Sub Seleziona(Optional ByVal bolInit As Boolean = False)

        If m_categoria.ToUpper = "ALLERGENI" Then Return

        If bolInit = True Then

            picSelection.Visible = False
            pnlControl.FillColor = Color.White
            lblCategoria.ForeColor = Color.Black
        Else


            picSelection.Visible = False
            pnlControl.FillColor = m_config_app_backcolor
            lblCategoria.ForeColor = m_config_app_forecolor

        End If

    End Sub
    Private Sub picImage_MouseDown(sender As Object, e As MouseEventArgs) Handles picImage.MouseDown, pnlControl.MouseDown, lblCategoria.MouseDown, picSelection.MouseDown
        ' The event arguments are passed through unchanged, so coordinates stay relative to the
        ' child that received them.
        OnMouseDown(e)
    End Sub
    Private Sub picImage_MouseMove(sender As Object, e As MouseEventArgs) Handles picImage.MouseMove, pnlControl.MouseMove, lblCategoria.MouseMove, picSelection.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            bolOnScroll = True
            OnMouseMove(e)
        Else
            bolOnScroll = False
        End If
    End Sub
    Private Sub picImage_MouseLeave(sender As Object, e As EventArgs) Handles picImage.MouseLeave, pnlControl.MouseLeave, lblCategoria.MouseLeave, picSelection.MouseLeave
        bolOnScroll = False
    End Sub
End Class
