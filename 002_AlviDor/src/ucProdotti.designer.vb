<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucProdotti
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta dalla Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucProdotti))
        Me.lblPrezzo = New Guna.UI2.WinForms.Guna2Chip()
        Me.lblArticolo = New System.Windows.Forms.Label()
        Me.lblQuantita = New Guna.UI2.WinForms.Guna2Chip()
        Me.btnModifica = New Guna.UI2.WinForms.Guna2Chip()
        Me.pnlControl = New Guna.UI2.WinForms.Guna2Panel()
        Me.pVegetariano = New System.Windows.Forms.PictureBox()
        Me.pPiccante = New System.Windows.Forms.PictureBox()
        Me.pNews = New System.Windows.Forms.PictureBox()
        Me.btnQntDelete = New Guna.UI2.WinForms.Guna2Chip()
        Me.btnQntAdd = New Guna.UI2.WinForms.Guna2Chip()
        Me.picImage = New Guna.UI2.WinForms.Guna2PictureBox()
        Me.pnlControl.SuspendLayout()
        CType(Me.pVegetariano, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pPiccante, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pNews, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPrezzo
        '
        Me.lblPrezzo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblPrezzo.AutoRoundedCorners = True
        Me.lblPrezzo.BackColor = System.Drawing.Color.White
        Me.lblPrezzo.BorderColor = System.Drawing.Color.Transparent
        Me.lblPrezzo.BorderRadius = 11
        Me.lblPrezzo.BorderThickness = 0
        Me.lblPrezzo.FillColor = System.Drawing.Color.Gold
        Me.lblPrezzo.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblPrezzo.ForeColor = System.Drawing.Color.Black
        Me.lblPrezzo.IsClosable = False
        Me.lblPrezzo.Location = New System.Drawing.Point(81, 166)
        Me.lblPrezzo.Name = "lblPrezzo"
        Me.lblPrezzo.Size = New System.Drawing.Size(60, 24)
        Me.lblPrezzo.TabIndex = 9
        Me.lblPrezzo.Text = "€ 0,00"
        '
        'lblArticolo
        '
        Me.lblArticolo.BackColor = System.Drawing.Color.Transparent
        Me.lblArticolo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblArticolo.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArticolo.ForeColor = System.Drawing.Color.Black
        Me.lblArticolo.Location = New System.Drawing.Point(0, 190)
        Me.lblArticolo.Margin = New System.Windows.Forms.Padding(0)
        Me.lblArticolo.Name = "lblArticolo"
        Me.lblArticolo.Size = New System.Drawing.Size(224, 34)
        Me.lblArticolo.TabIndex = 12
        Me.lblArticolo.Text = "PRODOTTO"
        Me.lblArticolo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblQuantita
        '
        Me.lblQuantita.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblQuantita.AutoRoundedCorners = True
        Me.lblQuantita.BackColor = System.Drawing.Color.Transparent
        Me.lblQuantita.BorderColor = System.Drawing.Color.Transparent
        Me.lblQuantita.BorderRadius = 11
        Me.lblQuantita.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblQuantita.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.lblQuantita.ForeColor = System.Drawing.Color.White
        Me.lblQuantita.IsClosable = False
        Me.lblQuantita.Location = New System.Drawing.Point(189, 4)
        Me.lblQuantita.Margin = New System.Windows.Forms.Padding(0)
        Me.lblQuantita.Name = "lblQuantita"
        Me.lblQuantita.Padding = New System.Windows.Forms.Padding(2, 0, 0, 2)
        Me.lblQuantita.Size = New System.Drawing.Size(24, 24)
        Me.lblQuantita.TabIndex = 14
        Me.lblQuantita.Text = "1"
        Me.lblQuantita.Visible = False
        '
        'btnModifica
        '
        Me.btnModifica.AutoRoundedCorners = True
        Me.btnModifica.BorderColor = System.Drawing.Color.Transparent
        Me.btnModifica.BorderRadius = 11
        Me.btnModifica.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnModifica.Font = New System.Drawing.Font("Segoe UI", 6.0!, System.Drawing.FontStyle.Bold)
        Me.btnModifica.ForeColor = System.Drawing.Color.White
        Me.btnModifica.IsClosable = False
        Me.btnModifica.Location = New System.Drawing.Point(12, 4)
        Me.btnModifica.Name = "btnModifica"
        Me.btnModifica.Size = New System.Drawing.Size(52, 25)
        Me.btnModifica.TabIndex = 10
        Me.btnModifica.Text = "MODIFICA"
        Me.btnModifica.Visible = False
        '
        'pnlControl
        '
        Me.pnlControl.BackColor = System.Drawing.Color.Transparent
        Me.pnlControl.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pnlControl.BorderRadius = 30
        Me.pnlControl.Controls.Add(Me.pVegetariano)
        Me.pnlControl.Controls.Add(Me.pPiccante)
        Me.pnlControl.Controls.Add(Me.pNews)
        Me.pnlControl.Controls.Add(Me.btnQntDelete)
        Me.pnlControl.Controls.Add(Me.btnQntAdd)
        Me.pnlControl.Controls.Add(Me.lblQuantita)
        Me.pnlControl.Controls.Add(Me.btnModifica)
        Me.pnlControl.Controls.Add(Me.lblPrezzo)
        Me.pnlControl.Controls.Add(Me.lblArticolo)
        Me.pnlControl.Controls.Add(Me.picImage)
        Me.pnlControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlControl.FillColor = System.Drawing.Color.White
        Me.pnlControl.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me.pnlControl.Location = New System.Drawing.Point(8, 8)
        Me.pnlControl.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlControl.Name = "pnlControl"
        Me.pnlControl.Size = New System.Drawing.Size(224, 224)
        Me.pnlControl.TabIndex = 15
        '
        'pVegetariano
        '
        Me.pVegetariano.Image = CType(resources.GetObject("pVegetariano.Image"), System.Drawing.Image)
        Me.pVegetariano.Location = New System.Drawing.Point(36, 5)
        Me.pVegetariano.Name = "pVegetariano"
        Me.pVegetariano.Size = New System.Drawing.Size(20, 20)
        Me.pVegetariano.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pVegetariano.TabIndex = 30
        Me.pVegetariano.TabStop = False
        Me.pVegetariano.Visible = False
        '
        'pPiccante
        '
        Me.pPiccante.Image = CType(resources.GetObject("pPiccante.Image"), System.Drawing.Image)
        Me.pPiccante.Location = New System.Drawing.Point(57, 5)
        Me.pPiccante.Name = "pPiccante"
        Me.pPiccante.Size = New System.Drawing.Size(20, 20)
        Me.pPiccante.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pPiccante.TabIndex = 30
        Me.pPiccante.TabStop = False
        Me.pPiccante.Visible = False
        '
        'pNews
        '
        Me.pNews.Image = CType(resources.GetObject("pNews.Image"), System.Drawing.Image)
        Me.pNews.Location = New System.Drawing.Point(15, 5)
        Me.pNews.Name = "pNews"
        Me.pNews.Size = New System.Drawing.Size(20, 20)
        Me.pNews.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pNews.TabIndex = 29
        Me.pNews.TabStop = False
        Me.pNews.Visible = False
        '
        'btnQntDelete
        '
        Me.btnQntDelete.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnQntDelete.AutoRoundedCorners = True
        Me.btnQntDelete.BackColor = System.Drawing.Color.Transparent
        Me.btnQntDelete.BorderColor = System.Drawing.Color.Transparent
        Me.btnQntDelete.BorderRadius = 11
        Me.btnQntDelete.FillColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnQntDelete.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.btnQntDelete.ForeColor = System.Drawing.Color.White
        Me.btnQntDelete.IsClosable = False
        Me.btnQntDelete.Location = New System.Drawing.Point(54, 166)
        Me.btnQntDelete.Margin = New System.Windows.Forms.Padding(0)
        Me.btnQntDelete.Name = "btnQntDelete"
        Me.btnQntDelete.Padding = New System.Windows.Forms.Padding(2, 0, 0, 2)
        Me.btnQntDelete.Size = New System.Drawing.Size(24, 24)
        Me.btnQntDelete.TabIndex = 28
        Me.btnQntDelete.Text = "-"
        Me.btnQntDelete.Visible = False
        '
        'btnQntAdd
        '
        Me.btnQntAdd.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnQntAdd.AutoRoundedCorners = True
        Me.btnQntAdd.BackColor = System.Drawing.Color.Transparent
        Me.btnQntAdd.BorderColor = System.Drawing.Color.Transparent
        Me.btnQntAdd.BorderRadius = 11
        Me.btnQntAdd.FillColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnQntAdd.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.btnQntAdd.ForeColor = System.Drawing.Color.White
        Me.btnQntAdd.IsClosable = False
        Me.btnQntAdd.Location = New System.Drawing.Point(144, 166)
        Me.btnQntAdd.Margin = New System.Windows.Forms.Padding(0)
        Me.btnQntAdd.Name = "btnQntAdd"
        Me.btnQntAdd.Padding = New System.Windows.Forms.Padding(2, 0, 0, 2)
        Me.btnQntAdd.Size = New System.Drawing.Size(24, 24)
        Me.btnQntAdd.TabIndex = 28
        Me.btnQntAdd.Text = "+"
        Me.btnQntAdd.Visible = False
        '
        'picImage
        '
        Me.picImage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picImage.BorderRadius = 20
        Me.picImage.ImageRotate = 0!
        Me.picImage.Location = New System.Drawing.Point(9, 14)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(206, 148)
        Me.picImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picImage.TabIndex = 27
        Me.picImage.TabStop = False
        '
        'ucProdotti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlControl)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "ucProdotti"
        Me.Padding = New System.Windows.Forms.Padding(8)
        Me.Size = New System.Drawing.Size(240, 240)
        Me.pnlControl.ResumeLayout(False)
        CType(Me.pVegetariano, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pPiccante, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pNews, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPrezzo As Guna.UI2.WinForms.Guna2Chip
    Friend WithEvents lblArticolo As Label
    Friend WithEvents lblQuantita As Guna.UI2.WinForms.Guna2Chip
    Friend WithEvents btnModifica As Guna.UI2.WinForms.Guna2Chip
    Friend WithEvents pnlControl As Guna.UI2.WinForms.Guna2Panel
    Friend WithEvents picImage As Guna.UI2.WinForms.Guna2PictureBox
    Friend WithEvents btnQntDelete As Guna.UI2.WinForms.Guna2Chip
    Friend WithEvents btnQntAdd As Guna.UI2.WinForms.Guna2Chip
    Friend WithEvents pVegetariano As PictureBox
    Friend WithEvents pPiccante As PictureBox
    Friend WithEvents pNews As PictureBox
End Class
