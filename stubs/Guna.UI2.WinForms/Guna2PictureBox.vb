' Stand-in for Guna.UI2.WinForms.Guna2PictureBox (Guna UI2 library): a PictureBox whose drawing is clipped to
' rounded corners (BorderRadius) and whose image can be turned by ImageRotate degrees.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Guna.UI2.WinForms

    Public Class Guna2PictureBox
        Inherits PictureBox

        Private m_BorderRadius As Integer = 0
        Private m_ImageRotate As Single = 0.0F

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property BorderRadius As Integer
            Get
                Return m_BorderRadius
            End Get
            Set(value As Integer)
                m_BorderRadius = Math.Max(0, value) : Invalidate()
            End Set
        End Property

        Public Property ImageRotate As Single
            Get
                Return m_ImageRotate
            End Get
            Set(value As Single)
                m_ImageRotate = value Mod 360.0F : Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            Disegno.Qualita(g)
            Dim stato = g.Save()
            If m_BorderRadius > 0 Then
                Using p = Disegno.PercorsoArrotondato(ClientRectangle, m_BorderRadius, Nothing)
                    g.SetClip(p, CombineMode.Intersect)
                End Using
            End If
            If m_ImageRotate <> 0.0F Then
                g.TranslateTransform(Width / 2.0F, Height / 2.0F)
                g.RotateTransform(m_ImageRotate)
                g.TranslateTransform(-Width / 2.0F, -Height / 2.0F)
            End If
            MyBase.OnPaint(e)
            g.Restore(stato)
        End Sub
    End Class

End Namespace
