<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCategorieV2
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.picImage = New System.Windows.Forms.PictureBox()
        Me.lblCategoria = New Guna.UI2.WinForms.Guna2Chip()
        Me.pnlControl = New Guna.UI2.WinForms.Guna2Panel()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'picImage
        '
        Me.picImage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.picImage.BackColor = System.Drawing.Color.Transparent
        Me.picImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picImage.Location = New System.Drawing.Point(7, 3)
        Me.picImage.Margin = New System.Windows.Forms.Padding(0)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(48, 94)
        Me.picImage.TabIndex = 9
        Me.picImage.TabStop = False
        '
        'lblCategoria
        '
        Me.lblCategoria.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCategoria.AutoRoundedCorners = True
        Me.lblCategoria.BackColor = System.Drawing.Color.Transparent
        Me.lblCategoria.BorderColor = System.Drawing.Color.Transparent
        Me.lblCategoria.BorderRadius = 46
        Me.lblCategoria.FillColor = System.Drawing.Color.Transparent
        Me.lblCategoria.Font = New System.Drawing.Font("Cooper Black", 12.25!)
        Me.lblCategoria.ForeColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.lblCategoria.IsClosable = False
        Me.lblCategoria.Location = New System.Drawing.Point(56, 3)
        Me.lblCategoria.Name = "lblCategoria"
        Me.lblCategoria.Size = New System.Drawing.Size(140, 94)
        Me.lblCategoria.TabIndex = 12
        Me.lblCategoria.Text = "PRODOTTO"
        Me.lblCategoria.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'pnlControl
        '
        Me.pnlControl.BackColor = System.Drawing.Color.Transparent
        Me.pnlControl.BorderRadius = 14
        Me.pnlControl.Controls.Add(Me.lblCategoria)
        Me.pnlControl.Controls.Add(Me.picImage)
        Me.pnlControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlControl.FillColor = System.Drawing.Color.White
        Me.pnlControl.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me.pnlControl.Location = New System.Drawing.Point(0, 0)
        Me.pnlControl.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlControl.Name = "pnlControl"
        Me.pnlControl.Size = New System.Drawing.Size(200, 100)
        Me.pnlControl.TabIndex = 13
        '
        'ucCategorieV2
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlControl)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Name = "ucCategorieV2"
        Me.Size = New System.Drawing.Size(200, 100)
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picImage As PictureBox
    Friend WithEvents lblCategoria As Guna.UI2.WinForms.Guna2Chip
    Friend WithEvents pnlControl As Guna.UI2.WinForms.Guna2Panel
End Class
