<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKFidelityCard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKFidelityCard))
        Me.tTimer = New System.Windows.Forms.Timer(Me.components)
        Me.lblCardCredit = New System.Windows.Forms.Label()
        Me.lblCardName = New System.Windows.Forms.Label()
        Me.lblCardNumber = New System.Windows.Forms.Label()
        Me.pnBottom = New System.Windows.Forms.Panel()
        Me.Guna2BorderlessForm1 = New Guna.UI2.WinForms.Guna2BorderlessForm(Me.components)
        Me.pnBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'tTimer
        '
        Me.tTimer.Enabled = True
        Me.tTimer.Interval = 3000
        '
        'lblCardCredit
        '
        Me.lblCardCredit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCardCredit.BackColor = System.Drawing.Color.Transparent
        Me.lblCardCredit.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Bold)
        Me.lblCardCredit.ForeColor = System.Drawing.Color.Black
        Me.lblCardCredit.Location = New System.Drawing.Point(12, 138)
        Me.lblCardCredit.Name = "lblCardCredit"
        Me.lblCardCredit.Size = New System.Drawing.Size(576, 83)
        Me.lblCardCredit.TabIndex = 1
        Me.lblCardCredit.Text = "€ 0,00"
        Me.lblCardCredit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCardName
        '
        Me.lblCardName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCardName.BackColor = System.Drawing.Color.Transparent
        Me.lblCardName.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Bold)
        Me.lblCardName.ForeColor = System.Drawing.Color.Black
        Me.lblCardName.Location = New System.Drawing.Point(12, 50)
        Me.lblCardName.Name = "lblCardName"
        Me.lblCardName.Size = New System.Drawing.Size(576, 57)
        Me.lblCardName.TabIndex = 1
        Me.lblCardName.Text = "INTESTATARIO"
        Me.lblCardName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCardNumber
        '
        Me.lblCardNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCardNumber.BackColor = System.Drawing.Color.Transparent
        Me.lblCardNumber.Font = New System.Drawing.Font("Segoe UI", 22.0!, System.Drawing.FontStyle.Bold)
        Me.lblCardNumber.ForeColor = System.Drawing.Color.White
        Me.lblCardNumber.Location = New System.Drawing.Point(18, 2)
        Me.lblCardNumber.Name = "lblCardNumber"
        Me.lblCardNumber.Size = New System.Drawing.Size(570, 51)
        Me.lblCardNumber.TabIndex = 1
        Me.lblCardNumber.Text = "0000000000000"
        Me.lblCardNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnBottom
        '
        Me.pnBottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.pnBottom.Controls.Add(Me.lblCardNumber)
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(0, 340)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.Size = New System.Drawing.Size(600, 60)
        Me.pnBottom.TabIndex = 2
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
        'frmKFidelityCard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(600, 400)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnBottom)
        Me.Controls.Add(Me.lblCardName)
        Me.Controls.Add(Me.lblCardCredit)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKFidelityCard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.pnBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tTimer As System.Windows.Forms.Timer
    Friend WithEvents lblCardCredit As Label
    Friend WithEvents lblCardName As Label
    Friend WithEvents lblCardNumber As Label
    Friend WithEvents pnBottom As Panel
    Friend WithEvents Guna2BorderlessForm1 As Guna.UI2.WinForms.Guna2BorderlessForm
End Class
