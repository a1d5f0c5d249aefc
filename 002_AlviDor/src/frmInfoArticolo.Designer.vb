<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfoArticolo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInfoArticolo))
        Me.lblText = New System.Windows.Forms.Label()
        Me.pnlTitolo = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.tTimer = New System.Windows.Forms.Timer(Me.components)
        Me.btnOK = New Guna.UI2.WinForms.Guna2Button()
        Me.Guna2BorderlessForm1 = New Guna.UI2.WinForms.Guna2BorderlessForm(Me.components)
        Me.pnlTitolo.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblText
        '
        Me.lblText.BackColor = System.Drawing.Color.Transparent
        Me.lblText.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText.ForeColor = System.Drawing.Color.Black
        Me.lblText.Location = New System.Drawing.Point(12, 54)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(376, 234)
        Me.lblText.TabIndex = 2
        Me.lblText.Text = "lblTitle"
        '
        'pnlTitolo
        '
        Me.pnlTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.pnlTitolo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlTitolo.Controls.Add(Me.lblTitle)
        Me.pnlTitolo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitolo.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitolo.Name = "pnlTitolo"
        Me.pnlTitolo.Size = New System.Drawing.Size(400, 45)
        Me.pnlTitolo.TabIndex = 1
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(400, 45)
        Me.lblTitle.TabIndex = 26
        Me.lblTitle.Text = "RALVERIX - KIOSK"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tTimer
        '
        Me.tTimer.Interval = 2500
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.Animated = True
        Me.btnOK.BackColor = System.Drawing.Color.Transparent
        Me.btnOK.BorderRadius = 12
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOK.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnOK.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnOK.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnOK.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnOK.FillColor = System.Drawing.Color.LightSlateGray
        Me.btnOK.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(107, 303)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.ShadowDecoration.BorderRadius = 20
        Me.btnOK.ShadowDecoration.Color = System.Drawing.Color.Silver
        Me.btnOK.ShadowDecoration.Depth = 50
        Me.btnOK.ShadowDecoration.Enabled = True
        Me.btnOK.ShadowDecoration.Shadow = New System.Windows.Forms.Padding(0, 0, 6, 6)
        Me.btnOK.Size = New System.Drawing.Size(180, 50)
        Me.btnOK.TabIndex = 31
        Me.btnOK.Text = "&CHIUDI"
        '
        'Guna2BorderlessForm1
        '
        Me.Guna2BorderlessForm1.AnimateWindow = True
        Me.Guna2BorderlessForm1.BorderRadius = 20
        Me.Guna2BorderlessForm1.ContainerControl = Me
        Me.Guna2BorderlessForm1.DockForm = False
        Me.Guna2BorderlessForm1.DockIndicatorColor = System.Drawing.Color.Empty
        Me.Guna2BorderlessForm1.DockIndicatorTransparencyValue = 0.6R
        Me.Guna2BorderlessForm1.ResizeForm = False
        Me.Guna2BorderlessForm1.TransparentWhileDrag = True
        '
        'frmInfoArticolo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(400, 367)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlTitolo)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.btnOK)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 280)
        Me.Name = "frmInfoArticolo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.pnlTitolo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents pnlTitolo As System.Windows.Forms.Panel
    Friend WithEvents tTimer As System.Windows.Forms.Timer
    Friend WithEvents lblTitle As Label
    Friend WithEvents btnOK As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents Guna2BorderlessForm1 As Guna.UI2.WinForms.Guna2BorderlessForm
End Class
