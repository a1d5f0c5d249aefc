''' <summary>
''' Displays one checkout line as a user control. The setters of Articolo, Descrizione, Prezzo,
''' Quantita, Image, Selected and Disabled store their value and refresh the matching labels,
''' picture and colours. The plus and minus buttons change the stored quantity, redraw the quantity
''' and line total, and then raise ItemChange; the edit button only raises ItemEdit. The total shown
''' is quantity times unit price, so a host should set Quantita before Prezzo. Mouse presses and
''' moves over the picture, labels and panel are raised as the control's own mouse events.
''' </summary>
Public Class ucCheckout

    Private m_id As Long = 0
    Private m_id_cat As Long = 0
    Private m_articolo As String = String.Empty
    Private m_descrizione As String = String.Empty
    ''' <summary>
    ''' Holds the unit price; the line total is recomputed from it whenever it is shown and is never
    ''' stored.
    ''' </summary>
    Private m_prezzo As Decimal = 0
    Private m_quantita As Integer = 1
    Private m_image As Image
    Private m_menu As Boolean = False
    Private m_menu_guid As String = String.Empty
    Private m_selected As Boolean = False
    Private m_disabled As Boolean = False
    Private m_scelte_max As Long = 0
    Private m_posizione_gruppo As Long = 0
    Public Event ItemChange As EventHandler
    Public Event ItemEdit As EventHandler

    Public Property ID() As Long
        Get
            Return m_id
        End Get
        Set(value As Long)
            m_id = value
        End Set
    End Property

    ''' <summary>
    ''' ID_Cat, Posizione, ScelteMax, Menu and Menu_Guid only keep values for the host; nothing in
    ''' this class displays or reads them.
    ''' </summary>
    Public Property ID_Cat() As Long
        Get
            Return m_id_cat
        End Get
        Set(value As Long)
            m_id_cat = value
        End Set
    End Property
    Public Property Posizione() As Long
        Get
            Return m_posizione_gruppo
        End Get
        Set(value As Long)
            m_posizione_gruppo = value
        End Set
    End Property
    Public Property ScelteMax() As Long
        Get
            Return m_scelte_max
        End Get
        Set(value As Long)
            m_scelte_max = value
        End Set
    End Property
    Public Property Articolo() As String
        Get
            Return m_articolo
        End Get
        Set(value As String)
            m_articolo = value
            lblTitolo.Text = value
        End Set
    End Property
    Public Property Descrizione() As String
        Get
            Return m_descrizione
        End Get
        Set(value As String)
            m_descrizione = value
            lblDescrizione.Text = m_descrizione
            ' The description label is made visible only when a non-empty text is assigned.
            If m_descrizione <> String.Empty Then
                lblDescrizione.Visible = True
            End If
        End Set
    End Property

    Public Property Quantita() As Integer
        Get
            Return m_quantita
        End Get
        Set(value As Integer)
            m_quantita = value
            ' Values below 1, such as 0 or -2, are stored as 1 before the label is updated; the
            ' price label is not redrawn here.
            If m_quantita < 1 Then
                m_quantita = 1
            End If

            lblQuantita.Text = CStr(m_quantita)
        End Set
    End Property

    ''' <summary>
    ''' Exposed as a string: the getter returns the unit price through CStr, and the setter accepts
    ''' numeric text converted with CDec under the current culture.
    ''' </summary>
    Public Property Prezzo() As String
        Get
            Return CStr(m_prezzo)
        End Get
        Set(value As String)
            ' Non-numeric text is ignored, leaving the previous price and label unchanged. For
            ' example, with quantity 3, setting "2.50" stores 2.50 and shows 7.50 as currency with
            ' two decimals.
            If IsNumeric(value) Then
                m_prezzo = CDec(value)
                If m_quantita = 0 Then
                    m_quantita = 1
                End If

                lblPrezzo.Text = FormatCurrency((m_quantita * m_prezzo), 2)
            End If
        End Set
    End Property

    Public Property Menu() As Boolean
        Get
            Return m_menu
        End Get
        Set(value As Boolean)
            m_menu = value
        End Set
    End Property
    Public Property Menu_Guid() As String
        Get
            Return m_menu_guid
        End Get
        Set(value As String)
            m_menu_guid = value
        End Set
    End Property
    Public Property Disabled() As Boolean
        Get
            Return m_disabled
        End Get
        Set(value As Boolean)
            m_disabled = value
            ' Only True applies the grey look and struck-through title; assigning False just
            ' records the flag.
            If m_disabled = True Then
                Me.BackColor = Color.Gray
                Me.ForeColor = Color.Black
                lblTitolo.Font = New Font("Roboto", 14, FontStyle.Strikeout)
            End If
        End Set
    End Property

    Public Property Selected() As Boolean
        Get
            Return m_selected
        End Get
        Set(value As Boolean)
            m_selected = value
            If m_selected = True Then
                gPanel.BorderColor = Color.Teal
                lblTitolo.FillColor = Color.Teal
            Else
                gPanel.BorderColor = Color.Gainsboro
                lblTitolo.FillColor = Color.FromArgb(192, 0, 0)
            End If
        End Set
    End Property
    Public Property Image() As Image
        Get
            Return m_image
        End Get
        Set(value As Image)
            m_image = value
            ' When the image is Nothing, the menu_select resource is used as the picture
            ' background.
            If m_image IsNot Nothing Then
                picImage.BackgroundImage = m_image
            Else
                picImage.BackgroundImage = My.Resources.menu_select
            End If
        End Set
    End Property


    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub btnPiu_Click(sender As Object, e As EventArgs) Handles btnPiu.Click

        ' The quantity, its label and the total are all updated before ItemChange is raised, so
        ' handlers that read Quantita or the labels see the new values.
        m_quantita += 1
        lblQuantita.Text = CStr(m_quantita)
        lblPrezzo.Text = FormatCurrency((m_quantita * m_prezzo), 2)

        RaiseEvent ItemChange(Me, e)

    End Sub
    Private Sub btnMeno_Click(sender As Object, e As EventArgs) Handles btnMeno.Click

        ' Follows the same sequence as the plus button, with the quantity lowered by one.
        m_quantita -= 1
        lblQuantita.Text = CStr(m_quantita)
        lblPrezzo.Text = FormatCurrency((m_quantita * m_prezzo), 2)

        RaiseEvent ItemChange(Me, e)

    End Sub

    Private Sub btnModifica_Click(sender As Object, e As EventArgs) Handles btnModifica.Click

        RaiseEvent ItemEdit(Me, e)

    End Sub

    ''' <summary>
    ''' Forwarding to OnMouseDown makes the control's own MouseDown event fire even when the press
    ''' lands on one of these child controls.
    ''' </summary>
    Private Sub picImage_MouseDown(sender As Object, e As MouseEventArgs) Handles picImage.MouseDown, lblTitolo.MouseDown, lblDescrizione.MouseDown, gPanel.MouseDown
        OnMouseDown(e)
    End Sub

    Private Sub picImage_MouseMove(sender As Object, e As MouseEventArgs) Handles picImage.MouseMove, lblTitolo.MouseMove, lblDescrizione.MouseMove, gPanel.MouseMove
        OnMouseMove(e)
    End Sub
End Class
