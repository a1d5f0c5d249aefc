<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKPayRalveRix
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKPayRalveRix))
        Me.lblImportoDaPagare = New System.Windows.Forms.Label()
        Me.lblLog = New System.Windows.Forms.Label()
        Me.btnBack = New System.Windows.Forms.Label()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.pIndicator = New Guna.UI2.WinForms.Guna2ProgressIndicator()
        Me.picImage = New System.Windows.Forms.PictureBox()
        Me.Guna2BorderlessForm1 = New Guna.UI2.WinForms.Guna2BorderlessForm(Me.components)
        Me.btnClose = New Guna.UI2.WinForms.Guna2Button()
        Me.tTimerInit = New System.Windows.Forms.Timer(Me.components)
        Me.tTimerPay = New System.Windows.Forms.Timer(Me.components)
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblImportoDaPagare
        '
        Me.lblImportoDaPagare.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblImportoDaPagare.BackColor = System.Drawing.Color.Transparent
        Me.lblImportoDaPagare.Font = New System.Drawing.Font("Segoe UI", 54.0!, System.Drawing.FontStyle.Bold)
        Me.lblImportoDaPagare.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblImportoDaPagare.Location = New System.Drawing.Point(12, 112)
        Me.lblImportoDaPagare.Name = "lblImportoDaPagare"
        Me.lblImportoDaPagare.Size = New System.Drawing.Size(971, 94)
        Me.lblImportoDaPagare.TabIndex = 2
        Me.lblImportoDaPagare.Text = "€ 0,00"
        Me.lblImportoDaPagare.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLog
        '
        Me.lblLog.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblLog.BackColor = System.Drawing.Color.Transparent
        Me.lblLog.Font = New System.Drawing.Font("Calibri", 27.75!, System.Drawing.FontStyle.Bold)
        Me.lblLog.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblLog.Location = New System.Drawing.Point(59, 753)
        Me.lblLog.Name = "lblLog"
        Me.lblLog.Size = New System.Drawing.Size(876, 69)
        Me.lblLog.TabIndex = 3
        Me.lblLog.Text = "ATTESA PAGAMENTO IN CORSO..."
        Me.lblLog.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.BackColor = System.Drawing.Color.Transparent
        Me.btnBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBack.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnBack.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnBack.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBack.Location = New System.Drawing.Point(12, 916)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(971, 50)
        Me.btnBack.TabIndex = 31
        Me.btnBack.Text = "Per annullare il pagamento premi il tasto X sulla barra"
        Me.btnBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDesc
        '
        Me.lblDesc.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDesc.BackColor = System.Drawing.Color.Transparent
        Me.lblDesc.Font = New System.Drawing.Font("Calibri", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblDesc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDesc.Location = New System.Drawing.Point(12, 232)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(971, 123)
        Me.lblDesc.TabIndex = 32
        Me.lblDesc.Text = "INQUADRA IL QRCODE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "E PAGA CON IL TUO SMARTPHONE"
        Me.lblDesc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pIndicator
        '
        Me.pIndicator.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pIndicator.AutoStart = True
        Me.pIndicator.Location = New System.Drawing.Point(448, 825)
        Me.pIndicator.Name = "pIndicator"
        Me.pIndicator.ProgressColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pIndicator.Size = New System.Drawing.Size(75, 75)
        Me.pIndicator.TabIndex = 33
        '
        'picImage
        '
        Me.picImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picImage.BackColor = System.Drawing.Color.Transparent
        Me.picImage.BackgroundImage = CType(resources.GetObject("picImage.BackgroundImage"), System.Drawing.Image)
        Me.picImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picImage.Location = New System.Drawing.Point(12, 358)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(971, 392)
        Me.picImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picImage.TabIndex = 29
        Me.picImage.TabStop = False
        '
        'Guna2BorderlessForm1
        '
        Me.Guna2BorderlessForm1.AnimateWindow = True
        Me.Guna2BorderlessForm1.BorderRadius = 100
        Me.Guna2BorderlessForm1.ContainerControl = Me
        Me.Guna2BorderlessForm1.DockIndicatorTransparencyValue = 0.6R
        Me.Guna2BorderlessForm1.DragForm = False
        Me.Guna2BorderlessForm1.HasFormShadow = False
        Me.Guna2BorderlessForm1.TransparentWhileDrag = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnClose.Animated = True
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
        Me.btnClose.Location = New System.Drawing.Point(426, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(165, 80)
        Me.btnClose.TabIndex = 41
        '
        'tTimerInit
        '
        Me.tTimerInit.Enabled = True
        Me.tTimerInit.Interval = 250
        '
        'tTimerPay
        '
        Me.tTimerPay.Interval = 1000
        '
        'frmKPayRalveRix
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(995, 1000)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.pIndicator)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.picImage)
        Me.Controls.Add(Me.lblLog)
        Me.Controls.Add(Me.lblImportoDaPagare)
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(680, 335)
        Me.Name = "frmKPayRalveRix"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblImportoDaPagare As Label
    Friend WithEvents lblLog As Label
    Friend WithEvents picImage As PictureBox
    Friend WithEvents btnBack As System.Windows.Forms.Label
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents pIndicator As Guna.UI2.WinForms.Guna2ProgressIndicator
    Friend WithEvents Guna2BorderlessForm1 As Guna.UI2.WinForms.Guna2BorderlessForm
    Friend WithEvents btnClose As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents tTimerInit As Timer
    Friend WithEvents tTimerPay As Timer
End Class
