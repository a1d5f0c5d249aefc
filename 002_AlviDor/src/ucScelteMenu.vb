''' <summary>
''' Displays one selectable menu choice, storing its identifiers, group key, position, maximum
''' choices and price, and mirroring some of them onto its labels, picture and border as they are
''' assigned. Clicks on the picture, price, title or description label raise SelectIndexChange,
''' unless the item is disabled, in which case a warning message is shown instead. The info label
''' and the edit button raise their own events. Every event passes the control itself as sender, so
''' a container can read its properties.
''' </summary>
Public Class ucScelteMenu
    Public Event SelectIndexChange As EventHandler
    Public Event SelectIndexInfo As EventHandler
    Public Event ItemEdit As EventHandler

    Private m_id As Long
    Private m_id_cat As Long
    Private m_key_gruppo As String
    Private m_articolo As String
    Private m_scelta_articolo As String
    Private m_descrizione As String
    ''' <summary>
    ''' Holds the price as a number even though the Prezzo property exposes it as a string, so the
    ''' sign test in its setter works on the numeric value.
    ''' </summary>
    Private m_prezzo As Decimal
    Private m_quantita As Integer
    Private m_image As String
    Private m_menu_giorno As Boolean
    Private m_selected As Boolean
    Private m_disabled As Boolean
    Private m_scelte_max As Long
    Private m_posizione_gruppo As Long
    Private m_info_scelta As Boolean

    ''' <summary>
    ''' Fields get neutral defaults directly, so none of the setters that touch labels run here; the
    ''' visual state only follows once the properties are assigned.
    ''' </summary>
    Public Sub New()
        m_id = 0
        m_id_cat = 0
        m_key_gruppo = String.Empty
        m_articolo = String.Empty
        m_scelta_articolo = String.Empty
        m_descrizione = String.Empty
        m_prezzo = 0
        m_quantita = 0
        m_image = String.Empty
        m_menu_giorno = False
        m_selected = False
        m_disabled = False
        m_scelte_max = 0
        m_posizione_gruppo = 0
        m_info_scelta = False

        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Public Property ID() As Long
        Get
            Return m_id
        End Get
        Set(ByVal value As Long)
            m_id = value
        End Set
    End Property

    Public Property ID_Cat() As Long
        Get
            Return m_id_cat
        End Get
        Set(ByVal value As Long)
            m_id_cat = value
        End Set
    End Property
    Public Property KEY_Gruppo() As String
        Get
            Return m_key_gruppo
        End Get
        Set(ByVal value As String)
            m_key_gruppo = value
        End Set
    End Property

    Public Property Posizione() As Long
        Get
            Return m_posizione_gruppo
        End Get
        Set(ByVal value As Long)
            m_posizione_gruppo = value
        End Set
    End Property

    Public Property ScelteMax() As Long
        Get
            Return m_scelte_max
        End Get
        Set(ByVal value As Long)
            m_scelte_max = value
        End Set
    End Property

    Public Property Articolo() As String
        Get
            Return m_articolo
        End Get
        Set(value As String)
            m_articolo = value
            ' The title label is updated on every assignment, so it always matches the stored
            ' name.
            lblTitolo.Text = value
        End Set
    End Property

    Public Property Descrizione() As String
        Get
            Return m_descrizione
        End Get
        Set(ByVal value As String)
            m_descrizione = value
        End Set
    End Property

    Public Property SceltaArticolo() As String
        Get
            Return m_scelta_articolo
        End Get
        Set(value As String)
            m_scelta_articolo = value

            ' An empty choice text hides the description label. Both branches still copy the text,
            ' so the label never keeps an old value.
            If m_scelta_articolo <> String.Empty Then
                lblDescrizione.Visible = True

                lblDescrizione.Text = value
            Else
                lblDescrizione.Visible = False
                lblDescrizione.Text = value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Assigned strings are converted implicitly to Decimal, so they must be numeric. The label
    ''' shows the original string: "2.50" shows "+2.50", "-1" shows "-1", and "0" leaves the label
    ''' blank.
    ''' </summary>
    Public Property Prezzo() As String
        Get
            Return m_prezzo
        End Get
        Set(ByVal value As String)
            m_prezzo = value
            If m_prezzo <> 0 Then
                If m_prezzo > 0 Then
                    lblPrezzo.Text = "+" & value
                Else
                    lblPrezzo.Text = value
                End If

            Else
                lblPrezzo.Text = String.Empty
            End If

        End Set
    End Property

    Public Property MenuGiorno() As Boolean
        Get
            Return m_menu_giorno
        End Get
        Set(ByVal value As Boolean)
            m_menu_giorno = value
        End Set
    End Property

    Public Property InfoScelta() As Boolean
        Get
            Return m_info_scelta
        End Get
        Set(ByVal value As Boolean)
            m_info_scelta = value
            If m_info_scelta Then
                lblInfo.Visible = True
            Else
                lblInfo.Visible = False
            End If
        End Set
    End Property

    Public Property Disabled() As Boolean
        Get
            Return m_disabled
        End Get
        Set(ByVal value As Boolean)
            m_disabled = value
            ' Only a True value changes the look, giving a gray background, black text and a
            ' struck-through title font.
            If m_disabled Then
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
        Set(ByVal value As Boolean)
            m_selected = value

            ' A teal border and title fill mark the selected state. Otherwise the border turns
            ' light gray and the title fill dark red.
            If m_selected Then
                gPanel.BorderColor = Color.Teal
                lblTitolo.FillColor = Color.Teal
            Else
                gPanel.BorderColor = Color.Gainsboro
                lblTitolo.FillColor = Color.FromArgb(192, 0, 0)
            End If
        End Set
    End Property

    Public Property Image() As String
        Get
            Return m_image
        End Get
        Set(ByVal value As String)
            m_image = value

            ' The previous image is kept so it can be disposed once replaced. Comparing it with
            ' the new one avoids disposing the image now shown. An empty path falls back to the
            ' built-in menu_select resource.
            Dim oldImage As System.Drawing.Image = picImage.BackgroundImage
            If m_image <> String.Empty Then
                picImage.BackgroundImage = System.Drawing.Image.FromFile(m_image)
            Else
                picImage.BackgroundImage = My.Resources.menu_select
            End If
            If oldImage IsNot Nothing AndAlso oldImage IsNot picImage.BackgroundImage Then
                oldImage.Dispose()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shared by four child controls; the event is raised with Me as sender rather than the child
    ''' that was clicked.
    ''' </summary>
    Private Sub picImage_Click(sender As Object, e As EventArgs) Handles picImage.Click, lblPrezzo.Click, lblTitolo.Click, lblDescrizione.Click
        If Not m_disabled Then
            RaiseEvent SelectIndexChange(Me, e)
        Else
            MsgBoxExt("Attenzione, prodotto non disponibile!", True, True, False, Nothing, False, False)
        End If
    End Sub

    Private Sub picImage_MouseDown(sender As Object, e As MouseEventArgs)
        OnMouseDown(e)
    End Sub

    Private Sub picImage_MouseMove(sender As Object, e As MouseEventArgs)
        OnMouseMove(e)
    End Sub


    Private Sub lblArticolo_MouseDown(sender As Object, e As MouseEventArgs)
        OnMouseDown(e)
    End Sub

    Private Sub lblArticolo_MouseMove(sender As Object, e As MouseEventArgs)
        OnMouseMove(e)
    End Sub

    ''' <summary>
    ''' Raised whatever the Disabled flag says, unlike the selection click.
    ''' </summary>
    Private Sub lblInfo_Click(sender As Object, e As EventArgs) Handles lblInfo.Click
        RaiseEvent SelectIndexInfo(Me, e)
    End Sub

    ''' <summary>
    ''' Like the info click, this is not blocked when the item is disabled.
    ''' </summary>
    Private Sub btnModifica_Click(sender As Object, e As EventArgs) Handles btnModifica.Click
        RaiseEvent ItemEdit(Me, e)
    End Sub
End Class
