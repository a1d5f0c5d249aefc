<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmKMenuSceltaProposta
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKMenuSceltaProposta))
        Me.lblTitolo = New System.Windows.Forms.Label()
        Me.btnAnnulla = New Guna.UI2.WinForms.Guna2Button()
        Me.flPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnClose = New Guna.UI2.WinForms.Guna2Button()
        Me.lblArticolo = New System.Windows.Forms.Label()
        Me.lblDescrizione = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblTitolo
        '
        Me.lblTitolo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblTitolo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitolo.Font = New System.Drawing.Font("Segoe UI", 34.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitolo.ForeColor = System.Drawing.Color.Black
        Me.lblTitolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitolo.Location = New System.Drawing.Point(68, 387)
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.Size = New System.Drawing.Size(942, 87)
        Me.lblTitolo.TabIndex = 26
        Me.lblTitolo.Text = "Vuoi il menu?"
        Me.lblTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAnnulla
        '
        Me.btnAnnulla.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnAnnulla.Animated = True
        Me.btnAnnulla.BorderRadius = 14
        Me.btnAnnulla.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAnnulla.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnAnnulla.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnAnnulla.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnAnnulla.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnAnnulla.FillColor = System.Drawing.Color.DarkGray
        Me.btnAnnulla.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnAnnulla.ForeColor = System.Drawing.Color.White
        Me.btnAnnulla.Location = New System.Drawing.Point(320, 1748)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(440, 80)
        Me.btnAnnulla.TabIndex = 28
        Me.btnAnnulla.Text = "&ANNULLA"
        '
        'flPanel
        '
        Me.flPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.flPanel.AutoScroll = True
        Me.flPanel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.flPanel.Location = New System.Drawing.Point(68, 474)
        Me.flPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.flPanel.Name = "flPanel"
        Me.flPanel.Size = New System.Drawing.Size(942, 1220)
        Me.flPanel.TabIndex = 37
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
        'lblArticolo
        '
        Me.lblArticolo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblArticolo.BackColor = System.Drawing.Color.Transparent
        Me.lblArticolo.Font = New System.Drawing.Font("Segoe UI", 26.0!, System.Drawing.FontStyle.Bold)
        Me.lblArticolo.ForeColor = System.Drawing.Color.Black
        Me.lblArticolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblArticolo.Location = New System.Drawing.Point(68, 129)
        Me.lblArticolo.Name = "lblArticolo"
        Me.lblArticolo.Size = New System.Drawing.Size(942, 59)
        Me.lblArticolo.TabIndex = 26
        Me.lblArticolo.Text = "Articolo"
        Me.lblArticolo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDescrizione
        '
        Me.lblDescrizione.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblDescrizione.BackColor = System.Drawing.Color.Transparent
        Me.lblDescrizione.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescrizione.ForeColor = System.Drawing.Color.Black
        Me.lblDescrizione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDescrizione.Location = New System.Drawing.Point(70, 188)
        Me.lblDescrizione.Name = "lblDescrizione"
        Me.lblDescrizione.Size = New System.Drawing.Size(942, 62)
        Me.lblDescrizione.TabIndex = 43
        Me.lblDescrizione.Text = "DESCRIZIONE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'frmKMenuSceltaProposta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1080, 1920)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblDescrizione)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.flPanel)
        Me.Controls.Add(Me.lblArticolo)
        Me.Controls.Add(Me.lblTitolo)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmKMenuSceltaProposta"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitolo As Label
    Friend WithEvents btnAnnulla As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents flPanel As FlowLayoutPanel
    Friend WithEvents btnClose As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents lblArticolo As Label
    Friend WithEvents lblDescrizione As Label
End Class
