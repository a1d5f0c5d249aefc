<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKPayPrint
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
    'Non modificarla adoperando l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKPayPrint))
        Me.tTimerAnimazione = New System.Windows.Forms.Timer(Me.components)
        Me.picBanner = New System.Windows.Forms.PictureBox()
        Me.lblStampaRicevuta = New System.Windows.Forms.Label()
        Me.picImage = New System.Windows.Forms.PictureBox()
        Me.pIndicator = New Guna.UI2.WinForms.Guna2ProgressIndicator()
        Me.lblGrazie = New System.Windows.Forms.Label()
        Me.tTimerClose = New System.Windows.Forms.Timer(Me.components)
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.lblRalveRix = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnClose = New Guna.UI2.WinForms.Guna2Button()
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tTimerAnimazione
        '
        Me.tTimerAnimazione.Enabled = True
        Me.tTimerAnimazione.Interval = 500
        '
        'picBanner
        '
        Me.picBanner.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.picBanner.Dock = System.Windows.Forms.DockStyle.Top
        Me.picBanner.Location = New System.Drawing.Point(0, 0)
        Me.picBanner.Name = "picBanner"
        Me.picBanner.Size = New System.Drawing.Size(1078, 300)
        Me.picBanner.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picBanner.TabIndex = 4
        Me.picBanner.TabStop = False
        '
        'lblStampaRicevuta
        '
        Me.lblStampaRicevuta.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStampaRicevuta.BackColor = System.Drawing.Color.Transparent
        Me.lblStampaRicevuta.Font = New System.Drawing.Font("Segoe UI Semibold", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStampaRicevuta.ForeColor = System.Drawing.Color.Black
        Me.lblStampaRicevuta.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStampaRicevuta.Location = New System.Drawing.Point(12, 1312)
        Me.lblStampaRicevuta.Name = "lblStampaRicevuta"
        Me.lblStampaRicevuta.Size = New System.Drawing.Size(1054, 212)
        Me.lblStampaRicevuta.TabIndex = 27
        Me.lblStampaRicevuta.Text = "ATTENDI LA STAMPA DELLA RICEVUTA" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CONTROLLA IL TUO ORD" & _
    "INE SUL MONITOR" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblStampaRicevuta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picImage
        '
        Me.picImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picImage.BackColor = System.Drawing.Color.Transparent
        Me.picImage.BackgroundImage = CType(resources.GetObject("picImage.BackgroundImage"), System.Drawing.Image)
        Me.picImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picImage.Location = New System.Drawing.Point(12, 859)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(1054, 371)
        Me.picImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picImage.TabIndex = 28
        Me.picImage.TabStop = False
        '
        'pIndicator
        '
        Me.pIndicator.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pIndicator.AutoStart = True
        Me.pIndicator.Location = New System.Drawing.Point(475, 1572)
        Me.pIndicator.Name = "pIndicator"
        Me.pIndicator.ProgressColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.pIndicator.Size = New System.Drawing.Size(120, 120)
        Me.pIndicator.TabIndex = 29
        '
        'lblGrazie
        '
        Me.lblGrazie.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGrazie.BackColor = System.Drawing.Color.Transparent
        Me.lblGrazie.Font = New System.Drawing.Font("Segoe UI Semibold", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrazie.ForeColor = System.Drawing.Color.Black
        Me.lblGrazie.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGrazie.Location = New System.Drawing.Point(12, 556)
        Me.lblGrazie.Name = "lblGrazie"
        Me.lblGrazie.Size = New System.Drawing.Size(1054, 123)
        Me.lblGrazie.TabIndex = 30
        Me.lblGrazie.Text = "GRAZIE PER IL TUO ORDINE !!!"
        Me.lblGrazie.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tTimerClose
        '
        Me.tTimerClose.Interval = 5000
        '
        'lblNumero
        '
        Me.lblNumero.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNumero.BackColor = System.Drawing.Color.Transparent
        Me.lblNumero.Font = New System.Drawing.Font("Segoe UI", 72.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumero.ForeColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.lblNumero.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNumero.Location = New System.Drawing.Point(12, 689)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(1054, 123)
        Me.lblNumero.TabIndex = 30
        Me.lblNumero.Text = "#0001"
        Me.lblNumero.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRalveRix
        '
        Me.lblRalveRix.BackColor = System.Drawing.Color.Transparent
        Me.lblRalveRix.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblRalveRix.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRalveRix.ForeColor = System.Drawing.Color.Black
        Me.lblRalveRix.Location = New System.Drawing.Point(0, 1863)
        Me.lblRalveRix.Margin = New System.Windows.Forms.Padding(0)
        Me.lblRalveRix.Name = "lblRalveRix"
        Me.lblRalveRix.Size = New System.Drawing.Size(1078, 55)
        Me.lblRalveRix.TabIndex = 31
        Me.lblRalveRix.Text = "RalveRix.Cloud "
        Me.lblRalveRix.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox1.Location = New System.Drawing.Point(12, 411)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(1054, 157)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 32
        Me.PictureBox1.TabStop = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnClose.Animated = True
        Me.btnClose.BorderRadius = 14
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnClose.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnClose.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnClose.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnClose.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnClose.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(322, 1763)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(440, 80)
        Me.btnClose.TabIndex = 33
        Me.btnClose.Text = "&CHIUDI"
        Me.btnClose.Visible = False
        '
        'frmKPayPrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1078, 1918)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblRalveRix)
        Me.Controls.Add(Me.lblNumero)
        Me.Controls.Add(Me.lblGrazie)
        Me.Controls.Add(Me.pIndicator)
        Me.Controls.Add(Me.picImage)
        Me.Controls.Add(Me.lblStampaRicevuta)
        Me.Controls.Add(Me.picBanner)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(680, 335)
        Me.Name = "frmKPayPrint"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tTimerAnimazione As System.Windows.Forms.Timer
    Friend WithEvents picBanner As System.Windows.Forms.PictureBox
    Friend WithEvents lblStampaRicevuta As System.Windows.Forms.Label
    Friend WithEvents picImage As System.Windows.Forms.PictureBox
    Friend WithEvents pIndicator As Guna.UI2.WinForms.Guna2ProgressIndicator
    Friend WithEvents lblGrazie As System.Windows.Forms.Label
    Friend WithEvents tTimerClose As System.Windows.Forms.Timer
    Friend WithEvents lblNumero As Label
    Friend WithEvents lblRalveRix As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents btnClose As Guna.UI2.WinForms.Guna2Button
End Class
