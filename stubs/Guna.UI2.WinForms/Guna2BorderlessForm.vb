' Stand-in for Guna.UI2.WinForms.Guna2BorderlessForm (Guna UI2 library): a component the designers attach to a
' form (ContainerControl). With DragForm = True the form can be moved by dragging it with the mouse; the other
' settings (shadow, docking, animation, radius) are kept as properties only.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Guna.UI2.WinForms

    Public Class Guna2BorderlessForm
        Inherits Component

        Private m_Container As ContainerControl = Nothing
        Private m_Trascina As Boolean = False
        Private m_Inizio As Point

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>
        ''' Assigning a form only hooks its MouseDown, MouseMove and MouseUp for dragging; its
        ''' border style stays as set, whereas the real component makes the form borderless.
        ''' </summary>
        Public Property ContainerControl As ContainerControl
            Get
                Return m_Container
            End Get
            Set(value As ContainerControl)
                If m_Container Is value Then Return
                If m_Container IsNot Nothing Then
                    RemoveHandler m_Container.MouseDown, AddressOf Form_MouseDown
                    RemoveHandler m_Container.MouseMove, AddressOf Form_MouseMove
                    RemoveHandler m_Container.MouseUp, AddressOf Form_MouseUp
                End If
                m_Container = value
                If m_Container IsNot Nothing Then
                    AddHandler m_Container.MouseDown, AddressOf Form_MouseDown
                    AddHandler m_Container.MouseMove, AddressOf Form_MouseMove
                    AddHandler m_Container.MouseUp, AddressOf Form_MouseUp
                End If
            End Set
        End Property

        Public Property DragForm As Boolean = True
        ''' <summary>
        ''' Stored but never read, so nothing here resizes the form; in the real component True lets
        ''' a borderless form be resized by its edges.
        ''' </summary>
        Public Property ResizeForm As Boolean = True
        Public Property DockForm As Boolean = True
        Public Property AnimateWindow As Boolean = False
        Public Property AnimationInterval As Integer = 100
        Public Property HasFormShadow As Boolean = True
        Public Property TransparentWhileDrag As Boolean = False
        Public Property DockIndicatorTransparencyValue As Double = 0.5
        Public Property DockIndicatorColor As Color = Color.FromArgb(94, 148, 255)
        Public Property ShadowColor As Color = Color.Black
        Public Property BorderRadius As Integer = 0

        ''' <summary>The top-level form the container belongs to (the container itself when it is a form).</summary>
        Private Function FormDaMuovere() As Form
            If m_Container Is Nothing Then Return Nothing
            Return If(TryCast(m_Container, Form), m_Container.FindForm())
        End Function

        Private Sub Form_MouseDown(sender As Object, e As MouseEventArgs)
            Dim f = FormDaMuovere()
            If Not DragForm OrElse f Is Nothing OrElse e.Button <> MouseButtons.Left Then Return
            If f.WindowState <> FormWindowState.Normal Then Return
            m_Trascina = True
            m_Inizio = Control.MousePosition
            m_Inizio.Offset(-f.Left, -f.Top)
        End Sub

        Private Sub Form_MouseMove(sender As Object, e As MouseEventArgs)
            If Not m_Trascina Then Return
            Dim f = FormDaMuovere()
            If f Is Nothing OrElse Not DragForm Then m_Trascina = False : Return
            Dim p = Control.MousePosition
            f.Location = New Point(p.X - m_Inizio.X, p.Y - m_Inizio.Y)
        End Sub

        Private Sub Form_MouseUp(sender As Object, e As MouseEventArgs)
            m_Trascina = False
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then ContainerControl = Nothing
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
