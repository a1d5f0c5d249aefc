<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKHome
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKHome))
        Me.lblFuoriServizio = New System.Windows.Forms.Label()
        Me.lblVersione = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblRalveRix = New System.Windows.Forms.Label()
        Me.txtBarcode = New System.Windows.Forms.TextBox()
        Me.lblExit = New System.Windows.Forms.Label()
        Me.tTimerUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.tTimerBanner = New System.Windows.Forms.Timer(Me.components)
        Me.tTimerBarcode = New System.Windows.Forms.Timer(Me.components)
        Me.tTimerLogOut = New System.Windows.Forms.Timer(Me.components)
        Me.btnStart = New Guna.UI2.WinForms.Guna2Button()
        Me.btnLanguageIT = New Guna.UI2.WinForms.Guna2Button()
        Me.btnLanguageEN = New Guna.UI2.WinForms.Guna2Button()
        Me.btnLanguageFR = New Guna.UI2.WinForms.Guna2Button()
        Me.btnLanguageDE = New Guna.UI2.WinForms.Guna2Button()
        Me.btnLanguageES = New Guna.UI2.WinForms.Guna2Button()
        Me.tTimerLoad = New System.Windows.Forms.Timer(Me.components)
        Me.btnAccessibilità = New Guna.UI2.WinForms.Guna2Button()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblFuoriServizio
        '
        Me.lblFuoriServizio.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFuoriServizio.Font = New System.Drawing.Font("Segoe UI", 52.0!, System.Drawing.FontStyle.Bold)
        Me.lblFuoriServizio.ForeColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.lblFuoriServizio.Location = New System.Drawing.Point(36, 794)
        Me.lblFuoriServizio.Margin = New System.Windows.Forms.Padding(0)
        Me.lblFuoriServizio.Name = "lblFuoriServizio"
        Me.lblFuoriServizio.Size = New System.Drawing.Size(1006, 200)
        Me.lblFuoriServizio.TabIndex = 12
        Me.lblFuoriServizio.Text = "CASSA FUORI " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "SERVIZIO"
        Me.lblFuoriServizio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblFuoriServizio.Visible = False
        '
        'lblVersione
        '
        Me.lblVersione.BackColor = System.Drawing.Color.Transparent
        Me.lblVersione.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblVersione.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblVersione.ForeColor = System.Drawing.Color.White
        Me.lblVersione.Location = New System.Drawing.Point(942, 0)
        Me.lblVersione.Name = "lblVersione"
        Me.lblVersione.Size = New System.Drawing.Size(138, 55)
        Me.lblVersione.TabIndex = 13
        Me.lblVersione.Text = "Ver. 1.0.0.1"
        Me.lblVersione.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.Color.Transparent
        Me.pnlBottom.Controls.Add(Me.lblRalveRix)
        Me.pnlBottom.Controls.Add(Me.txtBarcode)
        Me.pnlBottom.Controls.Add(Me.lblExit)
        Me.pnlBottom.Controls.Add(Me.lblVersione)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 1846)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(1080, 55)
        Me.pnlBottom.TabIndex = 14
        '
        'lblRalveRix
        '
        Me.lblRalveRix.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblRalveRix.BackColor = System.Drawing.Color.Transparent
        Me.lblRalveRix.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRalveRix.ForeColor = System.Drawing.Color.White
        Me.lblRalveRix.Location = New System.Drawing.Point(469, 10)
        Me.lblRalveRix.Name = "lblRalveRix"
        Me.lblRalveRix.Size = New System.Drawing.Size(174, 35)
        Me.lblRalveRix.TabIndex = 36
        Me.lblRalveRix.Text = "RalveRix.Cloud "
        Me.lblRalveRix.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBarcode
        '
        Me.txtBarcode.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtBarcode.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtBarcode.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBarcode.Location = New System.Drawing.Point(146, 23)
        Me.txtBarcode.Name = "txtBarcode"
        Me.txtBarcode.Size = New System.Drawing.Size(799, 20)
        Me.txtBarcode.TabIndex = 0
        Me.txtBarcode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblExit
        '
        Me.lblExit.BackColor = System.Drawing.Color.Transparent
        Me.lblExit.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblExit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExit.ForeColor = System.Drawing.Color.Silver
        Me.lblExit.Location = New System.Drawing.Point(0, 0)
        Me.lblExit.Name = "lblExit"
        Me.lblExit.Size = New System.Drawing.Size(138, 55)
        Me.lblExit.TabIndex = 14
        Me.lblExit.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'tTimerUpdate
        '
        Me.tTimerUpdate.Enabled = True
        Me.tTimerUpdate.Interval = 250
        '
        'tTimerBanner
        '
        Me.tTimerBanner.Enabled = True
        Me.tTimerBanner.Interval = 5500
        '
        'tTimerBarcode
        '
        Me.tTimerBarcode.Enabled = True
        Me.tTimerBarcode.Interval = 1000
        '
        'tTimerLogOut
        '
        Me.tTimerLogOut.Enabled = True
        Me.tTimerLogOut.Interval = 2500
        '
        'btnStart
        '
        Me.btnStart.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnStart.Animated = True
        Me.btnStart.BackColor = System.Drawing.Color.Transparent
        Me.btnStart.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnStart.BorderRadius = 40
        Me.btnStart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStart.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnStart.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnStart.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnStart.FillColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.btnStart.Font = New System.Drawing.Font("Segoe UI", 34.0!, System.Drawing.FontStyle.Bold)
        Me.btnStart.ForeColor = System.Drawing.Color.White
        Me.btnStart.Image = CType(resources.GetObject("btnStart.Image"), System.Drawing.Image)
        Me.btnStart.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnStart.ImageOffset = New System.Drawing.Point(35, 8)
        Me.btnStart.ImageSize = New System.Drawing.Size(100, 100)
        Me.btnStart.Location = New System.Drawing.Point(150, 1519)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Padding = New System.Windows.Forms.Padding(105, 0, 0, 0)
        Me.btnStart.Size = New System.Drawing.Size(780, 168)
        Me.btnStart.TabIndex = 33
        Me.btnStart.Text = "TOCCA PER ORDINARE"
        '
        'btnLanguageIT
        '
        Me.btnLanguageIT.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnLanguageIT.BackColor = System.Drawing.Color.Transparent
        Me.btnLanguageIT.BorderColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.btnLanguageIT.BorderThickness = 3
        Me.btnLanguageIT.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnLanguageIT.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnLanguageIT.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnLanguageIT.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnLanguageIT.FillColor = System.Drawing.Color.Transparent
        Me.btnLanguageIT.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnLanguageIT.ForeColor = System.Drawing.Color.White
        Me.btnLanguageIT.Image = CType(resources.GetObject("btnLanguageIT.Image"), System.Drawing.Image)
        Me.btnLanguageIT.ImageSize = New System.Drawing.Size(55, 55)
        Me.btnLanguageIT.Location = New System.Drawing.Point(308, 1754)
        Me.btnLanguageIT.Name = "btnLanguageIT"
        Me.btnLanguageIT.Size = New System.Drawing.Size(80, 80)
        Me.btnLanguageIT.TabIndex = 34
        '
        'btnLanguageEN
        '
        Me.btnLanguageEN.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnLanguageEN.BackColor = System.Drawing.Color.Transparent
        Me.btnLanguageEN.BorderColor = System.Drawing.Color.Transparent
        Me.btnLanguageEN.BorderThickness = 3
        Me.btnLanguageEN.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnLanguageEN.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnLanguageEN.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnLanguageEN.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnLanguageEN.FillColor = System.Drawing.Color.Transparent
        Me.btnLanguageEN.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnLanguageEN.ForeColor = System.Drawing.Color.Transparent
        Me.btnLanguageEN.Image = CType(resources.GetObject("btnLanguageEN.Image"), System.Drawing.Image)
        Me.btnLanguageEN.ImageSize = New System.Drawing.Size(55, 55)
        Me.btnLanguageEN.Location = New System.Drawing.Point(414, 1754)
        Me.btnLanguageEN.Name = "btnLanguageEN"
        Me.btnLanguageEN.Size = New System.Drawing.Size(80, 80)
        Me.btnLanguageEN.TabIndex = 34
        '
        'btnLanguageFR
        '
        Me.btnLanguageFR.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnLanguageFR.BackColor = System.Drawing.Color.Transparent
        Me.btnLanguageFR.BorderColor = System.Drawing.Color.Transparent
        Me.btnLanguageFR.BorderThickness = 3
        Me.btnLanguageFR.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnLanguageFR.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnLanguageFR.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnLanguageFR.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnLanguageFR.FillColor = System.Drawing.Color.Transparent
        Me.btnLanguageFR.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnLanguageFR.ForeColor = System.Drawing.Color.Transparent
        Me.btnLanguageFR.Image = CType(resources.GetObject("btnLanguageFR.Image"), System.Drawing.Image)
        Me.btnLanguageFR.ImageSize = New System.Drawing.Size(55, 55)
        Me.btnLanguageFR.Location = New System.Drawing.Point(520, 1754)
        Me.btnLanguageFR.Name = "btnLanguageFR"
        Me.btnLanguageFR.Size = New System.Drawing.Size(80, 80)
        Me.btnLanguageFR.TabIndex = 34
        '
        'btnLanguageDE
        '
        Me.btnLanguageDE.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnLanguageDE.BackColor = System.Drawing.Color.Transparent
        Me.btnLanguageDE.BorderColor = System.Drawing.Color.Transparent
        Me.btnLanguageDE.BorderThickness = 3
        Me.btnLanguageDE.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnLanguageDE.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnLanguageDE.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnLanguageDE.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnLanguageDE.FillColor = System.Drawing.Color.Transparent
        Me.btnLanguageDE.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnLanguageDE.ForeColor = System.Drawing.Color.Transparent
        Me.btnLanguageDE.Image = CType(resources.GetObject("btnLanguageDE.Image"), System.Drawing.Image)
        Me.btnLanguageDE.ImageSize = New System.Drawing.Size(55, 55)
        Me.btnLanguageDE.Location = New System.Drawing.Point(626, 1754)
        Me.btnLanguageDE.Name = "btnLanguageDE"
        Me.btnLanguageDE.Size = New System.Drawing.Size(80, 80)
        Me.btnLanguageDE.TabIndex = 34
        '
        'btnLanguageES
        '
        Me.btnLanguageES.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnLanguageES.BackColor = System.Drawing.Color.Transparent
        Me.btnLanguageES.BorderColor = System.Drawing.Color.Transparent
        Me.btnLanguageES.BorderThickness = 3
        Me.btnLanguageES.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnLanguageES.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnLanguageES.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnLanguageES.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnLanguageES.FillColor = System.Drawing.Color.Transparent
        Me.btnLanguageES.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnLanguageES.ForeColor = System.Drawing.Color.Transparent
        Me.btnLanguageES.Image = CType(resources.GetObject("btnLanguageES.Image"), System.Drawing.Image)
        Me.btnLanguageES.ImageSize = New System.Drawing.Size(55, 55)
        Me.btnLanguageES.Location = New System.Drawing.Point(732, 1754)
        Me.btnLanguageES.Name = "btnLanguageES"
        Me.btnLanguageES.Size = New System.Drawing.Size(80, 80)
        Me.btnLanguageES.TabIndex = 34
        '
        'tTimerLoad
        '
        Me.tTimerLoad.Interval = 5000
        '
        'btnAccessibilità
        '
        Me.btnAccessibilità.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAccessibilità.Animated = True
        Me.btnAccessibilità.BackColor = System.Drawing.Color.Transparent
        Me.btnAccessibilità.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnAccessibilità.BorderRadius = 30
        Me.btnAccessibilità.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAccessibilità.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnAccessibilità.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnAccessibilità.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnAccessibilità.FillColor = System.Drawing.Color.RoyalBlue
        Me.btnAccessibilità.Font = New System.Drawing.Font("Segoe UI", 34.0!, System.Drawing.FontStyle.Bold)
        Me.btnAccessibilità.ForeColor = System.Drawing.Color.White
        Me.btnAccessibilità.Image = CType(resources.GetObject("btnAccessibilità.Image"), System.Drawing.Image)
        Me.btnAccessibilità.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnAccessibilità.ImageSize = New System.Drawing.Size(62, 62)
        Me.btnAccessibilità.Location = New System.Drawing.Point(19, 1754)
        Me.btnAccessibilità.Margin = New System.Windows.Forms.Padding(0)
        Me.btnAccessibilità.Name = "btnAccessibilità"
        Me.btnAccessibilità.Size = New System.Drawing.Size(80, 80)
        Me.btnAccessibilità.TabIndex = 35
        Me.btnAccessibilità.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.btnAccessibilità.Visible = False
        '
        'frmKHome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ClientSize = New System.Drawing.Size(1080, 1901)
        Me.Controls.Add(Me.btnAccessibilità)
        Me.Controls.Add(Me.btnLanguageES)
        Me.Controls.Add(Me.btnLanguageDE)
        Me.Controls.Add(Me.btnLanguageFR)
        Me.Controls.Add(Me.btnLanguageEN)
        Me.Controls.Add(Me.btnLanguageIT)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.lblFuoriServizio)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmKHome"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblFuoriServizio As Label
    Friend WithEvents lblVersione As Label
    Friend WithEvents pnlBottom As Panel
    Friend WithEvents lblExit As Label
    Friend WithEvents tTimerUpdate As Timer
    Friend WithEvents txtBarcode As TextBox
    Friend WithEvents tTimerBanner As Timer
    Friend WithEvents tTimerBarcode As Timer
    Friend WithEvents tTimerLogOut As Timer
    Friend WithEvents btnStart As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnLanguageIT As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnLanguageEN As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnLanguageFR As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnLanguageDE As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnLanguageES As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents lblRalveRix As Label
    Friend WithEvents tTimerLoad As Timer
    Friend WithEvents btnAccessibilità As Guna.UI2.WinForms.Guna2Button
End Class
