' Stand-in for Guna.UI2.WinForms.Guna2Button (Guna UI2 library): a flat button that paints itself - rounded
' fill (FillColor, BorderRadius, CustomizableEdges), border, optional drop shadow, image (ImageSize, ImageAlign,
' ImageOffset) and text (ForeColor, Font, TextAlign, inside Padding); DisabledState colours when Enabled = False.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Guna.UI2.WinForms

    Public Class Guna2Button
        Inherits ControlloConTesto

        Private m_Image As Image = Nothing
        Private m_ImageSize As Size = New Size(20, 20)
        Private m_ImageOffset As Point = Point.Empty
        Private m_ImageAlign As HorizontalAlignment = HorizontalAlignment.Center
        Private ReadOnly m_Disabled As ButtonState
        Private ReadOnly m_Edges As CustomizableEdges
        Private ReadOnly m_Shadow As ShadowDecoration

        Public Sub New()
            m_Disabled = New ButtonState With {.Cambio = AddressOf Invalidate}
            m_Edges = New CustomizableEdges With {.Cambio = AddressOf Invalidate}
            m_Shadow = New ShadowDecoration With {.Cambio = AddressOf Invalidate}
            Size = New Size(180, 45)
        End Sub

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

        ''' <summary>
        ''' Only the normal and DisabledState colours are painted, with no hover, pressed or checked
        ''' look, which the real Guna2Button takes from HoverState, CheckedState and its pressed
        ''' settings.
        ''' </summary>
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
                Dim rOmbra = If(m_Shadow.BorderRadius > 0, m_Shadow.BorderRadius, RaggioPer(corpo))
                Disegno.DisegnaCorpo(g, ombra, rOmbra, m_Edges, Color.FromArgb(m_Shadow.Depth, m_Shadow.Color), Color.Empty, 0)
            End If
            Disegno.DisegnaCorpo(g, corpo, RaggioPer(corpo), m_Edges,
                                 Disegno.Scegli(FillColor, m_Disabled.FillColor, Enabled),
                                 Disegno.Scegli(BorderColor, m_Disabled.BorderColor, Enabled), BorderThickness)
            DisegnaContenuto(g, Rectangle.Round(corpo), Text, Font,
                             Disegno.Scegli(ForeColor, m_Disabled.ForeColor, Enabled),
                             TextAlign, m_Image, m_ImageSize, m_ImageAlign, m_ImageOffset, Padding, Enabled)
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>Image and text: the image is placed in the body by ImageAlign (vertically centred) and moved by
        ''' ImageOffset; the text goes in the body less Padding. With both centred they sit side by side.</summary>
        Private Shared Sub DisegnaContenuto(g As Graphics, corpo As Rectangle, testo As String, font As Font, colore As Color,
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
            Disegno.DisegnaTesto(g, rTesto, testo, font, colore, allTesto)
        End Sub
    End Class

End Namespace
