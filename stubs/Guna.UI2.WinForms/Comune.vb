' Stand-in for the Guna.UI2.WinForms control library (Guna.UI2.dll): shared pieces used by the stand-in controls
' (rounded-rectangle drawing, the CustomizableEdges / DisabledState / ShadowDecoration sub-objects the designers
' set, the ThumbStyle enum, the base classes of the self-painted controls). Only the members the AlviDor forms use.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Guna.UI2.WinForms.Enums
    Public Enum ThumbStyle
        Circular = 0
        AllRounded = 1
        Square = 2
    End Enum
End Namespace

Namespace Guna.UI2.WinForms

    ''' <summary>Base of the sub-objects the designers set (CustomizableEdges, DisabledState, ShadowDecoration):
    ''' every change calls Cambio, the owning control's Invalidate.</summary>
    Public MustInherit Class Impostazioni
        Friend Cambio As Action

        Protected Sub Cambiato()
            If Cambio IsNot Nothing Then Cambio()
        End Sub
    End Class

    ''' <summary>Which corners a BorderRadius rounds (all by default).</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class CustomizableEdges
        Inherits Impostazioni

        Private m_TL As Boolean = True, m_TR As Boolean = True, m_BL As Boolean = True, m_BR As Boolean = True

        Public Property TopLeft As Boolean
            Get
                Return m_TL
            End Get
            Set(value As Boolean)
                m_TL = value : Cambiato()
            End Set
        End Property
        Public Property TopRight As Boolean
            Get
                Return m_TR
            End Get
            Set(value As Boolean)
                m_TR = value : Cambiato()
            End Set
        End Property
        Public Property BottomLeft As Boolean
            Get
                Return m_BL
            End Get
            Set(value As Boolean)
                m_BL = value : Cambiato()
            End Set
        End Property
        Public Property BottomRight As Boolean
            Get
                Return m_BR
            End Get
            Set(value As Boolean)
                m_BR = value : Cambiato()
            End Set
        End Property
    End Class

    ''' <summary>Colours a control uses while Enabled = False (Color.Empty = keep the normal one).</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ButtonState
        Inherits Impostazioni

        Private m_Fore As Color = Color.Empty, m_Fill As Color = Color.Empty
        Private m_Border As Color = Color.Empty, m_CustomBorder As Color = Color.Empty

        Public Property ForeColor As Color
            Get
                Return m_Fore
            End Get
            Set(value As Color)
                m_Fore = value : Cambiato()
            End Set
        End Property
        Public Property FillColor As Color
            Get
                Return m_Fill
            End Get
            Set(value As Color)
                m_Fill = value : Cambiato()
            End Set
        End Property
        Public Property BorderColor As Color
            Get
                Return m_Border
            End Get
            Set(value As Color)
                m_Border = value : Cambiato()
            End Set
        End Property
        Public Property CustomBorderColor As Color
            Get
                Return m_CustomBorder
            End Get
            Set(value As Color)
                m_CustomBorder = value : Cambiato()
            End Set
        End Property
    End Class

    ''' <summary>Drop shadow drawn inside the control bounds: Shadow is the room it takes on each side,
    ''' Depth its opacity (0-255).</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ShadowDecoration
        Inherits Impostazioni

        Private m_Enabled As Boolean = False, m_Color As Color = Color.Black
        Private m_Depth As Integer = 100, m_Shadow As Padding = New Padding(0, 0, 5, 5), m_Radius As Integer = 0

        Public Property Enabled As Boolean
            Get
                Return m_Enabled
            End Get
            Set(value As Boolean)
                m_Enabled = value : Cambiato()
            End Set
        End Property
        Public Property Color As Color
            Get
                Return m_Color
            End Get
            Set(value As Color)
                m_Color = value : Cambiato()
            End Set
        End Property
        Public Property Depth As Integer
            Get
                Return m_Depth
            End Get
            Set(value As Integer)
                m_Depth = Math.Max(0, Math.Min(255, value)) : Cambiato()
            End Set
        End Property
        Public Property Shadow As Padding
            Get
                Return m_Shadow
            End Get
            Set(value As Padding)
                m_Shadow = value : Cambiato()
            End Set
        End Property
        Public Property BorderRadius As Integer
            Get
                Return m_Radius
            End Get
            Set(value As Integer)
                m_Radius = Math.Max(0, value) : Cambiato()
            End Set
        End Property
    End Class

    ''' <summary>Base of the controls that paint a rounded body on a transparent background (Guna2VScrollBar and,
    ''' through ControlloConTesto, Guna2Button and Guna2Chip): FillColor, BorderRadius, AutoRoundedCorners.</summary>
    Public MustInherit Class ControlloArrotondato
        Inherits Control

        Private m_Fill As Color = Color.FromArgb(94, 148, 255)
        Private m_BorderRadius As Integer = 0
        Private m_AutoRounded As Boolean = False

        Protected Sub New()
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

        ''' <summary>The radius used for r: BorderRadius, or half the short side (less 1) with AutoRoundedCorners.</summary>
        Protected Function RaggioPer(r As RectangleF) As Single
            If m_AutoRounded Then Return Math.Max(0.0F, Math.Min(r.Width, r.Height) / 2.0F - 1.0F)
            Return m_BorderRadius
        End Function
    End Class

    ''' <summary>Base of Guna2Button and Guna2Chip: a rounded body with a border (BorderColor, BorderThickness) and a
    ''' white text (TextAlign, inside Padding); text, Enabled and Padding changes redraw.</summary>
    Public MustInherit Class ControlloConTesto
        Inherits ControlloArrotondato

        Private m_BorderColor As Color = Color.DarkGray
        Private m_BorderThickness As Integer = 0
        Private m_TextAlign As HorizontalAlignment = HorizontalAlignment.Center

        Protected Sub New()
            ForeColor = Color.White
            Font = New Font("Segoe UI", 9.0F)
        End Sub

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
    End Class

    ''' <summary>Drawing helpers shared by the stand-in controls.</summary>
    Friend Module Disegno

        ''' <summary>The styles of the controls that paint themselves on a transparent background.</summary>
        Public Const Stili As ControlStyles = ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or
            ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw

        ''' <summary>Rounded rectangle; corners whose flag is False (edges may be Nothing = all) stay square.</summary>
        Public Function PercorsoArrotondato(r As RectangleF, raggio As Single, edges As CustomizableEdges) As GraphicsPath
            Dim p As New GraphicsPath()
            Dim rMax = Math.Min(r.Width, r.Height) / 2.0F
            Dim rr = Math.Max(0.0F, Math.Min(raggio, rMax))
            If rr < 0.5F Then
                p.AddRectangle(r)
                Return p
            End If
            Dim d = rr * 2.0F
            Dim tl = edges Is Nothing OrElse edges.TopLeft
            Dim tr = edges Is Nothing OrElse edges.TopRight
            Dim br = edges Is Nothing OrElse edges.BottomRight
            Dim bl = edges Is Nothing OrElse edges.BottomLeft
            If tl Then p.AddArc(r.Left, r.Top, d, d, 180, 90) Else p.AddLine(r.Left, r.Top, r.Left, r.Top)
            If tr Then p.AddArc(r.Right - d, r.Top, d, d, 270, 90) Else p.AddLine(r.Right, r.Top, r.Right, r.Top)
            If br Then p.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90) Else p.AddLine(r.Right, r.Bottom, r.Right, r.Bottom)
            If bl Then p.AddArc(r.Left, r.Bottom - d, d, d, 90, 90) Else p.AddLine(r.Left, r.Bottom, r.Left, r.Bottom)
            p.CloseFigure()
            Return p
        End Function

        Public Function Scegli(normale As Color, disabilitato As Color, abilitato As Boolean) As Color
            If Not abilitato AndAlso Not disabilitato.IsEmpty Then Return disabilitato
            Return normale
        End Function

        ''' <summary>Fill + border of a rounded body (border drawn inside the rectangle).</summary>
        Public Sub DisegnaCorpo(g As Graphics, r As RectangleF, raggio As Single, edges As CustomizableEdges,
                                riempimento As Color, bordo As Color, spessore As Integer,
                                Optional stile As DashStyle = DashStyle.Solid)
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            If riempimento.A > 0 Then
                Using p = PercorsoArrotondato(r, raggio, edges), b As New SolidBrush(riempimento)
                    g.FillPath(b, p)
                End Using
            End If
            If spessore > 0 AndAlso bordo.A > 0 Then
                Dim h = spessore / 2.0F
                Dim rb As New RectangleF(r.X + h, r.Y + h, r.Width - spessore, r.Height - spessore)
                If rb.Width > 0 AndAlso rb.Height > 0 Then
                    Using p = PercorsoArrotondato(rb, Math.Max(0.0F, raggio - h), edges), pen As New Pen(bordo, spessore)
                        pen.DashStyle = stile
                        g.DrawPath(pen, p)
                    End Using
                End If
            End If
        End Sub

        ''' <summary>Text centred vertically in r, placed by allineamento, cut with an ellipsis (nothing when empty).</summary>
        Public Sub DisegnaTesto(g As Graphics, r As Rectangle, testo As String, font As Font, colore As Color,
                                allineamento As HorizontalAlignment)
            If String.IsNullOrEmpty(testo) OrElse r.Width <= 0 OrElse r.Height <= 0 Then Return
            Using sf As New StringFormat(), b As New SolidBrush(colore)
                sf.LineAlignment = StringAlignment.Center
                Select Case allineamento
                    Case HorizontalAlignment.Left : sf.Alignment = StringAlignment.Near
                    Case HorizontalAlignment.Right : sf.Alignment = StringAlignment.Far
                    Case Else : sf.Alignment = StringAlignment.Center
                End Select
                sf.Trimming = StringTrimming.EllipsisCharacter
                g.DrawString(testo, font, b, r, sf)
            End Using
        End Sub

        Public Sub Qualita(g As Graphics)
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.PixelOffsetMode = PixelOffsetMode.HighQuality
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        End Sub
    End Module

End Namespace
