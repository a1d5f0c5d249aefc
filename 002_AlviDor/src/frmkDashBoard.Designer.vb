<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmkDashBoard
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmkDashBoard))
        Me.lblVersione = New System.Windows.Forms.Label()
        Me.btnKiosk = New Guna.UI2.WinForms.Guna2Button()
        Me.btnAssistenza = New Guna.UI2.WinForms.Guna2Button()
        Me.btnChiusuraFiscale = New Guna.UI2.WinForms.Guna2Button()
        Me.btnCategorie = New Guna.UI2.WinForms.Guna2Button()
        Me.btnArticoli = New Guna.UI2.WinForms.Guna2Button()
        Me.btnVarianti = New Guna.UI2.WinForms.Guna2Button()
        Me.btnIncassi = New Guna.UI2.WinForms.Guna2Button()
        Me.btnDocumenti = New Guna.UI2.WinForms.Guna2Button()
        Me.btnKioskStato = New Guna.UI2.WinForms.Guna2Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnChiudiApp = New Guna.UI2.WinForms.Guna2Button()
        Me.btnStampanti = New Guna.UI2.WinForms.Guna2Button()
        Me.btnConfigurazione = New Guna.UI2.WinForms.Guna2Button()
        Me.txtEdit = New System.Windows.Forms.TextBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblVersione
        '
        Me.lblVersione.BackColor = System.Drawing.Color.Transparent
        Me.lblVersione.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblVersione.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblVersione.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersione.ForeColor = System.Drawing.Color.Black
        Me.lblVersione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblVersione.Location = New System.Drawing.Point(0, 1912)
        Me.lblVersione.Name = "lblVersione"
        Me.lblVersione.Size = New System.Drawing.Size(1080, 68)
        Me.lblVersione.TabIndex = 31
        Me.lblVersione.Text = "Versione 1.0.0.2"
        Me.lblVersione.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnKiosk
        '
        Me.btnKiosk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnKiosk.Animated = True
        Me.btnKiosk.BackColor = System.Drawing.Color.Transparent
        Me.btnKiosk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnKiosk.BorderColor = System.Drawing.Color.Gold
        Me.btnKiosk.BorderRadius = 40
        Me.btnKiosk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnKiosk.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnKiosk.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnKiosk.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnKiosk.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnKiosk.FillColor = System.Drawing.Color.DarkBlue
        Me.btnKiosk.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.btnKiosk.ForeColor = System.Drawing.Color.White
        Me.btnKiosk.Image = CType(resources.GetObject("btnKiosk.Image"), System.Drawing.Image)
        Me.btnKiosk.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnKiosk.ImageOffset = New System.Drawing.Point(68, -20)
        Me.btnKiosk.ImageSize = New System.Drawing.Size(96, 96)
        Me.btnKiosk.Location = New System.Drawing.Point(119, 593)
        Me.btnKiosk.Name = "btnKiosk"
        Me.btnKiosk.Padding = New System.Windows.Forms.Padding(0, 150, 0, 0)
        Me.btnKiosk.Size = New System.Drawing.Size(250, 250)
        Me.btnKiosk.TabIndex = 32
        Me.btnKiosk.Text = "Modalità Kiosk"
        '
        'btnAssistenza
        '
        Me.btnAssistenza.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAssistenza.Animated = True
        Me.btnAssistenza.BackColor = System.Drawing.Color.Transparent
        Me.btnAssistenza.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnAssistenza.BorderColor = System.Drawing.Color.Gold
        Me.btnAssistenza.BorderRadius = 40
        Me.btnAssistenza.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAssistenza.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnAssistenza.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnAssistenza.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnAssistenza.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnAssistenza.FillColor = System.Drawing.Color.RoyalBlue
        Me.btnAssistenza.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.btnAssistenza.ForeColor = System.Drawing.Color.White
        Me.btnAssistenza.Image = CType(resources.GetObject("btnAssistenza.Image"), System.Drawing.Image)
        Me.btnAssistenza.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnAssistenza.ImageOffset = New System.Drawing.Point(68, -20)
        Me.btnAssistenza.ImageSize = New System.Drawing.Size(96, 96)
        Me.btnAssistenza.Location = New System.Drawing.Point(713, 1185)
        Me.btnAssistenza.Name = "btnAssistenza"
        Me.btnAssistenza.Padding = New System.Windows.Forms.Padding(0, 150, 0, 0)
        Me.btnAssistenza.Size = New System.Drawing.Size(250, 250)
        Me.btnAssistenza.TabIndex = 32
        Me.btnAssistenza.Text = "Assistenza Remota"
        '
        'btnChiusuraFiscale
        '
        Me.btnChiusuraFiscale.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnChiusuraFiscale.Animated = True
        Me.btnChiusuraFiscale.BackColor = System.Drawing.Color.Transparent
        Me.btnChiusuraFiscale.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnChiusuraFiscale.BorderColor = System.Drawing.Color.Gold
        Me.btnChiusuraFiscale.BorderRadius = 40
        Me.btnChiusuraFiscale.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChiusuraFiscale.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnChiusuraFiscale.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnChiusuraFiscale.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnChiusuraFiscale.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnChiusuraFiscale.FillColor = System.Drawing.Color.DarkBlue
        Me.btnChiusuraFiscale.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.btnChiusuraFiscale.ForeColor = System.Drawing.Color.White
        Me.btnChiusuraFiscale.Image = CType(resources.GetObject("btnChiusuraFiscale.Image"), System.Drawing.Image)
        Me.btnChiusuraFiscale.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnChiusuraFiscale.ImageOffset = New System.Drawing.Point(68, -20)
        Me.btnChiusuraFiscale.ImageSize = New System.Drawing.Size(96, 96)
        Me.btnChiusuraFiscale.Location = New System.Drawing.Point(713, 593)
        Me.btnChiusuraFiscale.Name = "btnChiusuraFiscale"
        Me.btnChiusuraFiscale.Padding = New System.Windows.Forms.Padding(0, 150, 0, 0)
        Me.btnChiusuraFiscale.Size = New System.Drawing.Size(250, 250)
        Me.btnChiusuraFiscale.TabIndex = 32
        Me.btnChiusuraFiscale.Text = "Chiusura Fiscale"
        '
        'btnCategorie
        '
        Me.btnCategorie.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCategorie.Animated = True
        Me.btnCategorie.BackColor = System.Drawing.Color.Transparent
        Me.btnCategorie.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnCategorie.BorderColor = System.Drawing.Color.Gold
        Me.btnCategorie.BorderRadius = 40
        Me.btnCategorie.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCategorie.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnCategorie.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnCategorie.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnCategorie.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnCategorie.FillColor = System.Drawing.Color.DarkBlue
        Me.btnCategorie.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.btnCategorie.ForeColor = System.Drawing.Color.White
        Me.btnCategorie.Image = CType(resources.GetObject("btnCategorie.Image"), System.Drawing.Image)
        Me.btnCategorie.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnCategorie.ImageOffset = New System.Drawing.Point(68, -20)
        Me.btnCategorie.ImageSize = New System.Drawing.Size(96, 96)
        Me.btnCategorie.Location = New System.Drawing.Point(119, 889)
        Me.btnCategorie.Name = "btnCategorie"
        Me.btnCategorie.Padding = New System.Windows.Forms.Padding(0, 150, 0, 0)
        Me.btnCategorie.Size = New System.Drawing.Size(250, 250)
        Me.btnCategorie.TabIndex = 32
        Me.btnCategorie.Text = "Gestione Categorie"
        '
        'btnArticoli
        '
        Me.btnArticoli.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnArticoli.Animated = True
        Me.btnArticoli.BackColor = System.Drawing.Color.Transparent
        Me.btnArticoli.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnArticoli.BorderColor = System.Drawing.Color.Gold
        Me.btnArticoli.BorderRadius = 40
        Me.btnArticoli.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnArticoli.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnArticoli.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnArticoli.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnArticoli.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnArticoli.FillColor = System.Drawing.Color.DarkBlue
        Me.btnArticoli.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.btnArticoli.ForeColor = System.Drawing.Color.White
        Me.btnArticoli.Image = CType(resources.GetObject("btnArticoli.Image"), System.Drawing.Image)
        Me.btnArticoli.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnArticoli.ImageOffset = New System.Drawing.Point(68, -20)
        Me.btnArticoli.ImageSize = New System.Drawing.Size(96, 96)
        Me.btnArticoli.Location = New System.Drawing.Point(416, 889)
        Me.btnArticoli.Name = "btnArticoli"
        Me.btnArticoli.Padding = New System.Windows.Forms.Padding(0, 150, 0, 0)
        Me.btnArticoli.Size = New System.Drawing.Size(250, 250)
        Me.btnArticoli.TabIndex = 32
        Me.btnArticoli.Text = "Gestione Articoli"
        '
        'btnVarianti
        '
        Me.btnVarianti.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnVarianti.Animated = True
        Me.btnVarianti.BackColor = System.Drawing.Color.Transparent
        Me.btnVarianti.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnVarianti.BorderColor = System.Drawing.Color.Gold
        Me.btnVarianti.BorderRadius = 40
        Me.btnVarianti.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnVarianti.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnVarianti.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnVarianti.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnVarianti.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnVarianti.FillColor = System.Drawing.Color.DarkBlue
        Me.btnVarianti.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.btnVarianti.ForeColor = System.Drawing.Color.White
        Me.btnVarianti.Image = CType(resources.GetObject("btnVarianti.Image"), System.Drawing.Image)
        Me.btnVarianti.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnVarianti.ImageOffset = New System.Drawing.Point(68, -20)
        Me.btnVarianti.ImageSize = New System.Drawing.Size(96, 96)
        Me.btnVarianti.Location = New System.Drawing.Point(713, 889)
        Me.btnVarianti.Name = "btnVarianti"
        Me.btnVarianti.Padding = New System.Windows.Forms.Padding(0, 150, 0, 0)
        Me.btnVarianti.Size = New System.Drawing.Size(250, 250)
        Me.btnVarianti.TabIndex = 32
        Me.btnVarianti.Text = "Gestione Varianti"
        '
        'btnIncassi
        '
        Me.btnIncassi.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnIncassi.Animated = True
        Me.btnIncassi.BackColor = System.Drawing.Color.Transparent
        Me.btnIncassi.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnIncassi.BorderColor = System.Drawing.Color.Gold
        Me.btnIncassi.BorderRadius = 40
        Me.btnIncassi.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnIncassi.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnIncassi.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnIncassi.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnIncassi.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnIncassi.FillColor = System.Drawing.Color.DarkBlue
        Me.btnIncassi.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.btnIncassi.ForeColor = System.Drawing.Color.White
        Me.btnIncassi.Image = CType(resources.GetObject("btnIncassi.Image"), System.Drawing.Image)
        Me.btnIncassi.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnIncassi.ImageOffset = New System.Drawing.Point(68, -20)
        Me.btnIncassi.ImageSize = New System.Drawing.Size(96, 96)
        Me.btnIncassi.Location = New System.Drawing.Point(119, 1479)
        Me.btnIncassi.Name = "btnIncassi"
        Me.btnIncassi.Padding = New System.Windows.Forms.Padding(0, 150, 0, 0)
        Me.btnIncassi.Size = New System.Drawing.Size(250, 250)
        Me.btnIncassi.TabIndex = 32
        Me.btnIncassi.Text = "Incassi Giornalieri"
        '
        'btnDocumenti
        '
        Me.btnDocumenti.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnDocumenti.Animated = True
        Me.btnDocumenti.BackColor = System.Drawing.Color.Transparent
        Me.btnDocumenti.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnDocumenti.BorderColor = System.Drawing.Color.Gold
        Me.btnDocumenti.BorderRadius = 40
        Me.btnDocumenti.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDocumenti.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnDocumenti.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnDocumenti.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnDocumenti.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnDocumenti.FillColor = System.Drawing.Color.DarkBlue
        Me.btnDocumenti.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.btnDocumenti.ForeColor = System.Drawing.Color.White
        Me.btnDocumenti.Image = CType(resources.GetObject("btnDocumenti.Image"), System.Drawing.Image)
        Me.btnDocumenti.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnDocumenti.ImageOffset = New System.Drawing.Point(68, -20)
        Me.btnDocumenti.ImageSize = New System.Drawing.Size(96, 96)
        Me.btnDocumenti.Location = New System.Drawing.Point(416, 1479)
        Me.btnDocumenti.Name = "btnDocumenti"
        Me.btnDocumenti.Padding = New System.Windows.Forms.Padding(0, 150, 0, 0)
        Me.btnDocumenti.Size = New System.Drawing.Size(250, 250)
        Me.btnDocumenti.TabIndex = 32
        Me.btnDocumenti.Text = "Elenco Documenti"
        '
        'btnKioskStato
        '
        Me.btnKioskStato.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnKioskStato.Animated = True
        Me.btnKioskStato.BackColor = System.Drawing.Color.Transparent
        Me.btnKioskStato.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnKioskStato.BorderColor = System.Drawing.Color.Gold
        Me.btnKioskStato.BorderRadius = 40
        Me.btnKioskStato.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnKioskStato.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnKioskStato.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnKioskStato.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnKioskStato.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnKioskStato.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnKioskStato.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.btnKioskStato.ForeColor = System.Drawing.Color.White
        Me.btnKioskStato.Image = CType(resources.GetObject("btnKioskStato.Image"), System.Drawing.Image)
        Me.btnKioskStato.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnKioskStato.ImageOffset = New System.Drawing.Point(68, -20)
        Me.btnKioskStato.ImageSize = New System.Drawing.Size(96, 96)
        Me.btnKioskStato.Location = New System.Drawing.Point(416, 593)
        Me.btnKioskStato.Name = "btnKioskStato"
        Me.btnKioskStato.Padding = New System.Windows.Forms.Padding(0, 150, 0, 0)
        Me.btnKioskStato.Size = New System.Drawing.Size(250, 250)
        Me.btnKioskStato.TabIndex = 32
        Me.btnKioskStato.Tag = "A"
        Me.btnKioskStato.Text = "Kiosk On-Line"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1080, 71)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "RalveRix Kiosk"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(129, 129)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(824, 309)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 34
        Me.PictureBox1.TabStop = False
        '
        'btnChiudiApp
        '
        Me.btnChiudiApp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnChiudiApp.Animated = True
        Me.btnChiudiApp.BackColor = System.Drawing.Color.Transparent
        Me.btnChiudiApp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnChiudiApp.BorderColor = System.Drawing.Color.Gold
        Me.btnChiudiApp.BorderRadius = 40
        Me.btnChiudiApp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChiudiApp.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnChiudiApp.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnChiudiApp.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnChiudiApp.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnChiudiApp.FillColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnChiudiApp.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.btnChiudiApp.ForeColor = System.Drawing.Color.White
        Me.btnChiudiApp.Image = CType(resources.GetObject("btnChiudiApp.Image"), System.Drawing.Image)
        Me.btnChiudiApp.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnChiudiApp.ImageOffset = New System.Drawing.Point(68, -20)
        Me.btnChiudiApp.ImageSize = New System.Drawing.Size(96, 96)
        Me.btnChiudiApp.Location = New System.Drawing.Point(713, 1479)
        Me.btnChiudiApp.Name = "btnChiudiApp"
        Me.btnChiudiApp.Padding = New System.Windows.Forms.Padding(0, 150, 0, 0)
        Me.btnChiudiApp.Size = New System.Drawing.Size(250, 250)
        Me.btnChiudiApp.TabIndex = 32
        Me.btnChiudiApp.Tag = "A"
        Me.btnChiudiApp.Text = "Chiudi App"
        '
        'btnStampanti
        '
        Me.btnStampanti.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnStampanti.Animated = True
        Me.btnStampanti.BackColor = System.Drawing.Color.Transparent
        Me.btnStampanti.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnStampanti.BorderColor = System.Drawing.Color.Gold
        Me.btnStampanti.BorderRadius = 40
        Me.btnStampanti.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStampanti.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnStampanti.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnStampanti.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnStampanti.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnStampanti.FillColor = System.Drawing.Color.DarkBlue
        Me.btnStampanti.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.btnStampanti.ForeColor = System.Drawing.Color.White
        Me.btnStampanti.Image = CType(resources.GetObject("btnStampanti.Image"), System.Drawing.Image)
        Me.btnStampanti.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnStampanti.ImageOffset = New System.Drawing.Point(68, -20)
        Me.btnStampanti.ImageSize = New System.Drawing.Size(96, 96)
        Me.btnStampanti.Location = New System.Drawing.Point(119, 1185)
        Me.btnStampanti.Name = "btnStampanti"
        Me.btnStampanti.Padding = New System.Windows.Forms.Padding(0, 150, 0, 0)
        Me.btnStampanti.Size = New System.Drawing.Size(250, 250)
        Me.btnStampanti.TabIndex = 32
        Me.btnStampanti.Text = "Stampanti"
        '
        'btnConfigurazione
        '
        Me.btnConfigurazione.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnConfigurazione.Animated = True
        Me.btnConfigurazione.BackColor = System.Drawing.Color.Transparent
        Me.btnConfigurazione.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnConfigurazione.BorderColor = System.Drawing.Color.Gold
        Me.btnConfigurazione.BorderRadius = 40
        Me.btnConfigurazione.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnConfigurazione.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnConfigurazione.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnConfigurazione.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnConfigurazione.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnConfigurazione.FillColor = System.Drawing.Color.DarkBlue
        Me.btnConfigurazione.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.btnConfigurazione.ForeColor = System.Drawing.Color.White
        Me.btnConfigurazione.Image = CType(resources.GetObject("btnConfigurazione.Image"), System.Drawing.Image)
        Me.btnConfigurazione.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnConfigurazione.ImageOffset = New System.Drawing.Point(68, -20)
        Me.btnConfigurazione.ImageSize = New System.Drawing.Size(96, 96)
        Me.btnConfigurazione.Location = New System.Drawing.Point(416, 1185)
        Me.btnConfigurazione.Name = "btnConfigurazione"
        Me.btnConfigurazione.Padding = New System.Windows.Forms.Padding(0, 150, 0, 0)
        Me.btnConfigurazione.Size = New System.Drawing.Size(250, 250)
        Me.btnConfigurazione.TabIndex = 32
        Me.btnConfigurazione.Text = "Configurazione"
        '
        'txtEdit
        '
        Me.txtEdit.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtEdit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEdit.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEdit.Location = New System.Drawing.Point(154, 3000)
        Me.txtEdit.Name = "txtEdit"
        Me.txtEdit.Size = New System.Drawing.Size(799, 20)
        Me.txtEdit.TabIndex = 0
        Me.txtEdit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmkDashBoard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1080, 1980)
        Me.Controls.Add(Me.txtEdit)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnChiudiApp)
        Me.Controls.Add(Me.btnKioskStato)
        Me.Controls.Add(Me.btnVarianti)
        Me.Controls.Add(Me.btnChiusuraFiscale)
        Me.Controls.Add(Me.btnDocumenti)
        Me.Controls.Add(Me.btnArticoli)
        Me.Controls.Add(Me.btnAssistenza)
        Me.Controls.Add(Me.btnConfigurazione)
        Me.Controls.Add(Me.btnStampanti)
        Me.Controls.Add(Me.btnIncassi)
        Me.Controls.Add(Me.btnCategorie)
        Me.Controls.Add(Me.btnKiosk)
        Me.Controls.Add(Me.lblVersione)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmkDashBoard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "186; 20; 26"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblVersione As Label
    Friend WithEvents btnKiosk As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnAssistenza As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnChiusuraFiscale As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnCategorie As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnArticoli As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnVarianti As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnIncassi As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnDocumenti As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnKioskStato As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents Label1 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents btnChiudiApp As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnStampanti As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnConfigurazione As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents txtEdit As TextBox
End Class
