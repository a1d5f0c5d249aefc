' Stand-in for Guna.UI2.WinForms.Guna2Chip (Guna UI2 library): a rounded "chip" label that paints itself
' (FillColor, BorderColor/Thickness, BorderRadius or AutoRoundedCorners, text with TextAlign inside Padding).
' With IsClosable it shows a close cross on the right; clicking the cross hides the chip.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Guna.UI2.WinForms

    Public Class Guna2Chip
        Inherits ControlloConTesto

        Private m_IsClosable As Boolean = True
        Private m_PremutoChiudi As Boolean = False

        Public Sub New()
            BorderColor = Color.FromArgb(94, 148, 255)
            BorderThickness = 1
            Size = New Size(130, 30)
        End Sub

        Public Property IsClosable As Boolean
            Get
                Return m_IsClosable
            End Get
            Set(value As Boolean)
                m_IsClosable = value : Invalidate()
            End Set
        End Property

        Private Function RettangoloChiusura() As Rectangle
            Dim lato = Math.Max(6, Math.Min(Height - 8, 16))
            Return New Rectangle(Width - lato - Math.Max(6, Height \ 4), (Height - lato) \ 2, lato, lato)
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            m_PremutoChiudi = m_IsClosable AndAlso e.Button = MouseButtons.Left AndAlso RettangoloChiusura().Contains(e.Location)
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            ' A press on the cross closes the chip: it is not a click on the chip.
            If m_PremutoChiudi Then Return
            MyBase.OnClick(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            Dim chiudi = m_PremutoChiudi AndAlso RettangoloChiusura().Contains(e.Location)
            m_PremutoChiudi = False
            MyBase.OnMouseUp(e)
            If chiudi Then Visible = False
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            Disegno.Qualita(g)
            Dim corpo As RectangleF = ClientRectangle
            Dim raggio = RaggioPer(corpo)
            Dim colTesto = If(Enabled, ForeColor, SystemColors.GrayText)
            Disegno.DisegnaCorpo(g, corpo, raggio, Nothing, FillColor, BorderColor, BorderThickness)
            Dim rTesto As New Rectangle(Padding.Left + CInt(raggio / 2), Padding.Top,
                                        Width - Padding.Horizontal - CInt(raggio), Height - Padding.Vertical)
            If m_IsClosable Then
                Dim rc = RettangoloChiusura()
                rTesto.Width = Math.Max(0, rc.Left - 2 - rTesto.Left)
                Using pen As New Pen(colTesto, 2)
                    g.DrawLine(pen, rc.Left + 3, rc.Top + 3, rc.Right - 3, rc.Bottom - 3)
                    g.DrawLine(pen, rc.Right - 3, rc.Top + 3, rc.Left + 3, rc.Bottom - 3)
                End Using
            End If
            Disegno.DisegnaTesto(g, rTesto, Text, Font, colTesto, TextAlign)
            MyBase.OnPaint(e)
        End Sub
    End Class

End Namespace
