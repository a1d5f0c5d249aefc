''' <summary>
''' A user control shows one article as a tile, and each setter stores its value and pushes it
''' straight into the matching label or picture box. Clicks on any of five child controls go to one
''' handler. When articolo_read_only is True, it raises articolo_select and raises the count badge
''' by one; otherwise it disposes the tile and raises articolo_remove. The "Gratis" text depends on
''' articolo_lable_gratis being set before articolo_price, since the price setter reads the flag
''' only when it runs.
''' </summary>
Public Class ucCassaArticoli
    '---------------------------------------------------
    '-----------VARIABILI LOCALI ----------------------
    Dim m_articolo_id As String = String.Empty
    Dim m_articolo_name As String = String.Empty
    Dim m_articolo_gruppo As String = String.Empty
    Dim m_articolo_price As Decimal = 0
    Dim m_articolo_stock As Decimal = 0
    Dim m_articolo_selection As Integer = 0
    Dim m_articolo_read_only As Boolean = False
    Dim m_articolo_lable_gratis As Boolean = False

    '------------------------------------------------------------
    '-------------EVENTS-----------------------------------------
    Public Event articolo_select As EventHandler
    Public Event articolo_remove As EventHandler
    '------------------------------------------------------------
    '--------------PROPERTY--------------------------------------
    Public Property articolo_id() As String
        Get
            Return m_articolo_id
        End Get
        Set(ByVal strData As String)
            m_articolo_id = strData
        End Set
    End Property
    Public Property articolo_name() As String
        Get
            Return m_articolo_name
        End Get
        Set(ByVal strData As String)
            m_articolo_name = strData
            lblProdotto.Text = m_articolo_name
        End Set
    End Property
    Public Property articolo_gruppo() As String
        Get
            Return m_articolo_gruppo
        End Get
        Set(ByVal strData As String)
            m_articolo_gruppo = strData
        End Set
    End Property
    ''' <summary>
    ''' CDec parses with the current culture, so non-numeric text throws, and the getter hands back
    ''' CStr of the stored Decimal rather than the formatted label text.
    ''' </summary>
    Public Property articolo_price() As String
        Get
            Return CStr(m_articolo_price)
        End Get
        Set(ByVal decData As String)
            m_articolo_price = CDec(decData)
            lblPrezzo.Text = FormatCurrency(m_articolo_price, 2)
            ' For example, "0" with the gratis flag already True shows "Gratis"; with the flag
            ' False it shows a zero currency amount, and any nonzero price always shows as
            ' currency.
            If m_articolo_price = 0 And m_articolo_lable_gratis = True Then lblPrezzo.Text = "Gratis"
        End Set
    End Property
    Public Property articolo_read_only() As Boolean
        Get
            Return m_articolo_read_only
        End Get
        Set(ByVal decData As Boolean)
            m_articolo_read_only = decData
        End Set
    End Property
    Public Property articolo_lable_gratis() As Boolean
        Get
            Return m_articolo_lable_gratis
        End Get
        Set(ByVal decData As Boolean)
            m_articolo_lable_gratis = decData
            ' Only a True assignment turns the price green.
            If decData Then lblPrezzo.ForeColor = Color.Green
        End Set
    End Property
    Public Property articolo_icon As Image
        Get
            Return Me.picImage.Image
        End Get
        Set(ByVal value As Image)
            ' A Nothing image, or one 10 pixels wide or less, is ignored and the current picture
            ' stays.
            If Not value Is Nothing Then
                Me.picImage.Visible = True
                If value.Width > 10 Then
                    Me.picImage.Visible = True

                    ' The old bitmap is disposed only after the picture box holds the new one, so
                    ' the box never points at a disposed image.
                    Dim oldImage As Image = Me.picImage.Image
                    Me.picImage.Image = ResizeImage(value, 1, 258)
                    If oldImage IsNot Nothing Then oldImage.Dispose()

                End If

            End If


        End Set
    End Property

    ''' <summary>
    ''' ResizeType 0 treats scale as a percentage, 1 as a target width and 2 as a target height; any
    ''' other value uses scale as a plain factor. Example: a 516x160 source with type 1 and scale
    ''' 258 gives factor 0.5 and a 258x80 result.
    ''' </summary>
    Function ResizeImage(ByRef imgSource As Bitmap, ByVal ResizeType As Integer,
  ByVal scale As Single) As Bitmap
        'SET PERCENTAGE BASE SCALE
        Select Case ResizeType
            Case 0
                scale /= 100
                'SET WIDTH BASE SCALE
            Case 1
                scale /= imgSource.Width
                'SET HIGH BASE SCALE
            Case 2
                scale /= imgSource.Height
        End Select

        Dim tmp As Single = Single.Parse(CStr(scale))
        Dim newImg As Bitmap = New Bitmap(CType(imgSource.Width * tmp, Integer),
      CType(imgSource.Height * tmp, Integer))
        Using g As Graphics = Graphics.FromImage(newImg)
            ' The source is drawn one pixel larger than the bitmap in each direction, so its right
            ' and bottom edge are clipped.
            g.DrawImage(imgSource, 0, 0, newImg.Width + 1, newImg.Height + 1)
        End Using

        Return newImg
    End Function

    ''' <summary>
    ''' maxWidth and maxHeight are not used; a fixed 258x80 region centred on the source is cropped.
    ''' For 400x200 the crop starts at 71,60.
    ''' </summary>
    Function ScaleImage(image As Image, maxWidth As Integer, maxHeight As Integer) As Image

        Dim img As Bitmap = CType(image, Bitmap)
        Dim destWidth As Integer = 258
        Dim destHeight As Integer = 80
        Dim sourceX As Integer = CType(img.Width / 2 - destWidth / 2, Integer)
        Dim sourceY As Integer = CType(img.Height / 2 - destHeight / 2, Integer)
        Dim destRect As Rectangle = New Rectangle(sourceX, sourceY, destWidth, destHeight)

        Try
            Dim nImg As Bitmap = img.Clone(destRect, img.PixelFormat)

            Return nImg
        Catch ex As Exception
            ' If the crop rectangle falls outside the source, Clone throws and the function ends
            ' returning Nothing.
            Exit Try
        End Try
    End Function

    Public Property articolo_stock() As Decimal
        Get
            Return m_articolo_stock
        End Get
        Set(ByVal strData As Decimal)
            m_articolo_stock = strData
            ' The stock label becomes visible on first assignment; a negative value turns it dark
            ' red, and a later non-negative value does not restore the colour.
            lblStock.Text = CStr(m_articolo_stock)
            lblStock.Visible = True
            If m_articolo_stock < 0 Then
                lblStock.ForeColor = Color.FromArgb(192, 0, 0)
            End If
        End Set
    End Property
    Public Property articolo_selection() As Integer
        Get
            Return m_articolo_selection
        End Get
        Set(ByVal strData As Integer)
            m_articolo_selection = strData
            ' A selection of zero hides the count badge instead of showing "0".
            If strData = 0 Then
                lblCount.Visible = False
            Else
                lblCount.Text = CStr(strData)
                lblCount.Visible = True
            End If

        End Set
    End Property
    Private Sub lblProdotto_Click(sender As Object, e As EventArgs) Handles lblProdotto.Click, picImage.Click, lblStock.Click, lblPrezzo.Click, lblCount.Click
        If m_articolo_read_only = True Then
            RaiseEvent articolo_select(Me, New System.EventArgs())
            ' Incrementing through the property updates the badge; handlers of articolo_select run
            ' before the increment and see the previous count.
            articolo_selection += 1

        Else
            ' The tile is disposed before articolo_remove is raised, so handlers receive an
            ' already disposed control as sender.
            Me.Dispose()
            RaiseEvent articolo_remove(Me, New System.EventArgs())
        End If


    End Sub
End Class
