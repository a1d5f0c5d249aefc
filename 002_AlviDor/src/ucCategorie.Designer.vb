<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucCategorie
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCategorie))
        Me.picImage = New System.Windows.Forms.PictureBox()
        Me.picSelection = New System.Windows.Forms.PictureBox()
        Me.lblCategoria = New Guna.UI2.WinForms.Guna2Chip()
        Me.pnlControl = New Guna.UI2.WinForms.Guna2Panel()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'picImage
        '
        Me.picImage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picImage.BackColor = System.Drawing.Color.Transparent
        Me.picImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picImage.Location = New System.Drawing.Point(28, 21)
        Me.picImage.Margin = New System.Windows.Forms.Padding(0)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(166, 173)
        Me.picImage.TabIndex = 9
        Me.picImage.TabStop = False
        '
        'picSelection
        '
        Me.picSelection.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picSelection.BackColor = System.Drawing.Color.Transparent
        Me.picSelection.BackgroundImage = CType(resources.GetObject("picSelection.BackgroundImage"), System.Drawing.Image)
        Me.picSelection.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picSelection.Location = New System.Drawing.Point(197, 109)
        Me.picSelection.Name = "picSelection"
        Me.picSelection.Size = New System.Drawing.Size(16, 16)
        Me.picSelection.TabIndex = 11
        Me.picSelection.TabStop = False
        Me.picSelection.Visible = False
        '
        'lblCategoria
        '
        Me.lblCategoria.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCategoria.AutoRoundedCorners = True
        Me.lblCategoria.BackColor = System.Drawing.Color.Transparent
        Me.lblCategoria.BorderColor = System.Drawing.Color.Transparent
        Me.lblCategoria.BorderRadius = 25
        Me.lblCategoria.FillColor = System.Drawing.Color.Transparent
        Me.lblCategoria.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblCategoria.ForeColor = System.Drawing.Color.Black
        Me.lblCategoria.IsClosable = False
        Me.lblCategoria.Location = New System.Drawing.Point(13, 205)
        Me.lblCategoria.Name = "lblCategoria"
        Me.lblCategoria.Size = New System.Drawing.Size(195, 52)
        Me.lblCategoria.TabIndex = 12
        Me.lblCategoria.Text = "PRODOTTO"
        '
        'pnlControl
        '
        Me.pnlControl.BackColor = System.Drawing.Color.Transparent
        Me.pnlControl.BorderRadius = 30
        Me.pnlControl.Controls.Add(Me.picSelection)
        Me.pnlControl.Controls.Add(Me.lblCategoria)
        Me.pnlControl.Controls.Add(Me.picImage)
        Me.pnlControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlControl.FillColor = System.Drawing.Color.White
        Me.pnlControl.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me.pnlControl.Location = New System.Drawing.Point(0, 0)
        Me.pnlControl.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlControl.Name = "pnlControl"
        Me.pnlControl.Size = New System.Drawing.Size(220, 260)
        Me.pnlControl.TabIndex = 13
        '
        'ucCategorie
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlControl)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Name = "ucCategorie"
        Me.Size = New System.Drawing.Size(220, 260)
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSelection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picImage As PictureBox
    Friend WithEvents picSelection As PictureBox
    Friend WithEvents lblCategoria As Guna.UI2.WinForms.Guna2Chip
    Friend WithEvents pnlControl As Guna.UI2.WinForms.Guna2Panel
End Class
