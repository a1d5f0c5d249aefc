<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKPayCashLogy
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
    'Non modificarla usando l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKPayCashLogy))
        Me.lblImportoDaPagare = New System.Windows.Forms.Label()
        Me.tTimerPay = New System.Windows.Forms.Timer(Me.components)
        Me.lblImportoPagato = New System.Windows.Forms.Label()
        Me.lblImportoPagare = New System.Windows.Forms.Label()
        Me.lblImportoVersato = New System.Windows.Forms.Label()
        Me.tTimerAnimazione = New System.Windows.Forms.Timer(Me.components)
        Me.tTimerDemo = New System.Windows.Forms.Timer(Me.components)
        Me.pIndicator = New Guna.UI2.WinForms.Guna2ProgressIndicator()
        Me.lblDisplay = New System.Windows.Forms.Label()
        Me.btnBack = New System.Windows.Forms.Label()
        Me.picImage = New System.Windows.Forms.PictureBox()
        Me.lblLogPagamento = New System.Windows.Forms.Label()
        Me.btnClose = New Guna.UI2.WinForms.Guna2Button()
        Me.Guna2BorderlessForm1 = New Guna.UI2.WinForms.Guna2BorderlessForm(Me.components)
        Me.tTimerInitMachine = New System.Windows.Forms.Timer(Me.components)
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblImportoDaPagare
        '
        Me.lblImportoDaPagare.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblImportoDaPagare.BackColor = System.Drawing.Color.Transparent
        Me.lblImportoDaPagare.Font = New System.Drawing.Font("Verdana", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportoDaPagare.ForeColor = System.Drawing.Color.Blue
        Me.lblImportoDaPagare.Location = New System.Drawing.Point(566, 123)
        Me.lblImportoDaPagare.Name = "lblImportoDaPagare"
        Me.lblImportoDaPagare.Size = New System.Drawing.Size(215, 40)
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
        Me.lblImportoPagato.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblImportoPagato.Location = New System.Drawing.Point(579, 190)
        Me.lblImportoPagato.Name = "lblImportoPagato"
        Me.lblImportoPagato.Size = New System.Drawing.Size(202, 40)
        Me.lblImportoPagato.TabIndex = 4
        Me.lblImportoPagato.Text = "€ 0,00"
        Me.lblImportoPagato.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblImportoPagare
        '
        Me.lblImportoPagare.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblImportoPagare.BackColor = System.Drawing.Color.Transparent
        Me.lblImportoPagare.Font = New System.Drawing.Font("Verdana", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportoPagare.ForeColor = System.Drawing.Color.Blue
        Me.lblImportoPagare.Location = New System.Drawing.Point(198, 123)
        Me.lblImportoPagare.Name = "lblImportoPagare"
        Me.lblImportoPagare.Size = New System.Drawing.Size(375, 40)
        Me.lblImportoPagare.TabIndex = 2
        Me.lblImportoPagare.Text = "IMPORTO DA PAGARE"
        Me.lblImportoPagare.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblImportoVersato
        '
        Me.lblImportoVersato.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblImportoVersato.BackColor = System.Drawing.Color.Transparent
        Me.lblImportoVersato.Font = New System.Drawing.Font("Verdana", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportoVersato.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblImportoVersato.Location = New System.Drawing.Point(198, 190)
        Me.lblImportoVersato.Name = "lblImportoVersato"
        Me.lblImportoVersato.Size = New System.Drawing.Size(375, 40)
        Me.lblImportoVersato.TabIndex = 4
        Me.lblImportoVersato.Text = "IMPORTO VERSATO"
        Me.lblImportoVersato.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.pIndicator.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pIndicator.AutoStart = True
        Me.pIndicator.Location = New System.Drawing.Point(452, 834)
        Me.pIndicator.Name = "pIndicator"
        Me.pIndicator.ProgressColor = System.Drawing.Color.Blue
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
        Me.lblDisplay.Location = New System.Drawing.Point(12, 253)
        Me.lblDisplay.Name = "lblDisplay"
        Me.lblDisplay.Size = New System.Drawing.Size(971, 88)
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
        'picImage
        '
        Me.picImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picImage.BackColor = System.Drawing.Color.Transparent
        Me.picImage.BackgroundImage = CType(resources.GetObject("picImage.BackgroundImage"), System.Drawing.Image)
        Me.picImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picImage.Location = New System.Drawing.Point(12, 345)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(971, 400)
        Me.picImage.TabIndex = 35
        Me.picImage.TabStop = False
        '
        'lblLogPagamento
        '
        Me.lblLogPagamento.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblLogPagamento.BackColor = System.Drawing.Color.Transparent
        Me.lblLogPagamento.Font = New System.Drawing.Font("Segoe UI", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLogPagamento.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblLogPagamento.Location = New System.Drawing.Point(59, 748)
        Me.lblLogPagamento.Name = "lblLogPagamento"
        Me.lblLogPagamento.Size = New System.Drawing.Size(876, 69)
        Me.lblLogPagamento.TabIndex = 34
        Me.lblLogPagamento.Text = "EFFETTUA IL PAGAMENTO CON LE BANCONOTE"
        Me.lblLogPagamento.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'tTimerInitMachine
        '
        Me.tTimerInitMachine.Interval = 1000
        '
        'frmKPayCashLogy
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
        Me.Controls.Add(Me.lblImportoVersato)
        Me.Controls.Add(Me.lblImportoPagato)
        Me.Controls.Add(Me.lblImportoPagare)
        Me.Controls.Add(Me.lblImportoDaPagare)
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmKPayCashLogy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblImportoDaPagare As Label
    Friend WithEvents tTimerPay As Timer
    Friend WithEvents lblImportoPagato As Label
    Friend WithEvents lblImportoPagare As Label
    Friend WithEvents lblImportoVersato As Label
    Friend WithEvents tTimerAnimazione As Timer
    Friend WithEvents tTimerDemo As Timer
    Friend WithEvents pIndicator As Guna.UI2.WinForms.Guna2ProgressIndicator
    Friend WithEvents lblDisplay As Label
    Friend WithEvents btnBack As Label
    Friend WithEvents picImage As PictureBox
    Friend WithEvents lblLogPagamento As Label
    Friend WithEvents btnClose As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents Guna2BorderlessForm1 As Guna.UI2.WinForms.Guna2BorderlessForm
    Friend WithEvents tTimerInitMachine As Timer
End Class
