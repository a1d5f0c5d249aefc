<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArticoliEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArticoliEdit))
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.btnTastiera = New System.Windows.Forms.Button()
        Me.lblTitolo = New System.Windows.Forms.Label()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.btnChiudi = New System.Windows.Forms.Button()
        Me.btnKo = New System.Windows.Forms.Button()
        Me.btnSalva = New System.Windows.Forms.Button()
        Me.txtIdArt = New System.Windows.Forms.TextBox()
        Me.lblNomeArticolo = New System.Windows.Forms.Label()
        Me.lblDescrizioneArt = New System.Windows.Forms.Label()
        Me.txtNote = New System.Windows.Forms.TextBox()
        Me.lblAnnotazioni = New System.Windows.Forms.Label()
        Me.cmbStampanteReparto = New System.Windows.Forms.ComboBox()
        Me.lblStampaReparto = New System.Windows.Forms.Label()
        Me.txtPosizione = New System.Windows.Forms.TextBox()
        Me.lblPosizione = New System.Windows.Forms.Label()
        Me.txtListino5 = New System.Windows.Forms.TextBox()
        Me.lblListinoBilancia = New System.Windows.Forms.Label()
        Me.txtListino4 = New System.Windows.Forms.TextBox()
        Me.lblListinoDelivery = New System.Windows.Forms.Label()
        Me.txtListino3 = New System.Windows.Forms.TextBox()
        Me.lblListinoAsporto = New System.Windows.Forms.Label()
        Me.txtListino2 = New System.Windows.Forms.TextBox()
        Me.lblListinoCena = New System.Windows.Forms.Label()
        Me.txtListino1 = New System.Windows.Forms.TextBox()
        Me.lblListinoPranzo = New System.Windows.Forms.Label()
        Me.cmbVisibileCliente = New System.Windows.Forms.ComboBox()
        Me.lblVisibileCliente = New System.Windows.Forms.Label()
        Me.txtArticolo = New System.Windows.Forms.TextBox()
        Me.txtDescrizioneArticoloFull = New System.Windows.Forms.TextBox()
        Me.pnlTop.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.pnlTop.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlTop.Controls.Add(Me.btnTastiera)
        Me.pnlTop.Controls.Add(Me.lblTitolo)
        Me.pnlTop.Controls.Add(Me.picLogo)
        Me.pnlTop.Controls.Add(Me.btnChiudi)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(652, 40)
        Me.pnlTop.TabIndex = 25
        '
        'btnTastiera
        '
        Me.btnTastiera.BackColor = System.Drawing.Color.Transparent
        Me.btnTastiera.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnTastiera.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTastiera.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnTastiera.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnTastiera.FlatAppearance.BorderSize = 0
        Me.btnTastiera.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnTastiera.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnTastiera.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTastiera.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTastiera.Image = CType(resources.GetObject("btnTastiera.Image"), System.Drawing.Image)
        Me.btnTastiera.Location = New System.Drawing.Point(552, 0)
        Me.btnTastiera.Name = "btnTastiera"
        Me.btnTastiera.Size = New System.Drawing.Size(50, 40)
        Me.btnTastiera.TabIndex = 2
        Me.btnTastiera.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTastiera.UseVisualStyleBackColor = False
        '
        'lblTitolo
        '
        Me.lblTitolo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitolo.Font = New System.Drawing.Font("Verdana", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitolo.ForeColor = System.Drawing.Color.White
        Me.lblTitolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitolo.Location = New System.Drawing.Point(44, 0)
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.Size = New System.Drawing.Size(558, 40)
        Me.lblTitolo.TabIndex = 0
        Me.lblTitolo.Text = "MODIFICA ARTICOLO"
        Me.lblTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picLogo
        '
        Me.picLogo.BackColor = System.Drawing.Color.Transparent
        Me.picLogo.BackgroundImage = CType(resources.GetObject("picLogo.BackgroundImage"), System.Drawing.Image)
        Me.picLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picLogo.Cursor = System.Windows.Forms.Cursors.Default
        Me.picLogo.Dock = System.Windows.Forms.DockStyle.Left
        Me.picLogo.Location = New System.Drawing.Point(0, 0)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(44, 40)
        Me.picLogo.TabIndex = 33
        Me.picLogo.TabStop = False
        '
        'btnChiudi
        '
        Me.btnChiudi.BackColor = System.Drawing.Color.Transparent
        Me.btnChiudi.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnChiudi.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnChiudi.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnChiudi.FlatAppearance.BorderSize = 0
        Me.btnChiudi.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnChiudi.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnChiudi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChiudi.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChiudi.Image = CType(resources.GetObject("btnChiudi.Image"), System.Drawing.Image)
        Me.btnChiudi.Location = New System.Drawing.Point(602, 0)
        Me.btnChiudi.Name = "btnChiudi"
        Me.btnChiudi.Size = New System.Drawing.Size(50, 40)
        Me.btnChiudi.TabIndex = 1
        Me.btnChiudi.TabStop = False
        Me.btnChiudi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnChiudi.UseVisualStyleBackColor = False
        '
        'btnKo
        '
        Me.btnKo.BackColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(175, Byte), Integer))
        Me.btnKo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnKo.FlatAppearance.BorderSize = 0
        Me.btnKo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnKo.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.btnKo.ForeColor = System.Drawing.Color.White
        Me.btnKo.Location = New System.Drawing.Point(369, 326)
        Me.btnKo.Name = "btnKo"
        Me.btnKo.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.btnKo.Size = New System.Drawing.Size(130, 40)
        Me.btnKo.TabIndex = 24
        Me.btnKo.TabStop = False
        Me.btnKo.Text = "&ANNULLA"
        Me.btnKo.UseVisualStyleBackColor = False
        '
        'btnSalva
        '
        Me.btnSalva.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnSalva.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnSalva.FlatAppearance.BorderSize = 0
        Me.btnSalva.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalva.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.btnSalva.ForeColor = System.Drawing.Color.White
        Me.btnSalva.Location = New System.Drawing.Point(510, 326)
        Me.btnSalva.Name = "btnSalva"
        Me.btnSalva.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.btnSalva.Size = New System.Drawing.Size(130, 40)
        Me.btnSalva.TabIndex = 23
        Me.btnSalva.Text = "&SALVA"
        Me.btnSalva.UseVisualStyleBackColor = False
        '
        'txtIdArt
        '
        Me.txtIdArt.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtIdArt.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIdArt.Location = New System.Drawing.Point(555, 99)
        Me.txtIdArt.Name = "txtIdArt"
        Me.txtIdArt.ReadOnly = True
        Me.txtIdArt.Size = New System.Drawing.Size(21, 26)
        Me.txtIdArt.TabIndex = 4
        Me.txtIdArt.TabStop = False
        Me.txtIdArt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIdArt.Visible = False
        '
        'lblNomeArticolo
        '
        Me.lblNomeArticolo.AutoSize = True
        Me.lblNomeArticolo.BackColor = System.Drawing.Color.Transparent
        Me.lblNomeArticolo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeArticolo.ForeColor = System.Drawing.Color.Black
        Me.lblNomeArticolo.Location = New System.Drawing.Point(11, 50)
        Me.lblNomeArticolo.Name = "lblNomeArticolo"
        Me.lblNomeArticolo.Size = New System.Drawing.Size(98, 16)
        Me.lblNomeArticolo.TabIndex = 0
        Me.lblNomeArticolo.Text = "Nome Articolo"
        '
        'lblDescrizioneArt
        '
        Me.lblDescrizioneArt.AutoSize = True
        Me.lblDescrizioneArt.BackColor = System.Drawing.Color.Transparent
        Me.lblDescrizioneArt.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescrizioneArt.ForeColor = System.Drawing.Color.Black
        Me.lblDescrizioneArt.Location = New System.Drawing.Point(11, 112)
        Me.lblDescrizioneArt.Name = "lblDescrizioneArt"
        Me.lblDescrizioneArt.Size = New System.Drawing.Size(159, 16)
        Me.lblDescrizioneArt.TabIndex = 5
        Me.lblDescrizioneArt.Text = "Descrizione Dettagliata"
        '
        'txtNote
        '
        Me.txtNote.BackColor = System.Drawing.Color.White
        Me.txtNote.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNote.ForeColor = System.Drawing.Color.Black
        Me.txtNote.Location = New System.Drawing.Point(12, 224)
        Me.txtNote.MaxLength = 20
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(278, 27)
        Me.txtNote.TabIndex = 8
        '
        'lblAnnotazioni
        '
        Me.lblAnnotazioni.AutoSize = True
        Me.lblAnnotazioni.BackColor = System.Drawing.Color.Transparent
        Me.lblAnnotazioni.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnnotazioni.ForeColor = System.Drawing.Color.Black
        Me.lblAnnotazioni.Location = New System.Drawing.Point(10, 206)
        Me.lblAnnotazioni.Name = "lblAnnotazioni"
        Me.lblAnnotazioni.Size = New System.Drawing.Size(279, 16)
        Me.lblAnnotazioni.TabIndex = 7
        Me.lblAnnotazioni.Text = "Descrizione per le stampanti di Reparto *"
        '
        'cmbStampanteReparto
        '
        Me.cmbStampanteReparto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStampanteReparto.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbStampanteReparto.ForeColor = System.Drawing.Color.Black
        Me.cmbStampanteReparto.FormattingEnabled = True
        Me.cmbStampanteReparto.Location = New System.Drawing.Point(296, 224)
        Me.cmbStampanteReparto.Name = "cmbStampanteReparto"
        Me.cmbStampanteReparto.Size = New System.Drawing.Size(187, 26)
        Me.cmbStampanteReparto.TabIndex = 10
        '
        'lblStampaReparto
        '
        Me.lblStampaReparto.AutoSize = True
        Me.lblStampaReparto.BackColor = System.Drawing.Color.Transparent
        Me.lblStampaReparto.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStampaReparto.ForeColor = System.Drawing.Color.Black
        Me.lblStampaReparto.Location = New System.Drawing.Point(296, 206)
        Me.lblStampaReparto.Name = "lblStampaReparto"
        Me.lblStampaReparto.Size = New System.Drawing.Size(151, 16)
        Me.lblStampaReparto.TabIndex = 9
        Me.lblStampaReparto.Text = "Stampante di Reparto"
        '
        'txtPosizione
        '
        Me.txtPosizione.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPosizione.BackColor = System.Drawing.Color.White
        Me.txtPosizione.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPosizione.ForeColor = System.Drawing.Color.Black
        Me.txtPosizione.Location = New System.Drawing.Point(533, 69)
        Me.txtPosizione.MaxLength = 3
        Me.txtPosizione.Name = "txtPosizione"
        Me.txtPosizione.Size = New System.Drawing.Size(107, 27)
        Me.txtPosizione.TabIndex = 3
        Me.txtPosizione.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblPosizione
        '
        Me.lblPosizione.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPosizione.AutoSize = True
        Me.lblPosizione.BackColor = System.Drawing.Color.Transparent
        Me.lblPosizione.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPosizione.ForeColor = System.Drawing.Color.Black
        Me.lblPosizione.Location = New System.Drawing.Point(530, 50)
        Me.lblPosizione.Name = "lblPosizione"
        Me.lblPosizione.Size = New System.Drawing.Size(97, 16)
        Me.lblPosizione.TabIndex = 2
        Me.lblPosizione.Text = "Posizione Grid"
        '
        'txtListino5
        '
        Me.txtListino5.BackColor = System.Drawing.Color.White
        Me.txtListino5.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtListino5.ForeColor = System.Drawing.Color.Green
        Me.txtListino5.Location = New System.Drawing.Point(516, 283)
        Me.txtListino5.MaxLength = 9
        Me.txtListino5.Name = "txtListino5"
        Me.txtListino5.Size = New System.Drawing.Size(124, 27)
        Me.txtListino5.TabIndex = 22
        Me.txtListino5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblListinoBilancia
        '
        Me.lblListinoBilancia.AutoSize = True
        Me.lblListinoBilancia.BackColor = System.Drawing.Color.Transparent
        Me.lblListinoBilancia.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblListinoBilancia.ForeColor = System.Drawing.Color.Black
        Me.lblListinoBilancia.Location = New System.Drawing.Point(513, 264)
        Me.lblListinoBilancia.Name = "lblListinoBilancia"
        Me.lblListinoBilancia.Size = New System.Drawing.Size(93, 16)
        Me.lblListinoBilancia.TabIndex = 21
        Me.lblListinoBilancia.Text = "Listino Cassa"
        '
        'txtListino4
        '
        Me.txtListino4.BackColor = System.Drawing.Color.White
        Me.txtListino4.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtListino4.ForeColor = System.Drawing.Color.Green
        Me.txtListino4.Location = New System.Drawing.Point(390, 283)
        Me.txtListino4.MaxLength = 9
        Me.txtListino4.Name = "txtListino4"
        Me.txtListino4.Size = New System.Drawing.Size(115, 27)
        Me.txtListino4.TabIndex = 20
        Me.txtListino4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblListinoDelivery
        '
        Me.lblListinoDelivery.AutoSize = True
        Me.lblListinoDelivery.BackColor = System.Drawing.Color.Transparent
        Me.lblListinoDelivery.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblListinoDelivery.ForeColor = System.Drawing.Color.Black
        Me.lblListinoDelivery.Location = New System.Drawing.Point(387, 264)
        Me.lblListinoDelivery.Name = "lblListinoDelivery"
        Me.lblListinoDelivery.Size = New System.Drawing.Size(106, 16)
        Me.lblListinoDelivery.TabIndex = 19
        Me.lblListinoDelivery.Text = "Listino Delivery"
        '
        'txtListino3
        '
        Me.txtListino3.BackColor = System.Drawing.Color.White
        Me.txtListino3.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtListino3.ForeColor = System.Drawing.Color.Green
        Me.txtListino3.Location = New System.Drawing.Point(264, 283)
        Me.txtListino3.MaxLength = 9
        Me.txtListino3.Name = "txtListino3"
        Me.txtListino3.Size = New System.Drawing.Size(115, 27)
        Me.txtListino3.TabIndex = 18
        Me.txtListino3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblListinoAsporto
        '
        Me.lblListinoAsporto.AutoSize = True
        Me.lblListinoAsporto.BackColor = System.Drawing.Color.Transparent
        Me.lblListinoAsporto.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblListinoAsporto.ForeColor = System.Drawing.Color.Black
        Me.lblListinoAsporto.Location = New System.Drawing.Point(261, 264)
        Me.lblListinoAsporto.Name = "lblListinoAsporto"
        Me.lblListinoAsporto.Size = New System.Drawing.Size(105, 16)
        Me.lblListinoAsporto.TabIndex = 17
        Me.lblListinoAsporto.Text = "Listino Asporto"
        '
        'txtListino2
        '
        Me.txtListino2.BackColor = System.Drawing.Color.White
        Me.txtListino2.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtListino2.ForeColor = System.Drawing.Color.Green
        Me.txtListino2.Location = New System.Drawing.Point(138, 283)
        Me.txtListino2.MaxLength = 9
        Me.txtListino2.Name = "txtListino2"
        Me.txtListino2.Size = New System.Drawing.Size(115, 27)
        Me.txtListino2.TabIndex = 16
        Me.txtListino2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblListinoCena
        '
        Me.lblListinoCena.AutoSize = True
        Me.lblListinoCena.BackColor = System.Drawing.Color.Transparent
        Me.lblListinoCena.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblListinoCena.ForeColor = System.Drawing.Color.Black
        Me.lblListinoCena.Location = New System.Drawing.Point(135, 264)
        Me.lblListinoCena.Name = "lblListinoCena"
        Me.lblListinoCena.Size = New System.Drawing.Size(87, 16)
        Me.lblListinoCena.TabIndex = 15
        Me.lblListinoCena.Text = "Listino Cena"
        '
        'txtListino1
        '
        Me.txtListino1.BackColor = System.Drawing.Color.White
        Me.txtListino1.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtListino1.ForeColor = System.Drawing.Color.Green
        Me.txtListino1.Location = New System.Drawing.Point(12, 283)
        Me.txtListino1.MaxLength = 9
        Me.txtListino1.Name = "txtListino1"
        Me.txtListino1.Size = New System.Drawing.Size(115, 27)
        Me.txtListino1.TabIndex = 14
        Me.txtListino1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblListinoPranzo
        '
        Me.lblListinoPranzo.AutoSize = True
        Me.lblListinoPranzo.BackColor = System.Drawing.Color.Transparent
        Me.lblListinoPranzo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblListinoPranzo.ForeColor = System.Drawing.Color.Black
        Me.lblListinoPranzo.Location = New System.Drawing.Point(9, 264)
        Me.lblListinoPranzo.Name = "lblListinoPranzo"
        Me.lblListinoPranzo.Size = New System.Drawing.Size(98, 16)
        Me.lblListinoPranzo.TabIndex = 13
        Me.lblListinoPranzo.Text = "Listino Pranzo"
        '
        'cmbVisibileCliente
        '
        Me.cmbVisibileCliente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVisibileCliente.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbVisibileCliente.ForeColor = System.Drawing.Color.Black
        Me.cmbVisibileCliente.FormattingEnabled = True
        Me.cmbVisibileCliente.Items.AddRange(New Object() {"No", "Sempre", "Solo Pranzo", "Solo Cena", "Solo Mangia Qui", "Solo Porta Via"})
        Me.cmbVisibileCliente.Location = New System.Drawing.Point(489, 224)
        Me.cmbVisibileCliente.Name = "cmbVisibileCliente"
        Me.cmbVisibileCliente.Size = New System.Drawing.Size(151, 26)
        Me.cmbVisibileCliente.TabIndex = 12
        '
        'lblVisibileCliente
        '
        Me.lblVisibileCliente.AutoSize = True
        Me.lblVisibileCliente.BackColor = System.Drawing.Color.Transparent
        Me.lblVisibileCliente.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVisibileCliente.ForeColor = System.Drawing.Color.Black
        Me.lblVisibileCliente.Location = New System.Drawing.Point(489, 207)
        Me.lblVisibileCliente.Name = "lblVisibileCliente"
        Me.lblVisibileCliente.Size = New System.Drawing.Size(146, 14)
        Me.lblVisibileCliente.TabIndex = 11
        Me.lblVisibileCliente.Text = "Visibile Menu / Kiosk"
        '
        'txtArticolo
        '
        Me.txtArticolo.BackColor = System.Drawing.Color.White
        Me.txtArticolo.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtArticolo.ForeColor = System.Drawing.Color.Black
        Me.txtArticolo.Location = New System.Drawing.Point(12, 69)
        Me.txtArticolo.MaxLength = 100
        Me.txtArticolo.Name = "txtArticolo"
        Me.txtArticolo.Size = New System.Drawing.Size(515, 27)
        Me.txtArticolo.TabIndex = 1
        '
        'txtDescrizioneArticoloFull
        '
        Me.txtDescrizioneArticoloFull.BackColor = System.Drawing.Color.White
        Me.txtDescrizioneArticoloFull.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescrizioneArticoloFull.ForeColor = System.Drawing.Color.Black
        Me.txtDescrizioneArticoloFull.Location = New System.Drawing.Point(12, 132)
        Me.txtDescrizioneArticoloFull.MaxLength = 100
        Me.txtDescrizioneArticoloFull.Multiline = True
        Me.txtDescrizioneArticoloFull.Name = "txtDescrizioneArticoloFull"
        Me.txtDescrizioneArticoloFull.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescrizioneArticoloFull.Size = New System.Drawing.Size(628, 66)
        Me.txtDescrizioneArticoloFull.TabIndex = 6
        '
        'frmArticoliEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(652, 372)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtDescrizioneArticoloFull)
        Me.Controls.Add(Me.txtArticolo)
        Me.Controls.Add(Me.cmbVisibileCliente)
        Me.Controls.Add(Me.lblVisibileCliente)
        Me.Controls.Add(Me.txtListino5)
        Me.Controls.Add(Me.lblListinoBilancia)
        Me.Controls.Add(Me.txtListino4)
        Me.Controls.Add(Me.lblListinoDelivery)
        Me.Controls.Add(Me.txtListino3)
        Me.Controls.Add(Me.lblListinoAsporto)
        Me.Controls.Add(Me.txtListino2)
        Me.Controls.Add(Me.lblListinoCena)
        Me.Controls.Add(Me.txtListino1)
        Me.Controls.Add(Me.lblListinoPranzo)
        Me.Controls.Add(Me.txtPosizione)
        Me.Controls.Add(Me.txtIdArt)
        Me.Controls.Add(Me.btnKo)
        Me.Controls.Add(Me.lblPosizione)
        Me.Controls.Add(Me.btnSalva)
        Me.Controls.Add(Me.cmbStampanteReparto)
        Me.Controls.Add(Me.lblStampaReparto)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.lblAnnotazioni)
        Me.Controls.Add(Me.lblDescrizioneArt)
        Me.Controls.Add(Me.lblNomeArticolo)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmArticoliEdit"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.pnlTop.ResumeLayout(False)
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents btnChiudi As System.Windows.Forms.Button
    Friend WithEvents btnKo As System.Windows.Forms.Button
    Friend WithEvents btnSalva As System.Windows.Forms.Button
    Friend WithEvents txtIdArt As System.Windows.Forms.TextBox
    Friend WithEvents lblNomeArticolo As System.Windows.Forms.Label
    Friend WithEvents lblDescrizioneArt As System.Windows.Forms.Label
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents lblAnnotazioni As System.Windows.Forms.Label
    Friend WithEvents cmbStampanteReparto As System.Windows.Forms.ComboBox
    Friend WithEvents lblStampaReparto As System.Windows.Forms.Label
    Friend WithEvents txtPosizione As System.Windows.Forms.TextBox
    Friend WithEvents lblPosizione As System.Windows.Forms.Label
    Friend WithEvents lblTitolo As System.Windows.Forms.Label
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents txtListino5 As System.Windows.Forms.TextBox
    Friend WithEvents lblListinoBilancia As System.Windows.Forms.Label
    Friend WithEvents txtListino4 As System.Windows.Forms.TextBox
    Friend WithEvents lblListinoDelivery As System.Windows.Forms.Label
    Friend WithEvents txtListino3 As System.Windows.Forms.TextBox
    Friend WithEvents lblListinoAsporto As System.Windows.Forms.Label
    Friend WithEvents txtListino2 As System.Windows.Forms.TextBox
    Friend WithEvents lblListinoCena As System.Windows.Forms.Label
    Friend WithEvents txtListino1 As System.Windows.Forms.TextBox
    Friend WithEvents lblListinoPranzo As System.Windows.Forms.Label
    Friend WithEvents cmbVisibileCliente As System.Windows.Forms.ComboBox
    Friend WithEvents lblVisibileCliente As System.Windows.Forms.Label
    Friend WithEvents btnTastiera As System.Windows.Forms.Button
    Friend WithEvents txtArticolo As System.Windows.Forms.TextBox
    Friend WithEvents txtDescrizioneArticoloFull As System.Windows.Forms.TextBox
End Class
