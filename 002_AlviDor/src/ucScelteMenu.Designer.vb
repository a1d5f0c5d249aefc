<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucScelteMenu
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

    'Richiesto da Progettazione componenti
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione componenti
    'Può essere modificata in Progettazione componenti.
    'Non modificarla all'interno dell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucScelteMenu))
        Me.gPanel = New Guna.UI2.WinForms.Guna2Panel()
        Me.lblInfo = New Guna.UI2.WinForms.Guna2Chip()
        Me.picImage = New System.Windows.Forms.PictureBox()
        Me.lblTitolo = New Guna.UI2.WinForms.Guna2Button()
        Me.lblDescrizione = New System.Windows.Forms.Label()
        Me.lblPrezzo = New System.Windows.Forms.Label()
        Me.btnModifica = New Guna.UI2.WinForms.Guna2Chip()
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
        Me.gPanel.Controls.Add(Me.lblInfo)
        Me.gPanel.Controls.Add(Me.picImage)
        Me.gPanel.Controls.Add(Me.lblTitolo)
        Me.gPanel.Controls.Add(Me.lblDescrizione)
        Me.gPanel.Controls.Add(Me.lblPrezzo)
        Me.gPanel.CustomBorderColor = System.Drawing.Color.Red
        Me.gPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gPanel.FillColor = System.Drawing.Color.White
        Me.gPanel.Location = New System.Drawing.Point(0, 0)
        Me.gPanel.Name = "gPanel"
        Me.gPanel.Size = New System.Drawing.Size(288, 281)
        Me.gPanel.TabIndex = 11
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfo.AutoRoundedCorners = True
        Me.lblInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo.BorderColor = System.Drawing.Color.Transparent
        Me.lblInfo.BorderRadius = 13
        Me.lblInfo.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblInfo.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.Color.White
        Me.lblInfo.IsClosable = False
        Me.lblInfo.Location = New System.Drawing.Point(251, 45)
        Me.lblInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Padding = New System.Windows.Forms.Padding(2, 0, 0, 2)
        Me.lblInfo.Size = New System.Drawing.Size(28, 28)
        Me.lblInfo.TabIndex = 15
        Me.lblInfo.Text = "!"
        Me.lblInfo.Visible = False
        '
        'picImage
        '
        Me.picImage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picImage.BackColor = System.Drawing.Color.Transparent
        Me.picImage.BackgroundImage = CType(resources.GetObject("picImage.BackgroundImage"), System.Drawing.Image)
        Me.picImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picImage.Location = New System.Drawing.Point(2, 39)
        Me.picImage.Margin = New System.Windows.Forms.Padding(0)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(284, 192)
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
        Me.lblTitolo.FillColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.lblTitolo.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.lblDescrizione.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblDescrizione.ForeColor = System.Drawing.Color.Black
        Me.lblDescrizione.Location = New System.Drawing.Point(0, 231)
        Me.lblDescrizione.Name = "lblDescrizione"
        Me.lblDescrizione.Size = New System.Drawing.Size(288, 25)
        Me.lblDescrizione.TabIndex = 12
        Me.lblDescrizione.Text = "DESCRIZIONE"
        Me.lblDescrizione.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblDescrizione.Visible = False
        '
        'lblPrezzo
        '
        Me.lblPrezzo.BackColor = System.Drawing.Color.Transparent
        Me.lblPrezzo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblPrezzo.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblPrezzo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPrezzo.Location = New System.Drawing.Point(0, 256)
        Me.lblPrezzo.Name = "lblPrezzo"
        Me.lblPrezzo.Size = New System.Drawing.Size(288, 25)
        Me.lblPrezzo.TabIndex = 11
        Me.lblPrezzo.Text = "€ 0,00"
        Me.lblPrezzo.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
        Me.btnModifica.Location = New System.Drawing.Point(8, 48)
        Me.btnModifica.Name = "btnModifica"
        Me.btnModifica.Size = New System.Drawing.Size(53, 25)
        Me.btnModifica.TabIndex = 17
        Me.btnModifica.Text = "MODIFICA"
        Me.btnModifica.Visible = False
        '
        'ucScelteMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.gPanel)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucScelteMenu"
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
    Friend WithEvents lblInfo As Guna.UI2.WinForms.Guna2Chip
    Friend WithEvents btnModifica As Guna.UI2.WinForms.Guna2Chip
End Class
