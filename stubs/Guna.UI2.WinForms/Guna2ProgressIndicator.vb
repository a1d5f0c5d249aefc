' Stand-in for Guna.UI2.WinForms.Guna2ProgressIndicator (Guna UI2 library): a spinner of circles drawn in
' ProgressColor, animated by a Timer; AutoStart starts it when the control is created, Start/Stop drive it.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Guna.UI2.WinForms

    Public Class Guna2ProgressIndicator
        Inherits Control

        Private Const NUMERO_CERCHI As Integer = 8
        Private m_ProgressColor As Color = Color.FromArgb(94, 148, 255)
        Private m_AutoStart As Boolean = False
        Private m_Passo As Integer = 0
        Private ReadOnly m_Timer As Timer

        Public Sub New()
            SetStyle(Disegno.Stili, True)
            BackColor = Color.Transparent
            Size = New Size(90, 90)
            m_Timer = New Timer() With {.Interval = 100}
            AddHandler m_Timer.Tick, AddressOf Avanza
        End Sub

        Public Property ProgressColor As Color
            Get
                Return m_ProgressColor
            End Get
            Set(value As Color)
                m_ProgressColor = value : Invalidate()
            End Set
        End Property

        Public Property AutoStart As Boolean
            Get
                Return m_AutoStart
            End Get
            Set(value As Boolean)
                m_AutoStart = value
                If value AndAlso IsHandleCreated Then Start()
            End Set
        End Property

        Public ReadOnly Property IsRunning As Boolean
            Get
                Return m_Timer.Enabled
            End Get
        End Property

        Public Sub Start()
            m_Timer.Start()
        End Sub

        Public Sub [Stop]()
            m_Timer.Stop()
            Invalidate()
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            If m_AutoStart Then Start()
        End Sub

        Private Sub Avanza(sender As Object, e As EventArgs)
            m_Passo = (m_Passo + 1) Mod NUMERO_CERCHI
            If Visible Then Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            Disegno.Qualita(g)
            Dim lato = Math.Min(Width, Height)
            Dim diam = lato / 6.0F
            Dim raggio = (lato - diam) / 2.0F - 1
            Dim cx = Width / 2.0F, cy = Height / 2.0F
            For i = 0 To NUMERO_CERCHI - 1
                ' The circle at the current step is solid; the ones behind it fade out.
                Dim distanza = (m_Passo - i + NUMERO_CERCHI) Mod NUMERO_CERCHI
                Dim alfa = If(m_Timer.Enabled, Math.Max(40, 255 - distanza * 28), 120)
                Dim ang = (i * 360.0 / NUMERO_CERCHI - 90.0) * Math.PI / 180.0
                Dim x = cx + CSng(Math.Cos(ang)) * raggio - diam / 2
                Dim y = cy + CSng(Math.Sin(ang)) * raggio - diam / 2
                Using b As New SolidBrush(Color.FromArgb(alfa * m_ProgressColor.A \ 255, m_ProgressColor))
                    g.FillEllipse(b, x, y, diam, diam)
                End Using
            Next
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then m_Timer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
