' Stand-in for Guna.UI2.WinForms.Guna2Panel (Guna UI2 library): a Panel that paints a rounded fill
' (FillColor, BorderRadius, CustomizableEdges), a border (BorderColor, BorderThickness, BorderStyle as a dash
' style) and optional straight edge strips (CustomBorderColor, CustomBorderThickness per side).
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Guna.UI2.WinForms

    Public Class Guna2Panel
        Inherits Panel

        Private m_Fill As Color = Color.Transparent
        Private m_BorderColor As Color = Color.White
        Private m_BorderThickness As Integer = 0
        Private m_BorderRadius As Integer = 0
        Private m_BorderStyle As DashStyle = DashStyle.Solid
        Private m_CustomBorderColor As Color = Color.Empty
        Private m_CustomBorderThickness As Padding = Padding.Empty
        Private ReadOnly m_Edges As CustomizableEdges

        Public Sub New()
            m_Edges = New CustomizableEdges With {.Cambio = AddressOf Invalidate}
            SetStyle(Disegno.Stili, True)
            BackColor = Color.Transparent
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

        ''' <summary>Dash style of the border line (hides Panel.BorderStyle, as the Guna panel does).</summary>
        Public Shadows Property BorderStyle As DashStyle
            Get
                Return m_BorderStyle
            End Get
            Set(value As DashStyle)
                m_BorderStyle = value : Invalidate()
            End Set
        End Property

        Public Property CustomBorderColor As Color
            Get
                Return m_CustomBorderColor
            End Get
            Set(value As Color)
                m_CustomBorderColor = value : Invalidate()
            End Set
        End Property

        Public Property CustomBorderThickness As Padding
            Get
                Return m_CustomBorderThickness
            End Get
            Set(value As Padding)
                m_CustomBorderThickness = value : Invalidate()
            End Set
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property CustomizableEdges As CustomizableEdges
            Get
                Return m_Edges
            End Get
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            Disegno.Qualita(g)
            Dim corpo As RectangleF = ClientRectangle
            Dim raggio As Single = m_BorderRadius
            ' The custom edge strips are drawn under the body, which then sits inside them.
            Dim cb = m_CustomBorderThickness
            If cb <> Padding.Empty AndAlso m_CustomBorderColor.A > 0 Then
                Disegno.DisegnaCorpo(g, corpo, raggio, m_Edges, m_CustomBorderColor, Color.Empty, 0)
                corpo = New RectangleF(cb.Left, cb.Top, Width - cb.Horizontal, Height - cb.Vertical)
            End If
            Disegno.DisegnaCorpo(g, corpo, raggio, m_Edges, m_Fill, m_BorderColor, m_BorderThickness, m_BorderStyle)
            MyBase.OnPaint(e)
        End Sub
    End Class

End Namespace
