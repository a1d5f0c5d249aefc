' Stand-in for Guna.UI2.WinForms.Guna2VScrollBar (Guna UI2 library): a thin vertical scroll bar bound to a
' scrollable container (BindingContainer). The thumb shows the container's vertical scroll position and size;
' dragging the thumb, clicking the track or turning the wheel scrolls the container.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Guna.UI2.WinForms

    Public Class Guna2VScrollBar
        Inherits ControlloArrotondato

        Private m_Container As Control = Nothing
        Private m_ThumbColor As Color = Color.FromArgb(170, 170, 170)
        Private m_ThumbStyle As Enums.ThumbStyle = Enums.ThumbStyle.Circular
        Private m_FillOffset As Padding = Padding.Empty
        Private m_ScrollbarSize As Integer = 18
        Private m_ThumbSize As Single = 20.0F
        Private m_Trascina As Boolean = False
        Private m_TrascinaY As Integer = 0
        Private m_TrascinaPos As Integer = 0

        ' The container does not say when its scroll position is set from code (AutoScrollPosition = ...):
        ' a timer compares the last drawn position and size.
        Private ReadOnly m_Controllo As Timer
        Private m_UltimaMisura As Rectangle = Rectangle.Empty

        Public Event Scroll As ScrollEventHandler

        Public Sub New()
            m_Controllo = New Timer() With {.Interval = 100}
            AddHandler m_Controllo.Tick, AddressOf ControllaContainer
            SetStyle(ControlStyles.Selectable, False)
            FillColor = Color.FromArgb(243, 243, 243)
            Size = New Size(18, 300)
        End Sub

        ''' <summary>The control scrolled by this bar (a ScrollableControl, e.g. a FlowLayoutPanel with AutoScroll).</summary>
        Public Property BindingContainer As Control
            Get
                Return m_Container
            End Get
            Set(value As Control)
                If m_Container Is value Then Return
                If m_Container IsNot Nothing Then Sgancia(m_Container)
                m_Container = value
                If m_Container IsNot Nothing Then Aggancia(m_Container)
                m_Controllo.Enabled = m_Container IsNot Nothing
                Invalidate()
            End Set
        End Property

        ''' <summary>While True the bar does not follow the container (set around bulk updates).</summary>
        Public Property InUpdate As Boolean = False
        Public Property LargeChange As Integer = 10
        Public Property SmallChange As Integer = 1

        Public Property ScrollbarSize As Integer
            Get
                Return m_ScrollbarSize
            End Get
            Set(value As Integer)
                m_ScrollbarSize = Math.Max(1, value) : Invalidate()
            End Set
        End Property

        ''' <summary>Smallest thumb length, in pixels.</summary>
        Public Property ThumbSize As Single
            Get
                Return m_ThumbSize
            End Get
            Set(value As Single)
                m_ThumbSize = Math.Max(1.0F, value) : Invalidate()
            End Set
        End Property

        Public Property ThumbColor As Color
            Get
                Return m_ThumbColor
            End Get
            Set(value As Color)
                m_ThumbColor = value : Invalidate()
            End Set
        End Property

        Public Property ThumbStyle As Enums.ThumbStyle
            Get
                Return m_ThumbStyle
            End Get
            Set(value As Enums.ThumbStyle)
                m_ThumbStyle = value : Invalidate()
            End Set
        End Property

        ''' <summary>Room left around the track inside the control.</summary>
        Public Property FillOffset As Padding
            Get
                Return m_FillOffset
            End Get
            Set(value As Padding)
                m_FillOffset = value : Invalidate()
            End Set
        End Property

        ' --- binding to the container ---

        Private Sub Aggancia(c As Control)
            AddHandler c.Layout, AddressOf ContainerCambiato
            AddHandler c.Resize, AddressOf ContainerCambiato
            AddHandler c.ControlAdded, AddressOf ContainerCambiato
            AddHandler c.ControlRemoved, AddressOf ContainerCambiato
            AddHandler c.MouseWheel, AddressOf ContainerCambiato
            Dim sc = TryCast(c, ScrollableControl)
            If sc IsNot Nothing Then AddHandler sc.Scroll, AddressOf ContainerCambiato
        End Sub

        Private Sub Sgancia(c As Control)
            RemoveHandler c.Layout, AddressOf ContainerCambiato
            RemoveHandler c.Resize, AddressOf ContainerCambiato
            RemoveHandler c.ControlAdded, AddressOf ContainerCambiato
            RemoveHandler c.ControlRemoved, AddressOf ContainerCambiato
            RemoveHandler c.MouseWheel, AddressOf ContainerCambiato
            Dim sc = TryCast(c, ScrollableControl)
            If sc IsNot Nothing Then RemoveHandler sc.Scroll, AddressOf ContainerCambiato
        End Sub

        Private Sub ContainerCambiato(sender As Object, e As EventArgs)
            If Not InUpdate Then Invalidate()
        End Sub

        Private Sub ControllaContainer(sender As Object, e As EventArgs)
            If InUpdate OrElse Not Visible Then Return
            Dim contenuto, visibile, posizione As Integer
            Misure(contenuto, visibile, posizione)
            Dim m As New Rectangle(0, posizione, visibile, contenuto)
            If m <> m_UltimaMisura Then
                m_UltimaMisura = m
                Invalidate()
            End If
        End Sub

        ''' <summary>Content height, visible height and current position (pixels) of the container.</summary>
        Private Function Misure(ByRef contenuto As Integer, ByRef visibile As Integer, ByRef posizione As Integer) As Boolean
            Dim sc = TryCast(m_Container, ScrollableControl)
            If sc Is Nothing Then Return False
            visibile = sc.ClientSize.Height
            contenuto = Math.Max(visibile, sc.DisplayRectangle.Height)
            posizione = -sc.AutoScrollPosition.Y
            Return contenuto > visibile
        End Function

        Private Function RettangoloTraccia() As Rectangle
            Dim o = m_FillOffset
            Dim r As New Rectangle(o.Left, o.Top, Width - o.Horizontal, Height - o.Vertical)
            If r.Width <= 0 Then r = New Rectangle(Math.Max(0, Width - m_ScrollbarSize), o.Top, Math.Min(Width, m_ScrollbarSize), r.Height)
            If r.Height < 0 Then r.Height = 0
            Return r
        End Function

        Private Function RettangoloThumb() As Rectangle
            Dim contenuto, visibile, posizione As Integer
            If Not Misure(contenuto, visibile, posizione) Then Return Rectangle.Empty
            Dim t = RettangoloTraccia()
            Dim lung = Math.Max(CInt(m_ThumbSize), CInt(CLng(t.Height) * visibile \ contenuto))
            lung = Math.Min(lung, t.Height)
            Dim corsa = t.Height - lung
            Dim y = t.Top + If(contenuto - visibile > 0, CInt(CLng(corsa) * posizione \ (contenuto - visibile)), 0)
            Dim larg = Math.Min(t.Width, m_ScrollbarSize)
            Return New Rectangle(t.Left + (t.Width - larg) \ 2, y, larg, lung)
        End Function

        Private Sub ScorriA(posizione As Integer)
            Dim sc = TryCast(m_Container, ScrollableControl)
            If sc Is Nothing Then Return
            Dim contenuto, visibile, attuale As Integer
            If Not Misure(contenuto, visibile, attuale) Then Return
            Dim nuova = Math.Max(0, Math.Min(contenuto - visibile, posizione))
            If nuova = attuale Then Return
            sc.AutoScrollPosition = New Point(-sc.AutoScrollPosition.X, nuova)
            Invalidate()
            RaiseEvent Scroll(Me, New ScrollEventArgs(ScrollEventType.ThumbPosition, attuale, nuova, ScrollOrientation.VerticalScroll))
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            Dim contenuto, visibile, posizione As Integer
            If Not Misure(contenuto, visibile, posizione) Then Return
            Dim th = RettangoloThumb()
            If th.Contains(e.Location) Then
                m_Trascina = True
                m_TrascinaY = e.Y
                m_TrascinaPos = posizione
                Capture = True
            ElseIf e.Y < th.Top Then
                ScorriA(posizione - visibile)
            ElseIf e.Y >= th.Bottom Then
                ScorriA(posizione + visibile)
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If Not m_Trascina Then Return
            Dim contenuto, visibile, posizione As Integer
            If Not Misure(contenuto, visibile, posizione) Then Return
            Dim corsa = RettangoloTraccia().Height - RettangoloThumb().Height
            If corsa <= 0 Then Return
            ScorriA(m_TrascinaPos + CInt(CLng(e.Y - m_TrascinaY) * (contenuto - visibile) \ corsa))
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            m_Trascina = False
            Capture = False
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            Dim contenuto, visibile, posizione As Integer
            If Not Misure(contenuto, visibile, posizione) Then Return
            ScorriA(posizione - e.Delta \ 120 * Math.Max(1, visibile \ 10))
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            Disegno.Qualita(g)
            Dim t As RectangleF = RettangoloTraccia()
            Disegno.DisegnaCorpo(g, t, RaggioPer(t), Nothing, FillColor, Color.Empty, 0)
            Dim th As RectangleF = RettangoloThumb()
            If th.Width > 0 AndAlso th.Height > 0 Then
                Dim raggio As Single
                Select Case m_ThumbStyle
                    Case Enums.ThumbStyle.Square : raggio = 0
                    Case Enums.ThumbStyle.AllRounded : raggio = th.Width / 2.0F
                    Case Else : raggio = RaggioPer(th)
                End Select
                Disegno.DisegnaCorpo(g, th, raggio, Nothing, m_ThumbColor, Color.Empty, 0)
            End If
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                m_Controllo.Dispose()
                If m_Container IsNot Nothing Then Sgancia(m_Container) : m_Container = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
