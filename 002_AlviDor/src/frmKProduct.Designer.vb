<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKProduct
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKProduct))
        Me.lblQuantita = New System.Windows.Forms.Label()
        Me.lblArticolo = New System.Windows.Forms.Label()
        Me.picImage = New System.Windows.Forms.PictureBox()
        Me.lblDescrizione = New System.Windows.Forms.Label()
        Me.btnAggiungiCarello = New Guna.UI2.WinForms.Guna2Button()
        Me.btnAnnulla = New System.Windows.Forms.Label()
        Me.lblPrezzo = New Guna.UI2.WinForms.Guna2Chip()
        Me.lblVarianti = New System.Windows.Forms.Label()
        Me.flPanelVarianti = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnPiu = New Guna.UI2.WinForms.Guna2Button()
        Me.btnMeno = New Guna.UI2.WinForms.Guna2Button()
        Me.flPanelIngredienti = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblIngredienti = New System.Windows.Forms.Label()
        Me.btnClose = New Guna.UI2.WinForms.Guna2Button()
        Me.pnlTop = New Guna.UI2.WinForms.Guna2Panel()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblQuantita
        '
        Me.lblQuantita.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblQuantita.BackColor = System.Drawing.Color.White
        Me.lblQuantita.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuantita.ForeColor = System.Drawing.Color.Black
        Me.lblQuantita.Location = New System.Drawing.Point(501, 650)
        Me.lblQuantita.Margin = New System.Windows.Forms.Padding(0)
        Me.lblQuantita.Name = "lblQuantita"
        Me.lblQuantita.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.lblQuantita.Size = New System.Drawing.Size(72, 58)
        Me.lblQuantita.TabIndex = 2
        Me.lblQuantita.Text = "01"
        Me.lblQuantita.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblArticolo
        '
        Me.lblArticolo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblArticolo.BackColor = System.Drawing.Color.Transparent
        Me.lblArticolo.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArticolo.ForeColor = System.Drawing.Color.Black
        Me.lblArticolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblArticolo.Location = New System.Drawing.Point(12, 457)
        Me.lblArticolo.Name = "lblArticolo"
        Me.lblArticolo.Size = New System.Drawing.Size(1056, 50)
        Me.lblArticolo.TabIndex = 26
        Me.lblArticolo.Text = "ARTICOLO"
        Me.lblArticolo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picImage
        '
        Me.picImage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picImage.BackColor = System.Drawing.Color.Transparent
        Me.picImage.BackgroundImage = CType(resources.GetObject("picImage.BackgroundImage"), System.Drawing.Image)
        Me.picImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picImage.Location = New System.Drawing.Point(0, 79)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(1080, 375)
        Me.picImage.TabIndex = 8
        Me.picImage.TabStop = False
        '
        'lblDescrizione
        '
        Me.lblDescrizione.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescrizione.BackColor = System.Drawing.Color.Transparent
        Me.lblDescrizione.Font = New System.Drawing.Font("Segoe UI Semibold", 12.75!, System.Drawing.FontStyle.Bold)
        Me.lblDescrizione.ForeColor = System.Drawing.Color.Black
        Me.lblDescrizione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDescrizione.Location = New System.Drawing.Point(12, 507)
        Me.lblDescrizione.Name = "lblDescrizione"
        Me.lblDescrizione.Size = New System.Drawing.Size(1056, 80)
        Me.lblDescrizione.TabIndex = 26
        Me.lblDescrizione.Text = "DESCRIZIONE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblDescrizione.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnAggiungiCarello
        '
        Me.btnAggiungiCarello.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnAggiungiCarello.Animated = True
        Me.btnAggiungiCarello.BorderRadius = 14
        Me.btnAggiungiCarello.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAggiungiCarello.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnAggiungiCarello.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnAggiungiCarello.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnAggiungiCarello.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnAggiungiCarello.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnAggiungiCarello.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnAggiungiCarello.ForeColor = System.Drawing.Color.White
        Me.btnAggiungiCarello.Location = New System.Drawing.Point(320, 1748)
        Me.btnAggiungiCarello.Name = "btnAggiungiCarello"
        Me.btnAggiungiCarello.Size = New System.Drawing.Size(440, 80)
        Me.btnAggiungiCarello.TabIndex = 28
        Me.btnAggiungiCarello.Text = "&AGGIUNGI AL CARRELLO"
        '
        'btnAnnulla
        '
        Me.btnAnnulla.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAnnulla.BackColor = System.Drawing.Color.Transparent
        Me.btnAnnulla.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAnnulla.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnAnnulla.ForeColor = System.Drawing.Color.Black
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(14, 1851)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(1056, 50)
        Me.btnAnnulla.TabIndex = 26
        Me.btnAnnulla.Text = "Annulla"
        Me.btnAnnulla.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPrezzo
        '
        Me.lblPrezzo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblPrezzo.AutoRoundedCorners = True
        Me.lblPrezzo.BackColor = System.Drawing.Color.Transparent
        Me.lblPrezzo.BorderColor = System.Drawing.Color.Empty
        Me.lblPrezzo.BorderRadius = 29
        Me.lblPrezzo.FillColor = System.Drawing.Color.White
        Me.lblPrezzo.Font = New System.Drawing.Font("Segoe UI", 30.0!, System.Drawing.FontStyle.Bold)
        Me.lblPrezzo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.lblPrezzo.IsClosable = False
        Me.lblPrezzo.Location = New System.Drawing.Point(427, 587)
        Me.lblPrezzo.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPrezzo.Name = "lblPrezzo"
        Me.lblPrezzo.Size = New System.Drawing.Size(220, 60)
        Me.lblPrezzo.TabIndex = 32
        Me.lblPrezzo.Text = "€ 0,00"
        '
        'lblVarianti
        '
        Me.lblVarianti.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblVarianti.BackColor = System.Drawing.Color.Transparent
        Me.lblVarianti.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblVarianti.ForeColor = System.Drawing.Color.Black
        Me.lblVarianti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblVarianti.Location = New System.Drawing.Point(28, 741)
        Me.lblVarianti.Name = "lblVarianti"
        Me.lblVarianti.Size = New System.Drawing.Size(1019, 43)
        Me.lblVarianti.TabIndex = 26
        Me.lblVarianti.Text = "AGGIUNGI VARIANTI (FAI CLICK PER AGGIUNGERE)"
        Me.lblVarianti.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblVarianti.Visible = False
        '
        'flPanelVarianti
        '
        Me.flPanelVarianti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flPanelVarianti.AutoScroll = True
        Me.flPanelVarianti.BackColor = System.Drawing.Color.WhiteSmoke
        Me.flPanelVarianti.Location = New System.Drawing.Point(28, 787)
        Me.flPanelVarianti.Name = "flPanelVarianti"
        Me.flPanelVarianti.Size = New System.Drawing.Size(1029, 757)
        Me.flPanelVarianti.TabIndex = 36
        '
        'btnPiu
        '
        Me.btnPiu.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnPiu.Animated = True
        Me.btnPiu.BackColor = System.Drawing.Color.White
        Me.btnPiu.BorderRadius = 14
        Me.btnPiu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPiu.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnPiu.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnPiu.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnPiu.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnPiu.FillColor = System.Drawing.Color.Gold
        Me.btnPiu.Font = New System.Drawing.Font("Verdana", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPiu.ForeColor = System.Drawing.Color.Black
        Me.btnPiu.Location = New System.Drawing.Point(573, 650)
        Me.btnPiu.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPiu.Name = "btnPiu"
        Me.btnPiu.Padding = New System.Windows.Forms.Padding(5, 0, 0, 5)
        Me.btnPiu.Size = New System.Drawing.Size(74, 60)
        Me.btnPiu.TabIndex = 37
        Me.btnPiu.Text = "+"
        '
        'btnMeno
        '
        Me.btnMeno.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnMeno.Animated = True
        Me.btnMeno.BackColor = System.Drawing.Color.White
        Me.btnMeno.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnMeno.BorderRadius = 14
        Me.btnMeno.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMeno.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnMeno.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnMeno.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnMeno.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnMeno.FillColor = System.Drawing.Color.Gold
        Me.btnMeno.Font = New System.Drawing.Font("Verdana", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMeno.ForeColor = System.Drawing.Color.Black
        Me.btnMeno.Location = New System.Drawing.Point(427, 650)
        Me.btnMeno.Margin = New System.Windows.Forms.Padding(0)
        Me.btnMeno.Name = "btnMeno"
        Me.btnMeno.Padding = New System.Windows.Forms.Padding(5, 0, 0, 5)
        Me.btnMeno.Size = New System.Drawing.Size(74, 60)
        Me.btnMeno.TabIndex = 37
        Me.btnMeno.Text = "-"
        '
        'flPanelIngredienti
        '
        Me.flPanelIngredienti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flPanelIngredienti.AutoScroll = True
        Me.flPanelIngredienti.BackColor = System.Drawing.Color.WhiteSmoke
        Me.flPanelIngredienti.Location = New System.Drawing.Point(28, 1588)
        Me.flPanelIngredienti.Name = "flPanelIngredienti"
        Me.flPanelIngredienti.Size = New System.Drawing.Size(1029, 140)
        Me.flPanelIngredienti.TabIndex = 38
        Me.flPanelIngredienti.Visible = False
        '
        'lblIngredienti
        '
        Me.lblIngredienti.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblIngredienti.BackColor = System.Drawing.Color.Transparent
        Me.lblIngredienti.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIngredienti.ForeColor = System.Drawing.Color.Black
        Me.lblIngredienti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblIngredienti.Location = New System.Drawing.Point(28, 1535)
        Me.lblIngredienti.Name = "lblIngredienti"
        Me.lblIngredienti.Size = New System.Drawing.Size(1040, 50)
        Me.lblIngredienti.TabIndex = 26
        Me.lblIngredienti.Text = "ELIMINA INGREDIENTI (FAI CLICK PER ELIMINARE) "
        Me.lblIngredienti.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblIngredienti.Visible = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnClose.Animated = True
        Me.btnClose.BackColor = System.Drawing.Color.White
        Me.btnClose.BorderRadius = 30
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.CustomizableEdges.TopLeft = False
        Me.btnClose.CustomizableEdges.TopRight = False
        Me.btnClose.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnClose.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnClose.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnClose.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnClose.FillColor = System.Drawing.Color.Gainsboro
        Me.btnClose.Font = New System.Drawing.Font("Segoe UI", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageSize = New System.Drawing.Size(32, 32)
        Me.btnClose.Location = New System.Drawing.Point(453, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(165, 64)
        Me.btnClose.TabIndex = 41
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTop.BorderRadius = 80
        Me.pnlTop.BorderStyle = System.Drawing.Drawing2D.DashStyle.DashDot
        Me.pnlTop.Controls.Add(Me.picImage)
        Me.pnlTop.Controls.Add(Me.lblArticolo)
        Me.pnlTop.Controls.Add(Me.lblQuantita)
        Me.pnlTop.Controls.Add(Me.lblDescrizione)
        Me.pnlTop.Controls.Add(Me.btnMeno)
        Me.pnlTop.Controls.Add(Me.lblPrezzo)
        Me.pnlTop.Controls.Add(Me.btnPiu)
        Me.pnlTop.CustomBorderColor = System.Drawing.Color.White
        Me.pnlTop.CustomBorderThickness = New System.Windows.Forms.Padding(10)
        Me.pnlTop.CustomizableEdges.TopLeft = False
        Me.pnlTop.CustomizableEdges.TopRight = False
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.FillColor = System.Drawing.Color.White
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1080, 723)
        Me.pnlTop.TabIndex = 53
        '
        'frmKProduct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1080, 1920)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.lblIngredienti)
        Me.Controls.Add(Me.flPanelIngredienti)
        Me.Controls.Add(Me.lblVarianti)
        Me.Controls.Add(Me.flPanelVarianti)
        Me.Controls.Add(Me.btnAggiungiCarello)
        Me.Controls.Add(Me.btnAnnulla)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKProduct"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblQuantita As Label
    Friend WithEvents lblArticolo As Label
    Friend WithEvents picImage As PictureBox
    Friend WithEvents lblDescrizione As Label
    Friend WithEvents btnAggiungiCarello As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnAnnulla As Label
    Friend WithEvents lblPrezzo As Guna.UI2.WinForms.Guna2Chip
    Friend WithEvents lblVarianti As Label
    Friend WithEvents flPanelVarianti As FlowLayoutPanel
    Friend WithEvents btnPiu As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnMeno As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents flPanelIngredienti As FlowLayoutPanel
    Friend WithEvents lblIngredienti As Label
    Friend WithEvents btnClose As Guna.UI2.WinForms.Guna2Button
    Private WithEvents pnlTop As Guna.UI2.WinForms.Guna2Panel
End Class
