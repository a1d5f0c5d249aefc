<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKOrdine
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKOrdine))
        Me.flpArticoli = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.lblTotali = New System.Windows.Forms.Label()
        Me.pnlMessagge = New System.Windows.Forms.Panel()
        Me.picProdotto = New Guna.UI2.WinForms.Guna2PictureBox()
        Me.lblMessaggio = New System.Windows.Forms.Label()
        Me.tTimer = New System.Windows.Forms.Timer(Me.components)
        Me.pIndicator = New Guna.UI2.WinForms.Guna2ProgressIndicator()
        Me.pnlBottom = New Guna.UI2.WinForms.Guna2Panel()
        Me.pnlRight = New Guna.UI2.WinForms.Guna2Panel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblHome = New System.Windows.Forms.Label()
        Me.btnHome = New System.Windows.Forms.Button()
        Me.flpCategorie = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlLeft = New Guna.UI2.WinForms.Guna2Panel()
        Me.Guna2VScrollBar1 = New Guna.UI2.WinForms.Guna2VScrollBar()
        Me.picCategoryDown = New System.Windows.Forms.PictureBox()
        Me.picCategoryUp = New System.Windows.Forms.PictureBox()
        Me.picBanner = New System.Windows.Forms.PictureBox()
        Me.tTimerCheckout = New System.Windows.Forms.Timer(Me.components)
        Me.pnlMessagge.SuspendLayout()
        CType(Me.picProdotto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.pnlRight.SuspendLayout()
        Me.pnlLeft.SuspendLayout()
        CType(Me.picCategoryDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCategoryUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'flpArticoli
        '
        Me.flpArticoli.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpArticoli.AutoScroll = True
        Me.flpArticoli.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpArticoli.BackColor = System.Drawing.Color.Transparent
        Me.flpArticoli.Location = New System.Drawing.Point(252, 317)
        Me.flpArticoli.Margin = New System.Windows.Forms.Padding(0)
        Me.flpArticoli.Name = "flpArticoli"
        Me.flpArticoli.Size = New System.Drawing.Size(828, 1485)
        Me.flpArticoli.TabIndex = 6
        Me.flpArticoli.WrapContents = False
        '
        'lblCount
        '
        Me.lblCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.ForeColor = System.Drawing.Color.White
        Me.lblCount.Location = New System.Drawing.Point(267, 11)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(66, 20)
        Me.lblCount.TabIndex = 9
        Me.lblCount.Text = "+1"
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotali
        '
        Me.lblTotali.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotali.BackColor = System.Drawing.Color.Transparent
        Me.lblTotali.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTotali.Font = New System.Drawing.Font("Segoe UI", 27.75!, System.Drawing.FontStyle.Bold)
        Me.lblTotali.ForeColor = System.Drawing.Color.White
        Me.lblTotali.Location = New System.Drawing.Point(3, 21)
        Me.lblTotali.Name = "lblTotali"
        Me.lblTotali.Size = New System.Drawing.Size(288, 56)
        Me.lblTotali.TabIndex = 9
        Me.lblTotali.Text = "€ 0,00"
        Me.lblTotali.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlMessagge
        '
        Me.pnlMessagge.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pnlMessagge.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.pnlMessagge.Controls.Add(Me.picProdotto)
        Me.pnlMessagge.Controls.Add(Me.lblMessaggio)
        Me.pnlMessagge.Location = New System.Drawing.Point(399, 1684)
        Me.pnlMessagge.Name = "pnlMessagge"
        Me.pnlMessagge.Size = New System.Drawing.Size(500, 117)
        Me.pnlMessagge.TabIndex = 0
        Me.pnlMessagge.Visible = False
        '
        'picProdotto
        '
        Me.picProdotto.BackColor = System.Drawing.Color.Transparent
        Me.picProdotto.BorderRadius = 50
        Me.picProdotto.ImageRotate = 0!
        Me.picProdotto.Location = New System.Drawing.Point(8, 8)
        Me.picProdotto.Name = "picProdotto"
        Me.picProdotto.Size = New System.Drawing.Size(100, 100)
        Me.picProdotto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picProdotto.TabIndex = 11
        Me.picProdotto.TabStop = False
        '
        'lblMessaggio
        '
        Me.lblMessaggio.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessaggio.BackColor = System.Drawing.Color.Transparent
        Me.lblMessaggio.Font = New System.Drawing.Font("Segoe UI", 13.25!, System.Drawing.FontStyle.Bold)
        Me.lblMessaggio.ForeColor = System.Drawing.Color.White
        Me.lblMessaggio.Location = New System.Drawing.Point(114, 24)
        Me.lblMessaggio.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMessaggio.Name = "lblMessaggio"
        Me.lblMessaggio.Size = New System.Drawing.Size(376, 73)
        Me.lblMessaggio.TabIndex = 0
        Me.lblMessaggio.Text = "Message"
        Me.lblMessaggio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tTimer
        '
        Me.tTimer.Enabled = True
        Me.tTimer.Interval = 1000
        '
        'pIndicator
        '
        Me.pIndicator.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pIndicator.AutoStart = True
        Me.pIndicator.BackColor = System.Drawing.Color.Transparent
        Me.pIndicator.Location = New System.Drawing.Point(572, 18)
        Me.pIndicator.Name = "pIndicator"
        Me.pIndicator.ProgressColor = System.Drawing.Color.White
        Me.pIndicator.Size = New System.Drawing.Size(60, 60)
        Me.pIndicator.TabIndex = 0
        Me.pIndicator.Visible = False
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.Color.Transparent
        Me.pnlBottom.BorderRadius = 35
        Me.pnlBottom.Controls.Add(Me.pnlRight)
        Me.pnlBottom.Controls.Add(Me.lblHome)
        Me.pnlBottom.Controls.Add(Me.pIndicator)
        Me.pnlBottom.Controls.Add(Me.btnHome)
        Me.pnlBottom.CustomizableEdges.BottomLeft = False
        Me.pnlBottom.CustomizableEdges.BottomRight = False
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.FillColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.pnlBottom.Location = New System.Drawing.Point(0, 1828)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(1080, 92)
        Me.pnlBottom.TabIndex = 10
        '
        'pnlRight
        '
        Me.pnlRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRight.BackColor = System.Drawing.Color.Transparent
        Me.pnlRight.BorderRadius = 35
        Me.pnlRight.Controls.Add(Me.lblTotali)
        Me.pnlRight.Controls.Add(Me.lblCount)
        Me.pnlRight.Controls.Add(Me.btnOK)
        Me.pnlRight.CustomizableEdges.BottomLeft = False
        Me.pnlRight.CustomizableEdges.BottomRight = False
        Me.pnlRight.CustomizableEdges.TopLeft = False
        Me.pnlRight.FillColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.pnlRight.Location = New System.Drawing.Point(722, 0)
        Me.pnlRight.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(358, 92)
        Me.pnlRight.TabIndex = 14
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.Transparent
        Me.btnOK.BackgroundImage = CType(resources.GetObject("btnOK.BackgroundImage"), System.Drawing.Image)
        Me.btnOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnOK.CausesValidation = False
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOK.FlatAppearance.BorderSize = 0
        Me.btnOK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(285, 23)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(55, 55)
        Me.btnOK.TabIndex = 5
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'lblHome
        '
        Me.lblHome.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblHome.BackColor = System.Drawing.Color.Transparent
        Me.lblHome.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblHome.Font = New System.Drawing.Font("Segoe UI", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHome.ForeColor = System.Drawing.Color.White
        Me.lblHome.Location = New System.Drawing.Point(63, 20)
        Me.lblHome.Name = "lblHome"
        Me.lblHome.Size = New System.Drawing.Size(147, 56)
        Me.lblHome.TabIndex = 10
        Me.lblHome.Text = "HOME"
        Me.lblHome.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnHome
        '
        Me.btnHome.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHome.BackColor = System.Drawing.Color.Transparent
        Me.btnHome.BackgroundImage = CType(resources.GetObject("btnHome.BackgroundImage"), System.Drawing.Image)
        Me.btnHome.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnHome.CausesValidation = False
        Me.btnHome.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnHome.FlatAppearance.BorderSize = 0
        Me.btnHome.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnHome.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnHome.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHome.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHome.ForeColor = System.Drawing.Color.White
        Me.btnHome.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnHome.Location = New System.Drawing.Point(11, 23)
        Me.btnHome.Name = "btnHome"
        Me.btnHome.Size = New System.Drawing.Size(55, 55)
        Me.btnHome.TabIndex = 8
        Me.btnHome.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnHome.UseVisualStyleBackColor = False
        '
        'flpCategorie
        '
        Me.flpCategorie.AutoScroll = True
        Me.flpCategorie.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.flpCategorie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpCategorie.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flpCategorie.Location = New System.Drawing.Point(0, 45)
        Me.flpCategorie.Name = "flpCategorie"
        Me.flpCategorie.Padding = New System.Windows.Forms.Padding(10)
        Me.flpCategorie.Size = New System.Drawing.Size(238, 1383)
        Me.flpCategorie.TabIndex = 11
        '
        'pnlLeft
        '
        Me.pnlLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlLeft.BackColor = System.Drawing.Color.Transparent
        Me.pnlLeft.BorderRadius = 40
        Me.pnlLeft.Controls.Add(Me.Guna2VScrollBar1)
        Me.pnlLeft.Controls.Add(Me.flpCategorie)
        Me.pnlLeft.Controls.Add(Me.picCategoryDown)
        Me.pnlLeft.Controls.Add(Me.picCategoryUp)
        Me.pnlLeft.CustomizableEdges.BottomLeft = False
        Me.pnlLeft.CustomizableEdges.TopLeft = False
        Me.pnlLeft.FillColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.pnlLeft.Location = New System.Drawing.Point(0, 328)
        Me.pnlLeft.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(238, 1473)
        Me.pnlLeft.TabIndex = 13
        '
        'Guna2VScrollBar1
        '
        Me.Guna2VScrollBar1.AutoRoundedCorners = True
        Me.Guna2VScrollBar1.BindingContainer = Me.flpCategorie
        Me.Guna2VScrollBar1.FillColor = System.Drawing.Color.Transparent
        Me.Guna2VScrollBar1.FillOffset = New System.Windows.Forms.Padding(200, 20, 2, 20)
        Me.Guna2VScrollBar1.InUpdate = False
        Me.Guna2VScrollBar1.LargeChange = 10
        Me.Guna2VScrollBar1.Location = New System.Drawing.Point(220, 45)
        Me.Guna2VScrollBar1.Name = "Guna2VScrollBar1"
        Me.Guna2VScrollBar1.Padding = New System.Windows.Forms.Padding(200, 20, 2, 20)
        Me.Guna2VScrollBar1.ScrollbarSize = 0
        Me.Guna2VScrollBar1.Size = New System.Drawing.Size(18, 1383)
        Me.Guna2VScrollBar1.TabIndex = 0
        Me.Guna2VScrollBar1.ThumbColor = System.Drawing.Color.Gainsboro
        Me.Guna2VScrollBar1.ThumbStyle = Guna.UI2.WinForms.Enums.ThumbStyle.AllRounded
        '
        'picCategoryDown
        '
        Me.picCategoryDown.BackColor = System.Drawing.Color.Transparent
        Me.picCategoryDown.BackgroundImage = CType(resources.GetObject("picCategoryDown.BackgroundImage"), System.Drawing.Image)
        Me.picCategoryDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picCategoryDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCategoryDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.picCategoryDown.Location = New System.Drawing.Point(0, 1428)
        Me.picCategoryDown.Name = "picCategoryDown"
        Me.picCategoryDown.Size = New System.Drawing.Size(238, 45)
        Me.picCategoryDown.TabIndex = 9
        Me.picCategoryDown.TabStop = False
        '
        'picCategoryUp
        '
        Me.picCategoryUp.BackColor = System.Drawing.Color.Transparent
        Me.picCategoryUp.BackgroundImage = CType(resources.GetObject("picCategoryUp.BackgroundImage"), System.Drawing.Image)
        Me.picCategoryUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picCategoryUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCategoryUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.picCategoryUp.Location = New System.Drawing.Point(0, 0)
        Me.picCategoryUp.Name = "picCategoryUp"
        Me.picCategoryUp.Size = New System.Drawing.Size(238, 45)
        Me.picCategoryUp.TabIndex = 8
        Me.picCategoryUp.TabStop = False
        '
        'picBanner
        '
        Me.picBanner.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.picBanner.Dock = System.Windows.Forms.DockStyle.Top
        Me.picBanner.Location = New System.Drawing.Point(0, 0)
        Me.picBanner.Name = "picBanner"
        Me.picBanner.Size = New System.Drawing.Size(1080, 300)
        Me.picBanner.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picBanner.TabIndex = 3
        Me.picBanner.TabStop = False
        '
        'tTimerCheckout
        '
        Me.tTimerCheckout.Enabled = True
        Me.tTimerCheckout.Interval = 750
        '
        'frmKOrdine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(1080, 1920)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlLeft)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlMessagge)
        Me.Controls.Add(Me.flpArticoli)
        Me.Controls.Add(Me.picBanner)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmKOrdine"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlMessagge.ResumeLayout(False)
        CType(Me.picProdotto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlRight.ResumeLayout(False)
        Me.pnlLeft.ResumeLayout(False)
        CType(Me.picCategoryDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCategoryUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents picBanner As PictureBox
    Friend WithEvents btnOK As Button
    Friend WithEvents flpArticoli As FlowLayoutPanel
    Friend WithEvents btnHome As Button
    Friend WithEvents lblTotali As Label
    Friend WithEvents pnlMessagge As Panel
    Friend WithEvents lblMessaggio As Label
    Friend WithEvents tTimer As Timer
    Friend WithEvents picCategoryUp As PictureBox
    Friend WithEvents picCategoryDown As PictureBox
    Friend WithEvents lblCount As Label

    Friend WithEvents pIndicator As Guna.UI2.WinForms.Guna2ProgressIndicator
    Friend WithEvents pnlBottom As Guna.UI2.WinForms.Guna2Panel
    Friend WithEvents lblHome As Label
    Friend WithEvents picProdotto As Guna.UI2.WinForms.Guna2PictureBox
    Friend WithEvents flpCategorie As FlowLayoutPanel
    Friend WithEvents pnlLeft As Guna.UI2.WinForms.Guna2Panel
    Friend WithEvents Guna2VScrollBar1 As Guna.UI2.WinForms.Guna2VScrollBar
    Friend WithEvents tTimerCheckout As Timer
    Friend WithEvents pnlRight As Guna.UI2.WinForms.Guna2Panel
End Class
