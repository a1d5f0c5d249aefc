<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKPayDitron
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKPayDitron))
        Me.lblImportoDaPagare = New System.Windows.Forms.Label()
        Me.tTimerPay = New System.Windows.Forms.Timer(Me.components)
        Me.lblImportoPagato = New System.Windows.Forms.Label()
        Me.lblCaptionImportoPagare = New System.Windows.Forms.Label()
        Me.lblCaptionImportoVersato = New System.Windows.Forms.Label()
        Me.tTimerAnimazione = New System.Windows.Forms.Timer(Me.components)
        Me.tTimerDemo = New System.Windows.Forms.Timer(Me.components)
        Me.pIndicator = New Guna.UI2.WinForms.Guna2ProgressIndicator()
        Me.lblDisplay = New System.Windows.Forms.Label()
        Me.btnBack = New System.Windows.Forms.Label()
        Me.lblLogPagamento = New System.Windows.Forms.Label()
        Me.Guna2BorderlessForm1 = New Guna.UI2.WinForms.Guna2BorderlessForm(Me.components)
        Me.btnClose = New Guna.UI2.WinForms.Guna2Button()
        Me.picImage = New System.Windows.Forms.PictureBox()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblImportoDaPagare
        '
        Me.lblImportoDaPagare.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblImportoDaPagare.BackColor = System.Drawing.Color.Transparent
        Me.lblImportoDaPagare.Font = New System.Drawing.Font("Verdana", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportoDaPagare.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblImportoDaPagare.Location = New System.Drawing.Point(571, 122)
        Me.lblImportoDaPagare.Name = "lblImportoDaPagare"
        Me.lblImportoDaPagare.Size = New System.Drawing.Size(210, 40)
        Me.lblImportoDaPagare.TabIndex = 2
        Me.lblImportoDaPagare.Text = "€ 0,00"
        Me.lblImportoDaPagare.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tTimerPay
        '
        Me.tTimerPay.Interval = 250
        '
        'lblImportoPagato
        '
        Me.lblImportoPagato.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblImportoPagato.BackColor = System.Drawing.Color.Transparent
        Me.lblImportoPagato.Font = New System.Drawing.Font("Verdana", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportoPagato.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblImportoPagato.Location = New System.Drawing.Point(573, 189)
        Me.lblImportoPagato.Name = "lblImportoPagato"
        Me.lblImportoPagato.Size = New System.Drawing.Size(208, 40)
        Me.lblImportoPagato.TabIndex = 4
        Me.lblImportoPagato.Text = "€ 0,00"
        Me.lblImportoPagato.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCaptionImportoPagare
        '
        Me.lblCaptionImportoPagare.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCaptionImportoPagare.BackColor = System.Drawing.Color.Transparent
        Me.lblCaptionImportoPagare.Font = New System.Drawing.Font("Verdana", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaptionImportoPagare.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCaptionImportoPagare.Location = New System.Drawing.Point(198, 122)
        Me.lblCaptionImportoPagare.Name = "lblCaptionImportoPagare"
        Me.lblCaptionImportoPagare.Size = New System.Drawing.Size(375, 40)
        Me.lblCaptionImportoPagare.TabIndex = 2
        Me.lblCaptionImportoPagare.Text = "IMPORTO DA PAGARE"
        Me.lblCaptionImportoPagare.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCaptionImportoVersato
        '
        Me.lblCaptionImportoVersato.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCaptionImportoVersato.BackColor = System.Drawing.Color.Transparent
        Me.lblCaptionImportoVersato.Font = New System.Drawing.Font("Verdana", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaptionImportoVersato.ForeColor = System.Drawing.Color.Black
        Me.lblCaptionImportoVersato.Location = New System.Drawing.Point(198, 189)
        Me.lblCaptionImportoVersato.Name = "lblCaptionImportoVersato"
        Me.lblCaptionImportoVersato.Size = New System.Drawing.Size(375, 40)
        Me.lblCaptionImportoVersato.TabIndex = 4
        Me.lblCaptionImportoVersato.Text = "IMPORTO VERSATO"
        Me.lblCaptionImportoVersato.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tTimerAnimazione
        '
        Me.tTimerAnimazione.Interval = 500
        '
        'tTimerDemo
        '
        Me.tTimerDemo.Interval = 4000
        '
        'pIndicator
        '
        Me.pIndicator.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pIndicator.AutoStart = True
        Me.pIndicator.Location = New System.Drawing.Point(462, 831)
        Me.pIndicator.Name = "pIndicator"
        Me.pIndicator.ProgressColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pIndicator.Size = New System.Drawing.Size(75, 75)
        Me.pIndicator.TabIndex = 38
        '
        'lblDisplay
        '
        Me.lblDisplay.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDisplay.BackColor = System.Drawing.Color.Transparent
        Me.lblDisplay.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Bold)
        Me.lblDisplay.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblDisplay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDisplay.Location = New System.Drawing.Point(12, 245)
        Me.lblDisplay.Name = "lblDisplay"
        Me.lblDisplay.Size = New System.Drawing.Size(968, 98)
        Me.lblDisplay.TabIndex = 37
        Me.lblDisplay.Text = "CONTROLLARE IL DISPLAY DELLA CASSA"
        Me.lblDisplay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.BackColor = System.Drawing.Color.Transparent
        Me.btnBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBack.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnBack.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnBack.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBack.Location = New System.Drawing.Point(12, 921)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(971, 50)
        Me.btnBack.TabIndex = 36
        Me.btnBack.Text = "Per annullare il pagamento clicca qui"
        Me.btnBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLogPagamento
        '
        Me.lblLogPagamento.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblLogPagamento.BackColor = System.Drawing.Color.Transparent
        Me.lblLogPagamento.Font = New System.Drawing.Font("Segoe UI", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLogPagamento.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblLogPagamento.Location = New System.Drawing.Point(59, 748)
        Me.lblLogPagamento.Name = "lblLogPagamento"
        Me.lblLogPagamento.Size = New System.Drawing.Size(873, 69)
        Me.lblLogPagamento.TabIndex = 34
        Me.lblLogPagamento.Text = "EFFETTUA IL PAGAMENTO CON LE BANCONOTE"
        Me.lblLogPagamento.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.btnClose.Location = New System.Drawing.Point(425, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(165, 80)
        Me.btnClose.TabIndex = 39
        '
        'picImage
        '
        Me.picImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picImage.BackColor = System.Drawing.Color.Transparent
        Me.picImage.BackgroundImage = CType(resources.GetObject("picImage.BackgroundImage"), System.Drawing.Image)
        Me.picImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picImage.Location = New System.Drawing.Point(12, 345)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(968, 400)
        Me.picImage.TabIndex = 35
        Me.picImage.TabStop = False
        '
        'frmKPayDitron
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(995, 1000)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.pIndicator)
        Me.Controls.Add(Me.lblDisplay)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.picImage)
        Me.Controls.Add(Me.lblLogPagamento)
        Me.Controls.Add(Me.lblCaptionImportoVersato)
        Me.Controls.Add(Me.lblImportoPagato)
        Me.Controls.Add(Me.lblCaptionImportoPagare)
        Me.Controls.Add(Me.lblImportoDaPagare)
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmKPayDitron"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblImportoDaPagare As Label
    Friend WithEvents tTimerPay As Timer
    Friend WithEvents lblImportoPagato As Label
    Friend WithEvents lblCaptionImportoPagare As Label
    Friend WithEvents lblCaptionImportoVersato As Label
    Friend WithEvents tTimerAnimazione As Timer
    Friend WithEvents tTimerDemo As Timer
    Friend WithEvents pIndicator As Guna.UI2.WinForms.Guna2ProgressIndicator
    Friend WithEvents lblDisplay As Label
    Friend WithEvents btnBack As Label
    Friend WithEvents picImage As PictureBox
    Friend WithEvents lblLogPagamento As Label
    Friend WithEvents btnClose As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents Guna2BorderlessForm1 As Guna.UI2.WinForms.Guna2BorderlessForm
End Class
