<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKPayFidelityCard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKPayFidelityCard))
        Me.lblScansionaCard = New System.Windows.Forms.Label()
        Me.txtCardNumber = New System.Windows.Forms.TextBox()
        Me.lblCardNumber = New System.Windows.Forms.Label()
        Me.tTimerAnimazione = New System.Windows.Forms.Timer(Me.components)
        Me.txtFidelityCardCreditoDopo = New System.Windows.Forms.TextBox()
        Me.lblCreditoDopoPagato = New System.Windows.Forms.Label()
        Me.txtFidelityCardCredito = New System.Windows.Forms.TextBox()
        Me.lblCreditoFidelityCard = New System.Windows.Forms.Label()
        Me.txtTotaleDaPagare = New System.Windows.Forms.TextBox()
        Me.lblDaPagare = New System.Windows.Forms.Label()
        Me.Guna2BorderlessForm1 = New Guna.UI2.WinForms.Guna2BorderlessForm(Me.components)
        Me.btnClose = New Guna.UI2.WinForms.Guna2Button()
        Me.lblPagamentoFidelity = New System.Windows.Forms.Label()
        Me.SuspendLayout
        '
        'lblScansionaCard
        '
        Me.lblScansionaCard.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblScansionaCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.lblScansionaCard.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblScansionaCard.Font = New System.Drawing.Font("Segoe UI", 16!, System.Drawing.FontStyle.Bold)
        Me.lblScansionaCard.ForeColor = System.Drawing.Color.White
        Me.lblScansionaCard.Location = New System.Drawing.Point(173, 845)
        Me.lblScansionaCard.Name = "lblScansionaCard"
        Me.lblScansionaCard.Size = New System.Drawing.Size(654, 58)
        Me.lblScansionaCard.TabIndex = 9
        Me.lblScansionaCard.Text = "SCANSIONA LA TUA FIDELITY CARD >>>"
        Me.lblScansionaCard.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCardNumber
        '
        Me.txtCardNumber.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtCardNumber.BackColor = System.Drawing.Color.White
        Me.txtCardNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCardNumber.Font = New System.Drawing.Font("Verdana", 24!, System.Drawing.FontStyle.Bold)
        Me.txtCardNumber.ForeColor = System.Drawing.Color.Black
        Me.txtCardNumber.Location = New System.Drawing.Point(173, 412)
        Me.txtCardNumber.MaxLength = 16
        Me.txtCardNumber.Name = "txtCardNumber"
        Me.txtCardNumber.Size = New System.Drawing.Size(654, 46)
        Me.txtCardNumber.TabIndex = 1
        Me.txtCardNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCardNumber
        '
        Me.lblCardNumber.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblCardNumber.Font = New System.Drawing.Font("Segoe UI Semibold", 16!, System.Drawing.FontStyle.Bold)
        Me.lblCardNumber.ForeColor = System.Drawing.Color.Black
        Me.lblCardNumber.Location = New System.Drawing.Point(173, 369)
        Me.lblCardNumber.Name = "lblCardNumber"
        Me.lblCardNumber.Size = New System.Drawing.Size(654, 40)
        Me.lblCardNumber.TabIndex = 0
        Me.lblCardNumber.Text = "NUMERO FIDELITY CARD"
        Me.lblCardNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tTimerAnimazione
        '
        Me.tTimerAnimazione.Interval = 500
        '
        'txtFidelityCardCreditoDopo
        '
        Me.txtFidelityCardCreditoDopo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtFidelityCardCreditoDopo.BackColor = System.Drawing.Color.White
        Me.txtFidelityCardCreditoDopo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFidelityCardCreditoDopo.Font = New System.Drawing.Font("Segoe UI", 20!, System.Drawing.FontStyle.Bold)
        Me.txtFidelityCardCreditoDopo.Location = New System.Drawing.Point(667, 526)
        Me.txtFidelityCardCreditoDopo.MaxLength = 25
        Me.txtFidelityCardCreditoDopo.Name = "txtFidelityCardCreditoDopo"
        Me.txtFidelityCardCreditoDopo.ReadOnly = true
        Me.txtFidelityCardCreditoDopo.Size = New System.Drawing.Size(160, 43)
        Me.txtFidelityCardCreditoDopo.TabIndex = 15
        Me.txtFidelityCardCreditoDopo.Text = "0,00"
        Me.txtFidelityCardCreditoDopo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCreditoDopoPagato
        '
        Me.lblCreditoDopoPagato.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblCreditoDopoPagato.BackColor = System.Drawing.Color.Transparent
        Me.lblCreditoDopoPagato.Font = New System.Drawing.Font("Segoe UI Semibold", 12!, System.Drawing.FontStyle.Bold)
        Me.lblCreditoDopoPagato.ForeColor = System.Drawing.Color.Black
        Me.lblCreditoDopoPagato.Location = New System.Drawing.Point(658, 498)
        Me.lblCreditoDopoPagato.Name = "lblCreditoDopoPagato"
        Me.lblCreditoDopoPagato.Size = New System.Drawing.Size(178, 25)
        Me.lblCreditoDopoPagato.TabIndex = 14
        Me.lblCreditoDopoPagato.Text = "Credito dopo pagato"
        Me.lblCreditoDopoPagato.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFidelityCardCredito
        '
        Me.txtFidelityCardCredito.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtFidelityCardCredito.BackColor = System.Drawing.Color.White
        Me.txtFidelityCardCredito.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFidelityCardCredito.Font = New System.Drawing.Font("Segoe UI", 20!, System.Drawing.FontStyle.Bold)
        Me.txtFidelityCardCredito.Location = New System.Drawing.Point(173, 526)
        Me.txtFidelityCardCredito.MaxLength = 25
        Me.txtFidelityCardCredito.Name = "txtFidelityCardCredito"
        Me.txtFidelityCardCredito.ReadOnly = true
        Me.txtFidelityCardCredito.Size = New System.Drawing.Size(160, 43)
        Me.txtFidelityCardCredito.TabIndex = 11
        Me.txtFidelityCardCredito.Text = "0,00"
        Me.txtFidelityCardCredito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCreditoFidelityCard
        '
        Me.lblCreditoFidelityCard.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblCreditoFidelityCard.BackColor = System.Drawing.Color.Transparent
        Me.lblCreditoFidelityCard.Font = New System.Drawing.Font("Segoe UI Semibold", 12!, System.Drawing.FontStyle.Bold)
        Me.lblCreditoFidelityCard.ForeColor = System.Drawing.Color.Black
        Me.lblCreditoFidelityCard.Location = New System.Drawing.Point(173, 498)
        Me.lblCreditoFidelityCard.Name = "lblCreditoFidelityCard"
        Me.lblCreditoFidelityCard.Size = New System.Drawing.Size(160, 25)
        Me.lblCreditoFidelityCard.TabIndex = 10
        Me.lblCreditoFidelityCard.Text = "Credito fidelity card"
        Me.lblCreditoFidelityCard.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTotaleDaPagare
        '
        Me.txtTotaleDaPagare.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtTotaleDaPagare.BackColor = System.Drawing.Color.White
        Me.txtTotaleDaPagare.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTotaleDaPagare.Font = New System.Drawing.Font("Segoe UI", 20!, System.Drawing.FontStyle.Bold)
        Me.txtTotaleDaPagare.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.txtTotaleDaPagare.Location = New System.Drawing.Point(423, 526)
        Me.txtTotaleDaPagare.MaxLength = 25
        Me.txtTotaleDaPagare.Name = "txtTotaleDaPagare"
        Me.txtTotaleDaPagare.ReadOnly = true
        Me.txtTotaleDaPagare.Size = New System.Drawing.Size(160, 43)
        Me.txtTotaleDaPagare.TabIndex = 13
        Me.txtTotaleDaPagare.Text = "0,00"
        Me.txtTotaleDaPagare.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDaPagare
        '
        Me.lblDaPagare.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblDaPagare.BackColor = System.Drawing.Color.Transparent
        Me.lblDaPagare.Font = New System.Drawing.Font("Segoe UI Semibold", 12!, System.Drawing.FontStyle.Bold)
        Me.lblDaPagare.ForeColor = System.Drawing.Color.Black
        Me.lblDaPagare.Location = New System.Drawing.Point(423, 498)
        Me.lblDaPagare.Name = "lblDaPagare"
        Me.lblDaPagare.Size = New System.Drawing.Size(160, 25)
        Me.lblDaPagare.TabIndex = 12
        Me.lblDaPagare.Text = "Totale da pagare"
        Me.lblDaPagare.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Guna2BorderlessForm1
        '
        Me.Guna2BorderlessForm1.AnimateWindow = true
        Me.Guna2BorderlessForm1.BorderRadius = 100
        Me.Guna2BorderlessForm1.ContainerControl = Me
        Me.Guna2BorderlessForm1.DockIndicatorTransparencyValue = 0.6R
        Me.Guna2BorderlessForm1.DragForm = false
        Me.Guna2BorderlessForm1.HasFormShadow = false
        Me.Guna2BorderlessForm1.TransparentWhileDrag = true
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnClose.Animated = true
        Me.btnClose.BorderRadius = 30
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.CustomizableEdges.TopLeft = false
        Me.btnClose.CustomizableEdges.TopRight = false
        Me.btnClose.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnClose.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnClose.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169,Byte),Integer), CType(CType(169,Byte),Integer), CType(CType(169,Byte),Integer))
        Me.btnClose.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141,Byte),Integer), CType(CType(141,Byte),Integer), CType(CType(141,Byte),Integer))
        Me.btnClose.FillColor = System.Drawing.Color.Gainsboro
        Me.btnClose.Font = New System.Drawing.Font("Segoe UI", 36!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"),System.Drawing.Image)
        Me.btnClose.ImageSize = New System.Drawing.Size(32, 32)
        Me.btnClose.Location = New System.Drawing.Point(422, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(165, 80)
        Me.btnClose.TabIndex = 41
        '
        'lblPagamentoFidelity
        '
        Me.lblPagamentoFidelity.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblPagamentoFidelity.BackColor = System.Drawing.Color.Transparent
        Me.lblPagamentoFidelity.Font = New System.Drawing.Font("Segoe UI Semibold", 22!, System.Drawing.FontStyle.Bold)
        Me.lblPagamentoFidelity.ForeColor = System.Drawing.Color.Black
        Me.lblPagamentoFidelity.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPagamentoFidelity.Location = New System.Drawing.Point(12, 294)
        Me.lblPagamentoFidelity.Name = "lblPagamentoFidelity"
        Me.lblPagamentoFidelity.Size = New System.Drawing.Size(971, 51)
        Me.lblPagamentoFidelity.TabIndex = 42
        Me.lblPagamentoFidelity.Text = "PAGAMENTO CON FIDELITY CARD"
        Me.lblPagamentoFidelity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmKPayFidelityCard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8!, 16!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(995, 1000)
        Me.ControlBox = false
        Me.Controls.Add(Me.lblPagamentoFidelity)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtFidelityCardCreditoDopo)
        Me.Controls.Add(Me.lblCreditoDopoPagato)
        Me.Controls.Add(Me.txtFidelityCardCredito)
        Me.Controls.Add(Me.lblCreditoFidelityCard)
        Me.Controls.Add(Me.txtTotaleDaPagare)
        Me.Controls.Add(Me.lblDaPagare)
        Me.Controls.Add(Me.lblCardNumber)
        Me.Controls.Add(Me.txtCardNumber)
        Me.Controls.Add(Me.lblScansionaCard)
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = false
        Me.MinimumSize = New System.Drawing.Size(680, 335)
        Me.Name = "frmKPayFidelityCard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TopMost = true
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents lblScansionaCard As Label
    Friend WithEvents txtCardNumber As TextBox
    Friend WithEvents lblCardNumber As Label
    Friend WithEvents tTimerAnimazione As Timer
    Friend WithEvents txtFidelityCardCreditoDopo As TextBox
    Friend WithEvents lblCreditoDopoPagato As Label
    Friend WithEvents txtFidelityCardCredito As TextBox
    Friend WithEvents lblCreditoFidelityCard As Label
    Friend WithEvents txtTotaleDaPagare As TextBox
    Friend WithEvents lblDaPagare As Label
    Friend WithEvents Guna2BorderlessForm1 As Guna.UI2.WinForms.Guna2BorderlessForm
    Friend WithEvents btnClose As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents lblPagamentoFidelity As Label
End Class
