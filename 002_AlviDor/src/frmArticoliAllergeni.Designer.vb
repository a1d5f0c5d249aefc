<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmArticoliAllergeni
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArticoliAllergeni))
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblTitolo = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.tTimer = New System.Windows.Forms.Timer(Me.components)
        Me.chekAllergene1 = New System.Windows.Forms.CheckBox()
        Me.chekAllergene2 = New System.Windows.Forms.CheckBox()
        Me.chekAllergene3 = New System.Windows.Forms.CheckBox()
        Me.chekAllergene4 = New System.Windows.Forms.CheckBox()
        Me.chekAllergene5 = New System.Windows.Forms.CheckBox()
        Me.chekAllergene7 = New System.Windows.Forms.CheckBox()
        Me.chekAllergene6 = New System.Windows.Forms.CheckBox()
        Me.chekAllergene8 = New System.Windows.Forms.CheckBox()
        Me.chekAllergene12 = New System.Windows.Forms.CheckBox()
        Me.chekAllergene10 = New System.Windows.Forms.CheckBox()
        Me.chekAllergene14 = New System.Windows.Forms.CheckBox()
        Me.chekAllergene9 = New System.Windows.Forms.CheckBox()
        Me.chekAllergene13 = New System.Windows.Forms.CheckBox()
        Me.chekAllergene11 = New System.Windows.Forms.CheckBox()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.pnlTop.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlTop.Controls.Add(Me.lblTitolo)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(518, 40)
        Me.pnlTop.TabIndex = 1
        '
        'lblTitolo
        '
        Me.lblTitolo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitolo.Font = New System.Drawing.Font("Verdana", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitolo.ForeColor = System.Drawing.Color.White
        Me.lblTitolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitolo.Location = New System.Drawing.Point(0, 0)
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.Size = New System.Drawing.Size(518, 40)
        Me.lblTitolo.TabIndex = 26
        Me.lblTitolo.Text = "GESTIONE ALLERGENI"
        Me.lblTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOk.FlatAppearance.BorderSize = 0
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOk.Location = New System.Drawing.Point(268, 299)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(165, 40)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "&CONFERMA"
        Me.btnOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnAnnulla
        '
        Me.btnAnnulla.BackColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(175, Byte), Integer))
        Me.btnAnnulla.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAnnulla.FlatAppearance.BorderSize = 0
        Me.btnAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnnulla.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnnulla.ForeColor = System.Drawing.Color.White
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAnnulla.Location = New System.Drawing.Point(80, 299)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(165, 40)
        Me.btnAnnulla.TabIndex = 0
        Me.btnAnnulla.Text = "&ANNULLA"
        Me.btnAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnAnnulla.UseVisualStyleBackColor = False
        '
        'tTimer
        '
        Me.tTimer.Interval = 2500
        '
        'chekAllergene1
        '
        Me.chekAllergene1.AutoSize = True
        Me.chekAllergene1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chekAllergene1.Location = New System.Drawing.Point(48, 65)
        Me.chekAllergene1.Name = "chekAllergene1"
        Me.chekAllergene1.Size = New System.Drawing.Size(161, 21)
        Me.chekAllergene1.TabIndex = 2
        Me.chekAllergene1.Text = "ARACHIDI E DERIVATI"
        Me.chekAllergene1.UseVisualStyleBackColor = True
        '
        'chekAllergene2
        '
        Me.chekAllergene2.AutoSize = True
        Me.chekAllergene2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chekAllergene2.Location = New System.Drawing.Point(48, 96)
        Me.chekAllergene2.Name = "chekAllergene2"
        Me.chekAllergene2.Size = New System.Drawing.Size(137, 21)
        Me.chekAllergene2.TabIndex = 2
        Me.chekAllergene2.Text = "FRUTTA E GUSCIO"
        Me.chekAllergene2.UseVisualStyleBackColor = True
        '
        'chekAllergene3
        '
        Me.chekAllergene3.AutoSize = True
        Me.chekAllergene3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chekAllergene3.Location = New System.Drawing.Point(48, 127)
        Me.chekAllergene3.Name = "chekAllergene3"
        Me.chekAllergene3.Size = New System.Drawing.Size(137, 21)
        Me.chekAllergene3.TabIndex = 2
        Me.chekAllergene3.Text = "LATTE E DERIVATI"
        Me.chekAllergene3.UseVisualStyleBackColor = True
        '
        'chekAllergene4
        '
        Me.chekAllergene4.AutoSize = True
        Me.chekAllergene4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chekAllergene4.Location = New System.Drawing.Point(48, 160)
        Me.chekAllergene4.Name = "chekAllergene4"
        Me.chekAllergene4.Size = New System.Drawing.Size(101, 21)
        Me.chekAllergene4.TabIndex = 2
        Me.chekAllergene4.Text = "MOLLUSCHI"
        Me.chekAllergene4.UseVisualStyleBackColor = True
        '
        'chekAllergene5
        '
        Me.chekAllergene5.AutoSize = True
        Me.chekAllergene5.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chekAllergene5.Location = New System.Drawing.Point(48, 191)
        Me.chekAllergene5.Name = "chekAllergene5"
        Me.chekAllergene5.Size = New System.Drawing.Size(64, 21)
        Me.chekAllergene5.TabIndex = 2
        Me.chekAllergene5.Text = "PESCE"
        Me.chekAllergene5.UseVisualStyleBackColor = True
        '
        'chekAllergene7
        '
        Me.chekAllergene7.AutoSize = True
        Me.chekAllergene7.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chekAllergene7.Location = New System.Drawing.Point(48, 253)
        Me.chekAllergene7.Name = "chekAllergene7"
        Me.chekAllergene7.Size = New System.Drawing.Size(57, 21)
        Me.chekAllergene7.TabIndex = 2
        Me.chekAllergene7.Text = "SOIA"
        Me.chekAllergene7.UseVisualStyleBackColor = True
        '
        'chekAllergene6
        '
        Me.chekAllergene6.AutoSize = True
        Me.chekAllergene6.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chekAllergene6.Location = New System.Drawing.Point(48, 222)
        Me.chekAllergene6.Name = "chekAllergene6"
        Me.chekAllergene6.Size = New System.Drawing.Size(79, 21)
        Me.chekAllergene6.TabIndex = 2
        Me.chekAllergene6.Text = "SESAMO"
        Me.chekAllergene6.UseVisualStyleBackColor = True
        '
        'chekAllergene8
        '
        Me.chekAllergene8.AutoSize = True
        Me.chekAllergene8.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chekAllergene8.Location = New System.Drawing.Point(280, 65)
        Me.chekAllergene8.Name = "chekAllergene8"
        Me.chekAllergene8.Size = New System.Drawing.Size(95, 21)
        Me.chekAllergene8.TabIndex = 2
        Me.chekAllergene8.Text = "CROSTACEI"
        Me.chekAllergene8.UseVisualStyleBackColor = True
        '
        'chekAllergene12
        '
        Me.chekAllergene12.AutoSize = True
        Me.chekAllergene12.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chekAllergene12.Location = New System.Drawing.Point(280, 191)
        Me.chekAllergene12.Name = "chekAllergene12"
        Me.chekAllergene12.Size = New System.Drawing.Size(80, 21)
        Me.chekAllergene12.TabIndex = 2
        Me.chekAllergene12.Text = "SEDANO"
        Me.chekAllergene12.UseVisualStyleBackColor = True
        '
        'chekAllergene10
        '
        Me.chekAllergene10.AutoSize = True
        Me.chekAllergene10.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chekAllergene10.Location = New System.Drawing.Point(280, 127)
        Me.chekAllergene10.Name = "chekAllergene10"
        Me.chekAllergene10.Size = New System.Drawing.Size(69, 21)
        Me.chekAllergene10.TabIndex = 2
        Me.chekAllergene10.Text = "LUPINI"
        Me.chekAllergene10.UseVisualStyleBackColor = True
        '
        'chekAllergene14
        '
        Me.chekAllergene14.AutoSize = True
        Me.chekAllergene14.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chekAllergene14.Location = New System.Drawing.Point(280, 253)
        Me.chekAllergene14.Name = "chekAllergene14"
        Me.chekAllergene14.Size = New System.Drawing.Size(137, 21)
        Me.chekAllergene14.TabIndex = 2
        Me.chekAllergene14.Text = "UOVO E DERIVATI"
        Me.chekAllergene14.UseVisualStyleBackColor = True
        '
        'chekAllergene9
        '
        Me.chekAllergene9.AutoSize = True
        Me.chekAllergene9.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chekAllergene9.Location = New System.Drawing.Point(280, 96)
        Me.chekAllergene9.Name = "chekAllergene9"
        Me.chekAllergene9.Size = New System.Drawing.Size(81, 21)
        Me.chekAllergene9.TabIndex = 2
        Me.chekAllergene9.Text = "GLUTINE"
        Me.chekAllergene9.UseVisualStyleBackColor = True
        '
        'chekAllergene13
        '
        Me.chekAllergene13.AutoSize = True
        Me.chekAllergene13.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chekAllergene13.Location = New System.Drawing.Point(280, 222)
        Me.chekAllergene13.Name = "chekAllergene13"
        Me.chekAllergene13.Size = New System.Drawing.Size(168, 21)
        Me.chekAllergene13.TabIndex = 2
        Me.chekAllergene13.Text = "ANIDRIDE SOLFOROSA"
        Me.chekAllergene13.UseVisualStyleBackColor = True
        '
        'chekAllergene11
        '
        Me.chekAllergene11.AutoSize = True
        Me.chekAllergene11.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chekAllergene11.Location = New System.Drawing.Point(280, 160)
        Me.chekAllergene11.Name = "chekAllergene11"
        Me.chekAllergene11.Size = New System.Drawing.Size(75, 21)
        Me.chekAllergene11.TabIndex = 2
        Me.chekAllergene11.Text = "SENAPE"
        Me.chekAllergene11.UseVisualStyleBackColor = True
        '
        'frmAllergeni
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(518, 352)
        Me.ControlBox = False
        Me.Controls.Add(Me.chekAllergene11)
        Me.Controls.Add(Me.chekAllergene4)
        Me.Controls.Add(Me.chekAllergene13)
        Me.Controls.Add(Me.chekAllergene6)
        Me.Controls.Add(Me.chekAllergene9)
        Me.Controls.Add(Me.chekAllergene2)
        Me.Controls.Add(Me.chekAllergene14)
        Me.Controls.Add(Me.chekAllergene7)
        Me.Controls.Add(Me.chekAllergene10)
        Me.Controls.Add(Me.chekAllergene3)
        Me.Controls.Add(Me.chekAllergene12)
        Me.Controls.Add(Me.chekAllergene5)
        Me.Controls.Add(Me.chekAllergene8)
        Me.Controls.Add(Me.chekAllergene1)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(520, 280)
        Me.Name = "frmAllergeni"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOk As Button
    Friend WithEvents btnAnnulla As Button
    Friend WithEvents pnlTop As Panel
    Friend WithEvents tTimer As Timer
    Friend WithEvents lblTitolo As Label
    Friend WithEvents chekAllergene1 As CheckBox
    Friend WithEvents chekAllergene2 As CheckBox
    Friend WithEvents chekAllergene3 As CheckBox
    Friend WithEvents chekAllergene4 As CheckBox
    Friend WithEvents chekAllergene5 As CheckBox
    Friend WithEvents chekAllergene7 As CheckBox
    Friend WithEvents chekAllergene6 As CheckBox
    Friend WithEvents chekAllergene8 As CheckBox
    Friend WithEvents chekAllergene12 As CheckBox
    Friend WithEvents chekAllergene10 As CheckBox
    Friend WithEvents chekAllergene14 As CheckBox
    Friend WithEvents chekAllergene9 As CheckBox
    Friend WithEvents chekAllergene13 As CheckBox
    Friend WithEvents chekAllergene11 As CheckBox
End Class
