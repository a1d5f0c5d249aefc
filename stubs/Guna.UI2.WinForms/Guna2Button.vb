' Stand-in for Guna.UI2.WinForms.Guna2Button (Guna UI2 library): a flat button that paints itself - rounded
' fill (FillColor, BorderRadius, CustomizableEdges), border, optional drop shadow, image (ImageSize, ImageAlign,
' ImageOffset) and text (ForeColor, Font, TextAlign, inside Padding); DisabledState colours when Enabled = False.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Guna.UI2.WinForms

    Public Class Guna2Button
        Inherits Control

        Private m_Fill As Color = Color.FromArgb(94, 148, 255)
        Private m_BorderColor As Color = Color.DarkGray
        Private m_BorderThickness As Integer = 0
        Private m_BorderRadius As Integer = 0
        Private m_AutoRounded As Boolean = False
        Private m_Image As Image = Nothing
        Private m_ImageSize As Size = New Size(20, 20)
        Private m_ImageOffset As Point = Point.Empty
        Private m_ImageAlign As HorizontalAlignment = HorizontalAlignment.Center
        Private m_TextAlign As HorizontalAlignment = HorizontalAlignment.Center
        Private ReadOnly m_Disabled As ButtonState
        Private ReadOnly m_Edges As CustomizableEdges
        Private ReadOnly m_Shadow As ShadowDecoration

        Public Sub New()
            m_Disabled = New ButtonState(AddressOf Invalidate)
            m_Edges = New CustomizableEdges(AddressOf Invalidate)
            m_Shadow = New ShadowDecoration(AddressOf Invalidate)
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or
                     ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw, True)
            BackColor = Color.Transparent
            ForeColor = Color.White
            Font = New Font("Segoe UI", 9.0F)
            Size = New Size(180, 45)
        End Sub

        Private Sub Ridisegna()
            Invalidate()
        End Sub

        Public Property FillColor As Color
            Get
                Return m_Fill
            End Get
            Set(value As Color)
                m_Fill = value : Invalidate()
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return m_BorderColor
            End Get
            Set(value As Color)
                m_BorderColor = value : Invalidate()
            End Set
        End Property

        Public Property BorderThickness As Integer
            Get
                Return m_BorderThickness
            End Get
            Set(value As Integer)
                m_BorderThickness = Math.Max(0, value) : Invalidate()
            End Set
        End Property

        Public Property BorderRadius As Integer
            Get
                Return m_BorderRadius
            End Get
            Set(value As Integer)
                m_BorderRadius = Math.Max(0, value) : Invalidate()
            End Set
        End Property

        Public Property AutoRoundedCorners As Boolean
            Get
                Return m_AutoRounded
            End Get
            Set(value As Boolean)
                m_AutoRounded = value : Invalidate()
            End Set
        End Property

        ''' <summary>Kept for the designers; state changes are drawn at once.</summary>
        Public Property Animated As Boolean = False

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property DisabledState As ButtonState
            Get
                Return m_Disabled
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property CustomizableEdges As CustomizableEdges
            Get
                Return m_Edges
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ShadowDecoration As ShadowDecoration
            Get
                Return m_Shadow
            End Get
        End Property

        Public Property Image As Image
            Get
                Return m_Image
            End Get
            Set(value As Image)
                m_Image = value : Invalidate()
            End Set
        End Property

        Public Property ImageSize As Size
            Get
                Return m_ImageSize
            End Get
            Set(value As Size)
                m_ImageSize = value : Invalidate()
            End Set
        End Property

        Public Property ImageOffset As Point
            Get
                Return m_ImageOffset
            End Get
            Set(value As Point)
                m_ImageOffset = value : Invalidate()
            End Set
        End Property

        Public Property ImageAlign As HorizontalAlignment
            Get
                Return m_ImageAlign
            End Get
            Set(value As HorizontalAlignment)
                m_ImageAlign = value : Invalidate()
            End Set
        End Property

        Public Property TextAlign As HorizontalAlignment
            Get
                Return m_TextAlign
            End Get
            Set(value As HorizontalAlignment)
                m_TextAlign = value : Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaddingChanged(e As EventArgs)
            MyBase.OnPaddingChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            Disegno.Qualita(g)
            Dim corpo As RectangleF = ClientRectangle
            If m_Shadow.Enabled Then
                Dim s = m_Shadow.Shadow
                corpo = New RectangleF(s.Left, s.Top, Width - s.Horizontal, Height - s.Vertical)
                ' The shadow is the body moved towards the side that has the larger room.
                Dim ombra = corpo
                ombra.Offset(s.Right - s.Left, s.Bottom - s.Top)
                Dim rOmbra = If(m_Shadow.BorderRadius > 0, m_Shadow.BorderRadius,
                                Disegno.RaggioEffettivo(corpo, m_BorderRadius, m_AutoRounded))
                Disegno.DisegnaCorpo(g, ombra, rOmbra, m_Edges, Color.FromArgb(m_Shadow.Depth, m_Shadow.Color), Color.Empty, 0)
            End If
            Dim raggio = Disegno.RaggioEffettivo(corpo, m_BorderRadius, m_AutoRounded)
            Disegno.DisegnaCorpo(g, corpo, raggio, m_Edges,
                                 Disegno.Scegli(m_Fill, m_Disabled.FillColor, Enabled),
                                 Disegno.Scegli(m_BorderColor, m_Disabled.BorderColor, Enabled), m_BorderThickness)
            DisegnaContenuto(g, Rectangle.Round(corpo), Text, Font,
                             Disegno.Scegli(ForeColor, m_Disabled.ForeColor, Enabled),
                             m_TextAlign, m_Image, m_ImageSize, m_ImageAlign, m_ImageOffset, Padding, Enabled)
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>Image and text: the image is placed in the body by ImageAlign (vertically centred) and moved by
        ''' ImageOffset; the text goes in the body less Padding. With both centred they sit side by side.</summary>
        Friend Shared Sub DisegnaContenuto(g As Graphics, corpo As Rectangle, testo As String, font As Font, colore As Color,
                                          allTesto As HorizontalAlignment, img As Image, imgSize As Size,
                                          allImg As HorizontalAlignment, offset As Point, pad As Padding, abilitato As Boolean)
            Dim rTesto As New Rectangle(corpo.X + pad.Left, corpo.Y + pad.Top, corpo.Width - pad.Horizontal, corpo.Height - pad.Vertical)
            Dim haTesto = Not String.IsNullOrEmpty(testo)
            If img IsNot Nothing AndAlso imgSize.Width > 0 AndAlso imgSize.Height > 0 Then
                Dim x As Integer
                Dim y = corpo.Y + (corpo.Height - imgSize.Height) \ 2
                Select Case allImg
                    Case HorizontalAlignment.Left
                        x = corpo.X
                    Case HorizontalAlignment.Right
                        x = corpo.Right - imgSize.Width
                    Case Else
                        If haTesto AndAlso allTesto = HorizontalAlignment.Center Then
                            Dim lt = CInt(Math.Ceiling(g.MeasureString(testo, font).Width))
                            Dim tot = imgSize.Width + 4 + lt
                            x = rTesto.X + Math.Max(0, (rTesto.Width - tot) \ 2)
                            rTesto = New Rectangle(x + imgSize.Width + 4, rTesto.Y, Math.Max(0, rTesto.Right - (x + imgSize.Width + 4)), rTesto.Height)
                            allTesto = HorizontalAlignment.Left
                        Else
                            x = corpo.X + (corpo.Width - imgSize.Width) \ 2
                        End If
                End Select
                Dim rImg As New Rectangle(x + offset.X, y + offset.Y, imgSize.Width, imgSize.Height)
                If abilitato Then
                    g.DrawImage(img, rImg)
                Else
                    Using bmp As New Bitmap(img, imgSize)
                        ControlPaint.DrawImageDisabled(g, bmp, rImg.X, rImg.Y, Color.Transparent)
                    End Using
                End If
            End If
            If haTesto AndAlso rTesto.Width > 0 AndAlso rTesto.Height > 0 Then
                Using sf = Disegno.FormatoTesto(allTesto), b As New SolidBrush(colore)
                    g.DrawString(testo, font, b, rTesto, sf)
                End Using
            End If
        End Sub
    End Class

End Namespace
