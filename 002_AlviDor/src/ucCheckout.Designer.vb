<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucCheckout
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCheckout))
        Me.gPanel = New Guna.UI2.WinForms.Guna2Panel()
        Me.btnModifica = New Guna.UI2.WinForms.Guna2Chip()
        Me.btnMeno = New Guna.UI2.WinForms.Guna2Chip()
        Me.btnPiu = New Guna.UI2.WinForms.Guna2Chip()
        Me.lblQuantita = New Guna.UI2.WinForms.Guna2Chip()
        Me.lblPrezzo = New System.Windows.Forms.Label()
        Me.picImage = New System.Windows.Forms.PictureBox()
        Me.lblTitolo = New Guna.UI2.WinForms.Guna2Button()
        Me.lblDescrizione = New System.Windows.Forms.Label()
        Me.gPanel.SuspendLayout()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gPanel
        '
        Me.gPanel.BackColor = System.Drawing.Color.Transparent
        Me.gPanel.BorderColor = System.Drawing.Color.Gainsboro
        Me.gPanel.BorderRadius = 15
        Me.gPanel.BorderThickness = 3
        Me.gPanel.Controls.Add(Me.btnModifica)
        Me.gPanel.Controls.Add(Me.btnMeno)
        Me.gPanel.Controls.Add(Me.btnPiu)
        Me.gPanel.Controls.Add(Me.lblQuantita)
        Me.gPanel.Controls.Add(Me.lblPrezzo)
        Me.gPanel.Controls.Add(Me.picImage)
        Me.gPanel.Controls.Add(Me.lblTitolo)
        Me.gPanel.Controls.Add(Me.lblDescrizione)
        Me.gPanel.CustomBorderColor = System.Drawing.Color.Red
        Me.gPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gPanel.FillColor = System.Drawing.Color.White
        Me.gPanel.Location = New System.Drawing.Point(0, 0)
        Me.gPanel.Name = "gPanel"
        Me.gPanel.Size = New System.Drawing.Size(288, 281)
        Me.gPanel.TabIndex = 11
        '
        'btnModifica
        '
        Me.btnModifica.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModifica.AutoRoundedCorners = True
        Me.btnModifica.BorderColor = System.Drawing.Color.Transparent
        Me.btnModifica.BorderRadius = 11
        Me.btnModifica.FillColor = System.Drawing.Color.Gold
        Me.btnModifica.Font = New System.Drawing.Font("Segoe UI", 6.0!, System.Drawing.FontStyle.Bold)
        Me.btnModifica.ForeColor = System.Drawing.Color.Black
        Me.btnModifica.IsClosable = False
        Me.btnModifica.Location = New System.Drawing.Point(226, 48)
        Me.btnModifica.Name = "btnModifica"
        Me.btnModifica.Size = New System.Drawing.Size(53, 25)
        Me.btnModifica.TabIndex = 16
        Me.btnModifica.Text = "MODIFICA"
        '
        'btnMeno
        '
        Me.btnMeno.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnMeno.AutoRoundedCorners = True
        Me.btnMeno.BackColor = System.Drawing.Color.Transparent
        Me.btnMeno.BorderColor = System.Drawing.Color.Transparent
        Me.btnMeno.BorderRadius = 13
        Me.btnMeno.FillColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMeno.Font = New System.Drawing.Font("Verdana", 10.75!, System.Drawing.FontStyle.Bold)
        Me.btnMeno.ForeColor = System.Drawing.Color.Black
        Me.btnMeno.IsClosable = False
        Me.btnMeno.Location = New System.Drawing.Point(96, 174)
        Me.btnMeno.Margin = New System.Windows.Forms.Padding(0)
        Me.btnMeno.Name = "btnMeno"
        Me.btnMeno.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.btnMeno.Size = New System.Drawing.Size(28, 28)
        Me.btnMeno.TabIndex = 15
        Me.btnMeno.Text = "-"
        '
        'btnPiu
        '
        Me.btnPiu.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnPiu.AutoRoundedCorners = True
        Me.btnPiu.BackColor = System.Drawing.Color.Transparent
        Me.btnPiu.BorderColor = System.Drawing.Color.Transparent
        Me.btnPiu.BorderRadius = 13
        Me.btnPiu.FillColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPiu.Font = New System.Drawing.Font("Verdana", 10.75!, System.Drawing.FontStyle.Bold)
        Me.btnPiu.ForeColor = System.Drawing.Color.Black
        Me.btnPiu.IsClosable = False
        Me.btnPiu.Location = New System.Drawing.Point(162, 174)
        Me.btnPiu.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPiu.Name = "btnPiu"
        Me.btnPiu.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.btnPiu.Size = New System.Drawing.Size(28, 28)
        Me.btnPiu.TabIndex = 15
        Me.btnPiu.Text = "+"
        '
        'lblQuantita
        '
        Me.lblQuantita.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblQuantita.AutoRoundedCorners = True
        Me.lblQuantita.BackColor = System.Drawing.Color.Transparent
        Me.lblQuantita.BorderColor = System.Drawing.Color.Transparent
        Me.lblQuantita.BorderRadius = 13
        Me.lblQuantita.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblQuantita.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblQuantita.ForeColor = System.Drawing.Color.White
        Me.lblQuantita.IsClosable = False
        Me.lblQuantita.Location = New System.Drawing.Point(129, 174)
        Me.lblQuantita.Margin = New System.Windows.Forms.Padding(0)
        Me.lblQuantita.Name = "lblQuantita"
        Me.lblQuantita.Size = New System.Drawing.Size(28, 28)
        Me.lblQuantita.TabIndex = 15
        Me.lblQuantita.Text = "1"
        '
        'lblPrezzo
        '
        Me.lblPrezzo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPrezzo.BackColor = System.Drawing.Color.Transparent
        Me.lblPrezzo.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblPrezzo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPrezzo.Location = New System.Drawing.Point(210, 174)
        Me.lblPrezzo.Name = "lblPrezzo"
        Me.lblPrezzo.Size = New System.Drawing.Size(69, 28)
        Me.lblPrezzo.TabIndex = 11
        Me.lblPrezzo.Text = "€ 0,00"
        Me.lblPrezzo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picImage
        '
        Me.picImage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picImage.BackColor = System.Drawing.Color.Transparent
        Me.picImage.BackgroundImage = CType(resources.GetObject("picImage.BackgroundImage"), System.Drawing.Image)
        Me.picImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picImage.Location = New System.Drawing.Point(7, 48)
        Me.picImage.Margin = New System.Windows.Forms.Padding(0)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(272, 116)
        Me.picImage.TabIndex = 14
        Me.picImage.TabStop = False
        '
        'lblTitolo
        '
        Me.lblTitolo.BackColor = System.Drawing.Color.White
        Me.lblTitolo.BorderRadius = 15
        Me.lblTitolo.CustomizableEdges.BottomLeft = False
        Me.lblTitolo.CustomizableEdges.BottomRight = False
        Me.lblTitolo.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.lblTitolo.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.lblTitolo.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.lblTitolo.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.lblTitolo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitolo.FillColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblTitolo.Font = New System.Drawing.Font("Segoe UI", 13.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitolo.ForeColor = System.Drawing.Color.White
        Me.lblTitolo.Location = New System.Drawing.Point(0, 0)
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.Size = New System.Drawing.Size(288, 40)
        Me.lblTitolo.TabIndex = 13
        Me.lblTitolo.Text = "TITOLO"
        '
        'lblDescrizione
        '
        Me.lblDescrizione.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblDescrizione.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescrizione.ForeColor = System.Drawing.Color.Black
        Me.lblDescrizione.Location = New System.Drawing.Point(0, 209)
        Me.lblDescrizione.Name = "lblDescrizione"
        Me.lblDescrizione.Size = New System.Drawing.Size(288, 72)
        Me.lblDescrizione.TabIndex = 12
        Me.lblDescrizione.Text = "DESCRIZIONE"
        Me.lblDescrizione.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblDescrizione.Visible = False
        '
        'ucCheckout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.gPanel)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucCheckout"
        Me.Size = New System.Drawing.Size(288, 281)
        Me.gPanel.ResumeLayout(False)
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gPanel As Guna.UI2.WinForms.Guna2Panel
    Friend WithEvents lblDescrizione As Label
    Friend WithEvents lblPrezzo As Label
    Friend WithEvents lblTitolo As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents picImage As PictureBox
    Friend WithEvents lblQuantita As Guna.UI2.WinForms.Guna2Chip
    Friend WithEvents btnMeno As Guna.UI2.WinForms.Guna2Chip
    Friend WithEvents btnPiu As Guna.UI2.WinForms.Guna2Chip
    Friend WithEvents btnModifica As Guna.UI2.WinForms.Guna2Chip
End Class
