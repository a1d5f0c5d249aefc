<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKCheckout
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKCheckout))
        Me.pnlCommand = New System.Windows.Forms.Panel()
        Me.btnPay4 = New Guna.UI2.WinForms.Guna2Button()
        Me.btnPay3 = New Guna.UI2.WinForms.Guna2Button()
        Me.btnPay2 = New Guna.UI2.WinForms.Guna2Button()
        Me.btnPay1 = New Guna.UI2.WinForms.Guna2Button()
        Me.btnBack = New System.Windows.Forms.Label()
        Me.tTimerClose = New System.Windows.Forms.Timer(Me.components)
        Me.lblTipoOrdine = New System.Windows.Forms.Label()
        Me.lblTotale = New Guna.UI2.WinForms.Guna2Chip()
        Me.Guna2VScrollBar1 = New Guna.UI2.WinForms.Guna2VScrollBar()
        Me.flPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblTotaleQuantita = New Guna.UI2.WinForms.Guna2Chip()
        Me.tTimerPreferiti = New System.Windows.Forms.Timer(Me.components)
        Me.picBanner = New System.Windows.Forms.PictureBox()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewImageColumn2 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.pnlCommand.SuspendLayout()
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlCommand
        '
        Me.pnlCommand.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlCommand.Controls.Add(Me.btnPay4)
        Me.pnlCommand.Controls.Add(Me.btnPay3)
        Me.pnlCommand.Controls.Add(Me.btnPay2)
        Me.pnlCommand.Controls.Add(Me.btnPay1)
        Me.pnlCommand.Controls.Add(Me.btnBack)
        Me.pnlCommand.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlCommand.Location = New System.Drawing.Point(0, 1557)
        Me.pnlCommand.Name = "pnlCommand"
        Me.pnlCommand.Size = New System.Drawing.Size(1080, 344)
        Me.pnlCommand.TabIndex = 12
        '
        'btnPay4
        '
        Me.btnPay4.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnPay4.Animated = True
        Me.btnPay4.BackColor = System.Drawing.Color.Transparent
        Me.btnPay4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnPay4.BorderRadius = 40
        Me.btnPay4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPay4.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnPay4.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnPay4.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnPay4.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnPay4.FillColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.btnPay4.Font = New System.Drawing.Font("Segoe UI", 15.0!, System.Drawing.FontStyle.Bold)
        Me.btnPay4.ForeColor = System.Drawing.Color.White
        Me.btnPay4.Image = CType(resources.GetObject("btnPay4.Image"), System.Drawing.Image)
        Me.btnPay4.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnPay4.ImageOffset = New System.Drawing.Point(55, -25)
        Me.btnPay4.ImageSize = New System.Drawing.Size(100, 100)
        Me.btnPay4.Location = New System.Drawing.Point(811, 26)
        Me.btnPay4.Name = "btnPay4"
        Me.btnPay4.Padding = New System.Windows.Forms.Padding(0, 120, 0, 0)
        Me.btnPay4.Size = New System.Drawing.Size(225, 200)
        Me.btnPay4.TabIndex = 33
        Me.btnPay4.Text = "PAGA IN CASSA"
        Me.btnPay4.Visible = False
        '
        'btnPay3
        '
        Me.btnPay3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnPay3.Animated = True
        Me.btnPay3.BackColor = System.Drawing.Color.Transparent
        Me.btnPay3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnPay3.BorderRadius = 40
        Me.btnPay3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPay3.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnPay3.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnPay3.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnPay3.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnPay3.FillColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.btnPay3.Font = New System.Drawing.Font("Segoe UI", 15.0!, System.Drawing.FontStyle.Bold)
        Me.btnPay3.ForeColor = System.Drawing.Color.White
        Me.btnPay3.Image = CType(resources.GetObject("btnPay3.Image"), System.Drawing.Image)
        Me.btnPay3.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnPay3.ImageOffset = New System.Drawing.Point(55, -25)
        Me.btnPay3.ImageSize = New System.Drawing.Size(100, 100)
        Me.btnPay3.Location = New System.Drawing.Point(554, 26)
        Me.btnPay3.Name = "btnPay3"
        Me.btnPay3.Padding = New System.Windows.Forms.Padding(0, 120, 0, 0)
        Me.btnPay3.Size = New System.Drawing.Size(225, 200)
        Me.btnPay3.TabIndex = 33
        Me.btnPay3.Text = "FIDELITY CARD"
        Me.btnPay3.Visible = False
        '
        'btnPay2
        '
        Me.btnPay2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnPay2.Animated = True
        Me.btnPay2.BackColor = System.Drawing.Color.Transparent
        Me.btnPay2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnPay2.BorderRadius = 40
        Me.btnPay2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPay2.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnPay2.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnPay2.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnPay2.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnPay2.FillColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.btnPay2.Font = New System.Drawing.Font("Segoe UI", 15.0!, System.Drawing.FontStyle.Bold)
        Me.btnPay2.ForeColor = System.Drawing.Color.White
        Me.btnPay2.Image = CType(resources.GetObject("btnPay2.Image"), System.Drawing.Image)
        Me.btnPay2.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnPay2.ImageOffset = New System.Drawing.Point(55, -25)
        Me.btnPay2.ImageSize = New System.Drawing.Size(100, 100)
        Me.btnPay2.Location = New System.Drawing.Point(299, 26)
        Me.btnPay2.Name = "btnPay2"
        Me.btnPay2.Padding = New System.Windows.Forms.Padding(0, 120, 0, 0)
        Me.btnPay2.Size = New System.Drawing.Size(225, 200)
        Me.btnPay2.TabIndex = 33
        Me.btnPay2.Text = "CARTA DI CREDITO"
        Me.btnPay2.Visible = False
        '
        'btnPay1
        '
        Me.btnPay1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnPay1.Animated = True
        Me.btnPay1.BackColor = System.Drawing.Color.Transparent
        Me.btnPay1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnPay1.BorderRadius = 40
        Me.btnPay1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPay1.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnPay1.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnPay1.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnPay1.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnPay1.FillColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.btnPay1.Font = New System.Drawing.Font("Segoe UI", 15.0!, System.Drawing.FontStyle.Bold)
        Me.btnPay1.ForeColor = System.Drawing.Color.White
        Me.btnPay1.Image = CType(resources.GetObject("btnPay1.Image"), System.Drawing.Image)
        Me.btnPay1.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnPay1.ImageOffset = New System.Drawing.Point(55, -25)
        Me.btnPay1.ImageSize = New System.Drawing.Size(100, 100)
        Me.btnPay1.Location = New System.Drawing.Point(43, 26)
        Me.btnPay1.Name = "btnPay1"
        Me.btnPay1.Padding = New System.Windows.Forms.Padding(0, 120, 0, 0)
        Me.btnPay1.Size = New System.Drawing.Size(225, 200)
        Me.btnPay1.TabIndex = 33
        Me.btnPay1.Text = "CONTANTI"
        Me.btnPay1.Visible = False
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.BackColor = System.Drawing.Color.Transparent
        Me.btnBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBack.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.ForeColor = System.Drawing.Color.Black
        Me.btnBack.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBack.Location = New System.Drawing.Point(3, 274)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(1056, 50)
        Me.btnBack.TabIndex = 30
        Me.btnBack.Text = "Ritorna ai prodotti"
        Me.btnBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tTimerClose
        '
        Me.tTimerClose.Interval = 12000
        '
        'lblTipoOrdine
        '
        Me.lblTipoOrdine.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblTipoOrdine.BackColor = System.Drawing.Color.Transparent
        Me.lblTipoOrdine.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTipoOrdine.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoOrdine.ForeColor = System.Drawing.Color.Black
        Me.lblTipoOrdine.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTipoOrdine.Location = New System.Drawing.Point(18, 302)
        Me.lblTipoOrdine.Name = "lblTipoOrdine"
        Me.lblTipoOrdine.Size = New System.Drawing.Size(1044, 66)
        Me.lblTipoOrdine.TabIndex = 32
        Me.lblTipoOrdine.Text = "TIPO ORDINE - KIOSK"
        Me.lblTipoOrdine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTotale
        '
        Me.lblTotale.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblTotale.AutoRoundedCorners = True
        Me.lblTotale.BackColor = System.Drawing.Color.Transparent
        Me.lblTotale.BorderColor = System.Drawing.Color.Empty
        Me.lblTotale.BorderRadius = 42
        Me.lblTotale.FillColor = System.Drawing.Color.Gold
        Me.lblTotale.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotale.ForeColor = System.Drawing.Color.Black
        Me.lblTotale.IsClosable = False
        Me.lblTotale.Location = New System.Drawing.Point(383, 371)
        Me.lblTotale.Name = "lblTotale"
        Me.lblTotale.Size = New System.Drawing.Size(310, 86)
        Me.lblTotale.TabIndex = 38
        Me.lblTotale.Text = "TOTALE € 0,00"
        '
        'Guna2VScrollBar1
        '
        Me.Guna2VScrollBar1.AutoRoundedCorners = True
        Me.Guna2VScrollBar1.BindingContainer = Me.flPanel
        Me.Guna2VScrollBar1.BorderRadius = 5
        Me.Guna2VScrollBar1.FillColor = System.Drawing.Color.WhiteSmoke
        Me.Guna2VScrollBar1.FillOffset = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.Guna2VScrollBar1.InUpdate = False
        Me.Guna2VScrollBar1.LargeChange = 10
        Me.Guna2VScrollBar1.Location = New System.Drawing.Point(1050, 471)
        Me.Guna2VScrollBar1.Name = "Guna2VScrollBar1"
        Me.Guna2VScrollBar1.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.Guna2VScrollBar1.ScrollbarSize = 13
        Me.Guna2VScrollBar1.Size = New System.Drawing.Size(18, 1083)
        Me.Guna2VScrollBar1.TabIndex = 33
        Me.Guna2VScrollBar1.ThumbColor = System.Drawing.Color.Silver
        Me.Guna2VScrollBar1.ThumbSize = 20.0!
        '
        'flPanel
        '
        Me.flPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flPanel.AutoScroll = True
        Me.flPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flPanel.BackColor = System.Drawing.Color.White
        Me.flPanel.Location = New System.Drawing.Point(30, 471)
        Me.flPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.flPanel.Name = "flPanel"
        Me.flPanel.Size = New System.Drawing.Size(1038, 1083)
        Me.flPanel.TabIndex = 39
        '
        'lblTotaleQuantita
        '
        Me.lblTotaleQuantita.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotaleQuantita.AutoRoundedCorners = True
        Me.lblTotaleQuantita.BackColor = System.Drawing.Color.Transparent
        Me.lblTotaleQuantita.BorderColor = System.Drawing.Color.Empty
        Me.lblTotaleQuantita.BorderRadius = 29
        Me.lblTotaleQuantita.FillColor = System.Drawing.Color.Gold
        Me.lblTotaleQuantita.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblTotaleQuantita.ForeColor = System.Drawing.Color.Black
        Me.lblTotaleQuantita.IsClosable = False
        Me.lblTotaleQuantita.Location = New System.Drawing.Point(985, 382)
        Me.lblTotaleQuantita.Name = "lblTotaleQuantita"
        Me.lblTotaleQuantita.Size = New System.Drawing.Size(61, 60)
        Me.lblTotaleQuantita.TabIndex = 40
        Me.lblTotaleQuantita.Text = "10"
        '
        'tTimerPreferiti
        '
        Me.tTimerPreferiti.Enabled = True
        Me.tTimerPreferiti.Interval = 250
        '
        'picBanner
        '
        Me.picBanner.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.picBanner.Dock = System.Windows.Forms.DockStyle.Top
        Me.picBanner.Location = New System.Drawing.Point(0, 0)
        Me.picBanner.Name = "picBanner"
        Me.picBanner.Size = New System.Drawing.Size(1080, 300)
        Me.picBanner.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picBanner.TabIndex = 3
        Me.picBanner.TabStop = False
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.HeaderText = ""
        Me.DataGridViewImageColumn1.Image = CType(resources.GetObject("DataGridViewImageColumn1.Image"), System.Drawing.Image)
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.ReadOnly = True
        Me.DataGridViewImageColumn1.Width = 32
        '
        'DataGridViewImageColumn2
        '
        Me.DataGridViewImageColumn2.HeaderText = ""
        Me.DataGridViewImageColumn2.Image = CType(resources.GetObject("DataGridViewImageColumn2.Image"), System.Drawing.Image)
        Me.DataGridViewImageColumn2.Name = "DataGridViewImageColumn2"
        Me.DataGridViewImageColumn2.ReadOnly = True
        Me.DataGridViewImageColumn2.Width = 32
        '
        'frmKCheckout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(1080, 1901)
        Me.Controls.Add(Me.Guna2VScrollBar1)
        Me.Controls.Add(Me.lblTotaleQuantita)
        Me.Controls.Add(Me.flPanel)
        Me.Controls.Add(Me.lblTotale)
        Me.Controls.Add(Me.lblTipoOrdine)
        Me.Controls.Add(Me.pnlCommand)
        Me.Controls.Add(Me.picBanner)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmKCheckout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlCommand.ResumeLayout(False)
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picBanner As PictureBox
    Friend WithEvents pnlCommand As Panel
    Friend WithEvents btnBack As Label
    Friend WithEvents tTimerClose As Timer
    Friend WithEvents DataGridViewImageColumn1 As DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn2 As DataGridViewImageColumn
    Friend WithEvents lblTipoOrdine As Label
    Friend WithEvents btnPay4 As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnPay3 As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnPay2 As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnPay1 As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents lblTotale As Guna.UI2.WinForms.Guna2Chip
    Friend WithEvents Guna2VScrollBar1 As Guna.UI2.WinForms.Guna2VScrollBar
    Friend WithEvents lblTotaleQuantita As Guna.UI2.WinForms.Guna2Chip
    Friend WithEvents tTimerPreferiti As Timer
    Friend WithEvents flPanel As FlowLayoutPanel
End Class
