<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKMenuArticoli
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKMenuArticoli))
        Me.btnConferma = New Guna.UI2.WinForms.Guna2Button()
        Me.lblMenuGruppo = New System.Windows.Forms.Label()
        Me.lblPrezzo = New Guna.UI2.WinForms.Guna2Chip()
        Me.lblMenuScelta = New System.Windows.Forms.Label()
        Me.btnClose = New Guna.UI2.WinForms.Guna2Button()
        Me.Guna2BorderlessForm1 = New Guna.UI2.WinForms.Guna2BorderlessForm(Me.components)
        Me.tTimer = New System.Windows.Forms.Timer(Me.components)
        Me.flPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'btnConferma
        '
        Me.btnConferma.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnConferma.Animated = True
        Me.btnConferma.BorderRadius = 14
        Me.btnConferma.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnConferma.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnConferma.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnConferma.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnConferma.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnConferma.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnConferma.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnConferma.ForeColor = System.Drawing.Color.White
        Me.btnConferma.Location = New System.Drawing.Point(321, 969)
        Me.btnConferma.Name = "btnConferma"
        Me.btnConferma.Size = New System.Drawing.Size(440, 80)
        Me.btnConferma.TabIndex = 28
        Me.btnConferma.Text = "&CONFERMA SCELTE"
        '
        'lblMenuGruppo
        '
        Me.lblMenuGruppo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMenuGruppo.BackColor = System.Drawing.Color.Transparent
        Me.lblMenuGruppo.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMenuGruppo.ForeColor = System.Drawing.Color.Black
        Me.lblMenuGruppo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMenuGruppo.Location = New System.Drawing.Point(2, 71)
        Me.lblMenuGruppo.Name = "lblMenuGruppo"
        Me.lblMenuGruppo.Size = New System.Drawing.Size(1056, 50)
        Me.lblMenuGruppo.TabIndex = 26
        Me.lblMenuGruppo.Text = "SCELTE GRUPPO MENU"
        Me.lblMenuGruppo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMenuGruppo.Visible = False
        '
        'lblPrezzo
        '
        Me.lblPrezzo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblPrezzo.AutoRoundedCorners = True
        Me.lblPrezzo.BackColor = System.Drawing.Color.Transparent
        Me.lblPrezzo.BorderColor = System.Drawing.Color.Empty
        Me.lblPrezzo.BorderRadius = 27
        Me.lblPrezzo.FillColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.lblPrezzo.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold)
        Me.lblPrezzo.ForeColor = System.Drawing.Color.White
        Me.lblPrezzo.IsClosable = False
        Me.lblPrezzo.Location = New System.Drawing.Point(150, 1432)
        Me.lblPrezzo.Name = "lblPrezzo"
        Me.lblPrezzo.Size = New System.Drawing.Size(165, 56)
        Me.lblPrezzo.TabIndex = 37
        Me.lblPrezzo.Text = "€ 0,00"
        Me.lblPrezzo.Visible = False
        '
        'lblMenuScelta
        '
        Me.lblMenuScelta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMenuScelta.BackColor = System.Drawing.Color.Transparent
        Me.lblMenuScelta.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMenuScelta.ForeColor = System.Drawing.Color.Black
        Me.lblMenuScelta.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMenuScelta.Location = New System.Drawing.Point(2, 121)
        Me.lblMenuScelta.Name = "lblMenuScelta"
        Me.lblMenuScelta.Size = New System.Drawing.Size(1056, 50)
        Me.lblMenuScelta.TabIndex = 26
        Me.lblMenuScelta.Text = "ESEGUI LA SCELTA PER COMPORRE IL TUO MENU'"
        Me.lblMenuScelta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.btnClose.Location = New System.Drawing.Point(453, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(165, 64)
        Me.btnClose.TabIndex = 42
        '
        'Guna2BorderlessForm1
        '
        Me.Guna2BorderlessForm1.AnimateWindow = True
        Me.Guna2BorderlessForm1.BorderRadius = 150
        Me.Guna2BorderlessForm1.ContainerControl = Me
        Me.Guna2BorderlessForm1.DockForm = False
        Me.Guna2BorderlessForm1.DockIndicatorTransparencyValue = 0.6R
        Me.Guna2BorderlessForm1.DragForm = False
        Me.Guna2BorderlessForm1.HasFormShadow = False
        Me.Guna2BorderlessForm1.ResizeForm = False
        Me.Guna2BorderlessForm1.TransparentWhileDrag = True
        '
        'tTimer
        '
        Me.tTimer.Enabled = True
        Me.tTimer.Interval = 250
        '
        'flPanel
        '
        Me.flPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flPanel.AutoScroll = True
        Me.flPanel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.flPanel.Location = New System.Drawing.Point(20, 172)
        Me.flPanel.Name = "flPanel"
        Me.flPanel.Size = New System.Drawing.Size(1038, 772)
        Me.flPanel.TabIndex = 36
        '
        'frmKMenuArticoli
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1080, 1070)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMenuGruppo)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblPrezzo)
        Me.Controls.Add(Me.lblMenuScelta)
        Me.Controls.Add(Me.flPanel)
        Me.Controls.Add(Me.btnConferma)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKMenuArticoli"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnConferma As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents lblMenuGruppo As Label
    Friend WithEvents lblPrezzo As Guna.UI2.WinForms.Guna2Chip
    Friend WithEvents lblMenuScelta As Label
    Friend WithEvents btnClose As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents Guna2BorderlessForm1 As Guna.UI2.WinForms.Guna2BorderlessForm
    Friend WithEvents tTimer As Timer
    Friend WithEvents flPanel As FlowLayoutPanel
End Class
