<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHomeScelta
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHomeScelta))
        Me.btnBack = New System.Windows.Forms.Label()
        Me.btnMangiaQui = New Guna.UI2.WinForms.Guna2Button()
        Me.btnPortaVia = New Guna.UI2.WinForms.Guna2Button()
        Me.SuspendLayout()
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.BackColor = System.Drawing.Color.Transparent
        Me.btnBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBack.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.ForeColor = System.Drawing.Color.White
        Me.btnBack.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBack.Location = New System.Drawing.Point(12, 1846)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(1056, 50)
        Me.btnBack.TabIndex = 31
        Me.btnBack.Text = "&Torna Indietro"
        Me.btnBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnMangiaQui
        '
        Me.btnMangiaQui.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnMangiaQui.Animated = True
        Me.btnMangiaQui.BackColor = System.Drawing.Color.Transparent
        Me.btnMangiaQui.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnMangiaQui.BorderColor = System.Drawing.Color.Gold
        Me.btnMangiaQui.BorderRadius = 40
        Me.btnMangiaQui.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMangiaQui.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnMangiaQui.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnMangiaQui.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnMangiaQui.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnMangiaQui.FillColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnMangiaQui.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Bold)
        Me.btnMangiaQui.ForeColor = System.Drawing.Color.White
        Me.btnMangiaQui.Image = CType(resources.GetObject("btnMangiaQui.Image"), System.Drawing.Image)
        Me.btnMangiaQui.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnMangiaQui.ImageOffset = New System.Drawing.Point(90, -20)
        Me.btnMangiaQui.ImageSize = New System.Drawing.Size(96, 96)
        Me.btnMangiaQui.Location = New System.Drawing.Point(218, 838)
        Me.btnMangiaQui.Name = "btnMangiaQui"
        Me.btnMangiaQui.Padding = New System.Windows.Forms.Padding(0, 150, 0, 0)
        Me.btnMangiaQui.Size = New System.Drawing.Size(298, 258)
        Me.btnMangiaQui.TabIndex = 32
        Me.btnMangiaQui.Text = "MANGIO QUI"
        '
        'btnPortaVia
        '
        Me.btnPortaVia.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnPortaVia.Animated = True
        Me.btnPortaVia.BackColor = System.Drawing.Color.Transparent
        Me.btnPortaVia.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnPortaVia.BorderRadius = 40
        Me.btnPortaVia.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPortaVia.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnPortaVia.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnPortaVia.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnPortaVia.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnPortaVia.FillColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnPortaVia.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Bold)
        Me.btnPortaVia.ForeColor = System.Drawing.Color.White
        Me.btnPortaVia.Image = CType(resources.GetObject("btnPortaVia.Image"), System.Drawing.Image)
        Me.btnPortaVia.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnPortaVia.ImageOffset = New System.Drawing.Point(90, -20)
        Me.btnPortaVia.ImageSize = New System.Drawing.Size(96, 96)
        Me.btnPortaVia.Location = New System.Drawing.Point(570, 838)
        Me.btnPortaVia.Name = "btnPortaVia"
        Me.btnPortaVia.Padding = New System.Windows.Forms.Padding(0, 150, 0, 0)
        Me.btnPortaVia.Size = New System.Drawing.Size(298, 258)
        Me.btnPortaVia.TabIndex = 32
        Me.btnPortaVia.Text = "PORTO VIA"
        '
        'frmHomeScelta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ClientSize = New System.Drawing.Size(1080, 1920)
        Me.Controls.Add(Me.btnPortaVia)
        Me.Controls.Add(Me.btnMangiaQui)
        Me.Controls.Add(Me.btnBack)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmHomeScelta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "186; 20; 26"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnBack As System.Windows.Forms.Label
    Friend WithEvents btnMangiaQui As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnPortaVia As Guna.UI2.WinForms.Guna2Button
End Class
